' Keeps the page-layout form's two lists, placed texts (Liste_Textes) and stamps
' (Liste_Timbres_Page), in step with the editing controls. Selecting a text loads its position,
' style flags, size and colour from Collector.Textes, while selecting a stamp loads its values
' from Clef_Timbre and disables the text-only controls. Several handlers save Label_ErreurTexte in
' Collector.TexteAlbum_Temp before showing a hint, and Taille_Police_Lost_Focus puts it back. The
' PictureAlignHaut handler selects each chosen item in turn so its SelectedIndexChanged handler
' refills TextBox_XYTexte, then calls Bouton_ModTexte_Click. Typed positions are checked against
' A4 bounds on Enter and on leaving the box.
Partial Public Class MiseEnPage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selecting a text enables every text-editing control and fills them from that text's row;
    ''' nothing changes while SelectedIndex is -1, as happens after ClearSelected.
    ''' </summary>
    Public Sub Liste_Textes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Liste_Textes.SelectedIndexChanged

        Dim Cpt As Integer

        If Liste_Textes.SelectedIndex <> -1 Then
            Label_ErreurTexte.Text = NO_TEXT_Selected
            My.Forms.Collector.TexteAlbum_Temp = NO_TEXT_Selected
            TextBox_Prochain.Enabled = True
            ' Only one list keeps a selection; clearing the stamp list can raise its
            ' SelectedIndexChanged, but that handler does nothing at index -1.
            Liste_Timbres_Page.ClearSelected()
            Bouton_SupTexte.Enabled = True
            ComboBox_Pas.Enabled = True
            ComboBox_Taille.Enabled = True
            TextBox_Texte.Enabled = True
            cbGras.Enabled = True
            cbSouligné.Enabled = True
            cbItalique.Enabled = True
            ListBox_Couleur.Enabled = True
            Label12.Enabled = True
            Bouton_ModTexte.Enabled = True
            Bouton_CopieTexte.Enabled = True
            TextBox_LHTexte.Visible = False
            cbGauche.Enabled = True
            cbCentre.Enabled = True
            cbDroite.Enabled = True
            If Liste_Textes.SelectedIndex > -1 Then
                My.Forms.Collector.Choix_Texte = CStr(Liste_Textes.SelectedItem)
                ' Textes rows are 1-based, hence SelectedIndex + 1. Column 2 holds the position
                ' x-y, 3 the style string and 4 the text itself.
                TextBox_XYTexte.Text = My.Forms.Collector.Textes(Liste_Textes.SelectedIndex + 1, 2)
                ' The stored text has each Format_Avant() sequence replaced by Format_Apres() for
                ' display in the box.
                TextBox_Texte.Text = My.Forms.Collector.Textes(Liste_Textes.SelectedIndex + 1, 4).Replace(Format_Avant(), Format_Apres())
                ' A style flag is checked when its marker appears anywhere in the column 3 style
                ' string; InStr returns 0 when it is absent.
                If InStr(My.Forms.Collector.Textes(Liste_Textes.SelectedIndex + 1, 3), Gras()) <> 0 Then
                    cbGras.Checked = True
                Else
                    cbGras.Checked = False
                End If

                If InStr(My.Forms.Collector.Textes(Liste_Textes.SelectedIndex + 1, 3), Souligne()) <> 0 Then
                    cbSouligné.Checked = True
                Else
                    cbSouligné.Checked = False
                End If

                If InStr(My.Forms.Collector.Textes(Liste_Textes.SelectedIndex + 1, 3), Italique()) <> 0 Then
                    cbItalique.Checked = True
                Else
                    cbItalique.Checked = False
                End If

                ' Alignment defaults to left, and the last character of the style string can
                ' switch it to centre (Centr()) or right (LeftA()). Substring with Length - 1
                ' needs a style string of at least one character and throws on an empty one.
                cbGauche.Checked = True
                If My.Forms.Collector.Textes(Liste_Textes.SelectedIndex + 1, 3).Substring(My.Forms.Collector.Textes(Liste_Textes.SelectedIndex + 1, 3).Length - 1, 1) = Centr() Then
                    cbCentre.Checked = True
                End If

                If My.Forms.Collector.Textes(Liste_Textes.SelectedIndex + 1, 3).Substring(My.Forms.Collector.Textes(Liste_Textes.SelectedIndex + 1, 3).Length - 1, 1) = LeftA() Then
                    cbDroite.Checked = True
                End If

                ' The size is whatever comes before the SizeTag() marker. If the marker starts at
                ' position 3, Mid(style, 1, 2) takes the first two characters; without the marker
                ' NewSizing() is chosen.
                Cpt = System.Convert.ToInt32(InStr(1, My.Forms.Collector.Textes(Liste_Textes.SelectedIndex + 1, 3), SizeTag()))
                If Cpt <> 0 Then
                    ComboBox_Taille.SelectedItem = Mid(My.Forms.Collector.Textes(Liste_Textes.SelectedIndex + 1, 3), _
                                                     1, Cpt - 1)
                Else
                    ComboBox_Taille.SelectedItem = NewSizing()
                End If

                ' The colour code is the 7 characters starting at the Couleur_d_Texte() marker,
                ' converted to a list item by GetCouleur; without the marker the colour falls back
                ' to Noir().
                Cpt = System.Convert.ToInt32(InStr(1, My.Forms.Collector.Textes(Liste_Textes.SelectedIndex + 1, 3), _
                                                   Couleur_d_Texte()))
                If Cpt <> 0 Then
                    ' Cpt - 1 turns InStr's 1-based position into Substring's 0-based index: a
                    ' marker at position 5 gives Substring(4, 7), characters 5 to 11.
                    ListBox_Couleur.SelectedItem = My.Forms.Collector.GetCouleur(My.Forms.Collector.Textes(Liste_Textes.SelectedIndex + 1, 3).Substring(Cpt - 1, 7))
                Else
                    ListBox_Couleur.SelectedItem = Noir()
                End If

                Label_ErreurTexte.Text = EscapeMe_Text()
            End If
        End If
    End Sub

    Private Sub Bouton_AjouTexte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Liste_Timbres_Page.Enter, Liste_Timbres_Page.MouseEnter

        ' The label is saved before the waiting message replaces it. Taille_Police_Lost_Focus puts
        ' TexteAlbum_Temp back into Label_ErreurTexte.
        My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
        Label_ErreurTexte.Text = TEXT_In_Wait
        ' Both alignment pictures are shown while the pointer or focus is on the stamp list.
        PictureAlignCentre.Visible = True
        PictureAlignVertical.Visible = True
    End Sub

    ''' <summary>
    ''' Selecting a stamp mirrors the text handler but disables the text-only controls, leaving
    ''' ComboBox_Pas and Bouton_ModTexte usable and showing TextBox_LHTexte.
    ''' </summary>
    Private Sub Liste_Musique_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Liste_Timbres_Page.SelectedIndexChanged

        If Liste_Timbres_Page.SelectedIndex <> -1 Then
            Label_ErreurTexte.Text = NO_TEXT_Selected
            My.Forms.Collector.TexteAlbum_Temp = NO_TEXT_Selected
            PictureAlignCentre.Visible = True
            PictureAlignVertical.Visible = True
            TextBox_Prochain.Enabled = False
            Liste_Textes.ClearSelected()
            Bouton_SupTexte.Enabled = False
            ComboBox_Pas.Enabled = True
            ComboBox_Taille.Enabled = False
            TextBox_Texte.Enabled = False
            cbGras.Enabled = False
            cbSouligné.Enabled = False
            cbItalique.Enabled = False
            ListBox_Couleur.Enabled = False
            Label12.Enabled = False
            Bouton_ModTexte.Enabled = True
            Bouton_CopieTexte.Enabled = False
            TextBox_LHTexte.Visible = True
            cbGauche.Enabled = False
            cbCentre.Enabled = False
            cbDroite.Enabled = False
            Label_ErreurTexte.Text = TIMBRE_Selected
            ' Clef_Timbre rows are 1-based too; column 1 feeds the position box and column 2 feeds
            ' TextBox_LHTexte.
            TextBox_XYTexte.Text = CStr(My.Forms.Collector.Clef_Timbre(Liste_Timbres_Page.SelectedIndex + 1, 1))
            TextBox_LHTexte.Text = CStr(My.Forms.Collector.Clef_Timbre(Liste_Timbres_Page.SelectedIndex + 1, 2))
        End If
    End Sub

    ''' <summary>
    ''' Aligns all selected stamps, or all selected texts when no stamp is selected, to the smallest
    ''' y among them. Nothing happens while the position box shows NO_TEXT_Selected.
    ''' </summary>
    Private Sub Bouton_ModTexte_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureAlignHaut.Click

        Dim Cpt_S As Integer

        Dim Cpt_T As Integer
        Dim New_Taille(0 To 0) As Integer


        If TextBox_XYTexte.Text <> NO_TEXT_Selected Then

            ' Stamps take priority: the text selection is counted only when no stamp is selected.
            Cpt_S = Liste_Timbres_Page.SelectedItems.Count   '  S = selection d'éléments

            If Liste_Timbres_Page.SelectedItems.Count = 0 Then
                Cpt_S = Liste_Textes.SelectedItems.Count
            End If

            ' Both arrays run from 0 to Cpt_S so slots 1 to Cpt_S match the loop counter, and slot
            ' 0 of New_Taille holds the running minimum.
            Dim New_ListeS(0 To CType(Cpt_S, Integer)) As Integer

            ReDim New_Taille(0 To Cpt_S)

            ' This is the start value for the minimum search. It is above the largest accepted
            ' y of 297 mm, so any valid y replaces it.
            New_Taille(0) = 300

            ' The indices are copied first because the later loops reselect items one at a time,
            ' which drops the multiple selection.
            For Cpt_T = 1 To Cpt_S
                If Liste_Timbres_Page.SelectedItems.Count <> 0 Then

                    New_ListeS(Cpt_T) = Liste_Timbres_Page.SelectedIndices(Cpt_T - 1)

                Else
                    New_ListeS(Cpt_T) = Liste_Textes.SelectedIndices(Cpt_T - 1)
                End If
            Next


            ' Each item is selected alone so that its SelectedIndexChanged handler loads its own
            ' position x-y into TextBox_XYTexte for the parsing below.
            For Cpt_T = 1 To Cpt_S
                ' Setting a stamp index leaves one stamp selected, while setting a text index
                ' clears the stamp list through the text handler, so this test picks the same list
                ' on every pass.
                If Liste_Timbres_Page.SelectedItems.Count <> 0 Then

                    Liste_Timbres_Page.ClearSelected()
                    Liste_Timbres_Page.SelectedIndex = New_ListeS(Cpt_T)
                Else
                    Liste_Textes.ClearSelected()
                    Liste_Textes.SelectedIndex = New_ListeS(Cpt_T)
                End If

                ' j'ai pris les deux chaines dans le nom
                Dim Pos As Integer

                ' The position box holds x, Separator() and then y; wy takes up to 20 characters
                ' after the separator.
                Pos = InStr(1, TextBox_XYTexte.Text, Separator(), CompareMethod.Binary)

                If Pos > 0 Then
                    Dim wx As String
                    Dim wy As String

                    wx = Mid(TextBox_XYTexte.Text, 1, Pos - 1)
                    wy = Mid(TextBox_XYTexte.Text, Pos + 1, 20)

                    ' The y text is stored in an Integer slot; with no separator the slot keeps
                    ' its default 0.
                    New_Taille(Cpt_T) = wy
                End If


            Next
            ' cherche le minimum
            For Cpt_T = 1 To Cpt_S
                If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                    Liste_Timbres_Page.SelectedIndex = New_ListeS(Cpt_T)
                Else
                    Liste_Textes.SelectedIndex = New_ListeS(Cpt_T)
                End If
                ' With y values 40 and 25, the minimum goes from 300 to 40 and then to 25; a slot
                ' left at 0 would become the minimum.
                If New_Taille(Cpt_T) < New_Taille(0) Then
                    New_Taille(0) = New_Taille(Cpt_T)
                End If
            Next

            ' Every selected item gets the smallest y but keeps its own x. For example, items at
            ' 50-40 and 30-25 end up at 50-25 and 30-25.
            For Cpt_T = 1 To Cpt_S
                If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                    Liste_Timbres_Page.ClearSelected()
                    Liste_Timbres_Page.SelectedIndex = New_ListeS(Cpt_T)
                Else
                    Liste_Textes.ClearSelected()
                    Liste_Textes.SelectedIndex = New_ListeS(Cpt_T)
                End If

                Dim wx As Object
                Dim wy As Object
                Dim Pos As Integer

                Pos = InStr(1, TextBox_XYTexte.Text, Separator(), CompareMethod.Binary)


                Dim Newz As String

                If Pos > 0 Then

                    wx = Mid(TextBox_XYTexte.Text, 1, Pos - 1)
                    wy = Mid(TextBox_XYTexte.Text, Pos + 1, 20)

                    Newz = wx
                Else
                    ' Without a separator the x part is replaced by NONE.
                    Newz = NONE
                End If

                ' The rebuilt position is applied by running the modify button's handler while
                ' only this item is selected.
                TextBox_XYTexte.Text = Newz + Separator() + CStr(New_Taille(0))
                Bouton_ModTexte_Click(Nothing, Nothing)
            Next

            ' quand ca marche, on redonne au champ la totalité des valeurs
            For Cpt_T = 1 To Cpt_S
                ' These assignments come without ClearSelected, so in a list that allows several
                ' selected items each one is added back to the selection.
                If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                    Liste_Timbres_Page.SelectedIndex = New_ListeS(Cpt_T)
                Else
                    Liste_Textes.SelectedIndex = New_ListeS(Cpt_T)
                End If
            Next

            ' The status label and its saved copy return to NO_TEXT_Selected once every item has
            ' been moved.
            Label_ErreurTexte.Text = NO_TEXT_Selected
            My.Forms.Collector.TexteAlbum_Temp = NO_TEXT_Selected
        End If


    End Sub

    ''' <summary>
    ''' Entering the position box saves the current label and shows a hint; Taille_Police_Lost_Focus
    ''' restores the saved text.
    ''' </summary>
    Private Sub EscapeMe_Text_Lost_Focus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_XYTexte.Enter
        My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
        Label_ErreurTexte.Text = ESCAPEME_TEXT_TEMP
    End Sub

    ''' <summary>
    ''' Same save-then-hint pattern as above, triggered by the pointer entering the align-top
    ''' picture.
    ''' </summary>
    Private Sub Liste_Musique_Lost_Focus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureAlignHaut.MouseEnter
        My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
        Label_ErreurTexte.Text = LISTE_MUSIQUE_TEMP
    End Sub

    ''' <summary>
    ''' Chr(13) is the Enter key, which commits a typed position; every other key is ignored here.
    ''' </summary>
    Private Sub Taille_Police_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_XYTexte.KeyPress

        If e.KeyChar = Chr(13) Then
            ' The text is lowercased before it is parsed, so the separator test works on the
            ' lowercased input.
            TextBox_XYTexte.Text = TextBox_XYTexte.Text.ToLower
            Dim Pos As Integer

            Pos = InStr(1, TextBox_XYTexte.Text, Separator(), CompareMethod.Binary)

            Dim wx As String = NONE
            Dim wy As String = NONE

            If Pos > 0 Then
                wx = Mid(TextBox_XYTexte.Text, 1, Pos - 1)
                wy = Mid(TextBox_XYTexte.Text, Pos + 1, 20)
            End If
            ' Positions are millimetres within an A4 page: x above 0 up to 210, y above 0 up to
            ' 297. Val gives 0 for text that isn't a number, so that input fails here.
            If Val(wx) <= 0 Or Val(wy) <= 0 Or (Val(wx) > 210) Or (Val(wy) > 297) Then
                Label_ErreurTexte.Text = WRONG_DIMENSION_Fixing_
                My.Forms.Collector.TexteAlbum_Temp = NO_TEXT_Selected
                Exit Sub
            Else
                ' Valid input is rewritten as whole millimetres: "12.7" and "30.9" on each side of
                ' the separator become 12 and 30.
                TextBox_XYTexte.Text = CStr(Int(Val(wx))) + Separator() + CStr(Int(Val(wy)))
            End If

            ' The position is applied at once only when exactly one item is selected in a list;
            ' otherwise a wait hint is shown. Both tests run in turn, so the second one decides
            ' the final label text.
            If Liste_Timbres_Page.SelectedItems.Count = 1 Then
                Bouton_ModTexte_Click(Nothing, Nothing)
            Else

                My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
                Label_ErreurTexte.Text = LISTE_MUSIQUE_WAIT
            End If

            If Liste_Textes.SelectedItems.Count = 1 Then

                Bouton_ModTexte_Click(Nothing, Nothing)
            Else
                My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
                Label_ErreurTexte.Text = LISTE_TEXTES_WAIT
            End If

        End If
    End Sub

    ''' <summary>
    ''' Leaving the box checks the position again with the same A4 bounds as the Enter key handler,
    ''' which covers input that was never committed with Enter.
    ''' </summary>
    Private Sub Taille_Police_Lost_Focus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_XYTexte.Leave

        TextBox_XYTexte.Text = TextBox_XYTexte.Text.ToLower

        Dim Pos As Integer

        Pos = InStr(1, TextBox_XYTexte.Text, Separator(), CompareMethod.Binary)

        Dim wx As String = NONE
        Dim wy As String = NONE

        If Pos > 0 Then
            wx = Mid(TextBox_XYTexte.Text, 1, Pos - 1)
            wy = Mid(TextBox_XYTexte.Text, Pos + 1, 20)
        End If


        If Val(wx) <= 0 Or Val(wy) <= 0 Or (Val(wx) > 210) Or (Val(wy) > 297) Then
            Label_ErreurTexte.Text = WRONG_DIMENSION_Fixing_
            My.Forms.Collector.TexteAlbum_Temp = NO_TEXT_Selected
            ' An invalid entry shows WRONG_DIMENSION_Fixing_ in the label and sets the saved copy
            ' to NO_TEXT_Selected, which the next step copies back into the label.
            TextBox_XYTexte.Text = WRONG_DIMENSION_Fixing()
        Else
            Label_ErreurTexte.Text = NO_TEXT_Selected
        End If
        ' The label always ends up showing TexteAlbum_Temp, the text saved when the box was
        ' entered or updated by the check above.
        Label_ErreurTexte.Text = My.Forms.Collector.TexteAlbum_Temp

        ' The box is finally rebuilt from wx and wy, each truncated to a whole number by
        ' Int(Val(...)).
        TextBox_XYTexte.Text = CStr(Int(Val(wx))) + Separator() + CStr(Int(Val(wy)))

    End Sub


End Class
