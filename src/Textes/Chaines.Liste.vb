Namespace Chaines

    ''' <summary>
    ''' Textes de MiseEnPage.6 (ajout d'un texte à la page de l'album, alignement des bas) :
    ''' séparateur et positions « x-y » en mm, valeurs par défaut d'un nouveau texte, pièces de la
    ''' chaîne de style, requêtes sur la table des textes de l'album (PointsAlbum) et messages de
    ''' la ligne d'état. Chaines est un espace de noms : Collector.45 y range sa propre classe
    ''' (Chaines.Textes).
    ''' </summary>
    Public NotInheritable Class Liste

        Private Sub New()
        End Sub

        ''' <summary>Chaîne vide.</summary>
        Public Shared Function C01() As String
            Return ""
        End Function

        ''' <summary>Séparateur des deux coordonnées (« 12-34 »).</summary>
        Public Shared Function C02() As String
            Return "-"
        End Function

        ''' <summary>Coordonnée par défaut.</summary>
        Public Shared Function C03() As String
            Return "10"
        End Function

        Public Shared Function C04() As String
            Return "Aligner le bas des éléments choisis"
        End Function

        Public Shared Function C05() As String
            Return "Pas de déplacement des flèches : "
        End Function

        Public Shared Function C06() As String
            Return " mm"
        End Function

        Public Shared Function C07() As String
            Return "Taille du texte : "
        End Function

        Public Shared Function C08() As String
            Return "Ajouter le texte « "
        End Function

        Public Shared Function C09() As String
            Return " » à la page"
        End Function

        Public Shared Function C10() As String
            Return "Une page compte au plus 50 textes."
        End Function

        ''' <summary>Position d'un premier texte, quand la position est vide.</summary>
        Public Shared Function C11() As String
            Return "10-10"
        End Function

        ''' <summary>Début de la position d'un nouveau texte : x et séparateur (y suit).</summary>
        Public Shared Function C12() As String
            Return "10-"
        End Function

        ''' <summary>Texte du titre de la page de titre (placé par C14 et C33).</summary>
        Public Shared Function C13() As String
            Return "Titre de l'album"
        End Function

        ''' <summary>Début de la position du titre : x et séparateur.</summary>
        Public Shared Function C14() As String
            Return "60-"
        End Function

        ''' <summary>Texte d'un nouveau texte.</summary>
        Public Shared Function C15() As String
            Return "Nouveau texte"
        End Function

        ''' <summary>Taille par défaut, un élément de ComboBox_Taille.</summary>
        Public Shared Function C16() As String
            Return "12"
        End Function

        ''' <summary>Nom du premier texte d'une page.</summary>
        Public Shared Function C17() As String
            Return "Texte 00"
        End Function

        ' Type du texte (colonne TypeTexte), avec ses guillemets : album d'un pays, album d'un lot.
        Public Shared Function C18() As String
            Return "'Pays'"
        End Function

        Public Shared Function C19() As String
            Return "'Lot'"
        End Function

        ' Entrées particulières de la liste des albums (les mêmes que Collector.40).
        Public Shared Function C20() As String
            Return "Albums & autres"
        End Function

        Public Shared Function C21() As String
            Return "Hab & textes"
        End Function

        ''' <summary>Marque après la taille de la police, et avant le code d'alignement.</summary>
        Public Shared Function C22() As String
            Return "px"
        End Function

        ' Marques de style : gras, italique, souligné.
        Public Shared Function C23() As String
            Return "Gras"
        End Function

        Public Shared Function C24() As String
            Return "Italique"
        End Function

        Public Shared Function C25() As String
            Return "Souligné"
        End Function

        ' Codes d'alignement : gauche, centré, droite.
        Public Shared Function C26() As String
            Return "G"
        End Function

        Public Shared Function C27() As String
            Return "C"
        End Function

        Public Shared Function C28() As String
            Return "D"
        End Function

        ''' <summary>Valeur SQL d'une colonne sans pays ni lot.</summary>
        Public Shared Function C29() As String
            Return "NULL"
        End Function

        ''' <summary>Guillemet d'une valeur SQL.</summary>
        Public Shared Function C30() As String
            Return "'"
        End Function

        ''' <summary>Page de l'album quand aucune n'est choisie : le texte va sur la page de titre.</summary>
        Public Shared Function C31() As String
            Return ""
        End Function

        ''' <summary>Page de titre de l'album.</summary>
        Public Shared Function C32() As String
            Return "Titre"
        End Function

        ''' <summary>Position du titre sur la page de titre.</summary>
        Public Shared Function C33() As String
            Return "60-20"
        End Function

        Public Shared Function C34() As String
            Return "SELECT MAX(Clef) FROM PointsAlbum"
        End Function

        ' INSERT d'un texte ; valeurs dans l'ordre : clef, nom (sans guillemets dans le code),
        ' type, style, texte, pays, position, état, lot, page.
        Public Shared Function C35() As String
            Return "INSERT INTO PointsAlbum (Clef, Nom, TypeTexte, Style, Texte, RecherchePays, Position, Etat, RechercheLot, Page) VALUES ("
        End Function

        Public Shared Function C36() As String
            Return ", '"
        End Function

        Public Shared Function C37() As String
            Return "', "
        End Function

        Public Shared Function C38() As String
            Return ", "
        End Function

        Public Shared Function C39() As String
            Return ", "
        End Function

        Public Shared Function C40() As String
            Return ", "
        End Function

        Public Shared Function C41() As String
            Return ")"
        End Function

        ''' <summary>Chaîne de connexion de la base des timbres.</summary>
        Public Shared Function C42() As String
            Return Trad.StockCar(37)
        End Function

        ' SELECT des textes d'une page : colonnes 0 Clef, 1 Nom, 2 Position, 3 Style, 4 Texte.
        Public Shared Function C43() As String
            Return "SELECT Clef, Nom, Position, Style, Texte FROM PointsAlbum WHERE RecherchePays = "
        End Function

        Public Shared Function C44() As String
            Return " AND Page = "
        End Function

        ''' <summary>Tri par nom : le dernier texte porte le plus grand numéro.</summary>
        Public Shared Function C45() As String
            Return " ORDER BY Nom"
        End Function

        Public Shared Function C46() As String
            Return "SELECT Clef, Nom, Position, Style, Texte FROM PointsAlbum WHERE RechercheLot = "
        End Function

        Public Shared Function C47() As String
            Return " AND Page = "
        End Function

        ' Nom du prochain texte : 6 caractères puis le numéro sur 2 chiffres.
        Public Shared Function C48() As String
            Return "Texte "
        End Function

        Public Shared Function C49() As String
            Return "00"
        End Function

        Public Shared Function C50() As String
            Return "Le prochain texte s'appellera « "
        End Function

        Public Shared Function C51() As String
            Return " »"
        End Function

    End Class

End Namespace
