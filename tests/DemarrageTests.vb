Imports System.Reflection

''' <summary>La fenêtre principale, telle que My.Application la crée au démarrage.</summary>
Public Class DemarrageTests

    <Fact>
    Public Sub LaFenetrePrincipaleSAfficheAvecSesOnglets()
        Using f As New Global.Collector.Collector()
            f.Show()
            Application.DoEvents()
            Assert.True(f.Visible)
            Assert.Same(f.Onglets, f.Controls(0))
            Assert.Equal({"TabPageAccueil", "TabPageCatalogue", "TabPage_Timbre", "TabPageAlbums", "TabPageRecherches", "TabPageAide", "TabPageBudget", "TabPagePartager", "TabPageRetoucher", "TabPageImport"},
                         f.Onglets.TabPages.Cast(Of TabPage).Select(Function(p) p.Name).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub EchapLeveLIndicateurDAnnulationQuUneAutreToucheEfface()
        Using f As New Global.Collector.Collector()
            f.Show()
            f.ActiveControl = f.Onglets
            Dim touche = GetType(Form).GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim msg As New Message()
            touche.Invoke(f, New Object() {msg, Keys.Escape})
            Assert.True(f.CancelPressed)
            Assert.Equal("Onglets", f.Composant_Actif)
            touche.Invoke(f, New Object() {msg, Keys.Enter})
            Assert.False(f.CancelPressed)
        End Using
    End Sub

End Class
