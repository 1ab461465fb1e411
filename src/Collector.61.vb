' Exports the rows currently visible in the list grid to a new Excel workbook through COM interop,
' optionally with a thumbnail of each item's picture. The click handler checks that there is
' something to export and asks whether to include images. It then disables the search and export
' controls and builds, in order, a header block, a column header row, one sheet row per visible
' grid row and a totals row with formulas. Sheet rows are numbered from 4 upward and skip hidden
' grid rows, so picture positions, borders and formulas all derive from one running row counter.
' Controls are re-enabled both after success and in the error handler, and Excel is shown only
' once the sheet is filled.
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ' True from the start of an Excel export.
    Private ExportInProgress As Boolean
    ' The program's title, written in the sheet's version cell.
    Private ReadOnly ProductTitle As String = My.Application.Info.Title

    ''' <summary>
    ''' Runs the whole export inside the Click event, so the form stays busy until the last row is
    ''' written, apart from the DoEvents call in the row loop.
    ''' </summary>
    Private Sub Déclencheur_Export_par_Excel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bouton_Exportxls.Click
        ' The three nested guards require a selection list with items and a grid with rows. They
        ' also skip the export when the typed search text is blank while search 15 is selected,
        ' because that search takes its sheet name from the typed text.
        If ListBox_Pays_Lots.Items.Count <> 0 Then
            If DataGrid_Listes.Rows.Count <> 0 Then
                If Not (ComboBox_Texte_Saisi.Text = StringTable.BlankText() And ListBox_Recherches.SelectedIndex = 15) Then

                    ' Images are included unless the user answers No; the choice later drives row
                    ' heights and whether a picture or a placeholder text goes into column 1.
                    Dim image_option As Boolean = True
                    If MsgBox(StringTable.ImagesQuestion(), MsgBoxStyle.YesNo + MsgBoxStyle.Question, StringTable.ImagesQuestionTitle()) = MsgBoxResult.No Then
                        image_option = False
                    End If

                    ' Set here and read elsewhere in the class; nothing in this handler clears it.
                    ExportInProgress = True
                    ' The lot-number box's enabled state is saved before it is disabled, so that
                    ' both exit paths can restore it exactly as it was.
                    Dim GroupName2_Enabled As Boolean = Texte_NumeroLot.Enabled
                    DataGrid_Listes.Enabled = False
                    ListBox_Pays_Lots.Enabled = False
                    ListBox_Années.Enabled = False
                    ListBox_Recherches.Enabled = False
                    CheckedList_Collections.Enabled = False
                    Bouton_Exportxls.Enabled = False
                    Bouton_Exportcsv.Enabled = False
                    ComboBox_Filtrer_Recherche.Enabled = False
                    DataGrid_Listes.Enabled = False
                    DataGrid_Listes.Visible = False
                    Texte_NumeroLot.Enabled = False
                    TextBox_Résultat.Enabled = False

                    ' With no country or lot selected, SelectedItem is Nothing; for search 15 the
                    ' typed text takes its place as the sheet name.
                    Dim C2_Name As String = ListBox_Pays_Lots.SelectedItem

                    If IsNothing(C2_Name) And ListBox_Recherches.SelectedIndex = 15 Then
                        C2_Name = ComboBox_Texte_Saisi.Text
                    End If

                    Cursor = Cursors.WaitCursor
                    ' Unstructured error handling: any failure from here on, including in Excel
                    ' calls, jumps to ErrorHandler.
                    On Error GoTo ErrorHandler

                    ' Starts a new, still hidden Excel instance; the workbook's first sheet
                    ' receives all output.
                    Dim objApp As New Excel.ApplicationClass()
                    Dim objBook As Excel.Workbook = objApp.Workbooks.Add
                    Dim objSheet As Excel.Worksheet = objBook.Sheets(1)

                    ' Each forbidden sequence from the string table is removed one after another
                    ' before the name is given to Excel, which rejects some characters in sheet
                    ' names.
                    C2_Name = C2_Name.Replace(StringTable.SheetNameForbidden01(), StringTable.BlankText())
                    C2_Name = C2_Name.Replace(StringTable.SheetNameForbidden02(), StringTable.BlankText())
                    C2_Name = C2_Name.Replace(StringTable.SheetNameForbidden03(), StringTable.BlankText())
                    C2_Name = C2_Name.Replace(StringTable.SheetNameForbidden04(), StringTable.BlankText())
                    C2_Name = C2_Name.Replace(StringTable.SheetNameForbidden05(), StringTable.BlankText())
                    C2_Name = C2_Name.Replace(StringTable.SheetNameForbidden06(), StringTable.BlankText())
                    C2_Name = C2_Name.Replace(StringTable.SheetNameForbidden07(), StringTable.BlankText())
                    C2_Name = C2_Name.Replace(StringTable.SheetNameForbidden08(), StringTable.BlankText())
                    C2_Name = C2_Name.Replace(StringTable.SheetNameForbidden09(), StringTable.BlankText())
                    C2_Name = C2_Name.Replace(StringTable.SheetNameForbidden10(), StringTable.BlankText())
                    C2_Name = C2_Name.Replace(StringTable.SheetNameForbidden11(), StringTable.BlankText())
                    C2_Name = C2_Name.Replace(StringTable.SheetNameForbidden12(), StringTable.BlankText())
                    C2_Name = C2_Name.Replace(StringTable.SheetNameForbidden13(), StringTable.BlankText())

                    ' Excel limits sheet names to 31 characters, so a 40-character name keeps its
                    ' first 31, is trimmed of edge spaces and upper-cased.
                    objSheet.Name = Trim(Strings.Left(C2_Name, 31)).ToUpper

                    Dim j As Integer = 0

                    ' Border indexes 7 to 10 are the left, top, bottom and right edges in Excel's
                    ' border enumeration; -4138 is the medium weight, used to frame the header
                    ' block.
                    objSheet.Range(StringTable.RangeHeaderBlock()).Borders(8).Weight = -4138
                    objSheet.Range(StringTable.RangeHeaderBlock()).Borders(9).Weight = -4138
                    objSheet.Range(StringTable.RangeHeaderLeft()).Borders(7).Weight = -4138
                    objSheet.Range(StringTable.RangeHeaderRight()).Borders(10).Weight = -4138
                    objSheet.Range(StringTable.RangeHeaderBlock()).Interior.ColorIndex = 36

                    objSheet.Cells(1, 1).Font.Bold = True
                    objSheet.Cells(1, 1).Font.Size = 16

                    ' Rows 1 to 3 total 67.5 points (37.5 + 15 + 15); picture placement further
                    ' down uses this header height.
                    objSheet.Rows(1).Rowheight = 37.5
                    objSheet.Rows(2).Rowheight = 15
                    objSheet.Rows(3).Rowheight = 15

                    objSheet.Cells(1, 16).Font.Bold = True
                    objSheet.Cells(1, 16).Font.Size = 11

                    objSheet.Cells(1, 16) = StringTable.VersionPrefix() & (ProductTitle + StringTable.TitleSpacer())

                    ' For j from 1 to 16 every cell of row 3 gets bold, fill and thin borders on
                    ' all four edges. Only j below 14 copies grid column j's header into sheet
                    ' column j+2, filling sheet columns 3 to 15.
                    j = 1
                    Do
                        If j < 14 Then
                            objSheet.Cells(3, j + 2) = Trim(DataGrid_Listes.Columns(j).HeaderText)
                        End If
                        objSheet.Cells(3, j).Font.Bold = True
                        objSheet.Cells(3, j).Interior.ColorIndex = 37
                        objSheet.Cells(3, j).Borders(9).Weight = 2
                        objSheet.Cells(3, j).Borders(8).Weight = 2
                        objSheet.Cells(3, j).Borders(7).Weight = 2
                        objSheet.Cells(3, j).Borders(10).Weight = 2

                        j += 1
                    Loop Until j = 17

                    ' Sets fixed captions for columns 1 and 2 and overwrites columns 13 to 16,
                    ' replacing the grid headers the loop had written into 13 to 15.
                    objSheet.Cells(3, 1) = StringTable.HeaderColumn01()
                    objSheet.Cells(3, 2) = StringTable.HeaderColumn02()
                    objSheet.Cells(3, 13) = StringTable.HeaderColumn13()
                    objSheet.Cells(3, 14) = StringTable.HeaderColumn14()
                    objSheet.Cells(3, 15) = StringTable.HeaderColumn15()
                    objSheet.Cells(3, 16) = StringTable.HeaderColumn16()

                    ' -4131, -4152 and -4108 are Excel's left, right and center alignments; width
                    ' 0 hides a column while keeping its data.
                    objSheet.Columns(StringTable.ColumnRange01()).HorizontalAlignment = -4131
                    objSheet.Columns(StringTable.ColumnRange02()).HorizontalAlignment = -4131
                    objSheet.Columns(StringTable.ColumnRange03()).HorizontalAlignment = -4152
                    objSheet.Columns(StringTable.ColumnRange04()).HorizontalAlignment = -4108
                    objSheet.Cells(1, 15).HorizontalAlignment = -4152
                    objSheet.Columns(StringTable.ColumnRange05()).HorizontalAlignment = -4152
                    objSheet.Columns(StringTable.ColumnRange06()).ColumnWidth = 25
                    objSheet.Columns(StringTable.ColumnRange07()).ColumnWidth = 0
                    objSheet.Columns(StringTable.ColumnRange01()).ColumnWidth = 10
                    objSheet.Columns(StringTable.ColumnRange01()).NumberFormat = StringTable.NumberFormatA()
                    objSheet.Columns(StringTable.ColumnRange02()).ColumnWidth = 7
                    objSheet.Columns(StringTable.ColumnRange08()).ColumnWidth = 18
                    objSheet.Columns(StringTable.ColumnRange08()).Font.Bold = True
                    objSheet.Columns(StringTable.ColumnRange09()).ColumnWidth = 29
                    objSheet.Columns(StringTable.ColumnRange10()).ColumnWidth = 10
                    objSheet.Columns(StringTable.ColumnRange11()).ColumnWidth = 10
                    objSheet.Columns(StringTable.ColumnRange12()).ColumnWidth = 12
                    objSheet.Columns(StringTable.ColumnRange03()).NumberFormat = StringTable.NumberFormatB()
                    objSheet.Columns(StringTable.ColumnRange13()).ColumnWidth = 0
                    objSheet.Columns(StringTable.ColumnRange14()).ColumnWidth = 0
                    objSheet.Columns(StringTable.ColumnRange15()).ColumnWidth = 0
                    objSheet.Columns(StringTable.ColumnRange16()).ColumnWidth = 5
                    objSheet.Columns(StringTable.ColumnRange16()).Font.Bold = True
                    objSheet.Columns(StringTable.ColumnRange17()).ColumnWidth = 5
                    objSheet.Columns(StringTable.ColumnRange17()).Font.Bold = True
                    objSheet.Columns(StringTable.ColumnRange18()).ColumnWidth = 12
                    objSheet.Columns(StringTable.ColumnRange18()).NumberFormat = StringTable.NumberFormatB()
                    objSheet.Columns(StringTable.ColumnRange19()).ColumnWidth = 29

                    ' The selected report index sets the logo's left offset in points; any index
                    ' other than 0 or 1 leaves it at 0.
                    Dim IndexWS As Integer = Comptes_Rendus.SelectedIndex
                    Dim BalEnt_Col As Integer = 0

                    If IndexWS = 0 Then
                        BalEnt_Col = 757
                    End If
                    If IndexWS = 1 Then
                        BalEnt_Col = 784
                    End If

                    ' The logo is added only if its file exists in the application folder, as a 32
                    ' by 32 point picture 3 points from the top.
                    If IO.File.Exists(Dossier_Appli + StringTable.LogoFile()) Then
                        With objBook.ActiveSheet
                            ' AddPicture's arguments are file, link-to-file, save-with-document,
                            ' left, top, width and height; False and True embed a copy instead of
                            ' linking to the file.
                            .Shapes.AddPicture(Dossier_Appli + StringTable.LogoFile(), False, True, BalEnt_Col, 3, 32, 32)
                        End With
                    End If

                    ' row1 counts hidden grid rows skipped so far and cpt1 holds the last sheet
                    ' row written, which stays 0 if no row is visible.
                    Dim row1 As Integer = 0, cpt1 As Integer = 0, RowHeightImages As Double = 85.5

                    ' Any logo offset other than 757 uses the slightly taller 85.8 point image
                    ' rows.
                    If BalEnt_Col <> 757 Then
                        RowHeightImages = 85.8
                    End If

                    Label_ExportXLS2.Visible = True
                    Label_ExportXLS2.BringToFront()

                    ' The loop runs over grid indexes 0 to maxi, so a grid of 10 rows is read as
                    ' indexes 0 to 9.
                    Dim maxi As Integer = DataGrid_Listes.Rows.Count - 1
                    Dim txt_c As Integer = DataGrid_Listes.Rows.Count
                    txt_c.ToString()
                    Dim Total_Cells As Integer = DataGrid_Listes.GetCellCount(DataGridViewElementStates.Visible)

                    ' In Visual Basic CInt(True) is -1 and CInt(False) is 0, so each visible
                    ' column among 4, 18 and 19 adds one to the divisor below.
                    Dim index_dms As Integer = CInt(DataGrid_Listes.Columns(4).Visible)
                    Dim index_cds As Integer = CInt(DataGrid_Listes.Columns(18).Visible)
                    Dim index_trg As Integer = CInt(DataGrid_Listes.Columns(19).Visible)

                    ' Estimates the number of visible lines for the progress label from the
                    ' visible cell count. With 130 cells and all three columns visible the divisor
                    ' is 15, and 8.67 rounds to 9 on the Integer assignment.
                    Dim linescoeff As Integer = Total_Cells / (12 - index_dms - index_cds - index_trg)
                    txt_c = maxi
                    For i As Integer = 0 To txt_c

                        If DataGrid_Listes.Rows.Item(i).Visible = True Then
                            ' Maps a grid index to a sheet row below the three header rows. Grid
                            ' row 0 lands on row 4; if rows 0 and 1 are hidden, row 2 also lands
                            ' on row 4 (2 + 4 - 2).
                            cpt1 = i + 4 - row1

                            ' cpt1 - 3 is the position of this row among exported rows, shown
                            ' against the estimated total.
                            Label_ExportXLS2.Text = StringTable.ProgressPrefix() & CStr(cpt1 - 3) & StringTable.ProgressOf() & linescoeff.ToString & StringTable.ProgressSuffix()

                            If image_option = True Then
                                objSheet.Rows(cpt1).Rowheight = RowHeightImages
                            Else
                                objSheet.Rows(cpt1).Rowheight = 37.5
                            End If

                            Dim UserCod_IDX As String = DataGrid_Listes(1, i).Value
                            Dim IDX = DataGrid_Listes(17, i).Value

                            ' The picture path joins the image folder, the value of grid column
                            ' 17, a separator, the value of column 1 and the extension.
                            Dim cheminImage As String = Dossier_Appli + StringTable.ImageFolder() + IDX + StringTable.ImageSeparator() + UserCod_IDX + StringTable.ImageExtension()

                            If image_option = True Then
                                If IO.File.Exists(cheminImage) Then

                                    Dim SourceImageStream As New IO.FileStream(cheminImage, IO.FileMode.Open, IO.FileAccess.Read)
                                    Dim SourceImage As Bitmap = System.Drawing.Image.FromStream(SourceImageStream)
                                    Dim Img_x As Int32 = SourceImage.Width
                                    Dim Img_y As Int32 = SourceImage.Height
                                    Dim Img_Ratio As Double = Img_x / Img_y
                                    ' Wide pictures are fitted to 132 points of width and the rest
                                    ' to 83 points of height. A 400 by 200 image (ratio 2) becomes
                                    ' 132 by 66; a square one becomes 83 by 83.
                                    If Img_Ratio > 1.59 Then
                                        Img_x = 132
                                        Img_y = 132 / Img_Ratio
                                    Else
                                        Img_y = 83
                                        Img_x = 83 * Img_Ratio
                                    End If

                                    Dim source As Bitmap = SourceImage.GetThumbnailImage(Img_x, Img_y, Nothing, IntPtr.Zero)
                                    ' GDI+ reads the picture from its stream, so the stream stays open until
                                    ' the thumbnail is made.
                                    SourceImageStream.Close()

                                    ' Every row writes its thumbnail to the same file, which is
                                    ' overwritten each time; embedding it with AddPicture lets the
                                    ' next row reuse the path.
                                    source.Save(Dossier_Appli + StringTable.ThumbnailFile(), Imaging.ImageFormat.Jpeg)
                                    With objBook.ActiveSheet
                                        ' The top offset is 69 points, just under the 67.5 point
                                        ' header, plus one image-row height per earlier data row.
                                        ' For row 5 with 85.5 point rows that gives 69 + 85.5 =
                                        ' 154.5.
                                        .Shapes.AddPicture(Dossier_Appli + StringTable.ThumbnailFile(), False, True, 2, (69 + (cpt1 - 4) * RowHeightImages), Img_x, Img_y)
                                    End With
                                    source.Dispose()

                                Else
                                    ' Column 1 gets a placeholder text when the picture file is
                                    ' missing, and a different one when images were declined.
                                    objSheet.Cells(cpt1, 1) = StringTable.MissingImageText()
                                End If
                            Else
                                objSheet.Cells(cpt1, 1) = StringTable.NoImageText()
                            End If

                            objSheet.Rows(1).WrapText = -4108
                            objSheet.Cells(1, 11).HorizontalAlignment = -4152

                            objSheet.Rows(cpt1).ShrinkToFit = True
                            objSheet.Rows(cpt1).WrapText = True

                            ' Column 2 takes grid column 17, the same value used in the picture
                            ' path.
                            objSheet.Cells(cpt1, 2) = DataGrid_Listes(17, i).Value

                            ' For j from 2 to 14, grid column j-1 (1 to 13) goes to sheet column
                            ' j+1 (3 to 15). Blank values are skipped, and sheet column 15 gets a
                            ' dedicated number format.
                            j = 2
                            Do
                                Dim Valeur As Object = DataGrid_Listes(j - 1, i).Value
                                If Valeur.ToString <> StringTable.BlankText() Then
                                    objSheet.Cells(cpt1, j + 1) = Valeur
                                    If j = 14 Then
                                        objSheet.Cells(cpt1, j + 1).NumberFormat = StringTable.NumberFormatCell()
                                    End If
                                End If
                                j += 1
                            Loop Until j = 15

                            ' Column 16 takes grid column 18, completing the 16 columns captioned
                            ' in row 3.
                            objSheet.Cells(cpt1, 16) = DataGrid_Listes(18, i).Value

                            objSheet.Range(StringTable.RowBorderStart() & cpt1 & StringTable.RowBorderEnd() & cpt1).Borders(9).Weight = 2

                        Else
                            ' A hidden grid row writes nothing and shifts all following rows up by
                            ' one.
                            row1 += 1

                        End If

                        ' The flag is cleared and pending UI events are processed, so a cancel
                        ' request made during the export is seen here, after the current row.
                        CancelPressed = False : Application.DoEvents()
                        If CancelPressed Then
                            ' Answering No moves i to the last index so the For loop ends after
                            ' this pass; answering Yes continues the export.
                            If MsgBox(StringTable.CancelQuestion(), MsgBoxStyle.Critical Or MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, StringTable.ExportTitle()) = MsgBoxResult.No Then i = DataGrid_Listes.Rows.Count - 1

                        End If
                    Next

                    CancelPressed = False
                    ' The totals block needs at least one written row; cpt1 stays 0 when every
                    ' grid row was hidden.
                    If cpt1 > 0 Then
                        ' Draws a left edge on each column range ending at the last data row, thin
                        ' on the first range and hairline (weight 1) on the others.
                        objSheet.Range(StringTable.ColumnBorder01() & cpt1).Borders(7).Weight = 2
                        objSheet.Range(StringTable.ColumnBorder02() & cpt1).Borders(7).Weight = 1
                        objSheet.Range(StringTable.ColumnBorder03() & cpt1).Borders(7).Weight = 1
                        objSheet.Range(StringTable.ColumnBorder04() & cpt1).Borders(7).Weight = 1
                        objSheet.Range(StringTable.ColumnBorder05() & cpt1).Borders(7).Weight = 1
                        objSheet.Range(StringTable.ColumnBorder06() & cpt1).Borders(7).Weight = 1
                        objSheet.Range(StringTable.ColumnBorder07() & cpt1).Borders(7).Weight = 1
                        objSheet.Range(StringTable.ColumnBorder08() & cpt1).Borders(7).Weight = 1
                        objSheet.Range(StringTable.ColumnBorder09() & cpt1).Borders(7).Weight = 1
                        objSheet.Range(StringTable.ColumnBorder10() & cpt1).Borders(7).Weight = 1
                        objSheet.Range(StringTable.ColumnBorder11() & cpt1).Borders(7).Weight = 1
                        objSheet.Range(StringTable.ColumnBorder12() & cpt1).Borders(7).Weight = 1
                        objSheet.Range(StringTable.ColumnBorder13() & cpt1).Borders(7).Weight = 1
                        objSheet.Range(StringTable.ColumnBorder14() & cpt1).Borders(7).Weight = 1
                        objSheet.Range(StringTable.ColumnBorder15() & cpt1).Borders(7).Weight = 1
                        objSheet.Range(StringTable.ColumnBorder16() & cpt1).Borders(7).Weight = 1
                        ' The four total cells in row cpt1 + 1 get thin frames, and the whole row
                        ' is made bold.
                        objSheet.Range(StringTable.TotalCell1() & (cpt1 + 1)).Borders(7).Weight = 2
                        objSheet.Range(StringTable.TotalCell1() & (cpt1 + 1)).Borders(9).Weight = 2
                        objSheet.Range(StringTable.TotalCell1() & (cpt1 + 1)).Borders(10).Weight = 2
                        objSheet.Range(StringTable.TotalCell2() & (cpt1 + 1) & StringTable.TotalRangeEnd() & (cpt1 + 1)).Borders(9).Weight = 2
                        objSheet.Range(StringTable.TotalCell2() & (cpt1 + 1)).Borders(7).Weight = 2
                        objSheet.Range(StringTable.TotalCell3() & (cpt1 + 1)).Borders(7).Weight = 2
                        objSheet.Range(StringTable.TotalCell4() & (cpt1 + 1)).Borders(7).Weight = 2
                        objSheet.Range(StringTable.TotalCell4() & (cpt1 + 1)).Borders(10).Weight = 2
                        objSheet.Range(StringTable.ColumnBorder16() & cpt1).Borders(10).Weight = 2
                        objSheet.Rows(cpt1 + 1).Font.Bold = True

                        ' Each total formula is its string-table prefix followed by the last data
                        ' row and a suffix, so the range grows with the export; with data in rows
                        ' 4 to 8, cpt1 is 8.
                        Dim sign_formula As String = cpt1.ToString & StringTable.FormulaSuffix()

                        objSheet.Range(StringTable.TotalCell1() & (cpt1 + 1)).Formula = StringTable.Formula1() & sign_formula
                        objSheet.Range(StringTable.TotalCell2() & (cpt1 + 1)).Formula = StringTable.Formula2() & sign_formula
                        objSheet.Range(StringTable.TotalCell3() & (cpt1 + 1)).Formula = StringTable.Formula3() & sign_formula
                        objSheet.Range(StringTable.TotalCell4() & (cpt1 + 1)).Formula = StringTable.Formula4() & sign_formula

                        If ListBox_Pays_Lots.SelectedItem <> StringTable.BlankText() Then
                            ' The title combines the selection, or the typed text when nothing is
                            ' selected, with the reworded year item and the row count cpt1 - 3;
                            ' rows 4 to 8 give 5.
                            objSheet.Cells(1, 1) = StringTable.TitleSpacer() & ListBox_Pays_Lots.SelectedItem.ToString.ToUpper & StringTable.NameSeparator() & ListBox_Années.SelectedItem.ToString.Replace(StringTable.ReplaceFrom(), StringTable.ReplaceTo()) & StringTable.CountPrefix() & (cpt1 - 3) & StringTable.FormulaSuffix()
                        Else
                            objSheet.Cells(1, 1) = StringTable.TitleSpacer() & ComboBox_Texte_Saisi.Text.ToUpper & StringTable.NameSeparator() & ListBox_Années.SelectedItem.ToString.Replace(StringTable.ReplaceFrom(), StringTable.ReplaceTo()) & StringTable.CountPrefix() & (cpt1 - 3) & StringTable.FormulaSuffix()
                        End If

                    Else

                        If ListBox_Pays_Lots.SelectedItem <> StringTable.BlankText() Then
                            ' With no exported rows the title ends with a fixed suffix instead of
                            ' a count.
                            objSheet.Cells(1, 1) = StringTable.TitleSpacer() & ListBox_Pays_Lots.SelectedItem.ToString.ToUpper & StringTable.NameSeparator() & ListBox_Années.SelectedItem.ToString.Replace(StringTable.ReplaceFrom(), StringTable.ReplaceTo()) & StringTable.EmptyTitleSuffix()
                        Else
                            objSheet.Cells(1, 1) = StringTable.TitleSpacer() & ComboBox_Texte_Saisi.Text.ToUpper & StringTable.NameSeparator() & ListBox_Années.SelectedItem.ToString.Replace(StringTable.ReplaceFrom(), StringTable.ReplaceTo()) & StringTable.EmptyTitleSuffix()
                        End If

                        objSheet.Rows(1).WrapText = -4108
                    End If

                    ' The second segment of Texte_Temp2 after splitting becomes the subtitle in
                    ' row 2.
                    Dim ImageTop = Split(Texte_Temp2, StringTable.SplitSeparator())

                    If ListBox_Recherches.SelectedItem <> StringTable.BlankText() Then
                        Dim suffixe = StringTable.BlankText()
                        ' The lot number is appended only if its box was enabled before the export
                        ' started, using the state saved at the top.
                        If GroupName2_Enabled Then suffixe = StringTable.NameSeparator() + Texte_NumeroLot.Text
                        objSheet.Cells(2, 1) = StringTable.TitleSpacer() & ImageTop(1).Replace(StringTable.ReplaceFrom(), StringTable.ReplaceTo()) + suffixe
                    End If

                    ' The date uses the long date format of the current culture.
                    objSheet.Cells(2, 16) = StringTable.DatePrefix() & Today.ToLongDateString

                    ' Excel becomes visible only now and the workbook is left open and unsaved for
                    ' the user.
                    objApp.Visible = True

                    Cursor = Cursors.Default

                    Label_ExportXLS2.Visible = False
                    ' Restores the controls disabled at the start; the lot-number box goes back to
                    ' its saved state, not simply to enabled.
                    ListBox_Pays_Lots.Enabled = True
                    ListBox_Années.Enabled = True
                    ListBox_Recherches.Enabled = True
                    CheckedList_Collections.Enabled = True
                    Bouton_Exportxls.Enabled = True
                    Bouton_Exportcsv.Enabled = True
                    ComboBox_Filtrer_Recherche.Enabled = True
                    DataGrid_Listes.Enabled = True
                    DataGrid_Listes.Visible = True
                    Texte_NumeroLot.Enabled = GroupName2_Enabled
                    TextBox_Résultat.Enabled = True
                    Exit Sub

' Reached on any runtime error after On Error. objApp is Nothing if Excel itself failed to start,
' and the same controls are restored as on success.
ErrorHandler:
                    ' Excel, started but not shown yet, is closed.
                    If objApp IsNot Nothing Then objApp.Quit()
                    MsgBox(StringTable.ErrorMessage(), MsgBoxStyle.Exclamation, StringTable.ExportTitle())
                    Label_ExportXLS2.Visible = False
                    ListBox_Pays_Lots.Enabled = True
                    ListBox_Années.Enabled = True
                    ListBox_Recherches.Enabled = True
                    CheckedList_Collections.Enabled = True
                    Bouton_Exportxls.Enabled = True
                    Bouton_Exportcsv.Enabled = True
                    ComboBox_Filtrer_Recherche.Enabled = True
                    DataGrid_Listes.Enabled = True
                    DataGrid_Listes.Visible = True
                    Texte_NumeroLot.Enabled = GroupName2_Enabled
                    TextBox_Résultat.Enabled = True
                    Cursor = Cursors.Default
                End If
            End If
        End If
    End Sub

End Class
