' Moves the items selected on the album page by a chosen step, or lines them up on one edge, by
' rewriting the coordinate pair in TextBox_XYTexte and committing each item through
' Bouton_ModTexte_Click. Every click handler works on Liste_Timbres_Page's selection, or on
' Liste_Textes's when that list has none: it saves the selected indices, selects each one alone,
' edits its coordinates and commits, then reselects the whole set. Coordinates are held as two
' numbers split by sys.adm.gil. Moves are rejected when the first number leaves (0, 210] (or (0,
' 200] for PictureDroite) or the second leaves (0, 297] (or (0, 280] for PictureBas). Each
' MouseEnter handler stores Label_ErreurTexte's text in My.Forms.Collector.TexteAlbum_Temp and
' shows a hint, and each click handler clears both when it finishes.
Partial Public Class MiseEnPage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves each selected item of Liste_Timbres_Page, or of Liste_Textes when Liste_Timbres_Page has
    ''' none, by the chosen step on the second coordinate. Items are handled one at a time through
    ''' Bouton_ModTexte_Click.
    ''' </summary>
    Private Sub Bouton_Bas_Haut(ByVal e As Object, ByVal o As System.EventArgs) Handles PictureHaut.Click

        ' When TextBox_XYTexte equals sys.adm.ani the handler returns at once, leaving both lists,
        ' the label and My.Forms.Collector.TexteAlbum_Temp untouched.
        If TextBox_XYTexte.Text = sys.adm.ani Then Exit Sub

        ' These are declared As Object, so the loop counters, comparisons and index arithmetic
        ' below are late-bound.
        Dim indexcolonne As Object, indexligne As Object
        Dim no_elem As Object


        ' With nothing selected in either list no_elem is 0, so all loops are skipped and only the
        ' label reset and refresh run.
        no_elem = Liste_Timbres_Page.SelectedItems.Count
        If Liste_Timbres_Page.SelectedItems.Count = 0 Then no_elem = Liste_Textes.SelectedItems.Count
        ' The array is sized no_elem + 1 and filled from slot 1. Slot 0 is never read. If indices
        ' 2 and 5 are selected, Def_Elem becomes {0, 2, 5}.
        Dim Def_Elem(CInt(no_elem)) As Integer
        For indexcolonne = 1 To no_elem
            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                Def_Elem(indexcolonne) = Liste_Timbres_Page.SelectedIndices(indexcolonne - 1)
            Else
                Def_Elem(indexcolonne) = Liste_Textes.SelectedIndices(indexcolonne - 1)
            End If
        Next indexcolonne

        ' The indices must be saved first, because each pass below clears the selection and leaves
        ' only one item selected.
        For indexligne = 1 To no_elem


            ' After a pass selects one item in Liste_Timbres_Page its count is 1, so later passes
            ' keep using the same list as long as Bouton_ModTexte_Click leaves that selection in
            ' place.
            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                Liste_Timbres_Page.ClearSelected()
                Liste_Timbres_Page.SelectedIndex = Def_Elem(indexligne)
            Else
                Liste_Textes.ClearSelected()
                Liste_Textes.SelectedIndex = Def_Elem(indexligne)
            End If

            Dim Chaine_Coor, Chaine_Coor_Travail As String
            Dim Frame_pos As Object
            ' The text is split at the first separator into the part before it and up to 20
            ' characters after it. For example, "50" separator "100" gives "50" and "100". Without
            ' a separator both parts stay sys.adm.ann.
            Frame_pos = InStr(1, TextBox_XYTexte.Text, sys.adm.gil, CompareMethod.Binary)
            Chaine_Coor = sys.adm.ann
            Chaine_Coor_Travail = sys.adm.ann
            If Frame_pos > 0 Then
                Chaine_Coor = Mid(TextBox_XYTexte.Text, 1, Frame_pos - 1)
                Chaine_Coor_Travail = Mid(TextBox_XYTexte.Text, Frame_pos + 1, 20)
            End If

            ' CDbl throws if the second part is not numeric. The difference is stored back as a
            ' string, so "100" with a step of 5 becomes "95".
            Chaine_Coor_Travail = CDbl(Chaine_Coor_Travail) - CInt(ComboBox_Pas.SelectedItem)
            ' The test is on the new value. With a second coordinate of 3 and a step of 5 it gives
            ' -2, which is rejected, so the value goes back to 3 and the warning is shown.
            If Val(Chaine_Coor) <= 0 Or Val(Chaine_Coor_Travail) <= 0 Or Val(Chaine_Coor) > 210 Or Val(Chaine_Coor_Travail) > 297 Then
                Chaine_Coor_Travail = CDbl(Chaine_Coor_Travail) + CInt(ComboBox_Pas.SelectedItem)
                Label_ErreurTexte.Text = sys.adm.anp
                TextBox_XYTexte.Text = Chaine_Coor + sys.adm.aay
            End If

            ' This write always runs. After an out-of-range move the item is rewritten with its
            ' reverted coordinates, and only the warning in Label_ErreurTexte is left.
            TextBox_XYTexte.Text = Chaine_Coor + sys.adm.gil + Chaine_Coor_Travail
            ' The commit runs once per item, with no sender or event args, and reads the item's
            ' new coordinates from TextBox_XYTexte.
            Call Bouton_ModTexte_Click(Nothing, Nothing)

        Next indexligne

        ' The saved indices are assigned again with no ClearSelected between them, so the original
        ' multi-selection is rebuilt rather than replaced.
        For indexcolonne = 1 To no_elem
            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                Liste_Timbres_Page.SelectedIndex = Def_Elem(indexcolonne)
            Else
                Liste_Textes.SelectedIndex = Def_Elem(indexcolonne)
            End If
        Next indexcolonne
        ' This clears the hint text and the value that the MouseEnter handler had saved in
        ' TexteAlbum_Temp.
        Label_ErreurTexte.Text = sys.adm.ani
        My.Forms.Collector.TexteAlbum_Temp = sys.adm.ani
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Saves the current Label_ErreurTexte text into My.Forms.Collector.TexteAlbum_Temp and then shows the preview
    ''' message with the step. The move handler resets both afterwards.
    ''' </summary>
    Private Sub Bouton_Bas_Haut_Maj(ByVal e As Object, ByVal o As System.EventArgs) Handles PictureHaut.MouseEnter
        My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
        Label_ErreurTexte.Text = sys.adm.anq & ComboBox_Pas.Text & sys.adm.anr
    End Sub
    ''' <summary>
    ''' This follows the same steps as Bouton_Bas_Haut, but it lowers the first coordinate by the
    ''' step and keeps it within (0, 210].
    ''' </summary>
    Private Sub Bouton_Bas_Droit(ByVal e As Object, ByVal o As System.EventArgs) Handles PictureGauche.Click

        If TextBox_XYTexte.Text = sys.adm.ani Then Exit Sub

        Dim indexcolonne As Object, indexligne As Object
        Dim no_elem As Object


        no_elem = Liste_Timbres_Page.SelectedItems.Count
        If Liste_Timbres_Page.SelectedItems.Count = 0 Then no_elem = Liste_Textes.SelectedItems.Count
        Dim Def_Elem(CInt(no_elem)) As Integer
        For indexcolonne = 1 To no_elem
            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                Def_Elem(indexcolonne) = Liste_Timbres_Page.SelectedIndices(indexcolonne - 1)
            Else
                Def_Elem(indexcolonne) = Liste_Textes.SelectedIndices(indexcolonne - 1)
            End If
        Next indexcolonne

        For indexligne = 1 To no_elem


            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                Liste_Timbres_Page.ClearSelected()
                Liste_Timbres_Page.SelectedIndex = Def_Elem(indexligne)
            Else
                Liste_Textes.ClearSelected()
                Liste_Textes.SelectedIndex = Def_Elem(indexligne)
            End If

            Dim Chaine_Coor, Chaine_Coor_Travail As String
            Dim Frame_pos As Object
            ' The coordinates are split the same way as in Bouton_Bas_Haut: the part before the
            ' separator, then up to 20 characters after it.
            Frame_pos = InStr(1, TextBox_XYTexte.Text, sys.adm.gil, CompareMethod.Binary)
            Chaine_Coor = sys.adm.ann
            Chaine_Coor_Travail = sys.adm.ann
            If Frame_pos > 0 Then
                Chaine_Coor = Mid(TextBox_XYTexte.Text, 1, Frame_pos - 1)
                Chaine_Coor_Travail = Mid(TextBox_XYTexte.Text, Frame_pos + 1, 20)
            End If

            ' Only the first part changes. "12" with a step of 20 gives -8, which fails the test
            ' below and is restored to 12.
            Chaine_Coor = CDbl(Chaine_Coor) - CInt(ComboBox_Pas.SelectedItem)
            If Val(Chaine_Coor) <= 0 Or Val(Chaine_Coor_Travail) <= 0 Or Val(Chaine_Coor) > 210 Or Val(Chaine_Coor_Travail) > 297 Then
                Chaine_Coor = CDbl(Chaine_Coor) + CInt(ComboBox_Pas.SelectedItem)

                Label_ErreurTexte.Text = sys.adm.anw
                ' As in the other move handlers, this text is replaced by the unconditional write
                ' that follows.
                TextBox_XYTexte.Text = sys.adm.anu & Chaine_Coor_Travail
            End If

            TextBox_XYTexte.Text = Chaine_Coor + sys.adm.gil + Chaine_Coor_Travail
            Call Bouton_ModTexte_Click(Nothing, Nothing)

        Next indexligne

        ' The original selection is rebuilt from Def_Elem before the label and the saved hint are
        ' reset.
        For indexcolonne = 1 To no_elem
            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                Liste_Timbres_Page.SelectedIndex = Def_Elem(indexcolonne)
            Else
                Liste_Textes.SelectedIndex = Def_Elem(indexcolonne)
            End If
        Next indexcolonne
        Label_ErreurTexte.Text = sys.adm.ani
        My.Forms.Collector.TexteAlbum_Temp = sys.adm.ani
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' This is the hover hint for PictureGauche. It saves the current label text so the click
    ''' handler can later clear it along with TexteAlbum_Temp.
    ''' </summary>
    Private Sub Bouton_Bas_Droit_Maj(ByVal e As Object, ByVal o As System.EventArgs) Handles PictureGauche.MouseEnter
        My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
        Label_ErreurTexte.Text = sys.adm.anx & ComboBox_Pas.Text & sys.adm.anr
    End Sub
    ''' <summary>
    ''' This raises the first coordinate by the step. Its upper limit is 200, while the other
    ''' handlers allow 210.
    ''' </summary>
    Private Sub Bouton_Haut_Gauche(ByVal e As Object, ByVal o As System.EventArgs) Handles PictureDroite.Click

        If TextBox_XYTexte.Text = sys.adm.ani Then Exit Sub

        Dim indexcolonne As Object, indexligne As Object
        Dim no_elem As Object


        no_elem = Liste_Timbres_Page.SelectedItems.Count
        If Liste_Timbres_Page.SelectedItems.Count = 0 Then no_elem = Liste_Textes.SelectedItems.Count
        Dim Def_Elem(CInt(no_elem)) As Integer
        For indexcolonne = 1 To no_elem
            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                Def_Elem(indexcolonne) = Liste_Timbres_Page.SelectedIndices(indexcolonne - 1)
            Else
                Def_Elem(indexcolonne) = Liste_Textes.SelectedIndices(indexcolonne - 1)
            End If
        Next indexcolonne

        For indexligne = 1 To no_elem


            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                Liste_Timbres_Page.ClearSelected()
                Liste_Timbres_Page.SelectedIndex = Def_Elem(indexligne)
            Else
                Liste_Textes.ClearSelected()
                Liste_Textes.SelectedIndex = Def_Elem(indexligne)
            End If

            Dim Chaine_Coor, Chaine_Coor_Travail As String
            Dim Frame_pos As Object
            Frame_pos = InStr(1, TextBox_XYTexte.Text, sys.adm.gil, CompareMethod.Binary)
            Chaine_Coor = sys.adm.ann
            Chaine_Coor_Travail = sys.adm.ann
            If Frame_pos > 0 Then
                Chaine_Coor = Mid(TextBox_XYTexte.Text, 1, Frame_pos - 1)
                Chaine_Coor_Travail = Mid(TextBox_XYTexte.Text, Frame_pos + 1, 20)
            End If

            ' 195 with a step of 10 gives 205, which is over 200, so the value returns to 195 and
            ' sys.adm.any is shown.
            Chaine_Coor = CDbl(Chaine_Coor) + CInt(ComboBox_Pas.SelectedItem)
            If Val(Chaine_Coor) <= 0 Or Val(Chaine_Coor_Travail) <= 0 Or Val(Chaine_Coor) > 200 Or Val(Chaine_Coor_Travail) > 297 Then
                Chaine_Coor = CDbl(Chaine_Coor) - CInt(ComboBox_Pas.SelectedItem)

                Label_ErreurTexte.Text = sys.adm.any
                TextBox_XYTexte.Text = sys.adm.aob + Chaine_Coor_Travail
            End If

            TextBox_XYTexte.Text = Chaine_Coor + sys.adm.gil + Chaine_Coor_Travail
            Call Bouton_ModTexte_Click(Nothing, Nothing)

        Next indexligne

        ' The saved indices are reselected after every item has been committed one at a time.
        For indexcolonne = 1 To no_elem
            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                Liste_Timbres_Page.SelectedIndex = Def_Elem(indexcolonne)
            Else
                Liste_Textes.SelectedIndex = Def_Elem(indexcolonne)
            End If
        Next indexcolonne
        Label_ErreurTexte.Text = sys.adm.ani
        My.Forms.Collector.TexteAlbum_Temp = sys.adm.ani
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' This is the hover hint for PictureDroite, built from sys.adm.aoc, the step text and
    ''' sys.adm.anr.
    ''' </summary>
    Private Sub Bouton_Haut_Gauche_Maj(ByVal e As Object, ByVal o As System.EventArgs) Handles PictureDroite.MouseEnter
        My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
        Label_ErreurTexte.Text = sys.adm.aoc & ComboBox_Pas.Text & sys.adm.anr
    End Sub
    ''' <summary>
    ''' This raises the second coordinate by the step. Its upper limit is 280, not the 297 used by
    ''' the other moves.
    ''' </summary>
    Private Sub Bouton_Tab_Haut(ByVal e As Object, ByVal o As System.EventArgs) Handles PictureBas.Click

        If TextBox_XYTexte.Text = sys.adm.ani Then Exit Sub

        Dim indexcolonne As Object, indexligne As Object
        Dim no_elem As Object


        no_elem = Liste_Timbres_Page.SelectedItems.Count
        If Liste_Timbres_Page.SelectedItems.Count = 0 Then no_elem = Liste_Textes.SelectedItems.Count
        Dim Def_Elem(CInt(no_elem)) As Integer
        For indexcolonne = 1 To no_elem
            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                Def_Elem(indexcolonne) = Liste_Timbres_Page.SelectedIndices(indexcolonne - 1)
            Else
                Def_Elem(indexcolonne) = Liste_Textes.SelectedIndices(indexcolonne - 1)
            End If
        Next indexcolonne

        For indexligne = 1 To no_elem


            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                Liste_Timbres_Page.ClearSelected()
                Liste_Timbres_Page.SelectedIndex = Def_Elem(indexligne)
            Else
                Liste_Textes.ClearSelected()
                Liste_Textes.SelectedIndex = Def_Elem(indexligne)
            End If

            Dim Chaine_Coor, Chaine_Coor_Travail As String
            Dim Frame_pos As Object
            Frame_pos = InStr(1, TextBox_XYTexte.Text, sys.adm.gil, CompareMethod.Binary)
            Chaine_Coor = sys.adm.ann
            Chaine_Coor_Travail = sys.adm.ann
            If Frame_pos > 0 Then
                Chaine_Coor = Mid(TextBox_XYTexte.Text, 1, Frame_pos - 1)
                Chaine_Coor_Travail = Mid(TextBox_XYTexte.Text, Frame_pos + 1, 20)
            End If

            ' 275 with a step of 10 gives 285, which is over 280, so the value goes back to 275.
            Chaine_Coor_Travail = CDbl(Chaine_Coor_Travail) + CInt(ComboBox_Pas.SelectedItem)
            If Val(Chaine_Coor) <= 0 Or Val(Chaine_Coor_Travail) <= 0 Or Val(Chaine_Coor) > 210 Or Val(Chaine_Coor_Travail) > 280 Then
                Chaine_Coor_Travail = CDbl(Chaine_Coor_Travail) - CInt(ComboBox_Pas.SelectedItem)

                Label_ErreurTexte.Text = sys.adm.aoe
                TextBox_XYTexte.Text = Chaine_Coor + sys.adm.aof
            End If

            TextBox_XYTexte.Text = Chaine_Coor + sys.adm.gil + Chaine_Coor_Travail
            Call Bouton_ModTexte_Click(Nothing, Nothing)

        Next indexligne

        ' Selection restore and reset work the same way as in the other move handlers.
        For indexcolonne = 1 To no_elem
            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                Liste_Timbres_Page.SelectedIndex = Def_Elem(indexcolonne)
            Else
                Liste_Textes.SelectedIndex = Def_Elem(indexcolonne)
            End If
        Next indexcolonne
        Label_ErreurTexte.Text = sys.adm.ani
        My.Forms.Collector.TexteAlbum_Temp = sys.adm.ani
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' This is the hover hint for PictureBas. Its text changes with ComboBox_Pas.Text at the moment
    ''' of hovering.
    ''' </summary>
    Private Sub Bouton_Tab_Haut_Maj(ByVal e As Object, ByVal o As System.EventArgs) Handles PictureBas.MouseEnter
        My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
        Label_ErreurTexte.Text = sys.adm.aog & ComboBox_Pas.Text & sys.adm.anr
    End Sub
    ''' <summary>
    ''' This aligns the selected items so that first coordinate plus width is the same for all of
    ''' them. The first pass collects each item's sum, the second finds the largest, and the third
    ''' sets each first coordinate to that largest value minus the item's width. It ignores the step
    ''' and does no range check.
    ''' </summary>
    Private Sub Bouton_Tab_Gauche(ByVal e As Object, ByVal o As System.EventArgs) Handles PictureAlignDroite.Click

        If Not TextBox_XYTexte.Text = sys.adm.ani Then

            Dim indexcolonne As Object, indexligne As Object
            Dim no_elem As Object

            no_elem = Liste_Timbres_Page.SelectedItems.Count
            If Liste_Timbres_Page.SelectedItems.Count = 0 Then no_elem = Liste_Textes.SelectedItems.Count
            ' Ref_Elem holds each item's width, and Zero_Ref holds each item's first coordinate
            ' plus width. Zero_Ref(0) is reused for the running maximum.
            Dim Def_Elem(CInt(no_elem)) As Integer
            Dim Zero_Ref(CInt(no_elem)) As Integer
            Dim Ref_Elem(CInt(no_elem)) As Integer

            ' The maximum starts at 0, so if every sum is 0 or less the target stays 0.
            Zero_Ref(0) = 0
            For indexcolonne = 1 To no_elem
                If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                    Def_Elem(indexcolonne) = Liste_Timbres_Page.SelectedIndices(indexcolonne - 1)
                Else
                    Def_Elem(indexcolonne) = Liste_Textes.SelectedIndices(indexcolonne - 1)
                End If
            Next indexcolonne

            For indexligne = 1 To no_elem


                If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                    Liste_Timbres_Page.ClearSelected()
                    Liste_Timbres_Page.SelectedIndex = Def_Elem(indexligne)
                Else
                    Liste_Textes.ClearSelected()
                    Liste_Textes.SelectedIndex = Def_Elem(indexligne)
                End If

                Dim Chaine_Coor As String
                Dim Frame_pos, Frame_pos_gauche As Object
                Dim chaine_coor_gauche, chaine_coor_hauteur As String
                Frame_pos = InStr(1, TextBox_XYTexte.Text, sys.adm.gil, CompareMethod.Binary)
                Frame_pos_gauche = InStr(1, TextBox_LHTexte.Text, sys.adm.gil, CompareMethod.Binary)
                Chaine_Coor = My.Forms.Collector.ComboBox_Dessinateur.Text

                If Frame_pos_gauche > 0 Then
                    chaine_coor_gauche = Mid(TextBox_LHTexte.Text, 1, Frame_pos_gauche - 1)
                    chaine_coor_hauteur = Mid(TextBox_LHTexte.Text, Frame_pos_gauche + 1, 20)

                    ' The first part of TextBox_LHTexte is taken as the item's width, and CInt throws
                    ' if it is not a number. Without a separator the width stays 0.
                    Ref_Elem(indexligne) = CInt(chaine_coor_gauche)

                End If

                ' Without a separator in TextBox_XYTexte the item's sum stays 0 and never raises
                ' the maximum.
                If Frame_pos > 0 Then
                    Dim chaine_coor_bas As String
                    Chaine_Coor = Mid(TextBox_XYTexte.Text, 1, Frame_pos - 1)
                    chaine_coor_bas = Mid(TextBox_XYTexte.Text, Frame_pos + 1, 20)

                    ' The string operand is converted to a number, so + adds instead of
                    ' concatenating: "20" with width 50 gives 70.
                    Zero_Ref(indexligne) = Chaine_Coor + Ref_Elem(indexligne)

                End If


            Next indexligne

            ' While the selection is being rebuilt, this loop also finds the largest sum.
            For indexcolonne = 1 To no_elem

                If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                    Liste_Timbres_Page.SelectedIndex = Def_Elem(indexcolonne)
                Else
                    Liste_Textes.SelectedIndex = Def_Elem(indexcolonne)
                End If
                ' Example: sums of 70 (first coordinate 20, width 50) and 60 (first coordinate 40,
                ' width 20) give a maximum of 70.
                If Zero_Ref(indexcolonne) > Zero_Ref(0) Then Zero_Ref(0) = Zero_Ref(indexcolonne)
            Next indexcolonne

            ' Each item is selected alone again so that its own coordinates are read and
            ' committed.
            For indexligne = 1 To no_elem


                If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                    Liste_Timbres_Page.ClearSelected()
                    Liste_Timbres_Page.SelectedIndex = Def_Elem(indexligne)
                Else
                    Liste_Textes.ClearSelected()
                    Liste_Textes.SelectedIndex = Def_Elem(indexligne)
                End If

                Dim Chaine_Coor, Chaine_Coor_Ancienne As String
                Dim Frame_pos As Object
                Frame_pos = InStr(1, TextBox_XYTexte.Text, sys.adm.gil, CompareMethod.Binary)
                Chaine_Coor = sys.adm.ann
                If Frame_pos > 0 Then
                    Chaine_Coor_Ancienne = Mid(TextBox_XYTexte.Text, 1, Frame_pos - 1)
                    Chaine_Coor = Mid(TextBox_XYTexte.Text, Frame_pos + 1, 20)
                End If

                ' Continuing the example, the item of width 20 moves to 70 - 20 = 50 and the item
                ' of width 50 stays at 20. The second coordinate is kept as it was.
                TextBox_XYTexte.Text = Zero_Ref(0) - Ref_Elem(indexligne) & sys.adm.gil & Chaine_Coor
                Call Bouton_ModTexte_Click(Nothing, Nothing)

            Next indexligne

            ' The full selection is restored after the last commit.
            For indexcolonne = 1 To no_elem
                If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                    Liste_Timbres_Page.SelectedIndex = Def_Elem(indexcolonne)
                Else
                    Liste_Textes.SelectedIndex = Def_Elem(indexcolonne)
                End If
            Next indexcolonne
            Label_ErreurTexte.Text = sys.adm.ani
            My.Forms.Collector.TexteAlbum_Temp = sys.adm.ani

        End If

    End Sub
    ''' <summary>
    ''' The alignment hint has no step in it, since alignment does not use ComboBox_Pas.
    ''' </summary>
    Private Sub Bouton_Tab_Gauche_Maj(ByVal e As Object, ByVal o As System.EventArgs) Handles PictureAlignDroite.MouseEnter
        My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
        Label_ErreurTexte.Text = sys.adm.aoj
    End Sub
End Class
