''' <summary>
''' Textes du résumé de la grille des recherches (Collector.19, INDICATEURS) : titre (pays ou lot,
''' années, type de recherche), critère placé à la marque du type de recherche, nombre de lignes,
''' totaux des cotes, quantités neufs/oblitérés, valeur et prix. Même classe que les textes de
''' MiseEnPage.8 (Lng.vb) : Visual Basic ne distingue pas LNG de Lng.
''' </summary>
Partial Public NotInheritable Class Lng

    Public Const INDICATOR_NONE As String = ""
    ' Titre : " " + pays ou lot + " - " + année (ou "première à dernière") + " - " + type.
    Public Const INDICATOR_INFO As String = " "
    Public Const INDICATOR_SEPARATION_ENTERPRISES As String = " - "
    Public Const INDICATOR_SEPARATION_ENTREPRISE_MULTI As String = " à "
    ' Point de départ de la recherche de la plus grande année choisie (avant tout chiffre).
    Public Const INDICATOR_ENTERPRISE_START As String = " A "
    ' Marque du texte d'un type de recherche, remplacée par le critère (vide sans critère).
    Public Const INDICATOR_PLACE_SEPARATION As String = "(N°s utilisés)"
    ' Critère du type 15 (dessinateur) et des types 17 à 30 (critère saisi).
    Public Const INDICATOR_WHERE_COUNTRY As String = "(dessinateur : "
    Public Const INDICATOR_WHERE_LOT As String = "(critère : "
    Public Const INDICATOR_END_WHERE As String = ")"
    ' Avant le nombre de lignes ; la tabulation sépare le titre du détail : les exports
    ' (Collector.55, 61 et 70) relisent le résumé coupé à la tabulation.
    Public Const INDICATOR_NUMBER_AWB As String = " :" & vbTab
    Public Const INDICATOR_COLLECT_AMOUNT As String = " références - cotes neuf : "
    Public Const INDICATOR_COLLECTED_FUNDS As String = ", cotes oblitéré : "
    ' Quantités : total (neufs, oblitérés), puis références possédées en neuf et en oblitéré.
    Public Const INDICATOR_HAS_AERIENNE_PREMIUM As String = " - Quantités : "
    Public Const INDICATOR_HAS_RIVER_PREMIUM As String = " - Quantités : "
    Public Const INDICATOR_HAS_ROAD_PREMIUM As String = " - Quantités : "
    Public Const INDICATOR_SEPARATION_AWB As String = " timbres (neufs : "
    Public Const INDICATOR_OFFER_AERIENNE As String = ", oblitérés : "
    Public Const INDICATOR_FINISH_AERIENNE_PREMIUM As String = ")"
    Public Const INDICATOR_NUMBER_PRIME_AERIENNE As String = " - Références possédées (neufs : "
    Public Const INDICATOR_NUMBER_PRIME_RIVER As String = " - Références possédées (neufs : "
    Public Const INDICATOR_NUMBER_PRIME_ROAD As String = " - Références possédées (neufs : "
    Public Const INDICATOR_SEPARATION_SECTION As String = ", oblitérés : "
    ' Valeur (colonne 13), détaillée en neufs et oblitérés pour les autres types, puis prix (7).
    Public Const INDICATOR_FEES As String = " - Valeur : "
    Public Const INDICATOR_FEES_RIVER As String = " - Valeur : "
    Public Const INDICATOR_FEES_ROAD As String = " - Valeur : "
    Public Const INDICATOR_NEXT_AERIENNE As String = " (neufs : "
    Public Const INDICATOR_THROUGH_LOAD As String = ", oblitérés : "
    Public Const INDICATOR_CLOSE_PARENTHESE As String = ")"
    Public Const INDICATOR_RECEIVE As String = " - Prix : "
    Public Const INDICATOR_RECEIVE_RIVER As String = " - Prix : "
    Public Const INDICATOR_NET_COLLECT As String = " - Prix : "

End Class
