''' <summary>
''' Textes de MiseEnPage.4 (enregistrement du texte ou du timbre choisi, alignement à gauche) :
''' requêtes sur la table des textes de l'album (PointsAlbum : Clef, Nom, Position, Style, Texte,
''' TypeTexte, RecherchePays, Etat, RechercheLot, Page) et sur celle des timbres de l'album
''' (TIMBRE : Clef, Position), pièces de la chaîne de style, nom du prochain texte (6 caractères
''' et 2 chiffres) et messages de la ligne d'état.
''' </summary>
Module Textes_MiseEnPage4

    ' Entrées particulières de la liste des albums (les mêmes que Collector.40).
    Public Const ValChoixPays As String = "Albums & autres"
    Public Const ValChoixLot As String = "Hab & textes"

    ''' <summary>Marque après la taille de la police, et avant le code d'alignement.</summary>
    Public Function fPosition() As String
        Return "px"
    End Function

    ' Marques de style : gras, italique, souligné.
    Public Function fEspace() As String
        Return "Gras"
    End Function

    Public Function fCentrer() As String
        Return "Italique"
    End Function

    Public Function Dsn_Impr_Txt() As String
        Return "Souligné"
    End Function

    ' Codes d'alignement : gauche, centré, droite.
    Public Function fStyleNormal() As String
        Return "G"
    End Function

    Public Function fStyleItalique() As String
        Return "C"
    End Function

    Public Function fStyleGras() As String
        Return "D"
    End Function

    ' UPDATE d'un texte : Nom (nom sans guillemets dans le code), Texte, Page, Position, pays ou
    ' lot de l'album, Style, WHERE Clef.
    Public Function fUPDATEtblTextes() As String
        Return "UPDATE PointsAlbum SET Nom = '"
    End Function

    Public Function fNomText() As String
        Return "', Texte = "
    End Function

    Public Function fNomDsn() As String
        Return "', Texte = "
    End Function

    Public Function fTypeText() As String
        Return ", Page = "
    End Function

    Public Function fSuiteText() As String
        Return ", Position = "
    End Function

    Public Function fPaysText() As String
        Return ", RecherchePays = "
    End Function

    Public Function fPaysDsn() As String
        Return ", RechercheLot = "
    End Function

    Public Function fFicTexts() As String
        Return ", Style = "
    End Function

    Public Function fPosText() As String
        Return " WHERE Clef = "
    End Function

    ' SELECT des textes d'une page : colonnes 0 Clef, 1 Nom, 2 Position, 3 Style, 4 Texte.
    Public Function fSELECTtblTextes() As String
        Return "SELECT Clef, Nom, Position, Style, Texte FROM PointsAlbum WHERE RecherchePays = "
    End Function

    Public Function fOuPaysText() As String
        Return " AND Page = "
    End Function

    Public Function fSELECTtblDsn() As String
        Return "SELECT Clef, Nom, Position, Style, Texte FROM PointsAlbum WHERE RechercheLot = "
    End Function

    Public Function fSuiteDsn() As String
        Return " AND Page = "
    End Function

    ''' <summary>Tri par nom : le dernier texte porte le plus grand numéro.</summary>
    Public Function fIDTexte() As String
        Return " ORDER BY Nom"
    End Function

    ' UPDATE de la position d'un timbre de l'album (position sans guillemets dans le code).
    Public Function fUPDATETblImages() As String
        Return "UPDATE TIMBRE SET Position = '"
    End Function

    Public Function fPositiontxt() As String
        Return "' WHERE Clef = "
    End Function

    ''' <summary>Chaîne de connexion de la base des timbres.</summary>
    Public Function fBDD() As String
        Return Trad.StockCar(37)
    End Function

    ''' <summary>Séparateur des deux coordonnées d'une position (« 12-34 »).</summary>
    Public Function fSeparateurTxt() As String
        Return "-"
    End Function

    ''' <summary>Coordonnée y par défaut quand la position n'a pas de séparateur.</summary>
    Public Function fSansTitre() As String
        Return "10"
    End Function

    ' Nom du prochain texte : 6 caractères puis le numéro sur 2 chiffres.
    Public Function AsscDfCATXX() As String
        Return "Texte "
    End Function

    Public Function AsscDfformat() As String
        Return "00"
    End Function

    ' Messages de la ligne d'état.
    Public Function AsscDfSansTitre() As String
        Return "Enregistrer les modifications de l'élément choisi"
    End Function

    Public Function AsscDfNvTexte() As String
        Return "Nom du prochain texte : « Texte » et deux chiffres"
    End Function

    Public Function AsscDfAnnulTexte() As String
        Return "Aligner à gauche les éléments choisis"
    End Function

End Module
