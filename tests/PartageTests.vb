Imports System.Drawing
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip

''' <summary>
''' Le partage et les mises à jour par FTP, avec le serveur local (tests/run.sh) qui tient lieu de
''' celui de l'éditeur : sa racine est une copie de stubs/serveur_ftp, le dossier du programme y est
''' Collector/.
''' </summary>
Public Class PartageTests

    ''' <summary>
    ''' Root of the program's folder on the local FTP server, under the data folder. Tests read
    ''' uploaded .xlm archives from here and place server files here, so the constructor clears
    ''' every *.xlm in it before each test.
    ''' </summary>
    Private ReadOnly Serveur As String = Path.Combine(Donnees.Dossier, "ftp", "Collector")

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this reset runs before every test. The data is
    ''' restored, and the registry value is set to the date three days before today in yyyy-MM-dd
    ''' form.
    ''' </summary>
    Public Sub New()
        Donnees.Repartir()
        Donnees.EcrireRegistre(Global.Collector.Trad.StockCar(462), Today.AddDays(-3).ToString("yyyy-MM-dd"))
        ' Le dossier Images livré reste : seul celui du pays des essais repart de rien.
        For Each d In {"Telechargements", Path.Combine("Images", "France"), "Envoi", "Reception"}
            ' Directory.Delete throws on a missing folder, hence the Exists check. The recursive
            ' delete also removes files left by an earlier test.
            If Directory.Exists(Path.Combine(Donnees.Dossier, d)) Then Directory.Delete(Path.Combine(Donnees.Dossier, d), True)
        Next
        ' Both file lists are joined so one loop removes the local journals and earlier uploads.
        ' Directory.GetFiles returns files only, so a folder named *.xlm on the server survives
        ' this cleanup.
        For Each f In Directory.GetFiles(Donnees.Dossier, "Journal*.txt").Concat(Directory.GetFiles(Serveur, "*.xlm"))
            File.Delete(f)
        Next
    End Sub

    ''' <summary>
    ''' La fenêtre démarrée et l'onglet du partage ouvert. Le site web de l'éditeur ne répondant pas,
    ''' le démarrage coche le mode hors connexion : l'utilisateur le décoche.
    ''' </summary>
    Private Shared Function Demarrer() As Global.Collector.Collector
        ' A fresh main window for each test. The caller disposes it through its Using block.
        Dim f As New Global.Collector.Collector()
        f.Show()
        ' Lets the startup handlers run before the tab change. Those handlers check the offline
        ' box, so unchecking it earlier would be undone by startup.
        Application.DoEvents()
        ' Index 7 is the sharing tab, per the summary above. The update grid and the send and
        ' receive buttons used below belong to it.
        f.Onglets.SelectedIndex = 7
        f.CheckBox_Hors_Connexion.Checked = False
        ' Processes the events raised by unchecking the box before any button is clicked.
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Le contenu de chaque entrée d'une archive zip, par nom.</summary>
    Private Shared Function Entrees(ByVal Archive As String) As Dictionary(Of String, Byte())
        ' Maps each entry name to its full content, read into memory.
        Dim Resultat As New Dictionary(Of String, Byte())
        Using z As New ZipFile(Archive)
            For Each e As ZipEntry In z
                Using s = z.GetInputStream(e), m As New MemoryStream()
                    s.CopyTo(m)
                    ' Backslashes become forward slashes, so a lookup such as
                    ' "france/france_1950/12.jpg" works whatever separator the archive used. If
                    ' two entries share a name, the later one wins.
                    Resultat(e.Name.Replace("\", "/")) = m.ToArray()
                End Using
            Next
        End Using
        Return Resultat
    End Function

    ''' <summary>La ligne de la grille des mises à jour qui porte ce fichier (colonne 7), choisie.</summary>
    Private Shared Sub ChoisirLaMiseAJour(ByVal f As Global.Collector.Collector, ByVal Fichier As String)
        ' Column 7 holds the file name. First throws if no row has it, which fails the test at
        ' this point.
        Dim Ligne = f.DataGridView_BddImages.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(7).Value) = Fichier)
        ' Making column 0 of the row the current cell makes it CurrentRow. The install button acts
        ' on that row, as the install test shows by reading CurrentRow afterwards.
        f.DataGridView_BddImages.CurrentCell = Ligne.Cells(0)
    End Sub

    <Fact>
    Public Sub EnvoyerLaCollectionDeposeSaListeZippeeSurLeServeur()
        ' NombreTotal 2 with NombreOblitere 1 should appear in the list as 2 − 1 = 1 neuf and 1
        ' oblitéré, as the assertions below check.
        Donnees.Executer("INSERT INTO Timbres (Pays, Année, Numero, NombreTotal, NombreOblitere, Prix) VALUES ('France', 1950, '12', 2, 1, 3.5)")
        Using m As New Donnees.Messages(), f = Demarrer()
            f.TextBox_Compte_Utilisateur.Text = "essai"
            f.btnEnvoiFTP.PerformClick()
            ' Exactly two messages are expected: the confirmation with the list size and account
            ' code, then the success notice.
            Assert.Equal({"Envoyer la liste de la collection (1 Ko) sous le code essai ?", "Le fichier a bien été envoyé sur le serveur FTP : ."}, m.Textes)
            ' The send button must be usable again once the upload ends.
            Assert.True(f.btnEnvoiFTP.Enabled)
        End Using
        ' The .xlm archive holds one entry named after the code plus .csv, and its content is the
        ' XML list.
        Dim Liste = System.Text.Encoding.UTF8.GetString(Entrees(Path.Combine(Serveur, "essai.xlm"))("essai.csv"))
        Assert.Contains("<Id>france_1950_12</Id>", Liste)
        Assert.Contains("<NeufCollection>1</NeufCollection>", Liste)
        Assert.Contains("<OblitereCollection>1</OblitereCollection>", Liste)
        ' Neither the .csv nor the .xlm is left in the data folder after the upload.
        Assert.False(File.Exists(Path.Combine(Donnees.Dossier, "essai.csv")))
        Assert.False(File.Exists(Path.Combine(Donnees.Dossier, "essai.xlm")))
    End Sub

    <Fact>
    Public Sub UnEnvoiQueLeServeurRefuseEstDitEnEchec()
        Donnees.Executer("INSERT INTO Timbres (Pays, Année, Numero, NombreTotal) VALUES ('France', 1950, '12', 1)")
        ' Un dossier du nom de la liste sur le serveur : le dépôt y est refusé.
        Directory.CreateDirectory(Path.Combine(Serveur, "essai.xlm"))
        Try
            Using m As New Donnees.Messages(), f = Demarrer()
                f.TextBox_Compte_Utilisateur.Text = "essai"
                f.btnEnvoiFTP.PerformClick()
                ' Only the last message is compared, to the failure text String640. Earlier
                ' prompts such as the confirmation are ignored.
                Assert.Equal(Global.Collector.My.Resources.Resource1.String640, m.Textes.Last())
            End Using
        Finally
            ' Runs even if an assertion fails. The constructor deletes only files, so a leftover
            ' folder would make later uploads under the code essai fail.
            Directory.Delete(Path.Combine(Serveur, "essai.xlm"))
        End Try
    End Sub

    <Fact>
    Public Sub EnvoyerUnPaysJointSesPhotosReduites()
        Donnees.Executer("INSERT INTO Timbres (Pays, Année, Numero, NombreTotal) VALUES ('France', 1950, '12', 1)")
        Directory.CreateDirectory(Path.Combine(Donnees.Dossier, "Images", "France"))
        ' The fixed seed makes the random pixels, and so the saved JPEG, the same on every run.
        Dim Hasard As New Random(1)
        Using b As New Bitmap(480, 320)
            For x = 0 To 479 : For y = 0 To 319 : b.SetPixel(x, y, Color.FromArgb(Hasard.Next(256), Hasard.Next(256), Hasard.Next(256))) : Next : Next
            ' A 480 × 320 photo named after the stamp number. After sending, the archive copy must
            ' be 240 × 160: both sides are halved and the 3:2 ratio is kept.
            b.Save(Path.Combine(Donnees.Dossier, "Images", "France", "12.jpg"), Imaging.ImageFormat.Jpeg)
        End Using
        Using m As New Donnees.Messages(), f = Demarrer()
            f.TextBox_Compte_Utilisateur.Text = "essai"
            ' The first send happens before a country is chosen. The messages are then cleared so
            ' that index 0 below belongs to the second send, the one made with France chosen.
            f.btnEnvoiFTP.PerformClick()
            f.ComboBox_Area.SelectedItem = "France"
            m.Textes.Clear()
            f.btnEnvoiFTP.PerformClick()
            ' The size in the confirmation depends on the photo, so only the first 35 characters
            ' are compared, up to the opening parenthesis.
            Assert.Equal("Envoyer la liste de la collection (", m.Textes(0).Substring(0, 35))
        End Using
        Dim Archive = Entrees(Path.Combine(Serveur, "essai.xlm"))
        Assert.Contains("<Photo>12.jpg</Photo>", System.Text.Encoding.UTF8.GetString(Archive("essai.csv")))
        ' Photos sit in the archive under a lower-case country / country_year / number path.
        Using Photo = Image.FromStream(New MemoryStream(Archive("france/france_1950/12.jpg")))
            Assert.Equal(New Size(240, 160), Photo.Size)
        End Using
        ' The staging folder used to build the archive is removed afterwards.
        Assert.False(Directory.Exists(Path.Combine(Donnees.Dossier, "Envoi", "france")))
    End Sub

    <Fact>
    Public Sub VerifierLesMisesAJourCompareLeJournalAuxListesDuServeur()
        Using m As New Donnees.Messages(), f = Demarrer()
            ' The journal name carries the selected collection index, e.g. index 0 gives
            ' Journal0.txt. Each line is NAME;version.
            File.WriteAllLines(Path.Combine(Donnees.Dossier, "Journal" & f.CheckedList_Collections.SelectedIndex & ".txt"), {"FRANCE;1", "EUROPA;3"})
            f.Bouton_Actualiser2.PerformClick()
            ' A successful check shows no message at all.
            Assert.Empty(m.Textes)
            Dim Etat = f.DataGridView_BddImages.Rows.Cast(Of DataGridViewRow).ToDictionary(Function(r) CStr(r.Cells(0).Value), Function(r) CStr(r.Cells(10).Value))
            ' France at journal version 1 is older than the server lot: installing it writes
            ' FRANCE;2. Belgique has no journal line, so it is not installed. Europa at 3 matches
            ' the server.
            Assert.Equal("À mettre à jour", Etat("Pays/France.lot"))
            Assert.Equal("Non installé", Etat("Pays/Belgique.lot"))
            Assert.Equal("À jour", Etat("Lots/Europa.lot"))
            ' Six update rows in all, the same six that the sorting test lists.
            Assert.Equal(6, Etat.Count)
            Assert.Equal("1 mise à jour à installer", f.뀩뀘.Text)
            ' The second line of the progress list counts the two country lots.
            Assert.Equal("Pays (2)", f.Liste_Avancement.Items(1))
        End Using
    End Sub

    ''' <summary>
    ''' Un clic sur l'en-tête des dates range les mises à jour de la plus récente à la plus ancienne ;
    ''' une ligne sans date reste dans la grille, après elles.
    ''' </summary>
    <Fact>
    Public Sub LeClicSurLaDateRangeLesMisesAJourEtGardeCellesSansDate()
        Dim Liste = Path.Combine(Serveur, "documents.txt")
        Dim Avant = File.ReadAllText(Liste)
        Try
            ' Removing that date text from the server's document list leaves one row without a
            ' date, to check that sorting keeps it.
            File.WriteAllText(Liste, Avant.Replace("2024-05-03 11:00", ""))
            Using m As New Donnees.Messages(), f = Demarrer()
                f.Bouton_Actualiser2.PerformClick()
                ' The column shown at display position 4 is found by DisplayIndex, because its
                ' Index can differ.
                Dim Colonne = f.DataGridView_BddImages.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.DisplayIndex = 4).Index
                ' Row index −1 designates the column header. A left single click at (0, 0) mimics
                ' the user.
                Dim Clic As New DataGridViewCellMouseEventArgs(Colonne, -1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                ' OnColumnHeaderMouseClick is protected, so it is invoked by reflection to raise
                ' the same handlers a real header click would.
                GetType(DataGridView).GetMethod("OnColumnHeaderMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.DataGridView_BddImages, {Clic})
                ' Dated rows should come newest first, and the row without a date last, without
                ' being dropped.
                Assert.Equal({"Lots/Europa.lot", "Images/France.zip", "Pays/Belgique.lot", "Pays/France.lot", "Base/Timbres.bdd", "Documents/Notice.htm"},
                             f.DataGridView_BddImages.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray())
            End Using
        Finally
            ' The server folder outlives the test and the constructor does not restore it, so the
            ' original list is written back even on failure.
            File.WriteAllText(Liste, Avant)
        End Try
    End Sub

    <Fact>
    Public Sub InstallerLesMisesAJourDuServeur()
        Using m As New Donnees.Messages(), f = Demarrer()
            Dim Journal = Path.Combine(Donnees.Dossier, "Journal" & f.CheckedList_Collections.SelectedIndex & ".txt")
            File.WriteAllLines(Journal, {"FRANCE;1", "EUROPA;3"})
            f.Bouton_Actualiser2.PerformClick()
            ' Le lot d'un pays : sa version va au journal, la ligne est installée.
            ChoisirLaMiseAJour(f, "France.lot")
            f.Bouton_Install_Pays.PerformClick()
            ' Only the France line is rewritten, from version 1 to 2. The Europa line and the line
            ' order stay as they were.
            Assert.Equal({"FRANCE;2", "EUROPA;3"}, File.ReadAllLines(Journal))
            Assert.Equal("Installé", f.DataGridView_BddImages.CurrentRow.Cells(10).Value)
            ' The lot is downloaded into Telechargements before being installed, and it is kept
            ' there.
            Assert.True(File.Exists(Path.Combine(Donnees.Dossier, "Telechargements", "France.lot")))
            ' Les images d'un pays : décompressées dans son dossier.
            ChoisirLaMiseAJour(f, "France.zip")
            f.Bouton_Install_Pays.PerformClick()
            Assert.True(File.Exists(Path.Combine(Donnees.Dossier, "Images", "France", "12.jpg")))
            ' The message ends with the destination path, which varies, so only its start is
            ' checked: 1 image extracted out of 1.
            Assert.StartsWith("1 images installées sur 1 dans ", f.TextBox_InfoPartage.Text)
            ' Un document : téléchargé, puis proposé à l'affichage.
            ChoisirLaMiseAJour(f, "Notice.htm")
            f.Bouton_Install_Pays.PerformClick()
            Assert.True(File.Exists(Path.Combine(Donnees.Dossier, "Telechargements", "Notice.htm")))
            ' This is the only message in the whole test, so installing the lot and the images
            ' showed nothing.
            Assert.Equal({"Afficher le document téléchargé ?"}, m.Textes)
            ' The tabs are enabled again after the installs.
            Assert.True(f.Onglets.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' Une archive d'images coupée après sa première image : l'erreur est dite et l'archive reste
    ''' dans les téléchargements.
    ''' </summary>
    <Fact>
    Public Sub UneArchiveDImagesCoupeeResteDansLesTelechargements()
        Dim Archive = Path.Combine(Serveur, "Images", "France.zip")
        Dim Avant = File.ReadAllBytes(Archive)
        Try
            ' Après l'entrée 12.jpg, l'en-tête d'une seconde entrée s'arrête net.
            Dim Fin = Enumerable.Range(0, Avant.Length - 3).First(Function(i) Avant(i) = &H50 AndAlso Avant(i + 1) = &H4B AndAlso Avant(i + 2) = 1 AndAlso Avant(i + 3) = 2)
            ' Keeps the bytes before the match and appends a six-byte fragment. The first entry
            ' stays readable but the archive ends abruptly, so 12.jpg extracts and then reading
            ' fails.
            File.WriteAllBytes(Archive, Avant.Take(Fin).Concat(New Byte() {&H50, &H4B, 3, 4, 20, 0}).ToArray())
            Using m As New Donnees.Messages(), f = Demarrer()
                f.Bouton_Actualiser2.PerformClick()
                ChoisirLaMiseAJour(f, "France.zip")
                f.Bouton_Install_Pays.PerformClick()
                Assert.True(File.Exists(Path.Combine(Donnees.Dossier, "Images", "France", "12.jpg")))
                Assert.True(File.Exists(Path.Combine(Donnees.Dossier, "Telechargements", "France.zip")))
                ' A single message: the error report. The partly extracted image and the
                ' downloaded archive are both kept.
                Assert.Single(m.Textes)
            End Using
        Finally
            ' The archive is shared by other tests, so its original bytes are restored whatever
            ' happens.
            File.WriteAllBytes(Archive, Avant)
        End Try
    End Sub

    <Fact>
    Public Sub RecevoirUneCollectionLaFusionneAvecLaTable()
        Donnees.Executer("INSERT INTO Timbres (Pays, Année, Numero, NombreTotal, NombreOblitere, Prix) VALUES ('France', 1950, '12', 2, 1, 3.5)")
        ' Text fields written as empty elements.
        Dim Vide = {"Retire", "Nouveau", "ValeurCouleur", "Description", "DateEmission", "DateRetrait", "Dentelure", "Impression", "Graveur", "Dessinateur", "ObsCollection", "ObsDispoliste", "ObsMancoliste"}
        ' Numeric fields written as 0. Together with the text fields, every expected field appears
        ' in each Timbre element.
        Dim Zero = {"NeufDispoliste", "OblitereDispoliste", "NeufMancoliste", "OblitereMancoliste", "CoteNeuf", "CoteOblitere", "Tirage", "PrixDispoliste", "PrixMancoliste"}
        ' Builds one Timbre element from its Modifie mark, year, number, neufs, oblitérés and
        ' collection price.
        Dim Timbre = Function(Modifie As String, Annee As Integer, Numero As String, Neufs As Integer, Oblit As Integer, Prix As String) _
            "<Timbre><Modifie>" & Modifie & "</Modifie><Pays>France</Pays><Année>" & Annee & "</Année><Numero>" & Numero & "</Numero>" &
            "<NeufCollection>" & Neufs & "</NeufCollection><OblitereCollection>" & Oblit & "</OblitereCollection><PrixCollection>" & Prix & "</PrixCollection>" &
            String.Concat(Vide.Select(Function(t) "<" & t & " />")) & String.Concat(Zero.Select(Function(t) "<" & t & ">0</" & t & ">")) & "</Timbre>"
        ' The 1950 stamp already exists locally: 3 neufs, 1 oblitéré, price 4.5, empty Modifie.
        ' The 1951 stamp is new, marked X.
        Dim Xml = "<?xml version=""1.0"" encoding=""utf-8""?><Collection><Entete><Version>1</Version></Entete>" & Timbre("", 1950, "12", 3, 1, "4.5") & Timbre("X", 1951, "13", 1, 0, "2") & "</Collection>"
        ' The server file is a zip holding the XML as ami.csv, the same layout as an upload.
        Using z As New ZipOutputStream(File.Create(Path.Combine(Serveur, "ami.xlm")))
            z.PutNextEntry(New ZipEntry("ami.csv"))
            Dim Octets = System.Text.Encoding.UTF8.GetBytes(Xml)
            z.Write(Octets, 0, Octets.Length)
        End Using
        Using m As New Donnees.Messages(), f = Demarrer()
            f.TextBox_Compte_Utilisateur.Text = "ami"
            f.Bouton_Recevoir.PerformClick()
            ' Four messages; the fourth is the merge summary.
            Assert.Equal(4, m.Textes.Count)
            ' Both stamps in the file are updated or added.
            Assert.StartsWith("Timbres de la Collection mis à jour ou ajoutés : 2 sur 2", m.Textes(3))
        End Using
        ' The table is read straight from the SQLite file after the window is closed.
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(Donnees.Dossier, "Timbres.mdb"))
            c.Open()
            Using cmd = c.CreateCommand()
                cmd.CommandText = "SELECT Année || ' ' || Numero || ' ' || NombreTotal || ' ' || NombreOblitere || ' ' || Prix FROM Timbres WHERE Pays = 'France' ORDER BY Année"
                Using r = cmd.ExecuteReader()
                    Dim Lignes As New List(Of String)
                    While r.Read() : Lignes.Add(r.GetString(0)) : End While
                    ' 1950 becomes a total of 3 + 1 = 4 with 1 oblitéré and price 4.5 instead of
                    ' 3.5. 1951 is added with total 1, 0 oblitéré, and a price read back as 2.0.
                    Assert.Equal({"1950 12 4 1 4.5", "1951 13 1 0 2.0"}, Lignes)
                End Using
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LAideDuControleSurvoleSAfficheDansLaLigneDEtat()
        Using f = Demarrer()
            ' OnMouseEnter is protected, hence reflection, to raise the hover handlers.
            Dim Survol = GetType(Control).GetMethod("OnMouseEnter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Survol.Invoke(f.Bouton_Recevoir, {EventArgs.Empty})
            ' The info line shows exactly the button's tooltip, and the next check rules out both
            ' being empty.
            Assert.Equal(f.ToolTip_Aide.GetToolTip(f.Bouton_Recevoir), f.TextBox_InfoPartage.Text)
            Assert.NotEmpty(f.TextBox_InfoPartage.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SansCodeDeCompteRienNEstEnvoye()
        Donnees.Executer("INSERT INTO Timbres (Pays, Année, Numero, NombreTotal) VALUES ('France', 1950, '12', 1)")
        Using m As New Donnees.Messages(), f = Demarrer()
            f.btnEnvoiFTP.PerformClick()
            ' With no account code, the only message is d_char56, no confirmation is asked, and
            ' both buttons stay enabled.
            Assert.Equal({Global.Collector.Textes_Envoi.d_char56}, m.Textes)
            Assert.True(f.btnEnvoiFTP.Enabled And f.Bouton_Recevoir.Enabled)
        End Using
        ' Nothing reached the server.
        Assert.Empty(Directory.GetFiles(Serveur, "*.xlm"))
    End Sub

    <Fact>
    Public Sub UneCollectionAbsenteDuServeurNEstPasFusionnee()
        Donnees.Executer("INSERT INTO Timbres (Pays, Année, Numero, NombreTotal) VALUES ('France', 1950, '12', 2)")
        Using m As New Donnees.Messages(), f = Demarrer()
            f.TextBox_Compte_Utilisateur.Text = "inconnu"
            f.Bouton_Recevoir.PerformClick()
            ' The last message says the download failed, and the receive button is enabled again.
            Assert.Equal("La collection n'a pas pu être téléchargée depuis le serveur.", m.Textes.Last())
            Assert.True(f.Bouton_Recevoir.Enabled)
        End Using
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(Donnees.Dossier, "Timbres.mdb"))
            c.Open()
            Using cmd = c.CreateCommand()
                cmd.CommandText = "SELECT NombreTotal FROM Timbres"
                ' ExecuteScalar returns a 64-bit integer here, hence 2L. The local count of 2 is
                ' unchanged, so nothing was merged.
                Assert.Equal(2L, cmd.ExecuteScalar())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SansServeurLaVerificationPasseHorsConnexion()
        Using m As New Donnees.Messages(), f = Demarrer()
            ' Points the FTP address at port 1 of the local machine, so the update check cannot
            ' reach the server.
            f.Site_ftp = "ftp://127.0.0.1:1"
            f.Bouton_Actualiser2.PerformClick()
            ' One noftp message. The window then switches itself to offline mode and leaves the
            ' grid empty.
            Assert.Equal({Global.Collector.Lang.noftp}, m.Textes)
            Assert.True(f.CheckBox_Hors_Connexion.Checked)
            Assert.Equal(Global.Collector.Lang.Hors_Ligne, f.Lab_GoogleFTP.Text)
            Assert.Equal(0, f.DataGridView_BddImages.RowCount)
        End Using
    End Sub

    <Fact>
    Public Sub HorsConnexionRienNEstInstalle()
        Using m As New Donnees.Messages(), f = Demarrer()
            f.Bouton_Actualiser2.PerformClick()
            ChoisirLaMiseAJour(f, "France.lot")
            ' Going offline after the list was loaded. The install must then refuse, empty the
            ' grid and download nothing.
            f.CheckBox_Hors_Connexion.Checked = True
            f.Bouton_Install_Pays.PerformClick()
            Assert.Equal({Global.Collector.Chaines.Textes.Texte_10()}, m.Textes)
            Assert.Equal(0, f.DataGridView_BddImages.RowCount)
            Assert.False(File.Exists(Path.Combine(Donnees.Dossier, "Telechargements", "France.lot")))
        End Using
    End Sub

    <Fact>
    Public Sub InstallerLaBaseDuServeurLaMetEnServiceEtGardeLAncienne()
        ' One France row, which should survive only in the saved copy of the old base.
        Donnees.Executer("INSERT INTO Timbres (Pays, Numero) VALUES ('France', '12')")
        Using m As New Donnees.Messages(), f = Demarrer()
            f.Bouton_Actualiser2.PerformClick()
            ChoisirLaMiseAJour(f, "Timbres.bdd")
            f.Bouton_Install_Pays.PerformClick()
            ' La base du serveur tient deux timbres de Monaco.
            Assert.Equal({"Monaco"}, f.Liste_Pays.Items.Cast(Of Object).ToArray())
            ' Les onglets rendus, la liste des mises à jour montrée sur l'onglet du partage.
            Assert.True(f.Onglets.Enabled)
            Assert.True(f.DataGridView_BddImages.Visible)
            Assert.Equal(Global.Collector.Chaines.Textes.Texte_31(), f.TextBox_InfoPartage.Text)
        End Using
        ' The installed base is now in use, with the server's two Monaco rows.
        Assert.Equal(2L, Donnees.Lire("SELECT COUNT(*) FROM Timbres WHERE Pays = 'Monaco'"))
        ' Timbres.sav holds the previous base, whose first row is still France.
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(Donnees.Dossier, "Timbres.sav"))
            c.Open()
            Using cmd = c.CreateCommand()
                cmd.CommandText = "SELECT Pays FROM Timbres"
                Assert.Equal("France", cmd.ExecuteScalar())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LaListeEnvoyeePorteLeCodeEtLeNomDeLUtilisateur()
        Donnees.Executer("INSERT INTO Timbres (Pays, Année, Numero, NombreTotal) VALUES ('France', 1950, '12', 1)")
        Using m As New Donnees.Messages(), f = Demarrer()
            f.TextBox_Compte_Utilisateur.Text = "essai"
            f.TextBox_Pseudo.Text = "Marie"
            f.btnEnvoiFTP.PerformClick()
        End Using
        Dim Liste = System.Text.Encoding.UTF8.GetString(Entrees(Path.Combine(Serveur, "essai.xlm"))("essai.csv"))
        ' Line breaks are removed because Entete and Version may sit on separate lines.
        Assert.Contains("<Entete><Version>", Liste.Replace(vbCrLf, "").Replace(vbLf, ""))
        Assert.Contains("<Code>essai</Code>", Liste)
        ' The user name closes the header, right after the code.
        Assert.Contains("<Nom>Marie</Nom></Entete>", Liste)
    End Sub

End Class
