' Lays out a page's text entries and styles the preview text box, and downloads files for the
' program. The two alignment handlers remember the selected indexes in Liste_Timbres_Page and
' select each entry in turn so the bound text boxes show its data. They then write an evenly
' spaced coordinate into one half of TextBox_XYTexte, whose two halves are split by the
' Lng.L("TAuteur") marker, and apply it through Bouton_ModTexte_Click. The checkbox and combo
' handlers rebuild TextBox_Texte's font and alignment, and the hover handlers keep the status
' label's text in Collector.TexteAlbum_Temp before showing a hint. PPWebFunction fetches a remote
' file into a local path through a WebClient the caller supplies, and reports failures through
' message boxes and Collector's Erreur flag.
Imports System.IO

Partial Public Class MiseEnPage
    Inherits Form

    ''' <summary>
    ''' Runs on MouseEnter, not on click. It keeps the status label's current text in
    ''' Collector.TexteAlbum_Temp, then shows the hint. cbDroite and cbCentre repeat this pattern
    ''' below.
    ''' </summary>
    Private Sub Button_TxtG_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cbGauche.MouseEnter

        My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text

        Label_ErreurTexte.Text = Lng.L("Gauche")
    End Sub
    ''' <summary>
    ''' Spreads the selected entries evenly across the frame width. Each entry's centre lands on an
    ''' equal step, and the part of TextBox_XYTexte before the marker is rewritten.
    ''' </summary>
    Private Sub Button_TxtGA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureAlignCentre.Click
        Dim cptTxt As Object
        Dim cptTxtF As Object
        Dim nbTxtSelect As Object = Liste_Timbres_Page.SelectedItems.Count
        Dim MemTxtSelect() As Integer
        Dim MemTxtY() As Integer
        If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
            ' DIMENSIONS CADRE
            ReDim MemTxtSelect(nbTxtSelect)
            ' Both arrays get count+1 slots. Slot 0 is never used because every loop runs from 1
            ' to the count.
            ReDim MemTxtY(nbTxtSelect)
            ' Example: LCadre=150 with two entries gives pas_inter=174/3=58 and
            ' pas_deb=(210-174)/2=18. The centres are then 76 and 134.
            Dim pas_inter As Double = (My.Forms.Collector.LCadre + 24) / (nbTxtSelect + 1)
            Dim pas_deb As Double = (210 - My.Forms.Collector.LCadre - 24) / 2
            ' MEMO TEXTES SELECTIONNES
            For cptTxt = 1 To nbTxtSelect
                ' The indexes are copied up front because the loops below clear and change the
                ' selection.
                MemTxtSelect(cptTxt) = Liste_Timbres_Page.SelectedIndices.Item(cptTxt - 1)
            Next
            'CREATION MEMO DES Y
            For cptTxtF = 1 To nbTxtSelect
                Liste_Timbres_Page.ClearSelected()
                ' TextBox_LHTexte is read just after each item is selected, so it has to reflect
                ' the current selection at that moment.
                Liste_Timbres_Page.SelectedIndex = MemTxtSelect(cptTxtF)      ' AVANCE JUSQU AU TEXTE A MODIFIER
                ' InStr is 1-based and returns 0 when the marker is absent. In that case
                ' HauteurRes keeps the Lng.L("Limp") value.
                Dim posTexte As Object = InStr(1, TextBox_LHTexte.Text, Lng.L("TAuteur"))     ' CHERCHE DEBUT AUTEUR
                Dim HauteurRes As Object = Lng.L("Limp")
                If posTexte > 0 Then                                 ' TROUVE AUTEUR = appliquer le centrage
                    HauteurRes = Mid(TextBox_LHTexte.Text, 1, posTexte - 1)  ' recupere le texte a gauche de l'auteur
                End If
                ' Centre minus half the width read before the marker. Example: 76 - 40/2 = 56.
                ' Storing into the Integer array rounds the Double.
                MemTxtY(cptTxtF) = (pas_deb + (pas_inter * cptTxtF)) - (HauteurRes / 2)
            Next
            ' TITRE
            For cptTxtF = 1 To nbTxtSelect
                If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                    Liste_Timbres_Page.ClearSelected()
                    Liste_Timbres_Page.SelectedIndex = MemTxtSelect(cptTxtF)
                End If
                Dim posTexte As Object = InStr(1, TextBox_XYTexte.Text, Lng.L("TAuteur"))
                Dim LAuteurTotal As String = Lng.L("Limp")
                Dim LTitre As String
                If posTexte > 0 Then
                    LTitre = Mid(TextBox_XYTexte.Text, 1, posTexte - 1)
                    ' Takes up to 20 characters, starting one past the marker's position. This
                    ' becomes the kept second half.
                    LAuteurTotal = Mid(TextBox_XYTexte.Text, posTexte + 1, 20)
                End If
                ' The new value replaces the first half and the second half is kept. With no
                ' marker, the second half is Lng.L("Limp").
                TextBox_XYTexte.Text = MemTxtY(cptTxtF) & Lng.L("TAuteur") & LAuteurTotal
                ' Bouton_ModTexte_Click is called with no sender or event args, so it must rely
                ' only on the form's current fields.
                Bouton_ModTexte_Click(Nothing, Nothing)
            Next
            ' TEXTE POUR LE REMPLISSAGE DU RICHTEXTBOX
            For cptTxt = 1 To nbTxtSelect
                If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                    ' Selects each remembered index again, in the original order.
                    Liste_Timbres_Page.SelectedIndex = MemTxtSelect(cptTxt)
                End If
            Next
            ' The status label and Collector.TexteAlbum_Temp are given the same string.
            Label_ErreurTexte.Text = Lng.L("Sync")
            My.Forms.Collector.TexteAlbum_Temp = Lng.L("Sync")
        End If
    End Sub
    Private Sub Button_TxtD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cbDroite.MouseEnter

        My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text

        Label_ErreurTexte.Text = Lng.L("Droite")

    End Sub
    ''' <summary>
    ''' Vertical counterpart of the handler above. It uses HCadre with 290, reads the width after
    ''' the marker in TextBox_LHTexte, and rewrites the second half of TextBox_XYTexte.
    ''' </summary>
    Private Sub Button_TxtDA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureAlignVertical.Click
        Dim cptTxt As Object
        Dim cptTxtF As Object
        Dim nbTxtSelect As Object = Liste_Timbres_Page.SelectedItems.Count
        Dim MemTxtSelect() As Integer
        Dim MemTxtY() As Integer
        If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
            ' DIMENSIONS CADRE
            ReDim MemTxtSelect(nbTxtSelect)
            ReDim MemTxtY(nbTxtSelect)
            Dim pas_inter As Double = (My.Forms.Collector.HCadre + 24) / (nbTxtSelect + 1)
            ' Example: HCadre=200 with three entries gives pas_inter=224/4=56 and
            ' pas_deb=(290-224)/2=33. The centres are then 89, 145 and 201.
            Dim pas_deb As Double = (290 - My.Forms.Collector.HCadre - 24) / 2
            ' MEMO TEXTES SELECTIONNES
            For cptTxt = 1 To nbTxtSelect
                MemTxtSelect(cptTxt) = Liste_Timbres_Page.SelectedIndices.Item(cptTxt - 1)
            Next
            ' INFO: CREATION MEMO DES Y
            For cptTxtF = 1 To nbTxtSelect
                Liste_Timbres_Page.ClearSelected()
                Liste_Timbres_Page.SelectedIndex = MemTxtSelect(cptTxtF)      ' AVANCE JUSQU AU TEXTE A MODIFIER
                Dim posTexte As Object = InStr(1, TextBox_LHTexte.Text, Lng.L("TAuteur"))     ' CHERCHE DEBUT AUTEUR
                Dim HauteurRes As Object = Lng.L("Limp")
                If posTexte > 0 Then                                 ' TROUVE AUTEUR = appliquer le centrage
                    HauteurRes = Mid(TextBox_LHTexte.Text, posTexte + 1, 20)
                End If
                ' INFO:EX: pas_deb=largeur moins cadre MARGES ;  pas_inter=espace intertextes pour respecter les marges ; MemTxtY(cptTxt)= Y a modifier
                MemTxtY(cptTxtF) = (pas_deb + (pas_inter * cptTxtF)) - (HauteurRes / 2)
            Next
            ' TITRE
            For cptTxtF = 1 To nbTxtSelect
                If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                    Liste_Timbres_Page.ClearSelected()
                    Liste_Timbres_Page.SelectedIndex = MemTxtSelect(cptTxtF)
                End If
                Dim posTexte As Object = InStr(1, TextBox_XYTexte.Text, Lng.L("TAuteur"))
                Dim LTitre As String = Lng.L("Limp")
                Dim LAuteurTotal As String
                If posTexte > 0 Then
                    LTitre = Mid(TextBox_XYTexte.Text, 1, posTexte - 1)
                    LAuteurTotal = Mid(TextBox_XYTexte.Text, posTexte + 1, 20) ' recupere AUTEUR + POSITION
                End If
                ' The first half is kept and the computed value becomes the second half. With no
                ' marker, the first half is Lng.L("Limp").
                TextBox_XYTexte.Text = LTitre & Lng.L("TAuteur") & MemTxtY(cptTxtF)
                Bouton_ModTexte_Click(Nothing, Nothing)
            Next
            ' TEXTE POUR LE REMPLISSAGE DU RICHTEXTBOX
            For cptTxt = 1 To nbTxtSelect
                If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                    Liste_Timbres_Page.SelectedIndex = MemTxtSelect(cptTxt)
                End If
            Next

            Label_ErreurTexte.Text = Lng.L("Sync")
            My.Forms.Collector.TexteAlbum_Temp = Lng.L("Sync")
        End If

    End Sub
    ''' <summary>
    ''' On each activation, covers and texts are reloaded and CptTextes is reset before any early
    ''' exit. The entry matching the element picked in Collector's page view is then selected.
    ''' </summary>
    Private Sub MiseEnPage_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        My.Forms.Collector.Récup_POCHETTES()
        My.Forms.Collector.Récup_TEXTES()
        My.Forms.Collector.CptTextes = -1
        Try
            ' No page is loaded when the browser sits on the Lng.L("UrlVide") address, so there is
            ' nothing to match.
            If My.Forms.Collector.WebBrowser_Pages.Url = New Uri(Lng.L("UrlVide")) Then
                Exit Sub
            End If
            ' GetElementById returns Nothing when the id is missing. Reading OuterHtml then
            ' throws, and the empty Catch silently ends the handler.
            Dim Html As Object = My.Forms.Collector.WebBrowser_Pages.Document.GetElementById(Lng.L("IdElement")).OuterHtml
            Dim IdSel As Object = My.Forms.Collector.GetId(Html, Lng.L("AttrId"))
            If IdSel = Lng.L("Sync") Then
                Exit Sub
            End If
            ' Covers take priority: the id is looked up in Liste_Timbres_Page only when it is not found
            ' among Liste_Textes.
            If Liste_Textes.Items.IndexOf(IdSel) <> -1 Then
                Liste_Textes.ClearSelected()
                Liste_Textes.SelectedItem = IdSel
            Else
                Liste_Timbres_Page.ClearSelected()
                Liste_Timbres_Page.SelectedItem = IdSel
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The three style handlers differ only in which box seeds StylePolice. Each ends with the OR
    ''' of every checked box, or Regular when none is checked.
    ''' </summary>
    Private Sub CheckGras_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbGras.CheckedChanged
        Try
            Dim StylePolice As FontStyle
            If cbGras.CheckState = CheckState.Checked Then
                StylePolice = FontStyle.Bold
                If cbItalique.CheckState = CheckState.Checked Then
                    StylePolice = StylePolice Or FontStyle.Italic
                End If
                If cbSouligné.CheckState = CheckState.Checked Then
                    StylePolice = StylePolice Or FontStyle.Underline
                End If
            Else
                StylePolice = FontStyle.Regular
                If cbItalique.CheckState = CheckState.Checked Then
                    StylePolice = StylePolice Or FontStyle.Italic
                End If
                If cbSouligné.CheckState = CheckState.Checked Then
                    StylePolice = StylePolice Or FontStyle.Underline
                End If
            End If
            Dim Famille As New FontFamily(My.Forms.Collector.ComboBox_Polices.Text.Replace(Lng.L("Guillemet"), Lng.L("Sync")))
            ' The size is the combo text with the Lng.L("Pt") suffix removed, minus one. Example:
            ' 12 plus the suffix gives 11. A non-numeric size or an unknown family throws, and the
            ' font stays as it was.
            TextBox_Texte.Font = New Font(Famille, CInt(ComboBox_Taille.Text.Replace(Lng.L("Pt"), Lng.L("Sync"))) - 1, StylePolice)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same rebuild as CheckGras_CheckedChanged, seeded by the italic box.
    ''' </summary>
    Private Sub CheckItalique_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbItalique.CheckedChanged
        Try
            Dim StylePolice As FontStyle
            If cbItalique.CheckState = CheckState.Checked Then
                StylePolice = FontStyle.Italic
                If cbGras.CheckState = CheckState.Checked Then
                    StylePolice = StylePolice Or FontStyle.Bold
                End If
                If cbSouligné.CheckState = CheckState.Checked Then
                    StylePolice = StylePolice Or FontStyle.Underline
                End If
            Else
                StylePolice = FontStyle.Regular
                If cbGras.CheckState = CheckState.Checked Then
                    StylePolice = StylePolice Or FontStyle.Bold
                End If
                If cbSouligné.CheckState = CheckState.Checked Then
                    StylePolice = StylePolice Or FontStyle.Underline
                End If
            End If
            Dim Famille As New FontFamily(My.Forms.Collector.ComboBox_Polices.Text.Replace(Lng.L("Guillemet"), Lng.L("Sync")))
            TextBox_Texte.Font = New Font(Famille, CInt(ComboBox_Taille.Text.Replace(Lng.L("Pt"), Lng.L("Sync"))) - 1, StylePolice)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same rebuild, seeded by the underline box.
    ''' </summary>
    Private Sub CheckSouligne_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbSouligné.CheckedChanged
        Try
            Dim StylePolice As FontStyle
            If cbSouligné.CheckState = CheckState.Checked Then
                StylePolice = FontStyle.Underline
                If cbGras.CheckState = CheckState.Checked Then
                    StylePolice = StylePolice Or FontStyle.Bold
                End If
                If cbItalique.CheckState = CheckState.Checked Then
                    StylePolice = StylePolice Or FontStyle.Italic
                End If
            Else
                StylePolice = FontStyle.Regular
                If cbGras.CheckState = CheckState.Checked Then
                    StylePolice = StylePolice Or FontStyle.Bold
                End If
                If cbItalique.CheckState = CheckState.Checked Then
                    StylePolice = StylePolice Or FontStyle.Italic
                End If
            End If
            Dim Famille As New FontFamily(My.Forms.Collector.ComboBox_Polices.Text.Replace(Lng.L("Guillemet"), Lng.L("Sync")))
            TextBox_Texte.Font = New Font(Famille, CInt(ComboBox_Taille.Text.Replace(Lng.L("Pt"), Lng.L("Sync"))) - 1, StylePolice)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub ComboTaille_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox_Taille.SelectedIndexChanged
        Try
            Dim Famille As New FontFamily(My.Forms.Collector.ComboBox_Polices.Text.Replace(Lng.L("Guillemet"), Lng.L("Sync")))
            ' Keeps the current style and changes only the family and size. The hint is updated
            ' only if the font was built.
            TextBox_Texte.Font = New Font(Famille, CInt(ComboBox_Taille.Text.Replace(Lng.L("Pt"), Lng.L("Sync"))) - 1, TextBox_Texte.Font.Style)
            My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
            Label_ErreurTexte.Text = Lng.L("Taille") & ComboBox_Taille.Text
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Button_TxtC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cbCentre.MouseEnter
        My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
        Label_ErreurTexte.Text = Lng.L("Centre")
    End Sub
    ''' <summary>
    ''' The sender is identified by reading its Lng.L("NomProp") property through late binding, then
    ''' matching it against the three align keys.
    ''' </summary>
    Private Sub CheckAlign_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbGauche.CheckedChanged, cbCentre.CheckedChanged, cbDroite.CheckedChanged
        If CallByName(sender, Lng.L("NomProp"), CallType.Get) = Lng.L("AlignG") Then
            If cbGauche.CheckState = CheckState.Checked Then
                cbCentre.CheckState = CheckState.Unchecked
                cbDroite.CheckState = CheckState.Unchecked
            End If
            ' TextAlign is set after the other boxes are cleared. Any CheckedChanged raised by
            ' clearing them runs first, so this box's alignment is the one that stays. Unchecking
            ' a box also reaches this line and applies that box's alignment.
            TextBox_Texte.TextAlign = HorizontalAlignment.Left
        End If
        If CallByName(sender, Lng.L("NomProp"), CallType.Get) = Lng.L("AlignC") Then
            If cbCentre.CheckState = CheckState.Checked Then
                cbGauche.CheckState = CheckState.Unchecked
                cbDroite.CheckState = CheckState.Unchecked
            End If
            TextBox_Texte.TextAlign = HorizontalAlignment.Center
        End If
        If CallByName(sender, Lng.L("NomProp"), CallType.Get) = Lng.L("AlignD") Then
            If cbDroite.CheckState = CheckState.Checked Then
                cbGauche.CheckState = CheckState.Unchecked
                cbCentre.CheckState = CheckState.Unchecked
            End If
            TextBox_Texte.TextAlign = HorizontalAlignment.Right
        End If
    End Sub
End Class

''' <summary>
''' Holds the connection settings given at construction plus a local download folder under the
''' program's startup path.
''' </summary>
Public Class PPWebFunction
    Private ReadOnly sRepApp As Object
    Private ReadOnly sUserName As String
    Private ReadOnly sHost As String
    Private ReadOnly sPassword As String
    Private ReadOnly sRepWeb As String
    Private ReadOnly sRepLocal As String

    ''' <summary>
    ''' sURL is the host and sREP is the remote folder. Download joins them with the file name using
    ''' Lng.L("Slsh").
    ''' </summary>
    Public Sub New(ByVal sURL As String, ByVal sREP As String, ByVal sUserName As String, ByVal sPassword2 As String)
        sRepApp = Application.StartupPath
        sRepWeb = sREP
        sHost = sURL
        Me.sUserName = sUserName
        sPassword = sPassword2
        sRepLocal = sRepApp & Lng.L("SousRep")

    End Sub

    ''' <summary>
    ''' Returns sLocalFileName unchanged, whatever happens. Callers must check Collector.Erreur and
    ''' the status labels to tell whether the download worked.
    ''' </summary>
    Public Function Download(ByVal sWebFileName As String, ByVal sLocalFileName As String, ByVal bVisible As Boolean, ByVal LocalFtpClient As System.Net.WebClient) As String
        Dim sPathName As String
        sPathName = sLocalFileName

        ' The downloads folder under the program's folder (sRepLocal), where the update packages
        ' land, is made on the first download.
        If Not Directory.Exists(sRepLocal) Then Directory.CreateDirectory(sRepLocal)

        ' And evaluates both sides. The InStr result converts to True when nonzero, so an existing
        ' file whose lower-cased path contains Lng.L("zip") is deleted without asking.
        If File.Exists(sPathName) And InStr(sPathName.ToLower(), Lng.L("zip")) Then
            File.Delete(sPathName)
        End If

        ' Other existing files need the user's consent to be overwritten. Answering No sets Erreur
        ' to 1, shows CancelButton2 and skips the download.
        If File.Exists(sPathName) Then
            If MsgBox(Lng.L("LPhotoE"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Lng.L("NPhotoE")) = MsgBoxResult.No Then

                My.Forms.Collector.LabelGenerationBulk.Text = Lng.L("TPhotoE")
                My.Forms.Collector.DLEncours.Text = Lng.L("TExiste")                                 ' Message temporaire
                My.Forms.Collector.Erreur = 1
                My.Forms.Collector.CancelButton2.Visible = True
                GoTo Suite1
            End If
        End If

        Try
            ' With no network, Erreur is set to 1 and the method returns before touching the
            ' client.
            If My.Computer.Network.IsAvailable = False Then
                MsgBox(Lng.L("ErrInternetSlug"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Lng.L("TitreErr"))
                My.Forms.Collector.DLEncours.Text = Lng.L("TExiste")
                My.Forms.Collector.Erreur = 1
                GoTo Suite1
            End If

            ' The credentials come from My.Forms.Collector.stringUserMdp.
            LocalFtpClient.Credentials = New System.Net.NetworkCredential(My.Forms.Collector.stringUserMdp(0), My.Forms.Collector.stringUserMdp(1))

            ' When bVisible is False the download is synchronous and blocks until done. Otherwise
            ' DownloadFileAsync returns at once; its progress and errors reach the client's own
            ' events, not this Catch.
            If bVisible = False Then
                LocalFtpClient.DownloadFile(New Uri(Me.sHost & Lng.L("Slsh") & Me.sRepWeb & Lng.L("Slsh") & sWebFileName), sPathName)
            Else
                LocalFtpClient.DownloadFileAsync(New Uri(Me.sHost & Lng.L("Slsh") & Me.sRepWeb & Lng.L("Slsh") & sWebFileName), sPathName)
            End If


        Catch ex As Exception
            ' An error whose message contains the Lng.L("BadP") text gets its own message and
            ' status, and Erreur is left unchanged.
            If InStr(ex.Message, Lng.L("BadP")) > 0 Then
                MsgBox(Lng.L("ErrServ1"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Lng.L("PhilaTitre"))
                My.Forms.Collector.DLEncours.Text = Lng.L("Tdl")
            ElseIf File.Exists(sPathName) Then
                MsgBox(Lng.L("Err2"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Lng.L("PhilaTitre"))
                My.Forms.Collector.DLEncours.Text = Lng.L("TExiste")                                 ' Message temporaire
                My.Forms.Collector.Erreur = 1
                File.Delete(sPathName)
            End If
        End Try
Suite1:
        Return sPathName
    End Function
End Class
