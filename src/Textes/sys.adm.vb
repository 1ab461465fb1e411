Namespace sys

    ''' <summary>
    ''' Textes de MiseEnPage.5 (déplacement des éléments choisis par pas, alignement à droite) :
    ''' séparateur de la position « x-y » en mm, coordonnée par défaut et messages de la ligne
    ''' d'état.
    ''' </summary>
    Public NotInheritable Class adm

        Private Sub New()
        End Sub

        ' Chaîne vide : position absente, ligne d'état effacée.
        Public Const ani As String = ""
        ' Séparateur des deux coordonnées (« 12-34 »).
        Public Const gil As String = "-"
        ' Coordonnée par défaut.
        Public Const ann As String = "10"

        ' Déplacement refusé : bord de la page atteint (haut, gauche, droite, bas).
        Public Const anp As String = "Déplacement impossible : le haut de la page est atteint"
        Public Const anw As String = "Déplacement impossible : le bord gauche de la page est atteint"
        Public Const any As String = "Déplacement impossible : le bord droit de la page est atteint"
        Public Const aoe As String = "Déplacement impossible : le bas de la page est atteint"

        ' Positions de repli (séparateur et coordonnée par défaut).
        Public Const aay As String = "-10"
        Public Const anu As String = "10-"
        Public Const aob As String = "10-"
        Public Const aof As String = "-10"

        ' Messages des flèches : début, pas choisi, fin.
        Public Const anq As String = "Monter les éléments choisis de "
        Public Const anx As String = "Déplacer à gauche les éléments choisis de "
        Public Const aoc As String = "Déplacer à droite les éléments choisis de "
        Public Const aog As String = "Descendre les éléments choisis de "
        Public Const anr As String = " mm"

        Public Const aoj As String = "Aligner à droite les éléments choisis"

    End Class

End Namespace
