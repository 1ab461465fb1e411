Imports System.IO
Imports System.Reflection
Imports System.Drawing

''' <summary>
''' L'onglet des recherches : les recherches par critère (types 15 et 17 à 30, Collector.20), la
''' grille des résultats avec ses images et son résumé, la modification d'une case, le +1/−1 du menu
''' de la grille, le filtre sur les neufs et oblitérés, et les exports (Excel, texte, page HTML).
''' </summary>
Public Class RecherchesTests

    ''' <summary>
    ''' Image folder of the data. Only the France and Belgique subfolders are removed before each
    ''' test.
    ''' </summary>
    Private ReadOnly Images As String = Path.Combine(Donnees.Dossier, "Images")

    Public Sub New()
        Donnees.Repartir()
        Donnees.EcrireRegistre(Global.Collector.Trad.StockCar(462), Today.AddDays(-3).ToString("yyyy-MM-dd"))
        For Each Nom_Pays As String In New String() {"France", "Belgique"}
            ' Leaves no image behind for 12, so a test must call ImageDu12 to have one.
            If Directory.Exists(Path.Combine(Images, Nom_Pays)) Then Directory.Delete(Path.Combine(Images, Nom_Pays), True)
        Next
        ' France : 12 (2 neufs, 1 oblitéré), 13 (aucun) ; Belgique : 7 (1 neuf).
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Lot, Numero, Année, DateTimbre, ValeurCouleur, Description, CoteNeuf, CoteOblitere, NombreTotal, NombreOblitere, Dessinateur, Dentelure) VALUES " &
                         "(1, 'France', 'Europa', '12', 1990, '1990-05-05', '1F rouge', 'Marianne', 2, 1, 3, 1, 'Durand', '13'), " &
                         "(2, 'France', 'Europa', '13', 1991, '1991-06-06', '2F bleu', 'Cérès', 4, 2, 0, 0, 'Dupont', '14'), " &
                         "(3, 'Belgique', NULL, '7', 1990, '1990-05-05', '5c', 'Lion', 1, 1, 1, 0, 'Durand', '13')")
    End Sub

    ''' <summary>
    ''' Le démarrage derrière la licence, l'onglet des recherches (sa liste des pays et des lots
    ''' remplie à son affichage), la France choisie avec toutes ses années.
    ''' </summary>
    Private Shared Function Ouvrir(Optional ByVal Choix As String = "France") As Global.Collector.Collector
        ' Each call opens a fresh main window that the caller disposes.
        Dim f As New Global.Collector.Collector()
        f.Show()
        Application.DoEvents()
        ' Index 4 is the search tab. DoEvents lets its display handler fill the country and lot
        ' list before a choice is made.
        f.Onglets.SelectedIndex = 4
        Application.DoEvents()
        ' IndexOf returns −1 for an unknown name, which leaves nothing selected.
        f.ListBox_Pays_Lots.SelectedIndex = f.ListBox_Pays_Lots.Items.IndexOf(Choix)
        ' Setting SelectedIndex does not raise Click, so the click is raised by hand to load that
        ' choice's years.
        Cliquer(f.ListBox_Pays_Lots)
        ' Clearing first ensures index 0, "Tous les Lots", ends up as the only year selected.
        f.ListBox_Années.ClearSelected()
        f.ListBox_Années.SelectedIndex = 0
        Return f
    End Function

    ''' <summary>Choisit un type de recherche, saisit le critère et clique sur Rechercher.</summary>
    Private Shared Sub Chercher(ByVal f As Global.Collector.Collector, ByVal Type As Integer, ByVal Critere As String)
        ' The type is the row index in the search list, e.g. 17 for a number search.
        f.ListBox_Recherches.SelectedIndex = Type
        f.Texte_NumeroLot.Text = Critere
        f.Bouton_Rechercher.PerformClick()
        ' Lets the grid, images and summary finish updating before assertions.
        Application.DoEvents()
    End Sub

    Private Shared Function Numeros(ByVal f As Global.Collector.Collector) As String()
        ' Column 1 holds the stamp number. Hidden rows are skipped because the filter hides rows
        ' instead of removing them.
        Return f.DataGrid_Listes.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible).Select(Function(r) CStr(r.Cells(1).Value)).ToArray()
    End Function

    ''' <summary>Un clic de l'utilisateur sur un contrôle (son événement Click).</summary>
    Private Shared Sub Cliquer(ByVal c As Control)
        ' OnClick is protected, so reflection raises the same Click handlers as a user click.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>L'utilisateur clique sur une case de la grille, en remplace le texte et valide.</summary>
    Private Shared Sub Saisir(ByVal f As Global.Collector.Collector, ByVal Colonne As Integer, ByVal Ligne As Integer, ByVal Texte As String)
        ' The click lands 5 pixels inside the cell's top-left corner. A cell out of view gives an
        ' empty rectangle, so the click would miss it.
        Dim Case_ = f.DataGrid_Listes.GetCellDisplayRectangle(Colonne, Ligne, False)
        Dim Souris As New MouseEventArgs(MouseButtons.Left, 1, Case_.X + 5, Case_.Y + 5, 0)
        For Each Evenement In {"OnMouseDown", "OnMouseUp"}
            GetType(DataGridView).GetMethod(Evenement, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.DataGrid_Listes, New Object() {Souris})
        Next
        ' BeginEdit(True) also selects the existing text. The assertions make a refused edit fail
        ' right here.
        Assert.True(f.DataGrid_Listes.BeginEdit(True))
        f.DataGrid_Listes.EditingControl.Text = Texte
        ' Committing the edit is what triggers saving to the table.
        Assert.True(f.DataGrid_Listes.EndEdit())
        Application.DoEvents()
    End Sub

    ''' <summary>L'image du timbre 12 de France, 40 × 20.</summary>
    Private Sub ImageDu12()
        Directory.CreateDirectory(Path.Combine(Images, "France"))
        Using b As New Bitmap(40, 20)
            ' A blank 40 × 20 JPEG named after the stamp number, in the France folder.
            b.Save(Path.Combine(Images, "France", "12.jpg"), Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

    <Fact>
    Public Sub UnTypeDeRechercheRemplitLaGrilleSesImagesEtSonResume()
        ImageDu12()
        Using m As New Donnees.Messages(), f = Ouvrir()
            ' Forty search types are offered.
            Assert.Equal(40, f.ListBox_Recherches.Items.Count)
            f.CheckBox_Affichage_Images.Checked = True
            f.CheckBox_Images_Selection.Checked = True
            Chercher(f, 17, "1*")
            Assert.Equal({"12", "13"}, Numeros(f))
            Assert.True(f.DataGrid_Listes.Columns(19).Visible)
            ' L'image du 12 réduite à la case (100 × 64 au plus), celle qui remplace l'image absente du 13.
            Assert.Equal(New Size(100, 50), CType(f.DataGrid_Listes.Item(19, 0).Value, Image).Size)
            Assert.Equal(New Size(64, 64), CType(f.DataGrid_Listes.Item(19, 1).Value, Image).Size)
            ' Column 11 shows neufs = 3 total − 1 oblitéré = 2.
            Assert.Equal(2D, f.DataGrid_Listes.Item(11, 0).Value)
            ' Column 13 holds 5, which equals 2 neufs × CoteNeuf 2 + 1 oblitéré × CoteOblitere 1.
            Assert.Equal(5D, f.DataGrid_Listes.Item(13, 0).Value)
            Assert.StartsWith(" France - Tous les Lots - Numéro égal au critère (N°s utilisés):" & vbTab & "2 - Cotations en ", f.TextBox_Résultat.Text)
            ' The summary is also kept in Texte_Temp2, which lets a later click restore it.
            Assert.Equal(f.TextBox_Résultat.Text, f.Texte_Temp2)
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub UnAutreChoixDAnneesRelanceLaRechercheEtAfficheSaReference()
        Using m As New Donnees.Messages(), f = Ouvrir()
            Chercher(f, 17, "1*")
            ' Changing the year selection alone relaunches the search, without Rechercher being
            ' clicked.
            f.ListBox_Années.SelectedIndex = 1
            ' 1990 choisie avec « Tous les Lots », qui l'emporte : la recherche relancée, son résumé gardé.
            Assert.Equal({"12", "13"}, Numeros(f))
            Assert.StartsWith(" France - Tous les Lots - Numéro égal au critère (N°s utilisés):" & vbTab & "2 - ", f.Texte_Temp2)
            ' After the relaunch the box shows the search reference, ending with the collection
            ' files folder.
            Assert.Equal("Pays France Tous les Lots Numéro égal au critère (N°s utilisés) - " & vbTab & "_VD_" & Donnees.Dossier & "\Collecteur_Files_Coll", f.TextBox_Résultat.Text)
            ' OnMouseClick is protected, so reflection simulates the click that brings back the
            ' summary kept in Texte_Temp2.
            GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.TextBox_Résultat, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
            Assert.Equal(f.Texte_Temp2, f.TextBox_Résultat.Text)
        End Using
    End Sub

    <Theory>
    <InlineData(18, "12", "13")>
    <InlineData(20, "2", "12")>
    <InlineData(22, "0", "13")>
    <InlineData(23, "13", "13")>
    <InlineData(24, "14", "12")>
    <InlineData(25, "1F RÔUGÉ", "12")>
    <InlineData(28, "13"",""7"",""12", "12|13")>
    <InlineData(29, "05/05/1990", "12")>
    <InlineData(19, "01/06/1990", "12")>
    <InlineData(30, "01/06/1990", "13")>
    <InlineData(30, "31/12/1990", "13")>
    <InlineData(9, "MAR*", "12")>
    <InlineData(10, "mar*", "13")>
    Public Sub LesRecherchesParCritereComparentLeCritereSaisi(ByVal Type As Integer, ByVal Critere As String, ByVal Attendus As String)
        Using m As New Donnees.Messages(), f = Ouvrir()
            Chercher(f, Type, Critere)
            ' The expected numbers are separated by "|", e.g. "12|13" gives two values that must
            ' match the visible rows in grid order.
            Assert.Equal(Attendus.Split("|"c), Numeros(f))
        End Using
    End Sub

    <Fact>
    Public Sub SansCritereLaRechercheAttendLaSaisie()
        Using m As New Donnees.Messages(), f = Ouvrir()
            ' An empty criterion loads no row and leaves the input and the button usable.
            Chercher(f, 17, "")
            Assert.Equal(0, f.DataGrid_Listes.RowCount)
            Assert.True(f.Texte_NumeroLot.Enabled)
            Assert.True(f.Bouton_Rechercher.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub UneCaseModifieeEstEnregistree()
        Using m As New Donnees.Messages(), f = Ouvrir()
            Chercher(f, 17, "12")
            ' Le 12 a un oblitéré : il ne manque pas.
            Assert.Contains("Stocks: 1 possédés et  0 ", f.TextBox_Résultat.Text)
            ' Column 3 is the colour and value field. The edit is saved on the row Clef 1 only.
            Saisir(f, 3, 0, "1F vermillon")
            Assert.Equal("1F vermillon", Lire("SELECT ValeurCouleur FROM Timbres WHERE Clef = 1"))
            ' Les neufs (colonne 11) : le total devient neufs + oblitérés, la valeur est recalculée.
            Saisir(f, 11, 0, "4")
            ' 4 neufs + 1 oblitéré = 5 in NombreTotal, while NombreOblitere stays 1.
            Assert.Equal(5L, Lire("SELECT NombreTotal FROM Timbres WHERE Clef = 1"))
            Assert.Equal(1L, Lire("SELECT NombreOblitere FROM Timbres WHERE Clef = 1"))
            ' The value becomes 4 × CoteNeuf 2 + 1 × CoteOblitere 1 = 9.
            Assert.Equal(9D, f.DataGrid_Listes.Item(13, 0).Value)
            Assert.Contains(":" & vbTab & "1 références", f.TextBox_Résultat.Text)
            ' Une taille de pochette hors des limites (300 × 300 au plus) est effacée.
            Saisir(f, 9, 0, "365x25")
            ' 365 exceeds the 300 limit, so Position is set to NULL.
            Assert.IsType(Of DBNull)(Lire("SELECT Position FROM Timbres WHERE Clef = 1"))
            ' The other row is left untouched.
            Assert.Equal("2F bleu", Lire("SELECT ValeurCouleur FROM Timbres WHERE Clef = 2"))
        End Using
    End Sub

    ' La recherche 10 : le prix suit les nombres saisis, et eux seuls.
    <Fact>
    Public Sub AvecLaRecherche10LePrixSuitLesNombresSaisis()
        ' The price of the 13 is fixed at 7, to see which edits change it.
        Donnees.Executer("UPDATE Timbres SET Prix = 7 WHERE Clef = 2")
        Using m As New Donnees.Messages(), f = Ouvrir()
            Chercher(f, 10, "mar*")
            Saisir(f, 3, 0, "2F azur")
            Assert.Equal("2F azur", Lire("SELECT ValeurCouleur FROM Timbres WHERE Clef = 2"))
            ' A colour edit leaves the price at 7.
            Assert.Equal(7.0, Lire("SELECT Prix FROM Timbres WHERE Clef = 2"))
            Saisir(f, 11, 0, "2")
            ' The expected 8 equals 2 neufs × CoteNeuf 4 + 0 oblitéré × CoteOblitere 2. Column 7
            ' of the grid shows the same price.
            Assert.Equal(8.0, Lire("SELECT Prix FROM Timbres WHERE Clef = 2"))
            Assert.Equal(8D, f.DataGrid_Listes.Item(7, 0).Value)
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub UnNeufOuUnOblitereDePlusSurLaLigne()
        Using m As New Donnees.Messages(), f = Ouvrir()
            Chercher(f, 17, "1*")
            ' Row 1 is the 13. Making it current aims the menu items at that row alone.
            f.DataGrid_Listes.CurrentCell = f.DataGrid_Listes.Item(1, 1)
            f.ToolStripGrille_AjoutNeuf.PerformClick()
            f.ToolStripGrille_AjoutOblit.PerformClick()
            ' One neuf and one oblitéré added: total 0 → 2, oblitérés 0 → 1.
            Assert.Equal(2L, Lire("SELECT NombreTotal FROM Timbres WHERE Clef = 2"))
            Assert.Equal(1L, Lire("SELECT NombreOblitere FROM Timbres WHERE Clef = 2"))
            ' The 12 keeps its total of 3.
            Assert.Equal(3L, Lire("SELECT NombreTotal FROM Timbres WHERE Clef = 1"))
            Assert.Equal(1D, f.DataGrid_Listes.Item(11, 1).Value)
            Assert.Equal(1D, f.DataGrid_Listes.Item(12, 1).Value)
            ' La base refuse la mise à jour : l'erreur est montrée et la ligne garde ses nombres.
            Donnees.Executer("CREATE TRIGGER Refus BEFORE UPDATE ON Timbres BEGIN SELECT RAISE(ABORT, 'Mise à jour refusée'); END")
            f.ToolStripGrille_AjoutNeuf.PerformClick()
            f.ToolStripGrille_AjoutOblit.PerformClick()
            ' Both refused clicks leave the grid at 1 neuf and 1 oblitéré, and each of the two
            ' failures showed one message.
            Assert.Equal(1D, f.DataGrid_Listes.Item(11, 1).Value)
            Assert.Equal(1D, f.DataGrid_Listes.Item(12, 1).Value)
            Assert.Equal(2L, Lire("SELECT NombreTotal FROM Timbres WHERE Clef = 2"))
            Assert.Equal(2, m.Textes.Count)
        End Using
    End Sub

    <Fact>
    Public Sub LeFiltreGardeLesLignesSelonLesNeufsEtOblitereEtRefaitLeResume()
        Using m As New Donnees.Messages(), f = Ouvrir()
            Chercher(f, 17, "1*")
            ' Filter 3 keeps only the 13, and the summary is redone for that single row. Filter 0
            ' shows both rows again.
            f.ComboBox_Filtrer_Recherche.SelectedIndex = 3
            f.Button_Filtre.PerformClick()
            Assert.Equal({"13"}, Numeros(f))
            Assert.Contains(":" & vbTab & "1 références", f.TextBox_Résultat.Text)
            f.ComboBox_Filtrer_Recherche.SelectedIndex = 0
            f.Button_Filtre.PerformClick()
            Assert.Equal({"12", "13"}, Numeros(f))
        End Using
    End Sub

    <Fact>
    Public Sub PlusEtMoinsUnSurToutesLesLignesAffichees()
        Using m As New Donnees.Messages(), f = Ouvrir()
            Chercher(f, 17, "1*")
            ' Seul le 12 a des neufs : le filtre cache le 13, que le +1 ne touche donc pas.
            f.ComboBox_Filtrer_Recherche.SelectedIndex = 7
            f.Button_Filtre.PerformClick()
            f.ToolStripGrille_NeufTous.PerformClick()
            ' The 12 goes from 3 to 4. The hidden 13 stays at 0.
            Assert.Equal(4L, Lire("SELECT NombreTotal FROM Timbres WHERE Clef = 1"))
            Assert.Equal(0L, Lire("SELECT NombreTotal FROM Timbres WHERE Clef = 2"))
            ' La grille est relue : toutes les lignes, les neufs à jour.
            Assert.Equal({"12", "13"}, Numeros(f))
            ' The grid now shows 4 − 1 = 3 neufs for the 12.
            Assert.Equal(3D, f.DataGrid_Listes.Item(11, 0).Value)
            f.ToolStripGrille_OblitTous.PerformClick()
            f.ToolStripGrille_SoustraireOblitTous.PerformClick()
            f.ToolStripGrille_SoustraireOblitTous.PerformClick()
            f.ToolStripGrille_SoustraireNeufTous.PerformClick()
            ' 12 : 3 neufs + 1 oblitéré → +1 − 2 oblitérés (jamais sous zéro) → 2 neufs, 0 oblitéré.
            Assert.Equal(2L, Lire("SELECT NombreTotal FROM Timbres WHERE Clef = 1"))
            Assert.Equal(0L, Lire("SELECT NombreOblitere FROM Timbres WHERE Clef = 1"))
            ' The 13 gets 1 oblitéré, loses it, then stays at 0 through the second subtraction and
            ' the neuf subtraction.
            Assert.Equal(0L, Lire("SELECT NombreTotal FROM Timbres WHERE Clef = 2"))
            Assert.Equal(0L, Lire("SELECT NombreOblitere FROM Timbres WHERE Clef = 2"))
        End Using
    End Sub

    <Fact>
    Public Sub LExportExcelEcritLesLignesAfficheesLeursImagesEtLesTotaux()
        ImageDu12()
        Using m As New Donnees.Messages(), f = Ouvrir()
            Chercher(f, 17, "1*")
            f.ComboBox_Filtrer_Recherche.SelectedIndex = 7
            f.Button_Filtre.PerformClick()
            ' The export is written as an XML spreadsheet, Export.xml, in the data folder, with
            ' one worksheet per country.
            f.Bouton_Exportxls.PerformClick()
            Dim Export = Path.Combine(Donnees.Dossier, "Export.xml")
            Dim Xml = File.ReadAllText(Export)
            Assert.Contains("ss:Name=""FRANCE""", Xml)
            ' Only the row shown after filtering is exported: the 12 is present, the 13 absent.
            Assert.Contains(">12</Data>", Xml)
            Assert.DoesNotContain(">13</Data>", Xml)
            ' Le titre, le résumé coupé à la tabulation, une image réduite par ligne, la ligne des totaux.
            Assert.Contains("> FRANCE - Tous les Lots (timbres : 1)</Data>", Xml)
            Assert.Contains("> 1 références - cotes neuf : ", Xml)
            ' The side file lists one image per exported row, here one line.
            Assert.Equal(1, File.ReadAllLines(Path.ChangeExtension(Export, ".images.txt")).Length)
            Assert.DoesNotContain("Image absente", Xml)
            ' The totals row sums the single data row just above it.
            Assert.Contains("ss:Formula=""=SUM(R[-1]C:R[-1]C)""", Xml)
            Assert.True(f.DataGrid_Listes.Enabled)
            ' The export shows one message, and the grid is enabled again afterwards.
            Assert.Equal(1, m.Textes.Count)
        End Using
    End Sub

    <Fact>
    Public Sub LExportTexteEcritLeResumeEtLesLignesAffichees()
        Dim Fichier = Path.Combine(Donnees.Dossier, "Export recherche.txt")
        ' Removing any earlier file keeps a stale export from passing the checks.
        If File.Exists(Fichier) Then File.Delete(Fichier)
        Using m As New Donnees.Messages(), f = Ouvrir()
            Chercher(f, 17, "1*")
            ' Dialogue is given the save dialog and the path, so the export is written to that
            ' path.
            Using d As New Dialogue(f.SaveFileDialog1, Fichier)
                f.Bouton_Exportcsv.PerformClick()
            End Using
            Dim Lignes = File.ReadAllLines(Fichier)
            ' The first line is the part of the summary after its tab.
            Assert.StartsWith("2 - Cotations en ", Lignes(0))
            ' L'en-tête nomme les colonnes des lignes, le pays et le lot les premiers.
            Assert.Contains(Lignes, Function(l) l.StartsWith("<h3>Pays</td>Lot</td>Numéro</td>Année</td>"))
            Assert.Contains(Lignes, Function(l) l.StartsWith("France</td>Europa</td>12</td>1990</td>1F rouge</td>Marianne</td>"))
            Assert.Contains(Lignes, Function(l) l.StartsWith("France</td>Europa</td>13</td>"))
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub LImpressionEcritUnePageHtmlDesLignesAffichees()
        Dim Page = Path.Combine(Donnees.Dossier, "fiche_presentation_recherche.htm")
        ' The page has a fixed name, so an earlier file is deleted first.
        If File.Exists(Page) Then File.Delete(Page)
        Using m As New Donnees.Messages(), f = Ouvrir()
            Chercher(f, 17, "1*")
            f.ComboBox_Filtrer_Recherche.SelectedIndex = 3
            f.Button_Filtre.PerformClick()
            f.Bouton_ImpRecherche.PerformClick()
            Dim Html = File.ReadAllText(Page)
            ' Filter 3 keeps only the 13, and the page summary counts 1 reference.
            Assert.Contains("<h2>1 références", Html)
            Assert.Contains(">13</td>", Html)
            Assert.DoesNotContain(">12</td>", Html)
        End Using
    End Sub

    <Fact>
    Public Sub UneRechercheSurUnLotPuisSurUneDeSesAnnees()
        ' A fourth stamp in the Europa lot, Belgian and from 1991.
        Donnees.Executer("INSERT INTO Timbres (Clef, Pays, Lot, Numero, Année) VALUES (4, 'Belgique', 'Europa', '14', 1991)")
        Using m As New Donnees.Messages(), f = Ouvrir("Europa")
            ' Les pays puis les lots, lus au démarrage ; les années du lot choisi.
            Assert.Equal({"Belgique", "France", "Europa"}, f.ListBox_Pays_Lots.Items.Cast(Of Object).Select(Function(x) CStr(x)))
            ' The years offered are those of the lot's stamps, after "Tous les Lots".
            Assert.Equal({"Tous les Lots", "1990", "1991"}, f.ListBox_Années.Items.Cast(Of Object).Select(Function(x) CStr(x)))
            Chercher(f, 17, "1*")
            ' The 7 has no lot, so it is left out even though its number starts with a different
            ' digit and the criterion is 1*.
            Assert.Equal({"12", "13", "14"}, Numeros(f))
            f.ListBox_Années.ClearSelected()
            ' Index 2 is 1991, which keeps the 13 and the 14.
            f.ListBox_Années.SelectedIndex = 2
            Assert.Equal({"13", "14"}, Numeros(f))
            Assert.StartsWith(" Europa - 1991 - ", f.Texte_Temp2)
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub LOngletRevuApresUneRechercheGardeSonChoixEtSaGrille()
        Using m As New Donnees.Messages(), f = Ouvrir()
            Chercher(f, 17, "1*")
            ' Leaving the tab and coming back must keep the chosen country and the grid rows.
            f.Onglets.SelectedIndex = 1
            f.Onglets.SelectedIndex = 4
            Application.DoEvents()
            Assert.Equal("France", f.ListBox_Pays_Lots.SelectedItem)
            Assert.Equal({"12", "13"}, Numeros(f))
        End Using
    End Sub

    <Fact>
    Public Sub UneCaseSaisieGardeSesZeros()
        Using m As New Donnees.Messages(), f = Ouvrir()
            Chercher(f, 17, "12")
            Saisir(f, 8, 0, "10")
            Saisir(f, 9, 0, "40x30")
            ' Both values are stored as entered, the trailing zeros included.
            Assert.Equal("10", Lire("SELECT Page FROM Timbres WHERE Clef = 1"))
            Assert.Equal("40x30", Lire("SELECT Position FROM Timbres WHERE Clef = 1"))
            Assert.Equal("40x30", f.DataGrid_Listes.Item(9, 0).Value)
            ' Un nombre nul d'oblitérés : le total ne compte plus que les 2 neufs.
            Saisir(f, 12, 0, "0")
            Assert.Equal(0L, Lire("SELECT NombreOblitere FROM Timbres WHERE Clef = 1"))
            Assert.Equal(2L, Lire("SELECT NombreTotal FROM Timbres WHERE Clef = 1"))
            Assert.Equal(0D, f.DataGrid_Listes.Item(12, 0).Value)
        End Using
    End Sub

    <Fact>
    Public Sub PlusUnSurToutesLesLignesGardeUnSeulResume()
        Using m As New Donnees.Messages(), f = Ouvrir()
            Chercher(f, 17, "1*")
            f.ToolStripGrille_NeufTous.PerformClick()
            Assert.StartsWith(" France - Tous les Lots - Numéro égal au critère (N°s utilisés):" & vbTab & "2 - ", f.TextBox_Résultat.Text)
            ' The summary holds a single tab, so it was written only once after the +1.
            Assert.Equal(2, f.TextBox_Résultat.Text.Split(ControlChars.Tab).Length)
            ' 4 possessed for the 12 plus 1 for the 13 makes 5.
            Assert.Contains("Achat: 5 timbres possédés", f.TextBox_Résultat.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LaGrilleNeCouvrePasLesListesDeChoix()
        Using f = Ouvrir()
            For Each Liste As Control In New Control() {f.ListBox_Pays_Lots, f.ListBox_Années, f.ListBox_Recherches}
                ' The control name is the failure message, so the overlapping list is identified.
                Assert.False(f.DataGrid_Listes.Bounds.IntersectsWith(Liste.Bounds), Liste.Name)
                Assert.True(f.TabPageRecherches.ClientRectangle.Contains(Liste.Bounds), Liste.Name)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub LesPrixAffectesSuiventLeTauxChoisiEtLaGrilleEstRelue()
        Using m As New Donnees.Messages(), f = Ouvrir()
            Chercher(f, 17, "1*")
            ' Le menu de la grille (clic droit) : 50 % des cotes ; le 12 a 2 neufs cotés 2 et 1
            ' oblitéré coté 1, le 13 aucun timbre.
            Assert.True(f.DataGrid_Listes.ContextMenuStrip.Items.Contains(f.ToolStripMenuItem36))
            ' Index 3 applies 50 %: 2 × 2 × 0.5 + 1 × 1 × 0.5 = 2.5 for the 12, and 0 for the 13,
            ' which has no stamp.
            f.ToolStripComboBox2.SelectedIndex = 3
            f.ToolStripMenuItem36.PerformClick()
            Assert.Equal(2.5, CDbl(Lire("SELECT Prix FROM Timbres WHERE Clef = 1")))
            Assert.Equal(0.0, CDbl(Lire("SELECT Prix FROM Timbres WHERE Clef = 2")))
            Assert.Equal(2.5D, CDec(f.DataGrid_Listes.Item(7, 0).Value))
            Assert.Empty(m.Textes)
            ' La base refuse la mise à jour : l'erreur est montrée, la grille relue garde les prix.
            Donnees.Executer("CREATE TRIGGER Refus BEFORE UPDATE ON Timbres BEGIN SELECT RAISE(ABORT, 'Mise à jour refusée'); END")
            ' With the trigger in place, any rate is refused. One message is shown, the grid is
            ' read again with 2.5 kept, and the cursor is back to the default.
            f.ToolStripComboBox2.SelectedIndex = 1
            f.ToolStripMenuItem36.PerformClick()
            Assert.Equal(1, m.Textes.Count)
            Assert.Equal(2.5D, CDec(f.DataGrid_Listes.Item(7, 0).Value))
            Assert.Equal(Cursors.Default, f.Cursor)
            ' La connexion rouverte sert encore.
            Chercher(f, 17, "12")
            Assert.Equal({"12"}, Numeros(f))
        End Using
    End Sub

End Class
