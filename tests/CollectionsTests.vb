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
        ' Le rafraîchissement d'une année du catalogue (Collector.14) aussi : les tests remplissent
        ' les listes comme il le fait.
        Poser(f, "꿍끀", True)
        Return f
    End Function

    ''' <summary>Un champ privé de la fenêtre, tel que le catalogue le laisse.</summary>
    Private Shared Sub Poser(f As Object, Nom As String, Valeur As Object)
        f.GetType().GetField(Nom, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).SetValue(f, Valeur)
    End Sub

    Private Shared Function Champ(f As Object, Nom As String) As Object
        Return f.GetType().GetField(Nom, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(f)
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

    ''' <summary>
    ''' Les timbres d'une liste (Collection, Mancoliste ou Dispoliste) tels que le catalogue les
    ''' affiche pour l'année choisie : les numéros, leurs clefs, et le tableau des clefs de la liste.
    ''' </summary>
    Private Shared Sub Liste(f As Global.Collector.Collector, Numeros As ListBox, Cles As ListBox, Tableau As String, ParamArray Clefs() As Long)
        Annee(f)
        Dim t(Clefs.Length) As Object
        For i = 0 To Clefs.Length - 1
            Numeros.Items.Add(CStr(Lire("SELECT Numero FROM Timbres WHERE Clef = " & Clefs(i))))
            Cles.Items.Add(Clefs(i))
            t(i) = Clefs(i)
        Next
        Poser(f, Tableau, t)
        ' La Collection est la liste active dès qu'un pays est choisi (Collector.16) ; les tests
        ' qui ne choisissent ni pays ni lot la laissent active de même.
        If Numeros Is f.Liste_Timbres2 AndAlso Champ(f, "뀭꿿") Is Nothing Then Poser(f, "뀭꿿", "Standard")
    End Sub

    ''' <summary>
    ''' L'année choisie. Les traitements par année la resélectionnent, et Collector.14 relit alors ses
    ''' timbres par une requête cachée ; une année au texte vide le laisse ne rien faire, et les
    ''' listes gardent ce que le test y a mis.
    ''' </summary>
    Private Shared Sub Annee(f As Global.Collector.Collector)
        If f.Liste_Années.Items.Count = 0 Then f.Liste_Années.Items.Add("") : f.Liste_Années.SelectedIndex = 0
    End Sub

    <Fact>
    Public Sub AjouterUnNeufPuisUnOblitereAuxTimbresChoisis()
        ' Une Dispoliste existe déjà : la liste des lots n'est pas rechargée après l'ajout.
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, Lot) VALUES (1, 'France', '10', 2000, NULL), (2, 'France', '11', 2000, NULL), (3, 'France', '12', 2000, NULL), (4, 'France', '9', 1999, 'T.N')")
        Using m As New Donnees.Messages(), f = Demarrer()
            Catalogue(f, "France", "2000", "10", "11", "12")
            f.Liste_Timbres.SetSelected(0, True)
            f.Liste_Timbres.SetSelected(2, True)
            f.ToolStripMenu_AjoutNeuf.PerformClick()
            Assert.Equal(1L, Lire("SELECT NombreTotal FROM Timbres WHERE Clef = 1"))
            Assert.Equal("2", Mid(CStr(Lire("SELECT Etat FROM Timbres WHERE Clef = 1")), 6, 1))
            Assert.Equal(0L, Lire("SELECT NombreTotal FROM Timbres WHERE Clef = 2"))
            ' Le pays et l'année restent choisis dans le catalogue (Collector.14 les relit de ses listes).
            f.Choix_Pays = "France"
            Poser(f, "zx", "2000")
            f.ToolStripMenu_AjoutOblitéré.PerformClick()
            Assert.Equal(2L, Lire("SELECT NombreTotal FROM Timbres WHERE Clef = 3"))
            Assert.Equal(1L, Lire("SELECT NombreOblitere FROM Timbres WHERE Clef = 3"))
            Assert.Equal("5", Mid(CStr(Lire("SELECT Etat FROM Timbres WHERE Clef = 3")), 6, 1))
        End Using
    End Sub

    <Fact>
    Public Sub RetirerUnNeufPuisUnOblitereDeLaCollection()
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, NombreTotal, NombreOblitere, Etat, Prix) VALUES (1, 'France', '10', 2000, 3, 1, '0000010000', 5), (2, 'France', '11', 2000, 1, 1, '0000020000', 2)")
        Using m As New Donnees.Messages(), f = Demarrer()
            Liste(f, f.Liste_Timbres2, f.ListBox_Clés_Collection, "뀭꿤", 1, 2)
            f.Liste_Timbres2.SetSelected(0, True)
            f.EnleverUnTimbreNeufNToolStripMenuItem.PerformClick()
            ' 3 dont 1 oblitéré, moins un neuf : 2 dont 1 oblitéré.
            Assert.Equal(2L, Lire("SELECT NombreTotal FROM Timbres WHERE Clef = 1"))
            Assert.Equal(1L, Lire("SELECT NombreOblitere FROM Timbres WHERE Clef = 1"))
            f.Liste_Timbres2.ClearSelected()
            f.Liste_Timbres2.SetSelected(1, True)
            ' Le retrait repasse par le bouton C (Collector.53), dont la clé de liste est cachée ; le
            ' clic sur la Collection (Choix_pays_mat, Collector.16) la rend active de nouveau.
            Poser(f, "뀭꿿", "Standard")
            f.SoustraireUnTimbreOblitéréOblToolStripMenuItem.PerformClick()
            ' Le dernier exemplaire retiré : plus rien, chiffre d'état 0, prix 0.
            Assert.Equal("0:0:0000000000:0", Lire("SELECT NombreTotal || ':' || NombreOblitere || ':' || Etat || ':' || CAST(Prix AS INTEGER) FROM Timbres WHERE Clef = 2"))
        End Using
    End Sub

    <Fact>
    Public Sub SupprimerDesTimbresDeLaCollection()
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, NombreTotal, NombreOblitere, Etat, Prix) VALUES (1, 'France', '10', 2000, 3, 1, 'C000010000', 5), (2, 'France', '11', 2000, 1, 0, '0000010000', 2)")
        Using m As New Donnees.Messages(), f = Demarrer()
            Liste(f, f.Liste_Timbres2, f.ListBox_Clés_Collection, "뀭꿤", 1, 2)
            f.Liste_Timbres2.SetSelected(0, True)
            f.SupprimerDeLaCollectionToolStripMenuItem.PerformClick()
            ' Le timbre reste au catalogue, sans exemplaire ni valeur, chiffre d'état 0.
            Assert.Equal("0:0:C000000000:0", Lire("SELECT NombreTotal || ':' || NombreOblitere || ':' || Etat || ':' || CAST(Prix AS INTEGER) FROM Timbres WHERE Clef = 1"))
            Assert.Equal(1L, Lire("SELECT NombreTotal FROM Timbres WHERE Clef = 2"))
            Assert.Equal({"11"}, f.Liste_Timbres2.Items.Cast(Of Object).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub UnDoubleClicSurDesTimbresDuCatalogueLesRetireDeLaCollection()
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, NombreTotal, NombreOblitere, Etat, Prix) VALUES (1, 'France', '10', 2000, 3, 1, 'C000010000', 5), (2, 'France', '11', 2000, 1, 0, '0000020000', 2), (3, 'France', '12', 2000, 2, 0, '0000010000', 4)")
        Using m As New Donnees.Messages(), f = Demarrer()
            Annee(f)
            Catalogue(f, "France", "2000", "10", "11", "12")
            ' Les clefs des timbres de l'année, dans l'ordre de Liste_Timbres (Collector.14).
            Poser(f, "뀭꿛", New Object() {1L, 2L, 3L})
            f.Liste_Timbres.SetSelected(0, True)
            f.Liste_Timbres.SetSelected(2, True)
            GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.Liste_Timbres, {EventArgs.Empty})
            ' Les timbres choisis restent au catalogue, sans exemplaire ni valeur, chiffre d'état 0.
            Assert.Equal("0:0:C000000000:0,1:0:0000020000:2,0:0:0000000000:0", Lire("SELECT group_concat(NombreTotal || ':' || NombreOblitere || ':' || Etat || ':' || CAST(Prix AS INTEGER)) FROM (SELECT * FROM Timbres ORDER BY Clef)"))
        End Using
    End Sub

    <Fact>
    Public Sub LePanneauDeLaCollectionEnregistrePrixQuantitesEtatEtMontreLePourcentage()
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, CoteNeuf, CoteOblitere, NombreTotal, NombreOblitere, Etat, Prix) VALUES (1, 'France', '10', 2000, 4, 2, 1, 0, '0000010000', 0)")
        Using m As New Donnees.Messages(), f = Demarrer()
            Catalogue(f, "France", "2000", "10")
            f.Liste_Timbres.SetSelected(0, True)
            ' La fiche du timbre choisi (Collector.15) garde sa clef et remplit le panneau.
            Poser(f, "IdVignette", 1L)
            f.TextBox_Qualité_Sauve.Text = "0000010000"
            f.TextBox_CoteNeuf.Text = "4"
            f.TextBox_CoteOblitere.Text = "2"
            f.Onglets.SelectedIndex = 1
            f.TextBox_Valeur.Focus()
            f.TextBox_Valeur.Text = "15"
            f.ComboBox_NbNeuf.Text = "2"
            f.ComboBox_NbOblitere.Text = "1"
            f.ComboBox_Qualité.SelectedIndex = 3
            f.CheckBox_Série.Checked = True
            f.ComboBox_NbNeuf.Focus()
            ' 15 pour 2 neufs à 4 et 1 oblitéré à 2 : 150 % de la cote.
            Assert.Equal("(150%)", f.Label_Pourcent_Collection.Text)
            f.Onglets.SelectedIndex = 2
            f.Bouton_Valider_Collection.PerformClick()
            Assert.Equal("15:3:1:C000030000", Lire("SELECT CAST(Prix AS INTEGER) || ':' || NombreTotal || ':' || NombreOblitere || ':' || Etat FROM Timbres WHERE Clef = 1"))
        End Using
    End Sub

    <Fact>
    Public Sub UneLigneDeLaDispolisteSansExemplaireEstSupprimee()
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, Lot, NombreTotal, NombreOblitere) VALUES (1, 'France', '10', 2000, NULL, 2, 0), (2, 'France', '10', 2000, 'T.N', 1, 0)")
        Using m As New Donnees.Messages(), f = Demarrer()
            Catalogue(f, "France", "2000", "10")
            f.Liste_Timbres.SetSelected(0, True)
            Liste(f, f.ListBox_Dispoliste, f.ListBox_Clés_Dispoliste, "뀭뀄", 2)
            ' La fiche de la ligne choisie (Collector.15) garde sa clef.
            Poser(f, "IdLotEVT", 2L)
            f.ComboBox_NbNeuf2.Text = "0"
            f.ComboBox_NbOblitere2.Text = "0"
            f.Onglets.SelectedIndex = 2
            f.Bouton_Valider_Dispoliste.PerformClick()
            Assert.Equal(0L, Lire("SELECT COUNT(*) FROM Timbres WHERE Lot = 'T.N'"))
            Assert.Equal(2L, Lire("SELECT NombreTotal FROM Timbres WHERE Clef = 1"))
        End Using
    End Sub

    <Fact>
    Public Sub LesDoublesDeLaCollectionPassentDansLaDispoliste()
        ' Le timbre 1 a 3 exemplaires dont 1 oblitéré, le timbre 2 un seul ; le timbre 3 a déjà une
        ' ligne dans la Dispoliste (clef 4).
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, Lot, NombreTotal, NombreOblitere) VALUES (1, 'France', '10', 2000, NULL, 3, 1), (2, 'France', '11', 2000, NULL, 1, 0), (3, 'France', '12', 2000, NULL, 2, 2), (4, 'France', '12', 2000, 'T.N', 1, 0)")
        Using m As New Donnees.Messages(), f = Demarrer()
            Liste(f, f.Liste_Timbres2, f.ListBox_Clés_Collection, "뀭꿤", 1, 2, 3)
            Liste(f, f.ListBox_Dispoliste, f.ListBox_Clés_Dispoliste, "뀭뀄", 4)
            f.DANSLADISPOLISTEToolStripMenuItem.PerformClick()
            ' Chaque timbre garde un exemplaire, neuf de préférence.
            Assert.Equal("1:1:0,2:1:0,3:1:1", Lire("SELECT group_concat(Clef || ':' || NombreTotal || ':' || NombreOblitere) FROM Timbres WHERE Lot IS NULL"))
            Assert.Equal("10:2:1,12:2:1", Lire("SELECT group_concat(Numero || ':' || NombreTotal || ':' || NombreOblitere) FROM (SELECT * FROM Timbres WHERE Lot = 'T.N' ORDER BY Numero)"))
        End Using
    End Sub

    <Fact>
    Public Sub LesOblitteresEnTropPassentDansLaDispoliste()
        ' 5 exemplaires dont 3 oblitérés : 2 oblitérés passent dans la Dispoliste.
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, Lot, NombreTotal, NombreOblitere) VALUES (1, 'France', '10', 2000, NULL, 5, 3), (2, 'France', '9', 1999, 'T.N', 1, 0)")
        Using m As New Donnees.Messages(), f = Demarrer()
            Liste(f, f.Liste_Timbres2, f.ListBox_Clés_Collection, "뀭꿤", 1)
            f.DéplacerLesDoublesOblVersLaDispolisteToolStripMenuItem.PerformClick()
            Assert.Equal("3:1", Lire("SELECT NombreTotal || ':' || NombreOblitere FROM Timbres WHERE Clef = 1"))
            Assert.Equal("2:2", Lire("SELECT NombreTotal || ':' || NombreOblitere FROM Timbres WHERE Lot = 'T.N' AND Numero = '10'"))
        End Using
    End Sub

    <Fact>
    Public Sub LesNeufsEnTropPassentDansLaDispoliste()
        ' 6 exemplaires dont 2 oblitérés : 3 des 4 neufs passent dans la Dispoliste.
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, Lot, NombreTotal, NombreOblitere) VALUES (1, 'France', '10', 2000, NULL, 6, 2), (2, 'France', '9', 1999, 'T.N', 1, 0)")
        Using m As New Donnees.Messages(), f = Demarrer()
            Liste(f, f.Liste_Timbres2, f.ListBox_Clés_Collection, "뀭꿤", 1)
            f.DéplacerLesDoublesNVersLaDispolisteToolStripMenuItem.PerformClick()
            Assert.Equal("3:2", Lire("SELECT NombreTotal || ':' || NombreOblitere FROM Timbres WHERE Clef = 1"))
            Assert.Equal("3:0", Lire("SELECT NombreTotal || ':' || NombreOblitere FROM Timbres WHERE Lot = 'T.N' AND Numero = '10'"))
        End Using
    End Sub

    <Fact>
    Public Sub LaValeurDesTimbresChoisisSuitLeTauxOuLePrixDeLaDescription()
        ' 3 neufs cotés 2 et 2 oblitérés cotés 1,5 ; puis 4 exemplaires à « 50c ».
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, CoteNeuf, CoteOblitere, NombreTotal, NombreOblitere, ValeurCouleur) VALUES (1, 'France', '10', 2000, 2, 1.5, 5, 2, 'rouge'), (2, 'France', '11', 2000, 9, 9, 4, 1, '50c bleu')")
        Using m As New Donnees.Messages(), f = Demarrer()
            Liste(f, f.Liste_Timbres2, f.ListBox_Clés_Collection, "뀭꿤", 1, 2)
            f.Liste_Timbres2.SetSelected(0, True)
            f.ToolStripComboBox1.SelectedIndex = 3
            f.AffecterLesPrixÀLaCollectionToolStripMenuItem.PerformClick()
            ' (3 × 2 + 2 × 1,5) à 50 %.
            Assert.Equal(4.5, Lire("SELECT Prix FROM Timbres WHERE Clef = 1"))
            f.Liste_Timbres2.ClearSelected()
            f.Liste_Timbres2.SetSelected(1, True)
            f.ToolStripComboBox1.SelectedIndex = 0
            f.AffecterLesPrixÀLaCollectionToolStripMenuItem.PerformClick()
            Assert.Equal(2.0, Lire("SELECT Prix FROM Timbres WHERE Clef = 2"))
        End Using
    End Sub

    <Fact>
    Public Sub LaValeurSeCalculeSurLaMancolisteQuandLeLotTPEstChoisi()
        ' Le timbre 10 est en collection (clef 1) et dans la Mancoliste (clef 2, lot T.P).
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, Lot, CoteNeuf, CoteOblitere, NombreTotal, NombreOblitere, Prix) VALUES (1, 'France', '10', 2000, NULL, 2, 1, 1, 0, 7), (2, 'France', '10', 2000, 'T.P', 2, 1, 3, 1, 0)")
        Using m As New Donnees.Messages(), f = Demarrer()
            ' Le lot T.P rend la Mancoliste active (Collector.16).
            f.Liste_Lots_Thèmes.SelectedItem = "T.P"
            Liste(f, f.Liste_Timbres2, f.ListBox_Clés_Collection, "뀭꿤", 1)
            Liste(f, f.ListBox_Mancoliste, f.ListBox_Clés_Mancoliste, "뀭뀔", 2)
            f.Liste_Timbres2.SetSelected(0, True)
            f.ListBox_Mancoliste.SetSelected(0, True)
            f.ToolStripComboBox1.SelectedIndex = 1
            f.AffecterLesPrixÀLaCollectionToolStripMenuItem.PerformClick()
            ' 2 neufs à 2 et 1 oblitéré à 1, à 100 % ; la ligne de la Collection garde son prix.
            Assert.Equal("7,5", Lire("SELECT group_concat(CAST(Prix AS INTEGER), ',') FROM (SELECT Prix FROM Timbres ORDER BY Clef)"))
        End Using
    End Sub

    <Fact>
    Public Sub UnExemplaireSeRetireDUneEntreeDeLaMancolisteDansSonPanneau()
        ' L'entrée de la Mancoliste (clef 2) a 3 exemplaires dont 1 oblitéré.
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, Lot, NombreTotal, NombreOblitere) VALUES (1, 'France', '10', 2000, NULL, 1, 0), (2, 'France', '10', 2000, 'T.P', 3, 1)")
        Using m As New Donnees.Messages(), f = Demarrer()
            f.Liste_Lots_Thèmes.SelectedItem = "T.P"
            Liste(f, f.ListBox_Mancoliste, f.ListBox_Clés_Mancoliste, "뀭뀔", 2)
            f.ListBox_Mancoliste.SetSelected(0, True)
            f.TextBox_Année.Text = "2000"
            ' Un neuf de moins, saisi dans le panneau de la Mancoliste (Collector.67, à la sortie).
            f.Onglets.SelectedIndex = 1
            f.ComboBox_NbNeuf1.Focus()
            f.ComboBox_NbNeuf1.Text = "1"
            f.ComboBox_NbOblitere1.Text = "1"
            f.TextBox_Valeur1.Focus()
            Assert.Equal("2:1,1:0", Lire("SELECT group_concat(NombreTotal || ':' || NombreOblitere) FROM (SELECT * FROM Timbres ORDER BY Clef DESC)"))
        End Using
    End Sub

    <Fact>
    Public Sub LaCaseSerieMarqueLaDispolisteQuandLeLotTNEstChoisi()
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, Lot, NombreTotal, Etat) VALUES (1, 'France', '10', 2000, NULL, 1, '0000010000'), (2, 'France', '10', 2000, 'T.N', 1, '0000010000')")
        Using m As New Donnees.Messages(), f = Demarrer()
            f.Liste_Lots_Thèmes.SelectedItem = "T.N"
            Liste(f, f.Liste_Timbres2, f.ListBox_Clés_Collection, "뀭꿤", 1)
            Liste(f, f.ListBox_Dispoliste, f.ListBox_Clés_Dispoliste, "뀭뀄", 2)
            f.Liste_Timbres2.SetSelected(0, True)
            f.ListBox_Dispoliste.SetSelected(0, True)
            GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.CheckBox_SérieDispo, {EventArgs.Empty})
            ' Seule l'entrée choisie de la Dispoliste change sa marque de série.
            Assert.Equal("0000010000,C000010000", Lire("SELECT group_concat(Etat) FROM (SELECT Etat FROM Timbres ORDER BY Clef)"))
        End Using
    End Sub

    <Fact>
    Public Sub LaPageDesCollectionsMontreLesStatistiquesDuPaysChoisi()
        ' 3 timbres de France au catalogue, 2 en collection dont une série ; une ligne de la
        ' Dispoliste n'est pas comptée.
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, Lot, NombreTotal, Etat) VALUES (1, 'France', '10', 2000, NULL, 1, 'C000010000'), (2, 'France', '11', 2000, NULL, 2, '0000010000'), (3, 'France', '12', 2000, NULL, 0, 'C000000000'), (4, 'France', '10', 2000, 'T.N', 1, '0000010000'), (5, 'Belgique', '1', 2000, NULL, 1, '0000010000')")
        Using m As New Donnees.Messages(), f = Demarrer()
            ' Le pays choisi au catalogue.
            Try
                f.Liste_Pays.SelectedItem = "France"
            Catch ex As Exception
                ' Sur cette branche, la liste des années du pays (Collector.14) tient sur des chaînes cachées.
            End Try
            f.Onglets.SelectedIndex = 2
            f.ActiveControl = f.Bouton_Valider_Collection
            Assert.Equal("Pays : France", f.Label_Titre_Pays.Text)
            Assert.Equal("Sélection France : 3 timbres", f.Label_NbTimbres_Pays.Text)
            Assert.Equal("Séries : 2 au catalogue, 1 en collection.", f.Label_EtatPays.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LaCaseSerieMarqueLesEntreesChoisiesDeLaCollection()
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, NombreTotal, Etat) VALUES (1, 'France', '10', 2000, 1, '0000010000'), (2, 'France', '11', 2000, 1, 'C000010000'), (3, 'France', '12', 2000, 1, '0000010000')")
        Using m As New Donnees.Messages(), f = Demarrer()
            Liste(f, f.Liste_Timbres2, f.ListBox_Clés_Collection, "뀭꿤", 1, 2, 3)
            f.Liste_Timbres2.SetSelected(0, True)
            f.Liste_Timbres2.SetSelected(1, True)
            GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.CheckBox_Série, {EventArgs.Empty})
            ' La marque de série (1er caractère de l'état) s'inverse sur les entrées choisies.
            Assert.Equal("C000010000,0000010000,0000010000", Lire("SELECT group_concat(Etat) FROM (SELECT Etat FROM Timbres ORDER BY Clef)"))
        End Using
    End Sub

    <Fact>
    Public Sub LeNomDeLUtilisateurSeSaisitSurSonEtiquette()
        Using f = Demarrer()
            ' La boîte de saisie (InputBox) reçoit le nom, puis OK.
            Dim t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each g As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If g IsNot f AndAlso g.Controls.OfType(Of TextBox).Any() Then
                                           g.Controls.OfType(Of TextBox).First().Text = "  Jean de la Fontaine et ses fables  "
                                           g.Controls.OfType(Of Button).First().PerformClick()
                                       End If
                                   Next
                               End Sub
            t.Start()
            GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.Label_Compte, {EventArgs.Empty})
            t.Stop()
            ' Sans les espaces autour, limité à 20 caractères.
            Assert.Equal("Jean de la Fontaine ", f.Label_Compte.Text)
            Assert.Equal("Jean de la Fontaine ", f.TextBox_Pseudo.Text)
        End Using
    End Sub

    ''' <summary>L'article du menu (clic droit) de la liste qui porte ce texte.</summary>
    Private Shared Function Article(ByVal Liste As ListBox, ByVal Texte As String) As ToolStripItem
        Return Liste.ContextMenuStrip.Items.Cast(Of ToolStripItem).First(Function(a) a.Text = Texte)
    End Function

    <Fact>
    Public Sub SupprimerDesTimbresDeLaMancolisteParSonMenu()
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, Lot, NombreTotal) VALUES (1, 'France', '10', 2000, 'T.P', 1), (2, 'France', '11', 2000, 'T.P', 1), (3, 'France', '11', 2000, NULL, 1)")
        Using m As New Donnees.Messages(), f = Demarrer()
            f.Liste_Lots_Thèmes.SelectedItem = "T.P"
            Liste(f, f.ListBox_Mancoliste, f.ListBox_Clés_Mancoliste, "뀭뀔", 1, 2)
            f.ListBox_Mancoliste.SetSelected(1, True)
            Article(f.ListBox_Mancoliste, Global.Collector.Collector.résEtg.Code_Langue(828)).PerformClick()
            ' La ligne de la Mancoliste est supprimée ; le timbre de la Collection reste.
            Assert.Equal("1,3", Lire("SELECT group_concat(Clef) FROM (SELECT Clef FROM Timbres ORDER BY Clef)"))
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub SupprimerDesTimbresDeLaDispolisteParSonMenu()
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, Lot, NombreTotal) VALUES (1, 'France', '10', 2000, 'T.N', 1), (2, 'France', '10', 2000, NULL, 2)")
        Using m As New Donnees.Messages(), f = Demarrer()
            f.Liste_Lots_Thèmes.SelectedItem = "T.N"
            Liste(f, f.ListBox_Dispoliste, f.ListBox_Clés_Dispoliste, "뀭뀄", 1)
            f.ListBox_Dispoliste.SetSelected(0, True)
            Article(f.ListBox_Dispoliste, Global.Collector.Collector.résEtg.Code_Langue(829)).PerformClick()
            Assert.Equal("2", CStr(Lire("SELECT group_concat(Clef) FROM Timbres")))
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub EnleverUnNeufSansTimbreChoisiNeChangeRien()
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, NombreTotal, NombreOblitere, Etat) VALUES (1, 'France', '10', 2000, 2, 0, '0000020000')")
        Using m As New Donnees.Messages(), f = Demarrer()
            ' Une année est choisie au catalogue, aucun timbre dans la Collection.
            Liste(f, f.Liste_Timbres2, f.ListBox_Clés_Collection, "뀭꿤", 1)
            f.EnleverUnTimbreNeufNToolStripMenuItem.PerformClick()
            Assert.Equal("2:0:0000020000", Lire("SELECT NombreTotal || ':' || NombreOblitere || ':' || Etat FROM Timbres"))
            Assert.Equal(0, f.Liste_Années.SelectedIndex)
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub UnTimbreQuiNAQueDesNeufsPorteLeMemeChiffreDEtatQuIlLesRecoiveOuPerdeSesOblitteres()
        ' Le timbre 1 reçoit un neuf ; le timbre 2, un neuf et un oblitéré, perd son oblitéré.
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, NombreTotal, NombreOblitere, Etat) VALUES (1, 'France', '10', 2000, 0, 0, NULL), (2, 'France', '11', 2000, 2, 1, '0000050000')")
        Using m As New Donnees.Messages(), f = Demarrer()
            Catalogue(f, "France", "2000", "10")
            f.Liste_Timbres.SetSelected(0, True)
            f.ToolStripMenu_AjoutNeuf.PerformClick()
            Liste(f, f.Liste_Timbres2, f.ListBox_Clés_Collection, "뀭꿤", 2)
            f.Liste_Timbres2.SetSelected(0, True)
            f.SoustraireUnTimbreOblitéréOblToolStripMenuItem.PerformClick()
            Assert.Equal("1:0:0000020000,1:0:0000020000", Lire("SELECT group_concat(NombreTotal || ':' || NombreOblitere || ':' || Etat) FROM (SELECT * FROM Timbres ORDER BY Clef)"))
        End Using
    End Sub

    <Fact>
    Public Sub InverserLaSelectionDeLaMancolisteLaMontreCommeSonBouton()
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, Lot) VALUES (1, 'France', '10', 2000, 'T.P'), (2, 'France', '11', 2000, 'T.P')")
        Using m As New Donnees.Messages(), f = Demarrer()
            Liste(f, f.ListBox_Mancoliste, f.ListBox_Clés_Mancoliste, "뀭뀔", 1, 2)
            Poser(f, "뀭꿿", "Special_TP")
            f.ListBox_Mancoliste.SetSelected(0, True)
            f.ToolStripMenu_Inverser.PerformClick()
            Assert.Equal({"11"}, f.ListBox_Mancoliste.SelectedItems.Cast(Of Object).ToArray())
            ' La Mancoliste est montrée comme par son bouton M, avec son total.
            Assert.Equal("2 photos dans la collection.", f.Total_Timbre.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LaCollectionVideeParUnDoubleClicEstMontree()
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Numero, Année, NombreTotal, NombreOblitere, Etat, Prix) VALUES (1, 'France', '10', 2000, 1, 0, '0000010000', 5)")
        Using m As New Donnees.Messages(), f = Demarrer()
            Catalogue(f, "France", "2000", "10")
            Liste(f, f.Liste_Timbres2, f.ListBox_Clés_Collection, "뀭꿤", 1)
            Poser(f, "뀭꿛", New Object() {1L})
            f.Liste_Timbres.SetSelected(0, True)
            GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.Liste_Timbres, {EventArgs.Empty})
            ' Le dernier timbre de la Collection retiré : le timbre reste choisi au catalogue et la
            ' Collection, vide, est montrée.
            Assert.Empty(f.Liste_Timbres2.Items)
            Assert.Equal(0, f.Liste_Timbres.SelectedIndex)
            Assert.Equal("0 photos triées.", f.Total_Timbre.Text)
        End Using
    End Sub

End Class
