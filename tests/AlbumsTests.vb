Imports System.IO
Imports System.Reflection

''' <summary>
''' L'onglet des albums : la page virtuelle d'un pays ou d'un lot et ses options, le listing d'une
''' année, le diaporama et le plein écran, la taille du cadre, la police et le filigrane, la liste
''' des pages, des années et des classeurs, la photo et les textes des timbres de la page.
''' </summary>
Public Class AlbumsTests

    ''' <summary>
    ''' The album page the tab writes. Tests read it again after each action, and the constructor
    ''' deletes it first, so any text found in it comes from the current test.
    ''' </summary>
    Private Shared ReadOnly Page As String = Path.Combine(Donnees.Dossier, "Album.htm")
    Private Shared ReadOnly Listing As String = Path.Combine(Donnees.Dossier, "Site Web", "listing.txt")
    ''' <summary>
    ''' The three watermark names the program may hold in the Images folder. Each one is deleted
    ''' before a test, so the watermark test starts only with the files it copies itself.
    ''' </summary>
    Private Shared ReadOnly Filigranes As String() = {"Filigrane.gif", "Filigrane_vert.gif", "Filigrane_rouge.gif"}
    Private Shared ReadOnly Photo As String = Path.Combine(Donnees.Dossier, "Images", "France", "0001.jpg")

    ''' <summary>
    ''' xUnit creates a new instance for each Fact, so this setup runs before every test. It calls
    ''' Repartir, deletes the output and image files that earlier tests could have left, and inserts
    ''' the two base stamps.
    ''' </summary>
    Public Sub New()
        Donnees.Repartir()
        For Each f In {Page, Listing, Photo}.Concat(Filigranes.Select(Function(n) Path.Combine(Donnees.Dossier, "Images", n)))
            If File.Exists(f) Then File.Delete(f)
        Next
        ' Une connexion à Internet il y a trois jours : la base s'ouvre au démarrage.
        Donnees.EcrireRegistre(Global.Collector.Trad.StockCar(462), Today.AddDays(-3).ToString("yyyy-MM-dd"))
        ' Two France stamps, one on page 1 and one on page 2. Most tests rely on them: the album
        ' country list is {"France"}, the page list is {"1", "2"}, and 0001 is the stamp whose
        ' photo path is Photo.
        Donnees.Executer("INSERT INTO Timbres (Pays, Lot, Numero, Année, Page, Position, Taille, NombreTotal, NombreOblitere, Description) VALUES " &
                         "('France', NULL, '0001', 1960, '1', '20-30', '25-30', 1, 0, 'Marianne'), ('France', NULL, '0002', 1960, '2', '60-30', '25-30', 1, 1, 'Semeuse')")
    End Sub

    ''' <summary>Démarre le programme et ouvre l'onglet des albums, comme un clic sur l'onglet.</summary>
    Private Shared Function Demarrer() As Global.Collector.Collector
        ' A new form each time, so registry values written by a previous instance are read again
        ' at start. The first DoEvents lets the loading messages run before the tab change, and
        ' the second lets the change take effect.
        Dim f As New Global.Collector.Collector()
        f.Show()
        Application.DoEvents()
        f.Onglets.SelectedIndex = 3
        Application.DoEvents()
        Return f
    End Function

    <Fact>
    Public Sub UneFenetreElargieMontreLesDeuxColonnesDePlusDeLaListe()
        ' At 1300 px the search grid shows columns 4 and 18. Narrowed back to 1024, column 4 is
        ' hidden again, and no message is shown in either case.
        Using m As New Donnees.Messages(), f = Demarrer()
            f.Width = 1300
            Assert.True(f.DataGrid_Listes.Columns(4).Visible)
            Assert.True(f.DataGrid_Listes.Columns(18).Width > 0)
            f.Width = 1024
            Assert.False(f.DataGrid_Listes.Columns(4).Visible)
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub LaPageDUnPaysSAfficheEtSesOptionsLaRedessinent()
        Using m As New Donnees.Messages(), f = Demarrer()
            Assert.Equal({"France"}, f.ListBox_PaysAlbum.Items.Cast(Of Object).ToArray())
            Assert.Equal({"1", "2"}, f.ListBox_PagesAlbum.Items.Cast(Of Object).ToArray())
            ' Index 1 is page "2". Choosing it writes Page with the default options, so the page
            ' number and the title are still absent.
            f.ListBox_PagesAlbum.SelectedIndex = 1
            ' Le cadre de 180 x 260 mm ; ni numéro de page, ni titre.
            Dim Html = File.ReadAllText(Page)
            Assert.Contains("width: 180px; height: 1px;", Html)
            Assert.DoesNotContain(""">2</font></div>", Html)
            Assert.DoesNotContain("<b>FRANCE</b>", Html)
            ' Each checkbox rewrites the page on its own. The file is therefore read again after
            ' every change instead of reusing Html.
            f.cbPage.Checked = True
            Assert.Contains(""">2</font></div>", File.ReadAllText(Page))
            f.cbTitre.Checked = True
            Assert.Contains("<b>FRANCE</b>", File.ReadAllText(Page))
            f.cbGrille.Checked = True
            Assert.Contains("Images/Grille.gif", File.ReadAllText(Page))
            ' With the slider at 20, the same frame is expected at 360 px, twice the 180 px
            ' written at the starting value.
            f.TrackBar1.Value = 20
            Assert.Contains("width: 360px; height: 1px;", File.ReadAllText(Page))
            Assert.Empty(m.Textes)
        End Using
    End Sub

    ''' <summary>
    ''' The recursive query yields i = 1 to 100. printf turns them into A001 to A100, so page 1
    ''' holds 101 stamps once 0001 is counted.
    ''' </summary>
    <Fact>
    Public Sub UnePageMontreSesCentPremiersTimbres()
        ' 0001 puis A001 à A100 sur la page 1 : les cent premiers s'y écrivent, jusqu'à A099.
        Donnees.Executer("WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 100) " &
                         "INSERT INTO Timbres (Pays, Numero, Année, Page, Position, Taille, NombreTotal) SELECT 'France', printf('A%03d', i), 1960, '1', '20-30', '25-30', 1 FROM n")
        Using m As New Donnees.Messages(), f = Demarrer()
            f.ListBox_PagesAlbum.SelectedIndex = 0
            Dim Html = File.ReadAllText(Page)
            ' A099 is the 100th stamp of the page and A100 the 101st. The pair of asserts pins the
            ' limit exactly at one hundred.
            Assert.Contains("A099", Html)
            Assert.DoesNotContain("A100", Html)
        End Using
    End Sub

    ''' <summary>
    ''' A lot row with an image name and a first text. It is the only stamp on page 3, so the image
    ''' list and the counter have a single entry to work from.
    ''' </summary>
    <Fact>
    Public Sub LaPageDUnLotListeSesImagesEtSonNumeroSuivant()
        Donnees.Executer("INSERT INTO Timbres (Pays, Lot, Numero, Année, Page, Position, Taille, NombreTotal, Nom_Image, txt_1, Description) VALUES " &
                         "('Belgique', 'Europa', '0100', 1970, '3', '20-30', '25-30', 1, 'europa_01.jpg', 'Europa 01', 'Fleurs')")
        Using m As New Donnees.Messages(), f = Demarrer()
            ' The lot name is picked from the same list as the countries. Its page list then holds
            ' only page "3".
            f.ListBox_PaysAlbum.SelectedItem = "Europa"
            Assert.Equal({"3"}, f.ListBox_PagesAlbum.Items.Cast(Of Object).ToArray())
            f.cbPage.Checked = True
            f.ListBox_PagesAlbum.SelectedIndex = 0
            Assert.Equal({"Europa 01"}, f.List_Timbres.Items.Cast(Of Object).ToArray())
            ' With one image already on the page, the next number is 2, written on three digits as
            ' "N° 002".
            Assert.Equal("N° 002", f.LabelCompt.Text)
            Assert.Equal("europa_01.jpg - page n° 3 - 1 image", f.Lbl_Nom_Image.Text)
            Assert.True(f.ButtonEnregistrer__TextDescriMini.Enabled)
            Assert.Contains(""">3</font></div>", File.ReadAllText(Page))
            Assert.Empty(m.Textes)
        End Using
    End Sub

    ''' <summary>
    ''' The LotsTimbres row gives the album a year, 1970. Choosing that year before the page must
    ''' not empty the images the page then lists, and the save button must stay enabled.
    ''' </summary>
    <Fact>
    Public Sub LaPageChoisieGardeSesImagesQuandUneAnneeEstChoisie()
        Donnees.Executer("INSERT INTO LotsTimbres VALUES ('1970', 'Belgique', 'Europa', 'Année 1970')")
        Donnees.Executer("INSERT INTO Timbres (Pays, Lot, Numero, Année, Page, Position, Taille, NombreTotal, Nom_Image, txt_1) VALUES " &
                         "('Belgique', 'Europa', '0100', 1970, '3', '20-30', '25-30', 1, 'europa_01.jpg', 'Europa 01')")
        Using m As New Donnees.Messages(), f = Demarrer()
            f.ListBox_PaysAlbum.SelectedItem = "Europa"
            f.ListBox_AnnéesAlbum.SelectedIndex = 0
            f.ListBox_PagesAlbum.SelectedIndex = 0
            Assert.Equal({"Europa 01"}, f.List_Timbres.Items.Cast(Of Object).ToArray())
            Assert.True(f.ButtonEnregistrer__TextDescriMini.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub LeListingDUneAnneeSEcritDansLeSiteWeb()
        ' The only LotsTimbres row makes 1960 the single year offered. The three catalogue rows
        ' that follow test what the listing keeps and drops.
        Donnees.Executer("INSERT INTO LotsTimbres VALUES ('1960', 'France', 'Europa', 'Année 1960')")
        ' Le nombre d'oblitérés du 0001 manque : il compte pour aucun.
        Donnees.Executer("INSERT INTO CatalogueEmissionTimbres (NUMERO, ANNEE, PAYS_LANGUE_FR, VALEUR, NOMBRE, DESCRIPTION, COULEUR, CLE, COTE_NEUF, COTE_OBLITERE, NOMBRE_OBLITERE, PRIX, Q) VALUES ('0001', 1960, 'France', '1 - 2', 2, 'Marianne', 'rouge', 1, 2, 1, NULL, 1.5, 'O')")
        ' Une valeur sans séparateur : le timbre est compté dans le titre, sans vignette.
        Donnees.Executer("INSERT INTO CatalogueEmissionTimbres (NUMERO, ANNEE, PAYS_LANGUE_FR, VALEUR, NOMBRE, DESCRIPTION, COULEUR, CLE, COTE_NEUF, COTE_OBLITERE, NOMBRE_OBLITERE, PRIX, Q) VALUES ('0002', 1960, 'France', '5', 1, 'Semeuse', 'vert', 2, 1, 1, 0, 1, 'O')")
        ' Un timbre hors de la collection : le listing de la seule collection le laisse.
        Donnees.Executer("INSERT INTO CatalogueEmissionTimbres (NUMERO, ANNEE, PAYS_LANGUE_FR, VALEUR, NOMBRE, DESCRIPTION, COULEUR, CLE, COTE_NEUF, COTE_OBLITERE, NOMBRE_OBLITERE, PRIX, Q) VALUES ('0003', 1960, 'France', '3 - 4', 1, 'Cérès', 'bleu', 3, 1, 1, 0, 1, 'N')")
        Using m As New Donnees.Messages(), f = Demarrer()
            Assert.Equal({"1960"}, f.ListBox_AnnéesAlbum.Items.Cast(Of Object).ToArray())
            f.ListBox_AnnéesAlbum.SelectedIndex = 0
            ' Options set before the sub-tab switch. Selecting sub-tab 1 is the step that writes
            ' listing.txt, so the file is read only after it.
            f.cbEnCollection.Checked = True
            f.cbPhotos.Checked = True
            f.TabControl_Albums.SelectedIndex = 1
            Dim Html = File.ReadAllText(Listing)
            ' 0001 and 0002 make the two stamps of the title. 0003 is left out of the count as
            ' well as out of the entries.
            Assert.Contains("FRANCE - 1960 - 2 timbres", Html)
            Assert.Contains("Pays : France - Année : 1960 - N° 0001<br />Marianne<br />rouge", Html)
            ' La photo du timbre manque : celle d'un timbre sans image la remplace.
            Assert.Contains("<img src=""../Images/Pas_Image.jpg""", Html)
            ' 0002 is counted in the title but gets no entry, because its value has no separator.
            Assert.DoesNotContain("N° 0002", Html)
            Assert.DoesNotContain("N° 0003", Html)
            Assert.EndsWith("</table>", Html.TrimEnd())
            Assert.Empty(m.Textes)
            ' Sans le dossier du site, le listing ne s'écrit pas : l'erreur est montrée.
            Dim Site = Path.GetDirectoryName(Listing)
            ' Moving the Site Web folder away makes the next write of the listing fail. The
            ' Finally block moves it back even when an assert fails, so later tests still find it.
            Directory.Move(Site, Site & ".bak")
            Try
                ' Ticking the zoom option writes the listing again. With the folder gone, exactly
                ' one message is expected.
                f.cbZoom.Checked = True
                Assert.Equal(1, m.Textes.Count)
            Finally
                Directory.Move(Site & ".bak", Site)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub LeDiaporamaFeuilletteLesPagesEtLePleinEcranLeTermine()
        Using m As New Donnees.Messages(), f = Demarrer()
            f.cbPage.Checked = True
            ' A 50 ms interval makes the first tick come quickly. Once the slideshow runs, the
            ' interval is expected to be reset from the chosen duration.
            f.Timer_3s.Interval = 50
            f.TrackBar_Durée.Value = 1
            f.Bouton_Feuilleter.PerformClick()
            Assert.True(f.WebBrowser_Diaporama.Visible)
            Assert.False(f.TabControl_Albums.Visible)
            Assert.True(f.Bouton_Pleinecran.Visible)
            ' The wait is capped at ten seconds, so a slideshow that never turns the page fails
            ' the test instead of hanging it.
            Dim Fin = Now.AddSeconds(10)
            While f.ListBox_PagesAlbum.SelectedIndex <> 1 And Now < Fin
                Application.DoEvents()
            End While
            ' Une page toutes les demi-durées : 1 s donne 500 ms.
            Assert.Equal(500, f.Timer_3s.Interval)
            ' cbPage was ticked before starting, so the page turned to by the slideshow carries
            ' its number, 2.
            Assert.Contains(""">2</font></div>", File.ReadAllText(Page))
            ' The first click switches to full screen: tool-window border and GroupBox1 hidden.
            ' The second click restores the sizable border and also ends the slideshow, with the
            ' timer stopped and the tabs shown again.
            f.Bouton_Pleinecran.PerformClick()
            Assert.Equal(FormBorderStyle.FixedToolWindow, f.FormBorderStyle)
            Assert.False(f.GroupBox1.Visible)
            f.Bouton_Pleinecran.PerformClick()
            Assert.Equal(FormBorderStyle.Sizable, f.FormBorderStyle)
            Assert.False(f.Timer_3s.Enabled)
            Assert.False(f.WebBrowser_Diaporama.Visible)
            Assert.True(f.TabControl_Albums.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub LaTailleDuCadreEstGardeeDansLeRegistre()
        Using m As New Donnees.Messages()
            Using f = Demarrer()
                f.ListBox_PagesAlbum.SelectedIndex = 0
                ' Index 8 is expected to be the 200 x 289 mm frame. Both sizes are written to the
                ' registry and the page width follows at once.
                f.ComboBox_Cadre.SelectedIndex = 8
                Assert.Equal(200, CInt(Donnees.LireRegistre("Width_Cadre")))
                Assert.Equal(289, CInt(Donnees.LireRegistre("Height_Cadre")))
                Assert.Contains("width: 200px; height: 1px;", File.ReadAllText(Page))
                ' Sans cadre : le cadre extérieur disparaît.
                f.ComboBox_Cadre.SelectedIndex = 10
                Assert.False(f.cbCadreExt.Checked)
                Assert.DoesNotContain("height: 1px;", File.ReadAllText(Page))
            End Using
            ' A second form reads the registry at start. It must come back on index 8, with LCadre
            ' at 200.
            Using f = Demarrer()
                Assert.Equal(8, f.ComboBox_Cadre.SelectedIndex)
                Assert.Equal(200, f.LCadre)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LaPoliceChoisieEstGardeeEtEcriteDansLaPage()
        Using m As New Donnees.Messages()
            ' La fenêtre que le démarrage montre (My.Forms.Collector), celle dont la police change ;
            ' neuve : les tests précédents ont pu en créer une, sur leur base.
            Global.Collector.My.MyProject.Forms.Collector = Nothing
            ' Reading the default-instance property after setting it to Nothing makes a new form.
            Dim f = Global.Collector.My.MyProject.Forms.Collector
            Try
                f.Show()
                Application.DoEvents()
                f.Onglets.SelectedIndex = 3
                f.ComboBox_Polices.SelectedItem = "Georgia"
                ' OnDropDownClosed is protected, so it is called through reflection. It raises
                ' DropDownClosed as if the user had closed the list, which setting SelectedItem
                ' alone does not do.
                GetType(ComboBox).GetMethod("OnDropDownClosed", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.ComboBox_Polices, {EventArgs.Empty})
                Application.DoEvents()
                Assert.Equal("Georgia", Donnees.LireRegistre("Police"))
                ' After the font choice the form font is size 10. The wider form is then expected
                ' to show column 18 of the search grid at more than 100 px.
                Assert.Equal(10.0F, f.Font.Size)
                ' La police agrandit la fenêtre : la liste des recherches montre ses deux colonnes de plus.
                Assert.True(f.Width > 1240)
                Assert.True(f.DataGrid_Listes.Columns(18).Visible)
                Assert.True(f.DataGrid_Listes.Columns(18).Width > 100)
                f.cbPage.Checked = True
                f.ListBox_PagesAlbum.SelectedIndex = 0
                Assert.Contains("<font face=""Georgia""", File.ReadAllText(Page))
            Finally
                ' Cleared again in Finally, so no later test gets this form as its default
                ' instance.
                Global.Collector.My.MyProject.Forms.Collector = Nothing
            End Try
            ' Au redémarrage, la police relue du registre sert aux pages.
            Using g = Demarrer()
                ' The font read back from the registry is selected in the combo box, and the next
                ' page written with the page number uses it in its font tag.
                Assert.Equal("Georgia", g.ComboBox_Polices.SelectedItem)
                g.cbPage.Checked = True
                g.ListBox_PagesAlbum.SelectedIndex = 1
                Assert.Contains("<font face=""Georgia""", File.ReadAllText(Page))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LeFiligraneChoisiRemplaceLesAutresEtFondLaPage()
        ' The chosen file sits outside the Images folder, so choosing it has to bring a copy into
        ' Images.
        Dim Choisi = Path.Combine(Donnees.Dossier, "home", "Filigrane_vert.gif")
        Directory.CreateDirectory(Path.GetDirectoryName(Choisi))
        ' Grille.gif serves as valid GIF content for both watermark files.
        File.Copy(Path.Combine(Donnees.Dossier, "Images", "Grille.gif"), Choisi, True)
        ' A plain Filigrane.gif already exists, and the chosen watermark must replace it.
        File.Copy(Choisi, Path.Combine(Donnees.Dossier, "Images", "Filigrane.gif"))
        Using m As New Donnees.Messages(), f = Demarrer()
            f.ListBox_PagesAlbum.SelectedIndex = 0
            ' La grille ôtée, le filigrane la remplace.
            f.cbGrille.Checked = True
            f.cbGrille.Checked = False
            Assert.True(f.cbPhiligrane.Checked)
            Assert.Contains("Images/Filigrane.gif", File.ReadAllText(Page))
            ' The button is clicked inside the Using block, so the Dialogue set up on
            ' OpenFileDialog1 with Choisi is in place during the click.
            Using New Dialogue(f.OpenFileDialog1, Choisi)
                f.Bouton_Choix_Philigrane.PerformClick()
            End Using
            ' After the choice only the chosen name remains in Images, and the page refers to it.
            Assert.True(File.Exists(Path.Combine(Donnees.Dossier, "Images", "Filigrane_vert.gif")))
            Assert.False(File.Exists(Path.Combine(Donnees.Dossier, "Images", "Filigrane.gif")))
            Assert.Contains("Images/Filigrane_vert.gif", File.ReadAllText(Page))
        End Using
    End Sub

    <Fact>
    Public Sub LaPhotoAjouteeVaDansLeDossierDuTimbreChoisiEtSAffiche()
        ' Every stamp moves to binder France, page 1. Image names and texts are built from the
        ' number, so the list reads "France 0001", "France 0002".
        Donnees.Executer("UPDATE Timbres SET Classeur = 'France', Page = '1', Nom_Image = 'france_' || Numero || '.jpg', txt_1 = 'France ' || Numero, txt_3 = Numero")
        Dim Choisi = Path.Combine(Donnees.Dossier, "home", "photo.jpg")
        Directory.CreateDirectory(Path.GetDirectoryName(Choisi))
        File.Copy(Path.Combine(Donnees.Dossier, "Images", "Grille.gif"), Choisi, True)
        ' The path expected for the second stamp's photo, named after its number.
        Dim Seconde = Path.Combine(Donnees.Dossier, "Images", "France", "0002.jpg")
        Using m As New Donnees.Messages(), f = Demarrer()
            f.ListBox_PagesAlbum.SelectedIndex = 0
            Assert.Equal({"France 0001", "France 0002"}, f.List_Timbres.Items.Cast(Of Object).ToArray())
            ' La photo du second timbre de la page, qui s'affiche en grand sur l'onglet.
            f.List_Timbres.SelectedIndex = 1
            Using New Dialogue(f.OpenFileDialog1, Choisi)
                f.Bouton_Chemin_Image.PerformClick()
            End Using
            ' The photo must be stored under the selected stamp 0002, not under 0001, the first
            ' one of the page.
            Assert.True(File.Exists(Seconde))
            Assert.False(File.Exists(Photo))
            ' The displayed background is checked against the size of the chosen image.
            Using g As New Drawing.Bitmap(Choisi)
                Assert.Equal(g.Size, f.Half_Image.BackgroundImage.Size)
            End Using
            ' Deleted here because the constructor only removes 0001.jpg. Without this, 0002.jpg
            ' would stay for later tests.
            File.Delete(Seconde)
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub LeTexteDUneImageDeLaPageSEnregistre()
        Donnees.Executer("UPDATE Timbres SET Classeur = 'France', Nom_Image = 'france_01.jpg', txt_1 = 'France 01' WHERE Numero = '0001'")
        Using m As New Donnees.Messages(), f = Demarrer()
            f.ListBox_PagesAlbum.SelectedIndex = 0
            ' Fields 1 and 3 are filled and field 2 is left empty. The saved row is checked on
            ' txt_1 and txt_3: "France|1960".
            f.TextBox_TexteDescrMini_1.Text = "France"
            f.TextBox_TexteDescrMini_2.Text = ""
            f.TextBox_TexteDescrMini_3.Text = "1960"
            ' Enregistré, le code recharge les listes du catalogue et y resélectionne le pays ; la
            ' page reste choisie et le message dit que l'enregistrement est fait.
            f.ButtonEnregistrer__TextDescriMini.PerformClick()
            Assert.Equal("France|1960", Lire("SELECT txt_1 || '|' || txt_3 FROM Timbres WHERE Numero = '0001'"))
            Assert.Equal(Global.Collector.TextesAlbumPage.Enregistrement_Fait, f.Label_ListeTimbresInfoOrigine.Text)
            Assert.True(f.Label_ListeTimbresInfoOrigine.Visible)
            Assert.Equal("France", f.Liste_Pays.SelectedItem)
            Assert.Equal(0, f.ListBox_PagesAlbum.SelectedIndex)
            Assert.Equal(0, f.List_Timbres.SelectedIndex)
            ' Sans numéro, le texte s'enregistre aussi.
            f.TextBox_TexteDescrMini_1.Text = "Gaule"
            f.TextBox_TexteDescrMini_3.Text = ""
            f.ButtonEnregistrer__TextDescriMini.PerformClick()
            Assert.Equal("Gaule", Lire("SELECT txt_1 FROM Timbres WHERE Numero = '0001'"))
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub LeDernierPaysDeLAlbumRevientQuandLeCatalogueSeRecharge()
        ' A second album country, so the last choice, Italie, differs from the first entry of the
        ' list.
        Donnees.Executer("INSERT INTO Timbres (Pays, Numero, Année, Page, Position, Taille, NombreTotal, NombreOblitere) VALUES ('Italie', '0003', 1961, '1', '20-30', '25-30', 1, 0)")
        Using m As New Donnees.Messages(), f = Demarrer()
            f.ListBox_PaysAlbum.SelectedItem = "Italie"
            ' Un timbre d'un nouveau pays ajouté par la fiche : le catalogue se recharge sans choix.
            f.Onglets.SelectedIndex = 1
            f.ComboBox_Pays.Text = "Monaco"
            f.TextBox_Année.Text = "1975"
            f.TextBox_Numero_Timbre.Text = "1001"
            f.Bouton_Ajouter.PerformClick()
            ' L'onglet des albums relit ses pays et reprend son dernier choix.
            f.Onglets.SelectedIndex = 3
            Assert.True(f.ListBox_PaysAlbum.Items.Contains("Monaco"))
            Assert.Equal("Italie", f.ListBox_PaysAlbum.SelectedItem)
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub LaListeDesAnneesPrendLesClasseursPuisLesAnneesDuTypeChoisi()
        ' Two year rows for France give the year list {"1960", "1961"}.
        Donnees.Executer("INSERT INTO LotsTimbres VALUES ('1960', 'France', NULL, 'Année 1960'), ('1961', 'France', NULL, 'Année 1961')")
        ' 0001 goes in the Bleu binder and 0002 in Rouge, so the binder list has two names.
        Donnees.Executer("UPDATE Timbres SET Classeur = CASE Numero WHEN '0001' THEN 'Bleu' ELSE 'Rouge' END")
        Using m As New Donnees.Messages(), f = Demarrer()
            Assert.Equal({"1960", "1961"}, f.ListBox_AnnéesAlbum.Items.Cast(Of Object).ToArray())
            f.ListBox_AnnéesAlbum.SelectedIndex = 1
            ' Les classeurs des timbres du pays, le premier choisi ; puis de nouveau ses années.
            f.ComboBoxClasseurAlbums.SelectedIndex = 2
            Assert.Equal({"Bleu", "Rouge"}, f.ListBox_AnnéesAlbum.Items.Cast(Of Object).ToArray())
            Assert.Equal(0, f.ListBox_AnnéesAlbum.SelectedIndex)
            f.ComboBoxClasseurAlbums.SelectedIndex = 1
            Assert.Equal({"1960", "1961"}, f.ListBox_AnnéesAlbum.Items.Cast(Of Object).ToArray())
            Assert.Equal("1960", f.ListBox_AnnéesAlbum.SelectedItem)
            Assert.Empty(m.Textes)
        End Using
    End Sub

End Class
