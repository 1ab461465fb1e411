''' <summary>
''' Textes de Collector.32 (menu Menu_Grille_Timbre de la grille des recherches : afficher le
''' timbre de la ligne dans le catalogue, ajouter ou retirer un neuf ou un oblitéré sur une ligne
''' ou sur toutes les lignes visibles) : requêtes de mise à jour de la table Timbres, chaîne de
''' connexion, lots spéciaux des types de recherche 9 et 10, morceaux du résumé de la grille (les
''' mêmes que ceux de Collector.19, Lng.INDICATOR_*) et messages de la progression. Le champ
''' Textes(99, 4) de Collector porte déjà le nom Textes.
''' </summary>
Public NotInheritable Class Textes_Grille_Timbre

    Private Sub New()
    End Sub

    ' Requêtes : NombreTotal compte neufs et oblitérés, NombreOblitere les oblitérés ; Prix suit la
    ' valeur des timbres sous le type de recherche 10. La clé suit la clause WHERE.
    Public Shared Function RequeteMajQuantite() As String
        Return "UPDATE Timbres SET NombreTotal = "
    End Function

    Public Shared Function RequeteMajQuantite2() As String
        Return ", NombreOblitere = "
    End Function

    Public Shared Function RequeteMajValeur() As String
        Return "UPDATE Timbres SET Prix = "
    End Function

    Public Shared Function RequeteConditionClef() As String
        Return " WHERE Clef = "
    End Function

    ''' <summary>La base des timbres, rouverte après chaque mise à jour.</summary>
    Public Shared Function ChaineConnexion() As String
        Return Trad.StockCar(37)
    End Function

    ' Lots spéciaux (Collector.16) : type de recherche 9 = Mancoliste (T.P), 10 = Dispoliste (T.N).
    Public Shared Function ThemeCritere9() As String
        Return "T.P"
    End Function

    Public Shared Function ThemeCritere10() As String
        Return "T.N"
    End Function

    ' Titre : " " + pays ou lot + " - " + année (ou "première à dernière") + " - " + type.
    Public Shared Function TitreResume() As String
        Return " "
    End Function

    Public Shared Function SeparateurResume() As String
        Return " - "
    End Function

    Public Shared Function SeparateurIntervalle() As String
        Return " à "
    End Function

    ''' <summary>Point de départ de la recherche de la plus grande année choisie (avant tout chiffre).</summary>
    Public Shared Function DerniereAnneeInitiale() As String
        Return " A "
    End Function

    ' Critère : marque du texte d'un type de recherche, remplacée par le critère saisi (types 17
    ' à 30) ou par rien ; le type 15 (dessinateur) remplace tout le titre.
    Public Shared Function MarqueurComplement() As String
        Return "(N°s utilisés)"
    End Function

    Public Shared Function ComplementParDefaut() As String
        Return ""
    End Function

    Public Shared Function DebutComplement() As String
        Return "(critère : "
    End Function

    Public Shared Function DebutAuteur() As String
        Return " (dessinateur : "
    End Function

    Public Shared Function FinComplement() As String
        Return ")"
    End Function

    ' Nombre de lignes et totaux des cotes (colonnes 5 et 6). La tabulation sépare le titre du
    ' détail : les exports (Collector.55 et 61) relisent le résumé coupé à la tabulation.
    Public Shared Function LibelleNombreLignes() As String
        Return " :" & vbTab
    End Function

    Public Shared Function LibelleValeurTotale() As String
        Return " références - cotes neuf : "
    End Function

    Public Shared Function LibelleValeurEffective() As String
        Return ", cotes oblitéré : "
    End Function

    ' Quantités : total (neufs, oblitérés), puis références possédées en neuf et en oblitéré.
    Public Shared Function LibelleQuantiteCritere9() As String
        Return " - Quantités : "
    End Function

    Public Shared Function LibelleQuantiteCritere10() As String
        Return " - Quantités : "
    End Function

    Public Shared Function LibelleQuantiteAutres() As String
        Return " - Quantités : "
    End Function

    Public Shared Function OuvertureDetail() As String
        Return " timbres (neufs : "
    End Function

    Public Shared Function SeparateurDetail() As String
        Return ", oblitérés : "
    End Function

    Public Shared Function FermetureDetail() As String
        Return ")"
    End Function

    Public Shared Function LibelleLignesCritere9() As String
        Return " - Références possédées (neufs : "
    End Function

    Public Shared Function LibelleLignesCritere10() As String
        Return " - Références possédées (neufs : "
    End Function

    Public Shared Function LibelleLignesAutres() As String
        Return " - Références possédées (neufs : "
    End Function

    ' Valeur (colonne 13), détaillée en neufs et oblitérés pour les autres types, puis prix (7).
    Public Shared Function LibelleDepenseCritere9() As String
        Return " - Valeur : "
    End Function

    Public Shared Function LibelleDepenseCritere10() As String
        Return " - Valeur : "
    End Function

    Public Shared Function LibelleDepenseAutres() As String
        Return " - Valeur : "
    End Function

    Public Shared Function LibelleSousTotalAutres() As String
        Return " (neufs : "
    End Function

    Public Shared Function SeparateurSousTotal() As String
        Return ", oblitérés : "
    End Function

    Public Shared Function FermetureSousTotal() As String
        Return ")"
    End Function

    Public Shared Function LibelleRecetteCritere9() As String
        Return " - Prix : "
    End Function

    Public Shared Function LibelleRecetteCritere10() As String
        Return " - Prix : "
    End Function

    Public Shared Function LibelleRecetteAutres() As String
        Return " - Prix : "
    End Function

    ' Progression des mises à jour de toutes les lignes visibles, et annulation par Échap.
    Public Shared Function LibelleProgression() As String
        Return "Mise à jour des quantités : ligne "
    End Function

    Public Shared Function LibelleProgressionSur() As String
        Return " sur "
    End Function

    Public Shared Function LibelleProgressionFin() As String
        Return "..."
    End Function

    Public Shared Function QuestionAnnulation() As String
        Return "Voulez-vous arrêter la mise à jour des quantités ? Les lignes déjà traitées restent modifiées."
    End Function

    Public Shared Function TitreAnnulation() As String
        Return "Mise à jour des quantités"
    End Function

End Class
