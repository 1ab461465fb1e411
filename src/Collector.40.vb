' Writes the rows of a DataGridView as an HTML table into a text file and returns that file's
' path. It also holds the album window's option handlers, the print-preview button, the frame-size
' combo and the text button. Most option handlers clear DeplacerWeb and rebuild whichever view
' TabControl_Albums shows, but only once zd is non-zero. The frame-size combo parses "width x
' height" into LCadre and HCadre and stores both in the registry. The text button alternates
' between filling and showing the MiseEnPage window and hiding it again. When it fills the window,
' it loads the page's texts into the shared Textes array and its stamps into Clef_Timbre.
Imports System.IO
Imports VB = Microsoft.VisualBasic

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These four values are only read in the shown code, by GenerateHtmlActivites, which prints
    ''' them as currency with two decimals at the top of the page.
    ''' </summary>
    Private MarqueLeft As Double
    Private MarqueRight As Double
    Private MarqueWidth As Double
    Private MarqueHeight As Double

    ''' <summary>
    ''' Builds the page in one pass: a block of coordinates, then a header row from the column
    ''' HeaderText values, then one row per grid row. Every cell in the table uses the same fixed
    ''' width and the same text limit as its column.
    ''' </summary>
    Public Function GenerateHtmlActivites(ByVal dgv As DataGridView) As Object

        ' Dossier_Appli is concatenated with the file name as it is, so it must already end with a
        ' path separator.
        Dim FichierHTML As String = Dossier_Appli & "fiche_presentation_activites.txt"

        ' Append is False, so each call replaces the previous file. Encoding.UTF8 makes the writer
        ' put a byte-order mark first.
        Dim sw As StreamWriter = New StreamWriter(FichierHTML, False, System.Text.Encoding.UTF8)

        sw.WriteLine("<!doctype html>")
        sw.WriteLine("<html>")
        sw.WriteLine("<head>")

        sw.WriteLine("<div class=""points"">")

        ' The first value is MarqueRight minus MarqueLeft; for example, 10 and 35.5 give 25.5, in
        ' the current culture's currency format. The two TriState.True arguments force a leading
        ' zero and show a negative difference in parentheses.
        sw.WriteLine("Coordonnées du carré: " & FormatCurrency(MarqueRight - MarqueLeft, 2, , TriState.True, TriState.True) & "<br>")
        sw.WriteLine("AX:" & FormatCurrency(MarqueLeft, 2, , TriState.True, TriState.True) & "<br>")
        sw.WriteLine("BX:" & FormatCurrency(MarqueRight, 2, , TriState.True, TriState.True) & "<br>")
        sw.WriteLine("BY:" & FormatCurrency(MarqueWidth, 2, , TriState.True, TriState.True) & "<br>")
        sw.WriteLine("CY:" & FormatCurrency(MarqueHeight, 2, , TriState.True, TriState.True) & "<br>")

        sw.WriteLine("</div>")

        Dim i_point, j_point As Integer

        ' Only indexes 1 to 6 are flagged, so grid column 0 and columns 7 to 12 are never written.
        ' A grid with more than 13 columns raises IndexOutOfRangeException when Entete is indexed.
        Dim Entete As Boolean()
        ReDim Entete(12)
        Entete(1) = True
        Entete(2) = True
        Entete(3) = True
        Entete(4) = True
        Entete(5) = True
        Entete(6) = True

        ' Each width is multiplied by 5 to give pixels, so column 4 gets "250px;" and column 2
        ' gets "180px;".
        Dim LargeurEntete As Integer()
        ReDim LargeurEntete(12)
        LargeurEntete(1) = 16
        LargeurEntete(2) = 36
        LargeurEntete(3) = 36
        LargeurEntete(4) = 50

        LargeurEntete(5) = 16
        LargeurEntete(6) = 16


        ' This is the maximum number of characters kept from each cell; column 1 keeps 10 and
        ' column 4 keeps 65.
        Dim LargeurLim As Integer()
        ReDim LargeurLim(12)
        LargeurLim(1) = 10
        LargeurLim(2) = 33
        LargeurLim(3) = 33
        LargeurLim(4) = 65

        LargeurLim(5) = 16
        LargeurLim(6) = 16

        sw.WriteLine("<div class=""article_click page_a4""><table class=""tableau_sommaire"">")

        sw.WriteLine("<tr>")

        Dim Row_Debut As Object

        For j_point = 0 To dgv.ColumnCount - 1

            If (Entete(j_point)) Then

                Dim Largeur_KS As Object = CStr(LargeurEntete(j_point) * 5) & "px;"

                sw.WriteLine("<th style=""" + Largeur_KS + """>")

                ' Columns 5 and 6 get an extra small-text div, opened once before the name and
                ' once after it.
                If (j_point >= 5) Then

                    sw.WriteLine("<div class=""texte"" style=""margin: 0px; font-size: 10px; overflow:hidden;"">")

                End If
                sw.WriteLine("<div class=""points"">")

                Dim NomColonne As String = dgv.Columns(j_point).HeaderText
                sw.WriteLine(NomColonne)

                sw.WriteLine("</div>")

                If (j_point >= 5) Then

                    sw.WriteLine("<div class=""texte"" style=""margin: 0px; font-size: 10px; overflow:hidden;"">")

                End If
                sw.WriteLine("</th>")

            End If

        Next
        sw.WriteLine("</tr>")

        ' Row_Debut is fixed to "<tr>" and is concatenated into every body cell's style attribute,
        ' right after the width.
        Row_Debut = ("" & "<tr>")

        For i_point = 0 To dgv.RowCount - 1

            sw.WriteLine("<tr>")

            For j_point = 0 To dgv.ColumnCount - 1

                If (Entete(j_point)) Then

                    Dim Largeur_KS As Object = CStr(LargeurEntete(j_point) * 5) & "px;"

                    sw.WriteLine("<th style=""" + Largeur_KS + Row_Debut + """>")
                    If (j_point >= 5) Then

                        sw.WriteLine("<div class=""texte"" style=""margin: 0px; font-size: 10px; overflow:hidden;"">")

                    End If

                    sw.WriteLine("<div class=""points"">")

                    ' A DBNull cell is replaced by an empty string in the grid itself, so
                    ' generating the page also changes the grid's data.
                    If IsDBNull(dgv(j_point, i_point).Value) Then

                        dgv(j_point, i_point).Value = ""

                    End If
                    ' VB.Left returns shorter text unchanged. A 40-character value in column 2
                    ' keeps its first 33 characters.
                    Dim StringLimited As String = VB.Left(dgv(j_point, i_point).Value, LargeurLim(j_point))

                    sw.WriteLine(StringLimited)

                    sw.WriteLine("</div>")

                    sw.WriteLine("</th>")

                End If

            Next

            sw.WriteLine("</tr>")

        Next

        ' This closes the table, its div, body and html in a single line after the last row.
        sw.WriteLine("</table></div></body></html>")


        sw.Flush()
        sw.Close()

        ' The path of the .txt file goes back as a String boxed in the Object return value.
        Return FichierHTML

    End Function

    ''' <summary>
    ''' This handler is bound to TabControl_Albums.SelectedIndexChanged, so switching tabs rebuilds
    ''' the newly shown view. Tab 3 gets no redraw here.
    ''' </summary>
    Private Sub ComboBoxTypeObjet_SelectedIndexChanged(ByVal e As Object, ByVal o As EventArgs) Handles TabControl_Albums.SelectedIndexChanged

        ' zd is 0 while the form loads, so control changes made during loading do not
        ' trigger a refresh.
        If zd <> 0 Then

            Me.Cursor = Cursors.WaitCursor
            ' Every redraw handler in this class sets DeplacerWeb to False before it rebuilds a
            ' view.
            DeplacerWeb = False

            ' Index 0 shows the album page, 1 the year listing, 2 the preview gallery.
            If TabControl_Albums.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If TabControl_Albums.SelectedIndex = 1 Then

                AfficheHTMLdePhotos()

            End If

            If TabControl_Albums.SelectedIndex = 2 Then

                ScannerVignettesPhotos()

            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' The numbering and frame check boxes redraw tabs 0, 1 and 2 when zd is non-zero; tab 3 is
    ''' left as it is.
    ''' </summary>
    Private Sub KeWeb_CheckBoxInsertQuestionnaires_CheckedChanged(ByVal e As Object, ByVal o As EventArgs) Handles cbNumerotation.CheckedChanged, cbCadre.CheckedChanged

        If zd <> 0 Then

            Me.Cursor = Cursors.WaitCursor
            DeplacerWeb = False

            If TabControl_Albums.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If TabControl_Albums.SelectedIndex = 1 Then

                AfficheHTMLdePhotos()

            End If

            If TabControl_Albums.SelectedIndex = 2 Then

                ScannerVignettesPhotos()

            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' The cbEnCollection toggle uses the same zd-gated redraw of tabs 0 to 2.
    ''' </summary>
    Private Sub KeWeb_CheckBoxRetourAlbums_CheckedChanged(ByVal e As Object, ByVal o As EventArgs) Handles cbEnCollection.CheckedChanged

        If zd <> 0 Then

            Me.Cursor = Cursors.WaitCursor
            DeplacerWeb = False

            If TabControl_Albums.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If TabControl_Albums.SelectedIndex = 1 Then

                AfficheHTMLdePhotos()

            End If

            If TabControl_Albums.SelectedIndex = 2 Then

                ScannerVignettesPhotos()

            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' A font change redraws only tabs 0 and 1, so the preview gallery on tab 2 keeps its old
    ''' thumbnails until something else rescans it.
    ''' </summary>
    Private Sub ComboBoxPolices_SelectedIndexChanged(ByVal e As Object, ByVal o As EventArgs) Handles ComboBox_Polices.SelectedIndexChanged

        If zd <> 0 Then

            Me.Cursor = Cursors.WaitCursor
            DeplacerWeb = False

            If TabControl_Albums.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If TabControl_Albums.SelectedIndex = 1 Then

                AfficheHTMLdePhotos()

            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' The background, framing and colour-value check boxes all share this handler, which redraws
    ''' tabs 0 and 1 only.
    ''' </summary>
    Private Sub ComboBoxCouleurs_SelectedIndexChanged(ByVal e As Object, ByVal o As EventArgs) Handles cbFondNoir.CheckedChanged, cbEncadrement.CheckedChanged, cB_Valeur_Couleur.CheckedChanged

        If zd <> 0 Then

            Me.Cursor = Cursors.WaitCursor
            DeplacerWeb = False
            If TabControl_Albums.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If TabControl_Albums.SelectedIndex = 1 Then

                AfficheHTMLdePhotos()

            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' This is bound to CheckBox_ToutVoir, not to a text box.
    ''' </summary>
    Private Sub TextBoxRechercher_TextChanged(ByVal e As Object, ByVal o As EventArgs) Handles CheckBox_ToutVoir.CheckedChanged

        If zd <> 0 Then

            Me.Cursor = Cursors.WaitCursor
            DeplacerWeb = False

            If TabControl_Albums.SelectedIndex = 0 Then

                If CheckBox_ToutVoir.Checked Then

                    ' With CheckBox_ToutVoir checked, the zoom (TrackBar1) jumps to its
                    ' maximum before the page is redrawn.
                    TrackBar1.Value = TrackBar1.Maximum

                End If

                AfficheHTML()

            End If

            If TabControl_Albums.SelectedIndex = 1 Then

                AfficheHTMLdePhotos()

            End If

            Me.Cursor = Cursors.Default

        End If
    End Sub

    Private Sub TimbresAlbum_SelectedIndexChanged(ByVal e As Object, ByVal o As EventArgs) Handles cbGrille.CheckedChanged

        ' The wait cursor is set before the zd test, but it is only reset inside it.
        Me.Cursor = Cursors.WaitCursor
        DeplacerWeb = False

        ' cbPhiligrane is always set to the opposite of cbGrille, even while
        ' loading.
        If cbGrille.CheckState = CheckState.Checked Then

            ' Changing cbPhiligrane raises its CheckedChanged handler, which redraws on its own
            ' when zd is non-zero. The redraw below then runs again.
            cbPhiligrane.CheckState = CheckState.Unchecked

        Else

            cbPhiligrane.CheckState = CheckState.Checked

        End If

        If zd <> 0 Then

            If TabControl_Albums.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If TabControl_Albums.SelectedIndex = 1 Then

                AfficheHTMLdePhotos()

            End If

            If TabControl_Albums.SelectedIndex = 2 Then

                ScannerVignettesPhotos()

            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' This handler serves the zoom TrackBar1. It redraws all three views, including the tab-2
    ''' thumbnail scan.
    ''' </summary>
    Private Sub NumericUpDownHauteurTexte_ValueChanged(ByVal e As Object, ByVal o As EventArgs) Handles TrackBar1.ValueChanged

        If zd <> 0 Then

            Me.Cursor = Cursors.WaitCursor
            DeplacerWeb = False

            If TabControl_Albums.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If TabControl_Albums.SelectedIndex = 1 Then

                AfficheHTMLdePhotos()

            End If

            If TabControl_Albums.SelectedIndex = 2 Then

                ScannerVignettesPhotos()

            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' This handler is also triggered indirectly when the frame combo sets cbCadreExt, or when
    ''' cbGrille flips cbPhiligrane.
    ''' </summary>
    Private Sub NumericUpDownHauteurPointAlbum_ValueChanged(ByVal e As Object, ByVal o As EventArgs) Handles cbCadreExt.CheckedChanged, cbPhiligrane.CheckedChanged

        If zd <> 0 Then
            Me.Cursor = Cursors.WaitCursor
            DeplacerWeb = False

            If TabControl_Albums.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If TabControl_Albums.SelectedIndex = 1 Then

                AfficheHTMLdePhotos()

            End If

            If TabControl_Albums.SelectedIndex = 2 Then

                ScannerVignettesPhotos()

            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' Toggling photos or zoom redraws tabs 0 and 1 only.
    ''' </summary>
    Private Sub TimbresTailleTimbre_SelectedIndexChanged(ByVal e As Object, ByVal o As EventArgs) Handles cbPhotos.CheckedChanged, cbZoom.CheckedChanged

        If zd <> 0 Then

            Me.Cursor = Cursors.WaitCursor
            DeplacerWeb = False

            If TabControl_Albums.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If TabControl_Albums.SelectedIndex = 1 Then

                AfficheHTMLdePhotos()

            End If

            Me.Cursor = Cursors.Default

        End If


    End Sub

    ''' <summary>
    ''' The text, title and page check boxes redraw tabs 0 and 1 only.
    ''' </summary>
    Private Sub NumericUpDownFontSize_ValueChanged(ByVal e As Object, ByVal o As EventArgs) Handles cbTextes.CheckedChanged, cbTitre.CheckedChanged, cbPage.CheckedChanged

        If zd <> 0 Then

            Me.Cursor = Cursors.WaitCursor
            DeplacerWeb = False

            If TabControl_Albums.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If TabControl_Albums.SelectedIndex = 1 Then

                AfficheHTMLdePhotos()

            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

    Private Sub Button2_Click(ByVal e As Object, ByVal o As EventArgs) Handles Bouton_ImpPage.Click

        ' Margins of 0.5 and an empty header and footer are written before any preview opens.
        My.Computer.Registry.SetValue(Cle_Application, "margin_top", "0.5")
        My.Computer.Registry.SetValue(Cle_Application, "margin_bottom", "0.5")
        My.Computer.Registry.SetValue(Cle_Application, "margin_left", "0.5")
        My.Computer.Registry.SetValue(Cle_Application, "margin_right", "0.5")

        My.Computer.Registry.SetValue(Cle_Application, "header", "")
        My.Computer.Registry.SetValue(Cle_Application, "footer", "")

        If TabControl_Albums.SelectedIndex = 0 Then

            WebBrowser_Pages.ShowPrintPreviewDialog()

        End If

        If TabControl_Albums.SelectedIndex = 1 Then

            WebBrowser_Photos.ShowPrintPreviewDialog()

        End If

        If TabControl_Albums.SelectedIndex = 2 Then

            WebBrowser_Aperçu.ShowPrintPreviewDialog()

        End If

        If TabControl_Albums.SelectedIndex = 3 Then

            ' Tab 3 overwrites the margins with 0 just before its own preview. These zeros stay
            ' stored until the next click writes 0.5 again.
            My.Computer.Registry.SetValue(Cle_Application, "margin_top", "0")
            My.Computer.Registry.SetValue(Cle_Application, "margin_bottom", "0")
            My.Computer.Registry.SetValue(Cle_Application, "margin_left", "0")
            My.Computer.Registry.SetValue(Cle_Application, "margin_right", "0")

            WebBrowser_Diaporama.ShowPrintPreviewDialog()

        End If

    End Sub

    Private Sub ComboBoxPagesEtapes_KeyPress(ByVal e As Object, ByVal o As System.Windows.Forms.KeyPressEventArgs) Handles ListBox_PagesAlbum.KeyPress

        ' Déclenche la recherche lorsqu'on presse Entrée
        If o.KeyChar = Chr(13) AndAlso ListBox_PagesAlbum.Text <> "" Then

            ' The selection handler is called directly with Nothing for both arguments, so it must
            ' not rely on its sender or event data.
            ListBox_PagesAlbum_SelectedIndexChanged(Nothing, Nothing)

            ' Afterwards the cursor is reset to the default and focus goes back to the list.
            Me.Cursor = Cursors.Default

            ListBox_PagesAlbum.Focus()

        End If

    End Sub

    ''' <summary>
    ''' KeyDown, KeyPress and KeyUp each rewrite the text from the current LCadre and HCadre. Typed
    ''' input is undone, so the size changes only by picking an item.
    ''' </summary>
    Private Sub TextBoxCoordonnees_KeyDown(ByVal e As Object, ByVal o As System.Windows.Forms.KeyEventArgs) Handles ComboBox_Cadre.KeyDown

        ComboBox_Cadre.Text = LCadre & " x " & HCadre

    End Sub

    Private Sub TextBoxCoordonnees_KeyPress(ByVal e As Object, ByVal o As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox_Cadre.KeyPress

        ComboBox_Cadre.Text = LCadre & " x " & HCadre

    End Sub

    Private Sub TextBoxCoordonnees_KeyUp(ByVal e As Object, ByVal o As System.Windows.Forms.KeyEventArgs) Handles ComboBox_Cadre.KeyUp

        ComboBox_Cadre.Text = LCadre & " x " & HCadre

    End Sub

    Private Sub TextBoxCoordonnees_SelectedIndexChanged(ByVal e As Object, ByVal o As EventArgs) Handles ComboBox_Cadre.SelectedIndexChanged

        ' Index 10 only unchecks cbCadreExt and leaves LCadre and HCadre unchanged. Every other
        ' index, including -1, parses the combo text.
        If ComboBox_Cadre.SelectedIndex = 10 Then

            cbCadreExt.Checked = False

        Else

            ' Setting cbCadreExt raises its CheckedChanged handler, which redraws when zd is
            ' non-zero and the state actually changed.
            cbCadreExt.Checked = True

            ' SplitX holds the 1-based position of " x ", or 0 when the separator is absent.
            Dim SplitX As Object = InStr(1, ComboBox_Cadre.Text, " x ")

            DeplacerWeb = False
            ' Expects "width x height". For "800 x 600", SplitX is 4, LCadre gets "800" and HCadre
            ' the rest after the separator, "600". Without " x ", Mid gets a length of -1 and
            ' throws; non-numeric parts throw on the Integer conversion.
            LCadre = Mid(ComboBox_Cadre.Text, 1, SplitX - 1)
            HCadre = Mid(ComboBox_Cadre.Text, SplitX + 3)

            ' Values are saved only after both parsed, so a bad entry leaves the stored frame size
            ' unchanged. They go under the names Collector.10 reads back at start.
            My.Computer.Registry.SetValue(Cle_Application, "Width_Cadre", LCadre)
            My.Computer.Registry.SetValue(Cle_Application, "Height_Cadre", HCadre)

        End If

        ' This redraw has no zd test, so it also runs while loading. Only tab 0 is refreshed.
        If TabControl_Albums.SelectedIndex = 0 Then

            AfficheHTML()

        End If


    End Sub

    Private Sub CollerTexte_Click(ByVal e As Object, ByVal o As EventArgs) Handles Bouton_Texte.Click

        ' Forcing tab 0 raises the tab-change handler, which redraws the page first if another tab
        ' was showing and zd is non-zero.
        TabControl_Albums.SelectedIndex = 0


        ' CptTextes alternates 0 and 1. The first click loads and shows MiseEnPage; the next stores
        ' the chosen text and hides it.
        CptTextes += 1

        If (CptTextes = 2) Then

            CptTextes = 0

        End If

        If (CptTextes = 0) Then

            ' TEXTE_Album receives Nothing when no text is selected in the window.
            TEXTE_Album = My.Forms.MiseEnPage.Liste_Textes.SelectedItem

            My.Forms.MiseEnPage.Label_ErreurTexte.Text = ""

            My.Forms.MiseEnPage.Hide()

        Else

            ' When SauvePaysLotAlbum equals Nothing, nothing is loaded or shown, yet CptTextes has
            ' already moved to 1. The next click then runs the hide branch.
            If (SauvePaysLotAlbum <> Nothing) Then

                SauvePaysLotAlbum = ListBox_PaysAlbum.SelectedItem

                Dim F4 As System.Data.OleDb.OleDbCommand
                Dim dr As System.Data.OleDb.OleDbDataReader

                Dim i_texte As Integer

                F4 = BddTimbres.CreateCommand

                ' The query is chosen by the list that contains the saved entry: country entries
                ' filter on RecherchePays and Pays, lot or theme entries on RechercheLot and
                ' lotalbum. The two special entries force the lot form, and later matches
                ' overwrite earlier ones.
                If (Liste_Pays.Items.IndexOf(SauvePaysLotAlbum) <> -1) Then

                    F4.CommandText = "SELECT * FROM PointsAlbum WHERE (RecherchePays=" + GetStringSQL(ListBox_PaysAlbum.Text) + " AND Pays=" + GetStringSQL(Trim(ListBox_PagesAlbum.Text)) + ");"

                End If

                If (Liste_Lots_Thèmes.Items.IndexOf(SauvePaysLotAlbum) <> -1) Then

                    F4.CommandText = "SELECT * FROM PointsAlbum WHERE (RechercheLot=" + GetStringSQL(ListBox_PaysAlbum.Text) + " AND lotalbum=" _
                    + GetStringSQL(Trim(ListBox_PagesAlbum.Text)) + ");"

                End If

                If (ListBox_PaysAlbum.SelectedItem = "Albums & autres" Or ListBox_PaysAlbum.SelectedItem = "Hab & textes") Then

                    F4.CommandText = "SELECT * FROM PointsAlbum WHERE (RechercheLot=" + GetStringSQL(ListBox_PaysAlbum.Text) + " AND lotalbum=" _
                    + GetStringSQL(Trim(ListBox_PagesAlbum.Text)) + ");"


                End If

                ' If none of the three tests matched, CommandText is still empty and ExecuteReader
                ' throws.
                dr = F4.ExecuteReader()

                My.Forms.MiseEnPage.Liste_Textes.Items.Clear()

                Do While dr.Read()

                    ' Textes is filled from row 1, because i_texte is incremented before use. Row
                    ' k matches list index k-1, and rows left from an earlier, longer load are not
                    ' cleared.
                    i_texte += 1

                    My.Forms.MiseEnPage.Liste_Textes.Items.Add(dr.GetString(1))

                    Textes(i_texte, 0) = dr.GetValue(0)
                    Textes(i_texte, 1) = dr.GetString(1)

                    ' Columns 2 to 4 may be NULL and are stored as empty strings. Columns 0 and 1
                    ' are read without a null check.
                    If Not IsDBNull(dr.GetValue(2)) Then

                        Textes(i_texte, 2) = dr.GetValue(2)

                    Else

                        Textes(i_texte, 2) = ""

                    End If

                    If Not IsDBNull(dr.GetValue(3)) Then

                        Textes(i_texte, 3) = dr.GetValue(3)

                    Else

                        Textes(i_texte, 3) = ""

                    End If

                    If Not IsDBNull(dr.GetValue(4)) Then

                        Textes(i_texte, 4) = dr.GetValue(4)

                    Else

                        Textes(i_texte, 4) = ""

                    End If

                Loop

                dr.Close()

                ' The stamps query picks its WHERE clause from the same three tests as the texts
                ' query.
                Dim F0 As System.Data.OleDb.OleDbCommand = BddTimbres.CreateCommand

                If (Liste_Pays.Items.IndexOf(SauvePaysLotAlbum) <> -1) Then

                    F0.CommandText = "SELECT * FROM TIMBRE WHERE (RecherchePays=" + GetStringSQL(ListBox_PaysAlbum.Text) + " AND Pays=" + GetStringSQL(Trim(ListBox_PagesAlbum.Text)) + ");"

                End If

                If (Liste_Lots_Thèmes.Items.IndexOf(SauvePaysLotAlbum) <> -1) Then

                    F0.CommandText = "SELECT * FROM TIMBRE WHERE (RechercheLot=" + GetStringSQL(ListBox_PaysAlbum.Text) + " AND lotalbum=" _
                    + GetStringSQL(Trim(ListBox_PagesAlbum.Text)) + ");"

                End If

                If (ListBox_PaysAlbum.SelectedItem = "Albums & autres" Or ListBox_PaysAlbum.SelectedItem = "Hab & textes") Then

                    F0.CommandText = "SELECT * FROM TIMBRE WHERE (RechercheLot=" + GetStringSQL(ListBox_PaysAlbum.Text) + " AND lotalbum=" _
                    + GetStringSQL(Trim(ListBox_PagesAlbum.Text)) + ");"


                End If

                Dim Rsd0 As System.Data.OleDb.OleDbDataReader = F0.ExecuteReader()

                My.Forms.MiseEnPage.Liste_Timbres_Page.Items.Clear()

                ' i_timbre starts at 1 and stops at 100. With 120 stamps, slots 1 to 99 hold the
                ' first rows and slot 100 ends with the last one, while the list still receives
                ' all 120.
                Dim i_timbre As Object = 1

                Do While Rsd0.Read()

                    My.Forms.MiseEnPage.Liste_Timbres_Page.Items.Add(Rsd0.GetString(0))

                    Clef_Timbre(i_timbre, 0) = Rsd0.GetValue(1)
                    Clef_Timbre(i_timbre, 1) = Rsd0.GetValue(2)
                    Clef_Timbre(i_timbre, 2) = Rsd0.GetValue(3)

                    i_timbre += 1

                    If (i_timbre > 100) Then i_timbre = 100

                Loop

                Rsd0.Close()

                If (My.Forms.MiseEnPage.Liste_Textes.Items.Count <> 0) Then

                    ' Takes the last two characters of the last text name as a number and adds
                    ' one, so a last item ending in "07" gives "Texte 08": the name the page-layout
                    ' window gives its texts ("Texte " and two digits), whose last two characters
                    ' it reads back the same way. Anything that is not numeric there throws
                    ' InvalidCastException.
                    My.Forms.MiseEnPage.TextBox_Prochain.Text = "Texte " & Format(CInt(VB.Right(My.Forms.MiseEnPage.Liste_Textes.Items(My.Forms.MiseEnPage.Liste_Textes.Items.Count - 1), 2)) + 1, "00")

                Else

                    My.Forms.MiseEnPage.TextBox_Prochain.Text = "Texte 00"

                End If

                My.Forms.MiseEnPage.TextBox_XYTexte.Text = ""
                My.Forms.MiseEnPage.TextBox_Texte.Text = ""

                ' m_Texte is the 1-based row in Textes for the selected text, or 0 when there is
                ' none.
                Dim m_Texte As Integer = 0

                ' Items.Clear above has just reset SelectedIndex to -1, so this branch runs
                ' whenever texts exist, and the stamp branch only runs when there are none.
                If ((My.Forms.MiseEnPage.Liste_Textes.SelectedIndex = -1) And (My.Forms.MiseEnPage.Liste_Textes.Items.Count > 0)) Then

                    If (TEXTE_Album <> "") Then

                        ' When TEXTE_Album is not in the list, the selection stays at -1, so
                        ' m_Texte ends up 0 and no style boxes are set.
                        My.Forms.MiseEnPage.Liste_Textes.SelectedItem = TEXTE_Album
                        m_Texte = My.Forms.MiseEnPage.Liste_Textes.SelectedIndex + 1

                    Else

                        My.Forms.MiseEnPage.Liste_Textes.SelectedIndex = 0
                        m_Texte = 1

                    End If

                Else

                    If (My.Forms.MiseEnPage.Liste_Timbres_Page.SelectedIndex = -1) Then

                        If (My.Forms.MiseEnPage.Liste_Timbres_Page.Items.Count <> 0) Then

                            My.Forms.MiseEnPage.Liste_Timbres_Page.SelectedIndex = 0

                        End If

                    End If

                End If

                If (StatusMEP <> "") Then

                    ' StatusMEP must hold " - " separators. Without one, InStr returns 0, Left
                    ' gets a length of -1 and throws. The separator is 3 characters long, so the
                    ' last and middle parts start 3 characters after its position.
                    My.Forms.MiseEnPage.ComboBox_Pas.SelectedItem = VB.Left(StatusMEP, InStr(StatusMEP, " - ") - 1)
                    My.Forms.MiseEnPage.ListBox_Couleur.SelectedItem = VB.Right(StatusMEP, StatusMEP.Length - InStrRev(StatusMEP, " - ") - 2)
                    ' For "5 - 12 - bleu", Pas gets "5" and Couleur gets Right(14-7-2) = "bleu".
                    ' Taille gets Mid from position 5 for 14-4-1-6 = 3 characters, "12 ". That
                    ' length comes from the Text of the two boxes just set, so it depends on those
                    ' selections having matched items.
                    My.Forms.MiseEnPage.ComboBox_Taille.SelectedItem = Mid(StatusMEP, InStr(StatusMEP, " - ") + 3, StatusMEP.Length - My.Forms.MiseEnPage.ListBox_Couleur.Text.Length - My.Forms.MiseEnPage.ComboBox_Pas.Text.Length - 6)

                End If

                If (m_Texte <> 0) Then

                    ' These flags are only ever set to True here, so boxes checked for an earlier
                    ' text stay checked. They are the bold, underline and italic marks of the
                    ' style column, as MiseEnPage.3 reads them.
                    If (InStr(Textes(m_Texte, 3), "Gras") <> 0) Then

                        My.Forms.MiseEnPage.cbGras.Checked = True

                    End If

                    If (InStr(Textes(m_Texte, 3), "Souligné") <> 0) Then

                        My.Forms.MiseEnPage.cbSouligné.Checked = True

                    End If

                    If (InStr(Textes(m_Texte, 3), "Italique") <> 0) Then

                        My.Forms.MiseEnPage.cbItalique.Checked = True

                    End If

                End If

                ' The window is placed at PointAlbum each time before it is shown.
                My.Forms.MiseEnPage.Location = PointAlbum

                My.Forms.MiseEnPage.Show()

            End If

        End If

    End Sub

End Class
