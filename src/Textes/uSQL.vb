''' <summary>
''' Textes de la recherche par critère (Collector.20) : titre de la recherche, requête sur la table
''' Timbres (colonnes lues par Lire_Timbres_Recherche, Collector.21, dans l'ordre de ses champs
''' 0 à 16), filtre sur le pays ou sur le lot, liste des années choisies, comparaison propre à
''' chaque type de recherche (17 à 30, 9, 10 et 15) et mise en forme du critère saisi (jokers,
''' guillemets, lettres accentuées ramenées à la lettre simple).
''' Chaque comparaison s'écrit de la même façon du côté des pays (u…), de la forme « toutes les
''' années » (u…2) et du côté des lots (uNot…) ; le critère vient ensuite, puis la fin de la
''' requête (iL, iR, iLIn, iLEqual, iLLike) qui ferme la comparaison et trie les timbres.
''' </summary>
Public NotInheritable Class uSQL

    Private Sub New()
    End Sub

    ' Titre : " " + pays ou lot + " - " + année (ou "première à dernière") + " - " + type.
    Public Const uSelect As String = " "
    Public Const uFrom As String = " - "
    Public Const uAs As String = " à "
    ' Point de départ de la recherche de la plus grande année choisie (avant tout chiffre).
    Public Const uAliasInit As String = " A "
    ' Titre du type 15 (dessinateur choisi dans ComboBox_Texte_Saisi).
    Public Const uWhere As String = " Dessinateur ("
    Public Const uWhereEnd As String = ")"

    ' Début de la requête, champs 0 à 16 de Lire_Timbres_Recherche (13 n'y est pas lu).
    Public Const uAllFields As String = "SELECT Clef, Numero, Année, ValeurCouleur, Description, CoteNeuf, CoteOblitere, NombreTotal, NombreOblitere, Page, Position, Pochette, Prix, Etat, Pays, Lot, OBS FROM Timbres WHERE "
    ' Pays (élément de ListBox_Pays_Lots avant TextBox_Nb_Pays) ou lot (élément suivant).
    Public Const uAndLike As String = "Pays = "
    Public Const uAndNotLike As String = "Lot = "
    ' Années choisies : " AND Année IN " + "(1990, 1991)".
    Public Const uAndLike2 As String = " AND Année IN "
    Public Const uFieldsInit As String = "("
    Public Const uThen As String = ", "
    Public Const uEnd As String = ")"
    Public Const xComma As String = ", )"
    ' Premier élément de ListBox_Années : toutes les années (Collector.16).
    Public Const cAllFields As String = "Tous les Lots"

    ' Type 15 : tous les pays et lots, un dessinateur, toutes les années ou celles choisies.
    Public Const uWhereAll As String = "Dessinateur = "
    Public Const ffFrom As String = "Année IN "
    Public Const ffWhere As String = " AND Dessinateur = "
    Public Const uClose As String = " ORDER BY Pays, Année, Numero"

    ' Types 9 et 10 : description semblable (jokers * permis) ou non.
    Public Const uLike As String = " AND (Description LIKE '"
    Public Const uLike2 As String = " AND (Description LIKE '"
    Public Const uNotLike As String = " AND (Description NOT LIKE '"
    Public Const uNotLike2 As String = " AND (Description NOT LIKE '"
    ' Type 17 : numéro égal au critère (sans distinction de casse, jokers * permis).
    Public Const uEqualEqual As String = " AND (Numero LIKE '"
    Public Const uEqualEqual2 As String = " AND (Numero LIKE '"
    Public Const uNotEqualEqual As String = " AND (Numero LIKE '"
    ' Type 18 : numéro supérieur au critère.
    Public Const uBigger As String = " AND (Numero > '"
    Public Const uBigger2 As String = " AND (Numero > '"
    Public Const uNotBigger As String = " AND (Numero > '"
    ' Type 19 : émis avant la date saisie.
    Public Const uSmaller As String = " AND (DateTimbre < #"
    Public Const uSmaller2 As String = " AND (DateTimbre < #"
    Public Const uNotSmaller As String = " AND (DateTimbre < #"
    ' Type 20 : cote neuf voisine de la valeur saisie (à 10 % près).
    Public Const uContained As String = " AND (CoteNeuf BETWEEN 0.9 * "
    Public Const uContained2 As String = " AND (CoteNeuf BETWEEN 0.9 * "
    Public Const uNotContained As String = " AND (CoteNeuf BETWEEN 0.9 * "
    Public Const uContainedAnd As String = " AND 1.1 * "
    ' Type 21 : cote oblitéré voisine de la valeur saisie (à 10 % près).
    Public Const uBiggerSmaller As String = " AND (CoteOblitere BETWEEN 0.9 * "
    Public Const uBiggerSmaller2 As String = " AND (CoteOblitere BETWEEN 0.9 * "
    Public Const uNotBiggerSmaller As String = " AND (CoteOblitere BETWEEN 0.9 * "
    Public Const uBiggerSmallerAnd As String = " AND 1.1 * "
    ' Type 22 : nombre de timbres possédés égal à la valeur saisie.
    Public Const uEqual As String = " AND (NombreTotal = "
    Public Const uEqual2 As String = " AND (NombreTotal = "
    Public Const uNotEqual As String = " AND (NombreTotal = "
    ' Types 23 et 24 : dentelure supérieure ou inférieure au critère.
    Public Const uBiggerText As String = " AND (Dentelure > '"
    Public Const uBiggerText2 As String = " AND (Dentelure > '"
    Public Const uNotBiggerText As String = " AND (Dentelure > '"
    Public Const uSmallerText As String = " AND (Dentelure < '"
    Public Const uSmallerText2 As String = " AND (Dentelure < '"
    Public Const uNotSmallerText As String = " AND (Dentelure < '"
    ' Type 25 : valeur et couleur égales au critère (sans distinction de casse, jokers * permis).
    Public Const uEqualText As String = " AND (ValeurCouleur LIKE '"
    Public Const uEqualText2 As String = " AND (ValeurCouleur LIKE '"
    Public Const uNotEqualText As String = " AND (ValeurCouleur LIKE '"
    ' Types 26 et 27 : page de l'album à partir de / jusqu'au critère.
    Public Const uBiggerEqual As String = " AND (Page >= '"
    Public Const uBiggerEqual2 As String = " AND (Page >= '"
    Public Const uNotBiggerEqual As String = " AND (Page >= '"
    Public Const uSmallerEqual As String = " AND (Page <= '"
    Public Const uSmallerEqual2 As String = " AND (Page <= '"
    Public Const uNotSmallerEqual As String = " AND (Page <= '"
    ' Type 28 : numéros de la liste saisie, séparés par des guillemets : 12","13","14.
    Public Const uIn As String = " AND Numero IN ('"
    Public Const uIn2 As String = " AND Numero IN ('"
    Public Const uNotIn As String = " AND Numero IN ('"
    ' Types 29 et 30 : émis à la date saisie, ou après elle.
    Public Const uEqualDate As String = " AND (DateTimbre = #"
    Public Const uEqualDate2 As String = " AND (DateTimbre = #"
    Public Const uNotEqualDate As String = " AND (DateTimbre = #"
    Public Const uGreaterDate As String = " AND (DateTimbre > #"
    Public Const uGreaterDate2 As String = " AND (DateTimbre > #"
    Public Const uNotGreaterDate As String = " AND (DateTimbre > #"
    ' La date saisie (types 19, 29, 30) s'écrit entre les # mois d'abord, dans l'ordre où Jet la lit.
    Public Const uFormatDate As String = "MM\/dd\/yyyy"

    ' Fins de requête : après un texte, une date, un nombre ; tri des timbres trouvés.
    Public Const iL As String = "') ORDER BY Année, Numero"
    Public Const iLLike As String = "') ORDER BY Année, Numero"
    Public Const iR As String = "#) ORDER BY Année, Numero"
    Public Const iLIn As String = ") ORDER BY Année, Numero"
    Public Const iLEqual As String = ") ORDER BY Année, Numero"

    ' Critère saisi : chaîne vide ; le joker * devient % ; le guillemet devient une apostrophe,
    ' elle-même doublée dans le texte de la requête (sauf pour la liste du type 28).
    Public Const uInit As String = ""
    Public Const zAnd As String = "*"
    Public Const zPlus As String = "%"
    Public Const Do2 As String = "*"
    Public Const Dommi2 As String = "%"
    Public Const iQ As String = """"
    Public Const zOr As String = "'"
    Public Const ii As String = "'"
    Public Const iil As String = "''"

    ' Lettres accentuées du critère (mis en minuscules) ramenées à la lettre simple.
    Public Const ss As String = "a"
    Public Const ssFrom1 As String = "à"
    Public Const ssFrom2 As String = "á"
    Public Const ssFrom3 As String = "â"
    Public Const ssFrom4 As String = "ã"
    Public Const ssFrom5 As String = "ä"
    Public Const ssFrom6 As String = "å"
    Public Const ssFrom7 As String = "æ"
    Public Const e As String = "e"
    Public Const eFrom1 As String = "é"
    Public Const eFrom2 As String = "è"
    Public Const eFrom3 As String = "ê"
    Public Const eFrom4 As String = "ë"
    Public Const eFrom5 As String = "ę"
    Public Const c As String = "c"
    Public Const cFrom1 As String = "ç"
    Public Const cFrom2 As String = "ć"
    Public Const cFrom3 As String = "č"
    Public Const cFrom4 As String = "ĉ"
    Public Const cFrom5 As String = "ċ"
    Public Const o As String = "o"
    Public Const oFrom1 As String = "ô"
    Public Const oFrom2 As String = "ö"
    Public Const oFrom3 As String = "ò"
    Public Const oFrom4 As String = "ó"
    Public Const oFrom5 As String = "õ"
    Public Const oFrom6 As String = "ø"
    Public Const oFrom7 As String = "ő"
    Public Const tt As String = "u"
    Public Const ttFrom1 As String = "ù"
    Public Const ttFrom2 As String = "û"
    Public Const ttFrom3 As String = "ü"
    Public Const ttFrom4 As String = "ú"
    Public Const ttFrom5 As String = "ū"
    Public Const i As String = "i"
    Public Const iFrom1 As String = "î"
    Public Const iFrom2 As String = "ï"
    Public Const iZ As String = "y"
    Public Const iZFrom As String = "ÿ"
    Public Const t As String = "n"
    Public Const tFrom As String = "ñ"

End Class
