Imports System.IO
Imports Mono.Data.Sqlite

''' <summary>
''' La fenêtre de mise en page d'une page d'album (MiseEnPage), ouverte par le bouton « Texte » de
''' l'onglet des albums. Elle s'adresse à la fenêtre principale par son instance par défaut
''' (My.Forms.Collector), celle que My.Application crée au démarrage : les tests démarrent donc
''' celle-là.
''' </summary>
Public Class MiseEnPageTests
    Implements IDisposable

    Private ReadOnly Boites As New Donnees.Messages()
    Private f As Global.Collector.Collector

    Public Sub New()
        Donnees.Repartir()
        Donnees.EcrireRegistre(Global.Collector.Trad.StockCar(462), Today.AddDays(-3).ToString("yyyy-MM-dd"))
        ' Trois timbres de France rangés dans l'album (pages 1 et 2) et un texte sur la page 1.
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Page, Position, Taille) VALUES (7, 'France', 'FR-001', '1', '20-30', '40-30'), (8, 'France', 'FR-002', '1', '80-50', '30-20'), (9, 'France', 'FR-003', '2', '20-30', '40-30')")
        Donnees.Executer("INSERT INTO PointsAlbum (Clef, Nom, Position, Style, Texte, TypeTexte, RecherchePays, Etat, Page) VALUES (1, 'Texte 00', '10-10', '12pxGras#008000pxC', 'Bonjour', 'Pays', 'France', '10-10', '1')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Global.Collector.My.MyProject.Forms.MiseEnPage = Nothing
        Global.Collector.My.MyProject.Forms.Collector = Nothing
        Boites.Dispose()
    End Sub

    ''' <summary>Démarre le programme et choisit sur l'onglet des albums l'album France et sa page.</summary>
    Private Sub Demarrer(Optional ByVal Page As String = "1")
        f = Global.Collector.My.MyProject.Forms.Collector
        ' Mono places each new window of the test process 22 px further than the last one: the main
        ' window goes where the program's own start puts it, (22, 22), before its Load places this one.
        f.StartPosition = FormStartPosition.Manual
        f.Location = New Drawing.Point(22, 22)
        f.Show()
        Application.DoEvents()
        ' Mono's stand-in browser (Mono.NullBrowser) navigates only once its engine is marked
        ' started, which a browser's window start does and any browser's end undoes: the album views
        ' are started together while a browser window is open, as on Windows they simply are.
        Using t As New WebBrowser()
            Assert.NotEqual(IntPtr.Zero, t.Handle)
            For Each w In {f.WebBrowser_Pages, f.WebBrowser_Photos, f.WebBrowser_Aperçu, f.WebBrowser_Diaporama}
                w.Navigate(New Uri("about:blank"))
            Next
        End Using
        ' L'onglet des albums prend le pays des timbres et liste ses pages.
        f.Onglets.SelectedIndex = 3
        Assert.Equal("France", f.ListBox_PaysAlbum.SelectedItem)
        f.ListBox_PagesAlbum.SelectedItem = Page
        Application.DoEvents()
    End Sub

    ''' <summary>Le bouton « Texte » de l'onglet des albums.</summary>
    Private Function Ouvrir() As Global.Collector.MiseEnPage
        f.Bouton_Texte.PerformClick()
        Application.DoEvents()
        Return Global.Collector.My.MyProject.Forms.MiseEnPage
    End Function

    Private Shared Function Lire(ByVal Sql As String) As String
        Using c As New SqliteConnection("Data Source=" & Path.Combine(Donnees.Dossier, "Timbres.mdb"))
            c.Open()
            Using cmd = c.CreateCommand()
                cmd.CommandText = Sql
                Dim Lignes As New List(Of String)
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        Lignes.Add(String.Join("|", Enumerable.Range(0, r.FieldCount).Select(Function(i) If(r.IsDBNull(i), "NULL", r.GetValue(i).ToString()))))
                    End While
                End Using
                Return String.Join(" / ", Lignes)
            End Using
        End Using
    End Function

    Private Shared Function Elements(ByVal l As ListBox) As String()
        Return l.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray()
    End Function

    ' 1. Ouvrir la fenêtre : les textes et les pochettes de la page, le texte choisi affiché.
    <Fact>
    Public Sub LeBoutonTexteOuvreLaFenetreAvecLesTextesEtLesPochettesDeLaPage()
        Demarrer()
        Dim p = Ouvrir()
        Assert.True(p.Visible)
        ' Toute la fenêtre est sur l'écran.
        Assert.True(Screen.PrimaryScreen.Bounds.Contains(p.Bounds), p.Bounds.ToString())
        Assert.Equal({"Texte 00"}, Elements(p.Liste_Textes))
        Assert.Equal({"FR-001", "FR-002"}, Elements(p.Liste_Timbres_Page))
        Assert.Equal("Texte 00", p.Liste_Textes.SelectedItem)
        Assert.Equal("10-10", p.TextBox_XYTexte.Text)
        Assert.Equal("Bonjour", p.TextBox_Texte.Text)
        Assert.True(p.cbGras.Checked)
        Assert.False(p.cbItalique.Checked)
        Assert.True(p.cbCentre.Checked)
        Assert.False(p.cbGauche.Checked)
        Assert.Equal("12", p.ComboBox_Taille.SelectedItem)
        Assert.Equal("Vert", p.ListBox_Couleur.SelectedItem)
        Assert.Equal("Texte 01", p.TextBox_Prochain.Text)
        ' Un nom qui ne finit pas par un nombre reprend le nom proposé.
        p.TextBox_Prochain.Text = "Texte ab"
        GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(p.TextBox_Prochain, {EventArgs.Empty})
        Assert.Equal("Texte 01", p.TextBox_Prochain.Text)
        ' Une pochette choisie montre sa position et sa taille.
        p.Liste_Timbres_Page.SelectedIndex = 1
        Assert.Equal("80-50", p.TextBox_XYTexte.Text)
        Assert.Equal("30-20", p.TextBox_LHTexte.Text)
        Assert.False(p.TextBox_Texte.Enabled)
        ' A second click hides it.
        f.Bouton_Texte.PerformClick()
        Assert.False(p.Visible)
    End Sub

    ' 1. Fermer la fenêtre garde le dernier texte, le pas, la taille, la couleur et la position.
    <Fact>
    Public Sub LaFenetreRouverteRetrouveSonEtat()
        Donnees.Executer("INSERT INTO PointsAlbum (Clef, Nom, Position, Style, Texte, RecherchePays, Page) VALUES (2, 'Texte 01', '10-40', '10px#000000pxG', 'Deux', 'France', '1')")
        Demarrer()
        Dim p = Ouvrir()
        p.Liste_Textes.ClearSelected()
        p.Liste_Textes.SelectedIndex = 1
        p.ComboBox_Pas.SelectedItem = "10"
        p.ComboBox_Taille.SelectedItem = "14"
        p.ListBox_Couleur.SelectedItem = "Bleu"
        p.Location = New Drawing.Point(30, 40)
        p.Close()
        Application.DoEvents()
        Assert.Equal("Texte 01", f.TEXTE_Album)
        p = Ouvrir()
        Assert.NotSame(Nothing, p)
        Assert.True(p.Visible)
        Assert.Equal("Texte 01", p.Liste_Textes.SelectedItem)
        Assert.Equal("10", p.ComboBox_Pas.SelectedItem)
        Assert.Equal("14", p.ComboBox_Taille.SelectedItem)
        Assert.Equal("Bleu", p.ListBox_Couleur.SelectedItem)
        Assert.Equal(New Drawing.Point(30, 40), p.Location)
    End Sub

    ' 2. Ajouter un texte : il prend le nom proposé, 5 mm sous le texte choisi, et la page est redessinée.
    <Fact>
    Public Sub AjouterUnTexteLEnregistreSurLaPage()
        Demarrer()
        Dim p = Ouvrir()
        Dim Album = Path.Combine(Donnees.Dossier, "Album.htm")
        If File.Exists(Album) Then File.Delete(Album)
        p.Bouton_AjoutTexte.PerformClick()
        Assert.Equal("1|Texte 00|10-10|France|1 / 2|Texte 01|10-15|France|1", Lire("SELECT Clef, Nom, Position, RecherchePays, Page FROM PointsAlbum ORDER BY Clef"))
        Assert.Equal({"Texte 00", "Texte 01"}, Elements(p.Liste_Textes))
        Assert.Equal("Texte 01", p.Liste_Textes.SelectedItem)
        Assert.Equal("Texte 02", p.TextBox_Prochain.Text)
        Assert.True(File.Exists(Album))
    End Sub

    ' 2. Le premier texte d'une page vide, que le bouton de la préface (Collector.62) demande.
    <Fact>
    Public Sub LePremierTexteDUnePageVideSAjouteParLaPreface()
        Demarrer("2")
        f.Bouton_Préface.Enabled = True
        f.Bouton_Préface.PerformClick()
        Application.DoEvents()
        Dim p = Global.Collector.My.MyProject.Forms.MiseEnPage
        Assert.True(p.Visible)
        Assert.Equal("2|Texte 00|10-10|France|2", Lire("SELECT Clef, Nom, Position, RecherchePays, Page FROM PointsAlbum WHERE Page = '2'"))
        Assert.Equal("Texte 01", p.TextBox_Prochain.Text)
        Assert.False(f.Bouton_Préface.Enabled)
    End Sub

    ' 2. Supprimer le texte choisi.
    <Fact>
    Public Sub SupprimerLeTexteChoisi()
        Donnees.Executer("INSERT INTO PointsAlbum (Clef, Nom, Position, Style, Texte, RecherchePays, Page) VALUES (2, 'Texte 01', '10-40', '10px#000000pxG', 'Deux', 'France', '1')")
        Demarrer()
        Dim p = Ouvrir()
        p.Liste_Textes.ClearSelected()
        p.Liste_Textes.SelectedIndex = 1
        p.Bouton_SupTexte.PerformClick()
        Assert.Equal("1|Texte 00", Lire("SELECT Clef, Nom FROM PointsAlbum"))
        Assert.Equal({"Texte 00"}, Elements(p.Liste_Textes))
        Assert.Equal("Texte 00", p.Liste_Textes.SelectedItem)
        Assert.Equal("Texte 01", p.TextBox_Prochain.Text)
    End Sub

    ' 2. Copier les textes choisis sur la page suivante : ajoutés, ou mis à jour s'ils y sont déjà.
    <Fact>
    Public Sub CopierLesTextesChoisisSurLaPageSuivante()
        Donnees.Executer("INSERT INTO PointsAlbum (Clef, Nom, Position, Style, Texte, RecherchePays, Page) VALUES (2, 'Texte 01', '10-40', '10px#000000pxG', 'Deux', 'France', '1'), (3, 'Texte 01', '50-50', '8px#000000pxG', 'Ancien', 'France', '2')")
        Demarrer()
        Dim p = Ouvrir()
        p.Liste_Textes.ClearSelected()
        p.Liste_Textes.SetSelected(0, True)
        p.Liste_Textes.SetSelected(1, True)
        p.Bouton_CopieTexte.PerformClick()
        Assert.Equal("3|Texte 01|10-40|Deux|2 / 4|Texte 00|10-10|Bonjour|2", Lire("SELECT Clef, Nom, Position, Texte, Page FROM PointsAlbum WHERE Page = '2' ORDER BY Clef"))
        Assert.Equal("12pxGras#008000pxC", Lire("SELECT Style FROM PointsAlbum WHERE Clef = 4"))
    End Sub

    ' 2. Une autre page choisie dans l'onglet, la fenêtre garde les textes et les pochettes de la sienne.
    <Fact>
    Public Sub LaFenetreGardeSaPageQuandUneAutreEstChoisie()
        Donnees.Executer("UPDATE Timbres SET Classeur = 'France', Nom_Image = Numero, txt_1 = Numero WHERE Clef = 9")
        Demarrer()
        Dim p = Ouvrir()
        f.ListBox_PagesAlbum.SelectedItem = "2"
        p.Liste_Textes.ClearSelected()
        p.Liste_Textes.SelectedIndex = 0
        Assert.Equal("10-10", p.TextBox_XYTexte.Text)
        Assert.Equal("Bonjour", p.TextBox_Texte.Text)
        p.Liste_Timbres_Page.SelectedIndex = 1
        Assert.Equal("80-50", p.TextBox_XYTexte.Text)
        Assert.Equal("30-20", p.TextBox_LHTexte.Text)
    End Sub

End Class
