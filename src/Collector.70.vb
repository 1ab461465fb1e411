#Region "Imports"

Imports System.Data.SqlClient
Imports System.DirectoryServices
Imports System.DirectoryServices.ActiveDirectory

Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Text
Imports System.IO
Imports System.Net
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports System.Net.Sockets
Imports System.Net.Mail
Imports System.ComponentModel

#End Region

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Width in pixels of the image file that btnCopieFTP_Click last read, or 0 when that file was
    ''' not found.
    ''' </summary>
    Private Largeur_Fichier_Image As Single 'Largeur fichier image

    ''' <summary>
    ''' Converts the bytes sent so far to kilobytes for the label and drives the bar in tenths of a
    ''' kilobyte; for example 2,560 bytes shows 2.5 and sets the bar to 20.
    ''' </summary>
    Public Sub FtpClientUpload_UploadProgressChanged(sender As Object, e As System.Net.UploadProgressChangedEventArgs) Handles FtpClientUpload.UploadProgressChanged
        Try
            Dim Pourcent As Object
            Pourcent = e.BytesSent / 1024
            lblnb1ma.Text = FormatNumber(Pourcent, 1, TriState.True, TriState.UseDefault, TriState.UseDefault) & My.Resources.Resource1.String555

            Dim MaxMuntAtteint As Object
            MaxMuntAtteint = ProgressBarFTP.Maximum
            ' Raises Maximum before Value is set, because a ProgressBar throws when Value exceeds
            ' Maximum, so the bar's ceiling grows with the upload.
            If (Int(Pourcent) * 10 > MaxMuntAtteint) Then
                ProgressBarFTP.Maximum = Int(Pourcent) * 10
            End If

            ProgressBarFTP.Value = Int(Pourcent) * 10

        Catch ex As Exception
            MsgBox(My.Resources.Resource1.String640, MsgBoxStyle.Exclamation, My.Resources.Resource1.String535)
        End Try
    End Sub
    ''' <summary>
    ''' Runs once the asynchronous upload ends, whether it succeeded, failed or was cancelled.
    ''' </summary>
    Private Sub FtpClientUpload_UploadFileCompleted(ByVal e As Object, ByVal o As System.ComponentModel.AsyncCompletedEventArgs) Handles FtpClientUpload.UploadFileCompleted
        Try
            ' A failure and a cancellation get the same warning; only a clean finish names the
            ' target path from lblPathFTP.
            If o.Error IsNot Nothing OrElse o.Cancelled Then
                MsgBox(My.Resources.Resource1.String640, MsgBoxStyle.Exclamation, My.Resources.Resource1.TitreErreurEnvoi)
            Else
                MsgBox(My.Resources.Resource1.DebutMessageEnvoi + lblPathFTP.Text + My.Resources.Resource1.String785, Title:=My.Resources.Resource1.TitreEnvoiTermine, Buttons:=MsgBoxStyle.OkOnly Or MsgBoxStyle.Information)
            End If

            ' The controls are reset in every outcome, so the send, explore and view buttons come
            ' back and Stop is disabled until the next upload.
            lblnb1ma.Text = My.Resources.Resource1.String100
            ProgressBarFTP.Value = 0
            btnEnvoiFTP.Enabled = True
            btnExploreFTP.Enabled = True
            btnVisualiseFTP.Enabled = True
            btnStopFTP.Enabled = False
            btnCopieFTP.Visible = True
        Catch ex As Exception
            MsgBox(My.Resources.Resource1.String640, MsgBoxStyle.Exclamation, My.Resources.Resource1.TitreErreurEnvoi)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the FTP preview picture to the clipboard and records the pixel width of the matching
    ''' file on disk.
    ''' </summary>
    Private Sub btnCopieFTP_Click(sender As Object, e As EventArgs) Handles btnCopieFTP.Click
        Dim NomFichier As String

        NomFichier = My.Resources.Resource1.String171
        ' Only CptDos values 0 and 1 pick a path; any other value leaves the resource default,
        ' which File.Exists must then reject or accept on its own.
        If CptDos = 0 Then NomFichier = Chemin_Destination
        If CptDos = 1 Then NomFichier = Chemin_Vers_Dupliquer

        ' Resetting first keeps the width at 0 when the file is missing, rather than leaving the
        ' width from an earlier click.
        Largeur_Fichier_Image = 0
        If File.Exists(NomFichier) Then
            ' FileShare.ReadWrite lets the file be read while another handle has it open, and both
            ' Using blocks release it at once so it is not left locked.
            Using myFileStreamCopie As New FileStream(NomFichier, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using ImageCopie As Image = Image.FromStream(myFileStreamCopie)
                    Largeur_Fichier_Image = ImageCopie.Width
                End Using
            End Using
        End If

        ' The clipboard gets the image already shown in pbxImageFTP, not a fresh load of the file.
        My.Computer.Clipboard.SetImage(pbxImageFTP.Image)
    End Sub

    Private Sub BtnCopieSuite_Click(sender As Object, e As EventArgs) Handles BtnCopieSuite.Click
        ' Both text boxes must match their resource values exactly for the generate button to
        ' appear; any other case also hides txtCorpsConnect.
        If txtSujet.Text = My.Resources.Resource1.String382 And txtCorps.Text = My.Resources.Resource1.String892 Then
            btnGenerateConnect.Visible = True
        Else
            btnGenerateConnect.Visible = False
            txtCorpsConnect.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Fills the folder-creation box from the current FTP path plus a resource suffix, stores the
    ''' default and the path in the registry under 꿍꿘, copies the path into 꿍꿔, and returns the
    ''' default value.
    ''' </summary>
    Private Function ChargementConfig_txtFTPCreerDossier() As Object

        Dim ValDefaut As String = My.Resources.Resource1.ValeurDefautCreerDossier

        txtFTPCreerDossier.Text = lblPathFTP.Text
        txtFTPCreerDossier.Text += My.Resources.Resource1.String649

        My.Computer.Registry.SetValue(꿍꿘, My.Resources.Resource1.String822, ValDefaut)
        My.Computer.Registry.SetValue(꿍꿘, My.Resources.Resource1.String780, lblPathFTP.Text)
        꿍꿔 = lblPathFTP.Text


        Return ValDefaut

    End Function
    ''' <summary>
    ''' Encrypts text with RC4 and returns the cipher bytes as a hex string, which RC4Decrypt turns
    ''' back into the text when given the same key.
    ''' </summary>
    Public Function RC4Encrypt(ByVal text As String, ByVal encryptkey As String) As Object
        Dim sbox(256) As Object
        Dim key(256) As Object

        Dim i As Integer
        Dim x As Integer
        Dim y As Integer
        Dim y2 As String

        Dim CopieS, CopieK As Object

        y2 = encryptkey
        ' The arrays pass through Object variables for the ByRef call; arrays are references, so
        ' RC4Initialize fills the same arrays that are assigned back.
        CopieK = key

        CopieS = sbox

        RC4Initialize(y2, CopieK, CopieS)

        sbox = CopieS
        key = CopieK

        Dim dataIn As String
        Dim byteIn As Integer
        Dim cipherby As Integer
        Dim a As Long

        y = 0
        x = 0
        dataIn = My.Resources.Resource1.String171

        ' This is the RC4 output step: each character advances and swaps the state, and one
        ' keystream byte is XORed with the character's code.
        For a = 1 To Len(text)
            y = (y + 1) Mod 256
            x = (x + sbox(y)) Mod 256
            i = sbox(y)
            sbox(y) = sbox(x)
            sbox(x) = i
            cipherby = sbox((sbox(y) + sbox(x)) Mod 256)
            byteIn = Asc(Mid(text, a, 1))
            cipherby = byteIn Xor cipherby
            ' A one-digit hex result such as 10 (A) gets the String46 prefix, so byte values below
            ' 16 are not written as a single digit.
            If Len(Hex(cipherby)) = 1 Then
                dataIn = dataIn + My.Resources.Resource1.String46 _
                       + Hex(cipherby)
            Else
                dataIn = dataIn _
                       + Hex(cipherby)
            End If
        Next
        RC4Encrypt = dataIn 'Conversion des caractéres codés 
    End Function
    ''' <summary>
    ''' Builds the RC4 state: key repeats the password cyclically over 256 slots, and sbox starts as
    ''' 0 to 255 and is then shuffled by the key.
    ''' </summary>
    Public Sub RC4Initialize(ByVal strPwd As Object, ByRef key As Object, ByRef sbox As Object)

        Dim a As Object
        Dim x As Object
        Dim Longueur As Long
        Dim tempSwap As Object
        ' An empty password makes Longueur zero, so the a Mod Longueur below fails and no state is
        ' built.
        Longueur = Len(strPwd)
        For a = 0 To 255
            key(a) = Asc(Mid(strPwd, (a Mod Longueur) + 1, 1))
            sbox(a) = a
        Next a

        x = 0

        ' Each pass swaps sbox(a) with the slot picked by the running sum of the state and key
        ' bytes, so the order depends on the whole password.
        For a = 0 To 255
            x = (x + sbox(a) + key(a)) Mod 256
            tempSwap = sbox(a)
            sbox(a) = sbox(x)
            sbox(x) = tempSwap
        Next a
    End Sub
    ''' <summary>
    ''' Reads the hex string two characters at a time back into characters, then XORs them with the
    ''' same RC4 keystream; XOR undoes itself, so the same key restores the text.
    ''' </summary>
    Public Function RC4Decrypt(ByVal text As Object, ByVal encryptkey As Object) As Object
        Dim sbox(256) As Integer
        Dim key(256) As Integer
        Dim deciph As String, temp As Integer
        deciph = My.Resources.Resource1.String171
        Dim ByteStr As Integer
        ' Pairs that Dec reads as 0 are not appended to deciph.
        For i As Integer = 1 To Len(text) Step 2
            ByteStr = Val(Dec(Mid(text, i, 2)))
            If ByteStr > 0 Then deciph = deciph & Chr(ByteStr)
        Next i
        Dim b As Integer
        Dim c As Integer
        c = 0
        b = 0
        ' A fresh state from the same key replays the keystream that RC4Encrypt used.
        Call RC4Initialize(encryptkey, key, sbox)
        Dim byteIn As Long
        Dim cipherby As Integer
        Dim cipher As String
        Dim a As Long
        cipher = My.Resources.Resource1.String171
        For a = 1 To Len(deciph)
            c = (c + 1) Mod 256
            b = (b + sbox(c)) Mod 256
            temp = sbox(c)
            sbox(c) = sbox(b)
            sbox(b) = temp
            byteIn = sbox((sbox(c) + sbox(b)) Mod 256)
            cipherby = Asc(Mid(deciph, a, 1)) Xor byteIn
            cipher = cipher & Chr(cipherby) 'Conversion
        Next a
        RC4Decrypt = cipher
    End Function
    ''' <summary>
    ''' Converts a hex string to a number by looking up each character in the digit string
    ''' String130, whose one-based position minus one is the digit value.
    ''' </summary>
    Public Function Dec(ByVal number As Object) As String
        'LES HEXADECIMAUX SONT DEFINIS DANS UNE CHAINE DE CARACTERES
        Dim Str As String
        Str = My.Resources.Resource1.String130
        Dim long_number As Integer
        long_number = Len(number)
        Dim number_in_hexa As Long
        Dim i As Long
        Dim Val As String
        'ON CONVERTIT UN A UN LES CARACTERES DE VOTRE NOMBRE HEXADECIMAL
        For i = 0 To long_number - 1
            Val = Mid(number, long_number - i, 1)
            ' Works from the rightmost character outward; if the right character is at position 16
            ' and the left at position 2, the result is 15 + 1×16 = 31, and a character not found
            ' adds −1 × 16^i.
            number_in_hexa = number_in_hexa + (16 ^ i) * (InStr(1, Str, Val) - 1)
        Next i
        'ON RETOURNE LE VALEUR DECIMALE
        Dec = number_in_hexa
    End Function

    ' The print button of the search tab (Collector.17 enables it with each search): the heading
    ' kept in Texte_Temp2 and the visible rows of the result grid as an HTML page, shown in the
    ' preview browser, whose print preview prints it as Collector.40 prints the album pages.
    Private Sub Bouton_ImpRecherche_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Bouton_ImpRecherche.Click
        ' GenerateHtmlChercher returns the path of the page it wrote, which becomes a file Uri for
        ' the browser.
        WebBrowser_Aperçu.Navigate(New Uri(CStr(GenerateHtmlChercher(Texte_Temp2, DataGrid_Listes))))
    End Sub

    ''' <summary>
    ''' Writes the heading and the visible grid rows as an HTML page to a fixed file in
    ''' Dossier_Appli, replacing any earlier copy, and returns that file's path.
    ''' </summary>
    Function GenerateHtmlChercher(ByVal sTitre1 As String, ByVal dgv As DataGridView)

        Dim sTitre As Object
        sTitre = Dossier_Appli + My.Resources.Resource1.String141

        ' Append is False, so each call overwrites the previous page, and the Finally below closes
        ' the writer even if building the page throws.
        Dim streamWriter As New StreamWriter(sTitre, False, Encoding.UTF8)
        Try

            streamWriter.WriteLine(My.Resources.Resource1.String779)
            streamWriter.WriteLine(My.Resources.Resource1.String442)

            ' The heading is split into pieces on String602; piece 0 is never written, and each
            ' later piece gets String617 added.
            Dim TexteSp1 As String() = Split(sTitre1.Replace(My.Resources.Resource1.String882, My.Resources.Resource1.String866), My.Resources.Resource1.String602)

            Dim nAlign = TexteSp1.Length
            Dim cAlign As Integer

            For cAlign = 1 To nAlign - 1
                TexteSp1(cAlign) = TexteSp1(cAlign) + My.Resources.Resource1.String617
            Next

            ' Index 1 must exist, so the heading needs at least one separator; the first written
            ' piece is wrapped and carries the count from txtNbAffaire.
            TexteSp1(1) = My.Resources.Resource1.String635 + TexteSp1(1) + txtNbAffaire.Text + My.Resources.Resource1.String625

            Dim ifid As Integer
            For ifid = 1 To nAlign - 1
                streamWriter.WriteLine(TexteSp1(ifid))
            Next

            streamWriter.WriteLine(My.Resources.Resource1.String484)

            'Génération du TABLEAU HTML
            Dim BooleanColonne(20) As Boolean
            Dim WidthColonne(20) As Integer
            Dim WidthBis1(20) As Integer
            Dim WidthTab1 As Integer

            Dim Lecteur As String

            Lecteur = Microsoft.VisualBasic.Left(ListBox_Recherches.SelectedItem, 5)

            ' Only columns 1–3, 5–7, 11 and 12 are printed; every other index stays False by
            ' default, and a grid with more than 21 columns would go past these arrays.
            BooleanColonne(1) = True
            BooleanColonne(2) = True
            BooleanColonne(3) = True

            BooleanColonne(4) = False

            BooleanColonne(5) = True
            BooleanColonne(6) = True
            BooleanColonne(7) = True

            BooleanColonne(11) = True
            BooleanColonne(12) = True

            ' Header and cell widths are these values times five, so column 3 gets 80 × 5 = 400
            ' plus the String43 suffix.
            WidthColonne(1) = 20
            WidthColonne(2) = 10
            WidthColonne(3) = 80

            WidthColonne(5) = 20
            WidthColonne(6) = 20
            WidthColonne(7) = 20

            WidthColonne(11) = 8
            WidthColonne(12) = 8

            WidthTab1 = 760

            ' The longest text kept per cell; for example column 3 is cut to 50 characters and
            ' column 2 to 4.
            WidthBis1(1) = 16
            WidthBis1(2) = 4
            WidthBis1(3) = 50

            WidthBis1(5) = 12
            WidthBis1(6) = 8
            WidthBis1(7) = 8
            WidthBis1(11) = 5
            WidthBis1(12) = 5

            streamWriter.WriteLine(My.Resources.Resource1.String438 & WidthTab1 & My.Resources.Resource1.String788)
            streamWriter.WriteLine(My.Resources.Resource1.LigneTableauDebut)

            Dim x, y As Integer
            For y = 0 To dgv.ColumnCount - 1
                If BooleanColonne(y) = True Then
                    Dim Widthy As Object
                    Widthy = CStr(WidthColonne(y) * 5) + My.Resources.Resource1.String43
                    Dim btsOs As String
                    btsOs = My.Resources.Resource1.EnteteColonneDebut + Widthy + My.Resources.Resource1.String501
                    ' Columns from index 5 on, both headings and cells, get the extra String137
                    ' attribute text.
                    If y >= 5 Then
                        btsOs = btsOs + My.Resources.Resource1.String137
                    End If
                    btsOs = btsOs + My.Resources.Resource1.String530 + dgv.Columns(y).HeaderText.Replace(My.Resources.Resource1.String96, My.Resources.Resource1.String520).Replace(vbCrLf, My.Resources.Resource1.String397) + My.Resources.Resource1.String573
                    streamWriter.WriteLine(btsOs)
                End If
            Next
            streamWriter.WriteLine(My.Resources.Resource1.String448)

            Dim fid As Object, vid As String

            fid = My.Resources.Resource1.String128

            ' Rows hidden by the search filter are left out, so the page matches what the grid
            ' shows.
            For x = 0 To dgv.RowCount - 1
                If dgv.Rows(x).Visible = True Then
                    streamWriter.WriteLine(My.Resources.Resource1.LigneTableauDebut)
                    For y = 0 To dgv.ColumnCount - 1
                        If BooleanColonne(y) = True Then
                            Dim Widthy As Object
                            Widthy = CStr(WidthColonne(y) * 5) + My.Resources.Resource1.String43
                            vid = My.Resources.Resource1.String47 + Widthy + fid

                            If y >= 5 Then
                                vid = vid + My.Resources.Resource1.String137
                            End If

                            ' DBNull cells become the String171 value and are flagged so the
                            ' currency formatting below skips them.
                            Dim valeurCellule As Object = dgv.Item(y, x).Value
                            Dim celluleVide As Boolean = IsDBNull(valeurCellule)
                            If celluleVide Then valeurCellule = My.Resources.Resource1.String171

                            vid = vid + My.Resources.Resource1.String6

                            Dim cellColor As String
                            cellColor = Microsoft.VisualBasic.Left(valeurCellule, WidthBis1(y))

                            ' Non-empty values in columns 5 to 7 are replaced by a currency string
                            ' with 2 decimals, so the length cut from WidthBis1 does not apply to
                            ' them.
                            If (y = 5 Or y = 6 Or y = 7) And Not celluleVide Then
                                cellColor = FormatCurrency(CStr(valeurCellule), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                            End If
                            If y = 11 Then
                                cellColor = Microsoft.VisualBasic.Left(valeurCellule, WidthBis1(y))
                            End If
                            streamWriter.WriteLine(vid + cellColor + My.Resources.Resource1.String493)
                        End If
                    Next
                    streamWriter.WriteLine(My.Resources.Resource1.String448)
                End If
            Next

            streamWriter.WriteLine(My.Resources.Resource1.String398)
            streamWriter.Flush()
        Finally
            streamWriter.Close()
        End Try
        ' The caller turns this path into the Uri for the preview browser.
        Return sTitre
    End Function
End Class
