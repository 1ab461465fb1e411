''' <summary>
''' Textes des statistiques et du repositionnement des listes (Collector.30) : libellés des
''' étiquettes de statistiques, niveaux de choix (Niveau_de_choix), clés des trois listes (les
''' valeurs que prend le mode de liste actif) et noms des deux lots particuliers.
''' </summary>
Public NotInheritable Class Langue

    Private Sub New()
    End Sub

    ''' <summary>« Aucun » pays ou lot choisi : la liste n'a pas de sélection (Choix_Pays = "").</summary>
    Public Const Aucun_pays_trouvé As String = ""
    Public Const Aucune_case_cochée As String = "Aucun pays ni lot choisi"
    Public Const Aucune_photographie As String = "Aucune photo"
    Public Const Une_photographie As String = "1 photo"
    Public Const Photographie As String = "photos"

    ' Niveaux de choix. Démarrage est la valeur de départ de Niveau_de_choix (chaîne vide).
    Public Const Démarrage As String = ""
    Public Const Sélection_Catalogue As String = "Catalogue"
    Public Const Récupération_du_catalogue As String = "Recherche"
    Public Const Sélection_Lot As String = "Lot"

    ' Clés des trois listes, dans l'ordre Collection, Mancoliste, Dispoliste : les valeurs que le
    ' mode de liste actif (뀭꿿) reçoit du choix d'un pays ou d'un lot (Collector.16 : T.P la
    ' Mancoliste, T.N la Dispoliste) et que Changer_Type_Affichage (Collector.49) affiche, les mêmes
    ' que Texts.Literals.AreaTimbres, AreaTransport et AreaDatamatrix (Collector.54).
    Public Const Type_de_catalogue As String = "Standard"
    Public Const Type_de_collection As String = "Special_TP"
    Public Const Type_de_timbre As String = "Special_TN"

    ' Les deux lots particuliers (valeur de la colonne Lot, comme Collector.16) : T.P la Mancoliste
    ' (timbres manquants), T.N la Dispoliste (doubles).
    Public Const Manque As String = "T.P"
    Public Const Substitution As String = "T.N"
    Public Const Manques As String = "Timbres manquants du lot"
    Public Const Substitutions As String = "Doubles du lot"

    Public Const Objets As String = "timbres"
    Public Const Territoire As String = "Pays :"
    Public Const Lot As String = "Sélection"
    Public Const Valeurs As String = "Lot"
    Public Const Lots As String = "timbres"
    Public Const Références_et_Lots As String = "Catalogue"
    Public Const Feuilles_et_blocs As String = "Séries"
    Public Const Mis_en_dépôt As String = "Pays ou lot choisi"
    Public Const Bauges As String = "timbres, manquants :"
    Public Const Total As String = "- en collection :"
    Public Const Timbres As String = "timbres"
    Public Const Cotation As String = "Cote / valeur :"
    Public Const Etat_déclaré1 As String = "Séries : "
    Public Const Etat_déclaré2 As String = " au catalogue, "
    Public Const Etat_déclaré3 As String = " en collection."

End Class
