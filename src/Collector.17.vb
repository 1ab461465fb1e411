Imports System
Imports System.Xml.XPath
Imports System.IO
Imports System.Security.Cryptography
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports DAO
Imports System.Runtime.InteropServices
Imports System.text.RegularExpressions

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the query and result list after a change of 끃's selection. The guards run before
    ''' anything is stored, so a call that exits early leaves Ancien_Index_Recherche alone and the
    ''' same index is tried again on the next call.
    ''' </summary>
    Private Sub ListeRecherche_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Ody As String, Odz As String, doc As String, t As String
        If Ancien_Index_Recherche <> 끃.SelectedIndex Then
            ' Storing -1 here means any later pick, even of the index used before, passes the
            ' check above.
            If 끃.SelectedIndex = -1 Then
                Ancien_Index_Recherche = -1
                Exit Sub
            End If
            ' With 뀮 empty there is nothing to query, so 뀷 is turned off and the index is not
            ' stored.
            If 뀮.Items.Count = 0 Then
                뀷.Enabled = False : Exit Sub
            End If
            If 뀮.SelectedItems.Count = 0 And 끃.SelectedIndex <> 15 Then Exit Sub
            If 뀫.SelectedItems.Count = 0 Then Exit Sub
            Ancien_Index_Recherche = 끃.SelectedIndex
            뀭꿴 = 끃.SelectedIndex
            ' Only the index 15 branch and the 17 to 30 branch set the cursor back to Default in
            ' this method.
            Me.Cursor = Cursors.WaitCursor
            꿖.Enabled = False
            뀮.Enabled = True : 뀫.Enabled = True
            ' Both special cases empty 뀝 and clear 끃, which leaves it at -1. The next call here
            ' then takes the -1 branch and resets Ancien_Index_Recherche, so the same type can be
            ' picked again.
            If 뀮.SelectedItem = a.f.꿐꿮() And 끃.SelectedIndex = 10 Then
                끃.ClearSelected()
                뀝.Rows.Clear()
                꿒꿲.Enabled = True
                꿒꿲.SelectedIndex = 0
                꿒꿲.BackColor = Color.LemonChiffon
                꿍꿢()
                Exit Sub
            ElseIf 끃.SelectedIndex = 9 And 뀮.SelectedItem = a.f.꿐꿝 Then
                끃.ClearSelected()
                뀝.Rows.Clear()
                꿒꿲.Enabled = True
                꿒꿲.SelectedIndex = 0
                꿒꿲.BackColor = Color.LemonChiffon
                꿍꿢()
                Exit Sub
            End If
            ' Keeps the text 꿋 held before it is overwritten just below.
            Texte_Temp2 = 꿋.Text
            꿋.Text = a.f.뀫()
            ' The heading is rebuilt only when exactly one item of 뀮 is selected. Otherwise 꿋
            ' keeps the text from a.f.뀫().
            If 끃.SelectedIndex <> -1 AndAlso 뀮.SelectedItems.Count = 1 Then
                ' When 뀫's first item is selected, the single-item form is used even if other
                ' items are selected too.
                If 뀫.SelectedItems.Count = 1 Or 뀫.SelectedIndex = 0 Then
                    꿋.Text = a.f.꿢뀔() + 뀮.SelectedItem
                    꿋.Text = 꿋.Text + a.f.꿢뀗() + CStr(뀫.SelectedItem) + a.f.꿢뀗() + Microsoft.VisualBasic.Right(끃.SelectedItem, 끃.SelectedItem.ToString.Length - 5)
                Else
                    ' In a multi-select list SelectedItem is the first selected entry, so the
                    ' heading runs from that entry to the greatest one found by this loop.
                    t = a.f.꿐꿸()
                    Dim Ody_tempo As String
                    For Each Odz In 뀫.SelectedItems
                        Ody_tempo = CStr(Odz)
                        ' This compares strings, not numbers. For entries of equal length, such as
                        ' four-digit ones, this gives the same order as comparing their values.
                        If Ody_tempo > t Then t = Ody_tempo
                    Next
                    꿋.Text = a.f.꿢뀔() + 뀮.SelectedItem
                    꿋.Text = 꿋.Text + a.f.꿢뀗() + CStr(뀫.SelectedItem) + a.f.꿢끁() + t + a.f.꿢뀗() + Microsoft.VisualBasic.Right(끃.SelectedItem, 끃.SelectedItem.ToString.Length - 5)
                End If
            End If

            뀀꿸.BringToFront()

            ' Covers indexes 17 to 30 inclusive. The query chain below has no case for these
            ' indexes, so for them this method builds no zp and never calls 꿍꿐.
            If 끃.SelectedIndex > 16 And 끃.SelectedIndex < 31 Then
                Me.Cursor = Cursors.Default
                꿹(Nothing, Nothing)
                ' 꿍끃 is cleared at the end of this block, so the focus-and-select step happens
                ' once for each time the flag is set.
                If 꿍끃 Then
                    뀀꿸.BackColor = Color.LemonChiffon
                    뀀꿸.Enabled = True
                    뀀꿸.Focus()
                    뀀꿸.SelectAll()
                    꿒끀.Enabled = True
                    꿒꿲.SelectedIndex = 0 : 꿍끃 = False
                Else
                    If 뀝.Rows.Count >= 0 Then
                        뀀꿸.BackColor = Color.LemonChiffon
                        뀀꿸.Enabled = True
                        꿒끀.Enabled = True
                    End If
                    뀫.Focus()
                End If
                뀷.Enabled = True
            Else
                뀀꿸.BackColor = Color.WhiteSmoke : 뀀꿸.Enabled = False
                꿒끀.Enabled = True
                꿒꿲.Enabled = True
                꿒꿲.SelectedIndex = 0
                꿒꿲.BackColor = Color.LemonChiffon
                ' And binds tighter than Or, so this means index 0 to 8, or 11 to 15. For 9, 10,
                ' 15, 16 and 31 and above, 꿒꿲 keeps the enabled state set just above.
                If 끃.SelectedIndex < 9 Or 끃.SelectedIndex > 10 And 끃.SelectedIndex < 16 Then
                    꿒꿲.BackColor = Color.WhiteSmoke : 꿒꿲.Enabled = False
                    꿒꿲.SelectedIndex = -1
                    꿒꿲.Text = a.f.뀀뀐
                End If
                뀷.Enabled = False
            End If


            ' Index 15 fills 꿖 from the database and returns before the query chain, so zp is not
            ' set for it.
            If 끃.SelectedIndex = 15 Then
                뀀꿸.SendToBack()
                Me.Cursor = Cursors.Default
                꿖.Enabled = True : 꿖.BackColor = Color.LemonChiffon
                꿒꿲.Enabled = True : 꿒꿲.BackColor = Color.LemonChiffon
                ' BddTimbres must already be open. ExecuteReader throws InvalidOperationException
                ' on a closed connection.
                Dim CD2 As OleDbCommand = BddTimbres.CreateCommand
                CD2.CommandText = a.f.꿐꿦()
                Dim DR2 As OleDbDataReader = CD2.ExecuteReader
                Do While DR2.Read = True
                    ' DBNull values are skipped. Values already in 꿖 are not added again, and
                    ' existing items are never removed, so picking 15 again only adds new values.
                    If Not IsDBNull(DR2.GetValue(0)) And 꿖.Items.IndexOf(DR2.GetValue(0)) = -1 Then
                        꿖.Items.Add(DR2.GetValue(0))
                    End If
                Loop
                DR2.Close()
                뀀꿸.Enabled = False
                뀷.Enabled = True
                꿹(Nothing, Nothing)
                Exit Sub
            End If
            ' Following collects the selected items of 뀫. It is used only in branches where 뀫's
            ' first selected item is not a.f.꿐뀺.
            Dim Begin As String, Following As String
            Begin = a.f.꿐꿰() : Following = a.f.꿐뀢()
            If 뀫.SelectedIndex <> -1 Then
                ' Only the first selected item is tested. If it is a.f.꿐뀺, Following keeps its
                ' starting value even when other items are selected.
                If 뀫.SelectedItem.ToString <> a.f.꿐뀺 Then
                    For Each Ody In 뀫.SelectedItems
                        doc = CStr(Ody)
                        ' Each item is followed by a.f.꿐뀖(), so with three items selected the
                        ' separator appears three times before the closing part is added.
                        Following = Following + doc + a.f.꿐뀖()
                    Next
                    ' Replace rewrites every occurrence of a.f.꿐끂() in Following, not only the one
                    ' at its end.
                    Following = Following + a.f.꿐꿖() : Following = Following.Replace(a.f.꿐끂(), a.f.꿐꿖)
                End If
            End If
            ' Indexes of 뀮 below the numeric value of 뀌.Text use a.f.꿐꿷, and the rest use a.f.꿐꿼.
            ' Val reads leading digits, so "12abc" gives 12, and text with no leading digits gives
            ' 0, which sends every index to the at-or-above branch. The joining piece before
            ' Following is not the same in every case: a.f.꿐뀐 is used for index 0 at or above the
            ' split and for 1, 2 and 3 below it, while a.f.꿐꿾 is used elsewhere. Check each case
            ' before merging branches into one template.
            If 끃.SelectedIndex = 0 And 뀮.SelectedIndex < Val(뀌.Text) Then
                ' Each pair of Ifs is complementary, so exactly one of them sets zp before 꿍꿐
                ' runs.
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.꿐뀬
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿨
                꿍꿐()
            ElseIf 끃.SelectedIndex = 0 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐뀐 + Following + a.f.꿐뀡
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐뀡

                꿍꿐()
            ElseIf 끃.SelectedIndex = 1 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐뀐 + Following + a.f.꿐꿧
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐뀏

                꿍꿐()
            ElseIf 끃.SelectedIndex = 1 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐뀐 + Following + a.f.꿐뀶
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐뀶
                꿍꿐()
            ElseIf 끃.SelectedIndex = 2 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐뀐 + Following + a.f.꿐꿳
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿽

                꿍꿐()
            ElseIf 끃.SelectedIndex = 2 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐뀐 + Following + a.f.꿐꿘
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿘
                꿍꿐()
            ElseIf 끃.SelectedIndex = 3 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐뀐 + Following + a.f.꿐꿕
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐뀋

                꿍꿐()
            ElseIf 끃.SelectedIndex = 3 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.꿐뀉
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐뀉
                꿍꿐()
            ElseIf 끃.SelectedIndex = 4 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.꿐뀲
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐뀦
                꿍꿐()
            ElseIf 끃.SelectedIndex = 4 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.꿐꿙
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿙
                꿍꿐()
            ElseIf 끃.SelectedIndex = 5 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿬
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀀
                꿍꿐()
            ElseIf 끃.SelectedIndex = 5 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀩
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀩
                꿍꿐()
            ElseIf 끃.SelectedIndex = 6 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿇
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟꿒
                꿍꿐()
            ElseIf 끃.SelectedIndex = 6 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿍
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.뀟꿍
                꿍꿐()
            ElseIf 끃.SelectedIndex = 7 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀭
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟꿏
                꿍꿐()
            ElseIf 끃.SelectedIndex = 7 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿌
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.뀟꿌
                꿍꿐()
            ElseIf 끃.SelectedIndex = 8 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀓
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀁

                꿍꿐()
            ElseIf 끃.SelectedIndex = 8 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿯
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.뀟꿯
                꿍꿐()
            ElseIf 끃.SelectedIndex = 10 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿢
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟꿢
                꿍꿐()
            ElseIf 끃.SelectedIndex = 10 And 뀮.SelectedIndex >= Val(뀌.Text) And InStr(뀮.SelectedItem, a.f.꿐뀇) <> 0 Then
                ' For indexes 9 and 10 at or above the split, InStr divides the case further.
                ' InStr returns 0 when a.f.꿐뀇 is absent. When it is present, neither a.f.꿐꿷 nor
                ' the escaped item goes into the query.
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.뀟꿐 + Following + a.f.뀟뀟
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.뀟꿅
                꿍꿐()
            ElseIf 끃.SelectedIndex = 10 And 뀮.SelectedIndex >= Val(뀌.Text) And InStr(뀮.SelectedItem, a.f.꿐뀇) = 0 Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟꿎 + Following + a.f.뀟뀟
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀸
                꿍꿐()
            ElseIf 끃.SelectedIndex = 9 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿶
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟꿶
                꿍꿐()
            ElseIf 끃.SelectedIndex = 9 And 뀮.SelectedIndex >= Val(뀌.Text) And InStr(뀮.SelectedItem, a.f.꿐뀇) <> 0 Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.뀟뀃 + Following + a.f.뀟뀟
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.뀟꿹
                꿍꿐()
            ElseIf 끃.SelectedIndex = 9 And 뀮.SelectedIndex >= Val(뀌.Text) And InStr(뀮.SelectedItem, a.f.꿐뀇) = 0 Then
                ' When a.f.꿐뀇 is absent, this case uses a.f.꿐꿷 even though it is at or above the
                ' split.
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀌 + Following + a.f.뀟뀟
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟꿵

                꿍꿐()
            ElseIf 끃.SelectedIndex = 11 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿛
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟꿤

                꿍꿐()
            ElseIf 끃.SelectedIndex = 11 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀔
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀔
                꿍꿐()

            ElseIf 끃.SelectedIndex = 12 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀄
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟꿪
                꿍꿐()

            ElseIf 끃.SelectedIndex = 12 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀜
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀜
                꿍꿐()
            ElseIf 끃.SelectedIndex = 13 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿻
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀹
                꿍꿐()
            ElseIf 끃.SelectedIndex = 13 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀨
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀨
                꿍꿐()
            ElseIf 끃.SelectedIndex = 14 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿝
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟꿮
                꿍꿐()
            ElseIf 끃.SelectedIndex = 14 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿜
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.뀟꿜
                꿍꿐()
            ElseIf 끃.SelectedIndex = 16 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿭
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀰
                꿍꿐()
            ElseIf 끃.SelectedIndex = 16 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀻
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀻
                꿍꿐()
            ElseIf 끃.SelectedIndex = 31 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀘
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀤
                꿍꿐()
            ElseIf 끃.SelectedIndex = 31 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀍
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀍
                꿍꿐()
            ElseIf 끃.SelectedIndex = 32 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀂
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀧
                꿍꿐()
            ElseIf 끃.SelectedIndex = 32 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀴
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀴
                꿍꿐()
            ElseIf 끃.SelectedIndex = 33 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀱
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀊
                꿍꿐()
            ElseIf 끃.SelectedIndex = 33 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀣
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀣
                꿍꿐()
            ElseIf 끃.SelectedIndex = 34 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿺
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟꿿
                꿍꿐()
            ElseIf 끃.SelectedIndex = 34 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀳
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀳
                꿍꿐()
            ElseIf 끃.SelectedIndex = 35 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿗
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟꿣
                꿍꿐()
            ElseIf 끃.SelectedIndex = 35 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀚
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀚
                꿍꿐()
            ElseIf 끃.SelectedIndex = 36 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿑
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀪
                꿍꿐()
            ElseIf 끃.SelectedIndex = 36 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀮
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀮
                꿍꿐()
            ElseIf 끃.SelectedIndex = 37 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀫
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀫
                꿍꿐()
                ' Indexes 37, 38 and 39 build the same query. They differ only in the filter after
                ' it: 37 hides rows whose file is missing, 38 hides rows whose file exists, and 39
                ' keeps every row.
                Dim lnRows_1 As Object = 뀝.Rows.Count
                뀭꿇 = lnRows_1
                ' 뀭꿇 starts at the full row count and loses one for each hidden row. For example,
                ' 120 rows with 7 hidden leave 113.
                If lnRows_1 <> 0 Then
                    뀝.Visible = False
                    ' Above 50 rows, 뀮, 뀫 and 끃 are disabled while the loop calls DoEvents. This
                    ' stops clicks processed during DoEvents from running this method again
                    ' partway through the loop.
                    If lnRows_1 > 50 Then
                        Label_ExportMC.Enabled = True : Label_ExportMC.Visible = True
                        뀮.Enabled = False : 뀫.Enabled = False : 끃.Enabled = False
                    End If
                    Dim I_1 As Integer
                    Dim NomLab_1, ColDep_1 As String
                    ' I_1 counts from 1, while grid rows are indexed from 0, so each access uses
                    ' I_1 - 1.
                    For I_1 = 1 To lnRows_1
                        NomLab_1 = 뀝.Item(17, I_1 - 1).Value
                        ColDep_1 = 뀝.Item(1, I_1 - 1).Value
                        ' The file path is built from column 17 and column 1 of the row. On a
                        ' single-line If, every statement after Then is conditional, so the row is
                        ' hidden and 뀭꿇 is decremented together.
                        If Not File.Exists(Dossier_Appli + a.f.꿢꿫() + NomLab_1 + a.f.꿐꿱() + ColDep_1 + a.f.꿐꿓) Then 뀝.Rows.Item(I_1 - 1).Visible = False : 뀭꿇 -= 1
                        ' True at rows 1, 50, 99 and so on, so the label and message pump are
                        ' updated once every 49 rows.
                        If I_1 Mod 49 = 1 Then
                            Application.DoEvents()
                            Label_ExportMC.Text = a.f.뀟끃 + ColDep_1
                            Label_ExportMC.Refresh()
                            ' Label_ExportMC is made visible here only when 꿠 had to be switched,
                            ' because both statements depend on the If.
                            If 꿠.SelectedIndex <> 2 Then 꿠.SelectedIndex = 2 : Label_ExportMC.Visible = True 'label mise à jour
                        End If
                    Next
                    꿋.Text = a.f.꿢뀔 + 뀮.SelectedItem
                    If 뀫.SelectedItems.Count = 1 Or 뀫.SelectedIndex = 0 Then
                        꿋.Text = 꿋.Text + a.f.꿢뀗() + CStr(뀫.SelectedItem) + a.f.꿢뀗() + Microsoft.VisualBasic.Right(끃.SelectedItem, 끃.SelectedItem.ToString.Length - 5)
                    Else
                        Dim plus_grand_departement_1 As String = a.f.꿐꿸
                        Dim O_1 As String
                        For Each O_1 In 뀫.SelectedItems
                            If O_1 > plus_grand_departement_1 Then _
                            plus_grand_departement_1 = O_1
                        Next
                        꿋.Text += a.f.꿢뀗() + CStr(뀫.SelectedItem) + a.f.꿢끁() + plus_grand_departement_1 + a.f.꿢뀗() + Microsoft.VisualBasic.Right(끃.SelectedItem, 끃.SelectedItem.ToString.Length - 5)
                    End If
                    ' A count of 0 disables 꿒꿲. A count of 1 gets its own text, and any other
                    ' count is written out using Trim, so 113 becomes "113".
                    If 뀭꿇 = 0 Then
                        꿋.Text += a.f.뀟꿋 : 꿒꿲.Enabled = False
                    Else
                        If 뀭꿇 = 1 Then
                            꿋.Text += a.f.뀟뀷
                        Else
                            꿋.Text += a.f.꿢뀔 + Trim(뀭꿇) + a.f.뀟뀝
                        End If
                        꿒꿲.Enabled = True : 꿒꿲.BackColor = Color.LemonChiffon
                    End If
                End If
                뀮.Enabled = True
                뀫.Enabled = True
                끃.Enabled = True
                ' Runs even when no rows came back. In that case the controls were never disabled,
                ' and setting them again is harmless.
                Label_ExportMC.Visible = False
                뀝.Visible = True
                뀝.PerformLayout()
            ElseIf 끃.SelectedIndex = 37 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀟
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀟
                꿍꿐()
                Dim lnRows_1 As Object = 뀝.Rows.Count
                뀭꿇 = lnRows_1
                If lnRows_1 <> 0 Then
                    뀝.Visible = False
                    If lnRows_1 > 50 Then
                        뀮.Enabled = False : 뀫.Enabled = False : 끃.Enabled = False
                        Label_ExportMC.Enabled = True : Label_ExportMC.Visible = True
                    End If
                    Dim I_1 As Integer
                    Dim NomLab_1, ColDep_1 As String
                    For I_1 = 1 To lnRows_1
                        NomLab_1 = CStr(뀝.Item(17, I_1 - 1).Value)
                        ColDep_1 = CStr(뀝.Item(1, I_1 - 1).Value)
                        If Not File.Exists(Dossier_Appli + a.f.꿢꿫() + NomLab_1 + a.f.꿐꿱() + ColDep_1 + a.f.꿐꿓) Then 뀝.Rows.Item(I_1 - 1).Visible = False : 뀭꿇 -= 1
                        If I_1 Mod 49 = 1 Then
                            Application.DoEvents()
                            Label_ExportMC.Text = a.f.뀟끃 + ColDep_1
                            Label_ExportMC.Refresh()
                            If 꿠.SelectedIndex <> 2 Then 꿠.SelectedIndex = 2 : Label_ExportMC.Visible = True 'label mise à jour
                        End If
                    Next
                    꿋.Text = a.f.꿢뀔 + 뀮.SelectedItem
                    If 뀫.SelectedItems.Count = 1 Or 뀫.SelectedIndex = 0 Then
                        꿋.Text = 꿋.Text + a.f.꿢뀗() + CStr(뀫.SelectedItem) + a.f.꿢뀗() + Microsoft.VisualBasic.Right(끃.SelectedItem, 끃.SelectedItem.ToString.Length - 5)
                    Else
                        Dim plus_grand_departement_1 As String = a.f.꿐꿸
                        Dim O_1 As String
                        For Each O_1 In 뀫.SelectedItems
                            If O_1 > plus_grand_departement_1 Then _
                            plus_grand_departement_1 = O_1
                        Next
                        꿋.Text = 꿋.Text + a.f.꿢뀗() + CStr(뀫.SelectedItem) + a.f.꿢끁() + plus_grand_departement_1 + a.f.꿢뀗() + Microsoft.VisualBasic.Right(끃.SelectedItem, 끃.SelectedItem.ToString.Length - 5)
                    End If
                    If 뀭꿇 = 0 Then
                        꿋.Text = 꿋.Text + a.f.뀟꿋 : 꿒꿲.Enabled = False
                    Else
                        If 뀭꿇 = 1 Then
                            꿋.Text = 꿋.Text + a.f.뀟뀷
                        Else
                            꿋.Text = 꿋.Text + a.f.꿢뀔 + Trim(뀭꿇) + a.f.뀟뀝
                        End If
                        꿒꿲.Enabled = True : 꿒꿲.BackColor = Color.LemonChiffon
                    End If
                End If
                뀮.Enabled = True
                뀫.Enabled = True
                끃.Enabled = True
                Label_ExportMC.Visible = False
                뀝.Visible = True
                뀝.PerformLayout()
            ElseIf 끃.SelectedIndex = 38 And 뀮.SelectedIndex < Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀫
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀫
                꿍꿐()
                Dim lnRows_1 As Object = 뀝.Rows.Count
                뀭꿇 = lnRows_1
                If lnRows_1 <> 0 Then
                    뀝.Visible = False
                    If lnRows_1 > 50 Then
                        뀮.Enabled = False : 뀫.Enabled = False : 끃.Enabled = False
                        Label_ExportMC.Enabled = True : Label_ExportMC.Visible = True
                    End If
                    Dim I_1 As Integer
                    Dim NomLab_1, ColDep_1 As String
                    For I_1 = 1 To lnRows_1
                        NomLab_1 = CStr(뀝.Item(17, I_1 - 1).Value)
                        ColDep_1 = CStr(뀝.Item(1, I_1 - 1).Value)
                        ' This is the reverse test of index 37. Rows whose file exists are hidden,
                        ' so 뀭꿇 ends as the number of rows with no file.
                        If File.Exists(Dossier_Appli + a.f.꿢꿫() + NomLab_1 + a.f.꿐꿱() + ColDep_1 + a.f.꿐꿓) Then 뀝.Rows.Item(I_1 - 1).Visible = False : 뀭꿇 -= 1
                        If I_1 Mod 49 = 1 Then
                            Application.DoEvents()
                            Label_ExportMC.Text = a.f.뀟끃 + ColDep_1
                            Label_ExportMC.Refresh()
                            If 꿠.SelectedIndex <> 2 Then 꿠.SelectedIndex = 2 : Label_ExportMC.Visible = True 'label mise à jour
                        End If
                    Next
                    꿋.Text = a.f.꿢뀔 + 뀮.SelectedItem
                    If 뀫.SelectedItems.Count = 1 Or 뀫.SelectedIndex = 0 Then
                        꿋.Text = 꿋.Text + a.f.꿢뀗() + CStr(뀫.SelectedItem) + a.f.꿢뀗() + Microsoft.VisualBasic.Right(끃.SelectedItem, 끃.SelectedItem.ToString.Length - 5)
                    Else
                        Dim plus_grand_departement_1 As String = a.f.꿐꿸
                        Dim O_1 As String
                        For Each O_1 In 뀫.SelectedItems
                            If O_1 > plus_grand_departement_1 Then _
                            plus_grand_departement_1 = O_1
                        Next
                        꿋.Text += a.f.꿢뀗() + CStr(뀫.SelectedItem) + a.f.꿢끁() + plus_grand_departement_1 + a.f.꿢뀗() + Microsoft.VisualBasic.Right(끃.SelectedItem, 끃.SelectedItem.ToString.Length - 5)
                    End If
                    ' Index 38 uses its own texts for the count, separate from those for index 37.
                    If 뀭꿇 = 0 Then
                        꿋.Text += a.f.뀟뀇 : 꿒꿲.Enabled = False
                    Else
                        If 뀭꿇 = 1 Then
                            꿋.Text += a.f.뀟뀿
                        Else
                            꿋.Text += a.f.꿢뀔 + Trim(뀭꿇) + a.f.뀟뀞
                        End If
                        꿒꿲.Enabled = True : 꿒꿲.BackColor = Color.LemonChiffon
                    End If
                End If
                뀮.Enabled = True
                뀫.Enabled = True
                끃.Enabled = True
                Label_ExportMC.Visible = False
                뀝.Visible = True
                뀝.PerformLayout()
            ElseIf 끃.SelectedIndex = 38 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀟
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀟
                꿍꿐()
                Dim lnRows_1 As Object = 뀝.Rows.Count
                뀭꿇 = lnRows_1
                If lnRows_1 <> 0 Then
                    뀝.Visible = False
                    If lnRows_1 > 50 Then
                        뀮.Enabled = False : 뀫.Enabled = False : 끃.Enabled = False
                        Label_ExportMC.Enabled = True : Label_ExportMC.Visible = True
                    End If
                    Dim I_1 As Integer
                    Dim NomLab_1, ColDep_1 As String
                    For I_1 = 1 To lnRows_1
                        NomLab_1 = CStr(뀝.Item(17, I_1 - 1).Value)
                        ColDep_1 = CStr(뀝.Item(1, I_1 - 1).Value)
                        If File.Exists(Dossier_Appli + a.f.꿢꿫() + NomLab_1 + a.f.꿐꿱() + ColDep_1 + a.f.꿐꿓) Then 뀝.Rows.Item(I_1 - 1).Visible = False : 뀭꿇 -= 1
                        If I_1 Mod 49 = 1 Then
                            Application.DoEvents()
                            Label_ExportMC.Text = a.f.뀟끃 + ColDep_1
                            Label_ExportMC.Refresh()
                            If 꿠.SelectedIndex <> 2 Then 꿠.SelectedIndex = 2 : Label_ExportMC.Visible = True 'label mise à jour
                        End If
                    Next
                    꿋.Text = a.f.꿢뀔 + 뀮.SelectedItem
                    If 뀫.SelectedItems.Count = 1 Or 뀫.SelectedIndex = 0 Then
                        꿋.Text = 꿋.Text + a.f.꿢뀗() + CStr(뀫.SelectedItem) + a.f.꿢뀗() + Microsoft.VisualBasic.Right(끃.SelectedItem, 끃.SelectedItem.ToString.Length - 5)
                    Else
                        Dim plus_grand_departement_1 As String = a.f.꿐꿸
                        Dim O_1 As String
                        For Each O_1 In 뀫.SelectedItems
                            If O_1 > plus_grand_departement_1 Then _
                            plus_grand_departement_1 = O_1
                        Next
                        꿋.Text = 꿋.Text + a.f.꿢뀗() + CStr(뀫.SelectedItem) + a.f.꿢끁() + plus_grand_departement_1 + a.f.꿢뀗() + Microsoft.VisualBasic.Right(끃.SelectedItem, 끃.SelectedItem.ToString.Length - 5)
                    End If
                    If 뀭꿇 = 0 Then
                        꿋.Text = 꿋.Text + a.f.뀟뀇 : 꿒꿲.Enabled = False
                    Else
                        If 뀭꿇 = 1 Then
                            꿋.Text = 꿋.Text + a.f.뀟뀿
                        Else
                            꿋.Text = 꿋.Text + a.f.꿢뀔 + Trim(뀭꿇) + a.f.뀟뀞
                        End If
                        꿒꿲.Enabled = True : 꿒꿲.BackColor = Color.LemonChiffon
                    End If
                End If
                Label_ExportMC.Visible = False
                뀝.Visible = True
                뀮.Enabled = True
                뀫.Enabled = True
                끃.Enabled = True
                뀝.PerformLayout()
            ElseIf 끃.SelectedIndex = 39 And 뀮.SelectedIndex < Val(뀌.Text) Then
                ' Index 39 runs the same query as 37 and 38 but applies no file filter, so every
                ' returned row stays visible.
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀫
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀫
                꿍꿐()
            ElseIf 끃.SelectedIndex = 39 And 뀮.SelectedIndex >= Val(뀌.Text) Then
                If CStr(뀫.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀟
                If CStr(뀫.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(뀮.SelectedItem) + a.f.뀟뀟
                꿍꿐()
            End If
        End If
    End Sub

End Class
