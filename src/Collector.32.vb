' Handles the grid's context-menu commands. One shows the current row's record by selecting
' entries in the country, lot or theme, year and stamp lists. The others add or remove one unit in
' quantity column 11 or 12, either for the current row or for every visible row. Each quantity
' command updates the grid cells, writes the quantity sum to the database in a transaction on the
' shared BddTimbres connection, and commits. Because the Using block disposes that connection,
' each quantity command then opens a new one from ChaineConnexion. The single-row command also
' recomputes the totals and rebuilds the summary text, while the all-rows commands call
' Lire_Timbres_Recherche after the commit.
Imports System.Data.OleDb

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index of the row's lot or theme in Liste_Lots_Thèmes, set in AfficherSelection; -1 means no
    ''' match, and then the country list is selected instead.
    ''' </summary>
    Dim zv As Integer
    ''' <summary>
    ''' Set True by each quantity command below; in AjouterQuantiteLigne it is set True before the
    ''' writes and stays True even when they fail.
    ''' </summary>
    Dim DonneesModifiees As Boolean
    ''' <summary>
    ''' Set together with DonneesModifiees by the same commands.
    ''' </summary>
    Dim GrilleModifiee As Boolean

    Private Sub AfficherSelection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripGrille_Afficher.Click
        'Selection des cellules
        'Ce code va faire diverses choses lorsqu'on sélectionne une rangée dans la matrice principale
        Try
            ' Nothing happens without a selected cell; the row shown is CurrentCell's row, not the
            ' first selected cell's. Any exception in the lookups is caught and discarded, leaving
            ' whatever selections were already made.
            If DataGrid_Listes.SelectedCells.Count > 0 Then
                Dim x As Integer = 0
                If DataGrid_Listes.SelectedCells.Count <> 0 Then
                    x = DataGrid_Listes.CurrentCell.RowIndex
                End If
                Chargement_Choix()
                ' Column 17 supplies the value looked up in Liste_Pays and column 20 the value
                ' looked up in Liste_Lots_Thèmes.
                Dim eleme As Object = DataGrid_Listes.Item(17, x).Value
                Dim aption As Object = DataGrid_Listes.Item(20, x).Value
                ' For criterion 9 or 10, chosen either by search index or by the lot list's
                ' current item, the row's column 20 value is replaced by that criterion's theme
                ' text, so the theme list is matched on the criterion rather than on the row.
                If ListBox_Recherches.SelectedIndex = 9 Or ListBox_Pays_Lots.SelectedItem = Textes_Grille_Timbre.ThemeCritere9() Then aption = Textes_Grille_Timbre.ThemeCritere9()
                If ListBox_Recherches.SelectedIndex = 10 Or ListBox_Pays_Lots.SelectedItem = Textes_Grille_Timbre.ThemeCritere10() Then aption = Textes_Grille_Timbre.ThemeCritere10()
                zr = Liste_Pays.Items.IndexOf(eleme)
                zv = Liste_Lots_Thèmes.Items.IndexOf(aption)
                ' A theme match takes priority: the Liste_Pays entry is selected only when the
                ' theme text is absent from Liste_Lots_Thèmes.
                If zv = -1 Then
                    Liste_Pays.SelectedIndex = zr
                Else
                    Liste_Lots_Thèmes.SelectedIndex = zv
                End If
                ' IndexOf compares boxed values with Equals, so the year items must be stored as
                ' Double to match; a missing year gives -1 and clears the selection.
                Liste_Années.SelectedIndex = Liste_Années.Items.IndexOf(CDbl(DataGrid_Listes.Item(2, x).Value))
                ' The index is looked up in ListBox_Clés_Timbres but applied to Liste_Timbres, so
                ' both lists must hold their keys in the same order.
                Liste_Timbres.SelectedIndex = ListBox_Clés_Timbres.Items.IndexOf(DataGrid_Listes.Item(0, x).Value)
                ' Every new selection shows the first page of the stamp record and switches the
                ' main tabs to the catalogue (page 1).
                TabControl_Fiche.SelectedIndex = 0
                Onglets.SelectedIndex = 1
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds one unit to column 11 of the current row and stores the sum of columns 11 and 12 as the
    ''' record's quantity. For search 10 it also stores the recomputed value in column 7. It then
    ''' recomputes all totals and rebuilds the summary.
    ''' </summary>
    Private Sub AjouterQuantiteLigne(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripGrille_AjoutNeuf.Click
        ' With no selected cell the handler does nothing.
        If DataGrid_Listes.SelectedCells.Count = 0 Then
        Else
            ' The new column 11 quantity is held in Champ(2); the grid cell itself is only updated
            ' after the commit.
            Champ(2) = DataGrid_Listes.Item(11, DataGrid_Listes.CurrentCell.RowIndex).Value + 1
            Clef_Lue = DataGrid_Listes.Item(0, DataGrid_Listes.CurrentCell.RowIndex).Value
            ' x and y are the unit values from columns 5 and 6, passed through GetDoubleSQL and
            ' Val; z is the column 12 quantity, which this command leaves unchanged.
            Dim x As Object = Val(GetDoubleSQL(DataGrid_Listes.Item(5, DataGrid_Listes.CurrentCell.RowIndex).Value))
            Dim y As Object = Val(GetDoubleSQL(DataGrid_Listes.Item(6, DataGrid_Listes.CurrentCell.RowIndex).Value))
            Dim z As Object = DataGrid_Listes.Item(12, DataGrid_Listes.CurrentCell.RowIndex).Value
            ' The command is created from the current BddTimbres before the Using block disposes
            ' that connection.
            Dim MySelectCommand As OleDbCommand = BddTimbres.CreateCommand
            Dim SrtValue As Double
            DonneesModifiees = False

            ' Using disposes BddTimbres at End Using, whether the updates succeed or not.
            Using BddTimbres
                ConnectBddTimbres = BddTimbres.BeginTransaction()
                MySelectCommand.Connection = BddTimbres
                MySelectCommand.Transaction = ConnectBddTimbres
                Try
                    DonneesModifiees = True
                    GrilleModifiee = True
                    ' Int truncates the quantity to a whole number before it is used.
                    Champ(2) = Int(GetDoubleSQL(Champ(2)))
                    ' Example: column 11 at 2, column 12 at 1, column 5 at 0.5 and column 6 at 0.3
                    ' give Champ(2) = 3, a stored quantity of 3 + 1 = 4, and SrtValue = 3 × 0.5 +
                    ' 1 × 0.3 = 1.8.
                    Dim MyTempValue As Object = Champ(2) + z
                    SrtValue = Champ(2) * x + z * y
                    ' Str gives the key a leading space when it is not negative.
                    MySelectCommand.CommandText = Textes_Grille_Timbre.RequeteMajQuantite() & MyTempValue & Textes_Grille_Timbre.RequeteConditionClef() + Str(Clef_Lue)
                    MySelectCommand.ExecuteNonQuery()
                    ' Only search 10 writes the value to the database and to column 7; for other
                    ' searches column 7 keeps its old content and still feeds the receipts total.
                    If ListBox_Recherches.SelectedIndex = 10 Then
                        MySelectCommand.CommandText = Textes_Grille_Timbre.RequeteMajValeur() + GetDoubleSQL(SrtValue) + Textes_Grille_Timbre.RequeteConditionClef() + Str(Clef_Lue)
                        MySelectCommand.ExecuteNonQuery()
                        DataGrid_Listes.Item(7, DataGrid_Listes.CurrentCell.RowIndex).Value = CDec(SrtValue)
                    End If
                    ' The updates commit together; if an update throws, Commit is never reached
                    ' and grid column 11 keeps its old quantity.
                    ConnectBddTimbres.Commit()
                    DataGrid_Listes.Item(11, DataGrid_Listes.CurrentCell.RowIndex).Value = CDec(Champ(2))
                    BddTimbres.Close()
                Catch ex As Exception
                    ' On failure the message is shown, and the handler then goes on to reconnect
                    ' and compute totals from the unchanged grid.
                    BddTimbres.Close()
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
            End Using
            ' A new connection replaces the disposed one; later commands create their own commands
            ' from it.
            BddTimbres = New OleDbConnection(Textes_Grille_Timbre.ChaineConnexion())
            BddTimbres.Open()
            ' Column 13 is rebuilt from the grid, whose quantity is the new one only once the
            ' database has taken it.
            DataGrid_Listes.Item(13, DataGrid_Listes.CurrentCell.RowIndex).Value = CDec(DataGrid_Listes.Item(11, DataGrid_Listes.CurrentCell.RowIndex).Value * DataGrid_Listes.Item(5, DataGrid_Listes.CurrentCell.RowIndex).Value + DataGrid_Listes.Item(12, DataGrid_Listes.CurrentCell.RowIndex).Value * DataGrid_Listes.Item(6, DataGrid_Listes.CurrentCell.RowIndex).Value)
            ' These totals cover every grid row, hidden ones included, since the loop does not
            ' test Visible.
            Dim ValTotal As Double = 0
            Dim ValEffectif As Double = 0
            Dim ValMaterial As Double = 0
            Dim ValRessource As Double = 0
            Dim ValDepense As Double = 0
            Dim ValRecette As Double = 0
            Dim ValTout As Double = 0
            Dim NbQuantite As Integer = 0
            Dim NbQuantite2 As Integer = 0

            For Each row As DataGridViewRow In DataGrid_Listes.Rows
                ValTotal = ValTotal + DataGrid_Listes.Rows.Item(row.Index).Cells(5).Value
                ValEffectif = ValEffectif + DataGrid_Listes.Rows.Item(row.Index).Cells(6).Value
                ' ValMaterial sums columns 11 and 12 together, while ValRessource sums column 12
                ' alone, so their difference is the column 11 total. For two rows holding 2 and 1
                ' in column 11 and 0 and 3 in column 12, ValMaterial is 6, ValRessource is 3 and
                ' the difference is 3.
                ValMaterial = ValMaterial + DataGrid_Listes.Rows.Item(row.Index).Cells(11).Value
                ValMaterial = ValMaterial + DataGrid_Listes.Rows.Item(row.Index).Cells(12).Value
                ValRessource = ValRessource + DataGrid_Listes.Rows.Item(row.Index).Cells(12).Value
                ' NbQuantite counts rows with a positive column 11 and NbQuantite2 counts rows
                ' with a positive column 12; a row with both is counted in each.
                If DataGrid_Listes.Rows.Item(row.Index).Cells(11).Value > 0 Then
                    NbQuantite = NbQuantite + 1
                End If
                If DataGrid_Listes.Rows.Item(row.Index).Cells(12).Value > 0 Then
                    NbQuantite2 = NbQuantite2 + 1
                End If
                ValDepense = ValDepense + DataGrid_Listes.Rows.Item(row.Index).Cells(13).Value
                ' ValTout sums column 12 times column 6, which is the column 12 share of column
                ' 13. ValDepense minus ValTout is therefore the column 11 share shown in the
                ' other-searches subtotal.
                ValTout = ValTout + DataGrid_Listes.Rows.Item(row.Index).Cells(12).Value * DataGrid_Listes.Rows.Item(row.Index).Cells(6).Value
                ValRecette = ValRecette + DataGrid_Listes.Rows.Item(row.Index).Cells(7).Value
            Next

            ' This default complement replaces the complement marker unless search index 17 to 30
            ' supplies the lot number text.
            Dim TexteComplement As Object = Textes_Grille_Timbre.ComplementParDefaut()
            TextBox_Résultat.Text = Textes_Grille_Timbre.TitreResume() + ListBox_Pays_Lots.SelectedItem
            ' A single selected year, or the first year entry, gives one year. Otherwise the range
            ' runs from SelectedItem, the lowest-indexed selection, to the greatest selected year.
            ' Strings.Right with the length minus 5 drops the first five characters of the search
            ' label.
            If ListBox_Années.SelectedItems.Count = 1 Or ListBox_Années.SelectedIndex = 0 Then
                TextBox_Résultat.Text = TextBox_Résultat.Text + Textes_Grille_Timbre.SeparateurResume() + CStr(ListBox_Années.SelectedItem) + Textes_Grille_Timbre.SeparateurResume() + Strings.Right(CStr(ListBox_Recherches.SelectedItem), ListBox_Recherches.SelectedItem.ToString.Length - 5)
            Else
                Dim Last As String = Textes_Grille_Timbre.DerniereAnneeInitiale()
                For Each Item As String In ListBox_Années.SelectedItems
                    ' Years are compared as strings, so four-digit years order as numbers do; the
                    ' search starts from DerniereAnneeInitiale.
                    If Item > Last Then Last = Item
                Next
                TextBox_Résultat.Text = TextBox_Résultat.Text + Textes_Grille_Timbre.SeparateurResume() + CStr(ListBox_Années.SelectedItem) + Textes_Grille_Timbre.SeparateurIntervalle() + Last + Textes_Grille_Timbre.SeparateurResume() + Strings.Right(CStr(ListBox_Recherches.SelectedItem), ListBox_Recherches.SelectedItem.ToString.Length - 5)
            End If
            ' Search 15 replaces the whole summary built so far with an author line taken from
            ' ComboBox_Texte_Saisi.
            If ListBox_Recherches.SelectedIndex = 15 Then
                Dim MyAuth As String = ComboBox_Texte_Saisi.Text
                TextBox_Résultat.Text = Textes_Grille_Timbre.DebutAuteur() + MyAuth + Textes_Grille_Timbre.FinComplement()
            End If
            ' Search indices 17 through 30 put Texte_NumeroLot into the complement.
            If ListBox_Recherches.SelectedIndex > 16 And ListBox_Recherches.SelectedIndex < 31 Then
                TexteComplement = Textes_Grille_Timbre.DebutComplement() + Texte_NumeroLot.Text + Textes_Grille_Timbre.FinComplement()
            End If
            ' The marker is replaced only after the search 15 and 17–30 cases, so either header
            ' receives the chosen complement. The row count appended next includes hidden rows.
            TextBox_Résultat.Text = TextBox_Résultat.Text.Replace(Textes_Grille_Timbre.MarqueurComplement(), CStr(TexteComplement)) + Textes_Grille_Timbre.LibelleNombreLignes() + CStr(DataGrid_Listes.RowCount)
            TextBox_Résultat.Text = TextBox_Résultat.Text + Textes_Grille_Timbre.LibelleValeurTotale() + FormatCurrency(ValTotal, 2, TriState.UseDefault, TriState.True, TriState.True)
            TextBox_Résultat.Text = TextBox_Résultat.Text + Textes_Grille_Timbre.LibelleValeurEffective() + FormatCurrency(ValEffectif, 2, TriState.UseDefault, TriState.True, TriState.True)
            ' Searches 9 and 10 use their own labels for the same four figures.
            If ListBox_Recherches.SelectedIndex = 9 Then
                TextBox_Résultat.Text = TextBox_Résultat.Text + Textes_Grille_Timbre.LibelleQuantiteCritere9() + CStr(ValMaterial) + Textes_Grille_Timbre.OuvertureDetail() + CStr(ValMaterial - ValRessource) + Textes_Grille_Timbre.SeparateurDetail() + CStr(ValRessource) + Textes_Grille_Timbre.FermetureDetail()
                TextBox_Résultat.Text = TextBox_Résultat.Text + Textes_Grille_Timbre.LibelleLignesCritere9() + CStr(NbQuantite) + Textes_Grille_Timbre.SeparateurDetail() + CStr(NbQuantite2) + Textes_Grille_Timbre.FermetureDetail()
                TextBox_Résultat.Text = TextBox_Résultat.Text + Textes_Grille_Timbre.LibelleDepenseCritere9() + FormatCurrency(ValDepense, 2, TriState.UseDefault, TriState.True, TriState.True)
                TextBox_Résultat.Text = TextBox_Résultat.Text + Textes_Grille_Timbre.LibelleRecetteCritere9() + FormatCurrency(ValRecette, 2, TriState.UseDefault, TriState.True, TriState.True)
            End If
            If ListBox_Recherches.SelectedIndex = 10 Then
                TextBox_Résultat.Text = TextBox_Résultat.Text + Textes_Grille_Timbre.LibelleQuantiteCritere10() + CStr(ValMaterial) + Textes_Grille_Timbre.OuvertureDetail() + CStr(ValMaterial - ValRessource) + Textes_Grille_Timbre.SeparateurDetail() + CStr(ValRessource) + Textes_Grille_Timbre.FermetureDetail()
                TextBox_Résultat.Text = TextBox_Résultat.Text + Textes_Grille_Timbre.LibelleLignesCritere10() + CStr(NbQuantite) + Textes_Grille_Timbre.SeparateurDetail() + CStr(NbQuantite2) + Textes_Grille_Timbre.FermetureDetail()
                TextBox_Résultat.Text = TextBox_Résultat.Text + Textes_Grille_Timbre.LibelleDepenseCritere10() + FormatCurrency(ValDepense, 2, TriState.UseDefault, TriState.True, TriState.True)
                TextBox_Résultat.Text = TextBox_Résultat.Text + Textes_Grille_Timbre.LibelleRecetteCritere10() + FormatCurrency(ValRecette, 2, TriState.UseDefault, TriState.True, TriState.True)
            ElseIf ListBox_Recherches.SelectedIndex <> 9 And ListBox_Recherches.SelectedIndex <> 10 Then
                ' Every other search also splits the expenses into the column 11 part, ValDepense
                ' minus ValTout, and the column 12 part, ValTout.
                TextBox_Résultat.Text = TextBox_Résultat.Text + Textes_Grille_Timbre.LibelleQuantiteAutres() + CStr(ValMaterial) + Textes_Grille_Timbre.OuvertureDetail() + CStr(ValMaterial - ValRessource) + Textes_Grille_Timbre.SeparateurDetail() + CStr(ValRessource) + Textes_Grille_Timbre.FermetureDetail()
                TextBox_Résultat.Text = TextBox_Résultat.Text + Textes_Grille_Timbre.LibelleLignesAutres() + CStr(NbQuantite) + Textes_Grille_Timbre.SeparateurDetail() + CStr(NbQuantite2) + Textes_Grille_Timbre.FermetureDetail()
                TextBox_Résultat.Text = TextBox_Résultat.Text + Textes_Grille_Timbre.LibelleDepenseAutres() + FormatCurrency(ValDepense, 2, TriState.UseDefault, TriState.True, TriState.True)
                TextBox_Résultat.Text = TextBox_Résultat.Text + Textes_Grille_Timbre.LibelleSousTotalAutres() + FormatCurrency(ValDepense - ValTout, 2, TriState.UseDefault, TriState.True, TriState.True) + Textes_Grille_Timbre.SeparateurSousTotal() + FormatCurrency(ValTout, 2, TriState.UseDefault, TriState.True, TriState.True) + Textes_Grille_Timbre.FermetureSousTotal()
                TextBox_Résultat.Text = TextBox_Résultat.Text + Textes_Grille_Timbre.LibelleRecetteAutres() + FormatCurrency(ValRecette, 2, TriState.UseDefault, TriState.True, TriState.True)
            End If
            ' Texte_Temp2 keeps a copy of the finished summary.
            Texte_Temp2 = TextBox_Résultat.Text
        End If
    End Sub

    ''' <summary>
    ''' Adds one to column 11 of each visible row, recomputes column 13 and stores the column 11
    ''' plus column 12 sum, all in one transaction committed after the loop.
    ''' </summary>
    Private Sub AjouterQuantiteTout(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripGrille_NeufTous.Click
        ' The tabs are disabled for the whole loop, because DoEvents lets user input through and
        ' no other run may start meanwhile.
        Onglets.Enabled = False
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim MySelectCommand As OleDbCommand = BddTimbres.CreateCommand
        ' Max is the last row index, so the progress label appears only when there are more than
        ' 301 rows.
        Dim Max As Integer = DataGrid_Listes.Rows.Count - 1
        If Max > 300 Then
            Label_ExportMC.Visible = True
        End If
        DonneesModifiees = True
        GrilleModifiee = True
        Using BddTimbres
            ConnectBddTimbres = BddTimbres.BeginTransaction()
            MySelectCommand.Connection = BddTimbres
            MySelectCommand.Transaction = ConnectBddTimbres
            For i As Integer = 0 To Max
                ' Hidden rows are skipped but still counted by i, so the progress and cancel
                ' checks keep the same spacing.
                If DataGrid_Listes.Rows(i).Visible = True Then
                    DataGrid_Listes.Item(11, i).Value += 1
                    ' Example: column 11 at 1 before the increment, column 12 at 2, column 5 at
                    ' 0.5 and column 6 at 0.3 give z = 2, a stored z1 of 4, and column 13 = 2 ×
                    ' 0.5 + 2 × 0.3 = 1.6.
                    Dim z As Decimal = DataGrid_Listes.Item(11, i).Value
                    Dim z2 As Decimal = DataGrid_Listes.Item(12, i).Value
                    Dim z1 As Decimal = z + z2
                    DataGrid_Listes.Item(13, i).Value = DataGrid_Listes.Item(5, i).Value * z + DataGrid_Listes.Item(6, i).Value * z2
                    Clef_Lue = DataGrid_Listes.Item(0, i).Value
                    MySelectCommand.CommandText = Textes_Grille_Timbre.RequeteMajQuantite() & z1.ToString & Textes_Grille_Timbre.RequeteConditionClef() + Str(Clef_Lue)
                    MySelectCommand.ExecuteNonQuery()
                End If
                ' Progress and cancel checks run when i is 1, 51, 101 and so on; DoEvents
                ' processes pending input between these checks.
                If i Mod 50 = 1 Then
                    System.Windows.Forms.Application.DoEvents()
                    Label_ExportMC.Text = Textes_Grille_Timbre.LibelleProgression() + CStr(i) + Textes_Grille_Timbre.LibelleProgressionSur() + CStr(Max + 1) + Textes_Grille_Timbre.LibelleProgressionFin()
                    Label_ExportMC.Refresh()
                    If CancelPressed = True Then
                        ' CancelPressed is cleared before the question, so answering No continues
                        ' the loop, and a new press is needed to ask again.
                        CancelPressed = False
                        ' Exit For still reaches Commit, so rows changed before the cancel stay
                        ' saved, as do their grid cells.
                        If (MsgBox(Textes_Grille_Timbre.QuestionAnnulation(), MsgBoxStyle.YesNo + vbQuestion, Textes_Grille_Timbre.TitreAnnulation()) = MsgBoxResult.Yes) Then Exit For
                    End If
                End If
            Next
            ' One commit covers every row written in the loop.
            ConnectBddTimbres.Commit()
            BddTimbres.Close()
        End Using
        ' The Using block disposed BddTimbres, so a new connection is opened before
        ' Lire_Timbres_Recherche is called.
        BddTimbres = New OleDbConnection(Textes_Grille_Timbre.ChaineConnexion())
        BddTimbres.Open()
        Lire_Timbres_Recherche()
        ' The cursor and tabs are restored only after the reload.
        Label_ExportMC.Visible = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Onglets.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs the same loop as AjouterQuantiteTout but on column 12. The statement sets the total
    ''' quantity and, through RequeteMajQuantite2, the column 12 count.
    ''' </summary>
    Private Sub AjouterQuantite2Tout(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripGrille_OblitTous.Click
        Onglets.Enabled = False
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim MySelectCommand As OleDbCommand = BddTimbres.CreateCommand
        Dim Max As Integer = DataGrid_Listes.Rows.Count - 1
        If Max > 300 Then
            Label_ExportMC.Visible = True
        End If
        DonneesModifiees = True
        GrilleModifiee = True
        Using BddTimbres
            ConnectBddTimbres = BddTimbres.BeginTransaction()
            MySelectCommand.Connection = BddTimbres
            MySelectCommand.Transaction = ConnectBddTimbres
            For i As Integer = 0 To Max
                If DataGrid_Listes.Rows(i).Visible = True Then
                    DataGrid_Listes.Item(12, i).Value += 1
                    Dim z As Decimal = DataGrid_Listes.Item(11, i).Value
                    Dim z2 As Decimal = DataGrid_Listes.Item(12, i).Value
                    Dim z1 As Decimal = z + z2
                    DataGrid_Listes.Item(13, i).Value = DataGrid_Listes.Item(5, i).Value * z + DataGrid_Listes.Item(6, i).Value * z2
                    Clef_Lue = DataGrid_Listes.Item(0, i).Value
                    ' Example: column 11 at 2 and column 12 rising from 0 to 1 write 3 as the
                    ' total and 1 as the second quantity.
                    MySelectCommand.CommandText = Textes_Grille_Timbre.RequeteMajQuantite() & z1.ToString & Textes_Grille_Timbre.RequeteMajQuantite2() & z2.ToString & Textes_Grille_Timbre.RequeteConditionClef() + Str(Clef_Lue)
                    MySelectCommand.ExecuteNonQuery()
                End If
                If i Mod 50 = 1 Then
                    System.Windows.Forms.Application.DoEvents()
                    Label_ExportMC.Text = Textes_Grille_Timbre.LibelleProgression() + CStr(i) + Textes_Grille_Timbre.LibelleProgressionSur() + CStr(Max + 1) + Textes_Grille_Timbre.LibelleProgressionFin()
                    Label_ExportMC.Refresh()
                    If CancelPressed = True Then
                        CancelPressed = False
                        If (MsgBox(Textes_Grille_Timbre.QuestionAnnulation(), MsgBoxStyle.YesNo + vbQuestion, Textes_Grille_Timbre.TitreAnnulation()) = MsgBoxResult.Yes) Then Exit For
                    End If
                End If
            Next
            ConnectBddTimbres.Commit()
            BddTimbres.Close()
        End Using
        BddTimbres = New OleDbConnection(Textes_Grille_Timbre.ChaineConnexion())
        BddTimbres.Open()
        Lire_Timbres_Recherche()
        Label_ExportMC.Visible = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Onglets.Enabled = True
    End Sub

    ''' <summary>
    ''' Removes one from column 11 of each visible row that holds more than zero; rows at zero or
    ''' below are left as they are and are not written.
    ''' </summary>
    Private Sub RetirerQuantiteTout(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripGrille_SoustraireNeufTous.Click
        Onglets.Enabled = False
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim MySelectCommand As OleDbCommand = BddTimbres.CreateCommand
        Dim Max As Integer = DataGrid_Listes.Rows.Count - 1
        If Max > 300 Then
            Label_ExportMC.Visible = True
        End If
        DonneesModifiees = True
        GrilleModifiee = True
        Using BddTimbres
            ConnectBddTimbres = BddTimbres.BeginTransaction()
            MySelectCommand.Connection = BddTimbres
            MySelectCommand.Transaction = ConnectBddTimbres
            For i As Integer = 0 To Max
                If DataGrid_Listes.Rows(i).Visible = True Then
                    Dim z As Decimal = DataGrid_Listes.Item(11, i).Value
                    ' Continue For also skips the progress and cancel check for that i, so when i
                    ' is 1, 51, 101 and so on on such a row, that check does not happen.
                    If z <= 0 Then Continue For
                    DataGrid_Listes.Item(11, i).Value -= 1
                    ' z is reduced too, so the stored sum uses the new value: column 11 at 1 and
                    ' column 12 at 2 give z = 0, z1 = 2, and column 13 = 2 × column 6.
                    z -= 1
                    Dim z2 As Decimal = DataGrid_Listes.Item(12, i).Value
                    Dim z1 As Decimal = z + z2
                    DataGrid_Listes.Item(13, i).Value = DataGrid_Listes.Item(5, i).Value * z + DataGrid_Listes.Item(6, i).Value * z2
                    Clef_Lue = DataGrid_Listes.Item(0, i).Value
                    MySelectCommand.CommandText = Textes_Grille_Timbre.RequeteMajQuantite() & z1.ToString & Textes_Grille_Timbre.RequeteConditionClef() + Str(Clef_Lue)
                    MySelectCommand.ExecuteNonQuery()
                End If
                If i Mod 50 = 1 Then
                    System.Windows.Forms.Application.DoEvents()
                    Label_ExportMC.Text = Textes_Grille_Timbre.LibelleProgression() + CStr(i) + Textes_Grille_Timbre.LibelleProgressionSur() + CStr(Max + 1) + Textes_Grille_Timbre.LibelleProgressionFin()
                    Label_ExportMC.Refresh()
                    If CancelPressed = True Then
                        CancelPressed = False
                        If (MsgBox(Textes_Grille_Timbre.QuestionAnnulation(), MsgBoxStyle.YesNo + vbQuestion, Textes_Grille_Timbre.TitreAnnulation()) = MsgBoxResult.Yes) Then Exit For
                    End If
                End If
            Next
            ' Rows changed before a cancel are committed, as in the adding commands.
            ConnectBddTimbres.Commit()
            BddTimbres.Close()
        End Using
        BddTimbres = New OleDbConnection(Textes_Grille_Timbre.ChaineConnexion())
        BddTimbres.Open()
        Lire_Timbres_Recherche()
        Label_ExportMC.Visible = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Onglets.Enabled = True
    End Sub
End Class
