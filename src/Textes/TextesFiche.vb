''' <summary>
''' Textes de Collector.34 (fiche du timbre, loupe, contrôles des dates, dimensions et prix,
''' requêtes de la liste des pochettes, GetStringSQL, GetDoubleSQL, GetStringPays et vues HTML de
''' l'album), appelés sans préfixe : un module, pour que ses membres se lisent sous leur seul nom.
''' Les valeurs sont tirées des appels et des routines jumelles des autres fichiers.
''' </summary>
Public Module TextesFiche

    ' Texte vide, et les conventions SQL de GetStringSQL et GetStringPays : un texte vide donne
    ' NULL, sinon il est entouré d'apostrophes et chaque apostrophe intérieure est doublée.
    Public Const ChaineVide As String = ""
    Public Const SylNull As String = "NULL"
    Public Const xApostrophe As String = "'"
    Public Const xGuillemet As String = "''"

    ' Nombres : le zéro des dimensions (Collector.18 part de "0"), la valeur de départ des champs
    ' numériques de la fiche, le format des prix (deux décimales) et les deux séparateurs
    ' décimaux ; le SQL veut le point, la culture française la virgule.
    Public Const CodeVide As String = "0"
    Public Const TexteParDefaut As String = "0"
    Public Const NumCptEbay As String = "1"
    Public Const ChaineDouble As String = "0.00"
    Public Const VirgulePoint As String = "."
    Public Const xFudeVirgule As String = ","

    ' Monnaie et espaces retirés avant la lecture d'un montant : FormatCurrency en français écrit
    ' "1 234,50 €" avec des espaces insécables (ChrW(160)).
    Public Const CodeEuro As String = "€"
    Public Const CodeApostEuro As String = " €"
    Public Const xFudeEuro As String = ChrW(160) & "€"
    Public Const xFudeMonnaie As String = "EUR"
    Public Const xEspace As String = " "
    Public Const xFudeEspace As String = ChrW(160)

    ' Dimensions "largeur x hauteur" en mm (Collector.18 : "x" minuscule) ; l'unité est retirée
    ' avec les espaces avant la lecture.
    Public Const xFude As String = "x"
    Public Const SeparateurFormat As String = "mm"

    ' Caractères retirés d'un nom de pays : tabulation, espace insécable, saut de ligne,
    ' guillemets, accent grave, apostrophe typographique et point-virgule (séparateur des
    ' exports). L'apostrophe droite reste : GetStringPays la double.
    Public Const CodeEspace As String = vbTab
    Public Const CodeSautLigne As String = vbCrLf
    Public Const CodeGuillemet As String = """"
    Public Const CodeCote As String = "`"
    Public Const CodeApostrophe As String = ChrW(&H2019)
    Public Const xPointVirgule As String = ";"
    Public Const Guillemet_ As String = "«"

    ' Tailles de pochette déjà saisies, par pays ou par lot (SelectionSurOngletPays ; même liste
    ' que ChargeComboLot de Collector.41). La valeur GetStringSQL se place entre les deux parties.
    Public Const Syl0 As String = "SELECT DISTINCT Pochette FROM Timbres WHERE Pays = "
    Public Const SylAnd As String = " AND Pochette IS NOT NULL ORDER BY Pochette"
    Public Const Syl1 As String = "SELECT DISTINCT Pochette FROM Timbres WHERE Lot = "
    Public Const SylSeries As String = " AND Pochette IS NOT NULL ORDER BY Pochette"

    ' Messages de la fiche, affichés dans LabelPicture (Msg140 dans Label_Alerte_Pochette,
    ' Msg139 dans la case du prix).
    Public Const Msg101 As String = "Dimensions non valides : largeur x hauteur en mm, 210 x 297 au plus."
    Public Const Msg138 As String = "Dimensions de pochette non valides : largeur x hauteur en mm, 300 x 300 au plus."
    Public Const Msg139 As String = "Prix trop élevé"
    Public Const Msg140 As String = "Dimensions non valides"
    Public Const Msg170 As String = "Date non valide : saisissez-la sous la forme jj/mm/aaaa."
    Public Const Msg172 As String = "Date de retrait du timbre, sous la forme jj/mm/aaaa."
    Public Const Msg173 As String = "Choisissez une taille de pochette déjà utilisée ou saisissez-la : largeur x hauteur en mm."

    ' Lecture de la loupe : "Pixel : x, y   R r  V v  B b", puis la ligne des mm.
    Public Const CodeDensite As String = "Pixel : "
    Public Const CodeVirgule As String = ", "
    Public Const CodeRVert As String = "   R "
    Public Const CodeVVert As String = "  V "
    Public Const CodeBVert As String = "  B "
    Public Const RetourChariot As String = vbCrLf

    ' Ancre ajoutée au chemin de la page d'album quand le texte modifié est bas sur la page
    ' (DeplacerWeb, MiseEnPage.4 : position au-delà de 150 mm), pour l'afficher en bas.
    Public Const GifComplement As String = "#bas"

End Module
