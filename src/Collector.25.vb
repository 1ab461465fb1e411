Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.IO.Stream
Imports System.IO.StreamReader
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by Actualise_Grille once it finds the edited row: cleared to False there, while
    ''' CocheBox_Acheteur is set to True.
    ''' </summary>
    Private CocheBox_Acheteur As Boolean
    ''' <summary>
    ''' Actualise_Grille sets this to True only when the command text contains the a.f.꿎뀒() marker,
    ''' the same marker that refreshes the country column 17; otherwise it is False after a row is
    ''' found.
    ''' </summary>
    Private CocheBox_Vendeur As Boolean
    ''' <summary>
    ''' Read by Composant_Enter, whose Select Case compares it with two values to pick the message
    ''' shown in Label_ListeTimbresInfoOrigine.
    ''' </summary>
    Private Composant_Temp_Enter As String
    ''' <summary>
    ''' Cleared at the end of every Modifie_Timbre call, whether the save succeeded, failed or
    ''' stopped at a validation step.
    ''' </summary>
    Private CocheBox_Changement As Boolean

#Region " Standard BDD "
    ''' <summary>
    ''' Fills the shared Champ array from the form, stopping at the first invalid field with focus
    ''' on it and Erreur = 1. It then runs one command built from those values and the row key e
    ''' inside a transaction, reopens the connection, and refreshes the grid row only if nothing
    ''' failed. Indexes 7, 8, 10, 17 and 18 of Champ are not touched here.
    ''' </summary>
    Private Sub Modifie_Timbre(ByVal e As Object)
        'Champ 1
        Erreur = 0
        ' The number is trimmed after the replacement; an empty result ends the save before any
        ' other field is read.
        Champ(1) = Trim(TextBox_Numero_Timbre.Text.Replace(a.f.꿐꿔(), a.f.뀫()))
        If Champ(1) = a.f.뀫() Then
            Label_ListeTimbresInfoOrigine.Text = a.f.꿎꿺()
            TextBox_Numero_Timbre.Focus()
            TextBox_Numero_Timbre.Select()
            Erreur = 1
            Exit Sub
        End If

        'Champ 2
        If IsNumeric(TextBox_Année.Text) = False Then Champ(2) = a.f.뀫() Else Champ(2) = CDbl(TextBox_Année.Text)
        ' For numeric text this line overrides the one above: 1850 is kept as 1850, while 1799 is
        ' below 1801 and becomes a.f.뀫(), which the next check rejects.
        If IsNumeric(TextBox_Année.Text) = True And CDbl(GetDoubleSQL(TextBox_Année.Text)) < 1801 Then Champ(2) = a.f.뀫() Else Champ(2) = CDbl(GetDoubleSQL(TextBox_Année.Text))
        ' A year of a.f.뀫() or a.f.꿐꿛() is refused; the caller can tell from Erreur = 1 that
        ' nothing was written.
        If Champ(2) = a.f.뀫() Or Champ(2) = a.f.꿐꿛() Then
            Label_ListeTimbresInfoOrigine.Text = a.f.꿎꿿()
            TextBox_Année.Focus()
            TextBox_Année.Select()
            Erreur = 1
            Exit Sub
        End If

        'Champ 3 à 21
        Champ(3) = GetStringSQL(TextBox_ValeurCouleur.Text.Replace(a.f.꿢뀔(), a.f.뀫()))
        Champ(4) = GetStringSQL(TextBox_Description.Text)
        Champ(5) = GetDoubleSQL(TextBox_CoteNeuf.Text)
        Champ(6) = GetDoubleSQL(TextBox_CoteOblitere.Text)
        Champ(9) = GetStringSQL(ComboBox_Dessinateur.Text)
        ' Only text that IsDate accepts is reformatted as a short date and passed through
        ' GetStringSQL; anything else becomes a.f.뀟뀅(), the same value an empty lot gets below.
        If IsDate(TextBox_DateEmission.Text) Then Champ(11) = GetStringSQL(FormatDateTime(TextBox_DateEmission.Text, DateFormat.ShortDate).Replace(a.f.꿢끃(), a.f.꿢뀉())) Else Champ(11) = a.f.뀟뀅()
        If IsDate(TextBox_DateRetrait.Text) Then Champ(12) = GetStringSQL(FormatDateTime(TextBox_DateRetrait.Text, DateFormat.ShortDate).Replace(a.f.꿢끃(), a.f.꿢뀉())) Else Champ(12) = a.f.뀟뀅()
        ' Val reads the leading number and skips blanks, so "12 000" gives 12000 and "abc" gives 0
        ' instead of an error.
        Champ(13) = GetDoubleSQL(Val(TextBox_Tirage.Text))
        Champ(14) = GetStringSQL(ComboBox_Dentelure.Text)
        Champ(15) = GetStringSQL(ComboBox_Impression.Text)
        Champ(16) = GetStringSQL(ComboBox_Graveur.Text)

        ' GetStringPays returning a.f.꿅꿪() counts as a failure: the country box gets focus and
        ' nothing is saved.
        Champ(19) = GetStringPays(ComboBox_Pays.Text)
        If Champ(19) = a.f.꿅꿪() Then
            Label_ListeTimbresInfoOrigine.Text = a.f.꿎뀳()
            ComboBox_Pays.Focus()
            ComboBox_Pays.Select()
            Erreur = 1
            Exit Sub
        End If
        ' This value is replaced on the next line; an empty lot box gives a.f.뀟뀅(), and any other
        ' text is converted and also kept in Choix_Lot.
        Champ(20) = GetStringPays(ComboBox_Lots.Text)
        If ComboBox_Lots.Text = a.f.뀫() Then Champ(20) = a.f.뀟뀅() Else Champ(20) = GetStringPays(ComboBox_Lots.Text) : Choix_Lot = ComboBox_Lots.Text
        Champ(21) = GetStringSQL(RichTextBox_Observation.Text)

        ' End Using disposes the shared BddTimbres connection, which is why a new one is created
        ' after the block. The commit is reached only if ExecuteNonQuery does not throw.
        Using BddTimbres
            Try
                ConnectBddTimbres = BddTimbres.BeginTransaction()
                RequeteBddTimbres.Connection = BddTimbres
                RequeteBddTimbres.Transaction = ConnectBddTimbres
                ' Fixed fragments alternate with the Champ values in a set order; Str(e) ends the
                ' text, and for a positive number it adds a leading space, e.g. Str(42) gives "
                ' 42".
                RequeteBddTimbres.CommandText = a.f.꿎꿗() + Champ(1) + a.f.꿎꿣() + Champ(2) + a.f.꿎뀚() + Champ(3) + a.f.꿎꿑() + Champ(4) + a.f.꿎뀪() + Champ(5) + a.f.꿎뀮() + Champ(6) + a.f.꿎뀫() + Champ(9) + a.f.꿎끃() + Champ(11) + a.f.꿎꿋() + Champ(12) + a.f.꿎뀷() + Champ(13) + a.f.꿎뀝() + Champ(14) + a.f.꿎뀇() + Champ(15) + a.f.꿎뀿() + Champ(16) + a.f.꿎뀞() + Champ(19) + a.f.꿎꿟() + Champ(20) + a.f.꿎꿴() + Champ(21) + a.f.뀟꿴() + Str(e)
                RequeteBddTimbres.ExecuteNonQuery()
                ConnectBddTimbres.Commit()
                BddTimbres.Close()
            Catch ex As Exception
                BddTimbres.Close()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                Erreur = 1
            Finally
            End Try
        End Using

        ' Recreated and opened after every attempt, successful or not, so later calls find
        ' BddTimbres open.
        BddTimbres = New OleDbConnection(a.f.꿢뀑())
        BddTimbres.Open()
        ' The grid takes the edited values only once they are saved.
        If Erreur <> 1 Then Actualise_Grille(e, RequeteBddTimbres.CommandText, a.f.뀫(), 0, 0)
        CocheBox_Changement = False
    End Sub

    ''' <summary>
    ''' While the text contains a.f.꿎끀(), every occurrence is replaced by a.f.꿢뀈() and the result is
    ''' cut to Ctext characters and trimmed; text without the marker comes back whole, whatever its
    ''' length.
    ''' </summary>
    Private Function Reduit_Texte(ByVal Fctext As String, ByVal Ctext As Integer) As Object

        If Fctext = a.f.뀫() Then Return Fctext
        Do While InStr(Fctext, a.f.꿎끀()) <> 0
            Fctext = Trim(Mid(Fctext.Replace(a.f.꿎끀(), a.f.꿢뀈()), 1, Ctext))
        Loop
        Return Fctext

    End Function

    ''' <summary>
    ''' Only acts when a search is selected and the grid has rows. It updates the first visible row
    ''' whose cell 0 equals e, choosing cells from markers found in textchamp and from usercaract.
    ''' It then totals every row into TextBox_Résultat.
    ''' </summary>
    Private Function Actualise_Grille(ByVal e As Object, ByVal textchamp As String, ByVal usercaract As String, ByVal SoldeA As Integer, ByVal SoldeB As Integer) As Boolean

        'Recup Position Curseur
        Dim compte1 As Integer = 0
        ' compte1 and compte2 count rows with a non-zero quantity in cell 11 and cell 12
        ' respectively, during the totals loop.
        Dim compte2 As Integer = 0
        If ListBox_Recherches.SelectedIndex <> -1 Then
            If DataGrid_Listes.Rows.Count <> 0 Then

                'Activation Réparateur Document
                Dim RepairLine As Integer = -1

                'Active Changed
                For Each ChangedLine As DataGridViewRow In Me.DataGrid_Listes.Rows 'Read Contenu Grid
                    ' Hidden rows are skipped when looking for the row to edit, but the totals
                    ' loop below includes them.
                    If DataGrid_Listes.Rows(ChangedLine.Index).Visible = True Then
                        If ChangedLine.Cells(0).Value = e Then
                            RepairLine = ChangedLine.Index
                            DataGrid_Listes.CurrentCell = DataGrid_Listes(1, RepairLine)
                            ' Each marker is tested on its own, so one command text can refresh
                            ' several cells in a single call.
                            If InStr(textchamp, a.f.꿎뀕()) <> 0 Then DataGrid_Listes.Rows(RepairLine).Cells(1).Value = Trim(TextBox_Numero_Timbre.Text)
                            If InStr(textchamp, a.f.꿎꿉()) <> 0 Then DataGrid_Listes.Rows(RepairLine).Cells(2).Value = Trim(TextBox_Année.Text)
                            If InStr(textchamp, a.f.꿎뀒()) <> 0 Then DataGrid_Listes.Rows(RepairLine).Cells(17).Value = Trim(ComboBox_Pays.Text)
                            If InStr(textchamp, a.f.꿎꿥()) <> 0 Then DataGrid_Listes.Rows(RepairLine).Cells(3).Value = TextBox_ValeurCouleur.Text
                            If InStr(textchamp, a.f.꿎뀅()) <> 0 Then DataGrid_Listes.Rows(RepairLine).Cells(4).Value = TextBox_Description.Text
                            If InStr(textchamp, a.f.꿎뀠()) <> 0 Then DataGrid_Listes.Rows(RepairLine).Cells(5).Value = CDec(Val(GetDoubleSQL(TextBox_CoteNeuf.Text)))
                            If InStr(textchamp, a.f.꿎끁()) <> 0 Then DataGrid_Listes.Rows(RepairLine).Cells(6).Value = CDec(Val(GetDoubleSQL(TextBox_CoteOblitere.Text)))
                            ' All three value boxes write cell 7; when several conditions hold,
                            ' the later block wins. Non-numeric text is first overwritten in the
                            ' box itself by a.f.꿎꿲() so CDec does not fail.
                            If (TextBox_Valeur.Focused = True Or usercaract = a.f.꿏뀎()) And InStr(textchamp, a.f.꿎꿊()) <> 0 Then
                                If (IsNumeric(TextBox_Valeur.Text)) = False Then TextBox_Valeur.Text = a.f.꿎꿲()
                                DataGrid_Listes.Rows(RepairLine).Cells(7).Value = CDec(TextBox_Valeur.Text.ToString)
                            End If
                            If (TextBox_Valeur2.Focused = True Or usercaract = a.f.꿏꿕()) And InStr(textchamp, a.f.꿎꿊()) <> 0 Then
                                If (IsNumeric(TextBox_Valeur2.Text)) = False Then TextBox_Valeur2.Text = a.f.꿎꿲()
                                DataGrid_Listes.Rows(RepairLine).Cells(7).Value = CDec(TextBox_Valeur2.Text.ToString)
                            End If
                            If (TextBox_Valeur1.Focused = True Or usercaract = a.f.꿏꿤()) And InStr(textchamp, a.f.꿎꿊()) <> 0 Then
                                If (IsNumeric(TextBox_Valeur1.Text)) = False Then TextBox_Valeur1.Text = a.f.꿎꿲()
                                DataGrid_Listes.Rows(RepairLine).Cells(7).Value = CDec(TextBox_Valeur1.Text.ToString)
                            End If
                            If InStr(textchamp, a.f.꿎꿡()) <> 0 Then DataGrid_Listes.Rows(RepairLine).Cells(8).Value = TextBox_Numero2.Text
                            If InStr(textchamp, a.f.꿎뀗()) <> 0 Then DataGrid_Listes.Rows(RepairLine).Cells(9).Value = ComboBox_Numero3.Text
                            If InStr(textchamp, a.f.꿎꿞()) <> 0 Then DataGrid_Listes.Rows(RepairLine).Cells(10).Value = ComboBox_Thème.Text
                            ' Cell 13 is rebuilt from cells 5 and 6, which may just have been
                            ' refreshed above, so this must come after them: prices 2.50 and 1.00
                            ' with counts 3 and 4 give 7.50 + 4.00 = 11.50.
                            If ComboBox_NbNeuf.Focused = True Or ComboBox_NbOblitere.Focused = True Or usercaract = a.f.꿏뀎() Then
                                DataGrid_Listes.Rows(RepairLine).Cells(11).Value = CDec(Val(ComboBox_NbNeuf.Text.Replace(a.f.꿏꿪(), a.f.꿐꿛())))
                                DataGrid_Listes.Rows(RepairLine).Cells(12).Value = CDec(Val(ComboBox_NbOblitere.Text.Replace(a.f.꿏꿪(), a.f.꿐꿛())))
                                ' ChangedLine.Index equals RepairLine at this point, so both refer
                                ' to the same row.
                                DataGrid_Listes.Rows(RepairLine).Cells(13).Value = CDec((DataGrid_Listes.Rows(RepairLine).Cells(5).Value * DataGrid_Listes.Rows(ChangedLine.Index).Cells(11).Value) + (DataGrid_Listes.Rows(RepairLine).Cells(6).Value * DataGrid_Listes.Rows(RepairLine).Cells(12).Value))
                            End If
                            If ComboBox_NbNeuf2.Focused = True Or ComboBox_NbOblitere2.Focused = True Or usercaract = a.f.꿏꿕() Then
                                DataGrid_Listes.Rows(RepairLine).Cells(11).Value = CDec(Val(ComboBox_NbNeuf2.Text.Replace(a.f.꿏꿪(), a.f.꿐꿛())))
                                DataGrid_Listes.Rows(RepairLine).Cells(12).Value = CDec(Val(ComboBox_NbOblitere2.Text.Replace(a.f.꿏꿪(), a.f.꿐꿛())))
                                DataGrid_Listes.Rows(RepairLine).Cells(13).Value = CDec((DataGrid_Listes.Rows(RepairLine).Cells(5).Value * DataGrid_Listes.Rows(RepairLine).Cells(11).Value) + (DataGrid_Listes.Rows(RepairLine).Cells(6).Value * DataGrid_Listes.Rows(RepairLine).Cells(12).Value))
                            End If
                            If ComboBox_NbNeuf1.Focused = True Or ComboBox_NbOblitere1.Focused = True Or usercaract = a.f.꿏꿤() Then
                                DataGrid_Listes.Rows(RepairLine).Cells(11).Value = CDec(Val(ComboBox_NbNeuf1.Text.Replace(a.f.꿏꿪(), a.f.꿐꿛())))
                                DataGrid_Listes.Rows(RepairLine).Cells(12).Value = CDec(Val(ComboBox_NbOblitere1.Text.Replace(a.f.꿏꿪(), a.f.꿐꿛())))
                                DataGrid_Listes.Rows(RepairLine).Cells(13).Value = CDec((DataGrid_Listes.Rows(RepairLine).Cells(5).Value * DataGrid_Listes.Rows(RepairLine).Cells(11).Value) + (DataGrid_Listes.Rows(RepairLine).Cells(6).Value * DataGrid_Listes.Rows(RepairLine).Cells(12).Value))
                            End If
                            ' Cell 14 holds a.f.꿐꿞() when the box is ticked and a.f.뀫() otherwise;
                            ' each of the three checkboxes can set it.
                            If CheckBox_Série.Focused = True Or usercaract = a.f.꿏뀎() Then
                                If CheckBox_Série.Checked = True Then DataGrid_Listes.Rows(RepairLine).Cells(14).Value = a.f.꿐꿞()
                                If CheckBox_Série.Checked = False Then DataGrid_Listes.Rows(RepairLine).Cells(14).Value = a.f.뀫()
                            End If
                            If CheckBox_SérieDispo.Focused = True Or usercaract = a.f.꿏꿕() Then
                                If CheckBox_SérieDispo.Checked = True Then DataGrid_Listes.Rows(RepairLine).Cells(14).Value = a.f.꿐꿞()
                                If CheckBox_SérieDispo.Checked = False Then DataGrid_Listes.Rows(RepairLine).Cells(14).Value = a.f.뀫()
                            End If
                            If CheckBox_SérieManco.Focused = True Or usercaract = a.f.꿏꿤() Then
                                If CheckBox_SérieManco.Checked = True Then DataGrid_Listes.Rows(RepairLine).Cells(14).Value = a.f.꿐꿞()
                                If CheckBox_SérieManco.Checked = False Then DataGrid_Listes.Rows(RepairLine).Cells(14).Value = a.f.뀫()
                            End If
                            ' With this usercaract the quantities come straight from SoldeA and
                            ' SoldeB instead of the combo boxes, and cell 13 is recomputed the
                            ' same way.
                            If usercaract = a.f.뀁꿶() Then
                                DataGrid_Listes.Rows(RepairLine).Cells(11).Value = CDec(SoldeA)
                                DataGrid_Listes.Rows(RepairLine).Cells(12).Value = CDec(SoldeB)
                                DataGrid_Listes.Rows(RepairLine).Cells(13).Value = CDec((DataGrid_Listes.Rows(RepairLine).Cells(5).Value * DataGrid_Listes.Rows(RepairLine).Cells(11).Value) + (DataGrid_Listes.Rows(RepairLine).Cells(6).Value * DataGrid_Listes.Rows(RepairLine).Cells(12).Value))
                            End If
                            ' With this usercaract, textchamp is stored as the cell 9 value itself
                            ' rather than searched for markers.
                            If usercaract = a.f.뀁뀁() Then DataGrid_Listes.Rows(RepairLine).Cells(9).Value = textchamp
                            ' Opens editing on the current cell (column 1, set when the row was
                            ' found), with its text selected; Exit For stops at the first matching
                            ' row.
                            DataGrid_Listes.BeginEdit(True)
                            Exit For
                        End If
                    End If
                Next

                ' If no row matched, the flags, totals and result text are left as they were.
                If RepairLine <> -1 Then
                    DataGrid_Listes.Rows(RepairLine).Selected = True
                    DataGrid_Listes.Rows(RepairLine).DefaultCellStyle.Font = New Font(DataGrid_Listes.Font, FontStyle.Bold)
                    CocheBox_Vendeur = False : CocheBox_Acheteur = True
                    If InStr(textchamp, a.f.꿎뀒()) <> 0 Then CocheBox_Vendeur = True

                    ' The accumulators are rebuilt from scratch on each call, so the summary
                    ' always reflects the whole grid.
                    Dim Totale_Joueurs As Double = 0 : Dim Totale_Douceurs As Double = 0 : Dim Totale_Timbres As Double = 0 : Dim Totale_Acompte As Double = 0 : Dim TotDo2Exp As Double = 0 : Dim TotDo2Cmp As Double = 0 : Dim Banque As Double = 0

                    'Totaux / Selection
                    For Each SumChange As DataGridViewRow In Me.DataGrid_Listes.Rows
                        ' Totale_Timbres adds both quantity columns while TotDo2Exp adds only cell
                        ' 12: rows (3, 4) and (0, 2) give 9 and 6, so 3 is shown for cell 11, with
                        ' compte1 = 1 and compte2 = 2.
                        Totale_Joueurs = Totale_Joueurs + DataGrid_Listes.Rows(SumChange.Index).Cells(5).Value
                        Totale_Douceurs = Totale_Douceurs + DataGrid_Listes.Rows(SumChange.Index).Cells(6).Value
                        Totale_Timbres = Totale_Timbres + DataGrid_Listes.Rows(SumChange.Index).Cells(11).Value
                        Totale_Timbres = Totale_Timbres + DataGrid_Listes.Rows(SumChange.Index).Cells(12).Value
                        TotDo2Exp = TotDo2Exp + DataGrid_Listes.Rows(SumChange.Index).Cells(12).Value
                        If DataGrid_Listes.Rows(SumChange.Index).Cells(11).Value <> 0 Then compte1 = compte1 + 1
                        If DataGrid_Listes.Rows(SumChange.Index).Cells(12).Value <> 0 Then compte2 = compte2 + 1
                        Banque = Banque + DataGrid_Listes.Rows(SumChange.Index).Cells(13).Value
                        ' TotDo2Cmp sums cell 12 times cell 6, so Banque - TotDo2Cmp is the cell 5
                        ' share of cell 13 when each row's cell 13 follows the formula above.
                        TotDo2Cmp = TotDo2Cmp + (DataGrid_Listes.Rows(SumChange.Index).Cells(12).Value * DataGrid_Listes.Rows(SumChange.Index).Cells(6).Value)
                        Totale_Acompte = Totale_Acompte + DataGrid_Listes.Rows(SumChange.Index).Cells(7).Value
                    Next

                    'Extrait Displayed
                    Dim Lot
                    Lot = a.f.뀫()
                    ' The summary starts from a fixed prefix and the selected item of
                    ' ListBox_Pays_Lots.
                    TextBox_Résultat.Text = a.f.꿢뀔() + ListBox_Pays_Lots.SelectedItem
                    ' With one year, or the first entry, the year is followed by the search label
                    ' minus its first 5 characters, as Right keeps Length - 5 characters.
                    If ListBox_Années.SelectedItems.Count = 1 Or ListBox_Années.SelectedIndex = 0 Then
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.꿢뀗() + CStr(ListBox_Années.SelectedItem) + a.f.꿢뀗() + Microsoft.VisualBasic.Right(ListBox_Recherches.SelectedItem, ListBox_Recherches.SelectedItem.ToString.Length - 5)
                    Else
                        ' Several years: the largest selected item is found by string comparison
                        ' from the a.f.꿐꿸() start value, giving a range from SelectedItem to that
                        ' maximum.
                        Dim Activ_Extrait As String = a.f.꿐꿸()
                        For Each itm As String In ListBox_Années.SelectedItems
                            If itm > Activ_Extrait Then Activ_Extrait = itm
                        Next
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.꿢뀗() + CStr(ListBox_Années.SelectedItem) + a.f.꿢끁() + Activ_Extrait + a.f.꿢뀗() + Microsoft.VisualBasic.Right(ListBox_Recherches.SelectedItem, ListBox_Recherches.SelectedItem.ToString.Length - 5)
                    End If
                    ' Only searches 17 to 30 replace the a.f.뀟꿓() placeholder with the lot number
                    ' between two fragments; other searches replace it with a.f.뀫(). The grid's
                    ' row count is then appended.
                    If ListBox_Recherches.SelectedIndex > 16 And ListBox_Recherches.SelectedIndex < 31 Then Lot = a.f.뀟꿱() + Texte_NumeroLot.Text + a.f.뀟뀯()
                    TextBox_Résultat.Text = TextBox_Résultat.Text.Replace(a.f.뀟꿓(), CStr(Lot)) + a.f.뀟뀑() + CStr(DataGrid_Listes.RowCount)
                    ' Amounts use 2 decimals, grouped digits and parentheses for negatives.
                    TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.뀟끄() + FormatCurrency(Totale_Joueurs, 2, TriState.UseDefault, TriState.True, TriState.True)
                    TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.뀟뀼() + FormatCurrency(Totale_Douceurs, 2, TriState.UseDefault, TriState.True, TriState.True)

                    'Totaux / Trapaigneurs
                    If ListBox_Recherches.SelectedIndex = 9 Then
                        ' Search index 9 gets its own labels but the same quantity, count and
                        ' amount layout as the other cases.
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.뀟뀆() + CStr(Totale_Timbres) + a.f.뀟꿆() + CStr(Totale_Timbres - TotDo2Exp) + a.f.뀟뀛() + CStr(TotDo2Exp) + a.f.뀟뀵()
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.뀟뀙() + CStr(compte1) + a.f.뀟꿈() + CStr(compte2) + a.f.뀟뀵()
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.뀟뀎() + FormatCurrency(Banque, 2, TriState.UseDefault, TriState.True, TriState.True)
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.뀟꿩() + FormatCurrency(Totale_Acompte, 2, TriState.UseDefault, TriState.True, TriState.True)
                    End If
                    'Totaux / Commissionnaires
                    If ListBox_Recherches.SelectedIndex = 10 Then
                        ' Search index 10 mirrors the index 9 block with different labels.
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.뀟꿚() + CStr(Totale_Timbres) + a.f.뀟꿆() + CStr(Totale_Timbres - TotDo2Exp) + a.f.뀟뀛() + CStr(TotDo2Exp) + a.f.뀟뀵()
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.뀟뀥() + CStr(compte1) + a.f.뀟꿈() + CStr(compte2) + a.f.뀟뀵()
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.뀟뀺() + FormatCurrency(Banque, 2, TriState.UseDefault, TriState.True, TriState.True)
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.뀟뀈() + FormatCurrency(Totale_Acompte, 2, TriState.UseDefault, TriState.True, TriState.True)
                    ElseIf ListBox_Recherches.SelectedIndex <> 9 And ListBox_Recherches.SelectedIndex <> 10 Then
                        'Totaux
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.뀟뀽() + CStr(Totale_Timbres) + a.f.뀟꿆() + CStr(Totale_Timbres - TotDo2Exp) + a.f.뀟뀛() + CStr(TotDo2Exp) + a.f.뀟뀵()
                        ' Every other search also splits Banque into its two shares on the line
                        ' after next.
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.뀟꿸() + CStr(compte1) + a.f.뀟뀛() + CStr(compte2) + a.f.뀟뀵()
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.뀟꿦() + FormatCurrency(Banque, 2, TriState.UseDefault, TriState.True, TriState.True)
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.뀟꿰() + FormatCurrency(Banque - TotDo2Cmp, 2, TriState.UseDefault, TriState.True, TriState.True) + a.f.뀟뀢() + FormatCurrency(TotDo2Cmp, 2, TriState.UseDefault, TriState.True, TriState.True) + a.f.뀟뀖()
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.뀟꿖() + FormatCurrency(Totale_Acompte, 2, TriState.UseDefault, TriState.True, TriState.True)
                    End If

                    ' Texte_Temp2 keeps a copy of the finished summary text.
                    Texte_Temp2 = TextBox_Résultat.Text
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Runs when any of the listed edit fields gets focus. It records the active control's name in
    ''' Composant_Actif and resets the info label to a default message. Two values of
    ''' Composant_Temp_Enter replace that message; any other value keeps the default.
    ''' </summary>
    Private Sub Composant_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_Numero_Timbre.Enter, TextBox_Année.Enter, TextBox_ValeurCouleur.Enter, TextBox_Description.Enter, _
        TextBox_CoteNeuf.Enter, TextBox_CoteOblitere.Enter, ComboBox_Dessinateur.Enter, TextBox_DateEmission.Enter, TextBox_DateRetrait.Enter, TextBox_Tirage.Enter, _
        ComboBox_Dentelure.Enter, ComboBox_Impression.Enter, ComboBox_Graveur.Enter, ComboBox_Pays.Enter, ComboBox_Lots.Enter, RichTextBox_Observation.Enter

        If CType(Me.ActiveControl, Control).Name <> Composant_Actif Then
            Composant_Actif = Me.ActiveControl.Name
        End If

        'Décoche Case avant Modif
        Label_ListeTimbresInfoOrigine.Text = a.f.꿎꿠()

        Select Case Composant_Temp_Enter
            Case a.f.꿒뀒()
                Label_ListeTimbresInfoOrigine.Text = a.f.꿎꿫()
            Case a.f.뀓()
                Label_ListeTimbresInfoOrigine.Text = a.f.꿎뀾()
        End Select

    End Sub
#End Region

End Class
