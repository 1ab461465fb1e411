''' <summary>
''' Textes de MiseEnPage.3 (affichage du texte ou du timbre choisi, alignement des hauts, saisie de
''' la position) : messages de la ligne d'état, séparateur de la position « x-y » en mm et
''' marques de la chaîne de style d'un texte (taille, "px", marques de style, couleur, "px",
''' code d'alignement en dernier caractère), les mêmes que MiseEnPage.4 et MiseEnPage.6 écrivent.
''' </summary>
Module Textes_MiseEnPage3

    ' Chaîne vide : ligne d'état effacée, position absente.
    Public Const NO_TEXT_Selected As String = ""
    Public Const TEXT_In_Wait As String = "Choisissez un ou plusieurs timbres de la page"
    Public Const TIMBRE_Selected As String = "Timbre choisi : position x-y et taille l-h en mm"
    Public Const ESCAPEME_TEXT_TEMP As String = "Position x-y en mm, validez par Entrée"
    Public Const LISTE_MUSIQUE_TEMP As String = "Aligner le haut des éléments choisis"
    Public Const LISTE_MUSIQUE_WAIT As String = "Timbres : la position s'applique quand un seul timbre est choisi"
    Public Const LISTE_TEXTES_WAIT As String = "Textes : la position s'applique quand un seul texte est choisi"
    Public Const WRONG_DIMENSION_Fixing_ As String = "Position hors de la page : x de 1 à 210 mm, y de 1 à 297 mm"
    ' Coordonnée par défaut quand la position n'a pas de séparateur.
    Public Const NONE As String = "0"

    ''' <summary>Séparateur des deux coordonnées d'une position ou d'une taille (« 12-34 »).</summary>
    Public Function Separator() As String
        Return "-"
    End Function

    ''' <summary>Saut de ligne enregistré dans le texte, remplacé pour la zone de saisie.</summary>
    Public Function Format_Avant() As String
        Return "<br>"
    End Function

    Public Function Format_Apres() As String
        Return vbCrLf
    End Function

    ' Marques de style (MiseEnPage.4 : fEspace, fCentrer, Dsn_Impr_Txt ; MiseEnPage.6 : C23 à C25).
    Public Function Gras() As String
        Return "Gras"
    End Function

    Public Function Souligne() As String
        Return "Souligné"
    End Function

    Public Function Italique() As String
        Return "Italique"
    End Function

    ''' <summary>Code d'alignement centré (dernier caractère du style).</summary>
    Public Function Centr() As String
        Return "C"
    End Function

    ''' <summary>
    ''' Code d'alignement lu pour cocher la case « droite » (cbDroite) : le code à droite, "D",
    ''' comme fStyleGras (MiseEnPage.4) et C28 (MiseEnPage.6) l'écrivent.
    ''' </summary>
    Public Function LeftA() As String
        Return "D"
    End Function

    ''' <summary>Marque qui suit la taille de la police dans le style (« 12px… »).</summary>
    Public Function SizeTag() As String
        Return "px"
    End Function

    ''' <summary>Taille par défaut, un élément de ComboBox_Taille.</summary>
    Public Function NewSizing() As String
        Return "12"
    End Function

    ''' <summary>Début du code couleur « #RRGGBB » (7 caractères) dans le style.</summary>
    Public Function Couleur_d_Texte() As String
        Return "#"
    End Function

    ''' <summary>Couleur par défaut, le premier élément de ListBox_Couleur.</summary>
    Public Function Noir() As String
        Return "Noir"
    End Function

    Public Function EscapeMe_Text() As String
        Return "Texte choisi : modifiez-le puis cliquez sur Appliquer"
    End Function

    ''' <summary>Position de repli d'une saisie hors de la page.</summary>
    Public Function WRONG_DIMENSION_Fixing() As String
        Return "10-10"
    End Function

End Module
