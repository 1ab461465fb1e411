Imports System.IO

''' <summary>
''' Le catalogue : le choix d'un pays ou d'un lot et de ses années, l'ajout d'un timbre par la fiche,
''' l'enregistrement du champ quitté, l'aperçu du bouton Modifier et la liste des pays et lots des
''' recherches qui suit le choix du catalogue.
''' </summary>
Public Class CatalogueTests

    ' Chaque test part de la base vide, derrière la licence : une connexion à Internet il y a trois jours.
    Public Sub New()
        Donnees.Repartir()
        Donnees.EcrireRegistre(Global.Collector.Trad.StockCar(462), Today.AddDays(-3).ToString("yyyy-MM-dd"))
        ' Three France stamps cover two years, 1960 twice and 1961, with no lot. The Europa lot
        ' holds one Belgique and one Italie stamp. With five keys already used, the next added
        ' stamp gets Clef 6.
        Donnees.Executer("INSERT INTO Timbres (Pays, Lot, Numero, Année) VALUES ('France', NULL, '12', 1960), ('France', NULL, '13', 1960), ('France', NULL, '14', 1961), ('Belgique', 'Europa', '20', 1962), ('Italie', 'Europa', '21', 1963)")
    End Sub

    Private Shared Function Ouvrir() As Global.Collector.Collector
        Dim f As New Global.Collector.Collector()
        f.Show()
        Application.DoEvents()
        ' Index 1 is TabPageCatalogue in the tab order checked by the startup tests.
        f.Onglets.SelectedIndex = 1
        Return f
    End Function

    Private Shared Function Textes(ByVal Liste As IEnumerable) As String()
        ' CStr turns each list item into its text, so string arrays can be compared directly with
        ' Assert.Equal.
        Return Liste.Cast(Of Object).Select(Function(o) CStr(o)).ToArray()
    End Function

    <Fact>
    Public Sub UnPaysChoisiMontreSesAnneesEtLeurNombre()
        Using m As New Donnees.Messages(), f = Ouvrir()
            f.Liste_Pays.SelectedItem = "France"
            ' The two France stamps of 1960 give a single year entry, so two years are listed. The
            ' count box is trimmed before the check because it may carry padding. The chosen
            ' country is copied into ComboBox_Pays, and codeLot lists the country's three numbers.
            Assert.Equal({"1960", "1961"}, Textes(f.Liste_Années.Items))
            Assert.Equal("2", f.TextBox_Nb_Années.Text.Trim())
            Assert.Equal("France", f.ComboBox_Pays.Text)
            Assert.Equal({"12", "13", "14"}, Textes(f.codeLot.Items))
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub UnLotChoisiEffaceLePaysEtMontreSesAnnees()
        Using m As New Donnees.Messages(), f = Ouvrir()
            f.Liste_Pays.SelectedItem = "France"
            ' Choosing a lot clears the country selection. The years shown are then those of the
            ' lot's stamps: 1962 from Belgique and 1963 from Italie.
            f.Liste_Lots_Thèmes.SelectedItem = "Europa"
            Assert.Equal(-1, f.Liste_Pays.SelectedIndex)
            Assert.Equal({"1962", "1963"}, Textes(f.Liste_Années.Items))
            Assert.Equal("Europa", f.ComboBox_Lots.Text)
            ' Modifier, sans timbre ni pays choisi : il n'y a pas de pays à renommer.
            f.Bouton_Modifier.PerformClick()
            Assert.Equal(-1, f.Liste_Pays.SelectedIndex)
            Assert.Equal("Europa", f.Liste_Lots_Thèmes.SelectedItem)
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub UnPrixTropEleveGardeSonAvertissement()
        Using f = Ouvrir()
            f.tbPrixBox1.Text = "3000000000"
            ' OnLostFocus is protected, so reflection calls it to run the box's leave handling
            ' without moving focus. The too-high price is replaced by the Msg139 text, and that
            ' text stays in the box.
            GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.tbPrixBox1, {EventArgs.Empty})
            Assert.Equal(Global.Collector.TextesFiche.Msg139, f.tbPrixBox1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AjouterUnTimbreLeMetAuCatalogueSousLaCleSuivante()
        Using m As New Donnees.Messages(), f = Ouvrir()
            f.ComboBox_Pays.Text = "France"
            f.ComboBox_Lots.Text = "Europa"
            f.TextBox_Année.Text = "1975"
            f.TextBox_Numero_Timbre.Text = "1830"
            ' The cote is typed with a dot and is stored as 2.5.
            f.TextBox_CoteNeuf.Text = "2.5"
            f.Bouton_Ajouter.PerformClick()
            ' The new stamp takes Clef 6, after the five stamps from the constructor. Its Etat is
            ' written as ten zeros.
            Assert.Equal("6|France|Europa|1975|2.5|0000000000", Lire("SELECT Clef || '|' || Pays || '|' || Lot || '|' || Année || '|' || CoteNeuf || '|' || Etat FROM Timbres WHERE Numero = '1830'"))
            ' The country list comes from the stamps in the catalogue. It is sorted here because
            ' only its contents are checked, not its order.
            Assert.Equal({"Belgique", "France", "Italie"}, Textes(f.ComboBox_Pays.Items).OrderBy(Function(p) p).ToArray())
            Assert.Equal({"Europa"}, Textes(f.ComboBox_Lots.Items))
            f.Liste_Pays.SelectedItem = "France"
            Assert.Equal({"1960", "1961", "1975"}, Textes(f.Liste_Années.Items))
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub UnTimbreSansAnneeValableNEstPasAjoute()
        Using f = Ouvrir()
            f.ComboBox_Pays.Text = "France"
            f.TextBox_Année.Text = "1750"
            f.TextBox_Numero_Timbre.Text = "1830"
            f.Bouton_Ajouter.PerformClick()
            ' The message goes to the information line, then the focus to the year, whose Enter
            ' handler (Collector.25) writes its hint there in place of the message.
            Assert.Same(f.TextBox_Année, f.ActiveControl)
            ' A year of 1750 is refused, so no stamp is inserted and the record's country list
            ' stays unfilled.
            Assert.Equal(0L, Lire("SELECT COUNT(*) FROM Timbres WHERE Numero = '1830'"))
            Assert.Empty(f.ComboBox_Pays.Items)
        End Using
    End Sub

    <Fact>
    Public Sub LeDessinateurQuitteSEnregistreSurLesTimbresDeLAnneeChoisie()
        Using m As New Donnees.Messages(), f = Ouvrir()
            f.Liste_Pays.SelectedItem = "France"
            ' The year's stamps come from Collector.14, whose query is made of hidden texts only:
            ' it fails, and the year stays selected.
            Assert.ThrowsAny(Of Exception)(Sub() f.Liste_Années.SelectedIndex = 0)
            ' The year is typed by hand because selecting it in the list throws an exception.
            f.TextBox_Année.Text = "1960"
            ' The designer's name is saved when focus leaves the field. It is written to the
            ' stamps of the chosen country and year: numbers 12 and 13 of 1960 get Dulac. Number
            ' 14, from 1961, keeps NULL, which the query shows as "-".
            f.ActiveControl = f.ComboBox_Dessinateur
            f.ComboBox_Dessinateur.Text = "Dulac"
            f.ActiveControl = f.TextBox_Numero_Timbre
            Assert.Equal("12:Dulac,13:Dulac,14:-", Lire("SELECT group_concat(Numero || ':' || IFNULL(Dessinateur, '-')) FROM Timbres WHERE Pays = 'France'"))
            Assert.Contains("Dulac", Textes(f.ComboBox_Dessinateur.Items))
            ' Les listes rechargées après l'enregistrement : celle des timbres reste vide, sans choix.
            f.CB_Mode_Tri.SelectedIndex = 1
            f.ActiveControl = f.ComboBox_Dessinateur
            f.ComboBox_Dessinateur.Text = "Durand"
            f.ActiveControl = f.TextBox_Numero_Timbre
            Assert.Equal("12:Durand,13:Durand,14:-", Lire("SELECT group_concat(Numero || ':' || IFNULL(Dessinateur, '-')) FROM Timbres WHERE Pays = 'France'"))
            Assert.Equal(-1, f.Liste_Timbres.SelectedIndex)
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub UneAnneeQuiNEstPasUnNombreArreteLEnregistrement()
        Using m As New Donnees.Messages(), f = Ouvrir()
            f.Liste_Pays.SelectedItem = "France"
            Assert.ThrowsAny(Of Exception)(Sub() f.Liste_Années.SelectedIndex = 0)
            ' The year "mil" is not a number. Leaving the designer field then shows the
            ' non-numeric message once, and no Dessinateur is written.
            f.TextBox_Année.Text = "mil"
            f.ActiveControl = f.ComboBox_Dessinateur
            f.ComboBox_Dessinateur.Text = "Dulac"
            f.ActiveControl = f.TextBox_Numero_Timbre
            Assert.Equal({Global.Collector.Ressources.Chaines.Msg_Champ_Non_Numerique()}, m.Textes)
            Assert.Equal(0L, Lire("SELECT COUNT(*) FROM Timbres WHERE Dessinateur IS NOT NULL"))
        End Using
    End Sub

    <Fact>
    Public Sub LeBoutonModifierSurvoleAnnonceCeQueLaModificationAffectera()
        ' The criteria labels keep their "#" (none): no code writes them.
        Using f = Ouvrir()
            f.ActiveControl = f.TextBox_Description
            ' OnMouseEnter is protected and is called through reflection. Hovering over Modifier
            ' writes the announcement prefix into the label. It also keeps the name of the control
            ' that was active, TextBox_Description, in Composant_Actif.
            GetType(Control).GetMethod("OnMouseEnter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.Bouton_Modifier, {EventArgs.Empty})
            Assert.Equal("La modification affectera : ", f.Label_ListeTimbresInfoOrigine.Text)
            Assert.Equal("TextBox_Description", f.Composant_Actif)
        End Using
    End Sub

    <Fact>
    Public Sub LaListeDesPaysEtLotsDesRecherchesSuitLePaysChoisi()
        Using m As New Donnees.Messages(), f = Ouvrir()
            ' The record's country list is read from the added stamps (Collector.29).
            f.ComboBox_Pays.Text = "France"
            f.TextBox_Année.Text = "1975"
            f.TextBox_Numero_Timbre.Text = "1830"
            f.Bouton_Ajouter.PerformClick()
            f.Liste_Pays.SelectedItem = "France"
            ' The combined list holds the countries first, then the lots: three countries and
            ' Europa, four entries in all. France, which is chosen in the catalogue, is also
            ' selected here.
            Assert.Equal({"Belgique", "France", "Italie", "Europa"}, Textes(f.ListBox_Pays_Lots.Items))
            Assert.Equal("France", f.ListBox_Pays_Lots.SelectedItem)
            Assert.Equal("4" & Global.Collector.DicoRM.GetString("_pays_trouvé_p"), f.LabelPays_Trouvés.Text)
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub LOngletDesAlbumsPrendLePaysChoisiAuCatalogue()
        ' LotsTimbres has no page for France: the album's page list stays empty.
        Using m As New Donnees.Messages(), f = Ouvrir()
            f.Liste_Pays.SelectedItem = "France"
            ' Index 3 is TabPageAlbums. DoEvents lets its tab-change handling fill the album lists
            ' from the catalogue choice.
            f.Onglets.SelectedIndex = 3
            Application.DoEvents()
            Assert.Equal({"Belgique", "France", "Italie", "Europa"}, Textes(f.ListBox_PaysAlbum.Items))
            Assert.Equal("France", f.ListBox_PaysAlbum.SelectedItem)
            Assert.Empty(f.ListBox_AnnéesAlbum.Items)
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub LOngletDesAlbumsPrendLeLotChoisiAuCatalogue()
        Using m As New Donnees.Messages(), f = Ouvrir()
            ' With only a lot chosen in the catalogue, the album list selects that lot's entry.
            f.Liste_Lots_Thèmes.SelectedItem = "Europa"
            f.Onglets.SelectedIndex = 3
            Application.DoEvents()
            Assert.Equal("Europa", f.ListBox_PaysAlbum.SelectedItem)
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub UnPaysEtUnLotNouveauxAjoutesParLaFicheArriventAuCatalogue()
        Using m As New Donnees.Messages(), f = Ouvrir()
            f.ComboBox_Pays.Text = "Monaco"
            f.ComboBox_Lots.Text = "Croix-Rouge"
            f.TextBox_Année.Text = "1975"
            f.TextBox_Numero_Timbre.Text = "1001"
            f.Bouton_Ajouter.PerformClick()
            ' The stamp added with Monaco and Croix-Rouge brings both names into the catalogue
            ' lists in sorted order. The country count goes from 3 to 4, and Monaco shows the
            ' single year 1975.
            Assert.Equal({"Belgique", "France", "Italie", "Monaco"}, Textes(f.Liste_Pays.Items))
            Assert.Equal({"Croix-Rouge", "Europa"}, Textes(f.Liste_Lots_Thèmes.Items))
            Assert.Equal("4", f.TextBox_Nb_Pays.Text)
            f.Liste_Pays.SelectedItem = "Monaco"
            Assert.Equal({"1975"}, Textes(f.Liste_Années.Items))
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub LaListeDesTimbresGardeUnFondClairQuandRienNEstChoisiDansLaCollection()
        Using f = Ouvrir()
            f.Liste_Pays.SelectedItem = "France"
            ' With nothing selected in the collection list, the stamp list keeps a white
            ' background.
            Assert.Equal(-1, f.Liste_Timbres2.SelectedIndex)
            Assert.Equal(Drawing.Color.White, f.Liste_Timbres.BackColor)
        End Using
    End Sub

End Class
