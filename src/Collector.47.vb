' Part of the Collector main form. It runs the album slideshow and its full-screen window, filters
' and date-sorts the image grid DataGridView_BddImages, and keeps the layout in step with the
' window size. Starting the slideshow sets DiaporamaEnMarche and AlbumPage; Timer_3s then steps
' AlbumPage through ListBox_PagesAlbum, rendering each page with GenerateHtmlPage into
' WebBrowser_Diaporama. Leaving full screen calls the slideshow handler to stop it. Several layout
' steps key off Bouton_ImpPage's X position, which the browser's width follows. PROC_Trie_Par_date
' flips RunTimeSortingProprietes on each call, so the search box and the date column header get
' alternate sort directions.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft
Imports Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.IO
Imports System.Net.NetworkInformation

Partial Public Class Collector
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Path of the preview image that LoadPreview tries to show; it stays empty when neither a
    ''' country nor a lot is chosen.
    ''' </summary>
    Dim ze As String
    ''' <summary>
    ''' Slideshow state, compared with True by the timer and the start/stop button; as an Object
    ''' these comparisons are late-bound.
    ''' </summary>
    Private DiaporamaEnMarche As Object
    Private FontSelection As Object
    ''' <summary>
    ''' OngleActif and WindowInstanceID are joined with theMainPrefix and CollectorVersion by + to
    ''' rebuild the window title, late-bound since they are Object.
    ''' </summary>
    Private OngleActif As Object
    Private WindowInstanceID As Object
    ' Pieces of the window title put back when the slideshow or the full screen ends: the title
    ' that InitializeComponent gives the form, and no version suffix.
    Private theMainPrefix As String = "Collector"
    Private CollectorVersion As String = String.Empty
    ''' <summary>
    ''' Index in ListBox_PagesAlbum of the page the next timer tick shows; set to 0 when the
    ''' slideshow starts and wrapped to 0 after the last page.
    ''' </summary>
    Private AlbumPage As Integer
    ''' <summary>
    ''' Direction flag of PROC_Trie_Par_date, flipped on every call: False writes newest first, True
    ''' writes the reverse order.
    ''' </summary>
    Private RunTimeSortingProprietes As Boolean
    ''' <summary>
    ''' True while the form is the compact, topmost slideshow window; the full-screen button toggles
    ''' it.
    ''' </summary>
    Private DiaporamaFullscreen As Boolean

    ''' <summary>
    ''' Shows the PNG named after the chosen country from the 设置 folder under Dossier_Appli, or the
    ''' one named after the lot button's caption when a lot is chosen; that test runs second, so it
    ''' wins. With neither choice the path stays empty, File.Exists returns False and the picture
    ''' box is hidden. The label captions are then set to fixed texts.
    ''' </summary>
    Private Sub LoadPreview()
        Dim PaysChoisi = Choix_Pays
        Dim LotChoisi = Choix_Lot
        ze = ""
        If PaysChoisi <> "" Then
            ze = Dossier_Appli & "设置\" & PaysChoisi & ".png"
        End If
        If LotChoisi <> "" Then
            ze = Dossier_Appli & "设置\" & Button_ChoixSetup.Text & ".png"
        End If
        If File.Exists(ze) Then
            PictureBox1.Visible = True
            Dim mystream As New System.IO.FileStream(ze, FileMode.Open)
            PictureBox1.Image = Image.FromStream(mystream)
            mystream.Close()
        Else
            PictureBox1.Visible = False
        End If
        Label1.Text = "无"
        Label2.Text = "标题"
        Label3.Text = "目录"
        Label4.Text = "展示"
        Label5.Text = "幻灯片导航"
        Label3_3.Text = "显示关联图像"
        Label6_4.Text = "页面标题栏"
        Label18_3.Text = "导航"
        Label19.Text = "移动图像"
        Label11.Text = "移动标题"
        Label6_3.Text = "展示"
        Label2_3.Text = "标题"
        Label3_4.Text = "图像效果"
        Label5_3.Text = "移动标题"
        Label6_5.Text = "展示"
        Label2_4.Text = "标题"
    End Sub

    ''' <summary>
    ''' Runs on user edits of the keyword box, and only while zd is non-zero. Every row is first
    ''' made visible. A text containing RECH_DATE sorts the grid by date, oldest first. Otherwise
    ''' each keyword found in the upper-cased text hides the rows whose column 1 lacks it, so
    ''' several keywords narrow the grid together.
    ''' </summary>
    Private Sub ComboBox_RechercheMotCle_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox_RechercheMotCle.TextUpdate
        If zd <> 0 Then
            DataGridView_BddImages.ClearSelection()
            Panel1.Enabled = False
            Label_Encours.Text = "搜索中..."
            Dim i As Integer
            For i = 0 To DataGridView_BddImages.RowCount - 1
                DataGridView_BddImages.Rows(i).Visible = True
            Next
            ' InStr returns the match position, and any non-zero position counts as True. The box
            ' text is upper-cased, but the cell text is matched as stored with a case-sensitive
            ' binary compare.
            If InStr(ComboBox_RechercheMotCle.Text.ToUpper, "RECH_DATE", CompareMethod.Binary) Then
                For i = 0 To DataGridView_BddImages.RowCount - 1
                    DataGridView_BddImages.Rows(i).Visible = True
                Next
                If DataGridView_BddImages.RowCount Then
                    PROC_Trie_Par_date()
                    ' An empty date cell counts as Date.MinValue, so a blank first row never
                    ' triggers the second sort.
                    Dim date_debut = CDate(If(DataGridView_BddImages(6, 0).Value = "", Date.MinValue, DataGridView_BddImages(6, 0).Value))
                    Dim date_finale = CDate(If(DataGridView_BddImages(6, DataGridView_BddImages.RowCount - 1).Value = "", Date.MinValue, DataGridView_BddImages(6, DataGridView_BddImages.RowCount - 1).Value))
                    ' PROC_Trie_Par_date alternates its direction, and puts the rows without a
                    ' date after the dated ones, which counts them as the oldest. If the first
                    ' call left the newest row on top, a second call flips the grid so the dates
                    ' run oldest to newest.
                    If date_debut > date_finale Then
                        PROC_Trie_Par_date()
                    End If
                End If
            Else
                If InStr(ComboBox_RechercheMotCle.Text.ToUpper, "RECH_TITRE", CompareMethod.Binary) Then
                    For i = 0 To DataGridView_BddImages.RowCount - 1
                        If InStr(DataGridView_BddImages(1, i).Value, "RECH_TITRE", CompareMethod.Binary) = 0 Then
                            DataGridView_BddImages.Rows(i).Visible = False
                        End If
                    Next
                End If
                If InStr(ComboBox_RechercheMotCle.Text.ToUpper, "RECH_REF1", CompareMethod.Binary) Then
                    For i = 0 To DataGridView_BddImages.RowCount - 1
                        If InStr(DataGridView_BddImages(1, i).Value, "RECH_REF1", CompareMethod.Binary) = 0 Then
                            DataGridView_BddImages.Rows(i).Visible = False
                        End If
                    Next
                End If
                If InStr(ComboBox_RechercheMotCle.Text.ToUpper, "RECH_DESC", CompareMethod.Binary) Then
                    For i = 0 To DataGridView_BddImages.RowCount - 1
                        ' RECH_DESC keeps only rows whose column 1 holds RECH_DESC_PIC; a box text
                        ' of RECH_DESC_PIC also meets the DESC_PIC test below.
                        If InStr(DataGridView_BddImages(1, i).Value, "RECH_DESC_PIC", CompareMethod.Binary) = 0 Then
                            DataGridView_BddImages.Rows(i).Visible = False
                        End If
                    Next
                End If
                If InStr(ComboBox_RechercheMotCle.Text.ToUpper, "DESC_PIC", CompareMethod.Binary) Then
                    For i = 0 To DataGridView_BddImages.RowCount - 1
                        ' Only this test upper-cases the cell text, so DESC_PIC matches in any
                        ' case.
                        If InStr(DataGridView_BddImages(1, i).Value.ToString.ToUpper, "DESC_PIC", CompareMethod.Binary) = 0 Then
                            DataGridView_BddImages.Rows(i).Visible = False
                        End If
                    Next
                End If
                If InStr(ComboBox_RechercheMotCle.Text.ToUpper, "RECH_PHOTO", CompareMethod.Binary) Then
                    For i = 0 To DataGridView_BddImages.RowCount - 1
                        If InStr(DataGridView_BddImages(1, i).Value, "RECH_PHOTO", CompareMethod.Binary) = 0 Then
                            DataGridView_BddImages.Rows(i).Visible = False
                        End If
                        ' After the hide test, a row whose column 10 holds PHOTO_OK is shown
                        ' again, even if an earlier keyword hid it.
                        If InStr(DataGridView_BddImages(10, i).Value, "PHOTO_OK", CompareMethod.Binary) Then
                            DataGridView_BddImages.Rows(i).Visible = True
                        End If
                    Next
                End If
                ' Unlike the filters above, this one also shows every matching row, undoing hides
                ' made by earlier keywords.
                If InStr(ComboBox_RechercheMotCle.Text.ToUpper, "RECH_SOUTCHAPITRE", CompareMethod.Binary) Then
                    For i = 0 To DataGridView_BddImages.RowCount - 1
                        If InStr(DataGridView_BddImages(1, i).Value, "RECH_SOUTCHAPITRE", CompareMethod.Binary) = 0 Then
                            DataGridView_BddImages.Rows(i).Visible = False
                        Else
                            DataGridView_BddImages.Rows(i).Visible = True
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces every typed character with Chr(0): CStr of a Char is always one character long, so
    ''' the test never fails.
    ''' </summary>
    Private Sub OnlyLetters_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        If CStr(eventArgs.KeyChar) <> "" Then
            eventArgs.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' When the cell cursor leaves a row of DataGrid_Listes, that row's font goes back to regular
    ''' and the default cursor is restored.
    ''' </summary>
    Private Sub B_SortProprietes_Titre_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid_Listes.CellLeave
        DataGrid_Listes.CurrentRow.DefaultCellStyle.Font = New Drawing.Font(DataGrid_Listes.Font, FontStyle.Regular)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The same font reset for the row just left in DataGrid_Activités, without touching the
    ''' cursor.
    ''' </summary>
    Private Sub B_SortProprietes_ALT_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid_Activités.CellLeave
        DataGrid_Activités.CurrentRow.DefaultCellStyle.Font = New Drawing.Font(DataGrid_Activités.Font, FontStyle.Regular)
    End Sub

    Private Sub KeyWordsType_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        TextBox_RechercherGrille.Text = Trim(TextBox_RechercherGrille.Text.Replace(vbCrLf, "")) 'To stop case smart tag line break
        ' An empty box gets its placeholder caption back.
        If TextBox_RechercherGrille.Text = "" Then
            TextBox_RechercherGrille.Text = "筛选类型"
        End If
    End Sub

    ''' <summary>
    ''' Applies the chosen font family at 10 points, keeping the form's current style, and saves the
    ''' name. New FontFamily throws ArgumentException for a name that is not installed.
    ''' </summary>
    Private Sub FontChoice_DropDownClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox_Polices.DropDownClosed
        FontSelection = ComboBox_Polices.Text
        Dim FontSelect As New FontFamily(ComboBox_Polices.Text)
        My.Forms.Collector.Font = New Font(FontSelect, 10, My.Forms.Collector.Font.Style)
        ' The font is kept under the program's registry key, value "Police".
        My.Computer.Registry.SetValue(Cle_Application, "Police", FontSelection)
        Dim rmb As Object
        ' Clearing and then restoring the country selection raises SelectedIndexChanged even
        ' though the item is unchanged, so whatever depends on that selection is rebuilt with the
        ' new font.
        rmb = ListBox_PaysAlbum.SelectedItem
        ListBox_PaysAlbum.SelectedIndex = -1
        ListBox_PaysAlbum.SelectedItem = rmb
    End Sub

    ''' <summary>
    ''' Toggles the slideshow. Stopping restores the album tabs, the title and the navigation
    ''' buttons, then redisplays the selected page. Starting hides the tabs, shows the browser and
    ''' resets AlbumPage. The full-screen toggle calls this with Nothing arguments to stop the show.
    ''' </summary>
    Private Sub B_GenerateHTML_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Bouton_Feuilleter.Click
        ' The timer is started on both paths; the stop branch stops it again, so it keeps running
        ' only after a start.
        Timer_3s.Start()
        ' With no pages the button is disabled and the state is forced to running, so the branch
        ' below takes the stop path instead of starting an empty show.
        If ListBox_PagesAlbum.Items.Count < 1 Then
            Bouton_Feuilleter.Enabled = False
            DiaporamaEnMarche = True
        End If
        If DiaporamaEnMarche = True Then
            Timer_3s.Stop()
            DiaporamaEnMarche = False
            WebBrowser_Diaporama.SendToBack()
            WebBrowser_Diaporama.Visible = False
            TabControl_Albums.Visible = True
            TrackBar1.Visible = True
            Label_Slideshow.Visible = False
            Me.Refresh()
            ' The browser ends 3 pixels left of Bouton_ImpPage, the same rule used on resize and
            ' in full screen.
            WebBrowser_Diaporama.Width = Bouton_ImpPage.Location.X - 3
            Bouton_Feuilleter.Text = "开始幻灯片"
            Me.Text = theMainPrefix + OngleActif + CollectorVersion + WindowInstanceID
            If ListBox_PagesAlbum.Items.Count > 0 Then
                DIAPO_SUIVANT.Enabled = True
            End If
            ButtonImageFirst.Enabled = True
            Bouton_Pleinecran.Visible = False
            ButtonImageLast.Enabled = True
            ' Replays the page selection handler so the album view shows the selected page again.
            ListBox_PagesAlbum_SelectedIndexChanged(Nothing, Nothing)
            Exit Sub
        Else
            WebBrowser_Diaporama.Width = Bouton_ImpPage.Location.X - 3
            TabControl_Albums.Visible = False
            TrackBar1.Visible = False
            WebBrowser_Diaporama.BringToFront()
            WebBrowser_Diaporama.Visible = True
            Me.Text = "方案预览 - " & ListBox_PaysAlbum.SelectedItem
            Bouton_Feuilleter.Text = "退出幻灯片"
            DIAPO_SUIVANT.Enabled = False
            ButtonImageFirst.Enabled = False
            ButtonImageLast.Enabled = False
            Bouton_Pleinecran.Visible = True
            Bouton_Pleinecran.BringToFront()
            Me.Refresh()
            DiaporamaEnMarche = True
            ' The first tick therefore selects page 0.
            AlbumPage = 0
        End If
    End Sub

    ''' <summary>
    ''' Lays out the form on each size change. Above 1240 pixels wide, the grid spans the window and
    ''' columns 4 and 18 are shown, splitting the extra width: a 1400-pixel window gives a 1366
    ''' grid, and each column gets 110 + (1366 − 1210) / 2 = 188. Otherwise both columns are hidden
    ''' and the grid is fixed at 988.
    ''' </summary>
    Private Sub Collector_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.SizeChanged
        WebBrowser_Diaporama.Width = Bouton_ImpPage.Location.X - 3
        If Size.Width > 1240 Then
            ' The grid takes the window's width first, so the columns are sized from that width
            ' and not from the one it had before (the font's scaling grows the window first).
            DataGrid_Listes.Size = New Size(Size.Width - 34, DataGrid_Listes.Height)
            DataGrid_Listes.Columns(4).Visible = True
            DataGrid_Listes.Columns(4).Width = 110 + (DataGrid_Listes.Width - 1210) / 2
            DataGrid_Listes.Columns(18).Visible = True
            DataGrid_Listes.Columns(18).Width = 110 + (DataGrid_Listes.Width - 1210) / 2
            DataGrid_Listes.Location = New Point(GroupBox1.Location.X + 12, DataGrid_Listes.Location.Y)
            DataGrid_Listes.Refresh()
        Else
            DataGrid_Listes.Columns(4).Visible = False
            DataGrid_Listes.Columns(18).Visible = False
            DataGrid_Listes.Width = 988
            DataGrid_Listes.Location = New Point(Bouton_LOGI_Collector.Location.X, DataGrid_Listes.Location.Y)
            DataGrid_Listes.Refresh()
        End If
        If CheckBox_AjusterTaille.Checked = True Then
            ' Widens the button by half the width above 1026: a 1226-pixel window gives 164 + 100
            ' = 264.
            Bouton_ImpPage.Width = 164 + (Me.Size.Width - 1026) / 2
            Bouton_ImpPage.Location = New Point(TabControl_Albums.Location.X + 840, 22)
        End If
    End Sub

    ''' <summary>
    ''' Selects the page at AlbumPage, advances AlbumPage with wrap-around, and renders the page as
    ''' HTML with the current display options into WebBrowser_Diaporama. With three pages the ticks
    ''' show 0, 1, 2, 0 and so on. Any runtime error, such as an index past the list, jumps to the
    ''' end and skips that tick silently.
    ''' </summary>
    Private Sub Timer_AutoGenAlbum_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer_3s.Tick
        If DiaporamaEnMarche = True Then
            On Error GoTo finsimple
            ' The interval is half the TrackBar_Durée value in seconds, so a value of 6 gives 3000
            ' ms; it takes effect from the next tick.
            Timer_3s.Interval = TrackBar_Durée.Value * 1000 / 2
            ListBox_PagesAlbum.SelectedIndex = AlbumPage
            AlbumPage = AlbumPage + 1
            If AlbumPage = ListBox_PagesAlbum.Items.Count Then
                AlbumPage = 0
            End If
            Dim url As Object
            ' ListBox_PagesAlbum.Text is the item selected just above; TrackBar1's value is passed
            ' divided by 10.
            url = GenerateHtmlPage(Trim(ListBox_PagesAlbum.Text), ListBox_PaysAlbum.Text, cbNumerotation.Checked, cbEncadrement.Checked, cbFondNoir.Checked, cbPhotos.Checked, TrackBar1.Value / 10, cbCadre.Checked, cbGrille.Checked, cbTextes.Checked, cbZoom.Checked, cbCadreExt.Checked, cbTitre.Checked, cbPage.Checked, cbPhiligrane.Checked, cB_Valeur_Couleur.Checked)
            ' An empty result leaves the browser on its current page.
            If Len(url) > 0 Then
                WebBrowser_Diaporama.Navigate(New Uri(url))
            End If
        End If
finsimple:
    End Sub

    ''' <summary>
    ''' Toggles between a compact, topmost tool window sized from TrackBar1 and the 1024 × 768
    ''' sizable form. Entering moves Bouton_ImpPage 300 pixels right, so the browser grows by that
    ''' much; leaving moves it back, so the two shifts must stay paired.
    ''' </summary>
    Private Sub CheckBox_PreviewDYNAMIC_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Bouton_Pleinecran.Click
        If DiaporamaFullscreen = False Then
            Dim PictureBox1Width = Size.Width
            Me.AutoScroll = False
            Me.MinimumSize = New System.Drawing.Size(320, 320)
            ' At TrackBar1 value 38 the window is 825 × 1175; at 19 it is 415 × 588, the 587.5
            ' height being rounded to an Integer.
            Me.Size = New Size(820 * TrackBar1.Value / 38 + 5, 1175 * TrackBar1.Value / 38)
            Bouton_ImpPage.Visible = False
            GroupBox1.Visible = False
            Bouton_ImpPage.Location = New Point(Bouton_ImpPage.Location.X + 300, 22)
            WebBrowser_Diaporama.Width = Bouton_ImpPage.Location.X - 3
            WebBrowser_Diaporama.Refresh()
            Me.TopMost = True
            Me.Text = "方案预览 - " & ListBox_PaysAlbum.SelectedItem
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            DiaporamaFullscreen = True
            Bouton_Pleinecran.BackgroundImage = My.Resources.fullscreen_restore_32_pix
            Bouton_Pleinecran.BringToFront()
            Me.Refresh()
        Else
            Me.AutoScroll = True
            Me.MinimumSize = New System.Drawing.Size(1024, 768)
            Me.Size = New System.Drawing.Size(1024, 768)
            Me.TopMost = False
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable

            Me.Text = theMainPrefix + OngleActif + CollectorVersion + WindowInstanceID
            ' Stops the slideshow while the button is still shifted; the browser width it sets is
            ' set again after the shift back below.
            B_GenerateHTML_Click(Nothing, Nothing)
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            DiaporamaFullscreen = False
            Bouton_ImpPage.Location = New Point(Bouton_ImpPage.Location.X - 300, 22)
            WebBrowser_Diaporama.Width = Bouton_ImpPage.Location.X - 3
            WebBrowser_Diaporama.Refresh()
            Bouton_ImpPage.Visible = True
            GroupBox1.Visible = True
            TabControl_Albums.Visible = True
            Bouton_Pleinecran.BackgroundImage = My.Resources.mystatic
            Bouton_Pleinecran.SendToBack()
        End If
    End Sub

    ''' <summary>
    ''' Sorts by date when the clicked header sits at display position 4. The test uses
    ''' DisplayIndex, so reordering columns changes which header sorts. Each click flips the
    ''' direction.
    ''' </summary>
    Private Sub DataGridView_plan_ColumnHeaderMouseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView_BddImages.ColumnHeaderMouseClick
        If DataGridView_BddImages.Columns(eventArgs.ColumnIndex).DisplayIndex = 4 Then
            PROC_Trie_Par_date()
        End If
    End Sub

    ''' <summary>
    ''' Orders the grid by the date in column 6 by rewriting cell values, not by moving rows.
    ''' Columns 0 to 11 are copied first, and an insertion sort builds tblIndex(slot, 1) = source
    ''' row. The rows are then written back in that order or its reverse, chosen by
    ''' RunTimeSortingProprietes, which is then flipped. Column 3 is not written back.
    ''' </summary>
    Private Sub PROC_Trie_Par_date()
        '注 Trie par Date
        Dim nbr As Object
        nbr = DataGridView_BddImages.Rows.Count
        If nbr = 0 Then Exit Sub
        Dim i As Integer
        Dim c As Integer
        Dim elements(,) As String
        Dim tblDate() As Date
        Dim tblDate_sorted() As Date
        Dim l, temp As Integer
        Dim tblIndex(,) As Integer
        DataGridView_BddImages.ClearSelection()
        Panel1.Enabled = False
        Label_Statut.Text = "矫正：依日期排序"
        ReDim tblDate((nbr - 1))
        ReDim tblDate_sorted((nbr - 1))
        ReDim elements(nbr - 1, 11)
        ReDim tblIndex(nbr - 1, 1)
        'Trie le contenu de la colone0
        For i = 0 To nbr - 1
            For c = 0 To 11
                ' Slot 3 takes column 9's value; column 3 itself is never read or written here.
                If (c <> 3) Then
                    elements(i, c) = DataGridView_BddImages(c, i).Value
                Else
                    elements(i, c) = DataGridView_BddImages(9, i).Value
                End If
            Next
            tblIndex(i, 0) = i
        Next
        ' The keyword box is switched to its first entry during the sort and set back afterwards.
        temp = ComboBox_RechercheMotCle.SelectedIndex
        ComboBox_RechercheMotCle.SelectedIndex = 0
        For i = 0 To DataGridView_BddImages.RowCount - 1
            DataGridView_BddImages.Rows(i).Visible = True
        Next
        For i = 0 To (nbr - 1)
            ' Every row was just made visible, so only the empty-date test excludes rows here.
            If DataGridView_BddImages.Rows(i).Visible And DataGridView_BddImages(6, i).Value <> "" Then
                tblDate(i) = CDate(DataGridView_BddImages(6, i).Value)
                'Ordonner les dates
                For c = 0 To nbr - 1
                    ' tblDate_sorted starts with Date.MinValue in every slot. A date goes into the
                    ' first slot holding an earlier date, shifting the rest down, and setting c to
                    ' nbr − 1 ends the search; equal dates keep their row order. Example: with
                    ' rows 0: 2020-01-05, 1: blank, 2: 2021-03-01, row 0 lands in slot 0, then row
                    ' 2 takes slot 0 and pushes row 0 to slot 1.
                    If tblDate_sorted(c) < tblDate(i) Then
                        For l = (nbr - 2) To c Step -1
                            tblDate_sorted(l + 1) = tblDate_sorted(l)
                            tblIndex(l + 1, 1) = tblIndex(l, 1)
                        Next
                        tblDate_sorted(c) = tblDate(i)
                        tblIndex(c, 1) = i
                        c = nbr - 1
                    End If
                Next
            End If
        Next
        ' The rows without a date take the slots after the dated ones, in their own order.
        l = nbr
        ' Scanning from the end, each blank row takes the last free slot, so blanks keep their
        ' original order; in the example row 1 takes slot 2, giving the order 2, 0, 1.
        For i = (nbr - 1) To 0 Step -1
            If DataGridView_BddImages(6, i).Value = "" Then l -= 1 : tblIndex(l, 1) = i
        Next
        ' The first direction writes the slots in order: newest first, blanks last. The other
        ' walks the slots backwards: blanks first, then oldest to newest (rows 1, 0, 2 in the
        ' example).
        If False = RunTimeSortingProprietes Then
            RunTimeSortingProprietes = True
            For i = 1 To nbr
                DataGridView_BddImages(0, i - 1).Value = elements(tblIndex(i - 1, 1), 0)
                DataGridView_BddImages(1, i - 1).Value = elements(tblIndex(i - 1, 1), 1)
                DataGridView_BddImages(2, i - 1).Value = elements(tblIndex(i - 1, 1), 2)
                DataGridView_BddImages(4, i - 1).Value = elements(tblIndex(i - 1, 1), 4)
                DataGridView_BddImages(5, i - 1).Value = elements(tblIndex(i - 1, 1), 5)
                DataGridView_BddImages(6, i - 1).Value = elements(tblIndex(i - 1, 1), 6)
                DataGridView_BddImages(7, i - 1).Value = elements(tblIndex(i - 1, 1), 7)
                DataGridView_BddImages(8, i - 1).Value = elements(tblIndex(i - 1, 1), 8)
                DataGridView_BddImages(9, i - 1).Value = elements(tblIndex(i - 1, 1), 9)
                DataGridView_BddImages(10, i - 1).Value = elements(tblIndex(i - 1, 1), 10)
                DataGridView_BddImages(11, i - 1).Value = elements(tblIndex(i - 1, 1), 11)
            Next
            ComboBox_RechercheMotCle.SelectedIndex = temp
        Else
            RunTimeSortingProprietes = False
            For i = nbr To 1 Step -1
                DataGridView_BddImages(0, nbr - i).Value = elements(tblIndex(i - 1, 1), 0)
                DataGridView_BddImages(1, nbr - i).Value = elements(tblIndex(i - 1, 1), 1)
                DataGridView_BddImages(2, nbr - i).Value = elements(tblIndex(i - 1, 1), 2)
                DataGridView_BddImages(4, nbr - i).Value = elements(tblIndex(i - 1, 1), 4)
                DataGridView_BddImages(5, nbr - i).Value = elements(tblIndex(i - 1, 1), 5)
                DataGridView_BddImages(6, nbr - i).Value = elements(tblIndex(i - 1, 1), 6)
                DataGridView_BddImages(7, nbr - i).Value = elements(tblIndex(i - 1, 1), 7)
                DataGridView_BddImages(8, nbr - i).Value = elements(tblIndex(i - 1, 1), 8)
                DataGridView_BddImages(9, nbr - i).Value = elements(tblIndex(i - 1, 1), 9)
                DataGridView_BddImages(10, nbr - i).Value = elements(tblIndex(i - 1, 1), 10)
                DataGridView_BddImages(11, nbr - i).Value = elements(tblIndex(i - 1, 1), 11)
            Next
            ComboBox_RechercheMotCle.SelectedIndex = temp
        End If
        ' Rows whose column 7 holds RECH_EXA_OK get a GhostWhite background; all other rows get
        ' white.
        For i = 0 To (nbr - 1)
            If InStr(DataGridView_BddImages.Item(7, i).Value, "RECH_EXA_OK") <> 0 Then
                DataGridView_BddImages.Rows(i).DefaultCellStyle.BackColor = Color.GhostWhite
            Else
                DataGridView_BddImages.Rows(i).DefaultCellStyle.BackColor = Color.White
            End If
        Next
        DataGridView_BddImages.Refresh()
        ' Scrolls to show the last row, when that row is visible.
        If DataGridView_BddImages.Rows.Count - 1 >= 0 Then
            If DataGridView_BddImages.Rows(DataGridView_BddImages.Rows.Count - 1).Visible Then
                DataGridView_BddImages.FirstDisplayedScrollingRowIndex = DataGridView_BddImages.Rows.Count - 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the status icon in column 3 of each row, walking from the last row up. A visible row
    ''' whose column 7 holds RECH_EXA_OK gets a 20 × 14 thumbnail of the PNG named by column 9 in
    ''' the 设置 folder. If that file is missing and column 1 holds RECH_REF1, it gets a red icon
    ''' instead. Any exception ends the pass silently, leaving the rows above the failing one
    ''' unchanged.
    ''' </summary>
    Private Sub PROC_semaphore()
        Dim iconpath As String = Dossier_Appli & "设置\"
        Dim PhotoNOK As Bitmap = My.Resources.ir_green_i_image
        Dim upload_path As String
        Dim i As Integer
        Dim I1 As Integer
        I1 = DataGridView_BddImages.RowCount - 1
        Try
            If I1 >= 0 Then
                'Affectation des feux tricolores à chaque enregistrement
                For i = I1 To 0 Step -1
                    ' Each row starts from the green default, so a row that matches no marker
                    ' shows green.
                    DataGridView_BddImages(3, i).Value = My.Resources.ir_green_i_image
                    Dim STR_CONDITION As String = DataGridView_BddImages(7, i).Value
                    Dim CODIFICATION As String = DataGridView_BddImages(1, i).Value
                    If DataGridView_BddImages.Rows.Item(i).Visible And InStr(STR_CONDITION, "RECH_EXA_OK") Then
                        upload_path = iconpath + DataGridView_BddImages(9, i).Value + ".png"

                        If File.Exists(upload_path) = True Then
                            Dim mystream As New System.IO.FileStream(upload_path, FileMode.Open)
                            PhotoNOK = Image.FromStream(mystream)
                            mystream.Close()
                            DataGridView_BddImages(3, i).Value = PhotoNOK.GetThumbnailImage(20, 14, Nothing, Nothing)
                        ElseIf InStr(CODIFICATION, "RECH_REF1") Then
                            DataGridView_BddImages(3, i).Value = My.Resources.ir_red_image.GetThumbnailImage(16, 16, Nothing, Nothing)
                        End If
                    Else
                        ' These tests assign the same cell in turn, so when several markers match,
                        ' the last one wins.
                        If InStr(STR_CONDITION, "PHOTO_EN_COURS") Then
                            DataGridView_BddImages(3, i).Value = My.Resources.Woman_Work_In_Progress_Graphic_small.GetThumbnailImage(20, 14, Nothing, Nothing)
                        End If
                        If InStr(STR_CONDITION, "ERR_EXA_") Then
                            DataGridView_BddImages(3, i).Value = My.Resources.Button_Cancel_icon_modif.GetThumbnailImage(16, 16, Nothing, Nothing)
                        End If
                        If InStr(CODIFICATION, "RECH_SOUS_CHAPITRE") Then
                            DataGridView_BddImages(3, i).Value = My.Resources.Button_Cancel_icon_modif.GetThumbnailImage(16, 16, Nothing, Nothing)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Checks the selected collection item. It never unchecks anything, and with no selection
    ''' (index −1) it does nothing.
    ''' </summary>
    Private Sub CheckedListBox_AlbumChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        Dim Iindex As Integer = CheckedList_Collections.SelectedIndex
        If Iindex >= 0 Then
            CheckedList_Collections.SetItemChecked(Iindex, True)
        End If
    End Sub
End Class
