Imports System.IO
Imports System.Reflection

''' <summary>
''' L'onglet Budget : les lignes d'activité (ajout, listes et totaux, modification, suppression),
''' les statistiques d'une année et le rangement des pièces jointes (Collector.64), les notes
''' personnelles (Collector.43).
''' </summary>
Public Class BudgetTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so this constructor runs before
    ''' every test. Each test therefore starts from the state Donnees.Repartir sets up and from the
    ''' connection date written just below.
    ''' </summary>
    Public Sub New()
        Donnees.Repartir()
        ' Une connexion à Internet il y a trois jours : le démarrage passe la licence et ouvre la base.
        Donnees.EcrireRegistre(Global.Collector.Trad.StockCar(462), Today.AddDays(-3).ToString("yyyy-MM-dd"))
        ' Every attachment test builds its own PJ tree. Removing the whole folder, subfolders
        ' included, means no file or Orphelins_ folder from an earlier test can change the counts
        ' that VoirPJ reports. It also means the Avril folder does not exist when the empty case
        ' is tested.
        If Directory.Exists(Path.Combine(Donnees.Dossier, "PJ")) Then Directory.Delete(Path.Combine(Donnees.Dossier, "PJ"), True)
    End Sub

    ''' <summary>Trois lignes : une dépense en mars, un revenu en mars, une dépense en avril 2024.</summary>
    Private Shared Sub TroisLignes()
        ' Fixed keys 1 to 3 let the tests read each row back by Clef, and dates are stored as
        ' dd/MM/yyyy text. The expenses Nouveau and Neuf carry cotes 20 and 8, which total 28. The
        ' revenue Divers has cote 0 and price 30. The March prices are 15 + 30 = 45. The
        ' statistics and totals tests rely on exactly these numbers.
        Donnees.Executer("INSERT INTO Activites (Clef, Type, Statut, Activite, Produit, Cote, Prix, Observation, DateActivite, Pays) VALUES " &
                         "(1, '', 'R', 'Nouveau', 'France', 20, 15, 'Foire', '15/03/2024', 'A'), " &
                         "(2, '', 'R', 'Divers', 'Classeur', 0, 30, 'Papeterie', '20/03/2024', 'A'), " &
                         "(3, '', 'R', 'Neuf', 'Belgique', 8, 5, 'Bourse', '02/04/2024', 'A')")
    End Sub

    ''' <summary>La fenêtre démarrée, sur l'onglet Budget.</summary>
    Private Shared Function OngletBudget() As Global.Collector.Collector
        ' Show followed by DoEvents lets the form's load handlers run first: startup, licence
        ' check and database opening. Only then is the Budget page selected. The second DoEvents
        ' lets the tab-change handlers fill the grid and the totals before the test reads them.
        Dim f As New Global.Collector.Collector()
        f.Show()
        Application.DoEvents()
        f.Onglets.SelectedTab = f.TabPageBudget
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Les colonnes date à prix de chaque ligne de la grille, séparées par "|".</summary>
    Private Shared Function Grille(f As Global.Collector.Collector) As String()
        ' Enumerable.Range(1, 6) gives columns 1 to 6, so column 0 is left out. The order is date,
        ' activity, product, observation, cote, price. CStr turns an empty cell into "". A row
        ' therefore reads like "15/03/2024|Nouveau|France|Foire|" followed by the two amounts in
        ' the current culture's currency format.
        Return f.DataGrid_Activités.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", Enumerable.Range(1, 6).Select(Function(c) CStr(r.Cells(c).Value)))).ToArray()
    End Function

    Private Shared Sub Saisir(f As Global.Collector.Collector, ligne As Integer, colonne As Integer, texte As String)
        ' Making the cell current before BeginEdit puts the text into that cell's editor. EndEdit
        ' then commits it, so the grid's own end-of-edit handling runs. The tests then check,
        ' through Lire, that this handling reaches the database.
        f.DataGrid_Activités.CurrentCell = f.DataGrid_Activités.Item(colonne, ligne)
        f.DataGrid_Activités.BeginEdit(True)
        f.DataGrid_Activités.EditingControl.Text = texte
        f.DataGrid_Activités.EndEdit()
    End Sub

    <Fact>
    Public Sub UneLigneAjouteeSAfficheDansLaGrilleAvecLesTotaux()
        ' m.Textes gathers the texts the form shows as messages while m is alive. Assert.Empty on
        ' it means the action raised no message. Disposing f at the end of the Using closes the
        ' form before the next test.
        Using m As New Donnees.Messages(), f = OngletBudget()
            f.Calendrier.SetDate(New Date(2024, 3, 15))
            f.ComboBox_Activités.Text = "Nouveau"
            f.ComboBox_Produits.Text = "France"
            ' The cote is typed with a comma decimal separator. It comes back as 12.5 in both the
            ' table (Cote = 12.5) and the grid, so the entry is read as twelve and a half.
            f.TextBox_CoteActivité.Text = "12,50"
            f.TextBox_Prix.Text = "10"
            f.TextBox_ObsActivité.Text = "Foire"
            f.Bouton_AjoutActivité.PerformClick()
            Assert.Equal({"15/03/2024|Nouveau|France|Foire|" & FormatCurrency(12.5) & "|" & FormatCurrency(10)}, Grille(f))
            ' Clef = 1 because the table is empty at the start of this test. The query also checks
            ' the status 'R' written by the add and both amounts, so a single returned date proves
            ' the whole row.
            Assert.Equal("15/03/2024", Lire("SELECT DateActivite FROM Activites WHERE Clef = 1 AND Statut = 'R' AND Cote = 12.5 AND Prix = 10"))
            ' The expense totals line groups the activities Nouveau and Neuf under one label. With
            ' a single 12.50 expense, that line's total is 12.50.
            Assert.Contains("Cote Nouveau, Neuf : " & FormatCurrency(12.5), f.TexteTotaux.Text)
            Assert.Contains("Prix Nouveau, Neuf : " & FormatCurrency(10), f.TexteTotaux.Text)
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub LesBoutonsListentToutLesRevenusOuLesDepensesAvecLeursTotaux()
        TroisLignes()
        Using m As New Donnees.Messages(), f = OngletBudget()
            Assert.Equal(3, f.DataGrid_Activités.RowCount)
            f.Bouton_Revenus.PerformClick()
            ' Revenus keeps only the Divers row, whose cote is 0 and price 30. The totals line
            ' then names Divers alone.
            Assert.Equal({"20/03/2024|Divers|Classeur|Papeterie|" & FormatCurrency(0) & "|" & FormatCurrency(30)}, Grille(f))
            Assert.Contains("Prix Divers : " & FormatCurrency(30), f.TexteTotaux.Text)
            f.Bouton_Dépenses.PerformClick()
            ' Dépenses keeps rows 1 and 3 in grid order. Their cotes add up to 20 + 8 = 28, which
            ' is the total checked just below.
            Assert.Equal({"Nouveau", "Neuf"}, f.DataGrid_Activités.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)).ToArray())
            Assert.Contains("Cote Nouveau, Neuf : " & FormatCurrency(28), f.TexteTotaux.Text)
            ' Des dépenses sans revenu : l'écart des cotes est négatif, les totaux s'affichent en rouge.
            Assert.Equal(System.Drawing.Color.Red, f.TexteTotaux.ForeColor)
            ' ToutVoir brings back all three rows after the two filtered views.
            f.Bouton_ToutVoir.PerformClick()
            Assert.Equal(3, f.DataGrid_Activités.RowCount)
        End Using
    End Sub

    <Fact>
    Public Sub LaRechercheListeLesLignesQuiContiennentLeTexte()
        TroisLignes()
        Using m As New Donnees.Messages(), f = OngletBudget()
            ' The lowercase "bourse" finds the row whose observation is "Bourse", so the search
            ' does not depend on case.
            f.TextBox_SaisieRechActiv.Text = "bourse"
            f.Bouton_RechActiv.PerformClick()
            Assert.Equal({"02/04/2024|Neuf|Belgique|Bourse|" & FormatCurrency(8) & "|" & FormatCurrency(5)}, Grille(f))
            ' No row contains an apostrophe. The search then simply empties the grid, with no
            ' exception reaching the test.
            f.TextBox_SaisieRechActiv.Text = "l'"
            f.Bouton_RechActiv.PerformClick()
            Assert.Equal(0, f.DataGrid_Activités.RowCount)
        End Using
    End Sub

    <Fact>
    Public Sub UneCelluleModifieeEstEnregistree()
        TroisLignes()
        Using m As New Donnees.Messages(), f = OngletBudget()
            ' Row 0 is Clef 1 because the rows appear in key order. Column 3 is the product, which
            ' is why Produit of Clef 1 becomes Monaco.
            Saisir(f, 0, 3, "Monaco")
            ' "42,5" is stored as the number 42.5 in Prix of Clef 2. The cell then shows it again
            ' through FormatCurrency, as the next asserts check.
            Saisir(f, 1, 6, "42,5")
            Assert.Equal("Monaco", Lire("SELECT Produit FROM Activites WHERE Clef = 1"))
            Assert.Equal(42.5, Lire("SELECT Prix FROM Activites WHERE Clef = 2"))
            Assert.Equal(FormatCurrency(42.5), f.DataGrid_Activités.Item(6, 1).Value)
            ' Un montant qui n'est pas un nombre est enregistré à 0.
            Saisir(f, 0, 5, "beaucoup")
            Assert.Equal(0.0, Lire("SELECT Cote FROM Activites WHERE Clef = 1"))
        End Using
    End Sub

    <Fact>
    Public Sub UneLigneEstModifieePuisSupprimee()
        TroisLignes()
        Using m As New Donnees.Messages(), f = OngletBudget()
            ' Selecting a cell of row 2 makes Clef 3 the row that Modifier rewrites. Modifier then
            ' writes every entry field into it: date, activity, product, cote, price and
            ' observation.
            f.DataGrid_Activités.CurrentCell = f.DataGrid_Activités.Item(2, 2)
            f.Calendrier.SetDate(New Date(2024, 5, 1))
            f.ComboBox_Activités.Text = "Neuf"
            f.ComboBox_Produits.Text = "Suisse"
            f.TextBox_CoteActivité.Text = "9"
            f.TextBox_Prix.Text = "7"
            f.TextBox_ObsActivité.Text = "Vente"
            f.Bouton_ModActivité.PerformClick()
            Assert.Equal("01/05/2024|Neuf|Suisse|Vente|" & FormatCurrency(9) & "|" & FormatCurrency(7), Grille(f)(2))
            Assert.Equal("Suisse", Lire("SELECT Produit FROM Activites WHERE Clef = 3 AND Observation = 'Vente' AND Cote = 9 AND Prix = 7 AND DateActivite = '01/05/2024'"))
            ' Supprimer acts on the current row, now row 0, which is Clef 1. Afterwards the table
            ' and the grid each hold two rows.
            f.DataGrid_Activités.CurrentCell = f.DataGrid_Activités.Item(2, 0)
            f.Bouton_SupprActivité.PerformClick()
            Assert.Equal(2L, Lire("SELECT COUNT(*) FROM Activites"))
            Assert.Equal(0L, Lire("SELECT COUNT(*) FROM Activites WHERE Clef = 1"))
            Assert.Equal(2, f.DataGrid_Activités.RowCount)
        End Using
    End Sub

    <Fact>
    Public Sub LesStatistiquesDUnMoisSontCellesDesLignesDeCeMoisDeLAnnee()
        TroisLignes()
        ' The extra row is in March 2023. It has the same month as the tested one but another
        ' year, and its 100/100 amounts would show in every total if the year were ignored.
        Donnees.Executer("INSERT INTO Activites (Clef, Activite, Cote, Prix, DateActivite) VALUES (4, 'Neuf', 100, 100, '10/03/2023')")
        Using m As New Donnees.Messages(), f = OngletBudget()
            f.Mois.SelectedItem = "Mars"
            f.Annee.SelectedItem = "2024"
            f.Bouton_Statistiques.PerformClick()
            ' March 2024 keeps Clef 1 and Clef 2 only: Clef 3 is in April, Clef 4 is in 2023. The
            ' cote total is 20 + 0 = 20. Both rows have a price: Clef 1 has a cote and Clef 2 does
            ' not. The price total is 15 + 30 = 45, and the average price is 45 / 2 = 22.5.
            Assert.Equal("Année 2024 : 2 lignes d'activité.", f.NbTimbres.Text)
            Assert.Equal("Cote des lignes de 2024 : " & FormatCurrency(20) & ".", f.TimbreV.Text)
            Assert.Equal("2 lignes avec un prix, dont 1 avec une cote et 1 sans cote.", f.TimbresLoc.Text)
            Assert.Equal("Cote des lignes avec un prix : " & FormatCurrency(20) & ", total des prix : " & FormatCurrency(45) & ".", f.ProdsV.Text)
            Assert.Equal("Prix moyen d'une ligne : " & FormatCurrency(22.5) & ".", f.PanierMoyen.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LesStatistiquesDUnAgentSontCellesDeSesLignesDeLAnnee()
        TroisLignes()
        Donnees.Executer("INSERT INTO Activites (Clef, Activite, Cote, Prix, DateActivite) VALUES (4, 'Neuf', 100, 100, '10/03/2023')")
        Using m As New Donnees.Messages(), f = OngletBudget()
            ' OnDropDown is protected, so reflection calls it to raise the DropDown event that
            ' fills the Agent list. The list holds an empty entry followed by the distinct
            ' activities in sorted order. Neuf appears once even though Clef 3 and Clef 4 both use
            ' it.
            GetType(ComboBox).GetMethod("OnDropDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.Agent, {EventArgs.Empty})
            Assert.Equal({"", "Divers", "Neuf", "Nouveau"}, f.Agent.Items.Cast(Of Object).ToArray())
            f.Agent.SelectedItem = "Neuf"
            f.Annee.SelectedItem = "2024"
            ' No month is chosen, so the whole year counts. Neuf in 2024 is only Clef 3, the April
            ' row with cote 8. Clef 4 is left out because it is in 2023.
            f.Bouton_Statistiques.PerformClick()
            Assert.Equal("Année 2024 : 1 ligne d'activité.", f.NbTimbres.Text)
            Assert.Equal("Cote des lignes de 2024 : " & FormatCurrency(8) & ".", f.TimbreV.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SansAnneeLesStatistiquesDemandentDEnChoisirUne()
        TroisLignes()
        Using m As New Donnees.Messages(), f = OngletBudget()
            f.Mois.SelectedItem = "Mars"
            ' A month without a year writes the request into NbTimbres and leaves TimbreV empty.
            f.Bouton_Statistiques.PerformClick()
            Assert.Equal("Choisissez une année.", f.NbTimbres.Text)
            Assert.Equal("", f.TimbreV.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LesPiecesJointesSansLigneDuMoisSontRangeesAPart()
        TroisLignes()
        ' Two rows of March, Clef 1 and Clef 2, point to the same file name. That makes
        ' Facture.pdf the name reported as recorded several times.
        Donnees.Executer("UPDATE Activites SET PieceJointe = 'Facture.pdf' WHERE Clef IN (1, 2)")
        Dim Mars = Path.Combine(Donnees.Dossier, "PJ", "Mars")
        Directory.CreateDirectory(Mars)
        File.WriteAllText(Path.Combine(Mars, "Facture.pdf"), "f")
        File.WriteAllText(Path.Combine(Mars, "Ancienne.pdf"), "a")
        Using m As New Donnees.Messages(), f = OngletBudget()
            f.CmbPj.SelectedItem = "Mars"
            f.Bouton_VoirPJ.PerformClick()
            ' Both files in the folder are counted. Facture.pdf stays in place because rows refer
            ' to it. Ancienne.pdf has no row, so it moves to Orphelins_Mars next to the month
            ' folder. The file checks come after the Using, once the form is closed.
            Assert.Equal({"2 pièce(s) jointe(s) trouvée(s).", "Pièces jointes enregistrées plusieurs fois :" & vbCrLf & "Facture.pdf"}, m.Textes)
        End Using
        Assert.True(File.Exists(Path.Combine(Mars, "Facture.pdf")))
        Assert.False(File.Exists(Path.Combine(Mars, "Ancienne.pdf")))
        Assert.True(File.Exists(Path.Combine(Donnees.Dossier, "PJ", "Orphelins_Mars", "Ancienne.pdf")))
    End Sub

    <Fact>
    Public Sub LesPiecesJointesDUneActiviteSontRangeesCommeCellesDUnMois()
        TroisLignes()
        ' After this update Clef 1 and Clef 3 are both Neuf with Recu.pdf. Nouveau no longer
        ' exists, which leaves Divers and Neuf as the only activities.
        Donnees.Executer("UPDATE Activites SET Activite = 'Neuf', PieceJointe = 'Recu.pdf' WHERE Clef IN (1, 3)")
        Dim Neuf = Path.Combine(Donnees.Dossier, "PJ", "Neuf")
        Directory.CreateDirectory(Neuf)
        File.WriteAllText(Path.Combine(Neuf, "Recu.pdf"), "r")
        File.WriteAllText(Path.Combine(Neuf, "Ancienne.pdf"), "a")
        Using m As New Donnees.Messages(), f = OngletBudget()
            GetType(ComboBox).GetMethod("OnDropDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.CmbPj, {EventArgs.Empty})
            ' Skip(12) lands on Décembre, so twelve entries come before it in the list. After the
            ' months come the distinct activities Divers and Neuf. An activity folder is then
            ' sorted the same way a month folder is.
            Assert.Equal({"Décembre", "Divers", "Neuf"}, f.CmbPj.Items.Cast(Of Object).Skip(12).ToArray())
            f.CmbPj.SelectedItem = "Neuf"
            f.Bouton_VoirPJ.PerformClick()
            Assert.Equal({"2 pièce(s) jointe(s) trouvée(s).", "Pièces jointes enregistrées plusieurs fois :" & vbCrLf & "Recu.pdf"}, m.Textes)
        End Using
        Assert.True(File.Exists(Path.Combine(Neuf, "Recu.pdf")))
        Assert.True(File.Exists(Path.Combine(Donnees.Dossier, "PJ", "Orphelins_Neuf", "Ancienne.pdf")))
    End Sub

    <Fact>
    Public Sub SansPieceJointeLeRangementSArreteSurUnMessage()
        Using m As New Donnees.Messages(), f = OngletBudget()
            f.CmbPj.SelectedItem = "Avril"
            ' The constructor removed PJ, so the Avril folder does not exist. The sorting stops on
            ' this single message.
            f.Bouton_VoirPJ.PerformClick()
            Assert.Equal({"Aucune pièce jointe dans ce dossier."}, m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub LesNotesSontEnregistreesDansLeurFichierEtRelues()
        Using m As New Donnees.Messages()
            Using f As New Global.Collector.Collector()
                f.Show()
                Application.DoEvents()
                f.RichTextBox.Text = "Brouillon"
                ' Effacer empties the box without saving, so the draft must not reach Notes.rtf.
                f.Bouton_Effacer.PerformClick()
                Assert.Equal("", f.RichTextBox.Text)
                f.RichTextBox.Text = "Acheter le bloc Europa"
                f.Bouton_Enregistrer.PerformClick()
                ' Enregistrer writes the box as Notes.rtf in the data folder. A new form then
                ' loads it back.
                Assert.Contains("Acheter le bloc Europa", File.ReadAllText(Path.Combine(Donnees.Dossier, "Notes.rtf")))
            End Using
            Using f As New Global.Collector.Collector()
                f.Show()
                Application.DoEvents()
                ' Trim allows for whitespace that reloading the rich text may add around the note.
                Assert.Equal("Acheter le bloc Europa", f.RichTextBox.Text.Trim())
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' L'activité choisie dans la saisie d'une ligne n'est pas l'agent des statistiques.
    ''' </summary>
    <Fact>
    Public Sub LActiviteSaisieNeFiltrePasLesStatistiquesDuMois()
        TroisLignes()
        Using m As New Donnees.Messages(), f = OngletBudget()
            ' The entry ComboBox is filled through its protected OnDropDown, and Divers is then
            ' selected in it. If that choice acted as a filter, March 2024 would give 1 line
            ' instead of 2.
            GetType(ComboBox).GetMethod("OnDropDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.ComboBox_Activités, {EventArgs.Empty})
            f.ComboBox_Activités.SelectedItem = "Divers"
            f.Mois.SelectedItem = "Mars"
            f.Annee.SelectedItem = "2024"
            f.Bouton_Statistiques.PerformClick()
            Assert.Equal("Année 2024 : 2 lignes d'activité.", f.NbTimbres.Text)
        End Using
    End Sub

    <Fact>
    Public Sub UneAnneeSeuleDonneLesStatistiquesDeTousSesMois()
        TroisLignes()
        ' The 2023 row is there to show that only the chosen year counts.
        Donnees.Executer("INSERT INTO Activites (Clef, Activite, Cote, Prix, DateActivite) VALUES (4, 'Neuf', 100, 100, '10/03/2023')")
        Using m As New Donnees.Messages(), f = OngletBudget()
            f.Annee.SelectedItem = "2024"
            f.Bouton_Statistiques.PerformClick()
            ' With no month, 2024 keeps Clef 1, 2 and 3. The cote total is 20 + 0 + 8 = 28. All
            ' three rows have a price. Clef 1 and Clef 3 have a cote and Clef 2 does not.
            Assert.Equal("Année 2024 : 3 lignes d'activité.", f.NbTimbres.Text)
            Assert.Equal("Cote des lignes de 2024 : " & FormatCurrency(28) & ".", f.TimbreV.Text)
            Assert.Equal("3 lignes avec un prix, dont 2 avec une cote et 1 sans cote.", f.TimbresLoc.Text)
            Assert.Empty(m.Textes)
        End Using
    End Sub

End Class
