' The partial Collector form loads a picture into pbNewImage, either once pbImage has finished
' loading a file or from a TWAIN scan. It shows the picture's size in pixels, dpi, millimetres and
' kilobytes, and keeps separate bitmap copies for later retouching. Releasing the mouse on
' Réglages_ImageRet applies a colour matrix chosen by ComboBoxRet's text, redraws the whole
' picture onto a black bitmap and calls ImageBouge. pbNewImage's size changes keep zoom so the
' picture fits its box. Bouton_Actualiser2 rebuilds a missing per-collection list file, reloads
' the grid through Chargement, sorts it by date and resets the sharing controls.
Imports System.IO
Imports System.Text
Imports System.Timers
Imports System.Drawing.Image
Imports System.Drawing.Graphics
Imports System.Drawing.Printing
Imports System.Drawing.Bitmap
Imports System.Drawing.Imaging.ImageAttributes
Imports System.Drawing.Imaging.Encoder
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.Data.Sql
Imports ICSharpCode
Imports Microsoft.Office.Interop
Imports System.Net.Mail
Imports System.Net.Mime
Imports System.Windows.Forms.TreeNode
Partial Public Class Collector
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the bitmap produced by the last colour adjustment; contrasT, luminosity and Satur each
    ''' reassign it and show it in pbNewImage.
    ''' </summary>
    Dim dssimag As Image
    ''' <summary>
    ''' Graphics opened on dssimag by each colour adjustment, replaced on the next adjustment.
    ''' </summary>
    Dim Prcsr As Graphics
    ''' <summary>
    ''' Stays 0 until the first scan stores the selected TWAIN source, so the source selection runs
    ''' only while it is still 0.
    ''' </summary>
    Dim Twain_Dev As Integer
    Dim MasterBitmap As Bitmap
    ''' <summary>
    ''' Horizontal resolution rounded up, used to turn pixels into millimetres as 25.4 × pixels /
    ''' PctW.
    ''' </summary>
    Dim PctW As Double
    ''' <summary>
    ''' A negative value makes the pbImage load handler jump to the first tab instead of loading the
    ''' picture.
    ''' </summary>
    Dim Vignette_Taille As Double
    ''' <summary>
    ''' When True and CBB_DsqPhil is unchecked, the grid reload puts the alternate text in
    ''' TextBox_InfoPartage.
    ''' </summary>
    Public PingPhila As Boolean
#Region "Evènements aux réduction/ agrandissement de la form ou à la sélection d'un onglet"
    ''' <summary>
    ''' Runs when pbImage has loaded the file its ImageLocation names (an import, Collector.49): the
    ''' image goes into pbNewImage for retouching, with its size line.
    ''' </summary>
    Private Sub pb_vignette_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbImage.LoadCompleted
        ' Any exception (missing file, unreadable image) is dropped silently, so the assignments
        ' made before it stay in place.
        Try
            ' Neither guard loads the picture: a negative Vignette_Taille sends the user to tab 0,
            ' and a disabled Panel1 sends them to tab 2.
            If Me.Vignette_Taille < 0 Then
                Me.Onglets.SelectedIndex = 0
                Exit Sub
            ElseIf Me.Panel1.Enabled = False Then
                Me.Onglets.SelectedIndex = 2
                Exit Sub
            End If

            Dim Im As String = Me.pbImage.ImageLocation
            If Im = Chaine_Lettrine("뀫") Then Exit Sub

            Me.lbFileName.Text = Im
            Dim taille_tamp As Long
            ' The file is opened read-only so the stream's Length gives the byte count used for
            ' the Ko part of the size line.
            Dim stream As New System.IO.FileStream(Im, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Me.pbNewImage.Image = Drawing.Image.FromStream(stream)
            taille_tamp = stream.Length()
            stream.Close()
            Me.pbNewImage.ImageLocation = Im
            ' Chemin_Photo: the path that the save (Collector.51) proposes and compares with.
            Me.Chemin_Photo = Im

            ' Ceiling turns a stored resolution such as 299.9994 into 300; with 2480 pixels wide
            ' that gives 25.4 × 2480 / 300 ≈ 209.97 mm.
            PctW = Math.Ceiling(Me.pbNewImage.Image.HorizontalResolution)
            ' An image is there to retouch (Collector.49): the quarter turn needs it, and the
            ' rotation and the mouse leaving the picture start again from the imported image.
            Me.ImagePrise = True
            ' Both copies are new bitmaps built from the loaded picture, so later adjustments
            ' drawn into pbNewImage leave them unchanged.
            Me.ImageSansYeuxRouges = New Bitmap(Me.pbNewImage.Image)
            Me.ImageImport = New Bitmap(Me.pbNewImage.Image)
            Dim img As New Bitmap(Me.pbNewImage.Image)
            ' The Ko figure is the byte count divided by 1024, with the current culture's group
            ' separator; for example, 3,072,000 bytes shows as 3,000 Ko.
            Me.Label_DimScan.Text = CStr(img.Width) & " X " & CStr(img.Height) & " pixels, " & CStr(PctW) & " dpi, " & (25.4 * (img.Width) / PctW).ToString(Chaine_Lettrine("꿶꿛")) & " X " & (25.4 * (img.Height) / PctW).ToString(Chaine_Lettrine("꿶꿛")) & " mm" & ", " & Format(taille_tamp / 1024, "#,### Ko") & Chaine_Lettrine("꿛뀑")

            ' Paths containing "Clip" leave Label_Résolution as it was; only the size line gets
            ' the new dpi.
            If Not InStr(Me.lbFileName.Text, "Clip") > 0 Then
                Me.Label_Résolution.Text = CStr(PctW) & " dpi"
            End If
            ' img serves only to read the width and height for the labels.
            img.Dispose()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' zoom is the smaller of the two box/image ratios, so the whole image fits both ways. For
    ''' example, an 800×400 image in a 400×300 box gives 0.75 vertically and 0.5 horizontally, so
    ''' 0.5 is kept.
    ''' </summary>
    Private Sub Pb_Etiq_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles pbNewImage.SizeChanged '-->pour calculer le zoom
        ' With no picture loaded, zoom keeps its previous value.
        If Not IsNothing(Me.pbNewImage.Image) Then

            ' The clone is read only for its height and width and is disposed once zoom is set.
            Dim o_Bmp As Bitmap = Me.pbNewImage.Image.Clone
            Dim o_Image_Height = o_Bmp.Height
            Dim o_Image_width = o_Bmp.Width

            Dim Hauteur_Panel = Me.pbNewImage.Height
            Dim largeur_Panel = Me.pbNewImage.Width
            Dim Facteur_Zoom_Vertical = Hauteur_Panel / o_Image_Height
            Dim Facteur_Zoom_Horizontal = largeur_Panel / o_Image_width
            Me.zoom = Facteur_Zoom_Vertical
            If Facteur_Zoom_Horizontal < Facteur_Zoom_Vertical Then Me.zoom = Facteur_Zoom_Horizontal
            o_Bmp.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Keeps the second panel about 500 pixels wide at least: with a 1200-pixel container, any
    ''' distance above 700 snaps back to 699.
    ''' </summary>
    Private Sub SplitContainer1_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        If Me.SplitContainer1.SplitterDistance > Me.SplitContainer1.Width - 500 Then
            Me.SplitContainer1.SplitterDistance = Me.SplitContainer1.Width - 501
        End If
    End Sub
#End Region
#Region "Appel direct du scanner Twain"
    Private Sub BtScan_Twain_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Bouton_Scanner.Click
        ' The source selection is stored, so later scans skip it until Twain_Dev is reset to 0.
        If Me.Twain_Dev = 0 Then
            Me.Twain_Dev = EZTwainLibrary.EZTwain.SelectTwainsource(0)
        End If
        Dim mm As Object
        mm = EZTwainLibrary.EZTwain.AcquireNative(EZTwainLibrary.EZTwain.PixelTypes.RGB)
        ' Unless the acquisition result equals that Chaine_Lettrine string, it is used as the path
        ' of the scanned file and loaded as an import would be.
        If mm <> Chaine_Lettrine("뀫") Then
            Me.lbFileName.Text = mm
            Dim taille_tamp As Long
            Dim Resol As Single
            Dim stream As New System.IO.FileStream(mm, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Me.pbNewImage.Image = Drawing.Image.FromStream(stream)
            taille_tamp = stream.Length
            Resol = Me.pbNewImage.Image.HorizontalResolution
            Me.pbNewImage.ImageLocation = mm
            stream.Close()
            PctW = Math.Ceiling(Resol)
            If Not InStr(Me.lbFileName.Text, "Clip") > 0 Then
                Me.Label_Résolution.Text = CStr(PctW) & " dpi"
            End If
            Dim img As New Bitmap(Me.pbNewImage.Image)
            ' Unlike the import handler, the size line always ends with a fixed " - 96 dpi"
            ' suffix, whatever PctW is.
            Me.Label_DimScan.Text = CStr(img.Width) & " X " & CStr(img.Height) & " pixels, " & CStr(PctW) & " dpi, " & (25.4 * (img.Width) / PctW).ToString(Chaine_Lettrine("꿶꿛")) & " X " & (25.4 * (img.Height) / PctW).ToString(Chaine_Lettrine("꿶꿛")) & " mm" & ", " & Format(taille_tamp / 1024, "#,### Ko") & " - 96 dpi"
            ' Chemin_Photo points to the fixed temp file, not to the path the scanner returned.
            Me.Chemin_Photo = Dossier_Appli & "\temp\ImagettesPhila.JPG"
            ' A scanned image is there to retouch, as an imported one: the quarter turn needs it.
            Me.ImagePrise = True
            Me.ImageSansYeuxRouges = New Bitmap(Me.pbNewImage.Image)
            Me.ImageImport = New Bitmap(Me.pbNewImage.Image)

        End If
        ' The form is brought back in front after the scan, whether or not a picture came back.
        Me.BringToFront()


    End Sub
#End Region
#Region "Evènements de la barre de la Barre d'outils principale"
    ''' <summary>
    ''' Each of the three combo texts is compared in turn, and a match applies that adjustment with
    ''' the slider's current value before the picture is redrawn.
    ''' </summary>
    Private Sub Btm_trait_MouseUp(ByVal sender As Object, ByVal e As EventArgs) Handles Réglages_ImageRet.MouseUp
        If Me.ComboBoxRet.Text = Chaine_Lettrine("뀀뀸") Then
            luminosity(Me.Réglages_ImageRet.Value)

        End If
        If Me.ComboBoxRet.Text = Chaine_Lettrine("뀀꿶") Then
            Satur(Me.Réglages_ImageRet.Value)
        End If
        If Me.ComboBoxRet.Text = Chaine_Lettrine("뀀뀃") Then
            contrasT(Me.Réglages_ImageRet.Value)
        End If


        If Not IsNothing(Me.pbNewImage.Image) Then
            Dim o_Bmp As New Bitmap(Me.pbNewImage.Image)
            ' With these fixed starting values, x1 and x2 become 0 and y1 and y2 the width and
            ' height, so the rectangle always covers the whole picture; for example, 640×480 gives
            ' RectangleF(0, 0, 640, 480).
            Dim x1, x2, y1, y2
            x1 = 1000
            y1 = 0
            x2 = 1000
            y2 = 0
            ' A failure in the cloning, the drawing or ImageBouge is dropped, and pbNewImage may
            ' already hold o_Bmp by then.
            Try
                Me.pbNewImage.Image = o_Bmp
                MasterBitmap = o_Bmp.Clone
                If x1 = 1000 Then x1 = 0
                If x2 = 1000 Then x2 = 0
                If y1 = 0 Then y1 = MasterBitmap.Width
                If y2 = 0 Then y2 = MasterBitmap.Height
                Dim oRect As New RectangleF(CSng(x1), CSng(x2), CSng(y1 - x1), CSng(y2 - x2))
                ' The clone is converted to 32 bpp RGB and drawn at 0,0 onto a bitmap of the same
                ' size that was first filled with black.
                Dim CroppedBitmap As Bitmap = MasterBitmap.Clone(oRect, Drawing.Imaging.PixelFormat.Format32bppRgb)
                Dim WCrd, HCrd As Integer
                WCrd = y1 - x1 : HCrd = y2 - x2
                Dim Bitmap_Recad As New Bitmap(WCrd, HCrd)
                Dim graphi As Graphics = Graphics.FromImage(Bitmap_Recad)
                graphi.FillRectangle(Brushes.Black, 0, 0, WCrd, HCrd)
                graphi.DrawImage(CroppedBitmap, 0, 0)
                Me.pbNewImage.Image = Bitmap_Recad
                Me.pbNewImage.Refresh()
                ' MasterBitmap keeps its own copy of the redrawn picture, apart from the one shown
                ' in pbNewImage.
                MasterBitmap = Bitmap_Recad.Clone()
                ImageBouge()

            Catch
            End Try

        End If


    End Sub

    ''' <summary>
    ''' Stretches each channel around 0.5: positive slider values are divided by 80 and negative
    ''' ones by 200. For example, 40 gives coef 1.5 and offset -0.25, so 0.8 becomes 0.95 while 0.5
    ''' stays 0.5; -100 gives coef 0.5 and offset 0.25, so 0.8 becomes 0.65.
    ''' </summary>
    Private Sub contrasT(ByVal valeur As Object)
        If Not IsNothing(Me.pbNewImage.Image) Then
            Dim img_Source As Object = Me.pbNewImage.Image
            Dim coef As Single = CSng(valeur)
            If coef > 0 Then
                coef = coef / 80 + 1
            Else
                coef = coef / 200 + 1
            End If
            Dim decal As Single = -0.5 * coef + 0.5
            Dim matrice As Single()() = New Single()() { _
                New Single() {coef, 0, 0, 0, 0}, _
                New Single() {0, coef, 0, 0, 0}, _
                New Single() {0, 0, coef, 0, 0}, _
                New Single() {0, 0, 0, 1, 0}, _
                New Single() {decal, decal, decal, 0, 1}}
            Dim colorMat As New ColorMatrix(matrice)
            Dim attributs As New ImageAttributes
            attributs.SetColorMatrix(colorMat, ColorMatrixFlag.Default, ColorAdjustType.Bitmap)
            ' The target image comes from a property read by name on the source. The call made by
            ' name then receives the source, a destination rectangle the size of dssimag, the same
            ' area in pixels, and the attributes carrying the matrix.
            Me.dssimag = CallByName(img_Source, Chaine_Lettrine("꿛끄"), CallType.Get)
            Me.Prcsr = Graphics.FromImage(Me.dssimag)
            CallByName(Me.Prcsr, Chaine_Lettrine("꿛뀼"), CallType.Method, img_Source, New Rectangle(0, 0, Me.dssimag.Width, Me.dssimag.Height), 0, 0, Me.dssimag.Width, Me.dssimag.Height, GraphicsUnit.Pixel, attributs)
            Me.pbNewImage.Image = Me.dssimag
        End If
    End Sub

    ''' <summary>
    ''' The same formula is used on both branches: coef = value / 33 + 1, with (1 - coef) / 2 placed
    ''' off the diagonal. Greys keep their value while colours move away from grey. For example, 33
    ''' gives coef 2 and offset -0.5, so (0.6, 0.4, 0.4) becomes (0.8, 0.3, 0.3).
    ''' </summary>
    Private Sub luminosity(ByVal valeur As Object)
        If Not IsNothing(Me.pbNewImage.Image) Then
            Dim img_Source As Object = Me.pbNewImage.Image
            Dim coef As Single = CSng(valeur)
            If coef > 0 Then
                coef = coef / 33 + 1
            Else
                coef = coef / 33 + 1
            End If
            Dim decal As Single = (1 - coef) / 2
            Dim matrice As Single()() = New Single()() { _
                New Single() {coef, decal, decal, 0, 0}, _
                New Single() {decal, coef, decal, 0, 0}, _
                New Single() {decal, decal, coef, 0, 0}, _
                New Single() {0, 0, 0, 1, 0}, _
                New Single() {0, 0, 0, 0, 1}}
            Dim colorMat As New ColorMatrix(matrice)
            Dim attributs As New ImageAttributes
            attributs.SetColorMatrix(colorMat, ColorMatrixFlag.Default, ColorAdjustType.Bitmap)
            Me.dssimag = CallByName(img_Source, Chaine_Lettrine("꿛끄"), CallType.Get)
            Me.Prcsr = Graphics.FromImage(Me.dssimag)
            CallByName(Me.Prcsr, Chaine_Lettrine("꿛뀼"), CallType.Method, img_Source, New Rectangle(0, 0, Me.dssimag.Width, Me.dssimag.Height), 0, 0, Me.dssimag.Width, Me.dssimag.Height, GraphicsUnit.Pixel, attributs)
            Me.pbNewImage.Image = Me.dssimag
        End If
    End Sub

    ''' <summary>
    ''' Adds value / 200 to red, green and blue through the matrix's last row; for example, 40 adds
    ''' 0.2, so 0.5 becomes 0.7 on every channel.
    ''' </summary>
    Private Sub Satur(ByVal valeur As Object)
        If Not IsNothing(Me.pbNewImage.Image) Then
            Dim img_Source As Object = Me.pbNewImage.Image
            Dim coef As Single = CSng(valeur / 200)
            Dim matrice As Single()() = New Single()() { _
                New Single() {1, 0, 0, 0, 0}, _
                New Single() {0, 1, 0, 0, 0}, _
                New Single() {0, 0, 1, 0, 0}, _
                New Single() {0, 0, 0, 1, 0}, _
                New Single() {coef, coef, coef, 0, 1}}
            Dim colorMat As New ColorMatrix(matrice)
            Dim attributs As New ImageAttributes
            attributs.SetColorMatrix(colorMat, ColorMatrixFlag.Default, ColorAdjustType.Bitmap)
            Me.dssimag = CallByName(img_Source, Chaine_Lettrine("꿛끄"), CallType.Get)
            Me.Prcsr = Graphics.FromImage(Me.dssimag)
            CallByName(Me.Prcsr, Chaine_Lettrine("꿛뀼"), CallType.Method, img_Source, New Rectangle(0, 0, Me.dssimag.Width, Me.dssimag.Height), 0, 0, Me.dssimag.Width, Me.dssimag.Height, GraphicsUnit.Pixel, attributs)
            Me.pbNewImage.Image = Me.dssimag
        End If
    End Sub

#End Region
#Region "Evènements de la Panel1"

    ''' <summary>
    ''' Leaving or clicking the grid sets the adjustment slider back to 0, so the next adjustment
    ''' starts from a neutral value.
    ''' </summary>
    Private Sub LstvImg_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles DataGridView_BddImages.Leave
        Me.Réglages_ImageRet.Value = 0
    End Sub

    Private Sub Lv_Img_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles DataGridView_BddImages.MouseDown
        Me.Réglages_ImageRet.Value = 0
    End Sub

    Private Sub Btn_Actu_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles Bouton_Actualiser2.Click

        ' A call made with a Nothing sender only fills an empty grid, while a real button click
        ' always reloads it.
        If IsNothing(sender) And Me.DataGridView_BddImages.Rows.Count <> 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Me.Btn_Annul_Depot.Enabled = False
        Me.TextBox_RechercherGrille.Text = Chaine_Lettrine("꿌뀢")
        Me.ProgressBar_Partage.Maximum = 100
        Me.DataGridView_BddImages.Rows.Clear()

        Me.DataGridView_BddImages.Refresh()
        Me.ComboBox_RechercheMotCle.SelectedIndex = 0
        Me.Lbl_Export.Text = Chaine_Lettrine("꿐꿛")
        Me.btn_Recup_Dsq.Enabled = False
        Me.Lv_Dossier.Refresh()
        ' The file name embeds the selected collection index, which is -1 when no collection is
        ' selected.
        Dim Fich_Name = Dossier_Appli & Chaine_Lettrine("꿢뀏") & CStr(Me.CheckedList_Collections.SelectedIndex) & Chaine_Lettrine("꿢뀶")
        ' The list file is per collection, because its name embeds the selected index. It is
        ' written only when it is missing: first TextBox_Nb_Pays entries of Liste_Pays, then TextBox_Nb_Lots entries
        ' of Liste_Lots_Thèmes, all upper-cased. Each Max value must be numeric and no larger than its
        ' combo's item count, or the loop throws.
        If Not IO.File.Exists(Fich_Name) Then ' si le fichier CaddieName.txt est effacé ou inexistant, on le reconstruit
            ' The file is known not to exist here, so append mode creates a new UTF-8 file.
            Dim sw As New StreamWriter(Fich_Name, True, System.Text.Encoding.UTF8)
            Dim XNew_Item As Object
            Dim i1 As Object = CInt(Me.TextBox_Nb_Pays.Text)
            Dim i2 As Object
            If i1 > 0 Then
                For Xi As Integer = 0 To i1 - 1
                    XNew_Item = Me.Liste_Pays.Items(Xi).ToString.ToUpper & Chaine_Lettrine("꿵꿌")
                    sw.WriteLine(XNew_Item)
                Next
            End If

            i2 = CInt(Me.TextBox_Nb_Lots.Text)
            If i2 > 0 Then
                For Xi2 As Integer = 0 To i2 - 1
                    XNew_Item = Me.Liste_Lots_Thèmes.Items(Xi2).ToString.ToUpper & Chaine_Lettrine("꿵꿌")
                    sw.WriteLine(XNew_Item)
                Next

            End If
            sw.Close()

        End If
        Chargement()
        ' If Chargement leaves Lbl_Export at this value, the controls are re-enabled and the
        ' handler stops before any sorting. This path also enables Pnl_New and Pnl_Mod, which the
        ' normal end does not touch.
        If Me.Lbl_Export.Text = Chaine_Lettrine("꿏뀜") Then
            Me.Lbl_Export.Text = Chaine_Lettrine("꿐꿛")
            Me.Cursor = Cursors.Default
            Me.ComboBox_RechercheMotCle.Enabled = True
            Me.Pnl_New.Enabled = True
            Me.Pnl_Mod.Enabled = True
            Me.btn_Recup_Dsq.Enabled = True
            Me.Btn_Annul_Depot.Enabled = False

            Exit Sub
        End If
        If Not Me.DataGridView_BddImages.Rows.Count = 0 Then
            Me.DataGridView_BddImages.Refresh()
            PROC_Trie_Par_date()
            ' Column 6 must hold date values in every row. If the first row is later than the
            ' last, PROC_Trie_Par_date runs a second time before the dates are loaded.
            Dim mincol = CDate(Me.DataGridView_BddImages.Item(6, 0).Value)
            Dim maxcol = CDate(Me.DataGridView_BddImages.Item(6, Me.DataGridView_BddImages.RowCount - 1).Value)
            If mincol > maxcol Then PROC_Trie_Par_date()
            Charge_dates()
        End If
        Me.DataGridView_BddImages.ClearSelection()

        ' The info text depends on both flags: the alternate text only when PingPhila is set and
        ' CBB_DsqPhil is unchecked.
        If Me.PingPhila And Not Me.CBB_DsqPhil.Checked Then
            Me.TextBox_InfoPartage.Text = Chaine_Lettrine("꿛뀆") 'si traitement phila et bdd phila

        Else : Me.TextBox_InfoPartage.Text = Chaine_Lettrine("뀫")
        End If
        ' Texte_Temp3 keeps a copy of the info text exactly as it was set by this reload.
        Me.Texte_Temp3 = Me.TextBox_InfoPartage.Text
        Me.Cursor = Cursors.Default
        Me.ComboBox_RechercheMotCle.Enabled = True
        Me.btn_Recup_Dsq.Enabled = True
        ' The handler always ends with Btn_Annul_Depot disabled and the search combo and recovery
        ' button enabled.
        Me.Btn_Annul_Depot.Enabled = False
    End Sub

    ''' <summary>
    ''' Called once the grid is sorted on its dates (column 6). No file of the program defines it
    ''' and no control holds a date range, so it has nothing to load.
    ''' </summary>
    Private Sub Charge_dates()
    End Sub
#End Region
End Class
