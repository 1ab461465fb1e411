Partial Public Class Collector
    Inherits Form

    ' Readiness guard of the criteria search (0 = not ready). Nothing in the program sets it, so it
    ' starts ready: the search runs from Bouton_Rechercher, the search-type list and Enter in
    ' ComboBox_Texte_Saisi, never while the form is built.
    Private _WorkingWithVariables As Integer = 1

    ''' <summary>
    ''' Builds a search from the form's lists and the criterion text, then runs it by search type.
    ''' It clears the grid, writes a summary into TextBox_Résultat, assembles the field list in
    ''' Fields, normalises the criterion into _Operand, and stops if the criterion is empty. The
    ''' ElseIf chain then picks one branch by ListBox_Recherches.SelectedIndex (9, 10, 15 and 17 to
    ''' 30). Each of those branches stores a string in zp and calls Lire_Timbres_Recherche. Any
    ''' other index, including -1, reaches End Sub with the grid empty and no search run.
    ''' </summary>
    Private Sub ProjectTabsCategorySort_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bouton_Rechercher.Click
        ' This guard is checked first, so when it is not ready the grid, the filter box and the
        ' cursor are left exactly as they were.
        If _WorkingWithVariables = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        ' The grid is emptied before any check below. A search that stops early on an empty
        ' criterion, an empty type-15 text or a non-date for types 29 and 30 still leaves it
        ' empty.
        DataGrid_Listes.Rows.Clear()
        ' The filter box is put back on its first item and disabled on every run, including the
        ' runs that stop early further down.
        ComboBox_Filtrer_Recherche.SelectedIndex = 0
        ComboBox_Filtrer_Recherche.Enabled = False

        ' The summary is written only when a search type is chosen, that type is not 15 (its
        ' summary is written in its own branch below), and exactly one country or lot item is
        ' selected. And evaluates both of its sides, so the first two tests always run. AndAlso
        ' skips the item count when either of them fails.
        If ListBox_Recherches.SelectedIndex <> -1 And ListBox_Recherches.SelectedIndex <> 15 AndAlso ListBox_Pays_Lots.SelectedItems.Count = 1 Then

            ' With several years selected, SelectedIndex gives the lowest selected index. A
            ' multi-selection that includes the first item therefore still takes this single-year
            ' form.
            If ListBox_Années.SelectedItems.Count = 1 Or ListBox_Années.SelectedIndex = 0 Then
                TextBox_Résultat.Text = uSQL.uSelect + ListBox_Pays_Lots.SelectedItem
                ' Strings.Right keeps all but the first five characters of the search-type text,
                ' so an item of 12 characters yields its last 7. An item shorter than five
                ' characters gives a negative length, and Strings.Right then throws.
                TextBox_Résultat.Text = TextBox_Résultat.Text & uSQL.uFrom & ListBox_Années.SelectedItem & uSQL.uFrom & Strings.Right(ListBox_Recherches.SelectedItem, ListBox_Recherches.SelectedItem.ToString.Length - 5)
            Else
                ' For several years, the alias is the greatest selected string, starting from
                ' uSQL.uAliasInit. If that starting value sorts above every selection, it is kept
                ' as the alias.
                Dim FieldAlias = uSQL.uAliasInit
                ' This loop goes over every selected year, not only the first one that the summary
                ' itself prints.
                For Each s As String In ListBox_Années.SelectedItems
                    ' This is a string comparison, not a numeric one. With "999" and "1000"
                    ' selected, "999" wins because "9" sorts after "1".
                    If s > FieldAlias Then FieldAlias = s
                Next
                TextBox_Résultat.Text = uSQL.uSelect + ListBox_Pays_Lots.SelectedItem
                ' This summary matches the single-year form, with uSQL.uAs and the alias inserted
                ' after the first selected year.
                TextBox_Résultat.Text = TextBox_Résultat.Text & uSQL.uFrom & ListBox_Années.SelectedItem & uSQL.uAs & FieldAlias & uSQL.uFrom & Strings.Right(ListBox_Recherches.SelectedItem, ListBox_Recherches.SelectedItem.ToString.Length - 5)
            End If
        End If
        ' AllFields is typed Object, so each later + on it is resolved at run time. Every branch
        ' wraps the result in CType(..., String) to get a String back.
        Dim AllFields As Object = uSQL.uAllFields
        ' Fields stays at uSQL.uFieldsInit when no year is selected or when the first selected
        ' year is uSQL.cAllFields.
        Dim Fields = uSQL.uFieldsInit

        ' Only the first selected year is tested against uSQL.cAllFields. If it matches, the other
        ' selected years are not added to Fields at all.
        If (ListBox_Années.SelectedIndex <> -1 AndAlso ListBox_Années.SelectedItem.ToString <> uSQL.cAllFields) Then

            For Each s As String In ListBox_Années.SelectedItems
                ' For selections A and B this gives uFieldsInit + A + uThen + B + uThen. The end
                ' marker and the replacement below then complete the list.
                Fields = Fields + s + uSQL.uThen
            Next

            ' uSQL.uEnd is appended once, after the loop, so it follows the last uSQL.uThen.
            Fields = Fields + uSQL.uEnd
            ' The replacement runs over the whole string, including the selected names and
            ' uSQL.uFieldsInit, so every uSQL.xComma in any of them becomes uSQL.uEnd.
            Fields = Fields.Replace(uSQL.xComma, uSQL.uEnd)
        End If

        Dim _Operand = Texte_NumeroLot.Text
        ' Order matters here: uSQL.zAnd becomes uSQL.zPlus first, then uSQL.iQ becomes uSQL.zOr in
        ' that result. Both replacements run for every search type, type 19 included, and before
        ' the lower-casing and character mapping.
        _Operand = _Operand.Replace(uSQL.zAnd, uSQL.zPlus)
        _Operand = _Operand.Replace(uSQL.iQ, uSQL.zOr)

        ' Type 19 is excluded, so its text reaches CDate as typed, apart from the two replacements
        ' above. Types 29 and 30 do go through the mapping before their date test, so IsDate sees
        ' the mapped text.
        If _Operand.Length > 0 And ListBox_Recherches.SelectedIndex <> 19 Then
            ' Lower-casing first means each character reaches the Select below only in its
            ' lower-case form.
            _Operand = _Operand.ToLower
            Dim _OperandReplaced = uSQL.uInit
            ' Mid is 1-based, so op runs from 1 to Length and reads one character per pass. The
            ' result is built from uSQL.uInit in _OperandReplaced, and _Operand is only read until
            ' the loop ends.
            For op = 1 To _Operand.Length
                ' Select Case takes the first matching Case, so if two constants held the same
                ' character the earlier mapping would win. A character that matches no Case is
                ' copied unchanged by Case Else.
                Select Case Mid(_Operand, op, 1)
                    ' Each target collects several source characters: seven map to uSQL.ss, five
                    ' to uSQL.e, five to uSQL.c, seven to uSQL.o, five to uSQL.tt, two to uSQL.i,
                    ' and one each to uSQL.iZ and uSQL.t. A new source needs its own Case with the
                    ' same target.
                    Case uSQL.ssFrom1
                        _OperandReplaced += uSQL.ss
                    Case uSQL.eFrom1
                        _OperandReplaced += uSQL.e
                    Case uSQL.cFrom1
                        _OperandReplaced += uSQL.c
                    Case uSQL.oFrom1
                        _OperandReplaced += uSQL.o
                    Case uSQL.ttFrom1
                        _OperandReplaced += uSQL.tt
                    Case uSQL.iFrom1
                        _OperandReplaced += uSQL.i

                    ' These later Cases add sources for the same targets as the first six. They
                    ' are only reached when the character matched none of the earlier Cases.
                    Case uSQL.ssFrom2
                        _OperandReplaced += uSQL.ss
                    Case uSQL.ssFrom3
                        _OperandReplaced += uSQL.ss
                    Case uSQL.ssFrom4
                        _OperandReplaced += uSQL.ss
                    Case uSQL.ssFrom5
                        _OperandReplaced += uSQL.ss
                    Case uSQL.ssFrom6
                        _OperandReplaced += uSQL.ss
                    Case uSQL.ssFrom7
                        _OperandReplaced += uSQL.ss
                    Case uSQL.eFrom2
                        _OperandReplaced += uSQL.e
                    Case uSQL.eFrom3
                        _OperandReplaced += uSQL.e
                    Case uSQL.eFrom4
                        _OperandReplaced += uSQL.e
                    Case uSQL.eFrom5
                        _OperandReplaced += uSQL.e
                    Case uSQL.cFrom2
                        _OperandReplaced += uSQL.c
                    Case uSQL.cFrom3
                        _OperandReplaced += uSQL.c
                    Case uSQL.cFrom4
                        _OperandReplaced += uSQL.c
                    Case uSQL.cFrom5
                        _OperandReplaced += uSQL.c
                    Case uSQL.oFrom2
                        _OperandReplaced += uSQL.o
                    Case uSQL.oFrom3
                        _OperandReplaced += uSQL.o
                    Case uSQL.oFrom4
                        _OperandReplaced += uSQL.o
                    Case uSQL.oFrom5
                        _OperandReplaced += uSQL.o
                    Case uSQL.oFrom6
                        _OperandReplaced += uSQL.o
                    Case uSQL.oFrom7
                        _OperandReplaced += uSQL.o
                    Case uSQL.ttFrom2
                        _OperandReplaced += uSQL.tt
                    Case uSQL.ttFrom3
                        _OperandReplaced += uSQL.tt
                    Case uSQL.ttFrom4
                        _OperandReplaced += uSQL.tt
                    Case uSQL.ttFrom5
                        _OperandReplaced += uSQL.tt
                    Case uSQL.iFrom2
                        _OperandReplaced += uSQL.i
                    Case uSQL.iZFrom
                        _OperandReplaced += uSQL.iZ
                    Case uSQL.tFrom
                        _OperandReplaced += uSQL.t
                    ' The output for uSQL.Do2 depends on the search type, and every type except 18
                    ' turns it into uSQL.zPlus. For type 18 it becomes uSQL.zPlus only when the
                    ' same character also equals uSQL.Dommi2; otherwise it stays as typed.
                    Case uSQL.Do2

                        If ListBox_Recherches.SelectedIndex <> 18 Then
                            _OperandReplaced += uSQL.zPlus
                        ElseIf Mid(_Operand, op, 1) = uSQL.Dommi2 Then
                            _OperandReplaced += uSQL.zPlus
                        Else
                            _OperandReplaced += Mid(_Operand, op, 1)
                        End If
                    ' uSQL.Dommi2 becomes uSQL.zPlus for every type. Because Case uSQL.Do2 comes
                    ' first, a character equal to both constants is handled by that earlier Case.
                    Case uSQL.Dommi2
                        _OperandReplaced += uSQL.zPlus

                    Case Else
                        _OperandReplaced += Mid(_Operand, op, 1)

                End Select
            Next
            ' From here on, every branch works from this mapped text, except type 19, which
            ' skipped the mapping.
            _Operand = _OperandReplaced

        End If

        ' Type 15 takes its value from ComboBox_Texte_Saisi, not from the criterion box, so an
        ' empty criterion only stops the other types.
        If _Operand = uSQL.uInit And ListBox_Recherches.SelectedIndex <> 15 Then
            ' Focus and selection return to the criterion box so the user can type over it. The
            ' exit happens after the grid was cleared and the filter disabled.
            Texte_NumeroLot.Focus()
            Texte_NumeroLot.SelectAll()
            Exit Sub
        End If

        ' An empty ComboBox_Texte_Saisi with type 15 takes this empty branch. The chain then ends
        ' without storing anything in zp and without a search.
        If ComboBox_Texte_Saisi.Text = uSQL.uInit And ListBox_Recherches.SelectedIndex = 15 Then
        ElseIf ListBox_Recherches.SelectedIndex = 15 Then
            ' ValueTrue keeps the text as typed, because the zAnd and iQ replacements and the
            ' character mapping above only touched _Operand.
            Dim ValueTrue = ComboBox_Texte_Saisi.Text
            ' This sets the summary for type 15, which skipped the summary at the top of the
            ' method. The country or lot selection is then cleared, since the type-15 strings
            ' below do not include it.
            TextBox_Résultat.Text = uSQL.uWhere + ValueTrue + uSQL.uWhereEnd
            ListBox_Pays_Lots.ClearSelected()
            ' The two tests are complementary, so exactly one of the two strings is stored in zp.
            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                ' In the all-fields form, the typed value goes through GetStringSQL between
                ' uSQL.uWhereAll and uSQL.uClose, with no field list.
                zp = CType(AllFields + uSQL.uWhereAll + GetStringSQL(ValueTrue) + uSQL.uClose, String)

            End If
            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then
                ' In the field-list form, Fields sits between uSQL.ffFrom and uSQL.ffWhere, ahead
                ' of the same GetStringSQL value.
                zp = CType(AllFields + uSQL.ffFrom + Fields + uSQL.ffWhere + GetStringSQL(ValueTrue) + uSQL.uClose, String)
            End If
            ' Each branch calls Lire_Timbres_Recherche only after zp has been assigned for the
            ' chosen case.
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 9 Then

            ' Type 9 does not compare the country or lot index with TextBox_Nb_Pays, so it always
            ' uses uSQL.uAndLike for the selected item. In the criterion, uSQL.ii is replaced by
            ' uSQL.iil before uSQL.iQ is replaced by uSQL.uInit. The text branches below keep that
            ' same order.
            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uLike + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iLLike, _
                            String)
            End If

            ' This all-fields form uses uSQL.uLike2 and closes with uSQL.iL, where the field-list
            ' form uses Fields and closes with uSQL.iLLike.
            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uLike2 + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 10 Then
            ' Type 10 mirrors type 9, with uSQL.uNotLike and uSQL.uNotLike2 in place of the like
            ' operators. It also ignores the TextBox_Nb_Pays threshold.
            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uNotLike + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iLLike, _
                            String)
            End If
            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uNotLike2 + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 17 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then

            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then

                ' Type 17 puts uSQL.uEqualEqual after the field list. The criterion is escaped in
                ' the ii-then-iQ order and closed by uSQL.iL.
                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uEqualEqual + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uEqualEqual2 + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 17 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then

            ' The second branch swaps uSQL.uAndLike for uSQL.uAndNotLike and each operator for its
            ' Not form. In the all-fields case it uses uSQL.uNotEqualEqual directly rather than a
            ' separate 2 variant.
            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uNotEqualEqual + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uNotEqualEqual + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)
            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 18 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then

            ' Type 18 uses uSQL.uBigger. Its criterion is the one whose uSQL.Do2 characters were
            ' kept by the mapping unless they equal uSQL.Dommi2.
            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then

                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uBigger + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uBigger2 + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 18 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then

            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uNotBigger + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uNotBigger + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 19 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
            ' Type 19 converts the unmapped criterion with CDate and reformats it with
            ' uSQL.uFormatDate. Unlike types 29 and 30 there is no IsDate test first, so text that
            ' is not a date makes CDate throw here.
            _Operand = Format(CDate(_Operand), uSQL.uFormatDate)

            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then

                ' The type-19 strings replace uSQL.iQ with uSQL.zOr rather than uSQL.uInit, and
                ' close with uSQL.iR.
                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uSmaller + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.zOr) + uSQL.iR, _
                            String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uSmaller2 + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.zOr) + uSQL.iR, _
                            String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 19 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
            ' This is the same conversion as the first type-19 branch, used with uSQL.uAndNotLike
            ' and uSQL.uNotSmaller.
            _Operand = Format(CDate(_Operand), uSQL.uFormatDate)

            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uNotSmaller + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.zOr) + uSQL.iR, _
                            String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uNotSmaller + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.zOr) + uSQL.iR, _
                            String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 20 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then

            ' Type 20 passes the criterion through GetDoubleSQL twice and places the same value on
            ' both sides of uSQL.uContainedAnd. Each result is turned into text by CType(...,
            ' String), and the string closes with uSQL.iLIn.
            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then

                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + _
                            uSQL.uContained + CType(GetDoubleSQL(_Operand), String) + uSQL.uContainedAnd + CType(GetDoubleSQL( _
                            _Operand), String) + uSQL.iLIn, String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uContained2 + CType(GetDoubleSQL( _
                            _Operand), String) + uSQL.uContainedAnd + CType(GetDoubleSQL( _
                            _Operand), String) + uSQL.iLIn, _
                            String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 20 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then

            ' Negated type 20 uses uSQL.uNotContained in both cases, with the value still repeated
            ' on both sides of uSQL.uContainedAnd.
            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uNotContained + CType(GetDoubleSQL( _
                            _Operand), String) + uSQL.uContainedAnd + CType(GetDoubleSQL( _
                            _Operand), String) + uSQL.iLIn, _
                            String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uNotContained + CType(GetDoubleSQL(_Operand), String) + _
                            uSQL.uContainedAnd + CType(GetDoubleSQL(_Operand), String) + uSQL.iLIn, String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 21 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then

            ' Type 21 repeats the type-20 shape with uSQL.uBiggerSmaller and
            ' uSQL.uBiggerSmallerAnd.
            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then

                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + _
                            uSQL.uBiggerSmaller + CType(GetDoubleSQL(_Operand), String) + uSQL.uBiggerSmallerAnd + CType(GetDoubleSQL( _
                            _Operand), String) + uSQL.iLIn, String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uBiggerSmaller2 + CType(GetDoubleSQL( _
                            _Operand), String) + uSQL.uBiggerSmallerAnd + CType(GetDoubleSQL( _
                            _Operand), String) + _
                            uSQL.iLIn, String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 21 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then

            ' Negated type 21 uses uSQL.uNotBiggerSmaller in both cases, with the value repeated
            ' on both sides of uSQL.uBiggerSmallerAnd.
            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uNotBiggerSmaller + CType(GetDoubleSQL( _
                            _Operand), String) + uSQL.uBiggerSmallerAnd + CType(GetDoubleSQL( _
                            _Operand), String) + uSQL.iLIn, _
                            String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uNotBiggerSmaller + CType(GetDoubleSQL(_Operand), String) + _
                            uSQL.uBiggerSmallerAnd + CType(GetDoubleSQL(_Operand), String) + uSQL.iLIn, String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 22 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then

            ' Type 22 uses a single GetDoubleSQL value after uSQL.uEqual and closes with
            ' uSQL.iLEqual.
            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + _
                            uSQL.uEqual + CType(GetDoubleSQL(_Operand), String) + uSQL.iLEqual, String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = _
                    CType( _
                        AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uEqual2 + CType(GetDoubleSQL( _
                            _Operand), String) + uSQL.iLEqual, _
                        String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 22 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then

            ' Negated type 22 uses uSQL.uNotEqual in both cases, again with one GetDoubleSQL
            ' value.
            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uNotEqual + CType(GetDoubleSQL( _
                            _Operand), String) + uSQL.iLEqual, _
                            String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = _
                    CType( _
                        AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uNotEqual + CType(GetDoubleSQL(_Operand), String) + _
                        uSQL.iLEqual, String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 23 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then

            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then

                ' Types 23 to 27 share one shape: the field list or the all-fields operator, then
                ' the criterion escaped in ii-then-iQ order and closed by uSQL.iL. Only the
                ' operator constant changes: BiggerText, SmallerText, EqualText, BiggerEqual,
                ' SmallerEqual, and their Not forms in the second branch.
                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uBiggerText + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uBiggerText2 + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 23 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then

            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uNotBiggerText + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uNotBiggerText + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 24 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then

            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then

                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uSmallerText + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uSmallerText2 + _
                            _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 24 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then

            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uNotSmallerText + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uNotSmallerText + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)

            End If

            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 25 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then

            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then

                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uEqualText + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uEqualText2 + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 25 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then

            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uNotEqualText + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uNotEqualText + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 26 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then

            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then

                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uBiggerEqual + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uBiggerEqual2 + _
                            _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 26 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then

            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uNotBiggerEqual + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uNotBiggerEqual + _
                            _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 27 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then

            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then

                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uSmallerEqual + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uSmallerEqual2 + _
                            _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 27 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then

            If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uNotSmallerEqual + _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, _
                            String)
            End If

            If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                zp = CType( _
                    AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uNotSmallerEqual + _
                            _Operand.Replace(uSQL.ii, uSQL.iil).Replace(uSQL.iQ, uSQL.uInit) + uSQL.iL, String)

            End If
            Lire_Timbres_Recherche()
        ElseIf ListBox_Recherches.SelectedIndex = 28 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then

            ' The empty-criterion exit above has already returned when _Operand equals uSQL.uInit,
            ' so this test passes whenever type 28 gets here. Unlike the other text types, only
            ' uSQL.iQ is replaced here, and uSQL.ii is left as it is.
            If _Operand <> uSQL.uInit Then
                If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then
                    zp = CType( _
                        AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uIn + _Operand.Replace( _
                            uSQL.iQ, uSQL.uInit) + uSQL.iL, String)
                End If


                If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                    zp = CType( _
                        AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uIn2 + _Operand.Replace(uSQL.iQ, _
                        uSQL.uInit) + uSQL.iL, String)

                End If
                Lire_Timbres_Recherche()
                Exit Sub

            End If
        ElseIf ListBox_Recherches.SelectedIndex = 28 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then

            If _Operand <> uSQL.uInit Then
                If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then
                    zp = CType( _
                        AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uNotIn + _Operand.Replace(uSQL.iQ, _
                        uSQL.uInit) + uSQL.iL, String)
                End If


                If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                    ' Both negated type-28 strings use uSQL.uNotIn, with or without the field
                    ' list.
                    zp = CType( _
                        AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uNotIn + _Operand.Replace(uSQL.iQ, _
                        uSQL.uInit) + uSQL.iL, String)

                End If
                Lire_Timbres_Recherche()
                Exit Sub
            End If
        ElseIf ListBox_Recherches.SelectedIndex = 29 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then

            ' Type 29 first checks IsDate on the mapped criterion; if that fails, nothing is
            ' stored and no search runs. A valid date is reformatted with uSQL.uFormatDate and
            ' appended as is, with no ii or iQ replacement, before uSQL.iR.
            If IsDate(_Operand) Then
                _Operand = Format(CDate(_Operand), uSQL.uFormatDate)
                If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then

                    zp = CType( _
                        AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uEqualDate + _
                                _Operand + uSQL.iR, String)
                End If

                If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                    zp = CType( _
                        AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uEqualDate2 + _
                                _Operand + uSQL.iR, String)

                End If
                Lire_Timbres_Recherche()
                Exit Sub

            End If
        ElseIf ListBox_Recherches.SelectedIndex = 29 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then

            ' The negated form uses the same date test and formatting, with uSQL.uNotEqualDate in
            ' both cases.
            If IsDate(_Operand) Then
                _Operand = Format(CDate(_Operand), uSQL.uFormatDate)
                If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then
                    zp = CType( _
                        AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uNotEqualDate + _
                                _Operand + uSQL.iR, String)
                End If

                If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                    zp = CType( _
                        AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uNotEqualDate + _
                                _Operand + uSQL.iR, String)

                End If
                Lire_Timbres_Recherche()
                Exit Sub

            End If


        ElseIf ListBox_Recherches.SelectedIndex = 30 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then

            ' Type 30 follows type 29, using uSQL.uGreaterDate and uSQL.uGreaterDate2.
            If IsDate(_Operand) Then
                _Operand = Format(CDate(_Operand), uSQL.uFormatDate)
                If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then

                    zp = CType( _
                        AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uGreaterDate + _
                                _Operand + uSQL.iR, String)
                End If

                If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                    zp = CType( _
                        AllFields + uSQL.uAndLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uGreaterDate2 + _
                                _Operand + uSQL.iR, String)

                End If
                Lire_Timbres_Recherche()
                Exit Sub
            End If

        ElseIf ListBox_Recherches.SelectedIndex = 30 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
            ' Negated type 30 uses uSQL.uNotGreaterDate in both cases. A criterion that is not a
            ' date again ends the method with the grid empty.
            If IsDate(_Operand) Then
                _Operand = Format(CDate(_Operand), uSQL.uFormatDate)
                If CType(ListBox_Années.SelectedItem, String) <> uSQL.cAllFields Then
                    zp = CType( _
                        AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uAndLike2 + Fields + uSQL.uNotGreaterDate + _
                                _Operand + uSQL.iR, String)
                End If

                If CType(ListBox_Années.SelectedItem, String) = uSQL.cAllFields Then
                    zp = CType( _
                        AllFields + uSQL.uAndNotLike + GetStringSQL(CType(ListBox_Pays_Lots.SelectedItem, String)) + uSQL.uNotGreaterDate + _
                                _Operand + uSQL.iR, String)

                End If
                Lire_Timbres_Recherche()
                Exit Sub
            End If
        End If
    End Sub

End Class
