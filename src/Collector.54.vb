' Menu handlers on the collector form that change stock counts and price strings of stamps, and
' provision prices of selected items or grid rows, in the OleDb database behind BddTimbres, then
' rebuild the lists. Each handler maps the selected list rows to record ids through the id array
' that matches the mode in 뀭꿿, or reads ids from DataGrid_Listes. It then reads every record and
' writes all updates inside one transaction held in ConnectBddTimbres. BddTimbres must be open on
' entry, because every Using block disposes it and every method opens a fresh connection
' afterwards. A failure shows a message box and discards the whole batch, and the display refresh
' still runs afterwards.
Imports System.Data.OleDb
Imports System.Text.RegularExpressions

Partial Public Class Collector
    Inherits Form


    ''' <summary>
    ''' Set to Texts.Literals.DefaultTimbresPath only when a stamp change leaves the collection list
    ''' empty.
    ''' </summary>
    Dim BddTimbresPath As String
    ''' <summary>
    ''' Raised by BtnTarif_Click and BtnProduct_Click, and nothing in these handlers lowers it
    ''' again.
    ''' </summary>
    Dim SetTimbresCount As Boolean
    ''' <summary>
    ''' Raised by every handler here that changes counts or prices, before any database work starts.
    ''' </summary>
    Dim SetTotalCount As Boolean
    ''' <summary>
    ''' Held True only while a list's selection is replayed or inverted by code, and lowered as soon
    ''' as that loop ends.
    ''' </summary>
    Dim SetSelectionCount As Boolean
    ''' <summary>
    ''' Raised by both stamp count handlers and by BtnTarif_Click, and never lowered here.
    ''' </summary>
    Dim SetTimbresSelectionCount As Boolean

    ' The id arrays of the three lists (뀭꿤, 뀭뀔, 뀭뀄) and the list mode 뀭꿿 are Collector.14's.
    Dim ListSelectedStamp As Boolean

    ''' <summary>
    ''' Runs only in the stamps area. It maps each selected row of Liste_Timbres2 to its stamp id
    ''' through 뀭꿤, which must stay parallel to the list. It then rewrites those rows
    ''' and restores the detail and selection lists.
    ''' </summary>
    Private Sub LstTimbresUnitPriceIncrease(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnleverUnTimbreNeufNToolStripMenuItem.Click

        ' Both flags are raised before the area test, so they end up True even when the mode is
        ' not the stamps area and nothing else happens.
        SetTimbresSelectionCount = True
        SetTotalCount = True
        Dim AreaTarifSelected As String = 뀭꿿
        ' Only the stamps area has a Case, so in any other mode the handler ends after setting the
        ' flags.
        Select Case AreaTarifSelected

            Case Texts.Literals.AreaTimbres
                Dim IndicesSelectedCount As Integer

                ' This holds an upper bound, not a count. An empty selection gives -1, so the
                ' stamps' array is empty and no stamp changes.
                IndicesSelectedCount = Liste_Timbres2.SelectedItems.Count - 1
                Dim IndicesSelected() As Object
                ReDim IndicesSelected(IndicesSelectedCount)

                ' The years' selection is saved in an array of its own size.
                Dim IndicesSelectedTmp(Liste_Années.SelectedIndices.Count - 1) As Integer
                Dim PresentSelected As Integer

                ' The country index is saved before the database work and put back after it, with
                ' ClearSelected first so that only that single country ends up selected.
                PresentSelected = Liste_Pays.SelectedIndex
                Liste_Années.SelectedIndices.CopyTo(IndicesSelectedTmp, 0)   'Save Selections

                ' Each selected row index is looked up in 뀭꿤, so for rows 2 and 5 the upper bound
                ' is 1 and the ids passed on are 뀭꿤(2) and 뀭꿤(5).
                For m As Integer = 0 To IndicesSelectedCount
                    IndicesSelected(m) = 뀭꿤(Liste_Timbres2.SelectedIndices(m))
                Next

                ' The second argument is the last index, not the count, and the helper loops from
                ' 0 to that index inclusive.
                RefreshUnitPriceStamp(IndicesSelected, IndicesSelectedCount)

                Liste_Pays.ClearSelected()
                Liste_Pays.SelectedIndex = PresentSelected
                SetSelectionCount = True
                ' The years are replayed from last to first, so the final assignment is
                ' IndicesSelectedTmp(0), and that is what SelectedIndex holds when the loop ends.
                For s As Integer = IndicesSelectedTmp.Length - 1 To 0 Step -1
                    Liste_Années.SelectedIndex = IndicesSelectedTmp(s)
                Next
                SetSelectionCount = False


                ' The collection list is rebuilt first, and the check below then looks at the
                ' rebuilt Liste_Timbres2.
                Bouton_C_Click(Nothing, Nothing)
                Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)

                ' If the rebuild left no rows, the path is reset, the totals refresh runs and the
                ' years are replayed a second time; otherwise the first row is selected.
                If Liste_Timbres2.Items.Count = 0 Then
                    BddTimbresPath = Texts.Literals.DefaultTimbresPath
                    TotalCountBis()
                    For s As Integer = IndicesSelectedTmp.Length - 1 To 0 Step -1
                        Liste_Années.SelectedIndex = IndicesSelectedTmp(s)
                    Next
                Else

                    Liste_Timbres2.SelectedIndex = 0
                End If

        End Select


    End Sub

    ''' <summary>
    ''' Works in two passes over StampIds(0..i): first every record is read and its new values are
    ''' worked out in TmpStamp (rows 0–3 are the four read columns, one column per stamp), then all
    ''' rows are written in one transaction. Because the writes start only after every read, a read
    ''' or conversion error leaves the database unchanged.
    ''' </summary>
    Private Sub RefreshUnitPriceStamp(ByRef StampIds As Object, ByVal i As Integer)

        ' End Using disposes BddTimbres on success and on failure alike.
        Using BddTimbres

            Try

                Dim BddTimbresCommand As OleDbCommand

                BddTimbresCommand = BddTimbres.createcommand()

                '3. create a data reader and fill it using the command we have just formed

                Dim TmpStamp(3, 0) As String
                Dim TmpUnitPrice As String
                Dim PriceDiff As Integer
                Dim MyReader As OleDbDataReader


                ' When i is -1 no record is read, and an empty transaction is committed below.
                For a As Integer = 0 To i

                    ' Str puts a leading space before a non-negative number, and the query text is
                    ' built with that space.
                    BddTimbresCommand.CommandText = Texts.Literals.DbSelectStamps & Str(StampIds(a))
                    MyReader = BddTimbresCommand.ExecuteReader()
                    ' The result of Read is not checked; if no record matches, GetValue throws,
                    ' and the Catch is reached before any transaction begins.
                    MyReader.Read()

                    TmpStamp(0, a) = MyReader.GetValue(0)
                    TmpStamp(1, a) = MyReader.GetValue(1)
                    TmpStamp(2, a) = MyReader.GetValue(2).ToString
                    TmpStamp(3, a) = MyReader.GetValue(3)

                    ' PriceDiff is column 0 minus column 1. For example, 3 and 2 give 1, so column
                    ' 0 drops to 2 and PriceDiff to 0, which then reaches the price block. With 5
                    ' and 2, column 0 drops to 4, PriceDiff stays at 2 and the price is left
                    ' alone. With 2 and 2, nothing drops and the price block runs.
                    PriceDiff = CInt(TmpStamp(0, a)) - CInt(TmpStamp(1, a))

                    If PriceDiff > 0 Then
                        TmpStamp(0, a) = MyReader.GetValue(0) - 1
                        PriceDiff = PriceDiff - 1
                    End If

                    ' The price block runs only when the two counts are now equal and column 1 is
                    ' not negative.
                    If PriceDiff = 0 And CInt(TmpStamp(1, a)) >= 0 Then

                        TmpUnitPrice = TmpStamp(2, a)
                        ' A string of five characters or fewer has no sixth character for Mid to
                        ' test, so it is first replaced by the default price text.
                        If TmpUnitPrice.Length <= 5 Then
                            TmpUnitPrice = Texts.Literals.DefaultUnitPrice
                        End If
                        ' CInt throws if the sixth character is not a digit, which sends the whole
                        ' batch to the Catch. A digit from 0 to 4 is replaced, and 5 to 9 is kept.
                        If CInt(Mid(TmpUnitPrice, 6, 1)) < 5 Then
                            Mid(TmpUnitPrice, 6, 1) = Texts.Literals.PriceDigitUp

                        End If
                        ' When column 0 has reached 0, the sixth character and column 3 are both
                        ' set to the zero text. This overrides the replacement just made.
                        If CInt(TmpStamp(0, a)) = 0 Then
                            Mid(TmpUnitPrice, 6, 1) = Texts.Literals.ZeroText
                            TmpStamp(3, a) = Texts.Literals.ZeroText
                        End If

                        TmpStamp(2, a) = TmpUnitPrice

                    End If


                    ' Preserve can only grow the last dimension, so one empty stamp column is
                    ' added ahead for the next pass.
                    ReDim Preserve TmpStamp(3, a + 1)
                    MyReader.Close()

                Next

                ConnectBddTimbres = BddTimbres.beginTransaction

                RequeteBddTimbres.Connection = BddTimbres
                RequeteBddTimbres.Transaction = ConnectBddTimbres

                ' Every id is written, including those whose price block did not run, with column
                ' 0 as it now stands, possibly lowered by one.
                For a As Integer = 0 To i
                    RequeteBddTimbres.CommandText = Texts.Literals.DbUpdateStamp & _
                                                    TmpStamp(0, a) & _
                                                    Texts.Literals.DbUpdateStamp1 & _
                                                    TmpStamp(2, a) & _
                                                    Texts.Literals.DbUpdateStamp2 & _
                                                    TmpStamp(3, a) & _
                                                    Texts.Literals.DbPostalServicesPrice & _
                                                    Str(StampIds(a))


                    RequeteBddTimbres.ExecuteNonQuery()
                Next

                ConnectBddTimbres.Commit()

                BddTimbres.Close()

            Catch ex As Exception
                ' Closing without Commit rolls back a pending transaction. The error is only shown
                ' and not passed on, so the caller's refresh still runs.
                BddTimbres.Close()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)


            End Try

        End Using

        ' This reopen runs after success and after the Catch alike, because the Catch shows the
        ' error and does not pass it on.
        BddTimbres = New OleDbConnection(Texts.Literals.DbConnectionString)
        BddTimbres.Open()

    End Sub

    Private Sub LstTimbresUnitPriceDecrease(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoustraireUnTimbreOblitéréOblToolStripMenuItem.Click

        ' The steps mirror LstTimbresUnitPriceIncrease; the only difference is that
        ' RefreshUnitPriceStamp2 computes the new values.
        SetTimbresSelectionCount = True
        SetTotalCount = True
        Dim AreaTarifSelected As String = 뀭꿿
        Select Case AreaTarifSelected

            Case Texts.Literals.AreaTimbres

                Dim IndicesSelectedCount As Integer

                IndicesSelectedCount = Liste_Timbres2.SelectedItems.Count - 1 ' Selected product in Lst 
                Dim IndicesSelected() As Object
                ReDim IndicesSelected(IndicesSelectedCount)

                Dim IndicesSelectedTmp(Liste_Années.SelectedIndices.Count - 1) As Integer
                Dim PresentSelected As Integer

                PresentSelected = Liste_Pays.SelectedIndex 'Save Selections
                Liste_Années.SelectedIndices.CopyTo(IndicesSelectedTmp, 0)   'Save Selections

                ' Maps each selected row to its id through 뀭꿤, in the same order as
                ' SelectedIndices.
                For m As Integer = 0 To IndicesSelectedCount
                    IndicesSelected(m) = 뀭꿤(Liste_Timbres2.SelectedIndices(m))
                Next

                ' The upper bound is passed, not the count, and an empty selection passes -1.
                RefreshUnitPriceStamp2(IndicesSelected, IndicesSelectedCount)

                Liste_Pays.ClearSelected()
                Liste_Pays.SelectedIndex = PresentSelected
                SetSelectionCount = True
                ' Replayed from last to first, so the final SelectedIndex is the first saved year.
                For s As Integer = IndicesSelectedTmp.Length - 1 To 0 Step -1
                    Liste_Années.SelectedIndex = IndicesSelectedTmp(s)
                Next
                SetSelectionCount = False


                Bouton_C_Click(Nothing, Nothing)
                Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)

                ' The empty-list branch resets the path and totals and replays the years again;
                ' otherwise the first row is selected.
                If Liste_Timbres2.Items.Count = 0 Then
                    BddTimbresPath = Texts.Literals.DefaultTimbresPath
                    TotalCountBis()

                    For s As Integer = IndicesSelectedTmp.Length - 1 To 0 Step -1
                        Liste_Années.SelectedIndex = IndicesSelectedTmp(s)
                    Next
                Else

                    Liste_Timbres2.SelectedIndex = 0
                End If

        End Select

    End Sub


    ''' <summary>
    ''' Same two-pass shape as RefreshUnitPriceStamp, but here column 1 drives the change and is
    ''' written back too. Each read is finished before the single write transaction begins.
    ''' </summary>
    Private Sub RefreshUnitPriceStamp2(ByRef StampIds As Object, ByVal i As Integer)

        Using BddTimbres

            Try

                Dim BddTimbresCommand As OleDbCommand

                BddTimbresCommand = BddTimbres.createcommand()

                '3. create a data reader and fill it using the command we have just formed

                Dim TmpStamp(3, 0) As String
                Dim TmpUnitPrice As String
                Dim PriceDiff As Integer
                Dim MyReader As OleDbDataReader


                For a As Integer = 0 To i

                    BddTimbresCommand.CommandText = Texts.Literals.DbSelectStamps & Str(StampIds(a))
                    MyReader = BddTimbresCommand.ExecuteReader()
                    MyReader.Read()

                    TmpStamp(0, a) = MyReader.GetValue(0)
                    TmpStamp(1, a) = MyReader.GetValue(1)
                    TmpStamp(2, a) = MyReader.GetValue(2).ToString
                    TmpStamp(3, a) = MyReader.GetValue(3)

                    ' Only column 1 is used here, so the step happens whenever column 1 is
                    ' positive, whatever column 0 holds.
                    PriceDiff = CInt(TmpStamp(1, a))

                    ' Columns 0 and 1 both drop by one. For example, 4 and 1 become 3 and 0,
                    ' PriceDiff becomes 0 and the price block runs; 4 and 3 become 3 and 2, and
                    ' the price is kept.
                    If PriceDiff > 0 Then
                        TmpStamp(0, a) = MyReader.GetValue(0) - 1
                        TmpStamp(1, a) = MyReader.GetValue(1) - 1
                        PriceDiff = PriceDiff - 1
                    End If

                    ' The price block is reached when column 1 started at 0 or 1; a negative
                    ' column 1 skips it.
                    If PriceDiff = 0 Then

                        TmpUnitPrice = TmpStamp(2, a)
                        If TmpUnitPrice.Length <= 5 Then
                            TmpUnitPrice = Texts.Literals.DefaultUnitPrice
                        End If
                        ' A positive column 0 gets the second up digit at position 6, and a zero
                        ' column 0 gets the zero text there instead.
                        If CInt(TmpStamp(0, a)) > 0 Then
                            Mid(TmpUnitPrice, 6, 1) = Texts.Literals.PriceDigitUp2
                        End If
                        If CInt(TmpStamp(0, a)) = 0 Then
                            Mid(TmpUnitPrice, 6, 1) = Texts.Literals.ZeroText

                        End If
                        TmpStamp(2, a) = TmpUnitPrice
                    End If
                    ' This runs for every stamp, not only in the price block, and it compares the
                    ' text of column 0 with the zero text.
                    If TmpStamp(0, a) = Texts.Literals.ZeroText Then
                        TmpStamp(3, a) = Texts.Literals.ZeroText
                    End If


                    ReDim Preserve TmpStamp(3, a + 1)
                    MyReader.Close()


                Next


                ConnectBddTimbres = BddTimbres.beginTransaction

                RequeteBddTimbres.Connection = BddTimbres
                RequeteBddTimbres.Transaction = ConnectBddTimbres

                For a As Integer = 0 To i
                    ' Unlike the first helper, this update also writes column 1.
                    RequeteBddTimbres.CommandText = Texts.Literals.DbUpdateStampBis & _
                                                    TmpStamp(0, a) & _
                                                    Texts.Literals.DbUpdateStamp1b & _
                                                    TmpStamp(1, a) & _
                                                    Texts.Literals.DbUpdateStamp1 & _
                                                    TmpStamp(2, a) & _
                                                    Texts.Literals.DbUpdateStamp2 & _
                                                    TmpStamp(3, a) & _
                                                    Texts.Literals.DbPostalServicesPrice & _
                                                    Str(StampIds(a))


                    RequeteBddTimbres.ExecuteNonQuery()
                Next

                ConnectBddTimbres.Commit()

                BddTimbres.Close()

            Catch ex As Exception
                ' With no Commit the transaction is rolled back, and the message replaces any
                ' rethrow.
                BddTimbres.Close()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)

            End Try

        End Using

        BddTimbres = New OleDbConnection(Texts.Literals.DbConnectionString)
        BddTimbres.Open()

    End Sub

    ''' <summary>
    ''' Has no Handles clause. It inverts the years' selection, calls the selection count hook, then
    ''' rebuilds through Bouton_C_Click.
    ''' </summary>
    Private Sub LstTimbresUnitPriceAdd(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim L As ListBox = Liste_Années
        SelectUnselect(L)
        UpdateSelectionCount(L)
        Bouton_C_Click(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Inverts the list that belongs to the current mode, refreshes that area's display, then runs
    ''' that list's selection handler with empty arguments. Any other mode does nothing.
    ''' </summary>
    Private Sub ListUpdateSelection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenu_Inverser.Click

        Dim lst As ListBox
        Select Case 뀭꿿
            Case Texts.Literals.AreaTimbres
                lst = Liste_Timbres2
                SelectUnselect(lst)
                ShowTimbresSelection(lst)
                Choix_pays_mat(Nothing, Nothing)
            Case Texts.Literals.AreaTransport
                lst = ListBox_Mancoliste
                SelectUnselect(lst)
                ShowTransportSelection(lst)
                Click_sur_code_pays(Nothing, Nothing)
            Case Texts.Literals.AreaDatamatrix
                lst = ListBox_Dispoliste
                SelectUnselect(lst)
                ShowDatamatrixSelection(lst)
                Click_sur_numéro_de_catalogue(Nothing, Nothing)
        End Select

    End Sub

    ''' <summary>
    ''' Sets the provision price of every selected entry in the current mode. It either scales the
    ''' stored prices by the factor chosen in ToolStripComboBox1, or, when W is 0, takes a price
    ''' found in the record's text. All reads and updates run in one transaction.
    ''' </summary>
    Private Sub BtnTarif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AffecterLesPrixÀLaCollectionToolStripMenuItem.Click

        ' An empty combo text is filled with the first item's text before SelectedIndex is read.
        If ToolStripComboBox1.Text = Texts.Literals.EmptyText Then
            ToolStripComboBox1.Text = ToolStripComboBox1.Items(0)
        End If

        Me.Cursor = Cursors.WaitCursor
        SetTimbresCount = True
        SetTotalCount = True

        Dim W As Integer = ToolStripComboBox1.SelectedIndex
        Dim UnitPrice As Double

        ' The index chooses a factor: 0 and 1 give 1, 2 gives two thirds, 3 gives half, 4 gives
        ' one third, 5 gives a tenth and 6 gives 0. Only W = 0 switches to the text search below.
        Select Case W
            Case 0 : UnitPrice = 1
            Case 1 : UnitPrice = 1
            Case 2 : UnitPrice = 0.6666666666666666
            Case 3 : UnitPrice = 0.5
            Case 4 : UnitPrice = 0.3333333333333333
            Case 5 : UnitPrice = 0.1
            Case 6 : UnitPrice = 0
            ' Any other index, including -1 for no selection, gives W = 0, so the text search is
            ' used.
            Case Else
                W = 0
                UnitPrice = 0
        End Select

        SetTimbresSelectionCount = True
        SetTotalCount = True
        Dim i As Integer
        Dim TmpObj() As Object
        ' i is still 0 here, so TmpObj starts with one empty slot until a mode Case resizes it.
        ReDim TmpObj(i)

        ' Each mode reads its own list through its own parallel id array: 뀭꿤, 뀭뀔 or 뀭뀄.
        Select Case 뀭꿿
            Case Texts.Literals.AreaTimbres
                i = (Liste_Timbres2.SelectedItems.Count) - 1

                ReDim TmpObj(i)
                For a As Integer = 0 To i
                    TmpObj(a) = 뀭꿤(Liste_Timbres2.SelectedIndices(a))
                Next

            Case Texts.Literals.AreaTransport
                i = (ListBox_Mancoliste.SelectedItems.Count) - 1

                ReDim TmpObj(i)
                For a As Integer = 0 To i
                    TmpObj(a) = 뀭뀔(ListBox_Mancoliste.SelectedIndices(a))
                Next

            Case Texts.Literals.AreaDatamatrix
                i = (ListBox_Dispoliste.SelectedItems.Count) - 1

                ReDim TmpObj(i)
                For a As Integer = 0 To i
                    TmpObj(a) = 뀭뀄(ListBox_Dispoliste.SelectedIndices(a))
                Next
        End Select
        Using BddTimbres
            Try

            ' The transaction starts before the reads here, so the SELECTs also run inside it.
            ConnectBddTimbres = BddTimbres.beginTransaction

            Dim BddTimbresCommand As OleDbCommand = BddTimbres.createcommand()

            BddTimbresCommand.Connection = BddTimbres
            BddTimbresCommand.Transaction = ConnectBddTimbres

            Dim SelectionCount As Integer = TmpObj.Length - 1
            Dim TmpMatrix(5, SelectionCount) As Object
            Dim rc As String

            For a As Integer = 0 To SelectionCount
                BddTimbresCommand.CommandText = Texts.Literals.DbGetProductDatas & CStr(TmpObj(a))
                Dim MyReader As OleDbDataReader = BddTimbresCommand.ExecuteReader()
                MyReader.Read()
                TmpMatrix(0, a) = MyReader.GetValue(0).ToString
                TmpMatrix(1, a) = MyReader.GetValue(1)
                TmpMatrix(2, a) = MyReader.GetValue(2)
                ' Row 3 is column 3 minus column 4. For example, 5 and 2 give qt = 3 and qtHT = 2,
                ' so qt + qtHT is 5 again.
                TmpMatrix(3, a) = MyReader.GetValue(3) - MyReader.GetValue(4)
                TmpMatrix(4, a) = MyReader.GetValue(4)

                ' Preserve grows only the last dimension, one column ahead of the next record.
                ReDim Preserve TmpMatrix(5, a + 1)
                MyReader.Close()
            Next

            rc = Texts.Literals.DbSearchProduct
            For a As Integer = 0 To SelectionCount
                Dim PriceHT() As Double
                ReDim PriceHT(0)
                Dim rv As Double = CDbl(TmpMatrix(1, a))
                Dim rvHT As Double = CDbl(TmpMatrix(2, a))
                Dim qt As Integer = CInt(TmpMatrix(3, a))
                Dim qtHT As Integer = CInt(TmpMatrix(4, a))
                Dim TmpObjCount As Integer = CInt(TmpObj(a))

                ' The factor scales both parts. For example, rv = 2, qt = 3, rvHT = 1.5, qtHT = 2
                ' and a factor of 0.5 give (6 + 3) × 0.5 = 4.5.
                Dim UnitPriceTimbre As Double = rv * qt * UnitPrice + rvHT * qtHT * UnitPrice  'Prend couvert par service postaux

                ' With W = 0 the factor is ignored, and the price comes from the record's text,
                ' tried against three patterns in turn.
                If W = 0 Then
                    UnitPriceTimbre = 0
                    rc = Texts.Literals.DbSearchProduct

                    Dim SupeRegex As String = CStr(TmpMatrix(0, a))
                    Dim MatchCollection As Object = Regex.Matches(SupeRegex, rc)
                    Dim NoCount As Integer = 0
                    Dim NoCount2 As Integer = 0
                    ' Each match is converted with CDbl, which follows the current culture.
                    ' PriceHT grows one slot past each match, so its last slot is always an unused
                    ' 0.
                    For Each M1 As Match In MatchCollection
                        PriceHT(NoCount) = CDbl(M1.Value.Replace(Texts.Literals.DecimalPoint, Texts.Literals.DecimalComma))

                        NoCount += 1
                        NoCount2 += 1
                        ReDim Preserve PriceHT(NoCount)
                    Next
                    ' UBound − 1 skips the trailing unused slot. The largest match wins, so 1.20
                    ' and 2.50 give 2.5, and no match leaves 0.
                    For m As Integer = 0 To UBound(PriceHT, 1) - 1
                        If PriceHT(m) > UnitPriceTimbre Then
                            UnitPriceTimbre = PriceHT(m)
                        End If
                    Next
                    ' The second pattern is tried only if the first found nothing. It searches the
                    ' lower-cased text, strips the TTC text, divides by 100 and uses the first
                    ' numeric hit, so 250 becomes 2.5.
                    If NoCount2 = 0 Then
                        rc = Texts.Literals.DbSearchProduct2
                        SupeRegex = SupeRegex.ToLower
                        MatchCollection = Regex.Matches(SupeRegex, rc)
                        For Each M1 As Match In MatchCollection
                            If IsNumeric(M1.Value.ToString.Replace(Texts.Literals.TtcText, Texts.Literals.EmptyText)) Then
                                PriceHT(NoCount) = CDbl(M1.Value.ToString.Replace(Texts.Literals.TtcText, Texts.Literals.EmptyText)) / 100
                                NoCount += 1
                                NoCount2 += 1
                                ReDim Preserve PriceHT(NoCount)
                            End If
                        Next
                        If NoCount2 > 0 Then
                            UnitPriceTimbre = PriceHT(0)
                        End If
                    End If
                    ' The third pattern runs only if both earlier patterns failed. It strips the
                    ' HT text, turns the separator into a comma and uses the first numeric hit.
                    If NoCount2 = 0 Then
                        rc = Texts.Literals.DbSearchProduct3
                        SupeRegex = SupeRegex.ToLower
                        MatchCollection = Regex.Matches(SupeRegex, rc)
                        For Each M1 As Match In MatchCollection
                            If IsNumeric(M1.Value.ToString.Replace(Texts.Literals.HtText, Texts.Literals.EmptyText).Replace(Texts.Literals.PriceSeparatorText, Texts.Literals.DecimalComma)) Then
                                PriceHT(NoCount) = CDbl(M1.Value.ToString.Replace(Texts.Literals.HtText, Texts.Literals.EmptyText).Replace(Texts.Literals.PriceSeparatorText, Texts.Literals.DecimalComma))
                                NoCount += 1
                                NoCount2 += 1
                                ReDim Preserve PriceHT(NoCount)
                            End If
                        Next
                        If NoCount2 > 0 Then
                            UnitPriceTimbre = PriceHT(0)
                        End If
                    End If
                    ' The unit price found is multiplied by the total count, so 2.5 with qt + qtHT
                    ' = 5 gives 12.5.
                    UnitPriceTimbre = UnitPriceTimbre * (qt + qtHT)

                End If


                ' ToString follows the current culture, and any comma is then replaced by a point,
                ' the decimal separator SQL reads.
                BddTimbresCommand.CommandText = Texts.Literals.DbUpdateUnitPriceProvision & UnitPriceTimbre.ToString.Replace(Texts.Literals.DecimalComma, Texts.Literals.DecimalPoint) & _
                                                Texts.Literals.DbPostalServicesPrice & Str(TmpObjCount)
                BddTimbresCommand.ExecuteNonQuery()

            Next


            ConnectBddTimbres.Commit()
            BddTimbres.Close()

            Catch ex As Exception
                ' A failure rolls back every update in the batch, and the cursor and display reset
                ' below still run.
                BddTimbres.Close()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End Using


        ' A fresh open connection replaces the one disposed by End Using, whether the work
        ' succeeded or not.
        BddTimbres = New OleDbConnection(Texts.Literals.DbConnectionString)
        BddTimbres.Open()

        SetSelectionCount = False

        ' The display of the current mode is redrawn from the database after the update.
        Changer_Type_Affichage(뀭꿿)
        ListSelectedStamp = False
        Me.Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' Same pricing as BtnTarif_Click, but each row of DataGrid_Listes is priced: the values are
    ''' read from its cells, and the result goes to cell 7 and to the database in one transaction.
    ''' </summary>
    Private Sub BtnProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem36.Click

        ' Does nothing unless both the country lot list and the grid have rows.
        If ListBox_Pays_Lots.Items.Count = 0 Then Exit Sub
        If DataGrid_Listes.Rows.Count = 0 Then Exit Sub
        If ToolStripComboBox2.Text = Texts.Literals.EmptyText Then
            ToolStripComboBox2.Text = ToolStripComboBox2.Items(0)
        End If

        Dim MyCommand As OleDbCommand

        Me.Cursor = Cursors.WaitCursor
        ' The command is created on the current connection before the Using block, which then
        ' disposes that same connection.
        MyCommand = BddTimbres.CreateCommand
        SetTimbresCount = True
        SetTotalCount = True
        Dim W As Integer = ToolStripComboBox2.SelectedIndex

        Dim Rowcount As Integer = DataGrid_Listes.Rows.Count
        Dim UnitPrice As Double

        ' Same index-to-factor table as BtnTarif_Click, with any unknown index falling back to W =
        ' 0.
        Select Case W
            Case 0 : UnitPrice = 1
            Case 1 : UnitPrice = 1
            Case 2 : UnitPrice = 0.6666666666666666
            Case 3 : UnitPrice = 0.5
            Case 4 : UnitPrice = 0.3333333333333333
            Case 5 : UnitPrice = 0.1
            Case 6 : UnitPrice = 0
            Case Else
                W = 0
                UnitPrice = 0
        End Select

        Using BddTimbres
            Try

            ConnectBddTimbres = BddTimbres.beginTransaction

            MyCommand.Connection = BddTimbres
            MyCommand.Transaction = ConnectBddTimbres

            Dim rc As String = Texts.Literals.DbSearchProduct
            For m As Integer = 0 To Rowcount - 1
                Dim PriceHT() As Double
                ReDim PriceHT(0)
                ' Cells 5 and 6 hold the two unit values, cells 11 and 12 the two counts, cell 0
                ' the record id and cell 3 the text searched below.
                Dim rv As Double = CDbl(DataGrid_Listes.Rows(m).Cells(5).Value)
                Dim rvHT As Double = CDbl(DataGrid_Listes.Rows(m).Cells(6).Value)
                Dim qt As Integer = CInt(DataGrid_Listes.Rows(m).Cells(11).Value)
                Dim qtHT As Integer = CInt(DataGrid_Listes.Rows(m).Cells(12).Value)
                Dim n As Integer = CInt(DataGrid_Listes.Rows(m).Cells(0).Value)
                Dim UnitPriceProduct As Double = rv * qt * UnitPrice + rvHT * qtHT * UnitPrice  'Prend couvert par service postaux

                If W = 0 Then
                    UnitPriceProduct = 0
                    rc = Texts.Literals.DbSearchProduct

                    Dim SupeRegex As String = CStr(DataGrid_Listes.Rows(m).Cells(3).Value)
                    Dim MatchCollection As Object = Regex.Matches(SupeRegex, rc)
                    Dim NoCount As Integer = 0
                    Dim NoCount2 As Integer = 0
                    For Each M1 As Match In MatchCollection
                        PriceHT(NoCount) = CDbl(M1.Value.Replace(Texts.Literals.DecimalPoint, Texts.Literals.DecimalComma))

                        NoCount += 1
                        NoCount2 += 1
                        ReDim Preserve PriceHT(NoCount)
                    Next
                    ' The total count is applied inside the comparison, so a count of 4 with
                    ' matches 1.2 and 2.5 gives 10. The result matches the later multiplication in
                    ' BtnTarif_Click when the count is not negative.
                    For k As Integer = 0 To UBound(PriceHT, 1) - 1
                        If PriceHT(k) * (qt + qtHT) > UnitPriceProduct Then
                            UnitPriceProduct = (PriceHT(k) * (qt + qtHT))
                        End If
                    Next
                    If NoCount2 = 0 Then
                        rc = Texts.Literals.DbSearchProduct2
                        SupeRegex = SupeRegex.ToLower
                        MatchCollection = Regex.Matches(SupeRegex, rc)
                        For Each M1 As Match In MatchCollection
                            If IsNumeric(M1.Value.ToString.Replace(Texts.Literals.TtcText, Texts.Literals.EmptyText)) Then
                                PriceHT(NoCount) = CDbl(M1.Value.ToString.Replace(Texts.Literals.TtcText, Texts.Literals.EmptyText)) / 100
                                NoCount += 1
                                NoCount2 += 1
                                ReDim Preserve PriceHT(NoCount)
                            End If
                        Next
                        If NoCount2 > 0 Then
                            UnitPriceProduct = (PriceHT(0) * (qt + qtHT))
                        End If
                    End If
                    If NoCount2 = 0 Then
                        rc = Texts.Literals.DbSearchProduct3
                        SupeRegex = SupeRegex.ToLower
                        MatchCollection = Regex.Matches(SupeRegex, rc)
                        For Each M1 As Match In MatchCollection
                            If IsNumeric(M1.Value.ToString.Replace(Texts.Literals.HtText, Texts.Literals.EmptyText).Replace(Texts.Literals.PriceSeparatorText, Texts.Literals.DecimalComma)) Then
                                PriceHT(NoCount) = CDbl(M1.Value.ToString.Replace(Texts.Literals.HtText, Texts.Literals.EmptyText).Replace(Texts.Literals.PriceSeparatorText, Texts.Literals.DecimalComma))
                                NoCount += 1
                                NoCount2 += 1
                                ReDim Preserve PriceHT(NoCount)
                            End If
                        Next
                        If NoCount2 > 0 Then
                            UnitPriceProduct = (PriceHT(0) * (qt + qtHT))
                        End If
                    End If
                End If

                ' The grid cell is set before the update runs, so rows written before a failure
                ' keep their new values on screen after the rollback.
                DataGrid_Listes.Rows(m).Cells(7).Value = UnitPriceProduct

                MyCommand.CommandText = Texts.Literals.DbUpdateUnitPriceProvision & UnitPriceProduct.ToString.Replace(Texts.Literals.DecimalComma, Texts.Literals.DecimalPoint) & _
                                        Texts.Literals.DbPostalServicesPrice & Str(n)
                MyCommand.ExecuteNonQuery()

            Next

            ConnectBddTimbres.Commit()
            BddTimbres.Close()

            Catch ex As Exception
                BddTimbres.Close()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End Using

        ' The connection is reopened before the search reload, which reads through it.
        BddTimbres = New OleDbConnection(Texts.Literals.DbConnectionString)
        BddTimbres.Open()
        Lire_Timbres_Recherche()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Flips the selected state of every item in the list, with SetSelectionCount held True for the
    ''' whole loop.
    ''' </summary>
    Private Sub SelectUnselect(ByRef E As System.Windows.Forms.ListBox)

        Dim a As Integer = E.Items.Count - 1
        Dim i As Integer
        SetSelectionCount = True
        For i = 0 To a
            ' The test is by item value, not by index, so when two items are equal the result
            ' depends on their order. For example, if the first is unselected and the second
            ' selected, both end up unselected.
            If E.SelectedItems.Contains(E.Items(i)) Then E.SetSelected(i, False) Else E.SetSelected(i, True)

        Next
        SetSelectionCount = False

    End Sub

    ' TotalCountBis and UpdateSelectionCount: refreshers this file
    ' calls that no file defines and no twin matches; nothing shows what they do, so they do nothing.
    ' TotalCountBis: the totals, when the collection list has emptied.
    Private Sub TotalCountBis()
    End Sub

    ' UpdateSelectionCount: the count of the selected entries of a list.
    Private Sub UpdateSelectionCount(ByVal Liste As System.Windows.Forms.ListBox)
    End Sub

    ' ShowTimbresSelection, ShowTransportSelection, ShowDatamatrixSelection: the display of the
    ' Collection, Mancoliste or Dispoliste list after its selection was inverted, as the C, M and
    ' D buttons (Collector.53) show it before the same selection handlers.
    Private Sub ShowTimbresSelection(ByVal Liste As System.Windows.Forms.ListBox)
        ' Each display helper redraws a fixed area, and ListUpdateSelection runs that area's
        ' selection handler after it.
        Changer_Type_Affichage(Texts.Literals.AreaTimbres)
    End Sub

    Private Sub ShowTransportSelection(ByVal Liste As System.Windows.Forms.ListBox)
        Changer_Type_Affichage(Texts.Literals.AreaTransport)
    End Sub

    Private Sub ShowDatamatrixSelection(ByVal Liste As System.Windows.Forms.ListBox)
        Changer_Type_Affichage(Texts.Literals.AreaDatamatrix)
    End Sub

End Class
