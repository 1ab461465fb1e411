Imports System.IO

Partial Public Class Collector
    Inherits Form

    Dim StartX 'coordonnées de la souris lors du clic
    Dim StartY 'coordonnées de la souris lors du clic
    Dim Mydrag 'à mousemove, la souris ne dessine que si "true"
    Dim ImagePrise 'pour savoir si on a oui ou non importé une image pour la retoucher
    Dim ImageImportFichierSource 'fichier source importé
    Dim ImageSansYeuxRouges As Bitmap 'image mémorisée pour le retour arrière
    Dim ImageImport As Bitmap 'image importée pour retouches personnelles
    Dim zoom As Double 'mémorise la valeur de zoom afin de l'appliquer aux coordonnées du rond des yeux rouges
    Private ReadOnly CouleurZoneYeuxRouges As Color = Color.Black 'couleur choisie pour les yeux rouges
    Dim DPI As Double 'résolution de l'image importée
    ' Background of the stamp list when its stamp is in the active list, and when it is not (or
    ' nothing is chosen there): the plain white of a list that is not active.
    Private ReadOnly CouleurFond As Color = Color.LightCyan
    Private ReadOnly CouleurFondAlerte As Color = Color.White
    ' Marks of the active list and of its button: Collection (C), Mancoliste (M), Dispoliste (D).
    ' Each one is compared with the button's BackColor to tell the active mode (Collector.15).
    Private ReadOnly CouleurBordSelection As Color = Color.LightSkyBlue
    Private ReadOnly CouleurCaseC As Color = Color.MistyRose
    Private ReadOnly CouleurAlerte As Color = Color.PaleGreen

    Private Sub Changer_Type_Affichage(ByVal e1 As String)
        ' The mode values are the ones Collector.16 passes (the list mode 뀭꿿): "Standard" for the
        ' Collection, "Special_TP" for the Mancoliste (lot T.P), "Special_TN" for the Dispoliste
        ' (lot T.N). "temp" is the neutral mode: the stamp list itself.
        Select Case e1
            Case "Standard"
                Catal_Collec = 1
                Liste_Timbres2.BackColor = CouleurBordSelection   'mémorise la sélection de ListView images du dossier
                ListBox_Mancoliste.BackColor = Color.White
                ListBox_Dispoliste.BackColor = Color.White
                Bouton_C.BackColor = CouleurBordSelection
                Bouton_M.BackColor = Color.White
                Bouton_D.BackColor = Color.White
                Total_Timbre.Text = Liste_Timbres2.Items.Count & " photos triées."
                Total_Timbre.ForeColor = Color.DodgerBlue
                Label_Collec_Manco_Dispo.Text = "Photos sélectionnées"
                Liste_Timbres2.BringToFront()
                ' Only this branch sets the marker colour when nothing is selected. The other
                ' branches leave it as it was.
                If Liste_Timbres2.SelectedIndex = -1 Then
                    Initialise_Controles()
                    Liste_Timbres.BackColor = CouleurFondAlerte
                Else
                    Liste_Timbres.BackColor = CouleurFond
                End If
                Bouton_Modifier.Enabled = True
                Descriptif_tsr_num_Tb.BackColor = Color.Ivory
                PB_Image_FocusLeave(Nothing, Nothing)

                ActiverPagesEtapes(True, True, True)
                If Liste_Timbres.SelectedItems.Count <> 0 Or Liste_Timbres2.SelectedItems.Count <> 0 Then
                    Bouton_Supprimer.Enabled = True
                End If
            Case "Special_TP"
                Catal_Collec = 1
                ListBox_Mancoliste.BackColor = CouleurCaseC    'mémorise la sélection de ListView images de la collection
                Liste_Timbres2.BackColor = Color.White
                ListBox_Dispoliste.BackColor = Color.White
                Bouton_C.BackColor = Color.White
                Bouton_M.BackColor = CouleurCaseC
                Bouton_D.BackColor = Color.White
                Total_Timbre.Text = ListBox_Mancoliste.Items.Count & " photos dans la collection."
                Total_Timbre.ForeColor = Color.Crimson
                Label_Collec_Manco_Dispo.Text = "Photos sélectionnées"
                ListBox_Mancoliste.BringToFront()
                If ListBox_Mancoliste.SelectedIndex = -1 Then
                    Initialise_Controles()
                Else
                    Liste_Timbres.BackColor = CouleurFond
                End If
                Bouton_Modifier.Enabled = True
                Descriptif_tsr_num_Tb.BackColor = Color.Ivory
                PB_Image_FocusLeave(Nothing, Nothing)

                ActiverPagesEtapes(True, False, True)
                If Liste_Timbres.SelectedItems.Count <> 0 Or ListBox_Mancoliste.SelectedItems.Count <> 0 Then
                    Bouton_Supprimer.Enabled = True
                End If
            Case "Special_TN"
                Catal_Collec = 1
                ListBox_Dispoliste.BackColor = CouleurAlerte   'mémorise la sélection de ListView des collections
                Liste_Timbres2.BackColor = Color.White
                ListBox_Mancoliste.BackColor = Color.White
                Bouton_C.BackColor = Color.White
                Bouton_M.BackColor = Color.White
                Bouton_D.BackColor = CouleurAlerte
                Total_Timbre.Text = ListBox_Dispoliste.Items.Count & " photos dans la diapo."
                Total_Timbre.ForeColor = Color.DarkGreen
                Label_Collec_Manco_Dispo.Text = "Photos sélectionnées"
                ListBox_Dispoliste.BringToFront()
                If ListBox_Dispoliste.SelectedIndex = -1 Then
                    Initialise_Controles()
                Else
                    Liste_Timbres.BackColor = CouleurFond
                End If
                Bouton_Modifier.Enabled = True
                Descriptif_tsr_num_Tb.BackColor = Color.Ivory
                PB_Image_FocusLeave(Nothing, Nothing)

                ActiverPagesEtapes(True, False, True)
                If Liste_Timbres.SelectedItems.Count <> 0 Or ListBox_Dispoliste.SelectedItems.Count <> 0 Then
                    Bouton_Supprimer.Enabled = True
                End If
            Case "temp"
                ' Runs only when the list is empty, so the counter shows "0".
                If Val(Me.Liste_Timbres.Items.Count) = 0 Then Me.TextBox_Nb_Timbres.Text = Me.Liste_Timbres.Items.Count.ToString.Replace("1", "")
                ' Catal_Collec is 1 for the three list views and 0 for "temp".
                Catal_Collec = 0
                If Me.Liste_Timbres.SelectedItem <> Nothing Then
                    ' ListBox_Clés_Timbres holds, at the same index as Liste_Timbres, the key
                    ' looked up in ListBox_Clés_Collection. Finding the key means the photo belongs to
                    ' the collection.
                    Dim index As Integer = CInt(ListBox_Clés_Timbres.Items(Liste_Timbres.SelectedIndex))
                    If ListBox_Clés_Collection.Items.IndexOf(index) <> -1 Then
                        Label_Catal_Collec.ForeColor = Color.DodgerBlue
                        Label_Catal_Collec.Text = "Photo dans la collection"
                        Liste_Timbres.BackColor = CouleurFond
                    Else
                        Label_Catal_Collec.ForeColor = Color.Maroon
                        Label_Catal_Collec.Text = "Photo unique"
                        Liste_Timbres.BackColor = CouleurFondAlerte
                    End If
                    Bouton_Modifier.Enabled = True
                    Descriptif_tsr_num_Tb.BackColor = Color.Ivory
                End If
                Label_Collec_Manco_Dispo.Text = "Photos sélectionnées"
                Panel_Collection.Visible = True
                Panel_Mancoliste.Visible = False
                Panel_Dispoliste.Visible = False
                ActiverPagesEtapes(True, True, True)
                If Liste_Timbres.SelectedItems.Count <> 0 Then
                    Bouton_Supprimer.Enabled = True
                End If
        End Select
        ' Raised last so it stays above the list view just brought to front.
        Panel_CMD.BringToFront()
    End Sub

    Private Sub co_menu_triross_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' CB_Display must have at least seven entries.
        CB_Display.SelectedIndex = 6
    End Sub

    Private Sub TextBox_CommsKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Commentaire2TB.KeyPress, Commentaire3TB.KeyPress
        Dim compte As Object = 0
        If e.KeyChar = "<" Then
            ' The forbidden character is replaced by Chr(0) instead of being typed.
            e.KeyChar = Chr(0)
            compte = 1
        End If
        If e.KeyChar = "\" Then
            e.KeyChar = Chr(0)
            compte = 1
        End If
        If e.KeyChar = "&" Then
            e.KeyChar = Chr(0)
            compte = 1
        End If
        If e.KeyChar = "?" Then
            e.KeyChar = Chr(0)
            compte = 1
        End If
        If e.KeyChar = ">" Then
            e.KeyChar = Chr(0)
            compte = 1
        End If
        If e.KeyChar = "`" Then
            e.KeyChar = Chr(0)
            compte = 1
        End If
        If e.KeyChar = "~" Then
            e.KeyChar = Chr(0)
            compte = 1
        End If
        If e.KeyChar = "^" Then
            e.KeyChar = Chr(0)
            compte = 1
        End If
        If e.KeyChar = "|" Then
            e.KeyChar = Chr(0)
            compte = 1
        End If
        If e.KeyChar = "%" Then
            e.KeyChar = Chr(0)
            compte = 1
        End If
        If e.KeyChar = ")" Then
            e.KeyChar = Chr(0)
            compte = 1
        End If
        If e.KeyChar = "*" Then
            e.KeyChar = Chr(0)
            compte = 1
        End If

        ' '+' is forbidden only in these two boxes.
        If sender.Name = "TextBox_img4" Or sender.Name = "TextBox_imgprinc4" Then
            If e.KeyChar = "+" Then
                e.KeyChar = Chr(0)
                compte = 1
            End If
            ' The warning text is set here but not reset when a valid key follows.
            If compte = 1 Then
                Me.Label_Chr_non_acceptes.Text = "Caractères interdits"
            End If
        Else
            If compte = 1 Then
                Me.Label_Chr_non_acceptes.Text = "Caractères interdits"
            End If
        End If
    End Sub

    Private Sub Case_Apercu_Loupe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBlocage.Click
        ' CptLoupe toggles between 0 (off) and 1 (on, cross cursor).
        If CptLoupe = 0 Then
            Bloquer.BackColor = Color.Lavender
            CheckBlocage.Checked = True
            Panel_Zoom.BringToFront()
            Panel_Zoom.Visible = True
            PictureBox_Pochette.Visible = False
            CptLoupe = 1
            PictureBox_Timbre.Cursor = Cursors.Cross
        Else
            Bloquer.BackColor = Color.White
            CheckBlocage.Checked = False
            CptLoupe = 0
            PictureBox_Timbre.Cursor = Cursors.Hand
            Panel_Zoom.SendToBack()
            Panel_Zoom.Visible = False
            PictureBox_Pochette.Visible = True
        End If
    End Sub

    Private Sub Picture_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbNewImage.MouseDown
        StartX = e.X
        StartY = e.Y
        Mydrag = True
    End Sub

    Public Shared Function RognerImage(ByVal ImaSource As Bitmap, _
                                 ByVal xPixelDep As Integer, _
                                 ByVal yPixelDep As Integer, _
                                 ByVal xPixelTotal As Integer, _
                                 ByVal yPixelTotal As Integer) As Bitmap
        ' The result has exactly the crop size.
        Dim ImageResultat As New Bitmap(xPixelTotal, yPixelTotal)
        Dim g As Graphics = Graphics.FromImage(DirectCast(ImageResultat, Image))
        Dim Rect_zone As Rectangle = New Rectangle(0, 0, xPixelTotal, yPixelTotal)

        ' Copies the source rectangle starting at (xPixelDep, yPixelDep) at one pixel per pixel.
        ' Example: (100,50,400,300) takes source pixels 100–499 by 50–349. Any part beyond the
        ' source stays transparent.
        g.DrawImage(ImaSource, Rect_zone, xPixelDep, yPixelDep, xPixelTotal, yPixelTotal, GraphicsUnit.Pixel)

        Return ImageResultat

    End Function

    Public Shared Function RedimImage(ByVal ImageSource As Bitmap, ByVal Largeur As Integer, ByVal Hauteur As Integer)
        Try
            Dim NewL As Double = ImageSource.Height 'hauteur d'image ancienne
            Dim NewW As Double = ImageSource.Width 'largeur d'image ancienne
            Dim NewA As Double = NewW / NewL 'aspect ratio de l'image
            ' A landscape or square image takes the full Largeur and derives its height from it,
            ' a portrait one the full Hauteur and its width from it. Example: 4000x3000 into
            ' 800x600 gives 800x600; 3000x4000 gives 450x600.
            If NewA >= 1 Then 'résultat>=1 = appliquer la largeur max
                NewW = Largeur 'appliquer la nouvelle largeur si l'image est plus large que haute
                NewL = CInt(Largeur / NewA) 'on applique le même rapport à la hauteur
            Else 'si la hauteur est plus grande que la largeur
                NewW = CInt(Hauteur * NewA) 'on applique le même rapport à la largeur
                NewL = Hauteur 'on applique la nouvelle hauteur
            End If
            Dim ImageResultat2 = ImageSource.GetThumbnailImage(NewW, NewL, Nothing, Nothing) 'on dimensionne avec ces nouvelles dimensions
            Return ImageResultat2
        Catch ex As Exception
            Return ImageSource
        End Try
    End Function

    Public Shared Function Merging_Images(ByVal img1 As Image, ByVal img2 As Image) As Image
        ' The canvas is as large as the bigger of the two images in each dimension.
        Dim bitm As Bitmap = New Bitmap(Math.Max(img1.Width, img2.Width), Math.Max(img1.Height, img2.Height))
        Dim g As Graphics = Graphics.FromImage(DirectCast(bitm, Image))
        g.DrawImage(img1, 0, 0, img1.Width, img1.Height)
        ' img2 is stretched to img1's size and drawn on top of it.
        g.DrawImage(img2, 0, 0, img1.Width, img1.Height)
        g.Dispose()
        Return DirectCast(bitm, Image)
    End Function

    Private Sub Picture_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbNewImage.MouseUp
        Mydrag = False
        ImagePrise = True
        ' Resets the rotation slider after each drag.
        tbRotation.Value = 0
        ' ImageImport takes the current image so that MouseLeave can restore it.
        ImageImport = CType(pbNewImage.Image, Bitmap)
        If CheckBox_RetAuto.Checked Then
            AjouterCadre(Brushes.Black)
            RemoveBck(Color.Black, Brushes.Black)
            AjouterCadre(Brushes.Black)
        End If
        ImageBouge()
    End Sub

    Private Sub ActiveYeuxRouges(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbNewImage.MouseClick
        If Not IsNothing(pbNewImage.Image) Then
            Try
                Dim InImage As Bitmap = DirectCast(pbNewImage.Image.Clone, Bitmap) 'mémoriser l'image à modifier
                Dim H As Object = InImage.Height 'obtenir hauteur d'image
                Dim W As Object = InImage.Width 'obtenir largeur d'image
                Dim PbH As Object = pbNewImage.Height 'obtenir hauteur de picturebox
                Dim PbW As Object = pbNewImage.Width 'obtenir largeur de picturebox
                Dim ImgAndressentRatioH As Object = PbH / H 'rapport entre la hauteur du picturebox et celle de l'image
                Dim ImgAndressentRatioW As Object = PbW / W 'rapport entre la largeur du picturebox et celle de l'image
                zoom = ImgAndressentRatioH
                ' The smaller of the two ratios is the scale at which the whole image fits in the
                ' box. The other dimension then leaves an equal margin on both sides, which PB_X
                ' and PB_Y measure.
                If ImgAndressentRatioW < ImgAndressentRatioH Then      'déterminer si le zoom à appliquer est selon la hauteur ou la largeur
                    zoom = ImgAndressentRatioW 'on utilise le zoom de la largeur
                End If
                Dim PB_Y As Object = Int((PbH - (H * zoom)) / 2) 'obtenir la différence, en hauteur, entre l'image dans le picturebox et le picturebox
                Dim PB_X As Object = Int((PbW - (W * zoom)) / 2) 'obtenir la différence, en largeur, entre l'image dans le picturebox et le picturebox
                ' Maps the click from box coordinates to image pixels: remove the centring margin,
                ' then divide by the zoom. Example: box 400x300, image 800x400 gives zoom 0.5,
                ' PB_X 0 and PB_Y 50; a click at (200,150) becomes (round(200*1.006/0.5),
                ' round(100*1.006/0.5)) = (402, 201).
                Dim Zoom_X As Object = System.Math.Round((e.X - PB_X) * 1.006 / zoom) 'appliquer le zoom à la coordonnée X du clic : divisé par le zoom
                Dim Zoom_Y As Object = System.Math.Round((e.Y - PB_Y) * 1.006 / zoom) 'appliquer le zoom à la coordonnée Y du clic : divisé par le zoom
                ' A click in the left or top margin gives a negative value, which is clamped to
                ' the image edge.
                If Zoom_X < 0 Then Zoom_X = 0
                If Zoom_Y < 0 Then Zoom_Y = 0
                Dim X As Integer = CInt(Zoom_X) 'nouvelle coordonnée x
                Dim Y As Integer = CInt(Zoom_Y) 'nouvelle coordonnée y
                ' The patch is drawn on the displayed image itself. InImage only supplies the
                ' dimensions and is disposed afterwards.
                Dim GrImage As Graphics = Graphics.FromImage(pbNewImage.Image) 'mémoriser l'image du picturebox
                Dim BrushR As SolidBrush = New SolidBrush(CouleurZoneYeuxRouges) 'appliquer une couleur au brush
                ' Sizes are the on-screen preview sizes divided by the zoom, so the painted patch
                ' covers the same area as the blue circle. Example: TrackBar_Pinceau 12 at zoom 0.5
                ' gives a diameter of 40 pixels, an X offset of 20 and a Y offset of 40.
                Dim Circle2 As Integer = CInt((8 + TrackBar_Pinceau.Value) / zoom) 'taille du cercle
                Dim CircleX2 As Integer = CInt(((TrackBar_Pinceau.Value * 0.5) + 4) / zoom) 'décalage du cercle en X : 1/2 de la grosseur
                Dim CircleY2 As Integer = CInt((8 + TrackBar_Pinceau.Value) / zoom) 'décalage du cercle en Y
                GrImage.FillEllipse(BrushR, X - CircleX2, Y - CircleY2, Circle2, Circle2) 'dessiner un rond
                GrImage.Dispose() 'permettre la prise par le picturebox
                InImage.Dispose()
                ' The snapshot is taken after painting, so a later brush-size change restores the
                ' image with this patch kept.
                ImageSansYeuxRouges = DirectCast(pbNewImage.Image.Clone, Bitmap) 'préparer le retour arrière
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub PB_Change_Image_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbNewImage.MouseMove
        ' Refresh erases the previous preview circle. The circle is only painted on screen and
        ' never enters the image.
        pbNewImage.Refresh() 'rafraîchir le picturebox 
        Dim GrImage As Graphics = sender.CreateGraphics() 'obtenir l'objet graphique du picturebox
        Dim circleG As Integer = 8 + TrackBar_Pinceau.Value
        ' circleY is half of circleG, so the circle is centred horizontally on the pointer.
        ' circleP equals circleG, so the circle sits just above the pointer. Example: value 12
        ' gives a diameter of 20 and offsets of 10 and 20.
        Dim circleY As Integer = TrackBar_Pinceau.Value * 0.5 + 4
        Dim circleP As Integer = TrackBar_Pinceau.Value + 8
        GrImage.DrawEllipse(System.Drawing.Pens.Blue, e.X - circleY, e.Y - circleP, circleG, circleG) 'dessiner le cercle (rond bleu)
        GrImage.Dispose() 'permettre la prise par le picturebox
    End Sub

    Private Sub SB_ModifGros_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TrackBar_Pinceau.ValueChanged, tbRotation.Scroll
        ' Both sliders come here: a brush-size change or a move of the rotation slider by the
        ' user restores the image and turns it again by the rotation slider's angle. (The code's
        ' own resets of the rotation slider to 0, after a click or a quarter turn, keep the image.)
        'mettre à jour image
        pbNewImage.Image = ImageSansYeuxRouges
        ' The slider value is divided by ten to give the angle in degrees: 25 gives 2.5°.
        Grand(tbRotation.Value / 10)
    End Sub

    Private Sub PB_Change_Image_MouseLeave(sender As Object, e As EventArgs) Handles pbNewImage.MouseLeave
        pbNewImage.Image = ImageImport 'ramener l'image importée au picturebox 
        pbNewImage.Refresh() 'rafraîchir le picturebox 
    End Sub

    'tourner l'image et dessiner une grille
    Private Sub Grand(ByVal rot As Double)
        If Not IsNothing(pbNewImage.Image) Then
            ' Grid spacing in image pixels is one tenth of the box size divided by the zoom.
            ' Example: box height 300 at zoom 0.5 gives lines every 60 pixels. zoom is set by a
            ' red-eye click.
            Dim RectX As Object = 0.1 * pbNewImage.Height / zoom
            Dim RectY As Object = 0.1 * pbNewImage.Width / zoom
            ' These reads sit outside the Try, so ImageSansYeuxRouges must already hold an image.
            ' hh holds the width and ww the height.
            Dim hh As Object = ImageSansYeuxRouges.Width
            Dim ww As Object = ImageSansYeuxRouges.Height
            Try
                Dim OutImage As Bitmap = New Bitmap(pbNewImage.Image)
                Dim Mybitmap2 As Bitmap = New Bitmap(CType(OutImage, Image))
                Dim Imm As Graphics = Graphics.FromImage(Mybitmap2)

                ' Corners left uncovered by the rotated picture show as black.
                Imm.FillRectangle(Brushes.Black, 0, 0, Mybitmap2.Width, Mybitmap2.Height)
                ' Translate, rotate, translate back: the image turns about its centre, for example
                ' (400,300) for an 800x600 image.
                Imm.TranslateTransform(OutImage.Width / 2, OutImage.Height / 2)
                Imm.RotateTransform(rot)
                Imm.TranslateTransform(-OutImage.Width / 2, -OutImage.Height / 2)
                Imm.DrawImage(OutImage, 0, 0)

                pbNewImage.Image = CType(Mybitmap2, Image)
                ' Keeps the image as it was before this rotation.
                ImageSansYeuxRouges = DirectCast(OutImage.Clone, Bitmap)
                ' Keeps the rotated image without the grid; MouseLeave puts it back in the box.
                ImageImport = DirectCast(Mybitmap2.Clone, Bitmap)
                ' The grid is drawn only on the displayed copy: horizontal lines at each j, vertical
                ' lines at each i.
                Dim GrImage As Graphics = Graphics.FromImage(pbNewImage.Image)

                Dim PenCoul As Pen = New Pen(Color.Orange, 1)

                For j As Integer = 40 To ww Step RectX
                    GrImage.DrawLine(PenCoul, 0, j, hh, j)
                Next j
                For i As Integer = 40 To hh Step RectY
                    GrImage.DrawLine(PenCoul, i, 0, i, ww)
                Next i
                pbNewImage.Refresh() 'rafraîchir le picturebox 

            Catch ex As Exception
            End Try

        End If
    End Sub

    'bouton d'importation de photo
    Private Sub Btn_Importer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSelectImage.Click
        OpenFileDialog1.Filter = "JPG Files (*.jpeg;*.jpg)|*.jpg;*.jpeg|GIF Files (*.gif)|*.gif|PNG Files (*.png)|*.png|PSD Files (*.psd)|*.psd|BMP Files (*.bmp)|*.bmp|TIF Files (*.tif)|*.tif"   'types de fichiers à afficher
        OpenFileDialog1.FileName = "" 'rien dans le champ nom de fichier
        If CStr(OpenFileDialog1.InitialDirectory) <> CStr(Dossier_Import_Retoucher) Then OpenFileDialog1.InitialDirectory = Dossier_Import_Retoucher 'mettre le dossier initial au dernier dossier d'import
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then     'résultat ok de l'ouverture de fenêtre 
            ImageImportFichierSource = OpenFileDialog1.FileName 'on prend le fichier image sélectionné pour import
            lbFileName.Text = ImageImportFichierSource 'afficher le chemin d'accès de l'image originale dans une textbox
            ' Keeps everything before the last separator as the next start folder:
            ' "C:\Photos\a.jpg" gives "C:\Photos" ("/" under Mono: the dialog gives "/" paths).
            If lbFileName.Text.Length > 3 Then Dossier_Import_Retoucher = Mid(lbFileName.Text, 1, InStrRev(lbFileName.Text, IO.Path.DirectorySeparatorChar) - 1)

            Dim fs As New FileStream(ImageImportFichierSource, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)  'ouvrir le fichier image
            Dim sizeFile As Long

            pbImage.Image = System.Drawing.Image.FromStream(fs)
            ' The length is read while the stream is still open.
            sizeFile = fs.Length
            fs.Close()
            ' The horizontal resolution is rounded up to a whole DPI.
            DPI = System.Math.Ceiling(pbImage.Image.HorizontalResolution)
            Dim aa As New Bitmap(pbImage.Image)
            ' Paths containing "gif" leave the DPI box unchanged.
            If InStr(lbFileName.Text, "gif") = 0 Then
                ComboBox_DPI.Text = DPI & " DPI" 'assigner la résolution dans la textbox
            End If
            ' Example: 3000x2000 pixels at 300 DPI and 2,457,600 bytes show "254.0x169.3mm; 2400
            ' Ko".
            Label_DimScan.Text = aa.Width & "x" & aa.Height & " pixels " & DPI & " DPI " & (25.4 * aa.Width / DPI).ToString("0.0") & "x" & (25.4 * aa.Height / DPI).ToString("0.0") & "mm; " & Format((sizeFile / 1024), "0") & " Ko"
            aa.Dispose()
            ' Set last: Mono shows a placeholder while it loads the file again (it would be measured
            ' above); the load's end copies the image into pbNewImage (Collector.58).
            pbImage.ImageLocation = ImageImportFichierSource 'on prend le fichier image sélectionné pour import
        End If
    End Sub

    Private Sub Img_Impr_Image_Retouche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b90.Click
        If Not IsNothing(pbNewImage.Image) Then  'si le picturebox contient bien quelque chose
            Try
                If ImagePrise Then
                    ' Rotates by 270° clockwise, so width and height swap: a bitmap of its own is
                    ' turned (libgdiplus frees twice the image of a file turned in place once drawn).
                    pbNewImage.Image = New Bitmap(pbNewImage.Image)
                    pbNewImage.Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
                    pbNewImage.Refresh() 'rafraîchir le picturebox 
                    Dim ImageBitmap_fleches As New Bitmap(pbNewImage.Image)
                    tbRotation.Value = 0
                    ImageSansYeuxRouges = DirectCast(ImageBitmap_fleches.Clone, Bitmap)
                    ' The resolution is read back from the text box after removing " DPI" and
                    ' "Action : ". Non-numeric text throws and the Catch shows why, leaving the
                    ' label unchanged, although the rotation has already happened.
                    DPI = CInt(Trim(ComboBox_DPI.Text.Replace(" DPI", "").Replace("Action : ", "")))
                    ' Print size in mm is 25.4 × pixels / DPI. Example: 3000 pixels at 300 DPI
                    ' gives 254.0 mm.
                    Label_ImgRetouchée.Text = "Image modifiée : " & ImageSansYeuxRouges.Width & "x" & ImageSansYeuxRouges.Height & " pixels " & DPI & " DPI " & (25.4 * ImageSansYeuxRouges.Width / DPI).ToString("0.0") & "x" & (25.4 * ImageSansYeuxRouges.Height / DPI).ToString("0.0") & "mm"
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    Private Sub SpeedButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bRecadrer.Click
        RemoveBck(Color.Black, Brushes.Black)
    End Sub

    ''' <summary>
    ''' La loupe se referme quand la liste active change.
    ''' </summary>
    Private Sub PB_Image_FocusLeave(ByVal sender As Object, ByVal e As EventArgs)
        Panel_Zoom.Visible = False
    End Sub

    ''' <summary>
    ''' Réaffiche l'image retouchée après un réglage.
    ''' </summary>
    Private Sub ImageBouge()
        pbNewImage.Refresh()
    End Sub

End Class
