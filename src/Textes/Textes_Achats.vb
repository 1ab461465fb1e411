''' <summary>
''' Textes de Collector.43 (saisie des achats de l'onglet Budget, onglets des albums, notes
''' personnelles, menus contextuels des lots, des choix et des timbres, changement du lot des
''' timbres sélectionnés). Le champ Textes(99, 4) de Collector porte déjà le nom Textes.
''' </summary>
Public NotInheritable Class Textes_Achats

    Private Sub New()
    End Sub

    ''' <summary>Texte vide : zone ou choix sans valeur.</summary>
    Public Shared Function Texte_Défaut() As String
        Return ""
    End Function

    Public Shared Function Format_Date() As String
        Return "dd/MM/yyyy"
    End Function

    Public Shared Function Fin_Ligne() As String
        Return vbCrLf
    End Function

    ' Zone des totaux de l'onglet Budget : lignes dont l'activité contient Nouveau ou Neuf, et
    ' lignes dont l'activité contient Divers (colonnes Cote et Prix de la grille)
    Public Shared Function Libellé_Écart() As String
        Return "Écart des cotes : "
    End Function

    Public Shared Function Libellé_Avant() As String
        Return "Cote Nouveau, Neuf : "
    End Function

    Public Shared Function Libellé_Après() As String
        Return "Cote Divers : "
    End Function

    Public Shared Function Libellé_Différence() As String
        Return "Prix Nouveau, Neuf : "
    End Function

    Public Shared Function Libellé_Avant_Grille() As String
        Return "Prix Divers : "
    End Function

    ' Catégories particulières de la liste des catégories
    Public Shared Function Catégorie_Particulière_1() As String
        Return "Dispoliste"
    End Function

    Public Shared Function Catégorie_Particulière_2() As String
        Return "Mancoliste"
    End Function

    ' Autre extension sous laquelle le fichier d'un lot peut se trouver
    Public Shared Function Extension_Ancienne() As String
        Return ".jpeg"
    End Function

    Public Shared Function Extension_Nouvelle() As String
        Return ".jpg"
    End Function

    ''' <summary>Fichier des notes personnelles, dans le dossier du programme.</summary>
    Public Shared Function Fichier_Notes() As String
        Return Trad.StockCar(487)
    End Function

    ' Changement du lot des timbres sélectionnés : UPDATE … SET Lot = 'nom' WHERE Pays|Lot = 'choix'
    ' AND (critère du timbre)
    Public Shared Function SQL_Update_Début() As String
        Return "UPDATE Timbres SET Lot = "
    End Function

    Public Shared Function SQL_Where_Pays() As String
        Return " WHERE Pays = "
    End Function

    Public Shared Function SQL_Where_Lot() As String
        Return " WHERE Lot = "
    End Function

    Public Shared Function SQL_And() As String
        Return " AND ("
    End Function

    Public Shared Function SQL_Fin_Pays() As String
        Return ")"
    End Function

    Public Shared Function SQL_Fin_Lot() As String
        Return ")"
    End Function

    ''' <summary>Chaîne de connexion de la base des timbres (la même que celle du démarrage).</summary>
    Public Shared Function Chaîne_Connexion() As String
        Return Trad.StockCar(37)
    End Function

    Public Shared Function Message_Référence_Début() As String
        Return "Référence choisie : "
    End Function

    Public Shared Function Message_Référence_Fin() As String
        Return "."
    End Function

    Public Shared Function Message_Nom_Manquant() As String
        Return "Saisissez le nom du lot."
    End Function

    ''' <summary>Élément de la liste des types de recherche : recherche par référence.</summary>
    Public Shared Function Type_Recherche_Référence() As String
        Return "Référence"
    End Function

    ''' <summary>Élément de la liste des pages d'album qui n'est pas une page.</summary>
    Public Shared Function Élément_Filtre_Exclu() As String
        Return "Aucune page"
    End Function

    Public Shared Function Nom_Par_Défaut() As String
        Return "Nouveau lot"
    End Function

End Class
