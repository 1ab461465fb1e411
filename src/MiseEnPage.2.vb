' Hides the error label's text and two pictures while the pointer or focus is on Liste_Textes,
' keeping the text in a user setting and restoring it on leave.
Partial Class MiseEnPage
    Inherits System.Windows.Forms.Form

    Private Sub Liste_Textes_Enter(sender As Object, e As EventArgs) Handles Liste_Textes.Enter, Liste_Textes.MouseEnter
        ' An empty label leaves the setting untouched, so leaving then restores the previously
        ' saved text.
        If Label_ErreurTexte.Text <> "" Then My.Settings.TexteAlbum_Temp = Label_ErreurTexte.Text
        Label_ErreurTexte.Text = ""
        PictureAlignCentre.Visible = False
        PictureAlignVertical.Visible = False
    End Sub

    Private Sub Liste_Textes_Leave(sender As Object, e As EventArgs) Handles Liste_Textes.Leave, Liste_Textes.MouseLeave
        ' The pictures hidden on entry stay hidden here.
        Label_ErreurTexte.Text = My.Settings.TexteAlbum_Temp
    End Sub
End Class
