' Handles focus and pointer entry on the stamp form's fields, retouching of the picture in
' pbNewImage, and copying a selection from another list box into Liste_Timbres. Entering a field
' writes its tooltip into Label_ListeTimbresInfoOrigine, selects its text, and may enlarge a
' comment box or swap the preview picture. RemoveBck and AjouterCadre both rebuild the image in
' pbNewImage and keep a copy in the shared ImageSansYeuxRouges bitmap, so each retouch starts from
' the last result. Both then rewrite Label_ImgRetouchée with the pixel size, the DPI and the size
' in millimetres. The selection handlers raise SelectOk while they refill Liste_Timbres, so the
' copy is skipped if one is already running.
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.IO.Compression

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    '-Gestion_de_fichiers--------------------------------------------------
    Private SelectOk As Boolean
    Private EchelleLogo As Double
    ''' <summary>
    ''' Holds the display type passed to Changer_Type_Affichage, set from Parametres_Messages(82) or
    ''' (81) by the two selection-copy handlers.
    ''' </summary>
    Private PorteTypeImage As String
    Private ValeurPorte As Object
    Private AjoutOK As Boolean
    Private IndexPorte As Integer
    ''' <summary>
    ''' Cleared in Composant_Entrer whenever a field outside the list, combo and test-card groups is
    ''' entered.
    ''' </summary>
    Private ComboEntrerMemeCliquee As Boolean
    ''' <summary>
    ''' Receives PictureBox_Timbre.ImageLocation in Composant_Entrer just before the preview picture
    ''' is switched.
    ''' </summary>
    Private Logo_Path As String

    ''' <summary>
    ''' Shared Enter handler for the form's fields. Each branch shows the field's tooltip in
    ''' Label_ListeTimbresInfoOrigine with the MenuDeroulant marker removed, then sets focus and selection for that kind
    ''' of field. The pointer entering the zoom picture shows the stamp's photo in the record
    ''' (PictureBox_Timbre), or its placeholder.
    ''' </summary>
    Private Sub Composant_Entrer(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_Numero_Timbre.Enter, TextBox_Année.Enter, TextBox_Description.Enter, Commentaire2TB.Enter, Commentaire3TB.Enter, PictureBox_Zoom.MouseEnter
        ' The active control's name is recorded first, for every sender, before any branch runs.
        Composant_Actif = Me.ActiveControl.Name
        ' The list, combo and test-card groups each show the tooltip and then focus
        ' Bouton_Ajouter; the final branch handles text boxes and pictures one by one.
        If sender.Name = Liste_Timbres.Name Or sender.Name = Liste_Pays.Name Or sender.Name = Liste_Lots_Thèmes.Name Then
            ' Focus moves to the Bouton_Ajouter button before the list is re-entered and its text
            ' selected.
            Label_ListeTimbresInfoOrigine.Text = (ToolTip_Aide.GetToolTip(sender).Replace(MenuDeroulant, "")) : Bouton_Ajouter.Focus()
            sender.Enter() : sender.SelectAll()
        ElseIf sender.Name = ComboBox_Pays.Name Or sender.Name = ComboBox_Lots.Name Or sender.Name = "PorteTypeListe" Then
            Label_ListeTimbresInfoOrigine.Text = (ToolTip_Aide.GetToolTip(sender).Replace(MenuDeroulant, "")) : Bouton_Ajouter.Focus()
            sender.Enter() : sender.SelectAll()
        ElseIf sender.Name = "CarteEssaiCB" Or sender.Name = "CarteEssaiType" Or sender.Name = "CarteEssaiListe" Then
            ' Unlike the two branches above, this one only selects the text and does not call
            ' Enter on the sender.
            Label_ListeTimbresInfoOrigine.Text = (ToolTip_Aide.GetToolTip(sender).Replace(MenuDeroulant, "")) : Bouton_Ajouter.Focus()
            sender.SelectAll()
        Else
            ComboEntrerMemeCliquee = False : Label_ListeTimbresInfoOrigine.Text = (ToolTip_Aide.GetToolTip(sender).Replace(MenuDeroulant, ""))
            ' Each text box is focused and all of its content selected, so typing replaces the old
            ' value.
            If sender.Name = TextBox_Numero_Timbre.Name Then
                Me.TextBox_Numero_Timbre.Focus() : Me.TextBox_Numero_Timbre.SelectAll()
            ElseIf sender.Name = TextBox_Année.Name Then
                Me.TextBox_Année.Focus() : Me.TextBox_Année.SelectAll()
            ElseIf sender.Name = TextBox_Description.Name Then
                Me.TextBox_Description.Focus() : Me.TextBox_Description.SelectAll()
            Else
                ' The current preview location is saved in Logo_Path before PictureBox_Timbre is switched
                ' to another image.
                Logo_Path = PictureBox_Timbre.ImageLocation
                If sender.Name = PictureBox_Timbre.Name Then
                    ' PictureBox_Timbre shows the back-photo path when that file exists, otherwise
                    ' the BouchonImage.jpg placeholder from the application folder.
                    If File.Exists(Chemin_Vers_Dupliquer) Then
                        PictureBox_Timbre.ImageLocation = Chemin_Vers_Dupliquer
                    Else
                        PictureBox_Timbre.ImageLocation = Dossier_Appli & "\BouchonImage.jpg"
                    End If
                ElseIf sender.Name = PictureBox_Zoom.Name Then
                    ' When the front photo is missing, the fallback is Image_Porte_essai.jpg;
                    ' either way the picture goes into PictureBox_Timbre, not into the zoom box.
                    If File.Exists(Chemin_Destination) Then
                        PictureBox_Timbre.ImageLocation = Chemin_Destination
                    Else
                        PictureBox_Timbre.ImageLocation = Dossier_Appli & "\Image_Porte_essai.jpg"
                    End If
                ElseIf sender.Name = Commentaire2TB.Name Then
                    ' InStr gives the position of the first line break or 0, so the Or with the
                    ' length test is nonzero when the text has a break or more than 150
                    ' characters.
                    If (InStr(Commentaire2TB.Text, vbCrLf) Or (Commentaire2TB.Text.Length > 150)) Then
                        ' Each CRLF is two characters, so the difference exceeds 2 only with at
                        ' least two breaks. Example: "a", break, "b", break, "c" is 7 characters
                        ' and 3 without breaks, a difference of 4, so the box grows; a single
                        ' break gives 2 and does not.
                        If ((Commentaire2TB.Text.Length - Len(Replace(Commentaire2TB.Text, vbCrLf, ""))) > 2 Or (Commentaire2TB.Text.Length > 150)) Then
                            ' The height test makes the growth happen once: a 40-pixel box becomes
                            ' 115, together with CommentateurTB, and later entries leave both
                            ' alone because 115 is not under 75.
                            If Commentaire2TB.Height < 75 Then
                                Commentaire2TB.Height += 75 : CommentateurTB.Height += 75
                            End If
                        End If
                    End If
                ElseIf sender.Name = Commentaire3TB.Name Then
                    Commentaire3TB.SelectAll()
                    ' This is the same test as for Commentaire2TB, with a 180-character limit;
                    ' here the box is set to a fixed 86 pixels and its group box to 88, so
                    ' repeating it changes nothing.
                    If (InStr(Commentaire3TB.Text, vbCrLf) Or (Commentaire3TB.Text.Length > 180)) Then
                        If ((Commentaire3TB.Text.Length - Len(Replace(Commentaire3TB.Text, vbCrLf, ""))) > 2 Or (Commentaire3TB.Text.Length > 180)) Then
                            If Commentaire3TB.Height < 86 Then
                                Commentaire3TB.Height = 86 : GroupBox_Appréciateur.Height = 88
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    'LES FONCTIONS DE TRAITEMENT D'IMAGE------------------------------------------------
    Private Sub RemoveBck(ByVal ColorR As System.Drawing.Color, ByVal ColorSup As Brush)
        ' Nothing happens when pbNewImage has no image, and the wait cursor is only set inside
        ' this guard.
        If Not IsNothing(pbNewImage.Image) Then
            Try

                Dim Bmp As New System.Drawing.Bitmap(pbNewImage.Image)
                Dim CurPix As Color
                Dim xMin As Object
                Dim xMax As Object
                Dim yMin As Object
                Dim yMax As Object

                Dim R As Integer
                Dim G As Integer
                Dim B As Integer
                Dim TmpR As Object
                Dim TmpG As Object

                Dim x As Object
                Dim y As Object

                Me.Cursor = Cursors.WaitCursor

                ' ImageSansYeuxRouges is an unpainted copy that is only read. The four scans therefore test the
                ' original colours while their changes go into Bmp.
                ImageSansYeuxRouges = CType(Bmp.Clone(), Bitmap)

                xMin = 1000
                ' The tolerance is cubed and compared with R²+G²+B². With tolerance 30 the limit
                ' is 27000: grey 90,90,90 gives 24300 and is painted with ColorR, while
                ' 100,100,100 gives 30000 and stops the scan.
                TmpR = Int(tbTolerance.Text) * Int(tbTolerance.Text) * Int(tbTolerance.Text)
                TmpG = Bmp.Height - 1

                ' In these loops x runs over rows and y over columns, so GetPixel(y, x) reads
                ' column y of row x. The loops start at 1, so row 0 and column 0 are not visited.
                For x = 1 To Bmp.Height - 1
                    For y = 1 To (Bmp.Width - 1)
                        CurPix = ImageSansYeuxRouges.GetPixel(y, x)

                        R = Int(CurPix.R)
                        G = Int(CurPix.G)
                        B = Int(CurPix.B)
                        Dim Acc As Double

                        Acc = (R * R + G * G + B * B)

                        ' Each row is painted from the left up to the first pixel at or above the
                        ' limit. That column is the row's leftmost kept pixel, and the smallest
                        ' such column over all rows becomes xMin.
                        If Acc < TmpR Then
                            Bmp.SetPixel(y, x, ColorR)
                        Else
                            If (y < xMin) Then
                                xMin = y
                            End If
                            Exit For
                        End If

                    Next
                Next

                xMax = 0
                For x = 1 To (Bmp.Height - 1)
                    ' This scan runs from the right edge, and the largest stopping column becomes
                    ' xMax.
                    For y = (Bmp.Width - 1) To 1 Step -1
                        CurPix = ImageSansYeuxRouges.GetPixel(y, x)

                        R = Int(CurPix.R)
                        G = Int(CurPix.G)
                        B = Int(CurPix.B)
                        Dim Acc As Double

                        Acc = (R * R + G * G + B * B)

                        If Acc < TmpR Then
                            Bmp.SetPixel(y, x, ColorR)
                        Else
                            If (y > xMax) Then
                                xMax = y
                            End If
                            Exit For
                        End If

                    Next
                Next

                yMin = 1000
                ' Columns are then scanned top-down and bottom-up, giving yMin and yMax in the
                ' same way.
                For y = 1 To (Bmp.Width - 1)
                    For x = 1 To (Bmp.Height - 1)
                        CurPix = ImageSansYeuxRouges.GetPixel(y, x)

                        R = Int(CurPix.R)
                        G = Int(CurPix.G)
                        B = Int(CurPix.B)
                        Dim Acc As Double

                        Acc = (R * R + G * G + B * B)

                        If Acc < TmpR Then
                            Bmp.SetPixel(y, x, ColorR)
                        Else
                            If x < yMin Then
                                yMin = x
                            End If
                            Exit For
                        End If

                    Next
                Next

                yMax = 0
                For y = 1 To (Bmp.Width - 1)
                    For x = (Bmp.Height - 1) To 1 Step -1
                        CurPix = ImageSansYeuxRouges.GetPixel(y, x)
                        R = Int(CurPix.R)
                        G = Int(CurPix.G)
                        B = Int(CurPix.B)
                        Dim Acc As Double

                        Acc = (R * R + G * G + B * B)

                        If Acc < TmpR Then
                            Bmp.SetPixel(y, x, ColorR)
                        Else
                            If x > yMax Then
                                yMax = x
                            End If
                            Exit For
                        End If

                    Next
                Next

                ' The painted image is shown and copied before cropping, so the crop below takes
                ' the painted pixels.
                pbNewImage.Image = Bmp
                ImageSansYeuxRouges = CType(Bmp.Clone(), Bitmap)

                ' A bound still at its starting value means no scan stopped on that side, so the
                ' crop falls back to the full extent there.
                If xMin = 1000 Then xMin = 0
                If yMin = 1000 Then yMin = 0
                If xMax = 0 Then xMax = ImageSansYeuxRouges.Width - 1
                If yMax = 0 Then yMax = ImageSansYeuxRouges.Height - 1
                ' The bounds are the first and last kept pixels, both inside the crop. Example: xMin
                ' 40 and xMax 559 give a crop width of 520.
                Dim destRect = New RectangleF(xMin, yMin, xMax - xMin + 1, yMax - yMin + 1)
                Dim destImage As Bitmap = ImageSansYeuxRouges.Clone(destRect, Imaging.PixelFormat.Format32bppRgb)

                Dim FW, FH As Integer
                FW = xMax - xMin + 1
                FH = yMax - yMin + 1

                ' The crop is redrawn at the origin of a new bitmap of the same size, first filled
                ' with ColorSup.
                Dim bartmp As New Bitmap(FW, FH)

                Using Gfx As Graphics = Graphics.FromImage(bartmp)
                    With Gfx
                        .FillRectangle(ColorSup, 0, 0, FW, FH)
                        .DrawImage(destImage, 0, 0)
                    End With
                End Using

                pbNewImage.Image = bartmp 'resultat
                pbNewImage.Refresh()

                ' ImageSansYeuxRouges ends as a copy of the cropped result, so the next retouch
                ' starts from it.
                ImageSansYeuxRouges = CType(bartmp.Clone(), Bitmap)

                ' The DPI number is read from ComboBox_DPI after the two label fragments are
                ' stripped. Text that is not a number throws, and the Catch shows why, leaving the
                ' image and the label as they were at that point.
                DPI = CInt(Trim(ComboBox_DPI.Text.Replace(Globales_Messages(130), "").Replace(Globales_Messages(131), ""))) 'DPI
                ' Millimetres are 25.4 × pixels ÷ DPI; for example, 600 pixels at 300 DPI give
                ' 50.8 mm.
                Label_ImgRetouchée.Text = Globales_Messages(132) & ImageSansYeuxRouges.Width & Globales_Messages(133) & ImageSansYeuxRouges.Height & Globales_Messages(134) & DPI & Globales_Messages(135) & (25.4 * pbNewImage.Image.Width / DPI).ToString(Globales_Messages(136)) & Globales_Messages(133) & (25.4 * pbNewImage.Image.Height / DPI).ToString(Globales_Messages(136)) & Globales_Messages(137)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' When a door is selected, the tooltip is replaced by where its image file is. That is the
    ''' stamp's front photo (Chemin_Destination) when CptDos is 0 and its back photo
    ''' (Chemin_Vers_Dupliquer) otherwise, with or without the not-found
    ''' wording. Paths are shown with forward slashes.
    ''' </summary>
    Private Sub EntrerTypeImage(ByVal sender As Object, ByVal e As System.EventArgs)
        ' When no stamp is selected, only the Bouton_Chemin_Image tooltip is shown.
        Label_ListeTimbresInfoOrigine.Text = (ToolTip_Aide.GetToolTip(Bouton_Chemin_Image).Replace(MenuDeroulant, ""))
        If Liste_Timbres.SelectedIndex <> -1 Then
            ' A missing file gets Globales_Messages(139) after its path; an existing one gets the
            ' path alone after its own prefix.
            If CptDos = 0 Then
                If Not File.Exists(Chemin_Destination) Then
                    Label_ListeTimbresInfoOrigine.Text = Globales_Messages(138) & Chemin_Destination.Replace("\", "/") & Globales_Messages(139)
                Else
                    Label_ListeTimbresInfoOrigine.Text = Globales_Messages(140) & Chemin_Destination.Replace("\", "/")
                End If
            Else
                If Not File.Exists(Chemin_Vers_Dupliquer) Then
                    Label_ListeTimbresInfoOrigine.Text = Globales_Messages(141) & Chemin_Vers_Dupliquer.Replace("\", "/") & Globales_Messages(139)
                Else
                    Label_ListeTimbresInfoOrigine.Text = Globales_Messages(142) & Chemin_Vers_Dupliquer.Replace("\", "/")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Hides the information label that EntrerTypeImage fills.
    ''' </summary>
    Private Sub Sortie_typephoto(ByVal sender As Object, ByVal e As System.EventArgs)
        Label_ListeTimbresInfoOrigine.Hide()
    End Sub

    ''' <summary>
    ''' Frames the image with a black border through AjouterCadre.
    ''' </summary>
    Private Sub BtnAccepter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bNoicir.Click
        AjouterCadre(Brushes.Black)
    End Sub

    ''' <summary>
    ''' SelectOk is raised while Liste_Timbres's selection is rebuilt and lowered afterwards. The
    ''' whole block is skipped while it is set.
    ''' </summary>
    Private Sub BtnRefuser_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SelectOk Then
            Dim ValI As Object
            ' With nothing selected this is -1, so the loop does not run and Liste_Timbres is left
            ' cleared.
            ValI = ListBox_Mancoliste.SelectedItems.Count - 1
            ' The flag stays raised while Liste_Timbres is cleared and refilled, so if this
            ' handler runs again during those selection changes, it skips the copy.
            SelectOk = True
            Liste_Timbres.ClearSelected()
            For SelectionPorte As Integer = 0 To ValI
                ' Items are matched by value, so each one selected in ListBox_Mancoliste is
                ' selected in Liste_Timbres.
                Liste_Timbres.SelectedItem = ListBox_Mancoliste.SelectedItems(SelectionPorte)
            Next
            SelectOk = False
            ' After the copy, the display type is switched and AjoutOK is lowered.
            PorteTypeImage = Parametres_Messages(82)
            Changer_Type_Affichage(PorteTypeImage)
            AjoutOK = False
        End If
    End Sub

    ''' <summary>
    ''' Performs the same copy as BtnRefuser_Click, but from Liste_Timbres2, and ends with the
    ''' display type from Parametres_Messages(81).
    ''' </summary>
    Private Sub BtnAccepterAll_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SelectOk Then
            Dim ValI As Object
            ' With nothing selected this is -1, so Liste_Timbres just ends up cleared.
            ValI = Liste_Timbres2.SelectedItems.Count - 1
            SelectOk = True
            Liste_Timbres.ClearSelected()
            For SelectionPorte As Integer = 0 To ValI
                Liste_Timbres.SelectedItem = Liste_Timbres2.SelectedItems(SelectionPorte)
            Next
            SelectOk = False
            PorteTypeImage = Parametres_Messages(81)
            Changer_Type_Affichage(PorteTypeImage)
            AjoutOK = False
        End If
    End Sub

    ''' <summary>
    ''' Adds a border of ColorSup around the image in pbNewImage and stores the result as the next
    ''' starting copy.
    ''' </summary>
    Private Sub AjouterCadre(ByVal ColorSup As Brush)
        If Not IsNothing(pbNewImage.Image) Then
            Try
                Dim xMin As Object
                Dim xMax As Object
                Dim yMin As Object
                Dim yMax As Object
                Dim Bmp As New System.Drawing.Bitmap(pbNewImage.Image)

                ' No scan changes these bounds, so the checks below turn them into 0 and the full
                ' width and height, and the crop is the whole image.
                xMin = 1000
                xMax = 0
                yMin = 1000
                yMax = 0

                pbNewImage.Image = Bmp
                ImageSansYeuxRouges = CType(Bmp.Clone(), Bitmap)

                If xMin = 1000 Then xMin = 0
                If yMin = 1000 Then yMin = 0
                If xMax = 0 Then xMax = ImageSansYeuxRouges.Width
                If yMax = 0 Then yMax = ImageSansYeuxRouges.Height
                ' Width and height here are xMax - xMin without +1, since xMax is the full width
                ' rather than the last pixel index.
                Dim destRect = New RectangleF(xMin, yMin, xMax - xMin, yMax - yMin)
                Dim destImage As Bitmap = ImageSansYeuxRouges.Clone(destRect, Imaging.PixelFormat.Format32bppRgb)

                ' Only the first two characters of tbMarge are read. For example, "10 px" gives
                ' 10, and a 400×300 image becomes 420×320 with a 10-pixel border.
                Dim Marge As Integer = Int(Strings.Left(tbMarge.Text, 2))
                Dim FW As Integer = xMax - xMin + 2 * Marge
                Dim FH As Integer = yMax - yMin + 2 * Marge

                Dim bartmp As New Bitmap(FW, FH)

                Using Gfx As Graphics = Graphics.FromImage(bartmp)
                    With Gfx
                        ' The fill covers the whole canvas and the image is drawn inset by Marge,
                        ' leaving a Marge-wide band of ColorSup on every side.
                        .FillRectangle(ColorSup, 0, 0, FW, FH)
                        .DrawImage(destImage, Marge, Marge)
                    End With
                End Using

                pbNewImage.Image = bartmp 'resultat
                pbNewImage.Refresh()

                ' The bordered image becomes the starting copy for the next retouch.
                ImageSansYeuxRouges = CType(bartmp.Clone(), Bitmap)

                ' The DPI parse and size label are the same as in RemoveBck; a non-numeric DPI or
                ' margin throws, and the Catch only shows the message.
                DPI = CInt(Trim(ComboBox_DPI.Text.Replace(Globales_Messages(130), "").Replace(Globales_Messages(131), ""))) 'DPI
                Label_ImgRetouchée.Text = Globales_Messages(132) & ImageSansYeuxRouges.Width & Globales_Messages(133) & ImageSansYeuxRouges.Height & Globales_Messages(134) & DPI & Globales_Messages(135) & (25.4 * pbNewImage.Image.Width / DPI).ToString(Globales_Messages(136)) & Globales_Messages(133) & (25.4 * pbNewImage.Image.Height / DPI).ToString(Globales_Messages(136)) & Globales_Messages(137)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub
    'Fin_Gestion_de_fichier---------------------------------------------------------------
End Class
