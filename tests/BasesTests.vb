Imports System.IO
Imports System.Data

''' <summary>
''' L'onglet des bases : les dix classeurs et les cinq utilisateurs (changement, renommage, fichier
''' de configuration relu au démarrage suivant), la sauvegarde, le vidage, l'exportation de la
''' sélection vers une base .mdb compactée et son importation.
''' </summary>
Public Class BasesTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this constructor runs before every test. It
    ''' deletes every Classeur*.mdb workbook copy, every France_*.mdb export and the Historique_Pays
    ''' folder, so no file written by an earlier test can be read by the next one.
    ''' </summary>
    Public Sub New()
        Donnees.Repartir()
        For Each f In Directory.GetFiles(Donnees.Dossier, "Classeur*.mdb").Concat(Directory.GetFiles(Donnees.Dossier, "France_*.mdb"))
            File.Delete(f)
        Next
        ' The True flag deletes the folder with the country history text files it holds. The
        ' Exists check is there because Directory.Delete throws on a missing folder.
        If Directory.Exists(Path.Combine(Donnees.Dossier, "Historique_Pays")) Then Directory.Delete(Path.Combine(Donnees.Dossier, "Historique_Pays"), True)
    End Sub

    ''' <summary>Démarre derrière la licence (une connexion il y a trois jours), la base ouverte.</summary>
    Private Shared Function Demarrer() As Global.Collector.Collector
        ' The stored connection date is written in yyyy-MM-dd form before the form is constructed,
        ' so the form's loading code already finds it.
        Donnees.EcrireRegistre(Global.Collector.Trad.StockCar(462), Today.AddDays(-3).ToString("yyyy-MM-dd"))
        Dim f As New Global.Collector.Collector()
        ' Show raises Load, and DoEvents runs the queued messages so the lists are filled before
        ' any assertion. The caller owns the returned form and disposes it with Using.
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Function Chemin(ByVal Fichier As String) As String
        ' Lire and Executer reach bases through this path, so they work on the same files in the
        ' data folder that the application opens.
        Return Path.Combine(Donnees.Dossier, Fichier)
    End Function

    ''' <summary>Les valeurs de la première colonne d'une requête sur une base du dossier.</summary>
    Private Shared Function Lire(ByVal Fichier As String, ByVal Sql As String) As List(Of Object)
        ' Each call opens its own connection through Mono.Data.Sqlite and disposes it on return,
        ' so the .mdb files are read as SQLite databases. Only column 0 of each row is kept, in
        ' reader order.
        Dim Valeurs As New List(Of Object)
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Chemin(Fichier))
            c.Open()
            Using cmd = c.CreateCommand()
                cmd.CommandText = Sql
                Using r = cmd.ExecuteReader()
                    ' Values stay boxed as the provider returns them, which is why tests compare
                    ' against 1.0 or 0L rather than plain integers.
                    While r.Read() : Valeurs.Add(r.GetValue(0)) : End While
                End Using
            End Using
        End Using
        Return Valeurs
    End Function

    Private Shared Sub Executer(ByVal Fichier As String, ByVal Sql As String)
        ' Executer runs one statement that returns no rows on a base named by file, such as a
        ' workbook copy, again with a fresh connection.
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Chemin(Fichier))
            c.Open()
            Using cmd = c.CreateCommand()
                cmd.CommandText = Sql
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Function Elements(ByVal l As ListBox) As Object()
        ' Items are copied to an array so Assert.Equal compares contents in order instead of the
        ' live collection.
        Return l.Items.Cast(Of Object).ToArray()
    End Function

    <Fact>
    Public Sub ChoisirUnAutreClasseurEchangeLaBaseEtLeDemarrageSuivantLeRetrouve()
        ' Le classeur 3 a un timbre sans pays ni lot : choisir un pays ou un lot dans le catalogue
        ' passe par les listes du catalogue (Collector.14, 16), hors de cet onglet.
        File.Copy(Chemin("Timbres.mdb"), Chemin("Classeur2.mdb"))
        ' Workbook index n is stored as ClasseurN.mdb and shown as "Classeur n+1". Classeur2.mdb
        ' is therefore "Classeur 3", and it gets a stamp 3-1 with no country, while the open base
        ' gets France 1-1. Liste_Pays then shows which base is in service.
        Executer("Classeur2.mdb", "INSERT INTO Timbres (Numero) VALUES ('3-1')")
        Donnees.Executer("INSERT INTO Timbres (Pays, Numero) VALUES ('France', '1-1')")
        Using m As New Donnees.Messages()
            Using f = Demarrer()
                Assert.Equal({"France"}, Elements(f.Liste_Pays))
                ' Selecting index 2 switches workbooks. Liste_Pays empties because the only stamp
                ' in the new base has no country.
                f.CheckedList_Collections.SelectedIndex = 2
                Application.DoEvents()
                Assert.Empty(f.Liste_Pays.Items)
                Assert.Equal({"Classeur 3"}, f.CheckedList_Collections.CheckedItems.Cast(Of Object).ToArray())
                Assert.Equal("Collector - Classeur : Classeur 3 - Utilisateur : Utilisateur 1", f.Text)
                f.Close()
            End Using
            ' Le classeur quitté est gardé sous son numéro ; la base en service est celle du classeur
            ' choisi, mise à niveau (B_Id devenu compteur).
            Assert.Equal({"1-1"}, Lire("Classeur0.mdb", "SELECT Numero FROM Timbres"))
            Assert.Equal({"3-1"}, Lire("Timbres.mdb", "SELECT Numero FROM Timbres"))
            Assert.Equal({"INTEGER"}, Lire("Timbres.mdb", "SELECT type FROM pragma_table_info('Trans') WHERE name = 'B_Id'"))
            ' Lots.xml holds the current workbook name on its first line. The second start checks
            ' that this name and the empty country list both come back.
            Assert.Equal("Classeur 3", File.ReadAllLines(Chemin("Lots.xml"))(0))
            Using f = Demarrer()
                Assert.Equal({"Classeur 3"}, f.CheckedList_Collections.CheckedItems.Cast(Of Object).ToArray())
                Assert.Equal("Collector - Classeur : Classeur 3 - Utilisateur : Utilisateur 1", f.Text)
                Assert.Empty(f.Liste_Pays.Items)
            End Using
        End Using
    End Sub

    ''' <summary>L'onglet des bases, comme l'utilisateur l'ouvre.</summary>
    Private Shared Sub OngletBases(ByVal f As Global.Collector.Collector)
        ' Setting SelectedTab and then pumping messages lets the tab's handlers fill its controls
        ' before a test touches them.
        f.Onglets.SelectedTab = f.TabPageImport
        Application.DoEvents()
    End Sub

    ''' <summary>Un clic sur une entrée de liste, comme la souris le donne.</summary>
    Private Shared Sub Cliquer(ByVal l As ListBox, ByVal Index As Integer)
        l.SelectedIndex = Index
        ' OnClick is protected on Control, so reflection raises Click right after SelectedIndex
        ' changes. Handlers bound to Click run only this way, because setting SelectedIndex alone
        ' does not raise Click.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(l, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub UnClasseurRenommeGardeSonNomAuDemarrageSuivant()
        Using m As New Donnees.Messages()
            Using f = Demarrer()
                OngletBases(f)
                ' The typed name replaces item 0, which is the open workbook, and also changes the
                ' form title. The second start proves the name was stored and not only shown.
                f.TextBox_Bdd.Text = "Timbres de France"
                f.Bouton_Renommer_Bdd.PerformClick()
                Assert.Equal("Timbres de France", f.CheckedList_Collections.Items(0))
                Assert.Equal("Collector - Classeur : Timbres de France - Utilisateur : Utilisateur 1", f.Text)
                f.Close()
            End Using
            Using f = Demarrer()
                Assert.Equal({"Timbres de France"}, f.CheckedList_Collections.CheckedItems.Cast(Of Object).ToArray())
                Assert.Equal("Collector - Classeur : Timbres de France - Utilisateur : Utilisateur 1", f.Text)
            End Using
            ' m recorded no message during the rename or the restart.
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub LUtilisateurChoisiEtRenommeEstReluAuDemarrageSuivant()
        Using m As New Donnees.Messages()
            Using f = Demarrer()
                OngletBases(f)
                ' Index 2 is the third user, "Utilisateur 3". The later check on item 1 proves
                ' that the rename changes only the checked entry.
                Cliquer(f.CheckedList_Utilisateurs, 2)
                Assert.Equal({"Utilisateur 3"}, f.CheckedList_Utilisateurs.CheckedItems.Cast(Of Object).ToArray())
                f.TextBox_Utilisateur.Text = "Marie"
                f.Bouton_Renommer_Utilisateur.PerformClick()
                Assert.Equal("Collector - Classeur : Classeur 1 - Utilisateur : Marie", f.Text)
                f.Close()
            End Using
            Using f = Demarrer()
                Assert.Equal({"Marie"}, f.CheckedList_Utilisateurs.CheckedItems.Cast(Of Object).ToArray())
                Assert.Equal("Utilisateur 2", f.CheckedList_Utilisateurs.Items(1))
                Assert.Equal("Collector - Classeur : Classeur 1 - Utilisateur : Marie", f.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub UnNomDejaDonneAUnAutreClasseurEstRefuse()
        ' Lots.xml is read before the start so the test can prove at the end that the refused
        ' rename wrote nothing.
        Dim Avant = File.ReadAllText(Chemin("Lots.xml"))
        Using m As New Donnees.Messages(), f = Demarrer()
            OngletBases(f)
            ' "classeur 2" differs only in case from the second workbook's name, yet it is
            ' refused, so the name comparison ignores case. The message puts the typed text
            ' between MSG_ERROR_18 and MSG_ERROR_19, and the box reverts to "Classeur 1".
            f.TextBox_Bdd.Text = "classeur 2"
            f.Bouton_Renommer_Bdd.PerformClick()
            Assert.Equal({Global.Collector.MSG_ERROR_18 & "classeur 2" & Global.Collector.MSG_ERROR_19}, m.Textes)
            Assert.Equal("Classeur 1", f.TextBox_Bdd.Text)
            Assert.Equal("Classeur 1", f.CheckedList_Collections.Items(0))
        End Using
        Assert.Equal(Avant, File.ReadAllText(Chemin("Lots.xml")))
    End Sub

    <Fact>
    Public Sub LaSauvegardeCopieLaBaseDansLaCopieDuClasseur()
        Donnees.Executer("INSERT INTO Timbres (Pays) VALUES ('France')")
        Using m As New Donnees.Messages(), f = Demarrer()
            OngletBases(f)
            ' Before any save, TextBox_Sauve shows StockCar(62). After the click it starts with
            ' "Sauvegarde du classeur 0 du ", naming workbook index 0; the base stays open and
            ' Restaurer is enabled.
            Assert.Equal(Global.Collector.Trad.StockCar(62), f.TextBox_Sauve.Text)
            f.Bouton_Sauvegarde.PerformClick()
            Assert.StartsWith("Sauvegarde du classeur 0 du ", f.TextBox_Sauve.Text)
            Assert.Equal(ConnectionState.Open, f.BddTimbres.State)
            Assert.True(f.Bouton_Restaurer.Enabled)
        End Using
        ' The copy is read after the form is disposed. The save writes Classeur0.mdb, the same
        ' file a workbook switch keeps.
        Assert.Equal({"France"}, Lire("Classeur0.mdb", "SELECT Pays FROM Timbres"))
    End Sub

    <Fact>
    Public Sub ViderGardeLaBaseDansTimbresSavEtRepartDUneCollectionVide()
        Donnees.Executer("INSERT INTO Timbres (Pays) VALUES ('France')")
        ' One stamp and one LOTS row are inserted so that finding both tables empty after Vider
        ' means something.
        Donnees.Executer("INSERT INTO LOTS (Pays, [Lot/Annee- jour], Choix_edition_sort) VALUES ('France', '1960', 1)")
        Using m As New Donnees.Messages(), f = Demarrer()
            OngletBases(f)
            f.Bouton_Vider.PerformClick()
            Application.DoEvents()
            Assert.Empty(f.Liste_Pays.Items)
            Assert.Equal(ConnectionState.Open, f.BddTimbres.State)
        End Using
        ' Timbres.sav is itself a readable base holding the old stamps, while Timbres.mdb keeps
        ' its tables with no rows.
        Assert.Equal({"France"}, Lire("Timbres.sav", "SELECT Pays FROM Timbres"))
        Assert.Empty(Lire("Timbres.mdb", "SELECT Pays FROM Timbres"))
        Assert.Empty(Lire("Timbres.mdb", "SELECT Pays FROM LOTS"))
    End Sub

    <Fact>
    Public Sub UnDoubleClicSurUnNumeroSupprimeSesEntreesEtLHistoriqueDuPaysQuiNEnAPlus()
        ' France has two entries under number 1 and Allemagne has one. The history file of
        ' workbook 0 holds one uppercase line per country and lot.
        Donnees.Executer("INSERT INTO LOTS (Pays, [Lot/Annee- jour], Choix_edition_sort) VALUES ('France', '1960', 1), ('France', '1961', 1), ('Allemagne', '1950', 1)")
        Directory.CreateDirectory(Chemin("Historique_Pays"))
        File.WriteAllLines(Chemin("Historique_Pays/Historique_Pays0.txt"), {"FRANCE 1960", "ALLEMAGNE 1950"})
        Using m As New Donnees.Messages(), f = Demarrer()
            OngletBases(f)
            ' Les pays qui ont des entrées ; la France choisie montre son numéro et ses entrées.
            Assert.Equal({"Allemagne", "France"}, Elements(f.Choix_Pays_Collec))
            f.Choix_Pays_Collec.SelectedItem = "France"
            ' The numbers in Choix_edition_sort are Doubles, so stored value 1 appears as 1.0.
            Assert.Equal(New Object() {1.0}, Elements(f.Choix_edition_sort))
            f.Choix_edition_sort.SelectedIndex = 0
            Assert.Equal({"1960", "1961"}, Elements(f.Liste_actualites))
            ' A double click with number 1 selected deletes both France entries. France leaves
            ' Choix_Pays_Collec, Allemagne becomes the chosen country with its single entry
            ' counted in nbr_pays_lot_edit, and the FRANCE line leaves the history file.
            DoubleClic(f.Choix_edition_sort)
            Assert.Equal({"Allemagne"}, Elements(f.Choix_Pays_Collec))
            Assert.Equal("Allemagne", f.Choix_Pays)
            Assert.Equal("1" & Global.Collector.APP_EDIT_archive_selectionnee, f.nbr_pays_lot_edit.Text)
            Assert.Empty(m.Textes)
        End Using
        Assert.Equal({"Allemagne"}, Lire("Timbres.mdb", "SELECT Pays FROM LOTS"))
        Assert.Equal({"ALLEMAGNE 1950"}, File.ReadAllLines(Chemin("Historique_Pays/Historique_Pays0.txt")))
    End Sub

    ''' <summary>
    ''' Valide la boîte d'enregistrement ou d'ouverture de fichier dès qu'elle s'ouvre (bouton
    ''' Enregistrer ou Ouvrir, sur le nom qu'elle propose ou qu'on lui donne) : sous Mono elle est
    ''' modale, comme les boîtes de message.
    ''' </summary>
    Private NotInheritable Class Fichiers
        Implements IDisposable
        ''' <summary>
        ''' When Nom is Nothing, the name the dialog proposes is accepted unchanged.
        ''' </summary>
        Private ReadOnly Nom As String
        ''' <summary>
        ''' A Forms timer ticks on the UI thread, so it still fires inside the modal dialog's own
        ''' message loop while ShowDialog blocks the test.
        ''' </summary>
        Private WithEvents Minuterie As New Timer With {.Interval = 50}
        Public Sub New(Optional ByVal Nom As String = Nothing)
            Me.Nom = Nom
            Minuterie.Start()
        End Sub
        Private Sub Minuterie_Tick(sender As Object, e As EventArgs) Handles Minuterie.Tick
            ' OpenForms is copied with ToList because clicking the button closes a form while the
            ' loop runs.
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                ' The dialog is recognised by the full name of Mono's internal dialog form type.
                If f.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm" Then
                    ' The first editable combo box (DropDown style) is taken to be the file name
                    ' field.
                    If Nom IsNot Nothing Then f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = Nom
                    ' The button is found by its English caption, Save or Open.
                    f.Controls.OfType(Of Button).First(Function(b) b.Text = "Save" Or b.Text = "Open").PerformClick()
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Stopping the timer limits the automatic answers to the Using block that created this
            ' helper.
            Minuterie.Stop()
        End Sub
    End Class

    ''' <summary>
    ''' La sélection d'une recherche (Collector.20 : zp) : le pays choisi dans l'onglet des
    ''' recherches, tous ses lots, les numéros qui commencent par 1 ; puis l'onglet des bases.
    ''' </summary>
    Private Shared Sub Selection(ByVal f As Global.Collector.Collector, ByVal Pays As String)
        f.Onglets.SelectedTab = f.TabPageRecherches
        Application.DoEvents()
        f.ListBox_Pays_Lots.SelectedItem = Pays
        ' Click is raised as in Cliquer so the lists that depend on the country reload for it.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.ListBox_Pays_Lots, {EventArgs.Empty})
        ' ClearSelected comes first because ListBox_Années can hold several selections; afterwards
        ' only index 0 is selected.
        f.ListBox_Années.ClearSelected()
        f.ListBox_Années.SelectedIndex = 0
        f.ListBox_Recherches.SelectedIndex = 17
        ' The trailing star accepts any rest of the number. In the export test, 12 and 13 match,
        ' while the Belgian stamp 1 is already excluded by country.
        f.Texte_NumeroLot.Text = "1*"
        f.Bouton_Rechercher.PerformClick()
        OngletBases(f)
    End Sub

    <Fact>
    Public Sub LExportationEcritLaSelectionDansUneNouvelleBaseCompactee()
        Donnees.Executer("INSERT INTO Timbres (Pays, Numero, Prix, OBS) VALUES ('France', '12', 3.5, 'Bord de feuille'), ('France', '13', 1, NULL), ('Belgique', '1', 2, NULL)")
        Dim Nom As String
        Using m As New Donnees.Messages(), d As New Fichiers(), f = Demarrer()
            ' Le nom proposé : le pays, le type d'exportation et la date du jour.
            Nom = "France_Collection_" & FormatDateTime(Today, DateFormat.ShortDate).Replace("/", "_")
            Selection(f, "France")
            f.Bouton_Exportmdb.PerformClick()
            ' FileName ends with the proposed name because Fichiers accepted the dialog without
            ' typing one.
            Assert.EndsWith(Nom & ".mdb", f.SaveFileDialog1.FileName)
            ' Garder Page et Position, garder Prix et OBS : oui aux deux questions.
            Assert.Equal({Global.Outil.Textes.MsgGarderColonnes1, Global.Outil.Textes.MsgGarderColonnes2}, m.Textes)
            Assert.Equal(ConnectionState.Open, f.BddTimbres.State)
        End Using
        ' La copie de la base perd ses timbres : elle garde la table exportée, nommée comme le fichier.
        Assert.Equal({Nom}, Lire(Nom & ".mdb", "SELECT name FROM sqlite_master WHERE name IN ('Timbres', 'LotsTimbres', '" & Nom & "')"))
        Assert.Equal({"12", "13"}, Lire(Nom & ".mdb", "SELECT Numero FROM [" & Nom & "] ORDER BY Numero"))
        Assert.Equal({"Bord de feuille"}, Lire(Nom & ".mdb", "SELECT OBS FROM [" & Nom & "] WHERE OBS IS NOT NULL"))
        ' A freelist count of zero means no free pages remain after the drops, so the exported
        ' base was compacted.
        Assert.Equal(New Object() {0L}, Lire(Nom & ".mdb", "PRAGMA freelist_count"))
        ' The temporary base used during the export is gone once it ends.
        Assert.False(File.Exists(Chemin("Export_Temp.mdb")))
    End Sub

    <Fact>
    Public Sub UnAutreTypeDExportationQueLePremierRetireLesPrixEtLesObservations()
        Donnees.Executer("INSERT INTO Timbres (Pays, Numero, Prix, OBS) VALUES ('France', '12', 3.5, 'Bord de feuille')")
        Dim Nom As String
        Using m As New Donnees.Messages(), d As New Fichiers(), f = Demarrer()
            Nom = "France_Mancoliste_" & FormatDateTime(Today, DateFormat.ShortDate).Replace("/", "_")
            Selection(f, "France")
            ' Index 1 gives the "Mancoliste" name and only the first question. Prix and OBS are
            ' dropped, while Numero and Page stay.
            f.ComboBox_Filtrer_Exporter_MC.SelectedIndex = 1
            f.Bouton_Exportmdb.PerformClick()
            Assert.Equal({Global.Outil.Textes.MsgGarderColonnes1}, m.Textes)
        End Using
        Dim Colonnes = Lire(Nom & ".mdb", "SELECT name FROM pragma_table_info('" & Nom & "')")
        Assert.Contains("Numero", Colonnes)
        Assert.Contains("Page", Colonnes)
        Assert.DoesNotContain("Prix", Colonnes)
        Assert.DoesNotContain("OBS", Colonnes)
    End Sub

    <Fact>
    Public Sub UnClasseurJamaisSauvegardeRepartDeLEtatInitial()
        Donnees.Executer("INSERT INTO Timbres (Pays, Numero) VALUES ('France', '1-1')")
        Using m As New Donnees.Messages(), f = Demarrer()
            ' Index 5 is a workbook that was never saved, since the constructor deleted every
            ' ClasseurN.mdb. The base therefore starts empty, and TextBox_Sauve is back to its
            ' text from before any save.
            f.CheckedList_Collections.SelectedIndex = 5
            Application.DoEvents()
            Assert.Empty(f.Liste_Pays.Items)
            Assert.Equal(Global.Collector.Trad.StockCar(62), f.TextBox_Sauve.Text)
        End Using
        Assert.Equal({"1-1"}, Lire("Classeur0.mdb", "SELECT Numero FROM Timbres"))
        Assert.Empty(Lire("Timbres.mdb", "SELECT Numero FROM Timbres"))
    End Sub

    <Fact>
    Public Sub LaCopieDuClasseurRecoitLaTableLOTSQuandElleNeLaPasEncore()
        ' Une base reçue sans la table des lots : la copie du classeur la reçoit, ses entrées numérotées.
        Donnees.Executer("DROP TABLE LOTS")
        Using m As New Donnees.Messages(), f = Demarrer()
            OngletBases(f)
            f.Bouton_Sauvegarde.PerformClick()
        End Using
        ' The inserted row gives no Id yet reads back 1, so the LOTS table added to the copy
        ' numbers its own entries.
        Executer("Classeur0.mdb", "INSERT INTO LOTS (Pays) VALUES ('France')")
        Assert.Equal(New Object() {1L}, Lire("Classeur0.mdb", "SELECT Id FROM LOTS"))
    End Sub

    ''' <summary>Un double clic sur une liste, comme la souris le donne.</summary>
    Private Shared Sub DoubleClic(ByVal l As ListBox)
        ' OnDoubleClick is protected, so reflection raises DoubleClick without changing the
        ' selection, unlike Cliquer.
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(l, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub UnDoubleClicSurUneEntreeLaSupprimeSeule()
        Donnees.Executer("INSERT INTO LOTS (Pays, [Lot/Annee- jour], Choix_edition_sort) VALUES ('France', '1960', 1), ('France', '1961', 1), ('France', '1970', 2)")
        Using m As New Donnees.Messages(), f = Demarrer()
            OngletBases(f)
            f.Choix_Pays_Collec.SelectedItem = "France"
            ' Un double clic à côté des numéros, aucun n'étant choisi, ne supprime rien.
            DoubleClic(f.Choix_edition_sort)
            f.Choix_edition_sort.SelectedIndex = 0
            f.Liste_actualites.SelectedItem = "1961"
            ' With 1961 selected, the double click removes only that entry. 1970 stays because it
            ' belongs to number 2.
            DoubleClic(f.Liste_actualites)
            Assert.Equal({"1960"}, Elements(f.Liste_actualites))
            ' IsNewRow rows are excluded because the grid's blank row for adding would otherwise
            ' count; the two rows left are 1960 and 1970.
            Assert.Equal(2, f.Annuaire_affiche.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
            Assert.Empty(m.Textes)
        End Using
        Assert.Equal({"1960", "1970"}, Lire("Timbres.mdb", "SELECT [Lot/Annee- jour] FROM LOTS ORDER BY 1"))
    End Sub

    <Fact>
    Public Sub LesNumerosDUnLotRemplacentLesEntreesDuNumeroDuPaysChoisiAvant()
        ' The lot Europa has a NULL country and number 1. Choosing it after Portugal replaces the
        ' numbers with 1.0 and empties both entry lists until a number is chosen.
        Donnees.Executer("INSERT INTO LOTS (Pays, [Lot/Annee- jour], Choix_edition_sort) VALUES ('Portugal', '1991', 2), ('Portugal', '1992', 2), (NULL, 'Europa', 1)")
        Using m As New Donnees.Messages(), f = Demarrer()
            OngletBases(f)
            f.Choix_Pays_Collec.SelectedItem = "Portugal"
            f.Choix_edition_sort.SelectedIndex = 0
            Assert.Equal({"1991", "1992"}, Elements(f.Liste_actualites))
            f.Lot_Collec.SelectedItem = "Europa"
            Assert.Equal(New Object() {1.0}, Elements(f.Choix_edition_sort))
            Assert.Empty(Elements(f.Liste_actualites))
            Assert.Empty(Elements(f.Liste_actualites_valeurs))
        End Using
    End Sub

    <Fact>
    Public Sub UneBaseIlisibleAnnonceQueLaSauvegardeDuClasseurLaRestaurera()
        ' A workbook copy exists, and Timbres.mdb is overwritten with plain text that cannot be
        ' opened as a base. The tabs then start disabled, and Label_ExportMC shows StockCar(154).
        File.Copy(Chemin("Timbres.mdb"), Chemin("Classeur0.mdb"))
        File.WriteAllText(Chemin("Timbres.mdb"), "illisible")
        Using m As New Donnees.Messages(), f = Demarrer()
            Assert.False(f.Onglets.Enabled)
            Assert.Equal(Global.Collector.Trad.StockCar(154), f.Label_ExportMC.Text)
        End Using
    End Sub

End Class
