' Rewrites a per-record code string in the BddTimbres database for the items selected in one of
' three lists. Each MarkStatus handler picks the list by comparing 뀭꿿 with three a.f values. It
' then sets that list's quality combo to its own number, maps the selected rows to ids and passes
' them to SaveStatus. SaveStatus reads every code first, edits one character in memory, and then
' writes all codes back inside a single transaction. The Using block disposes the shared
' BddTimbres connection, so each SaveStatus ends by opening a fresh one for the rest of the form.
Imports System.IO.Ports
Imports System.Net.Mail
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.DirectoryServices
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports Microsoft.Office.Interop
Imports System.Data.OleDb

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets character 6 of each record's code to the status digit, or to the first character of
    ''' a.f.꿐꿛() when the record's second column is 0. Mid replaces exactly one character, so the
    ''' length never changes: code ABCDEFG with status 3 becomes ABCDE3G.
    ''' </summary>
    Private Sub SaveStatus(ByVal ids() As Object, ByVal status As Integer)
        Dim lastIndex As Object = ids.Length - 1
        ' codes starts with one slot and grows by one on each pass, so it always has one spare
        ' element past the last id.
        Dim codes(0) As String, firstValue As Integer, reader As OleDb.OleDbDataReader = Nothing, i As Integer
        ' Using disposes BddTimbres when the block ends, even after an error, which is why the
        ' connection is rebuilt below.
        Using BddTimbres
            Try
                Dim command As OleDb.OleDbCommand = BddTimbres.CreateCommand
                For i = 0 To lastIndex
                    ' The text from a.f.꿛뀶() followed by the id forms the read query. Its first
                    ' column supplies the code and its second a number compared with 0.
                    command.CommandText = a.f.꿛뀶() & CStr(ids(i))
                    reader = command.ExecuteReader
                    reader.Read()
                    codes(i) = reader.GetValue(0).ToString
                    ' A Mid assignment throws when the start position lies past the end of the
                    ' string, so codes of five characters or fewer are swapped for a.f.꿐뀗() before
                    ' position 6 is written.
                    If codes(i).Length <= 5 Then
                        codes(i) = a.f.꿐뀗()
                    End If
                    Mid(codes(i), 6, 1) = CStr(status)
                    ' A zero in the second column overrides the status digit written just above.
                    If CInt(reader.GetValue(1).ToString) = 0 Then
                        Mid(codes(i), 6, 1) = a.f.꿐꿛()
                    End If
                    ' Grows the array so that index i + 1 exists on the next pass, and Preserve
                    ' keeps the codes already read.
                    ReDim Preserve codes(i + 1)
                    If i = 0 Then
                        ' Only the first id's second column is kept, and it drives the combo
                        ' resets at the end. If the first read fails, firstValue stays 0.
                        firstValue = CInt(Val(reader.GetValue(1).ToString))
                    End If
                    ' The reader is closed before the next pass opens another one on the same
                    ' connection.
                    reader.Close()
                Next

                ' All reads finish before the transaction starts, and Commit is reached only after
                ' every update has executed.
                ConnectBddTimbres = BddTimbres.BeginTransaction

                RequeteBddTimbres.Connection = BddTimbres
                RequeteBddTimbres.Transaction = ConnectBddTimbres
                For i = 0 To lastIndex
                    ' Builds the update from a.f.꿶꿬(), the edited code, a.f.꿶꿌() and the id. Str
                    ' gives a non-negative id a leading space, unlike CStr in the read query.
                    RequeteBddTimbres.CommandText = a.f.꿶꿬() & codes(i) & a.f.꿶꿌() & Str(ids(i))
                    RequeteBddTimbres.ExecuteNonQuery()
                Next

                ConnectBddTimbres.Commit()

                BddTimbres.Close()
            Catch ex As Exception
                ' A failure in either loop closes the connection before Commit is reached and
                ' shows the message, and the caller is not told.
                BddTimbres.Close()
                MessageBox.Show(ex.Message)
            End Try
        End Using
        ' The field's old connection was disposed by Using, so a new one is built from a.f.꿢뀑()
        ' and opened for later callers.
        BddTimbres = New OleDb.OleDbConnection(a.f.꿢뀑())
        BddTimbres.Open()
        ' When firstValue is 0 and both count boxes read 0, the combo returns to index 0, undoing
        ' the index the caller set just before. Val gives 0 for empty or non-numeric text. Each of
        ' these three lines checks one list's pair of boxes.
        If firstValue = 0 And Val(ComboBox_NbNeuf.Text) = 0 And Val(ComboBox_NbOblitere.Text) = 0 Then ComboBox_Qualité.SelectedIndex = 0
        If firstValue = 0 And Val(ComboBox_NbNeuf2.Text) = 0 And Val(ComboBox_NbOblitere2.Text) = 0 Then ComboBox_QualitéDispo.SelectedIndex = 0
        If firstValue = 0 And Val(ComboBox_NbNeuf1.Text) = 0 And Val(ComboBox_NbOblitere1.Text) = 0 Then ComboBox_QualitéManco.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Rewrites character 1 of each code from whichever series checkbox has focus: a.f.뀩뀗() when it
    ''' is checked and a.f.꿐꿞() when it is not. If none of them has focus, the codes are written
    ''' back unchanged apart from the short-code default.
    ''' </summary>
    Private Sub SaveStatus(ByVal ids() As Object)
        Dim lastIndex As Object = ids.Length - 1
        Dim codes(0) As String, i As Integer, reader As OleDb.OleDbDataReader = Nothing

        Using BddTimbres
            Try
                Dim command As OleDb.OleDbCommand = BddTimbres.CreateCommand
                For i = 0 To lastIndex
                    command.CommandText = a.f.뀟꿞() & CStr(ids(i))
                    reader = command.ExecuteReader
                    reader.Read()
                    codes(i) = reader.GetValue(0).ToString
                    ' This is the same short-code replacement as in the status overload, even
                    ' though only position 1 is written here.
                    If codes(i).Length <= 5 Then
                        codes(i) = a.f.꿐뀗()
                    End If
                    ' Only one control holds focus at a time, so at most one of these three blocks
                    ' applies on each pass.
                    If CheckBox_Série.Focused Then
                        If CheckBox_Série.Checked Then
                            Mid(codes(i), 1, 1) = a.f.뀩뀗()
                        Else
                            Mid(codes(i), 1, 1) = a.f.꿐꿞()
                        End If
                    End If
                    If CheckBox_SérieManco.Focused Then
                        If CheckBox_SérieManco.Checked Then
                            Mid(codes(i), 1, 1) = a.f.뀩뀗()
                        Else
                            Mid(codes(i), 1, 1) = a.f.꿐꿞()
                        End If
                    End If
                    If CheckBox_SérieDispo.Focused Then
                        If CheckBox_SérieDispo.Checked Then
                            Mid(codes(i), 1, 1) = a.f.뀩뀗()
                        Else
                            Mid(codes(i), 1, 1) = a.f.꿐꿞()
                        End If
                    End If

                    ReDim Preserve codes(i + 1)
                    reader.Close()
                Next

                ConnectBddTimbres = BddTimbres.BeginTransaction

                RequeteBddTimbres.Connection = BddTimbres
                RequeteBddTimbres.Transaction = ConnectBddTimbres
                For i = 0 To lastIndex
                    RequeteBddTimbres.CommandText = a.f.꿶꿬() & codes(i) & a.f.꿶꿌() & Str(ids(i))
                    RequeteBddTimbres.ExecuteNonQuery()
                Next

                ConnectBddTimbres.Commit()

                BddTimbres.Close()
            Catch ex As Exception
                BddTimbres.Close()
                MessageBox.Show(ex.Message)
            End Try
        End Using
        BddTimbres = New OleDb.OleDbConnection(a.f.꿢뀑())
        BddTimbres.Open()
    End Sub

    ''' <summary>
    ''' Select Case tests 뀭꿿 against three a.f values, and a value matching none of them does
    ''' nothing. The combo is set before SaveStatus runs, and SaveStatus may reset it to 0
    ''' afterwards.
    ''' </summary>
    Private Sub MarkStatus2_Click(ByVal sender As Object, ByVal e As EventArgs)
        Select Case 뀭꿿
            Case a.f.꿒꿋()
                ComboBox_Qualité.SelectedIndex = 2
                ' With nothing selected, lastIndex is -1 and ids is an empty array. SaveStatus
                ' then commits an empty transaction and still runs its combo checks with
                ' firstValue at 0.
                Dim lastIndex As Object = Liste_Timbres2.SelectedItems.Count - 1
                Dim ids(lastIndex) As Object
                For i As Integer = 0 To lastIndex
                    ' Each selected position is looked up in 뀭꿤, and the result becomes the id
                    ' used in SaveStatus's queries.
                    ids(i) = 뀭꿤(Liste_Timbres2.SelectedIndices(i))
                Next
                SaveStatus(ids, 2)
            Case a.f.꿒뀒()
                ComboBox_QualitéManco.SelectedIndex = 2
                Dim lastIndex As Object = ListBox_Mancoliste.SelectedItems.Count - 1
                Dim ids(lastIndex) As Object
                For i As Integer = 0 To lastIndex
                    ' Positions in the Mancoliste list are looked up in 뀭뀔, and those in the
                    ' Dispoliste list below in 뀭뀄.
                    ids(i) = 뀭뀔(ListBox_Mancoliste.SelectedIndices(i))
                Next
                SaveStatus(ids, 2)
            Case a.f.뀓()
                ComboBox_QualitéDispo.SelectedIndex = 2
                Dim lastIndex As Object = ListBox_Dispoliste.SelectedItems.Count - 1
                Dim ids(lastIndex) As Object
                For i As Integer = 0 To lastIndex
                    ids(i) = 뀭뀄(ListBox_Dispoliste.SelectedIndices(i))
                Next
                SaveStatus(ids, 2)
        End Select
    End Sub


    ''' <summary>
    ''' Same flow as MarkStatus2_Click, with 3 as both the combo index and the status digit.
    ''' </summary>
    Private Sub MarkStatus3_Click(ByVal sender As Object, ByVal e As EventArgs)
        Select Case 뀭꿿
            Case a.f.꿒꿋()
                ComboBox_Qualité.SelectedIndex = 3
                Dim lastIndex As Object = Liste_Timbres2.SelectedItems.Count - 1
                Dim ids(lastIndex) As Object
                For i As Integer = 0 To lastIndex
                    ids(i) = 뀭꿤(Liste_Timbres2.SelectedIndices(i))
                Next
                SaveStatus(ids, 3)
            Case a.f.꿒뀒()
                ComboBox_QualitéManco.SelectedIndex = 3
                Dim lastIndex As Object = ListBox_Mancoliste.SelectedItems.Count - 1
                Dim ids(lastIndex) As Object
                For i As Integer = 0 To lastIndex
                    ids(i) = 뀭뀔(ListBox_Mancoliste.SelectedIndices(i))
                Next
                SaveStatus(ids, 3)
            Case a.f.뀓()
                ComboBox_QualitéDispo.SelectedIndex = 3
                Dim lastIndex As Object = ListBox_Dispoliste.SelectedItems.Count - 1
                Dim ids(lastIndex) As Object
                For i As Integer = 0 To lastIndex
                    ids(i) = 뀭뀄(ListBox_Dispoliste.SelectedIndices(i))
                Next
                SaveStatus(ids, 3)
        End Select
    End Sub


    ''' <summary>
    ''' Same flow, with 5 as both the combo index and the status digit.
    ''' </summary>
    Private Sub MarkStatus5_Click(ByVal sender As Object, ByVal e As EventArgs)
        Select Case 뀭꿿
            Case a.f.꿒꿋()
                ComboBox_Qualité.SelectedIndex = 5
                Dim lastIndex As Object = Liste_Timbres2.SelectedItems.Count - 1
                Dim ids(lastIndex) As Object
                For i As Integer = 0 To lastIndex
                    ids(i) = 뀭꿤(Liste_Timbres2.SelectedIndices(i))
                Next
                SaveStatus(ids, 5)
            Case a.f.꿒뀒()
                ComboBox_QualitéManco.SelectedIndex = 5
                Dim lastIndex As Object = ListBox_Mancoliste.SelectedItems.Count - 1
                Dim ids(lastIndex) As Object
                For i As Integer = 0 To lastIndex
                    ids(i) = 뀭뀔(ListBox_Mancoliste.SelectedIndices(i))
                Next
                SaveStatus(ids, 5)
            Case a.f.뀓()
                ComboBox_QualitéDispo.SelectedIndex = 5
                Dim lastIndex As Object = ListBox_Dispoliste.SelectedItems.Count - 1
                Dim ids(lastIndex) As Object
                For i As Integer = 0 To lastIndex
                    ids(i) = 뀭뀄(ListBox_Dispoliste.SelectedIndices(i))
                Next
                SaveStatus(ids, 5)
        End Select
    End Sub

    ''' <summary>
    ''' Same flow, with 8 as both the combo index and the status digit.
    ''' </summary>
    Private Sub MarkStatus8_Click(ByVal sender As Object, ByVal e As EventArgs)
        Select Case 뀭꿿
            Case a.f.꿒꿋()
                ComboBox_Qualité.SelectedIndex = 8
                Dim lastIndex As Object = Liste_Timbres2.SelectedItems.Count - 1
                Dim ids(lastIndex) As Object
                For i As Integer = 0 To lastIndex
                    ids(i) = 뀭꿤(Liste_Timbres2.SelectedIndices(i))
                Next
                SaveStatus(ids, 8)
            Case a.f.꿒뀒()
                ComboBox_QualitéManco.SelectedIndex = 8
                Dim lastIndex As Object = ListBox_Mancoliste.SelectedItems.Count - 1
                Dim ids(lastIndex) As Object
                For i As Integer = 0 To lastIndex
                    ids(i) = 뀭뀔(ListBox_Mancoliste.SelectedIndices(i))
                Next
                SaveStatus(ids, 8)
            Case a.f.뀓()
                ComboBox_QualitéDispo.SelectedIndex = 8
                Dim lastIndex As Object = ListBox_Dispoliste.SelectedItems.Count - 1
                Dim ids(lastIndex) As Object
                For i As Integer = 0 To lastIndex
                    ids(i) = 뀭뀄(ListBox_Dispoliste.SelectedIndices(i))
                Next
                SaveStatus(ids, 8)
        End Select
    End Sub

End Class
