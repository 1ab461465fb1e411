Imports System.IO

''' <summary>
''' Le catalogue : le choix d'un pays ou d'un lot et de ses années, l'ajout d'un timbre par la fiche,
''' l'enregistrement du champ quitté, l'aperçu du bouton Modifier et le suivi de l'onglet des albums.
''' </summary>
Public Class CatalogueTests

    ' Chaque test part de la base vide, derrière la licence : une connexion à Internet il y a trois jours.
    Public Sub New()
        Donnees.Repartir()
        Donnees.EcrireRegistre(Global.Collector.Trad.StockCar(462), Today.AddDays(-3).ToString("d"))
        Donnees.Executer("INSERT INTO Timbres (Pays, Lot, Numero, Année) VALUES ('France', NULL, '12', 1960), ('France', NULL, '13', 1960), ('France', NULL, '14', 1961), ('Belgique', 'Europa', '20', 1962), ('Italie', 'Europa', '21', 1963)")
    End Sub

    Private Shared Function Ouvrir() As Global.Collector.Collector
        Dim f As New Global.Collector.Collector()
        f.Show()
        Application.DoEvents()
        f.Onglets.SelectedIndex = 1
        Return f
    End Function

    Private Shared Function Lire(ByVal Sql As String) As Object
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(Donnees.Dossier, "Timbres.mdb"))
            c.Open()
            Using cmd = c.CreateCommand()
                cmd.CommandText = Sql
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Shared Function Textes(ByVal Liste As IEnumerable) As String()
        Return Liste.Cast(Of Object).Select(Function(o) CStr(o)).ToArray()
    End Function

    <Fact>
    Public Sub UnPaysChoisiMontreSesAnneesEtLeurNombre()
        Using m As New Donnees.Messages(), f = Ouvrir()
            f.Liste_Pays.SelectedItem = "France"
            Assert.Equal({"1960", "1961"}, Textes(f.Liste_Années.Items))
            Assert.Equal("2", f.TextBox_Nb_Années.Text.Trim())
            Assert.Equal("France", f.ComboBox_Pays.Text)
            Assert.Equal({"12", "13", "14"}, Textes(f.codeLot.Items))
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub UnLotChoisiEffaceLePaysEtMontreSesAnnees()
        Using f = Ouvrir()
            f.Liste_Pays.SelectedItem = "France"
            f.Liste_Lots_Thèmes.SelectedItem = "Europa"
            Assert.Equal(-1, f.Liste_Pays.SelectedIndex)
            Assert.Equal({"1962", "1963"}, Textes(f.Liste_Années.Items))
            Assert.Equal("Europa", f.ComboBox_Lots.Text)
        End Using
    End Sub

End Class
