Namespace Ressources

    ''' <summary>
    ''' Textes de Collector.67 (enregistrement du seul champ de la fiche qui a le focus) : morceaux
    ''' de la requête UPDATE de la table Timbres, une colonne par champ de la fiche, séparateurs
    ''' décimaux, valeurs par défaut, noms des contrôles de l'année et du lot, chaîne de connexion
    ''' et message. Les noms de colonnes sont ceux de la grille des recherches (Textes_Grille,
    ''' Collector.18) et des requêtes données de Collector.16.
    ''' </summary>
    Public NotInheritable Class Chaines

        Private Sub New()
        End Sub

        Public Shared Function Chaine_Vide() As String
            Return ""
        End Function

        ' La requête : Sql_Update_Debut, "colonne = valeur", puis la clause sur la clé, ou sur le
        ' pays ou le lot et l'année des timbres choisis.
        Public Shared Function Sql_Update_Debut() As String
            Return "UPDATE Timbres SET "
        End Function

        Public Shared Function Sql_Where_Id() As String
            Return " WHERE Clef = "
        End Function

        Public Shared Function Sql_Where_Pays() As String
            Return " WHERE Pays = "
        End Function

        Public Shared Function Sql_Where_Lot() As String
            Return " WHERE Lot = "
        End Function

        Public Shared Function Sql_And_Code() As String
            Return " AND Année = "
        End Function

        Public Shared Function Sql_Fin_Pays() As String
            Return ""
        End Function

        Public Shared Function Sql_Fin_Lot() As String
            Return ""
        End Function

        ' Après les mises à jour, dans la même transaction : les lignes sans pays ni lot sont
        ' retirées, comme à la fermeture (Base64.requête1).
        Public Shared Function Sql_Commande_Finale() As String
            Return Base64.requête1
        End Function

        ' Quantités : total (neufs + oblitérés) et oblitérés ; plus aucun exemplaire remet le prix
        ' à zéro.
        Public Shared Function Sql_Echange_Debut() As String
            Return "NombreTotal = "
        End Function

        Public Shared Function Sql_Echange_Milieu() As String
            Return ", NombreOblitere = "
        End Function

        Public Shared Function Sql_Echange_Fin() As String
            Return ", Prix = 0"
        End Function

        ' Une colonne par champ de la fiche.
        Public Shared Function Sql_Colonne_Prix() As String
            Return "CoteNeuf = "
        End Function

        Public Shared Function Sql_Colonne_Cote() As String
            Return "CoteOblitere = "
        End Function

        Public Shared Function Sql_Colonne_Titre() As String
            Return "ValeurCouleur = "
        End Function

        Public Shared Function Sql_Colonne_Pays() As String
            Return "Description = "
        End Function

        Public Shared Function Sql_Colonne_Montant() As String
            Return "Prix = "
        End Function

        Public Shared Function Sql_Colonne_Date_Achat() As String
            Return "DateEmission = "
        End Function

        Public Shared Function Sql_Colonne_Date_Vente() As String
            Return "DateRetrait = "
        End Function

        Public Shared Function Sql_Colonne_Pages() As String
            Return "Tirage = "
        End Function

        Public Shared Function Sql_Colonne_Producteur() As String
            Return "Dentelure = "
        End Function

        Public Shared Function Sql_Colonne_LB_Pays() As String
            Return "Classeur = "
        End Function

        Public Shared Function Sql_Colonne_Zp() As String
            Return "Page = "
        End Function

        Public Shared Function Sql_Colonne_Zs() As String
            Return "Position = "
        End Function

        Public Shared Function Sql_Colonne_Ze() As String
            Return "Pochette = "
        End Function

        Public Shared Function Sql_Colonne_Echangeur() As String
            Return "Impression = "
        End Function

        Public Shared Function Sql_Colonne_Code_Timbre() As String
            Return "Graveur = "
        End Function

        Public Shared Function Sql_Colonne_Vendeur() As String
            Return "Dessinateur = "
        End Function

        Public Shared Function Sql_Colonne_Page() As String
            Return "OBS = "
        End Function

        Public Shared Function Sql_Colonne_Lot() As String
            Return "Lot = "
        End Function

        Public Shared Function Sql_Colonne_Annee() As String
            Return "Année = "
        End Function

        ' Séparateurs décimaux : la saisie en français (virgule) pour Val (point), et le SQL
        ' (point) pour l'affichage (virgule).
        Public Shared Function Separateur_Saisie() As String
            Return ","
        End Function

        Public Shared Function Separateur_Val() As String
            Return "."
        End Function

        Public Shared Function Separateur_Sql() As String
            Return "."
        End Function

        Public Shared Function Separateur_Affichage() As String
            Return ","
        End Function

        ' Le signe d'un index négatif et l'espace, remplacés par 0 avant CInt.
        Public Shared Function Motif_Index() As String
            Return "-"
        End Function

        Public Shared Function Motif_Code() As String
            Return " "
        End Function

        ' Deux espaces réduits à un, jusqu'à ce qu'il n'en reste plus.
        Public Shared Function Motif_Page() As String
            Return "  "
        End Function

        Public Shared Function Remplacement_Page() As String
            Return " "
        End Function

        ' Valeurs par défaut : une date illisible s'écrit NULL, une année avant 1801 devient la
        ' première que la fiche accepte (Modifie_Timbre), un code ou un dessinateur vide n'est
        ' pas écrit, le tirage s'affiche avec ses milliers séparés.
        Public Shared Function Date_Par_Defaut() As String
            Return "NULL"
        End Function

        Public Shared Function Annee_Par_Defaut() As String
            Return "1801"
        End Function

        Public Shared Function Code_Timbre_Defaut() As String
            Return ""
        End Function

        Public Shared Function Vendeur_Defaut() As String
            Return ""
        End Function

        ' Le tirage affiché, sans séparateur des milliers : Val le relit au prochain enregistrement.
        Public Shared Function Format_Pages() As String
            Return "0"
        End Function

        ' Noms des contrôles de l'année et du lot (comparés à Composant_Actif).
        Public Shared Function Nom_Text_Annee() As String
            Return "TextBox_Année"
        End Function

        Public Shared Function Nom_Text_Prenom() As String
            Return "ComboBox_Lots"
        End Function

        ' Le mode de chargement des listes, comme Collector.12 (Base64.insertion).
        Public Shared Function Valeur_Zq() As String
            Return Base64.insertion
        End Function

        Public Shared Function Chaine_Connexion() As String
            Return Base64.Get1S3
        End Function

        Public Shared Function Msg_Champ_Non_Numerique() As String
            Return "L'année doit être un nombre."
        End Function

        Public Shared Function Titre_Message() As String
            Return "Saisie de la fiche"
        End Function

    End Class

End Namespace
