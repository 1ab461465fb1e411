Imports System.Data.OleDb
Imports System.IO

Partial Public Class Collector
    Inherits Form

    Private ImageTemplatePath As String
    Private PrevZoomActif As Boolean
    Private BddTimbres_Read As Boolean
    Private BddTimbres_Update As Boolean
    Private PrevImageRecadrable As Bitmap
    Private PrevImageGrilleRecadrePBX As Bitmap
    Private PrevZoneColl As Integer
    Private PrevZoneLine As Integer
    Private PrevZoneW As Integer
    Private PrevImgW As Integer
    Private PrevImgH As Integer
    Private PrevZoneH As Integer
    Private PrevImgCoefResWH As Double
    Private PrevImgCoefResWL As Double
    Private PrevImgCoefResHL As Double
    Private PrevImgMargX As Object
    Private PrevImgMargY As Object
    Private TypeZoom As String

#Region "Export MC"

    Private Sub Btn_ExportMCClick(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim CommandStock As OleDbCommand
        Dim k As Integer
        Dim MaxK As Integer
        Dim MontantSpec As Decimal, TimbreID As Decimal, TimbreSuppl As Decimal
        BtnFDR.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        CommandStock = BddTimbres.CreateCommand
        ' With an empty grid, MaxK is -1 and the loop never runs, but a transaction is still begun
        ' and committed.
        MaxK = DataGridTimbresSto.Rows.Count - 1
        ' The progress label is shown only for more than 301 rows.
        If MaxK > 300 Then
            Label_ExportMC.Visible = True
        End If
        BddTimbres_Read = True
        BddTimbres_Update = True
        Using BddTimbres
            ConnectBddTimbres = BddTimbres.BeginTransaction
            CommandStock.Connection = BddTimbres
            CommandStock.Transaction = ConnectBddTimbres
            For k = 0 To MaxK
                If DataGridTimbresSto.Rows(k).Visible Then
                    TimbreID = DataGridTimbresSto.Item(11, k).Value
                    MontantSpec = DataGridTimbresSto.Item(12, k).Value
                    ' Rows whose count in column 12 is zero or less get no insert and keep their
                    ' grid values.
                    If MontantSpec <= 0 Then
                        Continue For
                    End If
                    DataGridTimbresSto.Item(12, k).Value -= 1
                    MontantSpec -= 1
                    ' Example: TimbreID 100 and a count of 3 gives MontantSpec 2 after the
                    ' decrement, so TimbreSuppl is 102.
                    TimbreSuppl = TimbreID + MontantSpec
                    ' Column 13 becomes col5 × col11 + col6 × the new col12. The add handler
                    ' computes the same formula.
                    DataGridTimbresSto.Item(13, k).Value = DataGridTimbresSto.Item(5, k).Value * TimbreID + DataGridTimbresSto.Item(6, k).Value * MontantSpec
                    Clef_Lue = DataGridTimbresSto.Item(0, k).Value
                    'Insert suppl timbre
                    CommandStock.CommandText = "INSERT INTO Timbres (TimbreID, NbVols, PourValeur) VALUES (" &
                    TimbreSuppl.ToString & "," &
                    MontantSpec.ToString & ",'" &
                    Str(Clef_Lue)
                    CommandStock.ExecuteNonQuery()
                End If
                ' Runs at k = 1, 51, 101 and so on. DoEvents lets the cancel button's click set
                ' CancelPressed while the loop runs.
                If k Mod 50 = 1 Then
                    Application.DoEvents()
                    Label_ExportMC.Text = "Traitement ligne : " & k & " sur " & MaxK + 1 & "."
                    Label_ExportMC.Refresh()
                    If CancelPressed Then
                        ' The flag is cleared before asking, so a No answer resumes the loop and a
                        ' later click can ask again.
                        CancelPressed = False
                        If MsgBox("Attention, l'export n'est pas terminé." & vbCrLf &
                        "Si vous ne terminez pas ce processus, les timbres exportés seront supprimés." & vbCrLf &
                        "Etes-vous SUR de vouloir annuler ?", 4 + 32, "Arrêter la création de lot maître") = vbYes Then
                            ' Exit For still reaches Commit below, so rows inserted before the
                            ' cancel are kept.
                            Exit For
                        End If
                    End If

                End If
            Next k
            ' Reached only if no insert threw. An exception leaves through the Using block with
            ' the transaction uncommitted.
            ConnectBddTimbres.Commit()
            BddTimbres.Close()
        End Using
        BddTimbres = New OleDbConnection(ConnStr)
        BddTimbres.Open()
        LswDocDataBind_Fill()
        Label_ExportMC.Visible = False
        With Me
            .Cursor = Cursors.Default
        End With
        BtnFDR.Enabled = True
    End Sub

    Private Sub Btn_Ajouter_AccessClick(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim CommandAdd As OleDbCommand
        Dim Qte As Object
        Dim PortUn As Object
        Dim IDTimbre As Object
        Dim MontantTotal As Double
        Dim TimbreID As Double
        Dim MontantSPEC As Double
        Dim VF As Double
        Dim Enroul As Double
        Dim QteTheo As Double
        Dim TotalPH As Double
        Dim VFaciale As Double

        If DataGridTimbresSto.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        ' Champ must already be allocated with at least three slots. This holds the selected row's
        ' column 12 plus one.
        Champ(2) = DataGridTimbresSto.Item(12, DataGridTimbresSto.CurrentCell.RowIndex).Value + 1
        Clef_Lue = DataGridTimbresSto.Item(0, DataGridTimbresSto.CurrentCell.RowIndex).Value
        Qte = CDbl(Val(GetDoubleSQL(DataGridTimbresSto.Item(5, DataGridTimbresSto.CurrentCell.RowIndex).Value)))
        PortUn = CDbl(Val(GetDoubleSQL(DataGridTimbresSto.Item(6, DataGridTimbresSto.CurrentCell.RowIndex).Value)))
        IDTimbre = DataGridTimbresSto.Item(11, DataGridTimbresSto.CurrentCell.RowIndex).Value
        CommandAdd = BddTimbres.CreateCommand
        BddTimbres_Read = False
        'Ajoute 1 timbre de plus dans le bordereau, recalcule les totaux.
        Using BddTimbres
            ConnectBddTimbres = BddTimbres.BeginTransaction
            CommandAdd.Connection = BddTimbres
            CommandAdd.Transaction = ConnectBddTimbres
            Try
                BddTimbres_Read = True
                BddTimbres_Update = True
                Champ(2) = Int(GetDoubleSQL(Champ(2)))
                ' Example: IDTimbre 10, Qte 2, new count 3 and PortUn 0.5 give 10 × 2 + 3 × 0.5 =
                ' 21.5.
                MontantTotal = IDTimbre * Qte + Champ(2) * PortUn
                DataGridTimbresSto.Item(12, DataGridTimbresSto.CurrentCell.RowIndex).Value = CDec(Champ(2))
                CommandAdd.CommandText = "INSERT INTO Timbres (TimbreID, NbVols, PourValeur) VALUES (" &
                CStr(IDTimbre + Champ(2)) & "," &
                Champ(2) & ",'" &
                Str(Clef_Lue)
                CommandAdd.ExecuteNonQuery()
                ' For type index 10 only, a second insert and column 7 go into the same
                ' transaction.
                If LB_TimbresType.SelectedIndex = 10 Then
                    CommandAdd.CommandText = "INSERT INTO Documents_Cept_tmp (CeptID) values (" +
                    GetDoubleSQL(CStr(MontantTotal)) + ",'" + Str(Clef_Lue)
                    CommandAdd.ExecuteNonQuery()
                    DataGridTimbresSto.Item(7, DataGridTimbresSto.CurrentCell.RowIndex).Value = CDec(MontantTotal)
                End If
                ConnectBddTimbres.Commit()
                BddTimbres.Close()
            Catch Ex1 As Exception
                BddTimbres.Close()
            End Try
        End Using
        BddTimbres = New OleDbConnection(ConnStr)
        BddTimbres.Open()

        DataGridTimbresSto.Item(13, DataGridTimbresSto.CurrentCell.RowIndex).Value = CDec(DataGridTimbresSto.Item(11, DataGridTimbresSto.CurrentCell.RowIndex).Value * DataGridTimbresSto.Item(5, DataGridTimbresSto.CurrentCell.RowIndex).Value + DataGridTimbresSto.Item(12, DataGridTimbresSto.CurrentCell.RowIndex).Value * DataGridTimbresSto.Item(6, DataGridTimbresSto.CurrentCell.RowIndex).Value)
        TotalPH = 0
        MontantSPEC = 0
        VF = 0
        QteTheo = 0
        Enroul = 0
        VFaciale = 0
        TimbreID = 0
        Dim i As Integer
        Dim j As Integer
        ' Unlike the export, the totals include hidden rows. QteTheo minus VFaciale equals the sum
        ' of column 11. i and j count rows with a positive column 11 or column 12.
        For Each r As DataGridViewRow In DataGridTimbresSto.Rows
            'Get les montants.
            TimbreID += DataGridTimbresSto.Rows(r.Index).Cells(5).Value
            VF += DataGridTimbresSto.Rows(r.Index).Cells(6).Value
            QteTheo += DataGridTimbresSto.Rows(r.Index).Cells(11).Value
            QteTheo += DataGridTimbresSto.Rows(r.Index).Cells(12).Value
            VFaciale += DataGridTimbresSto.Rows(r.Index).Cells(12).Value
            If DataGridTimbresSto.Rows(r.Index).Cells(11).Value > 0 Then
                i += 1
            End If
            If DataGridTimbresSto.Rows(r.Index).Cells(12).Value > 0 Then
                j += 1
            End If
            MontantSPEC += DataGridTimbresSto.Rows(r.Index).Cells(13).Value
            'Total PH
            TotalPH += DataGridTimbresSto.Rows(r.Index).Cells(12).Value * DataGridTimbresSto.Rows(r.Index).Cells(6).Value
            Enroul += DataGridTimbresSto.Rows(r.Index).Cells(7).Value
        Next
        Dim Texte2 As Object
        Texte2 = ("")
        Me.Label_Selection.Text = " " + LB_Categorie.SelectedItem
        If LB_FDR.SelectedItems.Count = 1 Or LB_FDR.SelectedIndex = 0 Then
            ' Or evaluates both sides. Strings.Right needs the selected type text to be at least 5
            ' characters long, or the length is negative.
            Label_Selection.Text += " FdR N° " & CStr(LB_FDR.SelectedItem) & " FdR N° " & Strings.Right(LB_TimbresType.SelectedItem, CInt(LB_TimbresType.SelectedItem.ToString.Length) - 5)
        Else
            Dim st As String = " A "
            For Each fdr As String In LB_FDR.SelectedItems
                ' Compares as strings, so "9" ranks above "10". st ends as the lexically greatest
                ' selected item.
                If (fdr > st) Then
                    st = fdr
                End If
            Next
            Label_Selection.Text += " FdR N° " & CStr(LB_FDR.SelectedItem) & " à " & st & " FdR N° " & Strings.Right(LB_TimbresType.SelectedItem, CInt(LB_TimbresType.SelectedItem.ToString.Length) - 5)
        End If
        If LB_TimbresType.SelectedIndex = 15 Then
            Dim pause As String = TB_ExportMC.Text
            ' Assignment, not append: for index 15 the category and FdR text are dropped.
            Label_Selection.Text = " contenant : (" & pause & ")"
        End If
        If LB_TimbresType.SelectedIndex > 16 And LB_TimbresType.SelectedIndex < 31 Then
            Texte2 = " étiquette type " & TextBox_Etiquettes.Text & ")"
        End If
        ' Texte2 is empty outside indices 17–30, so the placeholder is simply removed.
        Label_Selection.Text = Label_Selection.Text.Replace("(N°s utilisés)", Texte2) & ": " & DataGridTimbresSto.RowCount
        Label_Selection.Text += ", pour une valeur faciale de " & FormatCurrency(TimbreID, 2, TriState.UseDefault, TriState.True, TriState.True)
        Label_Selection.Text += " et un prix unitaire de " & FormatCurrency(VF, 2, TriState.UseDefault, TriState.True, TriState.True)
        If LB_TimbresType.SelectedIndex = 9 Then
            Label_Selection.Text += "soit " & CStr(QteTheo) & "+" & CStr(QteTheo - VFaciale) & "(" & CStr(VFaciale) & ")"
            Label_Selection.Text += "pour " & CStr(i) & "(" & CStr(j) & ")"
            Label_Selection.Text += " et un total de " & FormatCurrency(MontantSPEC, 2, TriState.UseDefault, TriState.True, TriState.True)
            Label_Selection.Text += ", soit " & FormatCurrency(Enroul, 2, TriState.UseDefault, TriState.True, TriState.True)
        ElseIf LB_TimbresType.SelectedIndex = 10 Then
            Label_Selection.Text += "soit " & CStr(QteTheo) & "+" & CStr(QteTheo - VFaciale) & "(" & CStr(VFaciale) & ")"
            Label_Selection.Text += "par " & CStr(i) & "(" & CStr(j) & ")"
            Label_Selection.Text += " adresses et une valeur CEPT de " & FormatCurrency(MontantSPEC, 2, TriState.UseDefault, TriState.True, TriState.True)
            Label_Selection.Text += ", soit " & FormatCurrency(Enroul, 2, TriState.UseDefault, TriState.True, TriState.True)
        Else
            If LB_TimbresType.SelectedIndex <> 9 And LB_TimbresType.SelectedIndex <> 10 Then
                Label_Selection.Text += "soit " & CStr(QteTheo) & "+" & CStr(QteTheo - VFaciale) & "(" & CStr(VFaciale) & ")"
                Label_Selection.Text += "par " & CStr(i) & "(" & CStr(j) & ")"
                Label_Selection.Text += " adresses et une valeur CEPT de " & FormatCurrency(MontantSPEC, 2, TriState.UseDefault, TriState.True, TriState.True)
                ' Technical amount is MontantSPEC minus TotalPH, the sum of col12 × col6.
                Label_Selection.Text += ", soit " & FormatCurrency(MontantSPEC - TotalPH, 2, TriState.UseDefault, TriState.True, TriState.True) & " techniques et " & FormatCurrency(TotalPH, 2, TriState.UseDefault, TriState.True, TriState.True) & " affranchis"
                Label_Selection.Text += ", " & FormatCurrency(Enroul, 2, TriState.UseDefault, TriState.True, TriState.True)
            End If
        End If
        Texte_Temp2 = Label_Selection.Text
    End Sub

    Private Sub LinkLabelTimbre_LinkClicked(ByVal Sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim VisiteSite As String
        VisiteSite = e.Link.LinkData.ToString
        System.Diagnostics.Process.Start(VisiteSite)
    End Sub

    Private Sub PrevAgrandir(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' CptAgrandir toggles. A value of 1 grows the box, and the next call restores it and
        ' resets the counter to 0.
        If Not ChkAgrandir.Checked Then
            CptAgrandir += 1
            PrevZoneW = PrevComm.Width
            PrevZoneH = PrevComm.Height
            If CptAgrandir = 1 Then
                'On fait grandir le picturebox
                With PrevComm
                    .Location = New Point(15, 15)
                    Dim NvW, NvH, PasW, PasH
                    NvW = (TabControl1.Width - 25)
                    NvH = (TabControl1.Height - 25)
                    ' The untyped locals are Object. Each step is a Double that Size rounds, so
                    ' the final size can miss the target by a few pixels. Example: 300 to 580 wide
                    ' gives steps of 20.
                    PasW = (NvW - PrevZoneW) / 14
                    PasH = (NvH - PrevZoneH) / 14
                    Dim i As Integer
                    For i = 1 To 14
                        PrevComm.Size = New Size(PrevComm.Width + PasW, PrevComm.Height + PasH)
                    Next i
                End With
            Else
                With PrevComm
                    .Location = New Point(15, 15)
                    .Size = New Size(TabControl1.Width - 337, PrevPrint.Location.Y - 50)
                End With
                CptAgrandir = 0
            End If
        End If
    End Sub

    Private Function RetailleImage(ByVal Image1 As Image, ByVal XSup As Integer, ByVal YSup As Integer) As Image
        Dim MinX, MinY As Single
        MinX = XSup / 2
        MinY = YSup / 2
        ' Example: a 200×100 image with 120, 120 gives 320×220, with the original drawn at (60,
        ' 60) on black.
        Dim bm As New Bitmap(Image1.Width + XSup, Image1.Height + YSup)
        ' Image1 must be a Bitmap, or the cast of Clone fails.
        Dim bm1 As Bitmap = Image1.Clone
        Dim g As Graphics = Graphics.FromImage(bm)
        g.FillRectangle(Brushes.Black, 0, 0, bm1.Width + XSup, bm1.Height + YSup)
        g.DrawImage(bm1, MinX, MinY, bm1.Width, bm1.Height)
        Return bm
    End Function

    Private Sub PrevClick(ByVal Sender As Object, ByVal e As System.EventArgs)
        If (Sender.Tag = "1") Then
            LblType.Text = ToolTipPrev.GetToolTip(PrevComm).Replace("Zoom sur ", "")
            ' ImageLocation must be non-null here. Only files outside an \images\ folder and with
            ' a type chosen are measured.
            If InStr(PrevComm.ImageLocation.ToLower, "\images\") = 0 And Not CmbPrevType.SelectedIndex = -1 Then
                Dim FS As FileStream = Nothing
                Try
                    Dim ResHorizont As Integer, ResVertical As Integer, MaxImgWidth, MaxImgHeight
                    Dim DefaultDPI As Integer
                    DefaultDPI = PrevComm.Image.HorizontalResolution
                    ResHorizont = PrevComm.Image.Width
                    ResVertical = PrevComm.Image.Height
                    ' Example: 600 px at 300 dpi is 50.8 mm, truncated to 50, plus 4 gives 54.
                    MaxImgWidth = 4 + Int(ResHorizont * 25.4 / DefaultDPI)
                    MaxImgHeight = 4 + Int(ResVertical * 25.4 / DefaultDPI)
                    ' The stream is opened only to read the file length. A missing file throws
                    ' into the Catch, leaving the labels unchanged.
                    FS = New FileStream(PrevComm.ImageLocation, FileMode.Open)
                    Dim TailleMB = FS.Length
                    FS.Close()
                    If InStr(PrevComm.ImageLocation.ToLower, "\images\") = 0 Then
                        RatioImg.Text = "Image : " & Math.Ceiling(PrevDoc.Image.HorizontalResolution) & " dpi"
                        LblSizeTemplate.Text = CStr(MaxImgWidth) & " x " & CStr(MaxImgHeight)
                    Else
                        RatioImg.Text = ""
                    End If

                    If TypeZoom <> "" Then
                        SizeImg.Text = "Format : " & ResHorizont & " x " & ResVertical & " px (" & DefaultDPI & " dpi) soit " & (25.4 * ResHorizont / DefaultDPI).ToString("00,0") & " x " & (25.4 * ResVertical / DefaultDPI).ToString("00,0") & "mm, " & Format(TailleMB / 1024, "0,0") & "kB"
                    Else
                        SizeImg.Text = "Format : " & ResHorizont & " x " & ResVertical & " px (" & DefaultDPI & " dpi) soit " & (25.4 * ResHorizont / DefaultDPI).ToString("00,0") & " x " & (25.4 * ResVertical / DefaultDPI).ToString("00,0") & "mm, " & Format(TailleMB / 1024, "0,0") & "kB"
                    End If
                    CoulTemplate.Text = ""
                    LblType.Text &= " " & SizeImg.Text
                Catch ex As Exception
                    If IsNothing(FS) Then
                    Else
                        FS.Close()
                    End If
                End Try
            End If
        End If
        If (Sender.Tag = "2") Then
            LblType.Text = ToolTipPrev.GetToolTip(PrevPB_Recadrable).Replace("Zoom sur ", "")
        End If
        If ChkAgrandir.Checked And ImageTemplatePath <> "" And Not (IsNothing(PrevComm.Image)) Then
            PrevZoomTimbresL.BringToFront()
            PrevZoomTimbresL.Visible = True
            PrevPrint.Visible = False
            PrevComm.Cursor = Cursors.Cross
            PrevZoneW = PrevComm.Width
            PrevZoneH = PrevComm.Height
            Dim z1 As Double
            z1 = PrevZoneW / PrevZoneH
            PrevImgW = 120
            PrevImgH = 120

            ' One scale per axis, grid cells to pixels. The smaller one is kept for both so the
            ' grid fits, and the spare space is split as a margin.
            PrevImgCoefResWH = PrevZoneW / PrevZoneColl
            PrevImgCoefResWL = PrevZoneH / PrevZoneLine

            PrevImgCoefResHL = PrevZoneColl / PrevZoneLine
            ' Example: zone 600×400 with 30 columns and 10 lines gives 20 and 40. The ratio 3
            ' exceeds 1.5, so 20 is used and the vertical margin is (400 − 200) / 2 = 100.
            If PrevImgCoefResHL > z1 Then
                PrevImgCoefResWL = PrevImgCoefResWH
                PrevImgMargY = Int((PrevZoneH - (PrevZoneLine * PrevImgCoefResWL)) / 2)
                PrevImgMargX = 0
            Else
                PrevImgCoefResWH = PrevImgCoefResWL
                PrevImgMargX = Int((PrevZoneW - (PrevZoneColl * PrevImgCoefResWH)) / 2)
                PrevImgMargY = 0
            End If

            ' Adds a 60 px black border on each side of the croppable image.
            PrevImageGrilleRecadrePBX = RetailleImage(PrevImageRecadrable, PrevImgW, PrevImgH)
        End If
    End Sub

#End Region

End Class
