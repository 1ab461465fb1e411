''' <summary>
''' Textes de Collector.64 : Language.Item(n). Statistiques d'une année par mois ou par activité (l'agent) sur la
''' table Activites (le mois et l'année sont ceux de DateActivite, la date que l'onglet Budget écrit ;
''' colonnes Activite, Cote, Prix, PieceJointe), nettoyage des pièces
''' jointes rangées sous Dossier_Appli\PJ\&lt;mois ou agent&gt;, adresse du serveur FTP (mêmes noms de
''' valeurs du registre que Collector.70) et textes d'aide. Classe partielle : d'autres fichiers
''' peuvent y ajouter leurs membres (Collector.56 lit Language.Data).
''' </summary>
Partial Public NotInheritable Class Language

    Private Sub New()
    End Sub

    ' Accents remplacés dans l'adresse saisie : chaque caractère de la première chaîne devient celui
    ' de même rang dans la seconde (53 caractères chacune).
    Private Const Accents As String = "àâäáãåçéèêëíìîïñóòôöõúùûüýÿÀÂÄÁÃÅÇÉÈÊËÍÌÎÏÑÓÒÔÖÕÚÙÛÜÝ"
    Private Const SansAccents As String = "aaaaaaceeeeiiiinooooouuuuyyAAAAAACEEEEIIIINOOOOOUUUUY"

    Public Shared Function Item(ByVal Numero As Integer) As String
        Select Case Numero
            ' Texte vide : choix « aucun » des listes, texte effacé.
            Case 0 : Return ""
            Case 1 : Return "Choisissez une année."

            ' Statistiques par mois : Item(n) & 'mois' & Item(3) & année & Item(4). Le mois de la liste
            ' (Janvier…) est comparé par LIKE, sans distinction de casse, au nom que donne MonthName.
            ' Lignes avec un prix.
            Case 2 : Return "SELECT COUNT(*) FROM Activites WHERE Prix <> 0 AND MonthName(Month(DateActivite)) LIKE "
            Case 3 : Return " AND Year(DateActivite) = "
            Case 4 : Return ""
            ' Lignes avec un prix mais sans cote.
            Case 5 : Return "SELECT COUNT(*) FROM Activites WHERE Prix <> 0 AND (Cote IS NULL OR Cote = 0) AND MonthName(Month(DateActivite)) LIKE "
            ' Cote de toutes les lignes.
            Case 6 : Return "SELECT SUM(Cote) FROM Activites WHERE MonthName(Month(DateActivite)) LIKE "
            ' Cote des lignes avec un prix.
            Case 7 : Return "SELECT SUM(Cote) FROM Activites WHERE Prix <> 0 AND MonthName(Month(DateActivite)) LIKE "
            ' Total des prix.
            Case 8 : Return "SELECT SUM(Prix) FROM Activites WHERE MonthName(Month(DateActivite)) LIKE "
            ' Nombre de lignes ; suivi de Item(109), nombre de lignes d'une pièce jointe.
            Case 9 : Return "SELECT COUNT(*) FROM Activites WHERE MonthName(Month(DateActivite)) LIKE "
            ' Le motif de tous les mois : une année choisie seule.
            Case 125 : Return "*"

            ' Les mêmes par agent : Item(n) & 'agent' & Item(11) & année & Item(4).
            Case 10 : Return "SELECT COUNT(*) FROM Activites WHERE Prix <> 0 AND Activite = "
            Case 11 : Return " AND Year(DateActivite) = "
            Case 12 : Return "SELECT COUNT(*) FROM Activites WHERE Prix <> 0 AND (Cote IS NULL OR Cote = 0) AND Activite = "
            Case 13 : Return "SELECT SUM(Cote) FROM Activites WHERE Activite = "
            Case 14 : Return "SELECT SUM(Cote) FROM Activites WHERE Prix <> 0 AND Activite = "
            Case 15 : Return "SELECT SUM(Prix) FROM Activites WHERE Activite = "
            Case 16 : Return "SELECT COUNT(*) FROM Activites WHERE Activite = "

            ' Étiquettes : "Année 2024 : 5 lignes d'activité."
            Case 17 : Return "Année "
            Case 18 : Return " : "
            Case 19 : Return " ligne d'activité."
            Case 20 : Return " lignes d'activité."
            ' "Cote des lignes de 2024 : 120,00 €."
            Case 21 : Return "Cote des lignes de "
            Case 22 : Return " : "
            ' "Prix moyen d'une ligne : 12,50 €."
            Case 23 : Return "Prix moyen d'une ligne : "
            Case 24 : Return "Prix de la ligne : "
            ' "Cote des lignes avec un prix : 80,00 €, total des prix : 50,00 €."
            Case 89 : Return "Cote des lignes avec un prix : "
            Case 64 : Return ", total des prix : "
            ' Fin de phrase ; c'est aussi le point cherché dans l'adresse du serveur.
            Case 68 : Return "."
            ' "4 lignes avec un prix, dont 3 avec une cote et 1 sans cote."
            Case 71 : Return ""
            Case 87 : Return " lignes avec un prix, dont "
            Case 88 : Return " avec une cote et "
            Case 90 : Return " sans cote."

            ' Aide du bouton de copie du dossier (btnCopieFTP).
            Case 66 : Return "Copie le dossier choisi sur le serveur FTP."
            ' Les deux contrôles des pièces jointes et le texte qu'ils affichent (ClickPJ).
            Case 82 : Return "Bouton_VoirPJ"
            Case 85 : Return "CmbPj"
            Case 127 : Return "Les pièces jointes sans ligne d'activité sont rangées dans le sous-dossier Orphelins_."

            ' Pièces jointes : Dossier_Appli & Item(102) & choix ; les fichiers sans ligne vont dans
            ' Item(102) & Item(101) & choix.
            Case 101 : Return "Orphelins_"
            Case 102 : Return "\PJ\"
            Case 103 : Return "Aucune pièce jointe dans ce dossier."
            Case 104 : Return " pièce(s) jointe(s) trouvée(s)."
            ' Séparateur des chemins rendus par GetFiles (celui du système).
            Case 105 : Return IO.Path.DirectorySeparatorChar.ToString()
            ' Mentions de copie retirées du nom avant la recherche dans la base.
            Case 106 : Return "Copie de "
            Case 107 : Return " - Copie"
            ' Ligne d'une pièce jointe pour un mois (108, 109) ou un agent (110, 111).
            Case 108 : Return "SELECT Clef FROM Activites WHERE MonthName(Month(DateActivite)) LIKE "
            Case 109 : Return " AND PieceJointe = "
            Case 110 : Return "SELECT Clef FROM Activites WHERE Activite = "
            Case 111 : Return " AND PieceJointe = "
            ' Pièces jointes du choix, qu'il soit un mois ou un agent.
            Case 112 : Return "SELECT DISTINCT PieceJointe FROM (SELECT PieceJointe, MonthName(Month(DateActivite)) AS Choix FROM Activites UNION ALL SELECT PieceJointe, Activite FROM Activites) AS PJ WHERE Choix LIKE "
            Case 113 : Return " AND PieceJointe IS NOT NULL AND PieceJointe <> ''"
            Case 114 : Return vbCrLf
            Case 115 : Return "Pièces jointes enregistrées plusieurs fois :"

            ' Adresse du serveur FTP (lblPathFTP).
            Case 116 : Return Accents
            Case 117 : Return SansAccents
            ' Caractère interdit en tête d'adresse.
            Case 118 : Return "/"
            Case 119 : Return "Adresse du serveur FTP non valide (exemple : ftp.monsite.fr)."
            ' Valeurs du registre : chemin FTP et dossier à créer (Collector.70).
            Case 120 : Return My.Resources.Resource1.String780
            Case 121 : Return My.Resources.Resource1.String822
            ' Dossier à créer : "/" & nom, et le suffixe par défaut.
            Case 122 : Return "/"
            Case 123 : Return My.Resources.Resource1.String649
            Case 124 : Return My.Resources.Resource1.String649

            ' Préfixe des infobulles retiré avant affichage (le même que Collector.16).
            Case 126 : Return "Informations pour : "

            Case Else : Return ""
        End Select
    End Function

End Class
