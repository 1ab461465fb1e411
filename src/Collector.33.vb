' Manages a stamp list grid backed by an OLE DB database, and the stamp picture preview on the
' form. The two grid toolbar handlers change the count in grid column 12. The subtract handler
' lowers it by one on each visible positive row, and the add handler raises it by one on the
' current row. Both write NombreTotal and NombreOblitere back inside a transaction on BddTimbres,
' then replace that connection with a newly opened one, because their Using block disposes it. The
' add handler also rebuilds the summary line in TextBox_Résultat from grid column totals and keeps
' it in Texte_Temp2. The picture handlers enlarge or restore PictureBox_Timbre on double-click,
' show its measured size on click, and in loupe mode compute the scale and margins that fit the
' PrevZoneColl by PrevZoneLine area into the box.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class Collector
    Inherits Form

    ''' <summary>
    ''' Loupe mode in PrevClick runs only when this path is non-empty.
    ''' </summary>
    Private ImageTemplatePath As String
    Private PrevZoomActif As Boolean
    ''' <summary>
    ''' Both database handlers set this and BddTimbres_Update to True just before their writes.
    ''' </summary>
    Private BddTimbres_Read As Boolean
    Private BddTimbres_Update As Boolean
    ''' <summary>
    ''' Picture that PrevClick pads with a black border into PrevImageGrilleRecadrePBX; it must be
    ''' set before loupe mode is used, since RetailleImage reads its size.
    ''' </summary>
    Private PrevImageRecadrable As Bitmap
    Private PrevImageGrilleRecadrePBX As Bitmap
    ''' <summary>
    ''' Horizontal and vertical extent of the area fitted into the picture box; their ratio decides
    ''' in PrevClick which side limits the scale.
    ''' </summary>
    Private PrevZoneColl As Integer
    Private PrevZoneLine As Integer
    Private PrevZoneW As Integer
    Private PrevImgW As Integer
    Private PrevImgH As Integer
    Private PrevZoneH As Integer
    ''' <summary>
    ''' PrevClick sets both WH and WL to the smaller of box width / PrevZoneColl and box height /
    ''' PrevZoneLine; PrevImgCoefResHL holds the area's aspect ratio.
    ''' </summary>
    Private PrevImgCoefResWH As Double
    Private PrevImgCoefResWL As Double
    Private PrevImgCoefResHL As Double
    ''' <summary>
    ''' Centering offsets in whole pixels from Int; PrevClick sets one of the two to 0.
    ''' </summary>
    Private PrevImgMargX As Object
    Private PrevImgMargY As Object
    Private TypeZoom As String

#Region "Export MC"

    ''' <summary>
    ''' Lowers column 12 by one in every visible row where it is positive, recomputes column 13 and
    ''' stores the new totals per row in a single transaction, then reopens the connection and
    ''' reloads the search.
    ''' </summary>
    Private Sub Btn_ExportMCClick(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ToolStripGrille_SoustraireOblitTous.Click
        Dim CommandStock As OleDbCommand
        Dim k As Integer
        Dim MaxK As Integer
        Dim MontantSpec As Decimal, TimbreID As Decimal, TimbreSuppl As Decimal
        Onglets.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        CommandStock = BddTimbres.CreateCommand
        ' MaxK is the last row index, so the progress label appears from 302 rows on.
        MaxK = DataGrid_Listes.Rows.Count - 1
        If MaxK > 300 Then
            Label_ExportMC.Visible = True
        End If
        BddTimbres_Read = True
        BddTimbres_Update = True
        ' Ending this Using block disposes the current BddTimbres, which is why a new connection
        ' is created and opened afterwards.
        Using BddTimbres
            ConnectBddTimbres = BddTimbres.BeginTransaction
            CommandStock.Connection = BddTimbres
            CommandStock.Transaction = ConnectBddTimbres
            For k = 0 To MaxK
                If DataGrid_Listes.Rows(k).Visible Then
                    TimbreID = DataGrid_Listes.Item(11, k).Value
                    MontantSpec = DataGrid_Listes.Item(12, k).Value
                    ' Rows whose count in column 12 is zero or less get no update and keep their
                    ' grid values.
                    If MontantSpec <= 0 Then
                        Continue For
                    End If
                    ' The grid cell and the local copy are both lowered first, so column 13 and
                    ' the UPDATE use the new count.
                    DataGrid_Listes.Item(12, k).Value -= 1
                    MontantSpec -= 1
                    ' Example: column 11 = 5, column 12 = 3, column 5 = 2, column 6 = 1.5 give
                    ' column 12 = 2, NombreTotal = 7 and column 13 = 2×5 + 1.5×2 = 13.
                    TimbreSuppl = TimbreID + MontantSpec
                    DataGrid_Listes.Item(13, k).Value = DataGrid_Listes.Item(5, k).Value * TimbreID + DataGrid_Listes.Item(6, k).Value * MontantSpec
                    Clef_Lue = DataGrid_Listes.Item(0, k).Value
                    'Mise à jour du timbre : le total (neufs + oblitérés) et les oblitérés
                    CommandStock.CommandText = "UPDATE Timbres SET NombreTotal = ?, NombreOblitere = ? WHERE Clef = ?"
                    ' OLE DB parameters are positional: the three "?" are filled in the order they
                    ' are added, so this order must match the SQL.
                    CommandStock.Parameters.Clear()
                    CommandStock.Parameters.AddWithValue("?", TimbreSuppl)
                    CommandStock.Parameters.AddWithValue("?", MontantSpec)
                    CommandStock.Parameters.AddWithValue("?", Clef_Lue)
                    CommandStock.ExecuteNonQuery()
                End If
                ' Runs at k = 1, 51, 101 and so on; DoEvents handles queued window messages so the
                ' label repaints and CancelPressed can change between checks.
                If k Mod 50 = 1 Then
                    Application.DoEvents()
                    ' Shows the zero-based index against the row count, e.g. "Traitement ligne :
                    ' 51 sur 400."
                    Label_ExportMC.Text = "Traitement ligne : " & k & " sur " & MaxK + 1 & "."
                    Label_ExportMC.Refresh()
                    If CancelPressed Then
                        ' The flag is cleared before asking, so answering No continues the loop
                        ' and a new cancel is needed to ask again.
                        CancelPressed = False
                        ' Style 4 + 32 is Yes/No buttons with a question icon; only Yes leaves the
                        ' loop.
                        If MsgBox("Attention, l'export n'est pas terminé." & vbCrLf &
                        "Si vous ne terminez pas ce processus, les timbres exportés seront supprimés." & vbCrLf &
                        "Etes-vous SUR de vouloir annuler ?", 4 + 32, "Arrêter la création de lot maître") = vbYes Then
                            ' Exit For still reaches Commit below, so rows updated before the
                            ' cancel are kept.
                            Exit For
                        End If
                    End If

                End If
            Next k
            ' Reached only if no update threw. An exception leaves through the Using block with
            ' the transaction uncommitted.
            ConnectBddTimbres.Commit()
            BddTimbres.Close()
        End Using
        ' Replaces the connection disposed by Using, leaving BddTimbres open for the reload and
        ' for later handlers.
        BddTimbres = New OleDbConnection(Textes_Grille_Timbre.ChaineConnexion())
        BddTimbres.Open()
        Lire_Timbres_Recherche()
        Label_ExportMC.Visible = False
        With Me
            .Cursor = Cursors.Default
        End With
        Onglets.Enabled = True
    End Sub

    ''' <summary>
    ''' Adds one to column 12 of the current row and stores NombreTotal and NombreOblitere (and Prix
    ''' for search index 10) in a transaction. It then recomputes column 13 and rebuilds the summary
    ''' text from totals over all grid rows.
    ''' </summary>
    Private Sub Btn_Ajouter_AccessClick(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ToolStripGrille_AjoutOblit.Click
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

        If DataGrid_Listes.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        ' Champ(2) holds the new count; Int inside the transaction truncates it to a whole number.
        Champ(2) = DataGrid_Listes.Item(12, DataGrid_Listes.CurrentCell.RowIndex).Value + 1
        Clef_Lue = DataGrid_Listes.Item(0, DataGrid_Listes.CurrentCell.RowIndex).Value
        ' Quantity and unit value pass through GetDoubleSQL and then Val, so text that Val cannot
        ' read as a number counts as 0.
        Qte = CDbl(Val(GetDoubleSQL(DataGrid_Listes.Item(5, DataGrid_Listes.CurrentCell.RowIndex).Value)))
        PortUn = CDbl(Val(GetDoubleSQL(DataGrid_Listes.Item(6, DataGrid_Listes.CurrentCell.RowIndex).Value)))
        IDTimbre = DataGrid_Listes.Item(11, DataGrid_Listes.CurrentCell.RowIndex).Value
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
                ' Example: column 11 = 5, column 5 = 2, column 6 = 1.5, column 12 = 3 give
                ' Champ(2) = 4, NombreTotal = 9, NombreOblitere = 4 and MontantTotal = 5×2 + 4×1.5
                ' = 16.
                MontantTotal = IDTimbre * Qte + Champ(2) * PortUn
                CommandAdd.CommandText = "UPDATE Timbres SET NombreTotal = ?, NombreOblitere = ? WHERE Clef = ?"
                CommandAdd.Parameters.Clear()
                CommandAdd.Parameters.AddWithValue("?", CDec(IDTimbre + Champ(2)))
                CommandAdd.Parameters.AddWithValue("?", CDec(Champ(2)))
                CommandAdd.Parameters.AddWithValue("?", Clef_Lue)
                CommandAdd.ExecuteNonQuery()
                ' For type index 10 only, a second update (the price) and column 7 go into the
                ' same transaction.
                If ListBox_Recherches.SelectedIndex = 10 Then
                    CommandAdd.CommandText = "UPDATE Timbres SET Prix = ? WHERE Clef = ?"
                    CommandAdd.Parameters.Clear()
                    CommandAdd.Parameters.AddWithValue("?", MontantTotal)
                    CommandAdd.Parameters.AddWithValue("?", Clef_Lue)
                    CommandAdd.ExecuteNonQuery()
                    DataGrid_Listes.Item(7, DataGrid_Listes.CurrentCell.RowIndex).Value = CDec(MontantTotal)
                End If
                ConnectBddTimbres.Commit()
                ' Column 12 changes only after Commit succeeds; on an exception the message is
                ' shown and the grid keeps its old count.
                DataGrid_Listes.Item(12, DataGrid_Listes.CurrentCell.RowIndex).Value = CDec(Champ(2))
                BddTimbres.Close()
            Catch Ex1 As Exception
                BddTimbres.Close()
                MsgBox(Ex1.Message, MsgBoxStyle.Exclamation)
            End Try
        End Using
        ' Same reopen as in the export handler, done whether the update succeeded or failed.
        BddTimbres = New OleDbConnection(Textes_Grille_Timbre.ChaineConnexion())
        BddTimbres.Open()

        ' Recomputed from the grid itself, so after a failed update it still reflects the
        ' unchanged count.
        DataGrid_Listes.Item(13, DataGrid_Listes.CurrentCell.RowIndex).Value = CDec(DataGrid_Listes.Item(11, DataGrid_Listes.CurrentCell.RowIndex).Value * DataGrid_Listes.Item(5, DataGrid_Listes.CurrentCell.RowIndex).Value + DataGrid_Listes.Item(12, DataGrid_Listes.CurrentCell.RowIndex).Value * DataGrid_Listes.Item(6, DataGrid_Listes.CurrentCell.RowIndex).Value)
        TotalPH = 0
        MontantSPEC = 0
        VF = 0
        QteTheo = 0
        Enroul = 0
        VFaciale = 0
        TimbreID = 0
        Dim i As Integer
        Dim j As Integer
        ' Sums run over every row, visible or hidden. The locals are reused as accumulators:
        ' TimbreID sums column 5, VF column 6, QteTheo columns 11 and 12, VFaciale column 12; i
        ' and j count rows with a positive column 11 or column 12.
        For Each r As DataGridViewRow In DataGrid_Listes.Rows
            'Get les montants.
            TimbreID += DataGrid_Listes.Rows(r.Index).Cells(5).Value
            VF += DataGrid_Listes.Rows(r.Index).Cells(6).Value
            QteTheo += DataGrid_Listes.Rows(r.Index).Cells(11).Value
            QteTheo += DataGrid_Listes.Rows(r.Index).Cells(12).Value
            VFaciale += DataGrid_Listes.Rows(r.Index).Cells(12).Value
            If DataGrid_Listes.Rows(r.Index).Cells(11).Value > 0 Then
                i += 1
            End If
            If DataGrid_Listes.Rows(r.Index).Cells(12).Value > 0 Then
                j += 1
            End If
            MontantSPEC += DataGrid_Listes.Rows(r.Index).Cells(13).Value
            'Total PH
            TotalPH += DataGrid_Listes.Rows(r.Index).Cells(12).Value * DataGrid_Listes.Rows(r.Index).Cells(6).Value
            Enroul += DataGrid_Listes.Rows(r.Index).Cells(7).Value
        Next
        Dim Texte2 As Object
        Texte2 = ("")
        Me.TextBox_Résultat.Text = " " + ListBox_Pays_Lots.SelectedItem
        ' With one year selected, or the first entry selected, a single number is shown; Right
        ' with Length − 5 drops the search item's first five characters.
        If ListBox_Années.SelectedItems.Count = 1 Or ListBox_Années.SelectedIndex = 0 Then
            TextBox_Résultat.Text += " FdR N° " & CStr(ListBox_Années.SelectedItem) & " FdR N° " & Strings.Right(ListBox_Recherches.SelectedItem, CInt(ListBox_Recherches.SelectedItem.ToString.Length) - 5)
        Else
            ' For several years, st ends as the greatest selected entry by string comparison,
            ' starting from " A ", and closes the range opened by the first selected item.
            Dim st As String = " A "
            For Each fdr As String In ListBox_Années.SelectedItems
                If (fdr > st) Then
                    st = fdr
                End If
            Next
            TextBox_Résultat.Text += " FdR N° " & CStr(ListBox_Années.SelectedItem) & " à " & st & " FdR N° " & Strings.Right(ListBox_Recherches.SelectedItem, CInt(ListBox_Recherches.SelectedItem.ToString.Length) - 5)
        End If
        If ListBox_Recherches.SelectedIndex = 15 Then
            Dim pause As String = ComboBox_Texte_Saisi.Text
            ' Plain assignment, so for index 15 the country and number text built above is
            ' discarded.
            TextBox_Résultat.Text = " contenant : (" & pause & ")"
        End If
        If ListBox_Recherches.SelectedIndex > 16 And ListBox_Recherches.SelectedIndex < 31 Then
            Texte2 = " étiquette type " & Texte_NumeroLot.Text & ")"
        End If
        ' Texte2 is empty outside indices 17–30, so the placeholder is simply removed. The tab
        ' parts the title from the figures, where the exports cut Texte_Temp2.
        TextBox_Résultat.Text = TextBox_Résultat.Text.Replace("(N°s utilisés)", Texte2) & ":" & vbTab & DataGrid_Listes.RowCount
        ' FormatCurrency with 2 decimals, negative amounts in parentheses and digit grouping.
        TextBox_Résultat.Text += ", pour une valeur faciale de " & FormatCurrency(TimbreID, 2, TriState.UseDefault, TriState.True, TriState.True)
        TextBox_Résultat.Text += " et un prix unitaire de " & FormatCurrency(VF, 2, TriState.UseDefault, TriState.True, TriState.True)
        If ListBox_Recherches.SelectedIndex = 9 Then
            ' QteTheo − VFaciale equals the column 11 sum; with sums of 20 (column 11) and 8
            ' (column 12) this prints "soit 28+20(8)".
            TextBox_Résultat.Text += "soit " & CStr(QteTheo) & "+" & CStr(QteTheo - VFaciale) & "(" & CStr(VFaciale) & ")"
            TextBox_Résultat.Text += "pour " & CStr(i) & "(" & CStr(j) & ")"
            TextBox_Résultat.Text += " et un total de " & FormatCurrency(MontantSPEC, 2, TriState.UseDefault, TriState.True, TriState.True)
            TextBox_Résultat.Text += ", soit " & FormatCurrency(Enroul, 2, TriState.UseDefault, TriState.True, TriState.True)
        ElseIf ListBox_Recherches.SelectedIndex = 10 Then
            TextBox_Résultat.Text += "soit " & CStr(QteTheo) & "+" & CStr(QteTheo - VFaciale) & "(" & CStr(VFaciale) & ")"
            TextBox_Résultat.Text += "par " & CStr(i) & "(" & CStr(j) & ")"
            TextBox_Résultat.Text += " adresses et une valeur CEPT de " & FormatCurrency(MontantSPEC, 2, TriState.UseDefault, TriState.True, TriState.True)
            TextBox_Résultat.Text += ", soit " & FormatCurrency(Enroul, 2, TriState.UseDefault, TriState.True, TriState.True)
        Else
            If ListBox_Recherches.SelectedIndex <> 9 And ListBox_Recherches.SelectedIndex <> 10 Then
                TextBox_Résultat.Text += "soit " & CStr(QteTheo) & "+" & CStr(QteTheo - VFaciale) & "(" & CStr(VFaciale) & ")"
                TextBox_Résultat.Text += "par " & CStr(i) & "(" & CStr(j) & ")"
                TextBox_Résultat.Text += " adresses et une valeur CEPT de " & FormatCurrency(MontantSPEC, 2, TriState.UseDefault, TriState.True, TriState.True)
                ' Example: MontantSPEC 50 and TotalPH 12 print 38 as techniques and 12 as
                ' affranchis.
                TextBox_Résultat.Text += ", soit " & FormatCurrency(MontantSPEC - TotalPH, 2, TriState.UseDefault, TriState.True, TriState.True) & " techniques et " & FormatCurrency(TotalPH, 2, TriState.UseDefault, TriState.True, TriState.True) & " affranchis"
                TextBox_Résultat.Text += ", " & FormatCurrency(Enroul, 2, TriState.UseDefault, TriState.True, TriState.True)
            End If
        End If
        Texte_Temp2 = TextBox_Résultat.Text
    End Sub

    ''' <summary>
    ''' Hands the link's LinkData text to Process.Start, which opens it with its associated program,
    ''' such as a browser for a web address.
    ''' </summary>
    Private Sub LinkLabelTimbre_LinkClicked(ByVal Sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim VisiteSite As String
        VisiteSite = e.Link.LinkData.ToString
        System.Diagnostics.Process.Start(VisiteSite)
    End Sub

    ''' <summary>
    ''' Each double-click alternates: the first grows the box toward the tab size, the next sets a
    ''' fixed size and resets CptAgrandir. Ignored while the loupe is checked.
    ''' </summary>
    Private Sub PrevAgrandir(ByVal Sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Timbre.DoubleClick
        If Not CheckBox_Loupe.Checked Then
            CptAgrandir += 1
            PrevZoneW = PictureBox_Timbre.Width
            PrevZoneH = PictureBox_Timbre.Height
            If CptAgrandir = 1 Then
                'On fait grandir le picturebox
                With PictureBox_Timbre
                    .Location = New Point(15, 15)
                    Dim NvW, NvH, PasW, PasH
                    NvW = (TabControl_Fiche.Width - 25)
                    NvH = (TabControl_Fiche.Height - 25)
                    ' The growth is split into 14 equal steps. Size takes integers, so each step
                    ' is rounded: 701 extra pixels give steps of 50.07, rounded to 50, ending 1 px
                    ' short.
                    PasW = (NvW - PrevZoneW) / 14
                    PasH = (NvH - PrevZoneH) / 14
                    Dim i As Integer
                    For i = 1 To 14
                        PictureBox_Timbre.Size = New Size(PictureBox_Timbre.Width + PasW, PictureBox_Timbre.Height + PasH)
                    Next i
                End With
            Else
                With PictureBox_Timbre
                    .Location = New Point(15, 15)
                    ' The restored size comes from the tab width and the PictureBox_Pochette
                    ' position, not from PrevZoneW and PrevZoneH.
                    .Size = New Size(TabControl_Fiche.Width - 337, PictureBox_Pochette.Location.Y - 50)
                End With
                CptAgrandir = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns a new bitmap larger by XSup and YSup, filled black, with the image drawn centred:
    ''' 100×80 with 120, 120 gives 220×200 with the image at (60, 60).
    ''' </summary>
    Private Function RetailleImage(ByVal Image1 As Image, ByVal XSup As Integer, ByVal YSup As Integer) As Image
        Dim MinX, MinY As Single
        MinX = XSup / 2
        MinY = YSup / 2
        Dim bm As New Bitmap(Image1.Width + XSup, Image1.Height + YSup)
        Dim bm1 As Bitmap = Image1.Clone
        Dim g As Graphics = Graphics.FromImage(bm)
        g.FillRectangle(Brushes.Black, 0, 0, bm1.Width + XSup, bm1.Height + YSup)
        g.DrawImage(bm1, MinX, MinY, bm1.Width, bm1.Height)
        Return bm
    End Function

    ''' <summary>
    ''' The clicked box's Tag picks the branch: "1" uses PictureBox_Timbre's tooltip and measures
    ''' its image, "2" uses PictureBox_Zoom's tooltip; the loupe setup at the end can run for
    ''' either.
    ''' </summary>
    Private Sub PrevClick(ByVal Sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Timbre.Click, PictureBox_Zoom.Click
        If (Sender.Tag = "1") Then
            Label_Photo.Text = ToolTip_Aide.GetToolTip(PictureBox_Timbre).Replace("Zoom sur ", "")
            ' Only files outside an \images\ folder and with a type chosen are measured (an empty
            ' picture has no location and no image: nothing is measured).
            If InStr(LCase(PictureBox_Timbre.ImageLocation), "\images\") = 0 And Not ComboBox_Cadre.SelectedIndex = -1 Then
                Dim FS As FileStream = Nothing
                Try
                    Dim ResHorizont As Integer, ResVertical As Integer, MaxImgWidth, MaxImgHeight
                    Dim DefaultDPI As Integer
                    ' Integer conversion rounds the Single resolution.
                    DefaultDPI = PictureBox_Timbre.Image.HorizontalResolution
                    ResHorizont = PictureBox_Timbre.Image.Width
                    ResVertical = PictureBox_Timbre.Image.Height
                    ' Proposed size is in millimetres plus 4: 600 px at 300 dpi is 50.8 mm, Int
                    ' gives 50, so 54.
                    MaxImgWidth = 4 + Int(ResHorizont * 25.4 / DefaultDPI)
                    MaxImgHeight = 4 + Int(ResVertical * 25.4 / DefaultDPI)
                    ' Opened only to read the file length; FileShare.ReadWrite lets it open while
                    ' another handle has the file open for writing.
                    FS = New FileStream(PictureBox_Timbre.ImageLocation, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Dim TailleMB = FS.Length
                    FS.Close()
                    If InStr(PictureBox_Timbre.ImageLocation.ToLower, "\images\") = 0 Then
                        Label_Résolution.Text = "Image : " & Math.Ceiling(PictureBox_Timbre.Image.HorizontalResolution) & " dpi"
                        TextBox_DimensionsProposées.Text = CStr(MaxImgWidth) & " x " & CStr(MaxImgHeight)
                    Else
                        Label_Résolution.Text = ""
                    End If

                    If TypeZoom <> "" Then
                        ' Size in kB is bytes / 1024, formatted without decimals.
                        SizeImg.Text = "Format : " & ResHorizont & " x " & ResVertical & " px (" & DefaultDPI & " dpi) soit " & (25.4 * ResHorizont / DefaultDPI).ToString("0.0") & " x " & (25.4 * ResVertical / DefaultDPI).ToString("0.0") & "mm, " & Format(TailleMB / 1024, "0,0") & "kB"
                    Else
                        SizeImg.Text = "Format : " & ResHorizont & " x " & ResVertical & " px (" & DefaultDPI & " dpi) soit " & (25.4 * ResHorizont / DefaultDPI).ToString("0.0") & " x " & (25.4 * ResVertical / DefaultDPI).ToString("0.0") & "mm, " & Format(TailleMB / 1024, "0,0") & "kB"
                    End If
                    CoulTemplate.Text = ""
                    Label_Photo.Text &= " " & SizeImg.Text
                Catch ex As Exception
                    ' Any failure ends the measuring silently: the stream is closed if it was
                    ' opened, and labels set before the failure keep their new text.
                    If IsNothing(FS) Then
                    Else
                        FS.Close()
                    End If
                End Try
            End If
        End If
        If (Sender.Tag = "2") Then
            Label_Photo.Text = ToolTip_Aide.GetToolTip(PictureBox_Zoom).Replace("Zoom sur ", "")
        End If
        ' Loupe setup needs the loupe checked, a template path and an image in PictureBox_Timbre.
        If CheckBox_Loupe.Checked And ImageTemplatePath <> "" And Not (IsNothing(PictureBox_Timbre.Image)) Then
            Panel_Zoom.BringToFront()
            Panel_Zoom.Visible = True
            PictureBox_Pochette.Visible = False
            PictureBox_Timbre.Cursor = Cursors.Cross
            PrevZoneW = PictureBox_Timbre.Width
            PrevZoneH = PictureBox_Timbre.Height
            Dim z1 As Double
            z1 = PrevZoneW / PrevZoneH
            ' A 120 px pad for RetailleImage, giving a 60 px black border on each side.
            PrevImgW = 120
            PrevImgH = 120

            PrevImgCoefResWH = PrevZoneW / PrevZoneColl
            PrevImgCoefResWL = PrevZoneH / PrevZoneLine

            ' Example: box 400×300 (z1 ≈ 1.33), area 800×400 (ratio 2): width limits, both factors
            ' become 0.5, PrevImgMargY = (300 − 200) / 2 = 50 and PrevImgMargX = 0.
            PrevImgCoefResHL = PrevZoneColl / PrevZoneLine
            If PrevImgCoefResHL > z1 Then
                PrevImgCoefResWL = PrevImgCoefResWH
                PrevImgMargY = Int((PrevZoneH - (PrevZoneLine * PrevImgCoefResWL)) / 2)
                PrevImgMargX = 0
            Else
                PrevImgCoefResWH = PrevImgCoefResWL
                PrevImgMargX = Int((PrevZoneW - (PrevZoneColl * PrevImgCoefResWH)) / 2)
                PrevImgMargY = 0
            End If

            PrevImageGrilleRecadrePBX = RetailleImage(PrevImageRecadrable, PrevImgW, PrevImgH)
        End If
    End Sub

#End Region

End Class
