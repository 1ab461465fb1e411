' Fills the search grid from the stamp table and keeps the album tab's lists in step with the
' chosen country or lot. Lire_Timbres_Recherche runs the command text in zp twice on BddTimbres.
' The first pass only counts rows for the progress label. The second fills DataGrid_Listes row by
' row, with optional thumbnails and running totals, then writes a summary into TextBox_Résultat
' and Texte_Temp2. ListBox_PaysAlbum_SelectedIndexChanged fills the album year, country or lot,
' and page lists from LotsTimbres and Timbres, using Retirer_Préfixe_Année to clean each year
' entry.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index of the ListBox_PaysAlbum selection, stored on each change; -1 ends the handler early.
    ''' </summary>
    Private Choix_LotsCombo As Integer
    ''' <summary>
    ''' Running sums of Lire_Timbres_Recherche, reset to 0 at its start: this one adds field 7 of
    ''' each row, the next adds field 8.
    ''' </summary>
    Private Total_Possedes As Double
    Private Total_Colonne8 As Double
    ''' <summary>
    ''' Per-row values: Cote_Ligne is the computed rating of the current row, Cote_Affaires_Ligne
    ''' its field 12; the two totals below add them over all rows read.
    ''' </summary>
    Private Cote_Ligne As Double
    Private Cote_Affaires_Ligne As Double
    Private Total_Cotations As Double
    Private Total_Cotes_Affaires As Double
    ''' <summary>
    ''' Compared with False in the album handler; only then is GroupBox_ListeTimbres_Page enabled.
    ''' </summary>
    Private DebutChargeTexte As Object
    ''' <summary>
    ''' Reset to 0 each time a new country or lot is chosen in ListBox_PaysAlbum.
    ''' </summary>
    Private Indice_Des_Lots_Choisis_De_La_Page_Courante As Integer
    ' Folder of the colour presentation images, tried before the \Images folder (the same folder
    ' as Collector.30's "\Images en couleur"), with its separators.
    Private ReadOnly Dossier_Images_Presentation As String = "\Images en couleur\"

    ''' <summary>
    ''' Does nothing when zp equals dfzr; otherwise the whole grid, its totals and the summary text
    ''' are rebuilt from scratch.
    ''' </summary>
    Private Sub Lire_Timbres_Recherche()
        If zp <> dfzr Then
            ' First pass: this reader only counts rows so the progress label can show "n sur
            ' total", and it is closed before the second reader opens on the same BddTimbres
            ' connection.
            Dim myOleDbCommandc As OleDbCommand = BddTimbres.CreateCommand
            myOleDbCommandc.CommandText = zp
            Dim myOleDbDataReaderc As OleDbDataReader = myOleDbCommandc.ExecuteReader()
            ' The filter goes back to its first entry and stays disabled until the end of the
            ' method, where it is re-enabled only if rows were read.
            DataGrid_Listes.Rows.Clear()
            ComboBox_Filtrer_Recherche.SelectedIndex = 0
            ComboBox_Filtrer_Recherche.Enabled = False
            DataGrid_Listes.Columns.Item(3).HeaderText = "Cote"
            DataGrid_Listes.Columns.Item(19).Width = 100
            DataGrid_Listes.RowTemplate.Height = 64

            Dim Indice_Ligne As Integer = 0
            Total_Cotations = 0
            Total_Possedes = 0
            Total_Cotes_Affaires = 0
            Total_Colonne8 = 0
            Dim Somme_Colonne5 As Double = 0
            Dim Somme_Colonne6 As Double = 0
            Dim Cote_Lots_Obliteres As Double = 0
            Dim compteur_manquant As Integer = 0
            Dim compteur_possede As Integer = 0

            Dim Nombre_Total_De_Timbres As Integer = 0
            With myOleDbDataReaderc
                If .HasRows Then
                    Do While .Read
                        Nombre_Total_De_Timbres += 1
                    Loop
                End If
                .Close()
            End With

            ' An index of 0 means the first entry, -1 means nothing is selected; CBool on it below
            ' is True for any non-zero value, -1 included.
            Dim Choix_Affichage_Images As Integer = ListBox_Années.SelectedIndex

            ' Selection and display controls are locked while rows load and unlocked at the end;
            ' the grid is hidden so it is not redrawn for every added row.
            GroupBox_Zoom.Enabled = False

            GroupBox_Images.Enabled = False

            ComboBox_Affichage.Enabled = False

            CheckBox_FormulePrix.Enabled = False

            CheckBox_Affichage_Images.Enabled = False
            DataGrid_Listes.Enabled = False
            DataGrid_Listes.Visible = False

            Dim myOleDbCommand As OleDbCommand = BddTimbres.CreateCommand
            myOleDbCommand.CommandText = zp
            Dim myOleDbDataReader As OleDbDataReader = myOleDbCommand.ExecuteReader()
            Dim Racine_Collection As String = String.Concat(Dossier_Appli, "\")
            ' CheckState converts to Boolean as Unchecked False and Checked or Indeterminate True.
            DataGrid_Listes.Columns.Item(19).Visible = CheckBox_Images_Selection.CheckState
            ' Thumbnails are hidden and rows shrink to 16 when forced display is off and any of
            ' these holds: the first ListBox_Années entry is chosen, selection images are off, or
            ' several entries are selected.
            If CheckBox_Affichage_Images.CheckState = CheckState.Unchecked AndAlso (Choix_Affichage_Images = 0 Or CheckBox_Images_Selection.CheckState = CheckState.Unchecked Or ListBox_Années.SelectedItems.Count > 1) Then
                DataGrid_Listes.Columns.Item(19).Visible = False
                DataGrid_Listes.RowTemplate.Height = 16
            End If
            ' The image column is filled when selection images are on, the chosen ListBox_Années
            ' index is non-zero and exactly one entry is selected; the next line forces it on
            ' whenever forced display is checked.
            Dim Affichage_Image_Lot As Boolean = CheckBox_Images_Selection.CheckState And CBool(Choix_Affichage_Images) And ListBox_Années.SelectedItems.Count = 1
            If CheckBox_Affichage_Images.CheckState Then Affichage_Image_Lot = True

            ' With thumbnails shown, column 3 shrinks from 215 to 115 to make room for the image
            ' column.
            If Affichage_Image_Lot = True Then
                DataGrid_Listes.Columns.Item(3).Width = 115
            Else
                DataGrid_Listes.Columns.Item(3).Width = 215
            End If
            ' Lets the column and row changes above take effect before the long read loop starts.
            Application.DoEvents()

            Do While myOleDbDataReader.Read

                Cursor = Cursors.WaitCursor

                ' Past 50 rows the source lists are locked and the progress label appears, so
                ' short results never show it.
                If Indice_Ligne > 50 Then

                    ListBox_Pays_Lots.Enabled = False
                    ListBox_Années.Enabled = False
                    ListBox_Recherches.Enabled = False
                    Label_ExportMC.Enabled = True
                    Label_ExportMC.Visible = True
                End If

                ' The grid grows by one row per record; Indice_Ligne is both the row index and the
                ' count of rows read so far.
                DataGrid_Listes.RowCount = Indice_Ligne + 1

                DataGrid_Listes.Item(0, Indice_Ligne).Value = myOleDbDataReader.GetValue(0)

                Dim Code_Timbre As String = myOleDbDataReader.GetString(1)

                DataGrid_Listes.Item(1, Indice_Ligne).Value = Code_Timbre
                DataGrid_Listes.Item(2, Indice_Ligne).Value = myOleDbDataReader.GetValue(2)

                DataGrid_Listes.Item(3, Indice_Ligne).Value = myOleDbDataReader.GetValue(3).ToString
                DataGrid_Listes.Item(3, Indice_Ligne).ReadOnly = False

                DataGrid_Listes.Item(4, Indice_Ligne).Value = myOleDbDataReader.GetValue(4)
                DataGrid_Listes.Item(4, Indice_Ligne).ReadOnly = False

                DataGrid_Listes.Item(5, Indice_Ligne).Value = myOleDbDataReader.GetValue(5)
                Somme_Colonne5 += myOleDbDataReader.GetValue(5)
                DataGrid_Listes.Item(5, Indice_Ligne).ReadOnly = False
                DataGrid_Listes.Item(6, Indice_Ligne).Value = myOleDbDataReader.GetValue(6)
                Somme_Colonne6 += myOleDbDataReader.GetValue(6)
                DataGrid_Listes.Item(6, Indice_Ligne).ReadOnly = False
                ' Grid column 7 shows field 12, the same value that feeds Total_Cotes_Affaires;
                ' grid columns 8 to 10 below show fields 9 to 11 as text.
                DataGrid_Listes.Item(7, Indice_Ligne).Value = myOleDbDataReader.GetValue(12)
                'inverser la cote affaires et sujet

                DataGrid_Listes.Item(7, Indice_Ligne).ReadOnly = False

                DataGrid_Listes.Item(8, Indice_Ligne).Value = myOleDbDataReader.GetValue(9).ToString

                DataGrid_Listes.Item(8, Indice_Ligne).ReadOnly = False

                DataGrid_Listes.Item(9, Indice_Ligne).Value = myOleDbDataReader.GetValue(10).ToString

                DataGrid_Listes.Item(9, Indice_Ligne).ReadOnly = False

                DataGrid_Listes.Item(10, Indice_Ligne).Value = myOleDbDataReader.GetValue(11).ToString

                DataGrid_Listes.Item(10, Indice_Ligne).ReadOnly = False

                ' Column 11 is field 7 minus field 8 and column 12 is field 8; with field 7 = 5
                ' and field 8 = 2, column 11 shows 3 and column 12 shows 2.
                DataGrid_Listes.Item(11, Indice_Ligne).Value = CDec(myOleDbDataReader.GetValue(7)) - CDec(myOleDbDataReader.GetValue(8))
                DataGrid_Listes.Item(12, Indice_Ligne).Value = CDec(myOleDbDataReader.GetValue(8))
                ' A count of 0 is shown in red, any other count in green; the two counters keep
                ' the rows that hold mint copies (column 11) and those missing used ones (field 8,
                ' column 12).
                If DataGrid_Listes.Item(11, Indice_Ligne).Value = 0 Then
                    DataGrid_Listes.Item(11, Indice_Ligne).Style.ForeColor = Color.Red
                Else
                    compteur_possede = compteur_possede + 1
                    DataGrid_Listes.Item(11, Indice_Ligne).Style.ForeColor = Color.Green
                End If
                If myOleDbDataReader.GetValue(8) = 0 Then
                    compteur_manquant = compteur_manquant + 1
                    DataGrid_Listes.Item(12, Indice_Ligne).Style.ForeColor = Color.Red
                Else
                    DataGrid_Listes.Item(12, Indice_Ligne).Style.ForeColor = Color.Green
                End If

                DataGrid_Listes.Item(11, Indice_Ligne).ReadOnly = False
                DataGrid_Listes.Item(12, Indice_Ligne).ReadOnly = False

                DataGrid_Listes.Item(16, Indice_Ligne).ReadOnly = False

                ' Field 7 minus field 8 is priced at field 5, field 8 at field 6: with 5, 2, 1.50
                ' and 0.80, the result is 3 × 1.50 + 2 × 0.80 = 6.10, shown in column 13.
                Cote_Ligne = (myOleDbDataReader.GetValue(7) - myOleDbDataReader.GetValue(8)) * myOleDbDataReader.GetValue(5) + myOleDbDataReader.GetValue(6) * myOleDbDataReader.GetValue(8)
                Cote_Affaires_Ligne = CDbl(myOleDbDataReader.GetValue(12))
                DataGrid_Listes.Item(13, Indice_Ligne).Value = CDec(Cote_Ligne)
                ' Field 14 is both shown in column 17 and used as the subfolder of the image paths
                ' below; field 15 goes to column 20, field 16 to column 18.
                Dim Sous_Dossier As String = myOleDbDataReader.GetValue(14).ToString
                Dim Valeur_Colonne15 As String = myOleDbDataReader.GetValue(15).ToString
                DataGrid_Listes.Item(17, Indice_Ligne).Value = Sous_Dossier
                DataGrid_Listes.Item(18, Indice_Ligne).ReadOnly = False
                DataGrid_Listes.Item(18, Indice_Ligne).Value = myOleDbDataReader.GetValue(16).ToString
                DataGrid_Listes.Item(20, Indice_Ligne).Value = Valeur_Colonne15

                If Affichage_Image_Lot = True Then

                    ' Pas_Image is kept, at 64 by 64, when neither image file exists or the
                    ' fallback file cannot be decoded.
                    Dim ImageTimbre As Bitmap = My.Resources.Pas_Image

                    Dim largeur_image As Integer = 64
                    Dim hauteur_image As Integer = 64
                    Dim Ratio_image As Double
                    ' The colour folder path is tried first, the path under dfzr_Images only when
                    ' that file is missing; both end in Code_Timbre plus
                    ' dfzr_suffixeImageCodifiee.
                    Dim Nom_Image As String = Dossier_Appli & dfzr_Images & Sous_Dossier & dfzr_slash & Code_Timbre & dfzr_suffixeImageCodifiee
                    Dim Nom_Image_Complet As String = Dossier_Appli & Dossier_Images_Presentation & Sous_Dossier & dfzr_slash & Code_Timbre & dfzr_suffixeImageCodifiee
                    If File.Exists(Nom_Image_Complet) Then
                        Dim fsImage As New System.IO.FileStream(Nom_Image_Complet, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                        ImageTimbre = Bitmap.FromStream(fsImage)
                        fsImage.Close()
                        Ratio_image = CDbl(ImageTimbre.Width / ImageTimbre.Height)
                        ' Below a ratio of 1.56 the height is fixed at 64 and the width follows;
                        ' wider images are fixed at 100 wide. A 300×200 image (1.5) gives 96×64, a
                        ' 400×200 image (2) gives 100×50, and near 1.56 both rules give about
                        ' 100×64.
                        If Ratio_image < 1.56 Then

                            largeur_image = 64 * Ratio_image
                            hauteur_image = 64
                        Else
                            largeur_image = 100
                            hauteur_image = 100 / Ratio_image
                        End If
                    Else
                        If File.Exists(Nom_Image) Then
                            Dim fsImage As New System.IO.FileStream(Nom_Image, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                            ' Only the fallback image is guarded: a decode failure here closes the
                            ' stream and keeps Pas_Image at the initial 64×64 size.
                            Try
                                ImageTimbre = Bitmap.FromStream(fsImage)
                                fsImage.Close()
                                Ratio_image = CDbl(ImageTimbre.Width / ImageTimbre.Height)
                                If Ratio_image < 1.56 Then

                                    largeur_image = 64 * Ratio_image
                                    hauteur_image = 64
                                Else
                                    largeur_image = 100
                                    hauteur_image = 100 / Ratio_image
                                End If

                            Catch ex As Exception
                                fsImage.Close()
                                ImageTimbre = My.Resources.Pas_Image
                            End Try
                        End If
                    End If
                    ' The thumbnail is built at the computed size, so the grid stores a small
                    ' image rather than the loaded bitmap.
                    DataGrid_Listes.Item(19, Indice_Ligne).Value = ImageTimbre.GetThumbnailImage(largeur_image, hauteur_image, Nothing, Nothing)
                End If

                Indice_Ligne += 1
                ' Cote_Lots_Obliteres adds field 8 × field 6 per row; with the numbers above it
                ' grows by 1.60 while Total_Cotations grows by 6.10.
                Total_Cotations += Cote_Ligne
                Total_Cotes_Affaires += Cote_Affaires_Ligne
                Total_Possedes += myOleDbDataReader.GetValue(7)
                Total_Colonne8 += myOleDbDataReader.GetValue(8)
                Cote_Lots_Obliteres = Cote_Lots_Obliteres + myOleDbDataReader.GetValue(8) * myOleDbDataReader.GetValue(6)
                ' True after rows 1, 10, 19 and so on: every nine rows, pending events are
                ' processed, the progress label is refreshed and a cancel request is checked.
                If Indice_Ligne Mod 9 = 1 Then
                    Application.DoEvents()
                    If Affichage_Image_Lot = True Then
                        Me.Label_ExportMC.Text = String.Concat("Lecture de la BDD Timbres: enregistrement ", Indice_Ligne, " sur " & Nombre_Total_De_Timbres & " - recherche de l'image associée à ", Code_Timbre, "...")
                    Else
                        Me.Label_ExportMC.Text = String.Concat("Lecture de la BDD Timbres: enregistrement ", Indice_Ligne, " sur " & Nombre_Total_De_Timbres & "...")
                    End If
                    Me.Label_ExportMC.Refresh()
                    ' The flag is cleared before asking, so one press prompts once; Yes leaves the
                    ' loop with the rows and totals read so far.
                    If CancelPressed = True Then
                        CancelPressed = False
                        If MsgBox("Voulez-vous arrêter la lecture de tous les timbres?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lecture de tous les timbres") = MsgBoxResult.Yes Then Exit Do
                    End If
                End If

            Loop

            myOleDbDataReader.Close()
            Dim Texte_Mode As Object = dfzr
            If ListBox_Recherches.SelectedIndex > 16 And ListBox_Recherches.SelectedIndex < 31 Then
                Texte_Mode = " (mode expert sur " & Texte_NumeroLot.Text & ", lot "
            End If
            ' Languages 17 to 30 swap the help-mode marker for the expert-mode text. If the title
            ' lacks that marker, Replace leaves it as it is and the row count is still appended.
            ' The tab parts the title from the figures: the exports (Collector.55, 61, 70) read
            ' Texte_Temp2 cut at the tab. A grid read again (the grid menu's actions on every
            ' visible row, Collector.32 and 33) keeps the title and gives it its figures anew.
            TextBox_Résultat.Text = Split(TextBox_Résultat.Text, ":" & vbTab)(0).Replace(" (mode aide, lot ", Texte_Mode) & ":" & vbTab & DataGrid_Listes.RowCount
            ' These two figures are the sums of fields 5 and 6 over the rows read, whatever the
            ' branch below.
            TextBox_Résultat.Text = TextBox_Résultat.Text & " - Cotations en " & FormatCurrency(Somme_Colonne5, 2, TriState.UseDefault, TriState.True, TriState.True)
            TextBox_Résultat.Text = TextBox_Résultat.Text & ") - valeurs non certifiées" & FormatCurrency(Somme_Colonne6, 2, TriState.UseDefault, TriState.True, TriState.True)

            ' One of the three branches always appends text: the first two write the same four
            ' parts, the third also splits Total_Cotations into Cote_Lots_Obliteres and the rest,
            ' for instance 6.10 into 1.60 and 4.50.
            If ListBox_Recherches.SelectedIndex = 9 Or ListBox_Pays_Lots.SelectedItem = "Année" Then
                TextBox_Résultat.Text = TextBox_Résultat.Text & " - Achat: " & Total_Possedes & " timbres possédés dont " & Total_Possedes - Total_Colonne8 & " de bon état pour une valeur de " & Total_Colonne8 & " euros. "
                TextBox_Résultat.Text = TextBox_Résultat.Text & " - Stocks: " & compteur_possede & " possédés et  " & compteur_manquant & " euros. "
                TextBox_Résultat.Text = TextBox_Résultat.Text & " - Cotations en " & FormatCurrency(Total_Cotations, 2, TriState.UseDefault, TriState.True, TriState.True)
                TextBox_Résultat.Text = TextBox_Résultat.Text & ") - valeurs non certifiées" & FormatCurrency(Total_Cotes_Affaires, 2, TriState.UseDefault, TriState.True, TriState.True)
            ElseIf ListBox_Recherches.SelectedIndex = 10 Or ListBox_Pays_Lots.SelectedItem = "Lot" Then
                TextBox_Résultat.Text = TextBox_Résultat.Text & " - Achat: " & Total_Possedes & " timbres possédés dont " & Total_Possedes - Total_Colonne8 & " de bon état pour une valeur de " & Total_Colonne8 & " euros. "
                TextBox_Résultat.Text = TextBox_Résultat.Text & " - Stocks: " & compteur_possede & " possédés et  " & compteur_manquant & " euros. "
                TextBox_Résultat.Text = TextBox_Résultat.Text & " - Cotations en " & FormatCurrency(Total_Cotations, 2, TriState.UseDefault, TriState.True, TriState.True)
                TextBox_Résultat.Text = TextBox_Résultat.Text & ") - valeurs non certifiées" & FormatCurrency(Total_Cotes_Affaires, 2, TriState.UseDefault, TriState.True, TriState.True)
            ElseIf ListBox_Recherches.SelectedIndex <> 9 And ListBox_Recherches.SelectedIndex <> 10 Then
                TextBox_Résultat.Text = TextBox_Résultat.Text & " - Achat: " & Total_Possedes & " timbres possédés dont " & Total_Possedes - Total_Colonne8 & " de bon état pour une valeur de " & Total_Colonne8 & " euros. "
                TextBox_Résultat.Text = TextBox_Résultat.Text & " - Stocks: " & compteur_possede & " possédés et  " & compteur_manquant & " euros. "
                TextBox_Résultat.Text = TextBox_Résultat.Text & " - Cotations en " & FormatCurrency(Total_Cotations, 2, TriState.UseDefault, TriState.True, TriState.True)
                TextBox_Résultat.Text = TextBox_Résultat.Text & ") - cotations moyennes hors-lot/oblitérés" & FormatCurrency(Total_Cotations - Cote_Lots_Obliteres, 2, TriState.UseDefault, TriState.True, TriState.True) & " et lots/oblitéré" & FormatCurrency(Cote_Lots_Obliteres, 2, TriState.UseDefault, TriState.True, TriState.True) & ")"
                TextBox_Résultat.Text = TextBox_Résultat.Text & " - Cotations en " & FormatCurrency(Total_Cotes_Affaires, 2, TriState.UseDefault, TriState.True, TriState.True)
            End If
            ' The full summary, title and figures, is kept in Texte_Temp2 after TextBox_Résultat
            ' is complete.
            Texte_Temp2 = TextBox_Résultat.Text
            ' Zoom, image and display tools are enabled only when at least one row was read and
            ' the search index is neither 37 nor 38.
            If Indice_Ligne > 0 And ListBox_Recherches.SelectedIndex <> 38 And ListBox_Recherches.SelectedIndex <> 37 Then
                GroupBox_Zoom.Enabled = True
                GroupBox_Images.Enabled = True
                ComboBox_Affichage.Enabled = True
            Else
                GroupBox_Zoom.Enabled = False
                GroupBox_Images.Enabled = False
                ComboBox_Affichage.Enabled = False
            End If
            ' Everything locked before the loop is unlocked here, and the progress label is hidden
            ' again.
            ListBox_Pays_Lots.Enabled = True
            ListBox_Années.Enabled = True
            ListBox_Recherches.Enabled = True
            CheckBox_FormulePrix.Enabled = True
            CheckBox_Affichage_Images.Enabled = True
            DataGrid_Listes.Visible = True
            Me.Label_ExportMC.Visible = False
            DataGrid_Listes.Enabled = True
            DataGrid_Listes.PerformLayout()
            ' The row of the current cell, if any, is selected once the grid is visible.
            If Not IsNothing(DataGrid_Listes.CurrentCell) Then
                DataGrid_Listes.CurrentRow.Selected = True
            End If
            ' The filter stays disabled, as set at the start, when the grid is empty.
            If DataGrid_Listes.Rows.Count > 0 Then
                ComboBox_Filtrer_Recherche.Enabled = True
                ComboBox_Filtrer_Recherche.BackColor = Color.LemonChiffon
            End If
            ListBox_Années.Focus()
            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the album lists for the chosen country or lot: year entries, the countries or lots
    ''' paired with it, and its album pages, then resets the three browsers.
    ''' </summary>
    Public Sub ListBox_PaysAlbum_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox_PaysAlbum.SelectedIndexChanged


        ' A cleared selection leaves the page lists of MiseEnPage untouched.
        If ListBox_PaysAlbum.SelectedIndex = -1 Then
            Exit Sub
        End If

        ' The stamp and text lists of the current page in MiseEnPage are emptied, since they
        ' belong to the previous choice.
        My.Forms.MiseEnPage.Liste_Timbres_Page.Items.Clear()

        My.Forms.MiseEnPage.Liste_Textes.Items.Clear()

        Indice_Des_Lots_Choisis_De_La_Page_Courante = 0

        If ListBox_PaysAlbum.Items.Count = 0 Then
            Exit Sub
        End If
        Choix_Pays_Lots = ListBox_PaysAlbum.SelectedItem

        Choix_LotsCombo = ListBox_PaysAlbum.SelectedIndex

        If Choix_LotsCombo = -1 Then
            Exit Sub
        End If

        ' The choice is remembered only while the albums tab (3) is selected.
        If ListBox_PaysAlbum.SelectedItem <> dfzr And Onglets.SelectedIndex = 3 Then
            SauvePaysLotAlbum = CStr(ListBox_PaysAlbum.SelectedItem)
        End If
        ' Command 2 lists year entries for the choice; command 3 lists the lots of a country, or
        ' the countries of a lot.
        Dim myOleDbCommand2 As OleDbCommand = BddTimbres.CreateCommand
        Dim myOleDbCommand3 As OleDbCommand = BddTimbres.CreateCommand

        ' Later matches overwrite earlier ones. The choice must appear in Liste_Pays or
        ' Liste_Lots_Thèmes, or be "Lot" or "Année"; otherwise the command has no text when it runs.
        If Liste_Pays.Items.IndexOf(Choix_Pays_Lots) <> -1 Then
            ' Entries whose LOT_TI_Annees equals " non renseigné" are left out here and in the two
            ' texts below.
            myOleDbCommand2.CommandText = String.Concat("SELECT LotsTimbres.LOT_TI_Numero FROM LotsTimbres WHERE LotsTimbres.LOT_TI_Pays = ", GetStringSQL(CStr(ListBox_PaysAlbum.SelectedItem)), " AND LotsTimbres.LOT_TI_Annees <> ", GetStringSQL(" non renseigné"), " ORDER BY LotsTimbres.LOT_TI_Numero;")
        End If
        If Liste_Lots_Thèmes.Items.IndexOf(Choix_Pays_Lots) <> -1 Then
            myOleDbCommand2.CommandText = String.Concat("SELECT LotsTimbres.LOT_TI_Numero FROM LotsTimbres WHERE LotsTimbres.LOT_TI_Lots = ", GetStringSQL(CStr(ListBox_PaysAlbum.SelectedItem)), " AND LotsTimbres.LOT_TI_Annees <> ", GetStringSQL(" non renseigné"), " ORDER BY LotsTimbres.LOT_TI_Numero;")
        End If
        If ListBox_PaysAlbum.SelectedItem = "Lot" Or ListBox_PaysAlbum.SelectedItem = "Année" Then
            ' For "Lot" or "Année", year entries are taken from every row whose LOT_TI_Annees
            ' differs from the chosen word itself.
            myOleDbCommand2.CommandText = String.Concat("SELECT LotsTimbres.LOT_TI_Annees FROM LotsTimbres WHERE LOT_TI_Annees <> ", GetStringSQL(CStr(ListBox_PaysAlbum.SelectedItem)), " AND LotsTimbres.LOT_TI_Annees <> ", GetStringSQL(" non renseigné"), " ORDER BY LotsTimbres.LOT_TI_Numero;")
        End If

        If Liste_Pays.Items.IndexOf(Choix_Pays_Lots) <> -1 Then
            myOleDbCommand3.CommandText = String.Concat("SELECT DISTINCT LotsTimbres.LOT_TI_Lots FROM LotsTimbres WHERE LotsTimbres.LOT_TI_Pays =", GetStringSQL(CStr(ListBox_PaysAlbum.SelectedItem)), " ORDER BY LotsTimbres.LOT_TI_Lots;")
        End If
        If Liste_Lots_Thèmes.Items.IndexOf(Choix_Pays_Lots) <> -1 Then
            myOleDbCommand3.CommandText = String.Concat("SELECT DISTINCT LotsTimbres.LOT_TI_Pays FROM LotsTimbres WHERE LotsTimbres.LOT_TI_Lots =", GetStringSQL(CStr(ListBox_PaysAlbum.SelectedItem)), " ORDER BY LotsTimbres.LOT_TI_Pays;")
        End If
        If ListBox_PaysAlbum.SelectedItem = "Lot" Or ListBox_PaysAlbum.SelectedItem = "Année" Then
            ' Same text as for a lot: countries whose LOT_TI_Lots equals "Lot" or "Année".
            myOleDbCommand3.CommandText = String.Concat("SELECT DISTINCT LotsTimbres.LOT_TI_Pays FROM LotsTimbres WHERE LotsTimbres.LOT_TI_Lots =", GetStringSQL(CStr(ListBox_PaysAlbum.SelectedItem)), " ORDER BY LotsTimbres.LOT_TI_Pays;")
        End If

        Dim myOleDbDataReader As OleDbDataReader = myOleDbCommand2.ExecuteReader()
        ' The Ancien_Index fields go back to -1 along with the lists being refilled.
        ListBox_AnnéesAlbum.Items.Clear()
        ListBox_Libre.Items.Clear()
        Ancien_Index_Année_Album = -1
        Ancien_Index_Classeur_Album = -1
        Ancien_Index_Page_Album = -1

        With myOleDbDataReader
            Do While .Read

                ' Null entries are skipped; apostrophes are removed and a leading "Année " is
                ' dropped before the entry is listed.
                If Not IsDBNull(.GetValue(0)) Then
                    ListBox_AnnéesAlbum.Items.Add(Retirer_Préfixe_Année(.GetString(0).ToString.Replace("'", dfzr)))
                End If

            Loop
            .Close()
        End With

        ' One entry gives "1 page choisie", more give the plural, none gives "Aucune page
        ' choisie"; the country count below follows the same pattern.
        If ListBox_AnnéesAlbum.Items.Count = 1 Then
            TextBox_Nombre_Annees_Lots_Choisis.Text = ListBox_AnnéesAlbum.Items.Count.ToString & " page choisie"
        ElseIf ListBox_AnnéesAlbum.Items.Count > 1 Then
            TextBox_Nombre_Annees_Lots_Choisis.Text = ListBox_AnnéesAlbum.Items.Count.ToString & " pages choisies"
        Else
            TextBox_Nombre_Annees_Lots_Choisis.Text = "Aucune page choisie"
        End If


        With myOleDbCommand3.ExecuteReader
            While .Read
                ' Null values are skipped, so the count below is of non-null countries or lots.
                If Not IsDBNull(.GetValue(0)) Then ListBox_Libre.Items.Add(.GetValue(0))
            End While
            .Close()
        End With

        If ListBox_Libre.Items.Count = 1 Then
            TextBox_Nombre_Pays_Lots_Choisis.Text = ListBox_Libre.Items.Count.ToString & " pays choisi"
        ElseIf ListBox_Libre.Items.Count > 1 Then
            TextBox_Nombre_Pays_Lots_Choisis.Text = ListBox_Libre.Items.Count.ToString & " pays choisis"
        Else

            TextBox_Nombre_Pays_Lots_Choisis.Text = "Aucun pays choisi"
        End If

        ' The album pages of the country or lot: the pages its stamps are placed on, which
        ' GenerateHtmlPage draws (Collector.35 reads a country's page by Pays, a lot's by Lot).
        Dim Commande_Pages As OleDbCommand = BddTimbres.CreateCommand
        ' A country is matched on Pays; any other choice, "Lot" and "Année" included, is matched
        ' on Lot.
        If Liste_Pays.Items.IndexOf(Choix_Pays_Lots) <> -1 Then
            Commande_Pages.CommandText = "SELECT DISTINCT Page FROM Timbres WHERE Pays = ? AND Page IS NOT NULL ORDER BY Page"
        Else
            Commande_Pages.CommandText = "SELECT DISTINCT Page FROM Timbres WHERE Lot = ? AND Page IS NOT NULL ORDER BY Page"
        End If
        ' OleDb binds "?" placeholders by position, so the parameter name plays no part in the
        ' match.
        Commande_Pages.Parameters.AddWithValue("Choix", CStr(ListBox_PaysAlbum.SelectedItem))
        ListBox_PagesAlbum.Items.Clear()
        With Commande_Pages.ExecuteReader
            While .Read
                ' Nulls are already excluded by the SQL, so each value read is listed.
                ListBox_PagesAlbum.Items.Add(.GetValue(0))
            End While
            .Close()
        End With


        ' All three browsers are sent to the same dfzr_SiteInternet address, dropping any page
        ' shown for the previous choice.
        Dim Adresse_Site As Object = dfzr_SiteInternet

        WebBrowser_Pages.Navigate(New Uri(CStr(Adresse_Site)))

        WebBrowser_Photos.Navigate(New Uri(CStr(Adresse_Site)))

        WebBrowser_Aperçu.Navigate(New Uri(CStr(Adresse_Site)))

        TextBox_Choix_Pays_Lots_Manuscrit.Text = dfzr


        If DebutChargeTexte = False Then
            GroupBox_ListeTimbres_Page.Enabled = True
        End If
        ' Adding stamps is allowed only on the first album tab and when the year list does not
        ' hold "Aucune année disponible".
        If TabControl_Albums.SelectedIndex = 0 And ListBox_AnnéesAlbum.Items.IndexOf("Aucune année disponible") = -1 Then
            Button_AjouterTimbres.Enabled = True
        Else
            Button_AjouterTimbres.Enabled = False
        End If
        ' The same count as the page label above, written as a number alone.
        TextBox_NbPages.Text = ListBox_AnnéesAlbum.Items.Count
    End Sub

    ' An entry of LotsTimbres without the word "Année " that may open it ("Année 1998" gives
    ' "1998"); any other entry is returned as it is.
    Private Function Retirer_Préfixe_Année(ByVal Texte As String) As String
        ' The match is case-sensitive, so "année 1998" is returned unchanged.
        If Texte.StartsWith("Année ") Then Return Texte.Substring(6)
        Return Texte
    End Function

End Class
