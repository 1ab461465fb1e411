Partial Public Class MiseEnPage
    Inherits System.Windows.Forms.Form

    Public Sub Liste_Textes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim Cpt As Integer

        ' The two lists clear each other's selection. Each handler ignores index -1, so the
        ' clearing does not run the other handler's work.
        If Liste_Textes.SelectedIndex <> -1 Then
            Nom_Texte.Text = NO_TEXT_Selected
            MiseEnPage.Clef_Inst.TexteAlbum_Temp = NO_TEXT_Selected
            Listbox_Musique.Enabled = True
            Liste_Musique.ClearSelected()
            Cat_Texte.Enabled = True
            Polices.Enabled = True
            Corps_Police.Enabled = True
            Taille_Texte.Enabled = True
            Gras_texte.Enabled = True
            Souligne_texte.Enabled = True
            Italique_texte.Enabled = True
            Couleur_Texte.Enabled = True
            LeftAlign.Enabled = True
            Reglage_Texte.Enabled = True
            Largeur.Enabled = True
            Redimension_Pla.Visible = False
            Normal_texte.Enabled = True
            AlignCenter.Enabled = True
            RightAlign.Enabled = True
            If Liste_Textes.SelectedIndex > -1 Then
                MiseEnPage.Clef_Inst.Choix_Texte = CStr(Liste_Textes.SelectedItem)
                ' Textes rows are 1-based, hence SelectedIndex + 1. Column 2 holds width and
                ' height, 3 the style string and 4 the text size.
                Taille_Police.Text = MiseEnPage.Clef_Inst.Textes(Liste_Textes.SelectedIndex + 1, 2)
                Taille_Texte.Text = MiseEnPage.Clef_Inst.Textes(Liste_Textes.SelectedIndex + 1, 4).Replace(Format_Avant(), Format_Apres())
                If InStr(MiseEnPage.Clef_Inst.Textes(Liste_Textes.SelectedIndex + 1, 3), Gras()) <> 0 Then
                    Gras_texte.Checked = True
                Else
                    Gras_texte.Checked = False
                End If

                If InStr(MiseEnPage.Clef_Inst.Textes(Liste_Textes.SelectedIndex + 1, 3), Souligne()) <> 0 Then
                    Souligne_texte.Checked = True
                Else
                    Souligne_texte.Checked = False
                End If

                If InStr(MiseEnPage.Clef_Inst.Textes(Liste_Textes.SelectedIndex + 1, 3), Italique()) <> 0 Then
                    Italique_texte.Checked = True
                Else
                    Italique_texte.Checked = False
                End If

                Normal_texte.Checked = True
                ' The alignment is read from the last character of the style string. An empty
                ' style string makes Substring throw.
                If MiseEnPage.Clef_Inst.Textes(Liste_Textes.SelectedIndex + 1, 3).Substring(MiseEnPage.Clef_Inst.Textes(Liste_Textes.SelectedIndex + 1, 3).Length - 1, 1) = Centr() Then
                    AlignCenter.Checked = True
                End If

                If MiseEnPage.Clef_Inst.Textes(Liste_Textes.SelectedIndex + 1, 3).Substring(MiseEnPage.Clef_Inst.Textes(Liste_Textes.SelectedIndex + 1, 3).Length - 1, 1) = LeftA() Then
                    RightAlign.Checked = True
                End If

                ' The font size is whatever comes before SizeTag, with InStr being 1-based. A tag
                ' at position 4 gives the first 3 characters.
                Cpt = System.Convert.ToInt32(InStr(1, MiseEnPage.Clef_Inst.Textes(Liste_Textes.SelectedIndex + 1, 3), SizeTag()))
                If Cpt <> 0 Then
                    Corps_Police.SelectedItem = Mid(MiseEnPage.Clef_Inst.Textes(Liste_Textes.SelectedIndex + 1, 3), _
                                                     1, Cpt - 1)
                Else
                    Corps_Police.SelectedItem = NewSizing()
                End If

                Cpt = System.Convert.ToInt32(InStr(1, MiseEnPage.Clef_Inst.Textes(Liste_Textes.SelectedIndex + 1, 3), _
                                                   Couleur_d_Texte()))
                If Cpt <> 0 Then
                    ' The colour code is the 7 characters starting at the tag. Substring is
                    ' 0-based, hence Cpt - 1, and it throws if fewer than 7 characters remain.
                    Couleur_Texte.SelectedItem = MiseEnPage.Clef_Inst.GetCouleur(MiseEnPage.Clef_Inst.Textes(Liste_Textes.SelectedIndex + 1, 3).Substring(Cpt - 1, 7))
                Else
                    Couleur_Texte.SelectedItem = Noir()
                End If

                Nom_Texte.Text = EscapeMe_Text()
            End If
        End If
    End Sub

    Private Sub Bouton_AjouTexte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The label is saved before the waiting message replaces it. Taille_Police_Lost_Focus puts
        ' TexteAlbum_Temp back into Nom_Texte.
        MiseEnPage.Clef_Inst.TexteAlbum_Temp = Nom_Texte.Text
        Nom_Texte.Text = TEXT_In_Wait
        Liste_ListeDisplay.Visible = True
        Liste_de_Musique.Visible = True
    End Sub

    Private Sub Liste_Musique_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Liste_Musique.SelectedIndex <> -1 Then
            Nom_Texte.Text = NO_TEXT_Selected
            MiseEnPage.Clef_Inst.TexteAlbum_Temp = NO_TEXT_Selected
            Liste_ListeDisplay.Visible = True
            Liste_de_Musique.Visible = True
            Listbox_Musique.Enabled = False
            Liste_Textes.ClearSelected()
            Cat_Texte.Enabled = False
            Polices.Enabled = True
            Corps_Police.Enabled = False
            Taille_Texte.Enabled = False
            Gras_texte.Enabled = False
            Souligne_texte.Enabled = False
            Italique_texte.Enabled = False
            Couleur_Texte.Enabled = False
            LeftAlign.Enabled = False
            Reglage_Texte.Enabled = True
            Largeur.Enabled = False
            Redimension_Pla.Visible = True
            Normal_texte.Enabled = False
            AlignCenter.Enabled = False
            RightAlign.Enabled = False
            Nom_Texte.Text = TIMBRE_Selected
            ' Clef_Timbre rows are 1-based as well.
            Taille_Police.Text = CStr(MiseEnPage.Clef_Inst.Clef_Timbre(Liste_Musique.SelectedIndex + 1, 1))
            Hauteur.Text = CStr(MiseEnPage.Clef_Inst.Clef_Timbre(Liste_Musique.SelectedIndex + 1, 2))
        End If
    End Sub

    Private Sub Bouton_ModTexte_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim Cpt_S As Integer

        Dim Cpt_T As Integer
        Dim New_Taille(0 To 0) As Integer


        ' Nothing happens while the size field shows NO_TEXT_Selected. With no item selected Cpt_S
        ' is 0 and every loop is skipped.
        If Taille_Police.Text <> NO_TEXT_Selected Then

            Cpt_S = Liste_Musique.SelectedItems.Count   '  S = selection d'éléments

            If Liste_Musique.SelectedItems.Count = 0 Then
                Cpt_S = Liste_Textes.SelectedItems.Count
            End If

            ' The indices are copied before any loop, because re-selecting items one by one below
            ' breaks up the user's multi-selection. Slot 0 is unused and items sit at 1 to Cpt_S.
            Dim New_ListeS(0 To CType(Cpt_S, Integer)) As Integer

            ReDim New_Taille(0 To Cpt_S)

            ' This is the start value for the minimum search. It is above the largest accepted
            ' height of 297 mm, so any valid height replaces it.
            New_Taille(0) = 300

            For Cpt_T = 1 To Cpt_S
                If Liste_Musique.SelectedItems.Count <> 0 Then

                    New_ListeS(Cpt_T) = Liste_Musique.SelectedIndices(Cpt_T - 1)

                Else
                    New_ListeS(Cpt_T) = Liste_Textes.SelectedIndices(Cpt_T - 1)
                End If
            Next


            ' Each item is selected alone so that its SelectedIndexChanged handler loads its own
            ' width and height into Taille_Police for the parsing below.
            For Cpt_T = 1 To Cpt_S
                If Liste_Musique.SelectedItems.Count <> 0 Then

                    Liste_Musique.ClearSelected()
                    Liste_Musique.SelectedIndex = New_ListeS(Cpt_T)
                Else
                    Liste_Textes.ClearSelected()
                    Liste_Textes.SelectedIndex = New_ListeS(Cpt_T)
                End If

                ' j'ai pris les deux chaines dans le nom
                Dim Pos As Integer

                Pos = InStr(1, Taille_Police.Text, Separator(), CompareMethod.Binary)

                If Pos > 0 Then
                    Dim wx As String
                    Dim wy As String

                    wx = Mid(Taille_Police.Text, 1, Pos - 1)
                    wy = Mid(Taille_Police.Text, Pos + 1, 20)

                    ' wy is converted to Integer here. An item whose value has no separator keeps
                    ' 0, and that 0 then becomes the minimum.
                    New_Taille(Cpt_T) = wy
                End If


            Next
            ' cherche le minimum
            For Cpt_T = 1 To Cpt_S
                If Liste_Musique.SelectedItems.Count <> 0 Then
                    Liste_Musique.SelectedIndex = New_ListeS(Cpt_T)
                Else
                    Liste_Textes.SelectedIndex = New_ListeS(Cpt_T)
                End If
                If New_Taille(Cpt_T) < New_Taille(0) Then
                    New_Taille(0) = New_Taille(Cpt_T)
                End If
            Next

            ' Every selected item gets the smallest height but keeps its own width. For example,
            ' items of 50 by 40 and 30 by 25 end up as 50 by 25 and 30 by 25.
            For Cpt_T = 1 To Cpt_S
                If Liste_Musique.SelectedItems.Count <> 0 Then
                    Liste_Musique.ClearSelected()
                    Liste_Musique.SelectedIndex = New_ListeS(Cpt_T)
                Else
                    Liste_Textes.ClearSelected()
                    Liste_Textes.SelectedIndex = New_ListeS(Cpt_T)
                End If

                Dim wx As Object
                Dim wy As Object
                Dim Pos As Integer

                Pos = InStr(1, Taille_Police.Text, Separator(), CompareMethod.Binary)


                Dim Newz As String

                If Pos > 0 Then

                    wx = Mid(Taille_Police.Text, 1, Pos - 1)
                    wy = Mid(Taille_Police.Text, Pos + 1, 20)

                    Newz = wx
                Else
                    Newz = NONE
                End If

                Taille_Police.Text = Newz + Separator() + CStr(New_Taille(0))
                ' This applies the new size to the single item now selected.
                Bouton_ModTexte_Click(Nothing, Nothing)
            Next

            ' quand ca marche, on redonne au champ la totalité des valeurs
            For Cpt_T = 1 To Cpt_S
                If Liste_Musique.SelectedItems.Count <> 0 Then
                    Liste_Musique.SelectedIndex = New_ListeS(Cpt_T)
                Else
                    Liste_Textes.SelectedIndex = New_ListeS(Cpt_T)
                End If
            Next

            Nom_Texte.Text = NO_TEXT_Selected
            MiseEnPage.Clef_Inst.TexteAlbum_Temp = NO_TEXT_Selected
        End If


    End Sub

    Private Sub EscapeMe_Text_Lost_Focus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' This uses the same save-then-replace order as Bouton_AjouTexte_Click.
        MiseEnPage.Clef_Inst.TexteAlbum_Temp = Nom_Texte.Text
        Nom_Texte.Text = ESCAPEME_TEXT_TEMP
    End Sub

    Private Sub Liste_Musique_Lost_Focus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MiseEnPage.Clef_Inst.TexteAlbum_Temp = Nom_Texte.Text
        Nom_Texte.Text = LISTE_MUSIQUE_TEMP
    End Sub

    Private Sub Taille_Police_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Chr(13) is the Enter key.
        If e.KeyChar = Chr(13) Then
            Taille_Police.Text = Taille_Police.Text.ToLower
            Dim Pos As Integer

            Pos = InStr(1, Taille_Police.Text, Separator(), CompareMethod.Binary)

            Dim wx As String = NONE
            Dim wy As String = NONE

            If Pos > 0 Then
                wx = Mid(Taille_Police.Text, 1, Pos - 1)
                ' At most 20 characters after the separator are read.
                wy = Mid(Taille_Police.Text, Pos + 1, 20)
            End If
            ' Sizes are millimetres within an A4 page: width above 0 up to 210, height above 0 up
            ' to 297. Val gives 0 for text that isn't a number, so that input fails here.
            If Val(wx) <= 0 Or Val(wy) <= 0 Or (Val(wx) > 210) Or (Val(wy) > 297) Then
                Nom_Texte.Text = WRONG_DIMENSION_Fixing_
                MiseEnPage.Clef_Inst.TexteAlbum_Temp = NO_TEXT_Selected
                Exit Sub
            Else
                ' Int drops decimals, so 12.7 is stored as 12.
                Taille_Police.Text = CStr(Int(Val(wx))) + Separator() + CStr(Int(Val(wy)))
            End If

            ' The value is applied at once only when exactly one item is selected. Otherwise the
            ' label is kept in TexteAlbum_Temp and a waiting message is shown.
            If Liste_Musique.SelectedItems.Count = 1 Then
                Bouton_ModTexte_Click(Nothing, Nothing)
            Else

                MiseEnPage.Clef_Inst.TexteAlbum_Temp = Nom_Texte.Text
                Nom_Texte.Text = LISTE_MUSIQUE_WAIT
            End If

            If Liste_Textes.SelectedItems.Count = 1 Then

                Bouton_ModTexte_Click(Nothing, Nothing)
            Else
                MiseEnPage.Clef_Inst.TexteAlbum_Temp = Nom_Texte.Text
                Nom_Texte.Text = LISTE_TEXTES_WAIT
            End If

        End If
    End Sub

    Private Sub Taille_Police_Lost_Focus(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Taille_Police.Text = Taille_Police.Text.ToLower

        Dim Pos As Integer

        Pos = InStr(1, Taille_Police.Text, Separator(), CompareMethod.Binary)

        Dim wx As String = NONE
        Dim wy As String = NONE

        If Pos > 0 Then
            wx = Mid(Taille_Police.Text, 1, Pos - 1)
            wy = Mid(Taille_Police.Text, Pos + 1, 20)
        End If


        ' This is the same A4 range check as on Enter.
        If Val(wx) <= 0 Or Val(wy) <= 0 Or (Val(wx) > 210) Or (Val(wy) > 297) Then
            Nom_Texte.Text = WRONG_DIMENSION_Fixing_
            MiseEnPage.Clef_Inst.TexteAlbum_Temp = NO_TEXT_Selected
            Taille_Police.Text = WRONG_DIMENSION_Fixing()
        Else
            Nom_Texte.Text = NO_TEXT_Selected
        End If
        Nom_Texte.Text = MiseEnPage.Clef_Inst.TexteAlbum_Temp

        Taille_Police.Text = CStr(Int(Val(wx))) + Separator() + CStr(Int(Val(wy)))

    End Sub


End Class
