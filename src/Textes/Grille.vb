''' <summary>
''' Textes de l'enregistrement d'une cellule de la grille des recherches (Collector.18) : une
''' requête UPDATE de la table Timbres par colonne modifiable de la grille (suivie de la clause
''' sur la clé, " WHERE Clef = "), la lecture du code d'état du timbre, la chaîne de connexion,
''' les séparateurs et les lettres du code d'état (colonnes 14 à 16 de la grille).
''' </summary>
Module Textes_Grille

    ' Requêtes, colonne par colonne de la grille (3 ValeurCouleur, 4 Description, 5 CoteNeuf,
    ' 6 CoteOblitere, 7 Prix, 8 Page, 9 Position, 10 Pochette, 11/12 NombreTotal et
    ' NombreOblitere, 14 à 16 Etat, 18 OBS).
    Public Const BUP_MVTIMBRESPART As String = "UPDATE Timbres SET ValeurCouleur = "
    Public Const BUP_MVTIMBRESLIB As String = "UPDATE Timbres SET Description = "
    Public Const BUP_MVTIMBRESPART_LIVRE As String = "UPDATE Timbres SET CoteNeuf = "
    Public Const BUP_MVTIMBRESCONSOMMEE As String = "UPDATE Timbres SET CoteOblitere = "
    Public Const BUP_MVTIMBRESTBP As String = "UPDATE Timbres SET Prix = "
    Public Const BUP_NOMFILE As String = "UPDATE Timbres SET Page = "
    Public Const BUP_ENVELOPPE As String = "UPDATE Timbres SET Position = "
    Public Const BUP_GUIDELINEEXP As String = "UPDATE Timbres SET Pochette = "
    ' Nombre d'oblitérés, puis nombre total (neufs + oblitérés).
    Public Const BUP_MVTIMBRESINCREM As String = "UPDATE Timbres SET NombreOblitere = "
    Public Const BUP_MVTIMBRESUNITE As String = ", NombreTotal = "
    Public Const BUP_MVTIMBRESPLUSQ As String = "SELECT Etat FROM Timbres WHERE Clef = "
    Public Const BUP_MVTIMBRESPLUS As String = "UPDATE Timbres SET Etat = "
    Public Const BUP_MVTIMBRESAM As String = "UPDATE Timbres SET OBS = "
    Public Const BUP_MVTIMBRESPART_FIN As String = " WHERE Clef = "

    ' La base des timbres, rouverte après l'enregistrement (la même que Base64.Get1S3).
    Public ReadOnly Property STR_CX_MVTIMBRES As String
        Get
            Return Base64.Get1S3
        End Get
    End Property

    ' Type de recherche (début de l'élément "10 - …" de la liste des recherches) pour lequel le
    ' prix (colonne 7) suit la valeur des timbres possédés, comme dans Collector.32.
    Public Const BUP_WRI_RBRLIB As String = "10 - "

    Public Const EMPTY_TXT As String = ""
    Public Const EMPTY_NULL_DOT As String = "."
    Public Const BUP_VIRGULE As String = ","
    ' Le zéro d'un nombre de timbres nul, tel que Str(0) l'écrit : Collector.18 l'enregistre comme
    ' quantité et l'ôte des textes saisis (page, tailles), dont il laisse les chiffres.
    Public Const EMPTY_NULL_ZERO As String = " 0"
    Public Const EMPTY_NULL_COMA As String = ","
    ' Séparateur des dimensions "largeur x hauteur".
    Public Const BUP_CROIX_MINUSCULE As String = "x"
    ' Marque d'une case cochée de la grille (colonnes 14 à 16) et lettre "non" du code d'état.
    Public Const EMPTY_NULL_X As String = "X"
    ' Lettres "oui" du code d'état : série (colonne 14), vente (16), achat (15).
    Public Const VALUE_YES_SHORT As String = "S"
    Public Const VALUE_YES_OPACITY As String = "V"
    Public Const VALUE_YES_FAKRA As String = "A"

End Module
