Imports System.Data.OleDb

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    Dim zv As Integer
    Dim DonneesModifiees As Boolean
    Dim GrilleModifiee As Boolean

    Private Sub AfficherSelection(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Selection des cellules
        'Ce code va faire diverses choses lorsqu'on sélectionne une rangée dans la matrice principale
        Try
            If GrilleTimbres().SelectedCells.Count > 0 Then
                Dim x As Integer = 0
                If GrilleTimbres().SelectedCells.Count <> 0 Then
                    x = GrilleTimbres().CurrentCell.RowIndex
                End If
                PreparerSelection()
                ' Column 17 holds the element and column 20 the theme. Criteria 9 and 10 replace
                ' the theme with their own fixed text.
                Dim eleme As Object = GrilleTimbres().Item(17, x).Value
                Dim aption As Object = GrilleTimbres().Item(20, x).Value
                If ListeCritere().SelectedIndex = 9 Or ListeFiltre().SelectedItem = Textes.ThemeCritere9() Then aption = Textes.ThemeCritere9()
                If ListeCritere().SelectedIndex = 10 Or ListeFiltre().SelectedItem = Textes.ThemeCritere10() Then aption = Textes.ThemeCritere10()
                zr = ListeElement().Items.IndexOf(eleme)
                zv = ListeTheme().Items.IndexOf(aption)
                ' When the theme is not in the list, the element list is selected instead.
                If zv = -1 Then
                    ListeElement().SelectedIndex = zr
                Else
                    ListeTheme().SelectedIndex = zv
                End If
                ' Matched as a Double, so the list items must be Doubles. A miss gives -1 and
                ' clears the selection.
                ListeNumero().SelectedIndex = ListeNumero().Items.IndexOf(CDbl(GrilleTimbres().Item(2, x).Value))
                ' The index is looked up in ListeClefSource but applied to ListeClef, so both
                ' lists must hold their keys in the same order.
                ListeClef().SelectedIndex = ListeClefSource().Items.IndexOf(GrilleTimbres().Item(0, x).Value)
                ' Every new selection resets the mode to the first entry and the operation to the
                ' second.
                ListeMode().SelectedIndex = 0
                ListeOperation().SelectedIndex = 1
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AjouterQuantiteLigne(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If GrilleTimbres().SelectedCells.Count = 0 Then
        Else
            Champ(2) = GrilleTimbres().Item(11, GrilleTimbres().CurrentCell.RowIndex).Value + 1
            Clef_Lue = GrilleTimbres().Item(0, GrilleTimbres().CurrentCell.RowIndex).Value
            Dim x As Object = Val(GetDoubleSQL(GrilleTimbres().Item(5, GrilleTimbres().CurrentCell.RowIndex).Value))
            Dim y As Object = Val(GetDoubleSQL(GrilleTimbres().Item(6, GrilleTimbres().CurrentCell.RowIndex).Value))
            Dim z As Object = GrilleTimbres().Item(12, GrilleTimbres().CurrentCell.RowIndex).Value
            Dim MySelectCommand As OleDbCommand = BddTimbres.CreateCommand
            Dim SrtValue As Double
            DonneesModifiees = False

            Using BddTimbres
                ConnectBddTimbres = BddTimbres.BeginTransaction()
                MySelectCommand.Connection = BddTimbres
                ' OleDb refuses a command on a connection with a pending transaction unless it
                ' carries that transaction, so both are set after BeginTransaction.
                MySelectCommand.Transaction = ConnectBddTimbres
                Try
                    DonneesModifiees = True
                    GrilleModifiee = True
                    ' Truncates the incremented quantity to a whole number before it is used in
                    ' the total and the value.
                    Champ(2) = Int(GetDoubleSQL(Champ(2)))
                    Dim MyTempValue As Object = Champ(2) + z
                    ' Value is the first quantity times column 5 plus the second quantity times
                    ' column 6. It is written to the database and column 7 only under criterion
                    ' 10.
                    SrtValue = Champ(2) * x + z * y
                    GrilleTimbres().Item(11, GrilleTimbres().CurrentCell.RowIndex).Value = CDec(Champ(2))
                    MySelectCommand.CommandText = Textes.RequeteMajQuantite() & MyTempValue & Textes.RequeteConditionClef() + Str(Clef_Lue)
                    MySelectCommand.ExecuteNonQuery()
                    If ListeCritere().SelectedIndex = 10 Then
                        MySelectCommand.CommandText = Textes.RequeteMajValeur() + GetDoubleSQL(SrtValue) + Textes.RequeteConditionClef() + Str(Clef_Lue)
                        MySelectCommand.ExecuteNonQuery()
                        GrilleTimbres().Item(7, GrilleTimbres().CurrentCell.RowIndex).Value = CDec(SrtValue)
                    End If
                    ConnectBddTimbres.Commit()
                    BddTimbres.Close()
                Catch ex As Exception
                    BddTimbres.Close()
                End Try
            End Using
            ' The Using block has disposed the connection, so a new one is opened here and stored
            ' back in the field; every later command depends on BddTimbres being open.
            BddTimbres = New OleDbConnection(Textes.ChaineConnexion())
            BddTimbres.Open()
            ' Column 13 is rebuilt from the grid so that it follows the new quantity even when the
            ' database write failed.
            GrilleTimbres().Item(13, GrilleTimbres().CurrentCell.RowIndex).Value = CDec(GrilleTimbres().Item(11, GrilleTimbres().CurrentCell.RowIndex).Value * GrilleTimbres().Item(5, GrilleTimbres().CurrentCell.RowIndex).Value + GrilleTimbres().Item(12, GrilleTimbres().CurrentCell.RowIndex).Value * GrilleTimbres().Item(6, GrilleTimbres().CurrentCell.RowIndex).Value)
            Dim ValTotal As Double = 0
            Dim ValEffectif As Double = 0
            Dim ValMaterial As Double = 0
            Dim ValRessource As Double = 0
            Dim ValDepense As Double = 0
            Dim ValRecette As Double = 0
            Dim ValTout As Double = 0
            Dim NbQuantite As Integer = 0
            Dim NbQuantite2 As Integer = 0

            ' Sums every row, hidden ones included, unlike the bulk commands that touch only
            ' visible rows.
            For Each row As DataGridViewRow In GrilleTimbres().Rows
                ValTotal = ValTotal + GrilleTimbres().Rows.Item(row.Index).Cells(5).Value
                ValEffectif = ValEffectif + GrilleTimbres().Rows.Item(row.Index).Cells(6).Value
                ValMaterial = ValMaterial + GrilleTimbres().Rows.Item(row.Index).Cells(11).Value
                ' ValMaterial collects both quantities and ValRessource only the second, so their
                ' difference is the first. For rows (3, 2) and (1, 0) this gives 6, with 4 and 2
                ' in the detail.
                ValMaterial = ValMaterial + GrilleTimbres().Rows.Item(row.Index).Cells(12).Value
                ValRessource = ValRessource + GrilleTimbres().Rows.Item(row.Index).Cells(12).Value
                If GrilleTimbres().Rows.Item(row.Index).Cells(11).Value > 0 Then
                    NbQuantite = NbQuantite + 1
                End If
                If GrilleTimbres().Rows.Item(row.Index).Cells(12).Value > 0 Then
                    NbQuantite2 = NbQuantite2 + 1
                End If
                ValDepense = ValDepense + GrilleTimbres().Rows.Item(row.Index).Cells(13).Value
                ' Value of the second quantity at column 6, so that ValDepense minus ValTout
                ' leaves the part due to column 11.
                ValTout = ValTout + GrilleTimbres().Rows.Item(row.Index).Cells(12).Value * GrilleTimbres().Rows.Item(row.Index).Cells(6).Value
                ValRecette = ValRecette + GrilleTimbres().Rows.Item(row.Index).Cells(7).Value
            Next

            Dim TexteComplement As Object = Textes.ComplementParDefaut()
            TexteResume().Text = Textes.TitreResume() + ListeFiltre().SelectedItem
            If ListeAnnees().SelectedItems.Count = 1 Or ListeAnnees().SelectedIndex = 0 Then
                ' Drops the first five characters of the criterion text. That text must have at
                ' least five characters, or Strings.Right throws.
                TexteResume().Text = TexteResume().Text + Textes.SeparateurResume() + CStr(ListeAnnees().SelectedItem) + Textes.SeparateurResume() + Strings.Right(CStr(ListeCritere().SelectedItem), ListeCritere().SelectedItem.ToString.Length - 5)
            Else
                Dim Last As String = Textes.DerniereAnneeInitiale()
                For Each Item As String In ListeAnnees().SelectedItems
                    ' Years are compared as text, which orders them correctly only while they have
                    ' the same number of digits.
                    If Item > Last Then Last = Item
                Next
                ' SelectedItem is the first selected year, used as the start of the range.
                TexteResume().Text = TexteResume().Text + Textes.SeparateurResume() + CStr(ListeAnnees().SelectedItem) + Textes.SeparateurIntervalle() + Last + Textes.SeparateurResume() + Strings.Right(CStr(ListeCritere().SelectedItem), ListeCritere().SelectedItem.ToString.Length - 5)
            End If
            If ListeCritere().SelectedIndex = 15 Then
                Dim MyAuth As String = ZoneRecherche().Text
                ' Criterion 15 replaces the whole title built above with the author text.
                TexteResume().Text = Textes.DebutAuteur() + MyAuth + Textes.FinComplement()
            End If
            ' Only criteria 17 to 30 carry a name complement; the others keep the default text
            ' when the marker is replaced.
            If ListeCritere().SelectedIndex > 16 And ListeCritere().SelectedIndex < 31 Then
                TexteComplement = Textes.DebutComplement() + ZoneNom().Text + Textes.FinComplement()
            End If
            TexteResume().Text = TexteResume().Text.Replace(Textes.MarqueurComplement(), CStr(TexteComplement)) + Textes.LibelleNombreLignes() + CStr(GrilleTimbres().RowCount)
            TexteResume().Text = TexteResume().Text + Textes.LibelleValeurTotale() + FormatCurrency(ValTotal, 2, TriState.UseDefault, TriState.True, TriState.True)
            TexteResume().Text = TexteResume().Text + Textes.LibelleValeurEffective() + FormatCurrency(ValEffectif, 2, TriState.UseDefault, TriState.True, TriState.True)
            If ListeCritere().SelectedIndex = 9 Then
                TexteResume().Text = TexteResume().Text + Textes.LibelleQuantiteCritere9() + CStr(ValMaterial) + Textes.OuvertureDetail() + CStr(ValMaterial - ValRessource) + Textes.SeparateurDetail() + CStr(ValRessource) + Textes.FermetureDetail()
                TexteResume().Text = TexteResume().Text + Textes.LibelleLignesCritere9() + CStr(NbQuantite) + Textes.SeparateurDetail() + CStr(NbQuantite2) + Textes.FermetureDetail()
                TexteResume().Text = TexteResume().Text + Textes.LibelleDepenseCritere9() + FormatCurrency(ValDepense, 2, TriState.UseDefault, TriState.True, TriState.True)
                TexteResume().Text = TexteResume().Text + Textes.LibelleRecetteCritere9() + FormatCurrency(ValRecette, 2, TriState.UseDefault, TriState.True, TriState.True)
            End If
            If ListeCritere().SelectedIndex = 10 Then
                TexteResume().Text = TexteResume().Text + Textes.LibelleQuantiteCritere10() + CStr(ValMaterial) + Textes.OuvertureDetail() + CStr(ValMaterial - ValRessource) + Textes.SeparateurDetail() + CStr(ValRessource) + Textes.FermetureDetail()
                TexteResume().Text = TexteResume().Text + Textes.LibelleLignesCritere10() + CStr(NbQuantite) + Textes.SeparateurDetail() + CStr(NbQuantite2) + Textes.FermetureDetail()
                TexteResume().Text = TexteResume().Text + Textes.LibelleDepenseCritere10() + FormatCurrency(ValDepense, 2, TriState.UseDefault, TriState.True, TriState.True)
                TexteResume().Text = TexteResume().Text + Textes.LibelleRecetteCritere10() + FormatCurrency(ValRecette, 2, TriState.UseDefault, TriState.True, TriState.True)
            ElseIf ListeCritere().SelectedIndex <> 9 And ListeCritere().SelectedIndex <> 10 Then
                TexteResume().Text = TexteResume().Text + Textes.LibelleQuantiteAutres() + CStr(ValMaterial) + Textes.OuvertureDetail() + CStr(ValMaterial - ValRessource) + Textes.SeparateurDetail() + CStr(ValRessource) + Textes.FermetureDetail()
                TexteResume().Text = TexteResume().Text + Textes.LibelleLignesAutres() + CStr(NbQuantite) + Textes.SeparateurDetail() + CStr(NbQuantite2) + Textes.FermetureDetail()
                TexteResume().Text = TexteResume().Text + Textes.LibelleDepenseAutres() + FormatCurrency(ValDepense, 2, TriState.UseDefault, TriState.True, TriState.True)
                TexteResume().Text = TexteResume().Text + Textes.LibelleSousTotalAutres() + FormatCurrency(ValDepense - ValTout, 2, TriState.UseDefault, TriState.True, TriState.True) + Textes.SeparateurSousTotal() + FormatCurrency(ValTout, 2, TriState.UseDefault, TriState.True, TriState.True) + Textes.FermetureSousTotal()
                TexteResume().Text = TexteResume().Text + Textes.LibelleRecetteAutres() + FormatCurrency(ValRecette, 2, TriState.UseDefault, TriState.True, TriState.True)
            End If
            Texte_Temp2 = TexteResume().Text
        End If
    End Sub

    Private Sub AjouterQuantiteTout(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Disabled for the whole loop, because DoEvents lets user input through and the operation
        ' list must not start another run meanwhile.
        ListeOperation().Enabled = False
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim MySelectCommand As OleDbCommand = BddTimbres.CreateCommand
        Dim Max As Integer = GrilleTimbres().Rows.Count - 1
        ' The progress label is shown only for more than 301 rows. Smaller runs update it without
        ' it being visible.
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
                If GrilleTimbres().Rows(i).Visible = True Then
                    GrilleTimbres().Item(11, i).Value += 1
                    Dim z As Decimal = GrilleTimbres().Item(11, i).Value
                    Dim z2 As Decimal = GrilleTimbres().Item(12, i).Value
                    Dim z1 As Decimal = z + z2
                    ' Column 13 is column 5 times column 11 plus column 6 times column 12. With
                    ' 2.00 × 3 and 1.50 × 2 it gives 9.00.
                    GrilleTimbres().Item(13, i).Value = GrilleTimbres().Item(5, i).Value * z + GrilleTimbres().Item(6, i).Value * z2
                    Clef_Lue = GrilleTimbres().Item(0, i).Value
                    ' The stored quantity is the sum of columns 11 and 12, not column 11 alone.
                    MySelectCommand.CommandText = Textes.RequeteMajQuantite() & z1.ToString & Textes.RequeteConditionClef() + Str(Clef_Lue)
                    MySelectCommand.ExecuteNonQuery()
                End If
                ' Runs at i = 1, 51, 101 and so on. DoEvents lets the cancel button's click set
                ' CancelPressed, and the label then shows progress as i of Max + 1.
                If i Mod 50 = 1 Then
                    System.Windows.Forms.Application.DoEvents()
                    Label_ExportMC.Text = Textes.LibelleProgression() + CStr(i) + Textes.LibelleProgressionSur() + CStr(Max + 1) + Textes.LibelleProgressionFin()
                    Label_ExportMC.Refresh()
                    If CancelPressed = True Then
                        CancelPressed = False
                        If (MsgBox(Textes.QuestionAnnulation(), MsgBoxStyle.YesNo + vbQuestion, Textes.TitreAnnulation()) = MsgBoxResult.Yes) Then Exit For
                    End If
                End If
            Next
            ' Cancelling with Yes only leaves the loop, so this still commits every row already
            ' updated; the rest keep their old quantities.
            ConnectBddTimbres.Commit()
            BddTimbres.Close()
        End Using
        BddTimbres = New OleDbConnection(Textes.ChaineConnexion())
        BddTimbres.Open()
        RafraichirGrille()
        Label_ExportMC.Visible = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ListeOperation().Enabled = True
    End Sub

    Private Sub AjouterQuantite2Tout(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ListeOperation().Enabled = False
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim MySelectCommand As OleDbCommand = BddTimbres.CreateCommand
        Dim Max As Integer = GrilleTimbres().Rows.Count - 1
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
                If GrilleTimbres().Rows(i).Visible = True Then
                    GrilleTimbres().Item(12, i).Value += 1
                    Dim z As Decimal = GrilleTimbres().Item(11, i).Value
                    Dim z2 As Decimal = GrilleTimbres().Item(12, i).Value
                    Dim z1 As Decimal = z + z2
                    GrilleTimbres().Item(13, i).Value = GrilleTimbres().Item(5, i).Value * z + GrilleTimbres().Item(6, i).Value * z2
                    Clef_Lue = GrilleTimbres().Item(0, i).Value
                    ' Writes both the new total and the second quantity, since only column 12
                    ' changed.
                    MySelectCommand.CommandText = Textes.RequeteMajQuantite() & z1.ToString & Textes.RequeteMajQuantite2() & z2.ToString & Textes.RequeteConditionClef() + Str(Clef_Lue)
                    MySelectCommand.ExecuteNonQuery()
                End If
                If i Mod 50 = 1 Then
                    System.Windows.Forms.Application.DoEvents()
                    Label_ExportMC.Text = Textes.LibelleProgression() + CStr(i) + Textes.LibelleProgressionSur() + CStr(Max + 1) + Textes.LibelleProgressionFin()
                    Label_ExportMC.Refresh()
                    If CancelPressed = True Then
                        CancelPressed = False
                        If (MsgBox(Textes.QuestionAnnulation(), MsgBoxStyle.YesNo + vbQuestion, Textes.TitreAnnulation()) = MsgBoxResult.Yes) Then Exit For
                    End If
                End If
            Next
            ConnectBddTimbres.Commit()
            BddTimbres.Close()
        End Using
        BddTimbres = New OleDbConnection(Textes.ChaineConnexion())
        BddTimbres.Open()
        RafraichirGrille()
        Label_ExportMC.Visible = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ListeOperation().Enabled = True
    End Sub

    Private Sub RetirerQuantiteTout(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ListeOperation().Enabled = False
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim MySelectCommand As OleDbCommand = BddTimbres.CreateCommand
        Dim Max As Integer = GrilleTimbres().Rows.Count - 1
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
                If GrilleTimbres().Rows(i).Visible = True Then
                    Dim z As Decimal = GrilleTimbres().Item(11, i).Value
                    ' Rows already at zero are skipped and not written, so this command never
                    ' makes column 11 negative.
                    If z <= 0 Then Continue For
                    GrilleTimbres().Item(11, i).Value -= 1
                    z -= 1
                    Dim z2 As Decimal = GrilleTimbres().Item(12, i).Value
                    Dim z1 As Decimal = z + z2
                    GrilleTimbres().Item(13, i).Value = GrilleTimbres().Item(5, i).Value * z + GrilleTimbres().Item(6, i).Value * z2
                    Clef_Lue = GrilleTimbres().Item(0, i).Value
                    MySelectCommand.CommandText = Textes.RequeteMajQuantite() & z1.ToString & Textes.RequeteConditionClef() + Str(Clef_Lue)
                    MySelectCommand.ExecuteNonQuery()
                End If
                If i Mod 50 = 1 Then
                    System.Windows.Forms.Application.DoEvents()
                    Label_ExportMC.Text = Textes.LibelleProgression() + CStr(i) + Textes.LibelleProgressionSur() + CStr(Max + 1) + Textes.LibelleProgressionFin()
                    Label_ExportMC.Refresh()
                    If CancelPressed = True Then
                        CancelPressed = False
                        If (MsgBox(Textes.QuestionAnnulation(), MsgBoxStyle.YesNo + vbQuestion, Textes.TitreAnnulation()) = MsgBoxResult.Yes) Then Exit For
                    End If
                End If
            Next
            ConnectBddTimbres.Commit()
            BddTimbres.Close()
        End Using
        BddTimbres = New OleDbConnection(Textes.ChaineConnexion())
        BddTimbres.Open()
        RafraichirGrille()
        Label_ExportMC.Visible = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ListeOperation().Enabled = True
    End Sub
End Class
