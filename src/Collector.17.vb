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
    ''' Written with ListBox_Recherches.SelectedIndex at the same moment Ancien_Index_Recherche is
    ''' stored, so it records the last search type that passed every guard. This method only writes
    ''' it and never reads it.
    ''' </summary>
    Private 뀭꿴 As Integer
    ''' <summary>
    ''' Read only in the branch for indexes 9, 10 and 17 to 30, and cleared there. When it is true,
    ''' the filter combo is also reset to its first item, which does not happen on the path where it
    ''' is false.
    ''' </summary>
    Private 꿍끃 As Boolean
    ''' <summary>
    ''' Holds the number of grid rows still visible after the file check for indexes 37 and 38. Its
    ''' final value picks which of the three count texts is added to the result heading. Index 39
    ''' and every other type leave it unchanged.
    ''' </summary>
    Private 뀭꿇 As Integer

    ''' <summary>
    ''' Rebuilds the query and result list after a change of ListBox_Recherches's selection. The
    ''' guards run before anything is stored, so a call that exits early leaves
    ''' Ancien_Index_Recherche alone and the same index is tried again on the next call.
    ''' </summary>
    Private Sub ListeRecherche_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox_Recherches.SelectedIndexChanged
        ' Ody and Odz are loop variables for the selected years. doc holds one year converted to
        ' text while Following is built. t holds the greatest selected year for the heading range.
        Dim Ody As String, Odz As String, doc As String, t As String
        ' The handler does anything only when the index differs from the one stored after the last
        ' full pass. Re-raising the event for the same entry does nothing until the value is reset
        ' to -1.
        If Ancien_Index_Recherche <> ListBox_Recherches.SelectedIndex Then
            ' Storing -1 here means any later pick, even of the index used before, passes the
            ' check above.
            If ListBox_Recherches.SelectedIndex = -1 Then
                Ancien_Index_Recherche = -1
                Exit Sub
            End If
            ' With ListBox_Pays_Lots empty there is nothing to query, so Bouton_Rechercher is turned
            ' off and the index is not stored.
            If ListBox_Pays_Lots.Items.Count = 0 Then
                Bouton_Rechercher.Enabled = False : Exit Sub
            End If
            ' Index 15 is the one type allowed through with no lot selected, because its branch
            ' reads values from the database instead of querying a lot. And evaluates both
            ' operands, which is harmless here because both are plain property reads.
            If ListBox_Pays_Lots.SelectedItems.Count = 0 And ListBox_Recherches.SelectedIndex <> 15 Then Exit Sub
            ' A year selection is required for every type, so even index 15, which never uses the
            ' years, stops here without one.
            If ListBox_Années.SelectedItems.Count = 0 Then Exit Sub
            ' Stored only after all the guards have passed. From here on, the same entry is
            ' ignored by the check at the top until something resets this value to -1.
            Ancien_Index_Recherche = ListBox_Recherches.SelectedIndex
            뀭꿴 = ListBox_Recherches.SelectedIndex
            ' Only the index 15 branch and the 17 to 30 branch set the cursor back to Default in
            ' this method.
            Me.Cursor = Cursors.WaitCursor
            ' The typed-text combo is switched off for every type at this point, and only the
            ' index 15 branch turns it back on.
            ComboBox_Texte_Saisi.Enabled = False
            ' Both lists are enabled before any branch runs. The file-check branches for 37 and 38
            ' may disable them again while they scan the rows.
            ListBox_Pays_Lots.Enabled = True : ListBox_Années.Enabled = True
            ' Both special cases empty DataGrid_Listes and clear ListBox_Recherches, which leaves it
            ' at -1. The next call here then takes the -1 branch and resets Ancien_Index_Recherche,
            ' so the same type can be picked again.
            If ListBox_Pays_Lots.SelectedItem = a.f.꿐꿮() And ListBox_Recherches.SelectedIndex = 10 Then
                ListBox_Recherches.ClearSelected()
                DataGrid_Listes.Rows.Clear()
                ComboBox_Filtrer_Recherche.Enabled = True
                ComboBox_Filtrer_Recherche.SelectedIndex = 0
                ComboBox_Filtrer_Recherche.BackColor = Color.LemonChiffon
                ' Runs after the grid has been emptied and the filter reset, so whatever
                ' Affiche_Lots shows starts from an empty grid.
                Affiche_Lots()
                Exit Sub
            ElseIf ListBox_Recherches.SelectedIndex = 9 And ListBox_Pays_Lots.SelectedItem = a.f.꿐꿝 Then
                ListBox_Recherches.ClearSelected()
                DataGrid_Listes.Rows.Clear()
                ComboBox_Filtrer_Recherche.Enabled = True
                ComboBox_Filtrer_Recherche.SelectedIndex = 0
                ComboBox_Filtrer_Recherche.BackColor = Color.LemonChiffon
                Affiche_Lots()
                Exit Sub
            End If
            ' Keeps the text TextBox_Résultat held before it is overwritten just below.
            Texte_Temp2 = TextBox_Résultat.Text
            ' Written before any heading is built, so the previous search's heading is gone even
            ' when the rebuild below is skipped.
            TextBox_Résultat.Text = a.f.뀫()
            ' The heading is rebuilt only when exactly one item of ListBox_Pays_Lots is selected.
            ' Otherwise TextBox_Résultat keeps the text from a.f.뀫().
            If ListBox_Recherches.SelectedIndex <> -1 AndAlso ListBox_Pays_Lots.SelectedItems.Count = 1 Then
                ' When ListBox_Années's first item is selected, the single-item form is used even if
                ' other items are selected too.
                If ListBox_Années.SelectedItems.Count = 1 Or ListBox_Années.SelectedIndex = 0 Then
                    TextBox_Résultat.Text = a.f.꿢뀔() + ListBox_Pays_Lots.SelectedItem
                    ' Right with Length - 5 drops the first five characters of the search type's
                    ' label, so a label of 20 characters contributes its last 15. A label shorter
                    ' than five characters would give Right a negative length.
                    TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.꿢뀗() + CStr(ListBox_Années.SelectedItem) + a.f.꿢뀗() + Microsoft.VisualBasic.Right(ListBox_Recherches.SelectedItem, ListBox_Recherches.SelectedItem.ToString.Length - 5)
                Else
                    ' In a multi-select list SelectedItem is the first selected entry, so the
                    ' heading runs from that entry to the greatest one found by this loop.
                    t = a.f.꿐꿸()
                    Dim Ody_tempo As String
                    ' Odz is declared As String, so each selected item is converted to text as the
                    ' loop assigns it. Ody_tempo then holds that same text.
                    For Each Odz In ListBox_Années.SelectedItems
                        Ody_tempo = CStr(Odz)
                        ' This compares strings, not numbers. For entries of equal length, such as
                        ' four-digit ones, this gives the same order as comparing their values.
                        If Ody_tempo > t Then t = Ody_tempo
                    Next
                    TextBox_Résultat.Text = a.f.꿢뀔() + ListBox_Pays_Lots.SelectedItem
                    ' The range is made of the first selected year, then a.f.꿢끁(), then the
                    ' greatest year. With 1990, 1995 and 2001 selected, it shows 1990 and 2001
                    ' around a.f.꿢끁(), followed by the type label.
                    TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.꿢뀗() + CStr(ListBox_Années.SelectedItem) + a.f.꿢끁() + t + a.f.꿢뀗() + Microsoft.VisualBasic.Right(ListBox_Recherches.SelectedItem, ListBox_Recherches.SelectedItem.ToString.Length - 5)
                End If
            End If

            ' Brought to the front for every type. The index 15 branch sends it back again before
            ' enabling ComboBox_Texte_Saisi.
            Texte_NumeroLot.BringToFront()

            ' Covers indexes 17 to 30 inclusive, and 9 and 10, whose criterion (the description like
            ' or unlike the text typed) Collector.20 reads. The query chain below has no case for 17
            ' to 30, so for them this method builds no zp and never calls Lire_Timbres_Recherche.
            If ListBox_Recherches.SelectedIndex > 16 And ListBox_Recherches.SelectedIndex < 31 Or ListBox_Recherches.SelectedIndex = 9 Or ListBox_Recherches.SelectedIndex = 10 Then
                ' The cursor returns to Default here, because this branch exits before any query
                ' could run.
                Me.Cursor = Cursors.Default
                ' Invoked directly with Nothing as both sender and e, not through a raised event.
                ' The index 15 branch calls it the same way, but only after filling its combo.
                ProjectTabsCategorySort_SelectedIndexChanged(Nothing, Nothing)
                ' 꿍끃 is cleared at the end of this block, so the focus-and-select step happens
                ' once for each time the flag is set.
                If 꿍끃 Then
                    Texte_NumeroLot.BackColor = Color.LemonChiffon
                    Texte_NumeroLot.Enabled = True
                    ' Focus comes before SelectAll, so the whole text of the now-focused box is
                    ' selected and ready to be typed over.
                    Texte_NumeroLot.Focus()
                    Texte_NumeroLot.SelectAll()
                    Bouton_ImpRecherche.Enabled = True
                    ComboBox_Filtrer_Recherche.SelectedIndex = 0 : 꿍끃 = False
                Else
                    If DataGrid_Listes.Rows.Count >= 0 Then
                        Texte_NumeroLot.BackColor = Color.LemonChiffon
                        Texte_NumeroLot.Enabled = True
                        Bouton_ImpRecherche.Enabled = True
                    End If
                    ' Without the flag, focus goes to the year list instead of the number box, and
                    ' the filter combo keeps its current item.
                    ListBox_Années.Focus()
                End If
                ' Only this branch and the index 15 branch enable Bouton_Rechercher. The other
                ' types turn it off below, because their query runs at once in this handler.
                Bouton_Rechercher.Enabled = True
                ' Nothing below acts on these indexes (the year list and the query chain are the
                ' simple types'), so the criteria search ends here.
                Exit Sub
            Else
                ' For every type outside the criteria set, the number box is greyed and disabled,
                ' while printing is allowed.
                Texte_NumeroLot.BackColor = Color.WhiteSmoke : Texte_NumeroLot.Enabled = False
                Bouton_ImpRecherche.Enabled = True
                ComboBox_Filtrer_Recherche.Enabled = True
                ComboBox_Filtrer_Recherche.SelectedIndex = 0
                ComboBox_Filtrer_Recherche.BackColor = Color.LemonChiffon
                ' And binds tighter than Or, so this means index 0 to 8, or 11 to 15. For 16 and
                ' 31 and above, ComboBox_Filtrer_Recherche keeps the enabled state set just above
                ' (15 is disabled here and enabled again in its own branch below).
                If ListBox_Recherches.SelectedIndex < 9 Or ListBox_Recherches.SelectedIndex > 10 And ListBox_Recherches.SelectedIndex < 16 Then
                    ' For these types, SelectedIndex is set to -1 before the text is assigned, so
                    ' the combo ends with no item selected and shows a.f.뀀뀐.
                    ComboBox_Filtrer_Recherche.BackColor = Color.WhiteSmoke : ComboBox_Filtrer_Recherche.Enabled = False
                    ComboBox_Filtrer_Recherche.SelectedIndex = -1
                    ComboBox_Filtrer_Recherche.Text = a.f.뀀뀐
                End If
                ' Turned off here for every type that reaches this point. The index 15 branch just
                ' below turns it back on.
                Bouton_Rechercher.Enabled = False
            End If


            ' Index 15 fills ComboBox_Texte_Saisi from the database and returns before the query
            ' chain, so zp is not set for it.
            If ListBox_Recherches.SelectedIndex = 15 Then
                Texte_NumeroLot.SendToBack()
                Me.Cursor = Cursors.Default
                ' Index 15 is the only type that enables the typed-text combo. The filter combo is
                ' also re-enabled, after the test above disabled it for 15.
                ComboBox_Texte_Saisi.Enabled = True : ComboBox_Texte_Saisi.BackColor = Color.LemonChiffon
                ComboBox_Filtrer_Recherche.Enabled = True : ComboBox_Filtrer_Recherche.BackColor = Color.LemonChiffon
                ' BddTimbres must already be open. ExecuteReader throws InvalidOperationException
                ' on a closed connection.
                Dim CD2 As OleDbCommand = BddTimbres.CreateCommand
                ' The command text comes from a.f.꿐꿦(), and only column 0 of each returned row is
                ' read.
                CD2.CommandText = a.f.꿐꿦()
                Dim DR2 As OleDbDataReader = CD2.ExecuteReader
                ' Read returns False after the last row, which ends the loop. An empty result adds
                ' nothing and leaves the existing items in place.
                Do While DR2.Read = True
                    ' DBNull values are skipped. Values already in ComboBox_Texte_Saisi are not
                    ' added again, and existing items are never removed, so picking 15 again only
                    ' adds new values.
                    If Not IsDBNull(DR2.GetValue(0)) And ComboBox_Texte_Saisi.Items.IndexOf(DR2.GetValue(0)) = -1 Then
                        ComboBox_Texte_Saisi.Items.Add(DR2.GetValue(0))
                    End If
                Loop
                ' The reader is closed before the handler call below, so the command's connection
                ' has no open reader while that handler runs.
                DR2.Close()
                Texte_NumeroLot.Enabled = False
                Bouton_Rechercher.Enabled = True
                ' Unlike the criteria branch, this branch calls the handler only after the combo
                ' has been filled, so the new values are already in the list when it runs.
                ProjectTabsCategorySort_SelectedIndexChanged(Nothing, Nothing)
                Exit Sub
            End If
            ' Following collects the selected items of ListBox_Années. It is used only in branches
            ' where ListBox_Années's first selected item is not a.f.꿐뀺.
            Dim Begin As String, Following As String
            ' Begin is never reassigned after this line, so every query built below starts with
            ' a.f.꿐꿰(). Following starts from a.f.꿐뀢() and grows only when real years are
            ' selected.
            Begin = a.f.꿐꿰() : Following = a.f.꿐뀢()
            ' The guard near the top already exits when no year is selected, so this test passes
            ' whenever execution reaches it.
            If ListBox_Années.SelectedIndex <> -1 Then
                ' Only the first selected item is tested. If it is a.f.꿐뀺, Following keeps its
                ' starting value even when other items are selected.
                If ListBox_Années.SelectedItem.ToString <> a.f.꿐뀺 Then
                    For Each Ody In ListBox_Années.SelectedItems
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
            ' Indexes of ListBox_Pays_Lots below the numeric value of TextBox_Nb_Pays.Text use a.f.꿐꿷,
            ' and the rest use a.f.꿐꿼.
            ' Val reads leading digits, so "12abc" gives 12, and text with no leading digits gives
            ' 0, which sends every index to the at-or-above branch. The joining piece before
            ' Following is not the same in every case: a.f.꿐뀐 is used for index 0 at or above the
            ' split, for 1 and 2 on both sides and for 3 below it, while a.f.꿐꿾 is used for 0 below
            ' the split, 3 at or above it and every index from 4. Check each case before merging
            ' branches into one template.
            If ListBox_Recherches.SelectedIndex = 0 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                ' Each pair of Ifs is complementary, so exactly one of them sets zp before
                ' Lire_Timbres_Recherche runs.
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.꿐뀬
                ' Across indexes 0 to 8, 11 to 14, 16 and 31 to 36, the pattern holds. Below the
                ' split, the form without years ends with a different piece from the form with
                ' years. At or above the split, both forms end with the same piece. For index 0,
                ' the endings below the split are a.f.꿐뀬 and a.f.꿐꿨.
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿨
                ' Lire_Timbres_Recherche takes no arguments. Every branch of this chain assigns zp
                ' immediately before calling it.
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 0 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐뀐 + Following + a.f.꿐뀡
                ' The form without years drops only the joining piece and Following, and keeps the
                ' ending a.f.꿐뀡 of the form with years.
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐뀡

                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 1 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                ' The selected lot enters a query only through GetStringSQL. No branch
                ' concatenates ListBox_Pays_Lots.SelectedItem into zp directly.
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐뀐 + Following + a.f.꿐꿧
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐뀏

                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 1 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐뀐 + Following + a.f.꿐뀶
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐뀶
                ' Both forms of index 1 at or above the split end with a.f.꿐뀶, while below the
                ' split they end with a.f.꿐꿧 and a.f.꿐뀏.
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 2 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐뀐 + Following + a.f.꿐꿳
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿽

                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 2 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐뀐 + Following + a.f.꿐꿘
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿘
                ' Index 2 follows the same scheme, with a.f.꿐꿳 and a.f.꿐꿽 below the split and
                ' a.f.꿐꿘 for both forms at or above it.
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 3 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐뀐 + Following + a.f.꿐꿕
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐뀋

                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 3 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.꿐뀉
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐뀉
                ' Index 3 is where the joining piece changes between the two sides: a.f.꿐뀐 below
                ' the split, a.f.꿐꿾 at or above it.
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 4 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.꿐뀲
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐뀦
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 4 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.꿐꿙
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿙
                ' From index 4 on, every branch joins Following with a.f.꿐꿾 on both sides of the
                ' split. The year-less form at or above the split is the form with years minus
                ' a.f.꿐꿾 and Following, here ending in a.f.꿐꿙.
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 5 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿬
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀀
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 5 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀩
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀩
                ' Index 5 switches to endings from the a.f.뀟 group: a.f.뀟꿬 and a.f.뀟뀀 below the
                ' split, and a.f.뀟뀩 for both forms at or above it.
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 6 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿇
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟꿒
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 6 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿍
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟꿍
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 7 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀭
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟꿏
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 7 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿌
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟꿌
                ' Index 7 follows the index 4 scheme, with a.f.뀟뀭 and a.f.뀟꿏 below the split and
                ' a.f.뀟꿌 shared at or above it.
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 8 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀓
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀁

                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 8 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿯
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟꿯
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 10 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿢
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟꿢
                ' Below the split, index 10 ends both forms with a.f.뀟꿢, unlike the simple types,
                ' whose two forms end differently there.
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 10 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) And InStr(ListBox_Pays_Lots.SelectedItem, a.f.꿐뀇) <> 0 Then
                ' For indexes 9 and 10 at or above the split, InStr divides the case further.
                ' InStr returns 0 when a.f.꿐뀇 is absent. When it is present, neither a.f.꿐꿷 nor
                ' the escaped item goes into the query.
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.뀟꿐 + Following + a.f.뀟뀟
                ' Without years, this case reduces to Begin followed by a.f.뀟꿅 alone, with no lot
                ' text in the query.
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.뀟꿅
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 10 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) And InStr(ListBox_Pays_Lots.SelectedItem, a.f.꿐뀇) = 0 Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟꿎 + Following + a.f.뀟뀟
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀸
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 9 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿶
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟꿶
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 9 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) And InStr(ListBox_Pays_Lots.SelectedItem, a.f.꿐뀇) <> 0 Then
                ' This mirrors the index 10 case that has a.f.꿐뀇 in the lot: a.f.뀟뀃 stands in for
                ' a.f.뀟꿐, and a.f.뀟꿹 for a.f.뀟꿅.
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.뀟뀃 + Following + a.f.뀟뀟
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.뀟꿹
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 9 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) And InStr(ListBox_Pays_Lots.SelectedItem, a.f.꿐뀇) = 0 Then
                ' When a.f.꿐뀇 is absent, this case uses a.f.꿐꿷 even though it is at or above the
                ' split.
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀌 + Following + a.f.뀟뀟
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟꿵

                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 11 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿛
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟꿤

                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 11 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀔
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀔
                ' Like every branch up to index 36, this one ends right after its query call. Only
                ' 37 and 38 do further work on the grid.
                Lire_Timbres_Recherche()

            ElseIf ListBox_Recherches.SelectedIndex = 12 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀄
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟꿪
                Lire_Timbres_Recherche()

            ElseIf ListBox_Recherches.SelectedIndex = 12 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀜
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀜
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 13 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿻
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀹
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 13 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀨
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀨
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 14 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿝
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟꿮
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 14 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿜
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟꿜
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 16 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿭
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀰
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 16 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀻
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀻
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 31 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀘
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀤
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 31 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀍
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀍
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 32 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀂
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀧
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 32 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀴
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀴
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 33 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀱
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀊
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 33 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀣
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀣
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 34 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿺
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟꿿
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 34 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀳
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀳
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 35 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿗
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟꿣
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 35 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀚
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀚
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 36 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟꿑
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀪
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 36 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀮
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀮
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 37 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                ' For 37 to 39, the forms with and without years end with the same piece: a.f.뀟뀫
                ' below the split and a.f.뀟뀟 at or above it.
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀫
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀫
                Lire_Timbres_Recherche()
                ' Indexes 37, 38 and 39 build the same query. They differ only in the filter after
                ' it: 37 hides rows whose file is missing, 38 hides rows whose file exists, and 39
                ' keeps every row.
                Dim lnRows_1 As Object = DataGrid_Listes.Rows.Count
                뀭꿇 = lnRows_1
                ' 뀭꿇 starts at the full row count and loses one for each hidden row. For example,
                ' 120 rows with 7 hidden leave 113.
                If lnRows_1 <> 0 Then
                    ' The grid stays hidden while rows are marked one by one. It is shown again
                    ' after the loop, so it appears once with its final set of visible rows.
                    DataGrid_Listes.Visible = False
                    ' Above 50 rows, ListBox_Pays_Lots, ListBox_Années and ListBox_Recherches are
                    ' disabled while the loop calls DoEvents. This stops clicks processed during
                    ' DoEvents from running this method again partway through the loop.
                    If lnRows_1 > 50 Then
                        ' The progress label is enabled and shown only for scans of more than 50
                        ' rows.
                        Label_ExportMC.Enabled = True : Label_ExportMC.Visible = True
                        ListBox_Pays_Lots.Enabled = False : ListBox_Années.Enabled = False : ListBox_Recherches.Enabled = False
                    End If
                    Dim I_1 As Integer
                    Dim NomLab_1, ColDep_1 As String
                    ' I_1 counts from 1, while grid rows are indexed from 0, so each access uses
                    ' I_1 - 1.
                    For I_1 = 1 To lnRows_1
                        ' Both cells are read from the grid that Lire_Timbres_Recherche has just
                        ' filled, so the column order it produces decides which values form the
                        ' file path.
                        NomLab_1 = DataGrid_Listes.Item(17, I_1 - 1).Value
                        ColDep_1 = DataGrid_Listes.Item(1, I_1 - 1).Value
                        ' The file path is built from column 17 and column 1 of the row. On a
                        ' single-line If, every statement after Then is conditional, so the row is
                        ' hidden and 뀭꿇 is decremented together.
                        If Not File.Exists(Dossier_Appli + a.f.꿢꿫() + NomLab_1 + a.f.꿐꿱() + ColDep_1 + a.f.꿐꿓) Then DataGrid_Listes.Rows.Item(I_1 - 1).Visible = False : 뀭꿇 -= 1
                        ' True at rows 1, 50, 99 and so on, so the label and message pump are
                        ' updated once every 49 rows.
                        If I_1 Mod 49 = 1 Then
                            ' A scan of 30 rows reaches this block only at row 1, while one of 120
                            ' rows reaches it at rows 1, 50 and 99. Clicks queued during the scan
                            ' are processed only at these points.
                            Application.DoEvents()
                            ' Shows the column 1 value of the row that was just checked.
                            Label_ExportMC.Text = a.f.뀟끃 + ColDep_1
                            Label_ExportMC.Refresh()
                            ' Label_ExportMC is made visible here only when Onglets had to be switched,
                            ' because both statements depend on the If.
                            If Onglets.SelectedIndex <> 2 Then Onglets.SelectedIndex = 2 : Label_ExportMC.Visible = True 'label mise à jour
                        End If
                    Next
                    ' Written after the scan so the visible count can be appended. Unlike the
                    ' earlier heading, this one is written whatever the number of selected lots.
                    TextBox_Résultat.Text = a.f.꿢뀔 + ListBox_Pays_Lots.SelectedItem
                    If ListBox_Années.SelectedItems.Count = 1 Or ListBox_Années.SelectedIndex = 0 Then
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.꿢뀗() + CStr(ListBox_Années.SelectedItem) + a.f.꿢뀗() + Microsoft.VisualBasic.Right(ListBox_Recherches.SelectedItem, ListBox_Recherches.SelectedItem.ToString.Length - 5)
                    Else
                        ' The same greatest-year search as in the earlier heading: it starts from
                        ' a.f.꿐꿸 and compares the years as text.
                        Dim plus_grand_departement_1 As String = a.f.꿐꿸
                        Dim O_1 As String
                        For Each O_1 In ListBox_Années.SelectedItems
                            If O_1 > plus_grand_departement_1 Then _
                            plus_grand_departement_1 = O_1
                        Next
                        ' += appends the year range and the type label to the lot text that was
                        ' already written.
                        TextBox_Résultat.Text += a.f.꿢뀗() + CStr(ListBox_Années.SelectedItem) + a.f.꿢끁() + plus_grand_departement_1 + a.f.꿢뀗() + Microsoft.VisualBasic.Right(ListBox_Recherches.SelectedItem, ListBox_Recherches.SelectedItem.ToString.Length - 5)
                    End If
                    ' A count of 0 disables ComboBox_Filtrer_Recherche. A count of 1 gets its own
                    ' text, and any other count is written out using Trim, so 113 becomes "113".
                    If 뀭꿇 = 0 Then
                        ' When every row is hidden, the filter combo is disabled and its colour is
                        ' left unchanged. Otherwise it is enabled and coloured LemonChiffon.
                        TextBox_Résultat.Text += a.f.뀟꿋 : ComboBox_Filtrer_Recherche.Enabled = False
                    Else
                        If 뀭꿇 = 1 Then
                            TextBox_Résultat.Text += a.f.뀟뀷
                        Else
                            TextBox_Résultat.Text += a.f.꿢뀔 + Trim(뀭꿇) + a.f.뀟뀝
                        End If
                        ComboBox_Filtrer_Recherche.Enabled = True : ComboBox_Filtrer_Recherche.BackColor = Color.LemonChiffon
                    End If
                End If
                ListBox_Pays_Lots.Enabled = True
                ListBox_Années.Enabled = True
                ListBox_Recherches.Enabled = True
                ' Runs even when no rows came back. In that case the controls were never disabled,
                ' and setting them again is harmless.
                Label_ExportMC.Visible = False
                ' PerformLayout runs once the grid is visible again, after every row has its final
                ' visibility.
                DataGrid_Listes.Visible = True
                DataGrid_Listes.PerformLayout()
            ElseIf ListBox_Recherches.SelectedIndex = 37 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀟
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀟
                Lire_Timbres_Recherche()
                ' lnRows_1 and the loop variables are declared again because each ElseIf block has
                ' its own scope.
                Dim lnRows_1 As Object = DataGrid_Listes.Rows.Count
                뀭꿇 = lnRows_1
                If lnRows_1 <> 0 Then
                    DataGrid_Listes.Visible = False
                    If lnRows_1 > 50 Then
                        ListBox_Pays_Lots.Enabled = False : ListBox_Années.Enabled = False : ListBox_Recherches.Enabled = False
                        Label_ExportMC.Enabled = True : Label_ExportMC.Visible = True
                    End If
                    Dim I_1 As Integer
                    Dim NomLab_1, ColDep_1 As String
                    For I_1 = 1 To lnRows_1
                        NomLab_1 = CStr(DataGrid_Listes.Item(17, I_1 - 1).Value)
                        ColDep_1 = CStr(DataGrid_Listes.Item(1, I_1 - 1).Value)
                        ' An existing file keeps the row, exactly as in index 37 below the split.
                        ' Only the query differs.
                        If Not File.Exists(Dossier_Appli + a.f.꿢꿫() + NomLab_1 + a.f.꿐꿱() + ColDep_1 + a.f.꿐꿓) Then DataGrid_Listes.Rows.Item(I_1 - 1).Visible = False : 뀭꿇 -= 1
                        If I_1 Mod 49 = 1 Then
                            Application.DoEvents()
                            Label_ExportMC.Text = a.f.뀟끃 + ColDep_1
                            Label_ExportMC.Refresh()
                            If Onglets.SelectedIndex <> 2 Then Onglets.SelectedIndex = 2 : Label_ExportMC.Visible = True 'label mise à jour
                        End If
                    Next
                    ' Writes the same heading as the branch above, using + instead of +=, which
                    ' gives the same text.
                    TextBox_Résultat.Text = a.f.꿢뀔 + ListBox_Pays_Lots.SelectedItem
                    If ListBox_Années.SelectedItems.Count = 1 Or ListBox_Années.SelectedIndex = 0 Then
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.꿢뀗() + CStr(ListBox_Années.SelectedItem) + a.f.꿢뀗() + Microsoft.VisualBasic.Right(ListBox_Recherches.SelectedItem, ListBox_Recherches.SelectedItem.ToString.Length - 5)
                    Else
                        Dim plus_grand_departement_1 As String = a.f.꿐꿸
                        Dim O_1 As String
                        For Each O_1 In ListBox_Années.SelectedItems
                            If O_1 > plus_grand_departement_1 Then _
                            plus_grand_departement_1 = O_1
                        Next
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.꿢뀗() + CStr(ListBox_Années.SelectedItem) + a.f.꿢끁() + plus_grand_departement_1 + a.f.꿢뀗() + Microsoft.VisualBasic.Right(ListBox_Recherches.SelectedItem, ListBox_Recherches.SelectedItem.ToString.Length - 5)
                    End If
                    If 뀭꿇 = 0 Then
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.뀟꿋 : ComboBox_Filtrer_Recherche.Enabled = False
                    Else
                        If 뀭꿇 = 1 Then
                            TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.뀟뀷
                        Else
                            TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.꿢뀔 + Trim(뀭꿇) + a.f.뀟뀝
                        End If
                        ComboBox_Filtrer_Recherche.Enabled = True : ComboBox_Filtrer_Recherche.BackColor = Color.LemonChiffon
                    End If
                End If
                ListBox_Pays_Lots.Enabled = True
                ListBox_Années.Enabled = True
                ListBox_Recherches.Enabled = True
                Label_ExportMC.Visible = False
                DataGrid_Listes.Visible = True
                DataGrid_Listes.PerformLayout()
            ElseIf ListBox_Recherches.SelectedIndex = 38 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀫
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀫
                ' The grid is filled with the same rows index 37 would show. Only the visibility
                ' test in the loop below differs.
                Lire_Timbres_Recherche()
                Dim lnRows_1 As Object = DataGrid_Listes.Rows.Count
                뀭꿇 = lnRows_1
                If lnRows_1 <> 0 Then
                    DataGrid_Listes.Visible = False
                    If lnRows_1 > 50 Then
                        ListBox_Pays_Lots.Enabled = False : ListBox_Années.Enabled = False : ListBox_Recherches.Enabled = False
                        Label_ExportMC.Enabled = True : Label_ExportMC.Visible = True
                    End If
                    Dim I_1 As Integer
                    Dim NomLab_1, ColDep_1 As String
                    For I_1 = 1 To lnRows_1
                        NomLab_1 = CStr(DataGrid_Listes.Item(17, I_1 - 1).Value)
                        ColDep_1 = CStr(DataGrid_Listes.Item(1, I_1 - 1).Value)
                        ' This is the reverse test of index 37. Rows whose file exists are hidden,
                        ' so 뀭꿇 ends as the number of rows with no file.
                        If File.Exists(Dossier_Appli + a.f.꿢꿫() + NomLab_1 + a.f.꿐꿱() + ColDep_1 + a.f.꿐꿓) Then DataGrid_Listes.Rows.Item(I_1 - 1).Visible = False : 뀭꿇 -= 1
                        If I_1 Mod 49 = 1 Then
                            Application.DoEvents()
                            Label_ExportMC.Text = a.f.뀟끃 + ColDep_1
                            Label_ExportMC.Refresh()
                            If Onglets.SelectedIndex <> 2 Then Onglets.SelectedIndex = 2 : Label_ExportMC.Visible = True 'label mise à jour
                        End If
                    Next
                    TextBox_Résultat.Text = a.f.꿢뀔 + ListBox_Pays_Lots.SelectedItem
                    If ListBox_Années.SelectedItems.Count = 1 Or ListBox_Années.SelectedIndex = 0 Then
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.꿢뀗() + CStr(ListBox_Années.SelectedItem) + a.f.꿢뀗() + Microsoft.VisualBasic.Right(ListBox_Recherches.SelectedItem, ListBox_Recherches.SelectedItem.ToString.Length - 5)
                    Else
                        Dim plus_grand_departement_1 As String = a.f.꿐꿸
                        Dim O_1 As String
                        For Each O_1 In ListBox_Années.SelectedItems
                            If O_1 > plus_grand_departement_1 Then _
                            plus_grand_departement_1 = O_1
                        Next
                        TextBox_Résultat.Text += a.f.꿢뀗() + CStr(ListBox_Années.SelectedItem) + a.f.꿢끁() + plus_grand_departement_1 + a.f.꿢뀗() + Microsoft.VisualBasic.Right(ListBox_Recherches.SelectedItem, ListBox_Recherches.SelectedItem.ToString.Length - 5)
                    End If
                    ' Index 38 uses its own texts for the count, separate from those for index 37.
                    If 뀭꿇 = 0 Then
                        ' a.f.뀟뀇, a.f.뀟뀿 and a.f.뀟뀞 take the places of a.f.뀟꿋, a.f.뀟뀷 and a.f.뀟뀝
                        ' used by index 37.
                        TextBox_Résultat.Text += a.f.뀟뀇 : ComboBox_Filtrer_Recherche.Enabled = False
                    Else
                        If 뀭꿇 = 1 Then
                            TextBox_Résultat.Text += a.f.뀟뀿
                        Else
                            TextBox_Résultat.Text += a.f.꿢뀔 + Trim(뀭꿇) + a.f.뀟뀞
                        End If
                        ComboBox_Filtrer_Recherche.Enabled = True : ComboBox_Filtrer_Recherche.BackColor = Color.LemonChiffon
                    End If
                End If
                ListBox_Pays_Lots.Enabled = True
                ListBox_Années.Enabled = True
                ListBox_Recherches.Enabled = True
                Label_ExportMC.Visible = False
                DataGrid_Listes.Visible = True
                DataGrid_Listes.PerformLayout()
            ElseIf ListBox_Recherches.SelectedIndex = 38 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀟
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀟
                Lire_Timbres_Recherche()
                Dim lnRows_1 As Object = DataGrid_Listes.Rows.Count
                뀭꿇 = lnRows_1
                ' With 0 rows, the scan and the heading rewrite are both skipped, so the result
                ' box keeps the text it had when Lire_Timbres_Recherche returned.
                If lnRows_1 <> 0 Then
                    DataGrid_Listes.Visible = False
                    If lnRows_1 > 50 Then
                        ListBox_Pays_Lots.Enabled = False : ListBox_Années.Enabled = False : ListBox_Recherches.Enabled = False
                        Label_ExportMC.Enabled = True : Label_ExportMC.Visible = True
                    End If
                    Dim I_1 As Integer
                    Dim NomLab_1, ColDep_1 As String
                    For I_1 = 1 To lnRows_1
                        NomLab_1 = CStr(DataGrid_Listes.Item(17, I_1 - 1).Value)
                        ColDep_1 = CStr(DataGrid_Listes.Item(1, I_1 - 1).Value)
                        ' As for index 38 below the split, an existing file hides its row and
                        ' lowers 뀭꿇 by one.
                        If File.Exists(Dossier_Appli + a.f.꿢꿫() + NomLab_1 + a.f.꿐꿱() + ColDep_1 + a.f.꿐꿓) Then DataGrid_Listes.Rows.Item(I_1 - 1).Visible = False : 뀭꿇 -= 1
                        If I_1 Mod 49 = 1 Then
                            Application.DoEvents()
                            Label_ExportMC.Text = a.f.뀟끃 + ColDep_1
                            Label_ExportMC.Refresh()
                            If Onglets.SelectedIndex <> 2 Then Onglets.SelectedIndex = 2 : Label_ExportMC.Visible = True 'label mise à jour
                        End If
                    Next
                    TextBox_Résultat.Text = a.f.꿢뀔 + ListBox_Pays_Lots.SelectedItem
                    If ListBox_Années.SelectedItems.Count = 1 Or ListBox_Années.SelectedIndex = 0 Then
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.꿢뀗() + CStr(ListBox_Années.SelectedItem) + a.f.꿢뀗() + Microsoft.VisualBasic.Right(ListBox_Recherches.SelectedItem, ListBox_Recherches.SelectedItem.ToString.Length - 5)
                    Else
                        Dim plus_grand_departement_1 As String = a.f.꿐꿸
                        Dim O_1 As String
                        For Each O_1 In ListBox_Années.SelectedItems
                            If O_1 > plus_grand_departement_1 Then _
                            plus_grand_departement_1 = O_1
                        Next
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.꿢뀗() + CStr(ListBox_Années.SelectedItem) + a.f.꿢끁() + plus_grand_departement_1 + a.f.꿢뀗() + Microsoft.VisualBasic.Right(ListBox_Recherches.SelectedItem, ListBox_Recherches.SelectedItem.ToString.Length - 5)
                    End If
                    If 뀭꿇 = 0 Then
                        TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.뀟뀇 : ComboBox_Filtrer_Recherche.Enabled = False
                    Else
                        If 뀭꿇 = 1 Then
                            TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.뀟뀿
                        Else
                            TextBox_Résultat.Text = TextBox_Résultat.Text + a.f.꿢뀔 + Trim(뀭꿇) + a.f.뀟뀞
                        End If
                        ComboBox_Filtrer_Recherche.Enabled = True : ComboBox_Filtrer_Recherche.BackColor = Color.LemonChiffon
                    End If
                End If
                ' The closing steps run in a different order here than in the other three scan
                ' branches. All four end with the lists enabled, the label hidden and the grid
                ' visible.
                Label_ExportMC.Visible = False
                DataGrid_Listes.Visible = True
                ListBox_Pays_Lots.Enabled = True
                ListBox_Années.Enabled = True
                ListBox_Recherches.Enabled = True
                DataGrid_Listes.PerformLayout()
            ElseIf ListBox_Recherches.SelectedIndex = 39 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                ' Index 39 runs the same query as 37 and 38 but applies no file filter, so every
                ' returned row stays visible.
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀫
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿷 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀫
                ' No row is hidden and this branch leaves 뀭꿇 unchanged, so it still holds the
                ' count from the last index 37 or 38 scan.
                Lire_Timbres_Recherche()
            ElseIf ListBox_Recherches.SelectedIndex = 39 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                If CStr(ListBox_Années.SelectedItem) <> a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.꿐꿾 + Following + a.f.뀟뀟
                If CStr(ListBox_Années.SelectedItem) = a.f.꿐뀺 Then _
                zp = Begin + a.f.꿐꿼 + GetStringSQL(ListBox_Pays_Lots.SelectedItem) + a.f.뀟뀟
                Lire_Timbres_Recherche()
            End If
        End If
    End Sub

End Class
