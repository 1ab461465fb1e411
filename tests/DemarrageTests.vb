Imports System.IO
Imports System.Reflection

''' <summary>La fenêtre principale, telle que My.Application la crée au démarrage, et sa fermeture.</summary>
Public Class DemarrageTests

    Public Sub New()
        ' Only Repartir runs here. The licence and connection state stays as Repartir leaves it
        ' unless a test writes its own value.
        Donnees.Repartir()
    End Sub

    ''' <summary>Une connexion à Internet il y a trois jours : le compte à rebours en laisse sept.</summary>
    Private Shared Sub ConnecteIlYATroisJours()
        ' The date is written as yyyy-MM-dd text. The evaluation text that test expects carries
        ' the number 7.
        Donnees.EcrireRegistre(Global.Collector.Trad.StockCar(462), Today.AddDays(-3).ToString("yyyy-MM-dd"))
    End Sub

    <Fact>
    Public Sub LaFenetrePrincipaleSAfficheAvecSesOnglets()
        Using f As New Global.Collector.Collector()
            f.Show()
            Application.DoEvents()
            Assert.True(f.Visible)
            ' Onglets is the form's first control. The tests in this document reach pages by index
            ' in this order: 1 for the catalogue, 2 for the collections, 3 for the albums.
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
            ' ProcessCmdKey is protected, so reflection calls it with an empty Message and the key
            ' alone. Escape sets CancelPressed and keeps the name of the active control. Enter,
            ' like any other key, clears the flag again.
            Dim touche = GetType(Form).GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim msg As New Message()
            touche.Invoke(f, New Object() {msg, Keys.Escape})
            Assert.True(f.CancelPressed)
            Assert.Equal("Onglets", f.Composant_Actif)
            touche.Invoke(f, New Object() {msg, Keys.Enter})
            Assert.False(f.CancelPressed)
        End Using
    End Sub

    <Fact>
    Public Sub SansLicenceNiConnexionLeDemarrageSArreteAvantLaBase()
        Using f As New Global.Collector.Collector()
            f.Show()
            Application.DoEvents()
            ' With no connection date in the registry, the evaluation box gets the StockCar(18)
            ' text. A value is written to the registry. BddTimbres stays Nothing, and the country
            ' list stays empty.
            Assert.Equal(Global.Collector.Trad.StockCar(18), f.TextBox_Evaluation.Text)
            Assert.Equal(Global.Collector.Trad.StockCar(464), Donnees.LireRegistre(Global.Collector.Trad.StockCar(463)))
            Assert.Null(f.BddTimbres)
            Assert.Empty(f.Liste_Pays.Items)
        End Using
    End Sub

    <Fact>
    Public Sub DerriereLaLicenceLaBaseSOuvreEtLesListesSeRemplissent()
        ConnecteIlYATroisJours()
        ' Rows whose Lot is NULL stay out of the lot list. The two France rows and the two rows
        ' with dentelure 13 each show once in their lists, which are sorted.
        Donnees.Executer("INSERT INTO Timbres (Pays, Lot, Dentelure) VALUES ('France', 'Europa', '13'), ('Belgique', NULL, '14'), ('France', NULL, '13')")
        Using m As New Donnees.Messages(), f As New Global.Collector.Collector()
            f.Show()
            Application.DoEvents()
            Assert.Equal(Global.Collector.Trad.StockCar(23), f.Label_Mode_Utilisation.Text)
            Assert.Equal(Global.Collector.Trad.StockCar(20) & "7" & Global.Collector.Trad.StockCar(21), f.TextBox_Evaluation.Text)
            Assert.Equal("Classeur 3", f.CheckedList_Collections.Items(2))
            ' The window title is made from the current binder and user names, here the first of
            ' each.
            Assert.Equal("Collector - Classeur : Classeur 1 - Utilisateur : Utilisateur 1", f.Text)
            Assert.Equal(ConnectionState.Open, f.BddTimbres.State)
            Assert.True(f.Onglets.Enabled)
            Assert.Equal({"Belgique", "France"}, f.Liste_Pays.Items.Cast(Of Object).ToArray())
            Assert.Equal({"Europa"}, f.Liste_Lots_Thèmes.Items.Cast(Of Object).ToArray())
            Assert.Equal({"13", "14"}, f.ComboBox_Dentelure.Items.Cast(Of Object).ToArray())
            Assert.Empty(m.Textes)
        End Using
    End Sub

    <Fact>
    Public Sub UneDateLimiteDepasseeEffaceLeLicencie()
        ConnecteIlYATroisJours()
        Using f As New Global.Collector.Collector()
            ' The limit date is yesterday, run through the form's own RC4Encrypt with the licence
            ' password constant. The licensee "x" is written next so the test can see it being
            ' cleared.
            Donnees.EcrireRegistre("M46CmCr@ckDt", f.RC4Encrypt(Today.AddDays(-1).ToString("yyyy-MM-dd"), Global.Collector.Textes_Licence.Mot_Passe_Cr_Dates))
            Donnees.EcrireRegistre("CommandPlus", "x")
            f.Show()
            Application.DoEvents()
            ' The expired licence clears the licensee; the connection three days ago then keeps the
            ' evaluation going.
            Assert.Equal("", Donnees.LireRegistre("CommandPlus"))
            Assert.Equal("", f.Imprimeur_Compte.Text)
            Assert.Equal(Global.Collector.Trad.StockCar(23), f.Label_Mode_Utilisation.Text)
            Assert.Equal(ConnectionState.Open, f.BddTimbres.State)
        End Using
    End Sub

    <Fact>
    Public Sub LaFermetureGardeLesOptionsQueLeDemarrageSuivantRestaure()
        ConnecteIlYATroisJours()
        Using m As New Donnees.Messages()
            Using f As New Global.Collector.Collector()
                f.Show()
                Application.DoEvents()
                ' These options are kept by Close and read back by the second form. The Options
                ' registry value starts with "1" once the first box is checked.
                f.Check1.Checked = True
                f.CheckBlocage.Checked = True
                f.Recup_Val_Moy_Annee.Text = "12"
                f.Recup_Val_Moy.Text = "2010"
                f.Recup_Coin_Moy.Value = 5
                f.Recup_Coin_Lig_Moy.Value = 3
                f.Recup_Série_Moy.Text = "Europa"
                f.RichTextBox.Text = "Mes notes"
                f.Close()
            End Using
            Assert.StartsWith("1", CStr(Donnees.LireRegistre("Options")))
            Using f As New Global.Collector.Collector()
                f.Show()
                Application.DoEvents()
                Assert.True(f.Check1.Checked)
                Assert.True(f.CheckBlocage.Checked)
                Assert.Equal(5D, f.Recup_Coin_Moy.Value)
                Assert.Equal(3D, f.Recup_Coin_Lig_Moy.Value)
                Assert.Equal("Europa", f.Recup_Série_Moy.Text)
                Assert.Equal("Mes notes", f.RichTextBox.Text.Trim())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub UneBaseIlisibleEstRestaureeDeSaSauvegardeALaFermeture()
        ConnecteIlYATroisJours()
        ' The valid base is copied to Classeur0.mdb before Timbres.mdb is overwritten with text.
        ' The startup then fails to open the base: the tabs stay disabled and the export label is
        ' shown.
        File.Copy(Path.Combine(Donnees.Dossier, "Timbres.mdb"), Path.Combine(Donnees.Dossier, "Classeur0.mdb"))
        File.WriteAllText(Path.Combine(Donnees.Dossier, "Timbres.mdb"), "illisible")
        Using m As New Donnees.Messages()
            Using f As New Global.Collector.Collector()
                f.Show()
                Application.DoEvents()
                Assert.False(f.Onglets.Enabled)
                Assert.True(f.Label_ExportMC.Visible)
                f.Close()
            End Using
            ' Closing the form shows a message starting with msgBox1. It then puts Classeur0.mdb
            ' back in place of Timbres.mdb, which the byte-for-byte comparison after the Using
            ' confirms.
            Assert.Contains(m.Textes, Function(t) t.StartsWith(Global.Collector.Base64.msgBox1))
        End Using
        Assert.Equal(File.ReadAllBytes(Path.Combine(Donnees.Dossier, "Classeur0.mdb")), File.ReadAllBytes(Path.Combine(Donnees.Dossier, "Timbres.mdb")))
    End Sub

    <Fact>
    Public Sub LeNomDeLUtilisateurChangeRevientAuDemarrageSuivant()
        ConnecteIlYATroisJours()
        Using m As New Donnees.Messages()
            Using f As New Global.Collector.Collector()
                f.Show()
                Application.DoEvents()
                ' La boîte de saisie (InputBox) de l'étiquette du nom reçoit le nouveau nom, puis OK.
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
                Assert.Equal("Jean de la Fontaine ", f.TextBox_Pseudo.Text)
                f.Close()
            End Using
            Using f As New Global.Collector.Collector()
                f.Show()
                Application.DoEvents()
                ' The second form shows the saved name both on the account label and in the
                ' pseudonym box.
                Assert.Equal("Jean de la Fontaine ", f.Label_Compte.Text)
                Assert.Equal("Jean de la Fontaine ", f.TextBox_Pseudo.Text)
            End Using
        End Using
    End Sub

End Class
