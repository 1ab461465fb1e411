Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Reflection

''' <summary>
''' L'onglet de retouche d'images (ouvrir, recadrer, encadrer, tourner, yeux rouges, réglages,
''' enregistrer), le scanner et les photos d'un timbre.
''' </summary>
Public Class ImagesTests
    Implements IDisposable

    ''' <summary>
    ''' Each test class gets its own subfolder of the data folder. Repartir only deletes the listed
    ''' files at the top level and leaves subfolders alone, so the constructor wipes this one
    ''' itself.
    ''' </summary>
    Private ReadOnly Dossier As String = Path.Combine(Donnees.Dossier, "ImagesTests")

    ''' <summary>
    ''' xUnit builds a new instance for every test, so this reset runs before each test. Repartir
    ''' must come first because it deletes the whole Collector registry key, which would erase the
    ''' value written next.
    ''' </summary>
    Public Sub New()
        Donnees.Repartir()
        Donnees.EcrireRegistre(Global.Collector.Trad.StockCar(462), Today.AddDays(-3).ToString("yyyy-MM-dd"))
        ' The recursive delete followed by a create gives every test an empty folder, even when an
        ' earlier run left images behind.
        If Directory.Exists(Dossier) Then Directory.Delete(Dossier, True)
        Directory.CreateDirectory(Dossier)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Pumps window messages that are still queued after the test's form was disposed, so they
        ' are handled before the next test starts.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Une image de test : un fond noir et, à Marge pixels des bords, un rectangle clair.
    ''' </summary>
    Private Function Image_Test(ByVal Nom As String, ByVal Largeur As Integer, ByVal Hauteur As Integer, ByVal Marge As Integer, Optional ByVal Format As ImageFormat = Nothing) As String
        ' The light rectangle starts at (Marge, Marge) and is Largeur − 2·Marge wide. For example,
        ' 200×150 with Marge 20 gives a 160×110 rectangle from (20,20) to (179,129). With Marge 0
        ' the whole image is light. PNG is used whenever Format is Nothing.
        Dim Chemin = Path.Combine(Dossier, Nom)
        Using b As New Bitmap(Largeur, Hauteur)
            b.SetResolution(300, 300)
            Using g = Graphics.FromImage(b)
                g.Clear(Color.Black)
                g.FillRectangle(New SolidBrush(Color.FromArgb(220, 180, 120)), Marge, Marge, Largeur - 2 * Marge, Hauteur - 2 * Marge)
            End Using
            b.Save(Chemin, If(Format, ImageFormat.Png))
        End Using
        Return Chemin
    End Function

    ''' <summary>Fait tourner la boucle des messages jusqu'à ce que la condition soit vraie.</summary>
    Private Shared Sub Attendre(ByVal Condition As Func(Of Boolean))
        ' Waiting gives up silently after ten seconds. A timeout does not fail here; the
        ' assertions that follow do.
        Dim Fin = Now.AddSeconds(10)
        Do Until Condition() OrElse Now > Fin
            Application.DoEvents()
            ' The short sleep keeps the loop from spinning the processor between message pumps.
            Threading.Thread.Sleep(20)
        Loop
        ' One last pump handles whatever the step that made the condition true has posted.
        Application.DoEvents()
    End Sub

    Private Shared Function Demarrer() As Global.Collector.Collector
        ' A fresh Collector instance, not the My.Forms default, so each test owns its window and
        ' disposes it through its Using block.
        Dim f As New Global.Collector.Collector()
        f.Show()
        Application.DoEvents()
        f.Onglets.SelectedTab = f.TabPageRetoucher
        ' Show and the first pump let the form's Load run before the retouch tab is selected.
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Ouvre l'image par le bouton de l'onglet, comme l'utilisateur.</summary>
    Private Shared Sub Ouvrir(ByVal f As Global.Collector.Collector, ByVal Chemin As String)
        ' The Dialogue has to exist before the click. The box is modal, so PerformClick only
        ' returns once the Dialogue's timer has typed the path and confirmed it.
        Using d As New Dialogue(f.OpenFileDialog1, Chemin)
            f.bSelectImage.PerformClick()
        End Using
        ' Loading can finish after the click returns. Waiting on both the retouched image and the
        ' source location avoids reading a previous image.
        Attendre(Function() f.pbNewImage.Image IsNot Nothing AndAlso f.pbImage.ImageLocation = Chemin)
    End Sub

    ''' <summary>Un clic de l'utilisateur sur l'image retouchée (enfoncer, cliquer, relâcher).</summary>
    Private Shared Sub Cliquer(ByVal f As Global.Collector.Collector, ByVal X As Integer, ByVal Y As Integer)
        ' X and Y are in pbNewImage's client coordinates. The handlers are Protected on Control,
        ' so reflection calls them in the order a real click raises them.
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, X, Y, 0)
        For Each Nom In {"OnMouseDown", "OnMouseClick", "OnMouseUp"}
            GetType(Control).GetMethod(Nom, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.pbNewImage, {e})
        Next
    End Sub

    Private Shared Function Image_Retouchee(ByVal f As Global.Collector.Collector) As Bitmap
        ' Cast to Bitmap so the tests can use GetPixel. This throws if the displayed image is not
        ' a Bitmap.
        Return CType(f.pbNewImage.Image, Bitmap)
    End Function

    <Fact>
    Public Sub OuvrirUneImageMontreSaTailleEnPixelsDpiMmEtKo()
        Dim Chemin = Image_Test("timbre.png", 600, 400, 20)
        Using m As New Donnees.Messages(), f = Demarrer()
            Ouvrir(f, Chemin)
            Assert.Equal(Chemin, f.lbFileName.Text)
            Assert.Equal(New Size(600, 400), f.pbNewImage.Image.Size)
            Assert.Equal("96 DPI", f.ComboBox_DPI.Text)
            Assert.Equal("96 dpi", f.Label_Résolution.Text)
            ' 600 px at 96 dpi is 600 × 25.4 / 96 = 158.75 mm. 400 px gives 105.83…, which the
            ' StartsWith prefix "105.8" still matches. ToString uses the current culture's decimal
            ' separator, as the label does.
            Assert.StartsWith("600 X 400 pixels, 96 dpi, " & (158.75).ToString() & " X " & (105.8).ToString(), f.Label_DimScan.Text)
            ' The file size is the byte length divided by 1024, written with the same "#,### Ko"
            ' pattern.
            Assert.EndsWith(Format(New FileInfo(Chemin).Length / 1024, "#,### Ko"), f.Label_DimScan.Text)
            ' No message box was shown while opening.
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub RecadrerOteLeBordSombreSelonLaTolerance()
        Using m As New Donnees.Messages(), f = Demarrer()
            Ouvrir(f, Image_Test("bord.png", 200, 150, 20))
            ' With tolerance 30 the black border is judged dark enough to cut. The 20 px margin on
            ' each side leaves 200 − 40 by 150 − 40, that is 160×110.
            f.tbTolerance.Text = "30"
            f.bRecadrer.PerformClick()
            Assert.Equal(New Size(160, 110), f.pbNewImage.Image.Size)
            ' The top-left pixel already has the rectangle's colour, so no black column or row was
            ' left.
            Assert.Equal(Color.FromArgb(220, 180, 120).ToArgb(), Image_Retouchee(f).GetPixel(0, 0).ToArgb())
            ' 160 × 25.4 / 96 = 42.33 and 110 × 25.4 / 96 = 29.17, shown with one decimal in the
            ' current culture.
            Assert.Equal("Image modifiée : 160x110 pixels 96 DPI " & (42.3).ToString("0.0") & "x" & (29.1).ToString("0.0") & "mm", f.Label_ImgRetouchée.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LeCadreNoirAjouteLaMargeChoisieAutour()
        Using m As New Donnees.Messages(), f = Demarrer()
            Ouvrir(f, Image_Test("clair.png", 200, 150, 0))
            ' A 15 px frame on each side grows 200×150 to 230×180. At mid-height, x=14 is the last
            ' black column and x=15 is the first column of the image.
            f.tbMarge.Text = "15"
            f.bNoicir.PerformClick()
            Assert.Equal(New Size(230, 180), f.pbNewImage.Image.Size)
            Assert.Equal(Color.Black.ToArgb(), Image_Retouchee(f).GetPixel(14, 90).ToArgb())
            Assert.Equal(Color.FromArgb(220, 180, 120).ToArgb(), Image_Retouchee(f).GetPixel(15, 90).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub LaBarreDeRotationTourneLImageEtLeQuartDeTourEchangeSesCotes()
        Using m As New Donnees.Messages(), f = Demarrer()
            Ouvrir(f, Image_Test("clair.png", 200, 150, 0))
            f.tbRotation.Value = 100
            ' Setting Value does not raise Scroll, which only user input fires, so OnScroll is
            ' invoked so the rotation handler runs.
            GetType(TrackBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.tbRotation, {EventArgs.Empty})
            ' 10 degrees about the centre: the corners come out black, the centre stays.
            Assert.Equal(New Size(200, 150), f.pbNewImage.Image.Size)
            Assert.Equal(Color.Black.ToArgb(), Image_Retouchee(f).GetPixel(2, 2).ToArgb())
            Assert.Equal(Color.FromArgb(220, 180, 120).ToArgb(), Image_Retouchee(f).GetPixel(100, 75).ToArgb())
            f.b90.PerformClick()
            ' The quarter turn swaps 200×150 to 150×200 and puts the rotation bar back to 0.
            Assert.Equal(New Size(150, 200), f.pbNewImage.Image.Size)
            Assert.Equal(0, f.tbRotation.Value)
            ' 150 × 25.4 / 96 = 39.69 becomes 39.7, and 200 × 25.4 / 96 = 52.92 becomes 52.9.
            Assert.Equal("Image modifiée : 150x200 pixels 96 DPI " & (39.7).ToString("0.0") & "x" & (52.9).ToString("0.0") & "mm", f.Label_ImgRetouchée.Text)
        End Using
    End Sub

    <Fact>
    Public Sub UnClicSurLImagePeintUnRondContreLesYeuxRouges()
        Using m As New Donnees.Messages(), f = Demarrer()
            Ouvrir(f, Image_Test("clair.png", 200, 150, 0))
            f.TrackBar_Pinceau.Value = 40
            ' Integer division gives the centre of the PictureBox in its own coordinates, with a
            ' brush size of 40.
            Cliquer(f, f.pbNewImage.Width \ 2, f.pbNewImage.Height \ 2)
            ' The round is painted just above the pointer, here at the middle of the image.
            Assert.Equal(Color.Black.ToArgb(), Image_Retouchee(f).GetPixel(100, 70).ToArgb())
            ' A pixel near the bottom-left corner keeps its colour, showing the painting stays
            ' local to the click.
            Assert.Equal(Color.FromArgb(220, 180, 120).ToArgb(), Image_Retouchee(f).GetPixel(10, 140).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub EnregistrerEcritUnJpegALaCompressionChoisie()
        Dim Cible = Path.Combine(Dossier, "retouche.jpg")
        Using m As New Donnees.Messages(), f = Demarrer()
            Dim Original = Path.Combine(Dossier, "degrade.png")
            Using b As New Bitmap(200, 150)
                ' Every pixel differs (red = x up to 199, green = y up to 149, blue = x·y mod
                ' 256), so the JPEG size really depends on the compression setting.
                For x = 0 To 199 : For y = 0 To 149 : b.SetPixel(x, y, Color.FromArgb(x, y, (x * y) Mod 256)) : Next : Next
                b.Save(Original, ImageFormat.Png)
            End Using
            Ouvrir(f, Original)
            f.tbCompression.Value = 90
            Using d As New Dialogue(f.SaveFileDialog1, Cible)
                f.bSave.PerformClick()
            End Using
            Assert.True(File.Exists(Cible))
            Dim Fort = New FileInfo(Cible).Length
            ' Deleting the first file ensures the file checked next is the one the second save
            ' wrote.
            File.Delete(Cible)
            f.tbCompression.Value = 10
            Using d As New Dialogue(f.SaveFileDialog1, Cible)
                f.bSave.PerformClick()
            End Using
            Using i = Image.FromFile(Cible)
                Assert.Equal(ImageFormat.Jpeg.Guid, i.RawFormat.Guid)
                Assert.Equal(New Size(200, 150), i.Size)
            End Using
            ' A setting of 10 must give a smaller file than 90. A higher tbCompression value
            ' therefore keeps more data.
            Assert.True(New FileInfo(Cible).Length < Fort)
            ' Saving under another name leaves the opened original in place.
            Assert.True(File.Exists(Original))
            Assert.Empty(m.Textes)
        End Using
    End Sub

    ' Enregistrer deux fois sur le fichier ouvert : l'image montrée entre les deux reste valable.
    <Fact>
    Public Sub EnregistrerDeuxFoisSurLeFichierOuvert()
        Using m As New Donnees.Messages(), f = Demarrer()
            Dim Chemin = Image_Test("meme.jpg", 200, 150, 20, ImageFormat.Jpeg)
            ' L'en-tête JFIF (octet 6) reçoit les 300 dpi que l'enregistrement reprend.
            Dim Octets = File.ReadAllBytes(Chemin)
            ' The header is patched and written back before Ouvrir, so the program reads the
            ' changed resolution.
            Array.Copy(New Byte() {1, 1, 44, 1, 44}, 0, Octets, 13, 5)
            File.WriteAllBytes(Chemin, Octets)
            Ouvrir(f, Chemin)
            ' The second pass saves over a file the program has itself just written, while that
            ' file is still displayed.
            For Each Fois In {1, 2}
                Using d As New Dialogue(f.SaveFileDialog1, Chemin)
                    f.bSave.PerformClick()
                End Using
                Assert.Equal(200, f.PictureBox_Timbre.Image.Width)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Le scanner donne une page : la ligne de taille est celle de la page reçue, et le quart de
    ''' tour puis l'enregistrement écrivent la page tournée.
    ''' </summary>
    <Fact>
    Public Sub LeScannerDonneUnePageQuOnTourneEtEnregistre()
        Dim Cible = Path.Combine(Dossier, "scan.jpg")
        Using m As New Donnees.Messages(), f = Demarrer()
            f.Bouton_Scanner.PerformClick()
            Dim Page = f.lbFileName.Text
            Using p = Image.FromFile(Page)
                ' The expected dpi is rounded up the same way for the label, and the millimetres
                ' are 25.4 × pixels / dpi.
                Dim Dpi = Math.Ceiling(p.HorizontalResolution)
                Assert.StartsWith(p.Width & " X " & p.Height & " pixels, " & Dpi & " dpi, " & (25.4 * p.Width / Dpi).ToString() & " X " & (25.4 * p.Height / Dpi).ToString() & " mm, ", f.Label_DimScan.Text)
                f.b90.PerformClick()
                Using d As New Dialogue(f.SaveFileDialog1, Cible)
                    f.bSave.PerformClick()
                End Using
                Using i = Image.FromFile(Cible)
                    ' After the quarter turn, the saved file has the page's width and height
                    ' swapped.
                    Assert.Equal(New Size(p.Height, p.Width), i.Size)
                End Using
            End Using
            ' Image.FromFile keeps the file locked until disposal, so the scanned page can only be
            ' deleted after its Using block ends.
            File.Delete(Page)
        End Using
    End Sub

    ''' <summary>
    ''' La photo recto du timbre choisi : Images\<pays>\<numéro>.jpg du timbre de la page d'album
    ''' (Collector.22), là où l'ajout d'une photo la copie.
    ''' </summary>
    Private Function Photo_Recto() As String
        ' A single stamp on album page '1'. The photo path is built from its Pays and Numero,
        ' giving Images\France\0001.jpg.
        Donnees.Executer("INSERT INTO Timbres (Pays, Numero, Année, Classeur, Page, Nom_Image, txt_1, txt_3) VALUES ('France', '0001', 1960, 'France', '1', 'france_01.jpg', 'France 01', '0001')")
        Dim Photo = Path.Combine(Donnees.Dossier, "Images", "France", "0001.jpg")
        Directory.CreateDirectory(Path.GetDirectoryName(Photo))
        ' The image is 60×40 and fully light. Overwrite is allowed because an earlier test may
        ' have left the same photo behind.
        File.Copy(Image_Test("recto.jpg", 60, 40, 0, ImageFormat.Jpeg), Photo, True)
        Return Photo
    End Function

    <Fact>
    Public Sub EffacerLImageRectoOteLaPhotoDuTimbre()
        Dim Photo = Photo_Recto()
        Using m As New Donnees.Messages(), f = Demarrer()
            ' Selecting the albums tab and its first page makes the inserted stamp the chosen one
            ' before going to the catalogue.
            f.Onglets.SelectedIndex = 3
            f.ListBox_PagesAlbum.SelectedIndex = 0
            f.Onglets.SelectedTab = f.TabPageCatalogue
            f.Btn_NEW_Collec.PerformClick()
            Assert.False(File.Exists(Photo))
            ' The label is the photo path followed by " Pos 1".
            Assert.Equal(Donnees.Dossier & "\Images\France\0001.jpg Pos 1", f.Label_ListeTimbresInfoOrigine.Text)
            Assert.Empty(m.Textes)
        End Using
    End Sub

    ''' <summary>
    ''' Le bouton du recto (Collector.48) montre la photo recto du timbre de la page d'album.
    ''' </summary>
    <Fact>
    Public Sub LeBoutonRectoMontreLaPhotoDuTimbreDeLaPage()
        Dim Photo = Photo_Recto()
        Using m As New Donnees.Messages(), f = Demarrer()
            f.Onglets.SelectedIndex = 3
            f.ListBox_PagesAlbum.SelectedIndex = 0
            f.Onglets.SelectedTab = f.TabPageImport
            ' The recto button loads the stamp's photo into the retouch view, so the displayed
            ' size is the 60×40 of the copied test image.
            f.Bouton_Image1.PerformClick()
            Assert.Equal(Donnees.Dossier & "\Images\France\0001.jpg", f.lbFileName.Text)
            Assert.Equal(New Size(60, 40), f.pbNewImage.Image.Size)
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub SansTimbreChoisiEffacerLImageNOteRien()
        Dim Photo = Photo_Recto()
        Using m As New Donnees.Messages(), f = Demarrer()
            f.Onglets.SelectedTab = f.TabPageCatalogue
            ' No album page was chosen, so there is no stamp and therefore no photo to delete.
            f.Btn_NEW_Collec.PerformClick()
            Assert.True(File.Exists(Photo))
            ' With no stamp the path part is empty, and only " Pos 1" remains.
            Assert.Equal(" Pos 1", f.Label_ListeTimbresInfoOrigine.Text)
        End Using
        ' The photo survived, so it is removed here; Repartir never touches the Images folder.
        File.Delete(Photo)
    End Sub

    <Fact>
    Public Sub LeQuartDeTourEnPremiereRetoucheTourneUnJpegOuvert()
        Using m As New Donnees.Messages(), f = Demarrer()
            Ouvrir(f, Image_Test("clair.jpg", 200, 150, 0, ImageFormat.Jpeg))
            f.b90.PerformClick()
            ' A JPEG opened and turned with no edit before it still has its sides swapped.
            Assert.Equal(New Size(150, 200), f.pbNewImage.Image.Size)
            Assert.StartsWith("Image modifiée : 150x200 pixels ", f.Label_ImgRetouchée.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Un enregistrement sous un autre nom laisse l'image retouchée en place : le suivant l'écrit
    ''' encore.
    ''' </summary>
    <Fact>
    Public Sub UnEnregistrementGardeLesRetouchesPourLeSuivant()
        Using m As New Donnees.Messages(), f = Demarrer()
            Ouvrir(f, Image_Test("bord.png", 200, 150, 20))
            f.tbTolerance.Text = "30"
            f.bRecadrer.PerformClick()
            For Each Nom In {"premier.jpg", "second.jpg"}
                Using d As New Dialogue(f.SaveFileDialog1, Path.Combine(Dossier, Nom))
                    f.bSave.PerformClick()
                End Using
                ' Le temps qu'un chargement de l'original, s'il était relancé, revienne.
                Dim Fin = Now.AddSeconds(1)
                ' The condition only depends on the clock, so this simply pumps messages for one
                ' second. A late reload would overwrite the crop before the file is checked.
                Attendre(Function() Now > Fin)
                Using i = Image.FromFile(Path.Combine(Dossier, Nom))
                    ' Both files have the cropped 160×110 size, so the first save did not throw
                    ' the crop away.
                    Assert.Equal(New Size(160, 110), i.Size)
                End Using
            Next
        End Using
    End Sub

    ''' <summary>
    ''' La photo du timbre de la page d'album se montre dans la fiche quand le pointeur entre dans la
    ''' loupe ; un double clic l'agrandit à la taille des onglets de la fiche, le suivant la rend.
    ''' </summary>
    <Fact>
    Public Sub LaPhotoDuTimbreSeMontreDansLaFicheEtSAgranditAuDoubleClic()
        Dim Photo = Photo_Recto()
        Using m As New Donnees.Messages(), f = Demarrer()
            f.Onglets.SelectedTab = f.TabPageCatalogue
            ' Un clic sur la photo encore vide.
            GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PictureBox_Timbre, {EventArgs.Empty})
            f.Onglets.SelectedIndex = 3
            f.ListBox_PagesAlbum.SelectedIndex = 0
            f.Onglets.SelectedTab = f.TabPageCatalogue
            ' Entering the loupe is what loads the photo, and that load may finish later, hence
            ' the wait.
            GetType(Control).GetMethod("OnMouseEnter", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PictureBox_Zoom, {EventArgs.Empty})
            Attendre(Function() f.PictureBox_Timbre.Image IsNot Nothing)
            Assert.Equal(Donnees.Dossier & "\Images\France\0001.jpg", f.PictureBox_Timbre.ImageLocation)
            Assert.Equal(New Size(60, 40), f.PictureBox_Timbre.Image.Size)
            GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PictureBox_Timbre, {EventArgs.Empty})
            ' Quatorze pas arrondis chacun : quelques pixels de moins que les onglets moins 25.
            Assert.InRange(f.PictureBox_Timbre.Width, f.TabControl_Fiche.Width - 30, f.TabControl_Fiche.Width - 25)
            Assert.InRange(f.PictureBox_Timbre.Height, f.TabControl_Fiche.Height - 30, f.TabControl_Fiche.Height - 25)
            GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PictureBox_Timbre, {EventArgs.Empty})
            ' The second double click brings the photo back to its 325×325 size.
            Assert.Equal(New Size(325, 325), f.PictureBox_Timbre.Size)
            Assert.Empty(m.Textes)
        End Using
    End Sub

    ''' <summary>Le clic droit sur la photo du timbre offre de coller une image (Collector.63).</summary>
    <Fact>
    Public Sub LeMenuDeLaPhotoDuTimbreOffreDeColler()
        Using m As New Donnees.Messages(), f = Demarrer()
            f.Onglets.SelectedTab = f.TabPageCatalogue
            Dim Menu = f.PictureBox_Timbre.ContextMenuStrip
            Menu.Show(f.PictureBox_Timbre, New Point(10, 10))
            ' The pump lets the menu's opening handlers hide or disable items before they are
            ' read.
            Application.DoEvents()
            ' Only items that are both Available and Enabled count, so "Coller" must be the only
            ' one the user can use.
            Assert.Equal({"Coller"}, Menu.Items.Cast(Of ToolStripItem).Where(Function(i) i.Available And i.Enabled).Select(Function(i) i.Text).ToArray())
            Menu.Close()
        End Using
    End Sub

End Class
