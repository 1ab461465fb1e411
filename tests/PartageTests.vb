Imports System.IO

''' <summary>Le partage par FTP, avec le serveur local qui tient lieu de celui de l'éditeur.</summary>
Public Class PartageTests

    Private ReadOnly Serveur As String = Path.Combine(Donnees.Dossier, "ftp", "Collector")

    Public Sub New()
        Donnees.Repartir()
        Donnees.EcrireRegistre(Global.Collector.Trad.StockCar(462), Today.AddDays(-3).ToString("d"))
    End Sub

    <Fact>
    Public Sub EnvoyerLaCollectionLaDeposeSurLeServeur()
        Donnees.Executer("INSERT INTO Timbres (Pays, Année, Numero, NombreTotal, NombreOblitere, Prix) VALUES ('France', 1950, '12', 2, 1, 3.5)")
        Using m As New Donnees.Messages(), f As New Global.Collector.Collector()
            f.Show()
            Application.DoEvents()
            f.TextBox_Compte_Utilisateur.Text = "essai"
            f.btnEnvoiFTP.PerformClick()
            Console.WriteLine("MSGS " & String.Join(" | ", m.Textes) & " / " & f.lblnb1ma.Text)
        End Using
        Assert.True(File.Exists(Path.Combine(Serveur, "essai.xlm")))
    End Sub

End Class
