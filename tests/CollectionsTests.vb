''' <summary>
''' La page des Collections (Collector.30) : les statistiques du pays choisi au catalogue. Les listes
''' de la Collection, de la Dispoliste et de la Mancoliste ne se remplissent que par le
''' rafraîchissement d'une année du catalogue (Collector.14), qui ne tourne que sur des textes
''' cachés : aucun utilisateur n'atteint les traitements de ces listes.
''' </summary>
Public Class CollectionsTests

    Public Sub New()
        Donnees.Repartir()
        Donnees.EcrireRegistre(Global.Collector.Trad.StockCar(462), Today.AddDays(-3).ToString("yyyy-MM-dd"))
    End Sub

    ''' <summary>La fenêtre démarrée derrière la licence, la base ouverte.</summary>
    Private Shared Function Demarrer() As Global.Collector.Collector
        Dim f As New Global.Collector.Collector()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    <Fact>
    Public Sub LaPageDesCollectionsMontreLesStatistiquesDuPaysChoisi()
        ' 3 timbres de France au catalogue, 2 en collection dont une série ; une ligne de la
        ' Dispoliste n'est pas comptée.
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, Lot, NombreTotal, Etat) VALUES (1, 'France', '10', 2000, NULL, 1, 'C000010000'), (2, 'France', '11', 2000, NULL, 2, '0000010000'), (3, 'France', '12', 2000, NULL, 0, 'C000000000'), (4, 'France', '10', 2000, 'T.N', 1, '0000010000'), (5, 'Belgique', '1', 2000, NULL, 1, '0000010000')")
        Donnees.Executer("INSERT INTO LOTS (Pays, [Lot/Annee- jour], Choix_edition_sort) VALUES (NULL, 'T.N', 1)")
        Using m As New Donnees.Messages(), f = Demarrer()
            ' Le pays choisi au catalogue.
            f.Liste_Pays.SelectedItem = "France"
            f.Onglets.SelectedIndex = 2
            f.ActiveControl = f.Bouton_Valider_Collection
            Assert.Equal("Pays : France", f.Label_Titre_Pays.Text)
            Assert.Equal("Sélection France : 3 timbres", f.Label_NbTimbres_Pays.Text)
            Assert.Equal("Séries : 2 au catalogue, 1 en collection.", f.Label_EtatPays.Text)
            ' Un lot choisi ensuite dans l'onglet des bases : la page suit toujours le pays choisi.
            f.Onglets.SelectedTab = f.TabPageImport
            f.Lot_Collec.SelectedItem = "T.N"
            f.Onglets.SelectedIndex = 2
            Assert.Equal("Sélection France : 3 timbres", f.Label_NbTimbres_Pays.Text)
            Assert.Empty(m.Textes)
        End Using
    End Sub

End Class
