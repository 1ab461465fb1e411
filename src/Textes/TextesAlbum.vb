''' <summary>
''' Textes de Collector.35 et Collector.36 appelés sans préfixe : un module, pour que ses membres se
''' lisent sous leur seul nom.
''' Collector.35 lit les timbres d'une page d'album, colonnes dans l'ordre : 0 Numero, 1 Année,
''' 2 Pays (dossier des images), 3 Position ("x-y" en mm), 4 Taille ("l-h" en mm), 5 Page,
''' 6 NombreTotal, 7 Description, 8 ValeurCouleur, 9 OBS, 10 NombreOblitere. Le numéro de page est
''' mis entre apostrophes par Collector.35 (apostrophes doublées), le pays ou le lot par
''' GetStringSQL.
''' Les textes de la page (PointsAlbum, fenêtre de mise en page) n'y sont pas lus : Collector.38 les
''' dessinerait par la branche des lignes d'année 1800 au plus (le style à la place de la couleur,
''' le texte à celle de l'observation, le nom "Texte NN" à celle du numéro), qui ne tourne que sur
''' des textes cachés et s'arrête au premier texte quand l'option Textes est cochée.
''' </summary>
Public Module TextesAlbum

    ' Timbres d'une page d'un pays : ... Page = '<page>' AND Pays = <pays> ORDER BY Numero.
    Public Const Tbf_Product_Select_FromPage As String = "SELECT Numero, Année, Pays, Position, Taille, Page, NombreTotal, Description, ValeurCouleur, OBS, NombreOblitere FROM Timbres WHERE Page = '"
    Public Const Tbf_Product_Select_FromPage2 As String = "' AND Pays = "
    Public Const Tbf_Product_Select_EndSQL As String = " ORDER BY Numero"

    ' Timbres d'une page d'un lot : ... Page = '<page>' AND Lot = <lot> (rien ne suit le lot).
    Public Const Tbf_Product_Select_FromPage_NoCountry As String = "SELECT Numero, Année, Pays, Position, Taille, Page, NombreTotal, Description, ValeurCouleur, OBS, NombreOblitere FROM Timbres WHERE Page = '"
    Public Const Tbf_Product_Select_EndSQL_NoCountry As String = "' AND Lot = "

    ''' <summary>Abscisse (en mm) de chaque timbre du listing d'une année (Collector.36) : les
    ''' compteurs se placent 13 mm plus à gauche, le texte 70 mm plus à droite.</summary>
    Public Const MsgBoxResultStr As String = "15"

End Module
