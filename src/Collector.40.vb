Imports System.IO
Imports VB = Microsoft.VisualBasic

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Zero while loading; the change handlers refresh nothing until it is nonzero.
    ''' </summary>
    Private EtatChargement As Integer

    Private MarqueLeft As Double
    Private MarqueRight As Double
    Private MarqueWidth As Double
    Private MarqueHeight As Double

    Private ReadOnly CleRegistreCadre As Object
    Private ReadOnly CleRegistreImpression As Object

    Public Function GenerateHtmlActivites(ByVal dgv As DataGridView) As Object

        ' Dossier_Appli is concatenated directly, so it must already end with a path separator.
        Dim FichierHTML As String = Dossier_Appli & "fiche_presentation_activites.txt"

        ' False overwrites any earlier report instead of appending.
        Dim sw As StreamWriter = New StreamWriter(FichierHTML, False, System.Text.Encoding.UTF8)

        sw.WriteLine("<!doctype html>")
        sw.WriteLine("<html>")
        sw.WriteLine("<head>")

        sw.WriteLine("<div class=""points"">")

        ' FormatCurrency uses the current culture's currency format with two decimals. Right 3.5
        ' and left 1 give 2.50 with the culture's symbol; negatives show in parentheses.
        sw.WriteLine("Coordonnées du carré: " & FormatCurrency(MarqueRight - MarqueLeft, 2, , TriState.True, TriState.True) & "<br>")
        sw.WriteLine("AX:" & FormatCurrency(MarqueLeft, 2, , TriState.True, TriState.True) & "<br>")
        sw.WriteLine("BX:" & FormatCurrency(MarqueRight, 2, , TriState.True, TriState.True) & "<br>")
        sw.WriteLine("BY:" & FormatCurrency(MarqueWidth, 2, , TriState.True, TriState.True) & "<br>")
        sw.WriteLine("CY:" & FormatCurrency(MarqueHeight, 2, , TriState.True, TriState.True) & "<br>")

        sw.WriteLine("</div>")

        Dim i_point, j_point As Integer

        Dim Entete As Boolean()
        ReDim Entete(12)
        Entete(1) = True
        Entete(2) = True
        Entete(3) = True
        Entete(4) = True
        Entete(5) = True
        Entete(6) = True

        Dim LargeurEntete As Integer()
        ReDim LargeurEntete(12)
        LargeurEntete(1) = 16
        LargeurEntete(2) = 36
        LargeurEntete(3) = 36
        LargeurEntete(4) = 50

        LargeurEntete(5) = 16
        LargeurEntete(6) = 16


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

            ' Only columns 1 to 6 are written; column 0 and columns 7 to 12 are skipped. A grid
            ' with more than 13 columns throws IndexOutOfRangeException here.
            If (Entete(j_point)) Then

                ' Width is the table value times 5, so column 2 gets "180px;".
                Dim Largeur_KS As Object = CStr(LargeurEntete(j_point) * 5) & "px;"

                sw.WriteLine("<th style=""" + Largeur_KS + """>")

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

                    ' DBNull cells are replaced with "" in the grid itself, not just in the
                    ' output.
                    If IsDBNull(dgv(j_point, i_point).Value) Then

                        dgv(j_point, i_point).Value = ""

                    End If
                    ' Cuts each cell to LargeurLim characters, so column 4 keeps at most 65
                    ' characters.
                    Dim StringLimited As String = VB.Left(dgv(j_point, i_point).Value, LargeurLim(j_point))

                    sw.WriteLine(StringLimited)

                    sw.WriteLine("</div>")

                    sw.WriteLine("</th>")

                End If

            Next

            sw.WriteLine("</tr>")

        Next

        sw.WriteLine("</table></div></body></html>")


        sw.Flush()
        sw.Close()

        ' The path is returned so the caller can load the page that was just written.
        Return FichierHTML

    End Function

    Private Sub ComboBoxTypeObjet_SelectedIndexChanged(ByVal e As Object, ByVal o As EventArgs)

        ' EtatChargement is 0 while the form loads, so control changes made during loading do not
        ' trigger a refresh.
        If EtatChargement <> 0 Then

            Me.Cursor = Cursors.WaitCursor
            ' DeplacerWeb is cleared before each refresh.
            DeplacerWeb = False

            ' Index 0 shows the HTML page, 1 the stamps, 2 the activities.
            If ComboBoxTypeObjet.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If ComboBoxTypeObjet.SelectedIndex = 1 Then

                AfficheTimbres()

            End If

            If ComboBoxTypeObjet.SelectedIndex = 2 Then

                AfficheActivites()

            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

    Private Sub KeWeb_CheckBoxInsertQuestionnaires_CheckedChanged(ByVal e As Object, ByVal o As EventArgs)

        If EtatChargement <> 0 Then

            Me.Cursor = Cursors.WaitCursor
            DeplacerWeb = False

            If ComboBoxTypeObjet.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If ComboBoxTypeObjet.SelectedIndex = 1 Then

                AfficheTimbres()

            End If

            If ComboBoxTypeObjet.SelectedIndex = 2 Then

                AfficheActivites()

            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

    Private Sub KeWeb_CheckBoxRetourAlbums_CheckedChanged(ByVal e As Object, ByVal o As EventArgs)

        If EtatChargement <> 0 Then

            Me.Cursor = Cursors.WaitCursor
            DeplacerWeb = False

            If ComboBoxTypeObjet.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If ComboBoxTypeObjet.SelectedIndex = 1 Then

                AfficheTimbres()

            End If

            If ComboBoxTypeObjet.SelectedIndex = 2 Then

                AfficheActivites()

            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

    Private Sub ComboBoxPolices_SelectedIndexChanged(ByVal e As Object, ByVal o As EventArgs)

        If EtatChargement <> 0 Then

            Me.Cursor = Cursors.WaitCursor
            DeplacerWeb = False

            ' Font, colour, stamp size, font size and search changes refresh only views 0 and 1;
            ' the activities view is left as is.
            If ComboBoxTypeObjet.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If ComboBoxTypeObjet.SelectedIndex = 1 Then

                AfficheTimbres()

            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

    Private Sub ComboBoxCouleurs_SelectedIndexChanged(ByVal e As Object, ByVal o As EventArgs)

        If EtatChargement <> 0 Then

            Me.Cursor = Cursors.WaitCursor
            DeplacerWeb = False
            If ComboBoxTypeObjet.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If ComboBoxTypeObjet.SelectedIndex = 1 Then

                AfficheTimbres()

            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

    Private Sub TextBoxRechercher_TextChanged(ByVal e As Object, ByVal o As EventArgs)

        If EtatChargement <> 0 Then

            Me.Cursor = Cursors.WaitCursor
            DeplacerWeb = False

            If ComboBoxTypeObjet.SelectedIndex = 0 Then

                If KeWeb_CheckBoxRecherchePage1.Checked Then

                    ' With KeWeb_CheckBoxRecherchePage1 checked, the page counter jumps to its
                    ' maximum before the page is redrawn.
                    KeWebNumericUpDownPagesTextes.Value = KeWebNumericUpDownPagesTextes.Maximum

                End If

                AfficheHTML()

            End If

            If ComboBoxTypeObjet.SelectedIndex = 1 Then

                AfficheTimbres()

            End If

            Me.Cursor = Cursors.Default

        End If
    End Sub

    Private Sub TimbresAlbum_SelectedIndexChanged(ByVal e As Object, ByVal o As EventArgs)

        ' The wait cursor is set before the EtatChargement test, but it is only reset inside it.
        Me.Cursor = Cursors.WaitCursor
        DeplacerWeb = False

        ' Timbres_Entree is always set to the opposite of KeWeb_CheckBoxViderLot1, even while
        ' loading.
        If KeWeb_CheckBoxViderLot1.CheckState = CheckState.Checked Then

            Timbres_Entree.CheckState = CheckState.Unchecked

        Else

            Timbres_Entree.CheckState = CheckState.Checked

        End If

        If EtatChargement <> 0 Then

            If ComboBoxTypeObjet.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If ComboBoxTypeObjet.SelectedIndex = 1 Then

                AfficheTimbres()

            End If

            If ComboBoxTypeObjet.SelectedIndex = 2 Then

                AfficheActivites()

            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

    Private Sub NumericUpDownHauteurTexte_ValueChanged(ByVal e As Object, ByVal o As EventArgs)

        If EtatChargement <> 0 Then

            Me.Cursor = Cursors.WaitCursor
            DeplacerWeb = False

            If ComboBoxTypeObjet.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If ComboBoxTypeObjet.SelectedIndex = 1 Then

                AfficheTimbres()

            End If

            If ComboBoxTypeObjet.SelectedIndex = 2 Then

                AfficheActivites()

            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

    Private Sub NumericUpDownHauteurPointAlbum_ValueChanged(ByVal e As Object, ByVal o As EventArgs)

        If EtatChargement <> 0 Then
            Me.Cursor = Cursors.WaitCursor
            DeplacerWeb = False

            If ComboBoxTypeObjet.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If ComboBoxTypeObjet.SelectedIndex = 1 Then

                AfficheTimbres()

            End If

            If ComboBoxTypeObjet.SelectedIndex = 2 Then

                AfficheActivites()

            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

    Private Sub TimbresTailleTimbre_SelectedIndexChanged(ByVal e As Object, ByVal o As EventArgs)

        If EtatChargement <> 0 Then

            Me.Cursor = Cursors.WaitCursor
            DeplacerWeb = False

            If ComboBoxTypeObjet.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If ComboBoxTypeObjet.SelectedIndex = 1 Then

                AfficheTimbres()

            End If

            Me.Cursor = Cursors.Default

        End If


    End Sub

    Private Sub NumericUpDownFontSize_ValueChanged(ByVal e As Object, ByVal o As EventArgs)

        If EtatChargement <> 0 Then

            Me.Cursor = Cursors.WaitCursor
            DeplacerWeb = False

            If ComboBoxTypeObjet.SelectedIndex = 0 Then

                AfficheHTML()

            End If

            If ComboBoxTypeObjet.SelectedIndex = 1 Then

                AfficheTimbres()

            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

    Private Sub Button2_Click(ByVal e As Object, ByVal o As EventArgs)

        ' Margins are written before the preview opens because the preview is shown with whatever
        ' is stored at that moment.
        My.Computer.Registry.SetValue(CleRegistreImpression, "margin_top", "0.5")
        My.Computer.Registry.SetValue(CleRegistreImpression, "margin_bottom", "0.5")
        My.Computer.Registry.SetValue(CleRegistreImpression, "margin_left", "0.5")
        My.Computer.Registry.SetValue(CleRegistreImpression, "margin_right", "0.5")

        My.Computer.Registry.SetValue(CleRegistreImpression, "header", "")
        My.Computer.Registry.SetValue(CleRegistreImpression, "footer", "")

        If ComboBoxTypeObjet.SelectedIndex = 0 Then

            PrintDocument1.ShowPrintPreviewDialog()

        End If

        If ComboBoxTypeObjet.SelectedIndex = 1 Then

            PrintDocument2.ShowPrintPreviewDialog()

        End If

        If ComboBoxTypeObjet.SelectedIndex = 2 Then

            PrintDocument4.ShowPrintPreviewDialog()

        End If

        If ComboBoxTypeObjet.SelectedIndex = 3 Then

            ' Runs after the 0.5 defaults above, so only this preview gets zero margins.
            My.Computer.Registry.SetValue(CleRegistreImpression, "margin_top", "0")
            My.Computer.Registry.SetValue(CleRegistreImpression, "margin_bottom", "0")
            My.Computer.Registry.SetValue(CleRegistreImpression, "margin_left", "0")
            My.Computer.Registry.SetValue(CleRegistreImpression, "margin_right", "0")

            PrintDocument3.ShowPrintPreviewDialog()

        End If

    End Sub

    Private Sub ComboBoxPagesEtapes_KeyPress(ByVal e As Object, ByVal o As System.Windows.Forms.KeyPressEventArgs)

        ' Déclenche la recherche lorsqu'on presse Entrée
        If o.KeyChar = Chr(13) AndAlso ComboBoxPagesEtapes.Text <> "" Then

            ' Called with Nothing arguments, so that handler must not read its sender or event
            ' data.
            NumericUpDownPagesEVENT_ValueChanged(Nothing, Nothing)

            Me.Cursor = Cursors.Default

            ComboBoxPagesEtapes.Focus()

        End If

    End Sub

    Private Sub TextBoxCoordonnees_KeyDown(ByVal e As Object, ByVal o As System.Windows.Forms.KeyEventArgs)

        ' Every key event rewrites the text from LCadre and HCadre, so typed input never stays;
        ' the size only changes through the list selection.
        TextBoxCoordonnees.Text = LCadre & " x " & HCadre

    End Sub

    Private Sub TextBoxCoordonnees_KeyPress(ByVal e As Object, ByVal o As System.Windows.Forms.KeyPressEventArgs)

        TextBoxCoordonnees.Text = LCadre & " x " & HCadre

    End Sub

    Private Sub TextBoxCoordonnees_KeyUp(ByVal e As Object, ByVal o As System.Windows.Forms.KeyEventArgs)

        TextBoxCoordonnees.Text = LCadre & " x " & HCadre

    End Sub

    Private Sub TextBoxCoordonnees_SelectedIndexChanged(ByVal e As Object, ByVal o As EventArgs)

        If TextBoxCoordonnees.SelectedIndex = 10 Then

            ComboBoxCoordonnees.Checked = False

        Else

            ComboBoxCoordonnees.Checked = True

            Dim SplitX As Object = InStr(1, TextBoxCoordonnees.Text, " x ")

            DeplacerWeb = False
            ' Expects "width x height". For "800 x 600", SplitX is 4, LCadre gets "800" and HCadre
            ' the three characters after the separator, "600". Without " x ", Mid gets a length of
            ' -1 and throws; non-numeric parts throw on the Integer conversion.
            LCadre = Mid(TextBoxCoordonnees.Text, 1, SplitX - 1)
            HCadre = Mid(TextBoxCoordonnees.Text, SplitX + 3, 3)

            ' Values are saved only after both parsed, so a bad entry leaves the stored frame size
            ' unchanged.
            My.Computer.Registry.SetValue(CleRegistreCadre, "LargeurCadre", LCadre)
            My.Computer.Registry.SetValue(CleRegistreCadre, "HauteurCadre", HCadre)

        End If

        If ComboBoxTypeObjet.SelectedIndex = 0 Then

            AfficheHTML()

        End If


    End Sub

    Private Sub CollerTexte_Click(ByVal e As Object, ByVal o As EventArgs)

        ' Setting this may fire ComboBoxTypeObjet_SelectedIndexChanged, which refreshes the HTML
        ' view before anything else here runs.
        ComboBoxTypeObjet.SelectedIndex = 0


        ' CptTextes alternates 0 and 1. The first click loads and shows Rédaction; the next stores
        ' the chosen text and hides it.
        CptTextes += 1

        If (CptTextes = 2) Then

            CptTextes = 0

        End If

        If (CptTextes = 0) Then

            TEXTE_Album = Rédaction.KeWebComboBoxTextesImages.SelectedItem

            Rédaction.KeWeb_ComboBoxRecherche.Text = ""

            Rédaction.Hide()

        Else

            ' For a String, "<> Nothing" is also false for "", so an empty saved selection skips
            ' loading. The test sees the previous value, which is replaced on the next line.
            If (SauvePaysLotAlbum <> Nothing) Then

                SauvePaysLotAlbum = TimbresPaysIndex.SelectedItem

                Dim F4 As System.Data.OleDb.OleDbCommand
                Dim dr As System.Data.OleDb.OleDbDataReader

                Dim i_texte As Integer

                F4 = BddTimbres.CreateCommand

                If (PaysIndex.Items.IndexOf(SauvePaysLotAlbum) <> -1) Then

                    F4.CommandText = "SELECT * FROM PointsAlbum WHERE (RecherchePays='" + GetStringSQL(TimbresPaysIndex.Text) + "' OR Pays='" + GetStringSQL(Trim(TextBoxRecherchePays.Text)) + "');"

                End If

                If (LotAlbumIndex.Items.IndexOf(SauvePaysLotAlbum) <> -1) Then

                    F4.CommandText = "SELECT * FROM PointsAlbum WHERE (RechercheLot='" + GetStringSQL(TimbresPaysIndex.Text) + "' OR lotalbum='" _
                    + GetStringSQL(Trim(TextBoxRecherchePays.Text)) + "');"

                End If

                ' This test runs last, so for these two entries it overrides whichever query was
                ' chosen above. If none of the three tests match, CommandText stays empty.
                If (TimbresPaysIndex.SelectedItem = "Albums & autres" Or TimbresPaysIndex.SelectedItem = "Hab & textes") Then

                    F4.CommandText = "SELECT * FROM PointsAlbum WHERE (RechercheLot='" + GetStringSQL(TimbresPaysIndex.Text) + "' OR lotalbum='" _
                    + GetStringSQL(Trim(TextBoxRecherchePays.Text)) + "');"


                End If

                dr = F4.ExecuteReader()

                Rédaction.KeWebComboBoxTextesImages.Items.Clear()

                Do While dr.Read()

                    ' Rows start at 1, leaving row 0 unused; Textes must already be dimensioned
                    ' for every row the query returns. m_Texte below relies on this offset.
                    i_texte += 1

                    Rédaction.KeWebComboBoxTextesImages.Items.Add(dr.GetString(1))

                    Textes(i_texte, 0) = dr.GetValue(0)
                    Textes(i_texte, 1) = dr.GetString(1)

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

                Dim F0 As System.Data.OleDb.OleDbCommand = BddTimbres.CreateCommand

                If (PaysIndex.Items.IndexOf(SauvePaysLotAlbum) <> -1) Then

                    F0.CommandText = "SELECT * FROM TIMBRE WHERE (RecherchePays='" + GetStringSQL(TimbresPaysIndex.Text) + "' OR Pays='" + GetStringSQL(Trim(TextBoxRecherchePays.Text)) + "');"

                End If

                If (LotAlbumIndex.Items.IndexOf(SauvePaysLotAlbum) <> -1) Then

                    F0.CommandText = "SELECT * FROM TIMBRE WHERE (RechercheLot='" + GetStringSQL(TimbresPaysIndex.Text) + "' OR lotalbum='" _
                    + GetStringSQL(Trim(TextBoxRecherchePays.Text)) + "');"

                End If

                If (TimbresPaysIndex.SelectedItem = "Albums & autres" Or TimbresPaysIndex.SelectedItem = "Hab & textes") Then

                    F0.CommandText = "SELECT * FROM TIMBRE WHERE (RechercheLot='" + GetStringSQL(TimbresPaysIndex.Text) + "' OR lotalbum='" _
                    + GetStringSQL(Trim(TextBoxRecherchePays.Text)) + "');"


                End If

                Dim Rsd0 As System.Data.OleDb.OleDbDataReader = F0.ExecuteReader()

                Rédaction.ListeTimbres.Items.Clear()

                Dim i_timbre As Object = 1

                Do While Rsd0.Read()

                    Rédaction.ListeTimbres.Items.Add(Rsd0.GetString(0))

                    Clef_Timbre(i_timbre, 0) = Rsd0.GetValue(1)
                    Clef_Timbre(i_timbre, 1) = Rsd0.GetValue(2)
                    Clef_Timbre(i_timbre, 2) = Rsd0.GetValue(3)

                    i_timbre += 1

                    ' Rows past the hundredth all overwrite row 100, so Clef_Timbre keeps only the
                    ' first 99 rows plus whichever row was read last.
                    If (i_timbre > 100) Then i_timbre = 100

                Loop

                Rsd0.Close()

                If (Rédaction.KeWebComboBoxTextesImages.Items.Count <> 0) Then

                    ' Takes the last two characters of the last text name as a number and adds
                    ' one, so a last item ending in "07" gives "Copie #8". Anything that is not
                    ' numeric there throws InvalidCastException.
                    Rédaction.KeWeb_CheckBoxCopieAlbum.Text = "Copie #" & Format(CInt(VB.Right(Rédaction.KeWebComboBoxTextesImages.Items(Rédaction.KeWebComboBoxTextesImages.Items.Count - 1), 2)) + 1, "0")

                Else

                    Rédaction.KeWeb_CheckBoxCopieAlbum.Text = "Copie #0"

                End If

                Rédaction.ComboBoxCadres.Text = ""
                Rédaction.TextBoxCommentaires.Text = ""

                Dim m_Texte As Integer = 0

                ' Items.Clear above resets SelectedIndex to -1, so this branch is taken whenever
                ' any text was loaded.
                If ((Rédaction.KeWebComboBoxTextesImages.SelectedIndex = -1) And (Rédaction.KeWebComboBoxTextesImages.Items.Count > 0)) Then

                    If (TEXTE_Album <> "") Then

                        Rédaction.KeWebComboBoxTextesImages.SelectedItem = TEXTE_Album
                        ' Textes row = combo index + 1 because of the 1-based filling above. If
                        ' TEXTE_Album is no longer in the list, SelectedIndex stays -1 and m_Texte
                        ' becomes 0.
                        m_Texte = Rédaction.KeWebComboBoxTextesImages.SelectedIndex + 1

                    Else

                        Rédaction.KeWebComboBoxTextesImages.SelectedIndex = 0
                        m_Texte = 1

                    End If

                Else

                    If (Rédaction.ListeTimbres.SelectedIndex = -1) Then

                        If (Rédaction.ListeTimbres.Items.Count <> 0) Then

                            Rédaction.ListeTimbres.SelectedIndex = 0

                        End If

                    End If

                End If

                If (StatusMEP <> "") Then

                    ' StatusMEP must hold " - " separators. Without one, InStr returns 0, Left
                    ' gets a length of -1 and throws.
                    Rédaction.StatusIndex.SelectedItem = VB.Left(StatusMEP, InStr(StatusMEP, " - ") - 1)
                    Rédaction.StatusPrioritéIndex.SelectedItem = VB.Right(StatusMEP, StatusMEP.Length - InStrRev(StatusMEP, " - "))
                    Rédaction.StatusVérificationIndex.SelectedItem = Mid(StatusMEP, InStr(StatusMEP, " - ") + 1, StatusMEP.Length - Rédaction.StatusPrioritéIndex.Text.Length - Rédaction.StatusIndex.Text.Length - 2)

                End If

                If (m_Texte <> 0) Then

                    ' These flags are only ever set to True here, so boxes checked for an earlier
                    ' text stay checked.
                    If (InStr(Textes(m_Texte, 3), "Mis en page automatique") <> 0) Then

                        Rédaction.CheckBoxMisEnPageAuto.Checked = True

                    End If

                    If (InStr(Textes(m_Texte, 3), "Vérifié") <> 0) Then

                        Rédaction.CheckBoxVérifié.Checked = True

                    End If

                    If (InStr(Textes(m_Texte, 3), "Révision Mis en page") <> 0) Then

                        Rédaction.CheckBoxRévision.Checked = True

                    End If

                End If

                ' The location is set before Show so the window opens at PointAlbum.
                Rédaction.Location = PointAlbum

                Rédaction.Show()

            End If

        End If

    End Sub

End Class
