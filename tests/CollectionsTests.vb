Imports System.Reflection
Imports Mono.Data.Sqlite

''' <summary>
''' La Collection, la Dispoliste et la Mancoliste (Collector.30, 31, 44, 51 à 57, 60, 63) : ajout
''' et retrait d'exemplaires, panneau d'une ligne, doubles, valeurs, marques, utilisateur.
''' </summary>
Public Class CollectionsTests

    Public Sub New()
        Donnees.Repartir()
        Donnees.EcrireRegistre(Global.Collector.Trad.StockCar(462), Today.AddDays(-3).ToString("d"))
    End Sub

    ''' <summary>La fenêtre démarrée derrière la licence, la base ouverte.</summary>
    Private Shared Function Demarrer() As Global.Collector.Collector
        Dim f As New Global.Collector.Collector()
        f.Show()
        Application.DoEvents()
        ' La fiche du timbre choisi (Collector.15, le catalogue) tient sur des chaînes cachées : elle
        ' est tenue à l'écart comme pendant ses propres resélections.
        Poser(f, "Dezoom", True)
        Return f
    End Function

    ''' <summary>Un champ privé de la fenêtre, tel que le catalogue le laisse.</summary>
    Private Shared Sub Poser(f As Object, Nom As String, Valeur As Object)
        f.GetType().GetField(Nom, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).SetValue(f, Valeur)
    End Sub

    ''' <summary>Une valeur lue dans la base du dossier de données.</summary>
    Private Shared Function Lire(Sql As String) As Object
        Using c As New SqliteConnection("Data Source=" & IO.Path.Combine(Donnees.Dossier, "Timbres.mdb"))
            c.Open()
            Using cmd = c.CreateCommand()
                cmd.CommandText = Sql
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Les timbres d'une année tels que le catalogue les affiche : les numéros dans Liste_Timbres,
    ''' leurs clefs dans ListBox_Clés_Timbres.
    ''' </summary>
    Private Shared Sub Catalogue(f As Global.Collector.Collector, Pays As String, Annee As String, ParamArray Timbres() As String)
        f.Choix_Pays = Pays
        Poser(f, "zx", Annee)
        For Each n In Timbres
            f.Liste_Timbres.Items.Add(n)
            f.ListBox_Clés_Timbres.Items.Add(CLng(Lire("SELECT Clef FROM Timbres WHERE Numero = '" & n & "' AND Lot IS NULL")))
        Next
    End Sub

    <Fact>
    Public Sub AjouterUnNeufPuisUnOblitereAuxTimbresChoisis()
        ' Une Dispoliste existe déjà : la liste des lots n'est pas rechargée après l'ajout.
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, Lot) VALUES (1, 'France', '10', 2000, NULL), (2, 'France', '11', 2000, NULL), (3, 'France', '12', 2000, NULL), (4, 'France', '9', 1999, 'T.N')")
        Using m As New Donnees.Messages(), f = Demarrer()
            Catalogue(f, "France", "2000", "10", "11", "12")
            f.Liste_Timbres.SelectionMode = SelectionMode.MultiExtended
            f.Liste_Timbres.SetSelected(0, True)
            f.Liste_Timbres.SetSelected(2, True)
            f.ToolStripMenu_AjoutNeuf.PerformClick()
            Assert.Equal(1L, Lire("SELECT NombreTotal FROM Timbres WHERE Clef = 1"))
            Assert.Equal("1", Mid(CStr(Lire("SELECT Etat FROM Timbres WHERE Clef = 1")), 6, 1))
            Assert.Equal(0L, Lire("SELECT NombreTotal FROM Timbres WHERE Clef = 2"))
            ' Le pays et l'année restent choisis dans le catalogue (Collector.14 les relit de ses listes).
            f.Choix_Pays = "France"
            Poser(f, "zx", "2000")
            f.ToolStripMenu_AjoutOblitéré.PerformClick()
            Assert.Equal(2L, Lire("SELECT NombreTotal FROM Timbres WHERE Clef = 3"))
            Assert.Equal(1L, Lire("SELECT NombreOblitere FROM Timbres WHERE Clef = 3"))
            Assert.Equal("2", Mid(CStr(Lire("SELECT Etat FROM Timbres WHERE Clef = 3")), 6, 1))
        End Using
    End Sub

End Class
