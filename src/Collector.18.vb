Imports System.Data.OleDb
Imports System.IO.Directory
Imports System.Math
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports Microsoft.Office.Interop
Partial Public Class Collector
    Inherits Form

    ''' <summary>
    ''' Two handlers keep a grid of stamp records and their database table in step. The cell-state
    ''' handler records which cell is being edited: its column in CptChamp, the row key from column
    ''' 0 in Clef_Lue and its value in Champ(1). The end-of-edit handler reads those shared fields
    ''' to pick the column's rule, cleans the value, writes it back to the cell and runs an UPDATE
    ''' inside a transaction. Afterwards it recomputes the row's column 13 total and calls
    ''' INDICATEURS. Each column it handles sets Action_Editslip_Changed to True, and nothing here
    ''' resets it.
    ''' </summary>
    Private Action_Editslip_Changed As Boolean
    ''' <summary>
    ''' Reset to False at the start of every finished edit and set to True by each handled column (3
    ''' to 12, 14 and 18), so afterwards it tells whether the last edit reached a known column.
    ''' </summary>
    Private Action_GridTimbres_Changed As Boolean

    ''' <summary>
    ''' Runs before an edit finishes, and the CellEndEdit handler depends on it: CptChamp chooses
    ''' that handler's branch and Clef_Lue is the key appended to every UPDATE. Read-only cells
    ''' leave all three fields unchanged, so they keep the last editable cell's values.
    ''' </summary>
    Private Sub GridTimbres_CellStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid_Listes.CellStateChanged

        If DataGrid_Listes.SelectedCells.Count <> 0 Then
            ' A DBNull value is replaced by the empty text before it is copied into Champ(1). The
            ' replacement is itself a value write on the grid.
            If IsDBNull(DataGrid_Listes.CurrentCell.Value) Then

                DataGrid_Listes.CurrentCell.Value = EMPTY_TXT


            End If

            ' Bolds the whole current row so the row being worked on stands out. The font is never
            ' set back here.
            DataGrid_Listes.CurrentRow.DefaultCellStyle.Font = New Font(DataGrid_Listes.Font, FontStyle.Bold)

            If DataGrid_Listes.CurrentCell.ReadOnly = False Then
                Champ(1) = DataGrid_Listes.CurrentCell.Value
                ' The key is read from column 0 of the edited row. Every statement below applies
                ' to the record with that key.
                Clef_Lue = DataGrid_Listes.Item(0, DataGrid_Listes.CurrentCell.RowIndex).Value
                CptChamp = DataGrid_Listes.CurrentCell.ColumnIndex
            End If
        End If


    End Sub

    ' Saves the cell the user has just edited, once the edit ends. CellValueChanged would also
    ' fire for every value the code writes: each cell Lire_Timbres_Recherche fills (its reader
    ' open on BddTimbres, which this handler disposes), the cells this handler rewrites itself
    ' (column 13 below, so it would call itself again) and the counts the grid menu changes
    ' inside its own transaction; nothing here tells those apart from an edit.
    Private Sub GridTimbres_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid_Listes.CellEndEdit
        Dim Cde_Timbres As OleDbCommand
        Dim Tot_Timbres As Object
        Dim Cout_Unitaire As Object
        Dim Cout_Total As Double
        Cde_Timbres = BddTimbres.CreateCommand
        ' Columns 5 and 6 are read before any branch runs and feed the cost formula of columns 11
        ' and 12. When column 5 or 6 is the one just edited, these already hold the new value.
        Tot_Timbres = Val(GetDoubleSQL(CStr(DataGrid_Listes.Item(5, DataGrid_Listes.CurrentCell.RowIndex).Value)))
        Cout_Unitaire = Val(GetDoubleSQL(CStr(DataGrid_Listes.Item(6, DataGrid_Listes.CurrentCell.RowIndex).Value)))

        ' Cleared here so that only a matched column below sets it again.
        Action_GridTimbres_Changed = False
        Using BddTimbres

            ' The command is bound to this transaction, so for columns 11 and 12 the count update
            ' and the extra cost update commit or fail together.
            ConnectBddTimbres = BddTimbres.BeginTransaction()
            Cde_Timbres.Connection = BddTimbres
            Cde_Timbres.Transaction = ConnectBddTimbres

            Try
                ' Columns 3 and 4, and also 18 further down, store the cell text as is, after
                ' GetStringSQL.
                If CptChamp = 3 Then
                    Action_GridTimbres_Changed = True
                    Action_Editslip_Changed = True
                    Champ(2) = GetStringSQL(CStr(DataGrid_Listes.CurrentCell.Value))
                    Cde_Timbres.CommandText = BUP_MVTIMBRESPART + Champ(2) + BUP_MVTIMBRESPART_FIN + Str(Clef_Lue)
                End If
                If CptChamp = 4 Then
                    Action_GridTimbres_Changed = True
                    Action_Editslip_Changed = True
                    Champ(2) = GetStringSQL(CStr(DataGrid_Listes.CurrentCell.Value))
                    Cde_Timbres.CommandText = BUP_MVTIMBRESLIB + Champ(2) + BUP_MVTIMBRESPART_FIN + Str(Clef_Lue)
                End If
                If CptChamp = 5 Then
                    Dim V_Nbr_Timbres_Live As Object
                    Action_GridTimbres_Changed = True
                    Action_Editslip_Changed = True
                    V_Nbr_Timbres_Live = DataGrid_Listes.CurrentCell.Value
                    ' Columns 5, 6 and 7 share one cleaning rule. The dot is replaced by
                    ' BUP_VIRGULE, and a value that is not numeric or is below zero becomes 0. For
                    ' example, "abc" and "-3" both end up as 0. The cleaned number is also written
                    ' back to the cell as a Decimal.
                    V_Nbr_Timbres_Live = V_Nbr_Timbres_Live.ToString.Replace(EMPTY_NULL_DOT, BUP_VIRGULE)

                    If Not (IsNumeric(V_Nbr_Timbres_Live)) Then
                        V_Nbr_Timbres_Live = 0
                    End If

                    If V_Nbr_Timbres_Live < 0 Then
                        V_Nbr_Timbres_Live = 0
                    End If
                    Champ(2) = GetDoubleSQL(CStr(V_Nbr_Timbres_Live))
                    DataGrid_Listes.CurrentCell.Value = CDec(V_Nbr_Timbres_Live)
                    Cde_Timbres.CommandText = BUP_MVTIMBRESPART_LIVRE + Champ(2) + BUP_MVTIMBRESPART_FIN + Str(Clef_Lue)
                End If
                If CptChamp = 6 Then
                    Dim V_Nbr_Timbres_Used As Object
                    Action_GridTimbres_Changed = True
                    Action_Editslip_Changed = True
                    V_Nbr_Timbres_Used = DataGrid_Listes.CurrentCell.Value
                    V_Nbr_Timbres_Used = V_Nbr_Timbres_Used.ToString.Replace(EMPTY_NULL_DOT, BUP_VIRGULE)

                    If Not (IsNumeric(V_Nbr_Timbres_Used)) Then
                        V_Nbr_Timbres_Used = 0
                    End If

                    If V_Nbr_Timbres_Used < 0 Then
                        V_Nbr_Timbres_Used = 0
                    End If
                    Champ(2) = GetDoubleSQL(CStr(V_Nbr_Timbres_Used))
                    DataGrid_Listes.CurrentCell.Value = CDec(V_Nbr_Timbres_Used)
                    Cde_Timbres.CommandText = BUP_MVTIMBRESCONSOMMEE + Champ(2) + BUP_MVTIMBRESPART_FIN + Str(Clef_Lue)
                End If

                If CptChamp = 7 Then
                    Dim V_Nbr_Timbres_Recus As Object
                    Action_GridTimbres_Changed = True
                    Action_Editslip_Changed = True
                    V_Nbr_Timbres_Recus = DataGrid_Listes.CurrentCell.Value
                    V_Nbr_Timbres_Recus = V_Nbr_Timbres_Recus.ToString.Replace(EMPTY_NULL_DOT, BUP_VIRGULE)

                    If Not (IsNumeric(V_Nbr_Timbres_Recus)) Then
                        V_Nbr_Timbres_Recus = 0
                    End If

                    If V_Nbr_Timbres_Recus < 0 Then
                        V_Nbr_Timbres_Recus = 0
                    End If
                    Champ(2) = GetDoubleSQL(CStr(V_Nbr_Timbres_Recus))
                    DataGrid_Listes.CurrentCell.Value = CDec(V_Nbr_Timbres_Recus)
                    Cde_Timbres.CommandText = BUP_MVTIMBRESTBP + Champ(2) + BUP_MVTIMBRESPART_FIN + Str(Clef_Lue)
                End If

                If CptChamp = 8 Then
                    Action_GridTimbres_Changed = True
                    Action_Editslip_Changed = True
                    Champ(2) = DataGrid_Listes.CurrentCell.Value
                    ' Column 8: EMPTY_NULL_ZERO characters are removed and the text is trimmed.
                    ' When only EMPTY_NULL_COMA or nothing is left, the cell shows the empty text,
                    ' while the statement stores the trimmed value.
                    If Champ(2) <> Nothing Then Champ(2) = Trim(Champ(2).Replace(EMPTY_NULL_ZERO, EMPTY_TXT))
                    DataGrid_Listes.CurrentCell.Value = Champ(2)
                    If Champ(2) = EMPTY_NULL_COMA Or Champ(2) = EMPTY_TXT Then DataGrid_Listes.CurrentCell.Value = EMPTY_TXT
                    Cde_Timbres.CommandText = BUP_NOMFILE + GetStringSQL(Champ(2)) + BUP_MVTIMBRESPART_FIN + Str(Clef_Lue)
                End If
                If CptChamp = 9 Then
                    Dim Large As Object
                    Action_GridTimbres_Changed = True
                    Action_Editslip_Changed = True
                    Champ(2) = DataGrid_Listes.CurrentCell.Value
                    If Champ(2) <> Nothing Then Champ(2) = Trim(DataGrid_Listes.CurrentCell.Value.Replace(EMPTY_NULL_ZERO, EMPTY_TXT))
                    ' Column 9 holds two sizes joined by BUP_CROIX_MINUSCULE. Text without the
                    ' separator keeps both parts at "0" and so is cleared. Mid takes at most 20
                    ' characters after the separator.
                    Large = InStr(1, Champ(2), BUP_CROIX_MINUSCULE)
                    Dim Scale1 As String = "0"
                    Dim Scale2 As String = "0"
                    If Large > 0 Then
                        Scale1 = Mid(Champ(2), 1, Large - 1)
                        Scale2 = Mid(Champ(2), Large + 1, 20)
                    End If
                    ' Both parts must be above 0 and at most 300. Otherwise the value is stored
                    ' and shown as empty. For example, 120 and 80.5 pass, and Int drops the
                    ' fraction, so the stored value is 120, the separator, then 80.
                    If (Val(Scale1) <= 0) Or (Val(Scale2) <= 0) Or (Val(Scale1) > 300) Or (Val(Scale2) > 300) Then
                        Champ(2) = EMPTY_TXT
                    Else
                        Champ(2) = Int(Val(Scale1)) & BUP_CROIX_MINUSCULE & Int(Val(Scale2))
                    End If
                    Cde_Timbres.CommandText = BUP_ENVELOPPE + GetStringSQL(Champ(2).ToLower) + BUP_MVTIMBRESPART_FIN + Str(Clef_Lue)
                    DataGrid_Listes.CurrentCell.Value = Champ(2).Replace(EMPTY_NULL_ZERO, EMPTY_TXT).Replace(EMPTY_NULL_COMA, EMPTY_TXT).ToLower
                End If
                If CptChamp = 10 Then
                    Dim Large As Object
                    Action_GridTimbres_Changed = True
                    Action_Editslip_Changed = True
                    Champ(2) = DataGrid_Listes.CurrentCell.Value
                    If Champ(2) <> Nothing Then Champ(2) = Trim(DataGrid_Listes.CurrentCell.Value.Replace(EMPTY_NULL_ZERO, EMPTY_TXT))
                    Large = InStr(1, Champ(2), BUP_CROIX_MINUSCULE)
                    Dim Scale1 As String = "0"
                    Dim Scale2 As String = "0"
                    If Large > 0 Then
                        Scale1 = Mid(Champ(2), 1, Large - 1)
                        Scale2 = Mid(Champ(2), Large + 1, 20)
                    End If
                    ' Column 10 uses the same split as column 9 but different limits: the first
                    ' part may be at most 225 and the second at most 297. A second part of 298
                    ' clears the value.
                    If (Val(Scale1) <= 0) Or (Val(Scale2) <= 0) Or (Val(Scale1) > 225) Or (Val(Scale2) > 297) Then
                        Champ(2) = EMPTY_TXT
                    Else
                        Champ(2) = Int(Val(Scale1)) & BUP_CROIX_MINUSCULE & Int(Val(Scale2))
                    End If
                    Cde_Timbres.CommandText = BUP_GUIDELINEEXP + GetStringSQL(Champ(2).ToLower) + BUP_MVTIMBRESPART_FIN + Str(Clef_Lue)
                    DataGrid_Listes.CurrentCell.Value = Champ(2).Replace(EMPTY_NULL_ZERO, EMPTY_TXT).Replace(EMPTY_NULL_COMA, EMPTY_TXT).ToLower
                End If
                If CptChamp = 11 Then
                    Dim CptChamp2 As Integer
                    Dim CptChamp3 As Integer
                    Dim Unite As Object
                    Action_GridTimbres_Changed = True
                    Action_Editslip_Changed = True
                    ' Columns 11 and 12 are a pair. Editing column 11 takes column 12 as its
                    ' partner. In both branches the value after BUP_MVTIMBRESINCREM comes from
                    ' column 12, and Unite is the sum of the two.
                    CptChamp2 = (DataGrid_Listes.CurrentCell.ColumnIndex) + 1
                    CptChamp3 = DataGrid_Listes.CurrentCell.RowIndex
                    ' A value of zero or less becomes 0 and is coloured red. Otherwise Fix cuts
                    ' the fraction toward zero, so "3.7" gives 3, coloured green. The partner cell
                    ' is also truncated and written back.
                    If Val(DataGrid_Listes.CurrentCell.Value.ToString.Replace(EMPTY_NULL_DOT, BUP_VIRGULE).Replace(EMPTY_NULL_ZERO, EMPTY_TXT)) <= 0 Then
                        Champ(2) = EMPTY_NULL_ZERO
                        DataGrid_Listes.CurrentCell.Value = 0
                    Else
                        Champ(2) = Fix(Val(DataGrid_Listes.CurrentCell.Value.ToString.Replace(EMPTY_NULL_DOT, BUP_VIRGULE)))
                    End If

                    Champ(3) = Fix(Val(DataGrid_Listes.Item(CptChamp2, CptChamp3).Value.ToString.Replace(EMPTY_NULL_DOT, BUP_VIRGULE)))
                    DataGrid_Listes.CurrentCell.Value = CDec(Champ(2))
                    DataGrid_Listes.Item(CptChamp2, CptChamp3).Value = CDec(Champ(3))
                    If Champ(2) = EMPTY_NULL_ZERO Then
                        DataGrid_Listes.Item(11, CptChamp3).Style.ForeColor = Color.Red
                    Else
                        DataGrid_Listes.Item(11, CptChamp3).Style.ForeColor = Color.Green
                    End If
                    Unite = Val(Champ(3)) + Val(Champ(2))
                    ' Computes column 11 times column 5 plus column 12 times column 6. For
                    ' example, counts 3 and 2 with prices 1.5 and 0.8 give 4.5 + 1.6 = 6.1. The
                    ' total is only written when the search condition below holds.
                    Cout_Total = (Val(Champ(2)) * Tot_Timbres) + (Val(Champ(3)) * Cout_Unitaire)
                    Cde_Timbres.CommandText = BUP_MVTIMBRESINCREM + Champ(3) + BUP_MVTIMBRESUNITE + CStr(Unite) + BUP_MVTIMBRESPART_FIN + Str(Clef_Lue)
                End If

                If CptChamp = 12 Then
                    Dim CptChamp2 As Integer
                    Dim CptChamp3 As Integer
                    Dim Unite As Object
                    Action_GridTimbres_Changed = True
                    Action_Editslip_Changed = True
                    ' Mirror of the column 11 branch. The partner here is column 11, so Champ(2)
                    ' and Champ(3) swap roles in the formula, yet the product still pairs column
                    ' 11 with column 5.
                    CptChamp2 = (DataGrid_Listes.CurrentCell.ColumnIndex) - 1
                    CptChamp3 = DataGrid_Listes.CurrentCell.RowIndex
                    If Val(DataGrid_Listes.CurrentCell.Value.ToString.Replace(EMPTY_NULL_DOT, BUP_VIRGULE).Replace(EMPTY_NULL_ZERO, EMPTY_TXT)) <= 0 Then
                        Champ(2) = EMPTY_NULL_ZERO
                        DataGrid_Listes.CurrentCell.Value = 0
                    Else
                        Champ(2) = Fix(Val(DataGrid_Listes.CurrentCell.Value.ToString.Replace(EMPTY_NULL_DOT, BUP_VIRGULE)))
                    End If

                    Champ(3) = Fix(Val(DataGrid_Listes.Item(CptChamp2, CptChamp3).Value.ToString.Replace(EMPTY_NULL_DOT, BUP_VIRGULE)))
                    DataGrid_Listes.CurrentCell.Value = CDec(Champ(2))
                    DataGrid_Listes.Item(CptChamp2, CptChamp3).Value = CDec(Champ(3))
                    If Champ(2) = EMPTY_NULL_ZERO Then
                        DataGrid_Listes.Item(12, CptChamp3).Style.ForeColor = Color.Red
                    Else
                        DataGrid_Listes.Item(12, CptChamp3).Style.ForeColor = Color.Green
                    End If

                    Unite = Val(Champ(3)) + Val(Champ(2))
                    Cout_Total = (Val(Champ(3)) * Tot_Timbres) + (Val(Champ(2)) * Cout_Unitaire)
                    Cde_Timbres.CommandText = BUP_MVTIMBRESINCREM + Champ(2) + BUP_MVTIMBRESUNITE + CStr(Unite) + BUP_MVTIMBRESPART_FIN + Str(Clef_Lue)
                End If

                If CptChamp = 14 Then
                    Action_GridTimbres_Changed = True
                    Action_Editslip_Changed = True
                    ' Column 14 works as a check mark: any non-blank text becomes EMPTY_NULL_X and
                    ' blank stays empty. This has to run before the next block reads the cell.
                    If Trim(DataGrid_Listes.CurrentCell.Value) <> EMPTY_TXT Then
                        DataGrid_Listes.CurrentCell.Value = EMPTY_NULL_X
                    Else
                        DataGrid_Listes.CurrentCell.Value = EMPTY_TXT
                    End If
                End If

                If CptChamp = 14 Then
                    Dim V_Plu As String
                    ' Builds a flag string: a marker for column 14, a fixed EMPTY_NULL_X, then
                    ' markers for column 16 and column 15, in that order. An unmarked column puts
                    ' EMPTY_NULL_X in its place.
                    If DataGrid_Listes.Item(14, DataGrid_Listes.CurrentCell.RowIndex).Value = EMPTY_NULL_X Then
                        V_Plu = VALUE_YES_SHORT
                    Else
                        V_Plu = EMPTY_NULL_X
                    End If
                    V_Plu = V_Plu + EMPTY_NULL_X

                    If DataGrid_Listes.Item(16, DataGrid_Listes.CurrentCell.RowIndex).Value = EMPTY_NULL_X Then
                        V_Plu = V_Plu + VALUE_YES_OPACITY
                    Else
                        V_Plu = V_Plu + EMPTY_NULL_X
                    End If

                    If DataGrid_Listes.Item(15, DataGrid_Listes.CurrentCell.RowIndex).Value = EMPTY_NULL_X Then
                        V_Plu = V_Plu + VALUE_YES_FAKRA
                    Else
                        V_Plu = V_Plu + EMPTY_NULL_X
                    End If

                    ' Reads the value stored now so that, when it is six characters long, its last
                    ' two characters are kept at the end of the new string. If the key matches no
                    ' row, GetValue throws and the catch below shows the message.
                    Cde_Timbres.CommandText = BUP_MVTIMBRESPLUSQ + Str(Clef_Lue)
                    Dim AccessDataReader As OleDbDataReader = Cde_Timbres.ExecuteReader()
                    AccessDataReader.Read()
                    If Not (IsDBNull(AccessDataReader.GetValue(0))) Then
                        Dim V_TR As Object
                        V_TR = AccessDataReader.GetValue(0)
                        If V_TR.ToString.Length = 6 Then
                            V_Plu = V_Plu + V_TR.ToString.Substring(4, 2)
                        End If

                    End If
                    ' The reader must be closed before the UPDATE can run on the same connection.
                    AccessDataReader.Close()

                    Champ(2) = GetStringSQL(Trim(V_Plu))
                    Cde_Timbres.CommandText = BUP_MVTIMBRESPLUS + Champ(2) + BUP_MVTIMBRESPART_FIN + Str(Clef_Lue)
                End If


                If CptChamp = 18 Then
                    Action_GridTimbres_Changed = True
                    Action_Editslip_Changed = True
                    Champ(2) = GetStringSQL(CStr(DataGrid_Listes.CurrentCell.Value))
                    Cde_Timbres.CommandText = BUP_MVTIMBRESAM + Champ(2) + BUP_MVTIMBRESPART_FIN + Str(Clef_Lue)
                End If

                ' Runs the statement the matched branch set. For a column with no branch, the
                ' CommandText stays empty, so the call throws, the catch shows the message and
                ' nothing is committed.
                Cde_Timbres.ExecuteNonQuery()
                ' The binary comparison is case-sensitive. Only when the selected search entry
                ' contains BUP_WRI_RBRLIB does an edit to column 11 or 12 also store Cout_Total,
                ' using the same statement prefix as column 7, and the column 7 cell is updated to
                ' match.
                If InStr(CStr(ListBox_Recherches.SelectedItem), BUP_WRI_RBRLIB, CompareMethod.Binary) And (CptChamp = 11 Or CptChamp = 12) Then
                    Cde_Timbres.CommandText = BUP_MVTIMBRESTBP + GetDoubleSQL(Cout_Total) + BUP_MVTIMBRESPART_FIN + Str(Clef_Lue)
                    Cde_Timbres.ExecuteNonQuery()
                    DataGrid_Listes.Item(7, DataGrid_Listes.CurrentCell.RowIndex).Value = CDec(Cout_Total)
                End If

                ' The connection is closed after the commit. In the catch it is closed with the
                ' transaction still pending, which rolls the transaction back, so a failure leaves
                ' none of this edit's statements saved.
                ConnectBddTimbres.Commit()
                BddTimbres.Close()
            Catch ex As Exception
                BddTimbres.Close()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)

            End Try
            ' A fresh connection is opened so that BddTimbres stays usable for later calls. End
            ' Using disposes the object BddTimbres held when the block began, not this new one.
            BddTimbres = New OleDbConnection(STR_CX_MVTIMBRES)
            BddTimbres.Open()

        End Using


        ' Column 13 is recomputed for every finished edit as column 11 times column 5 plus column
        ' 12 times column 6, outside the transaction. It changes even when the database write
        ' failed.
        DataGrid_Listes.Item(13, DataGrid_Listes.CurrentCell.RowIndex).Value = CDec((DataGrid_Listes.Item(11, DataGrid_Listes.CurrentCell.RowIndex).Value * DataGrid_Listes.Item(5, DataGrid_Listes.CurrentCell.RowIndex).Value) + (DataGrid_Listes.Item(12, DataGrid_Listes.CurrentCell.RowIndex).Value * DataGrid_Listes.Item(6, DataGrid_Listes.CurrentCell.RowIndex).Value))

        ' Called once per finished edit, after column 13 is set, whether or not the database write
        ' succeeded.
        INDICATEURS()
    End Sub

End Class
