Imports System.IO

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opened only while the journal of lots already installed for a collection is read, and closed
    ''' once its last line has been read.
    ''' </summary>
    Private TextReader1 As StreamReader
    Private Derniere_url As String
    ''' <summary>
    ''' Local path of the file just downloaded, set by Install_corrigerUrls;
    ''' Bouton_Install_Pays_Click picks its branch from the substrings it holds and resets it on
    ''' every way out.
    ''' </summary>
    Private URL_A_Afficher As String
    Private Finished As Boolean
    ''' <summary>
    ''' Count shown through 뀩뀘; each installed lot lowers it by the number of its names that were
    ''' already in the journal.
    ''' </summary>
    Private Nb_ImagesTotal_Corrigees As Integer
    ''' <summary>
    ''' Its current value appears as digits inside item 5 of Liste_Avancement, so the two are
    ''' decreased together.
    ''' </summary>
    Private URLs_Corrigees As Integer
    ''' <summary>
    ''' Upper-cased column 9 of the row being installed, later copied into Choix_Pays.
    ''' </summary>
    Private deja_traite As Object
    Private Document_texte As Object

    Private Sub Choix_Pays_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Saves the current result text so Choix_Pays_MouseClick can put it back.
        Texte_Temp2 = TextBox_Résultat.Text
        ' With no search chosen, Suivant stays disabled and nothing is built; an empty grid
        ' disables it too but the text is still built.
        If ListBox_Recherches.SelectedIndex = -1 Then
            Bouton_Suivant.Enabled = False
            Exit Sub
        End If
        If DataGrid_Listes.Rows.Count = 0 Then
            Bouton_Suivant.Enabled = False
        End If

        If Not Choix_Pays_Lots2 = Chaines.Textes.Texte_01() Then

            Dim Choix_Version As Object = CStr(ListBox_Années.SelectedItem)

            Dim Version_Sup As String

            ' A range is built only when the first selected year is not index 0 and the count is
            ' not exactly one; with nothing selected, SelectedIndex is -1, the loop is empty and
            ' Choix_Version becomes an empty string followed by Texte_03 and Texte_02.
            If Not (ListBox_Années.SelectedItems.Count = 1 Or ListBox_Années.SelectedIndex = 0) Then
                Dim Version As String
                Version = Chaines.Textes.Texte_02()
                Dim Version_Suivante As String
                ' Keeps the greatest selected year by string comparison, starting from Texte_02;
                ' with 1990, 1998 and 2005 selected, 2005 wins and the text becomes 1990,
                ' Texte_03, 2005, since SelectedItem is the first selected item.
                For Each Version_Suivante In ListBox_Années.SelectedItems
                    If Version_Suivante > Version Then
                        Version = Version_Suivante
                    End If
                Next
                Choix_Version = CStr(ListBox_Années.SelectedItem) & Chaines.Textes.Texte_03() & Version
            End If

            Version_Sup = ComboBox_Texte_Saisi.Text

            ' Search 15 takes the free text typed in the combo box in place of the country or lot;
            ' Strings.Right drops the first five characters of the search item, so a 12-character
            ' item keeps its last 7.
            If ListBox_Recherches.SelectedIndex = 15 Then

                TextBox_Résultat.Text = CStr(Chaines.Textes.Texte_04() + Version_Sup + Chaines.Textes.Texte_05() + Choix_Version + Chaines.Textes.Texte_05() + Strings.Right(CStr(ListBox_Recherches.SelectedItem), ListBox_Recherches.SelectedItem.ToString.Length - 5) + Chaines.Textes.Texte_06() + Chaines.Textes.Texte_07() + Chaines.Textes.Texte_08() + Dossier_Appli & Chaines.Textes.Texte_09())
                Exit Sub
            End If

            ' The same text is built whether the choice is a country or a lot; a choice found in
            ' neither list leaves the result unchanged.
            If Liste_Pays.Items.IndexOf(Choix_Pays_Lots2) <> -1 Then
                TextBox_Résultat.Text = CStr(Chaines.Textes.Texte_04() + CStr(ListBox_Pays_Lots.SelectedItem) + Chaines.Textes.Texte_05() + Choix_Version + Chaines.Textes.Texte_05() + Strings.Right(CStr(ListBox_Recherches.SelectedItem), ListBox_Recherches.SelectedItem.ToString.Length - 5) + Chaines.Textes.Texte_06() + Chaines.Textes.Texte_07() + Chaines.Textes.Texte_08() + Dossier_Appli & Chaines.Textes.Texte_09())
            End If

            If Liste_Lots_Thèmes.Items.IndexOf(Choix_Pays_Lots2) <> -1 Then
                TextBox_Résultat.Text = CStr(Chaines.Textes.Texte_04() + CStr(ListBox_Pays_Lots.SelectedItem) + Chaines.Textes.Texte_05() + Choix_Version + Chaines.Textes.Texte_05() + Strings.Right(CStr(ListBox_Recherches.SelectedItem), ListBox_Recherches.SelectedItem.ToString.Length - 5) + Chaines.Textes.Texte_06() + Chaines.Textes.Texte_07() + Chaines.Textes.Texte_08() + Dossier_Appli & Chaines.Textes.Texte_09())
            End If

        End If
    End Sub

    ''' <summary>
    ''' Puts back the text saved by Choix_Pays_SelectedIndexChanged.
    ''' </summary>
    Private Sub Choix_Pays_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs)
        TextBox_Résultat.Text = Texte_Temp2

    End Sub

    Private Sub Bouton_Install_Pays_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bouton_Install_Pays.Click

        Try

            ' In offline mode the grid is emptied and nothing is downloaded.
            If CheckBox_Hors_Connexion.Checked = True Then

                DataGridView_BddImages.Rows.Clear()
                DataGridView_BddImages.Refresh()
                MsgBox(Chaines.Textes.Texte_10(), vbExclamation, Chaines.Textes.Texte_11())
                Exit Sub
            End If

            ' Cleared here because Install_corrigerUrls sets it to 1 on an empty grid or a failed
            ' download, and the test after the call depends on it.
            Erreur = 0

            DLEncours.Text = Chaines.Textes.Texte_12()

            If DataGridView_BddImages.Rows.Count = 0 Then
                Exit Sub
            End If
            ' The grid is hidden and the tabs are disabled for the whole install; the common exit
            ' at 4, the Erreur test and the Catch block each undo this.
            DataGridView_BddImages.Visible = False
            Onglets.Enabled = False
            deja_traite = DataGridView_BddImages.Item(9, DataGridView_BddImages.CurrentCell.RowIndex).Value.ToString.ToUpper

            Dim lot As Object = DataGridView_BddImages.Item(9, DataGridView_BddImages.CurrentCell.RowIndex).Value

            Dim version As Object = DataGridView_BddImages.Item(2, DataGridView_BddImages.CurrentCell.RowIndex).Value

            ' The row index is kept because DoEvents runs during the download and the current cell
            ' may move before column 10 of this row is written.
            Dim Num_ligne_Lot As Object = DataGridView_BddImages.CurrentCell.RowIndex

            Dim i1 As Object = 0
            Dim String_Dossiers_MM() As String = {Chaines.Textes.Texte_01()}

            Label_Téléchargement.Text = Chaines.Textes.Texte_13()

            DataGridView_BddImages.Visible = False

            ' Column 11 holds a byte count before the Texte_14 separator; it is turned into
            ' megabytes and the bar gets one step per tenth of a megabyte, so 5,242,880 bytes give
            ' 5 MB and a Maximum of 51.
            Dim size_Mo As Double = CDbl(Split(CStr(DataGridView_BddImages.Item(11, DataGridView_BddImages.CurrentCell.RowIndex).Value), Chaines.Textes.Texte_14(), -1, CompareMethod.Binary)(0)) / (1024 * 1024)

            ProgressBarFTP.Maximum = Int((size_Mo * 10)) + 1

            Install_corrigerUrls()

            Label_Téléchargement.Text = Chaines.Textes.Texte_15()

            If Erreur = 1 Then
                Onglets.Enabled = True
                DataGridView_BddImages.Visible = True
                Exit Sub
            End If

            ' The integer And works here as a plain test: it is nonzero only when Texte_16 is
            ' found and Texte_17 is not.
            If InStr(URL_A_Afficher, Chaines.Textes.Texte_16()) And InStr(URL_A_Afficher, Chaines.Textes.Texte_17()) = 0 Then

                Me.Refresh()
                DataGridView_BddImages.Refresh()
                Liste_Avancement.Refresh()

                TabPagePartager.Refresh()
                My.Application.DoEvents()
                Me.Cursor = Cursors.WaitCursor

                ' The folders of the lot's names are made before its journal is updated.
                CreerDossiers_Items(Nothing, Nothing)
                Texte_Temp3 = Chaines.Textes.Texte_01()
                ' DLEncours was set to Texte_12 before the download; if it shows Texte_18 instead,
                ' nothing is written and the common exit is taken.
                If Not DLEncours.Text = Chaines.Textes.Texte_18() Then

                    TextBox_InfoPartage.Text = Chaines.Textes.Texte_19()

                    DLEncours.Text = Chaines.Textes.Texte_01()

                    ' One journal per collection: its name includes the index selected in
                    ' CheckedList_Collections.
                    Dim CheminMDP As Object = Dossier_Appli & Chaines.Textes.Texte_20() & CheckedList_Collections.SelectedIndex & Chaines.Textes.Texte_21()

                    ' Two rows, name and version, with entries along the last dimension, because
                    ' ReDim Preserve can only grow the last dimension of an array.
                    Dim xx(,) As Object = New Object(1, 0) {}

                    Dim NbLots_Version As Object = 0

                    ' With no journal yet, one is seeded with every country and lot, upper-cased
                    ' and followed by Texte_22, and xx is filled from the same lines.
                    If Not File.Exists(CType(CheminMDP, String)) Then

                        Dim Fichier_Lots As StreamWriter = New StreamWriter(CStr(CheminMDP), True, System.Text.Encoding.UTF8)

                        ' CInt throws on text that is not a number, and the Catch block then ends
                        ' the install; the count must not exceed the items in Liste_Pays.
                        Dim Nb_lots1 As Object = CInt(TextBox_Nb_Pays.Text)

                        Dim xtext As Object

                        If Nb_lots1 > 0 Then

                            For l As Integer = 0 To Nb_lots1 - 1

                                xtext = Liste_Pays.Items(l).ToString.ToUpper & Chaines.Textes.Texte_22()

                                Fichier_Lots.WriteLine(xtext)

                                ' The new journal's lines are kept in xx as they are written, the
                                ' countries first and the lots after them, so xx holds
                                ' Nb_lots1 + Nb_lots2 entries like the file.
                                Dim TabValeurs1() As Object = Strings.Split(CStr(xtext), Chaines.Textes.Texte_14(), -1, CompareMethod.Binary)

                                xx(0, l) = TabValeurs1(0)

                                xx(1, l) = TabValeurs1(1)

                                ' The array is always one slot longer than the entries read; that
                                ' last slot stays Nothing and is never written back.
                                ReDim Preserve xx(1, l + 1)

                            Next

                        End If

                        Dim Nb_lots2 As Object = CInt(TextBox_Nb_Lots.Text)

                        If Nb_lots2 > 0 Then

                            For i As Integer = 0 To Nb_lots2 - 1

                                Dim xtext2 As String = Liste_Lots_Thèmes.Items(i).ToString.ToUpper & Chaines.Textes.Texte_22()

                                Fichier_Lots.WriteLine(xtext2)

                                Dim TabValeurs() As Object = Strings.Split(xtext2, Chaines.Textes.Texte_14(), -1, CompareMethod.Binary)

                                xx(0, Nb_lots1 + i) = TabValeurs(0)

                                xx(1, Nb_lots1 + i) = TabValeurs(1)

                                ReDim Preserve xx(1, Nb_lots1 + i + 1)

                            Next

                        End If
                        Fichier_Lots.Close()

                        NbLots_Version = Nb_lots1 + Nb_lots2

                    Else

                        ' Reads the existing journal until a line equal to Texte_01 comes back; a
                        ' line without the Texte_14 separator has no second field, and the
                        ' exception ends in the Catch block.
                        TextReader1 = File.OpenText(CStr(CheminMDP))

                        Dim j As Integer = 0

                        Dim s_ As Object = TextReader1.ReadLine

                        While s_ <> Chaines.Textes.Texte_01()

                            Dim TabValeurs() As Object = Split(CStr(s_), Chaines.Textes.Texte_14(), -1, CompareMethod.Binary)

                            xx(0, j) = TabValeurs(0)

                            xx(1, j) = TabValeurs(1)

                            j += 1

                            ReDim Preserve xx(1, j)

                            s_ = TextReader1.ReadLine

                        End While

                        NbLots_Version = j

                        TextReader1.Close()

                    End If

                    ' The lot's names are split the same way as in CreerDossiers_Items, so journal
                    ' names and folder names match.
                    String_Dossiers_MM = Split(lot.ToString.Replace(Chaines.Textes.Texte_23(), Chaines.Textes.Texte_24()), Chaines.Textes.Texte_25(), -1, CompareMethod.Binary)

                    Dim n As Integer = 0
                    For n = 0 To String_Dossiers_MM.Length - 1
                        For m As Integer = 0 To NbLots_Version - 1
                            ' Stored names are upper case, so each lot name is upper-cased before
                            ' the comparison; a match takes the lot's version and its name is
                            ' blanked so that the next loop skips it.
                            If String_Dossiers_MM(n).ToUpper = xx(0, m) Then
                                xx(0, m) = String_Dossiers_MM(n).ToUpper

                                ' Versions above 99 lose 100, so 105 becomes "5"; version is
                                ' reassigned, so a later match subtracts again only while it is
                                ' still above 99.
                                If CInt(version) > 99 Then
                                    version = CStr(CInt(version) - 100)
                                End If

                                xx(1, m) = version

                                String_Dossiers_MM(n) = Chaines.Textes.Texte_01()

                            End If
                        Next
                    Next

                    ' Names not found in the journal are appended after its NbLots_Version
                    ' entries, with i1 counting them.
                    For n = 0 To String_Dossiers_MM.Length - 1
                        If Not String_Dossiers_MM(n) = Chaines.Textes.Texte_01() Then
                            ReDim Preserve xx(1, CInt(NbLots_Version + i1))
                            xx(0, NbLots_Version + i1) = String_Dossiers_MM(n).ToUpper
                            If CInt(version) > 99 Then
                                version = CStr(CInt(version) - 100)
                            End If
                            xx(1, NbLots_Version + i1) = version

                            i1 += 1
                        End If
                    Next

                    ' Deleting first makes the appending writer start from an empty file, so the
                    ' journal is fully rewritten from xx without its blanked entries.
                    System.IO.File.Delete(CStr(CheminMDP))

                    Dim TextWriter As StreamWriter = New StreamWriter(CStr(CheminMDP), True, System.Text.Encoding.UTF8)

                    For l As Integer = 0 To NbLots_Version + i1 - 1
                        If xx(0, l) <> Chaines.Textes.Texte_01() Then
                            TextWriter.WriteLine(xx(0, l) & Chaines.Textes.Texte_14() & xx(1, l))
                        End If
                    Next
                    TextWriter.Close()

                Else
                    TextBox_InfoPartage.Text = Chaines.Textes.Texte_26()
                    GoTo 4

                End If

                Texte_Temp3 = TextBox_InfoPartage.Text
                DataGridView_BddImages.Item(10, CInt(Num_ligne_Lot)).Value = Chaines.Textes.Texte_27()
                ' Only names already in the journal lower the count: with 10 pending and a lot of
                ' 3 names of which 1 is new, 10 - 3 + 1 leaves 8.
                Nb_ImagesTotal_Corrigees = Nb_ImagesTotal_Corrigees - String_Dossiers_MM.Length + i1
                If Not (Nb_ImagesTotal_Corrigees = 0) Then
                    뀩뀘.ForeColor = System.Drawing.Color.OrangeRed

                    If Nb_ImagesTotal_Corrigees = 1 Then
                        뀩뀘.Text = Chaines.Textes.Texte_28()
                    End If
                    If Nb_ImagesTotal_Corrigees > 1 Then
                        뀩뀘.Text = Nb_ImagesTotal_Corrigees & Chaines.Textes.Texte_29()
                    End If

                Else
                    뀩뀘.ForeColor = Drawing.Color.FromArgb(80, 80, 80)
                    뀩뀘.Text = Chaines.Textes.Texte_30()
                End If

                ' The digits of the old count in that item's text are replaced by the new count,
                ' so "3" becomes "2", before the field itself is decreased.
                Liste_Avancement.Items(5) = Liste_Avancement.Items(5).ToString.Replace(CStr(URLs_Corrigees), CStr(URLs_Corrigees - 1))
                URLs_Corrigees -= 1

                EnregistrerModif()
                Choix_Pays = CStr(deja_traite)

                Choix_Lot = CStr(Document_texte)

                DataGridView_BddImages.Visible = True
                DataGridView_BddImages.Refresh()
                Me.Cursor = Cursors.Default
                ' Reset here so the branch tests below find no earlier URL.
                URL_A_Afficher = Chaines.Textes.Texte_01()
                Finished = True
            End If

            ' This branch replaces the database with the downloaded file and then always leaves
            ' through the common exit.
            If InStr(URL_A_Afficher, Chaines.Textes.Texte_17()) <> 0 Then
                CreerDossiers_Items(Nothing, Nothing)
                Texte_Temp3 = Chaines.Textes.Texte_01()

                If Not DLEncours.Text = Chaines.Textes.Texte_18() Then

                    TextBox_InfoPartage.Text = Chaines.Textes.Texte_31()

                    DLEncours.Text = Chaines.Textes.Texte_01()
                Else
                    TextBox_InfoPartage.Text = Chaines.Textes.Texte_26()

                    GoTo 4
                End If
                Texte_Temp3 = TextBox_InfoPartage.Text

                ' The downloaded base goes in service in place of the live one, which is kept first
                ' as Timbres.sav (as Bouton_Vider_Click keeps it before a new collection).
                BddTimbres.Close()
                File.Copy(zf, Dossier_Appli & file_name_dao_timbrecollect_backnd, True)
                File.Copy(CStr(URL_A_Afficher), zf, True)
                ' A new connection is made on APP_OPEN_avec_extension and opened after the copies;
                ' EnregistrerModif and Verifications then run with it.
                BddTimbres = New OleDb.OleDbConnection(APP_OPEN_avec_extension)
                BddTimbres.Open()

                EnregistrerModif()
                Verifications()

                DataGridView_BddImages.Visible = True
                DataGridView_BddImages.Refresh()
                Me.Cursor = Cursors.Default
                URL_A_Afficher = Chaines.Textes.Texte_01()

                GoTo 4
            End If

            If InStr(URL_A_Afficher, Chaines.Textes.Texte_32()) <> 0 Then
                ' Both counters are zeroed before DezipImages and read after it; a zero Nb_Images
                ' chooses the message that reports no images.
                Nb_Images = 0
                Nb_ImagesTotal = 0
                Pays_Images = CStr(DataGridView_BddImages.Item(9, DataGridView_BddImages.CurrentCell.RowIndex).Value)

                ' The archive is the downloaded file named in column 7; it goes into the folder
                ' named after column 9 of the row.
                DezipImages(CStr((Dossier_Appli & Chaines.Textes.Texte_09()) + DataGridView_BddImages.Item(7, DataGridView_BddImages.CurrentCell.RowIndex).Value), Dossier_Appli & Chaines.Textes.Texte_33() & Pays_Images & Chaines.Textes.Texte_34())
                Texte_Temp3 = Chaines.Textes.Texte_01()
                If Nb_Images > 0 Then

                    TextBox_InfoPartage.Text = Trim(Str(Nb_Images)) & Chaines.Textes.Texte_35() & Trim(Str(Nb_ImagesTotal)) & Chaines.Textes.Texte_36() & Dossier_Appli & Chaines.Textes.Texte_37()

                Else
                    TextBox_InfoPartage.Text = Chaines.Textes.Texte_38() & Dossier_Appli & Chaines.Textes.Texte_39()
                End If

                deja_traite = Pays_Images
                Choix_Pays = Pays_Images
                Choix_Lot = Chaines.Textes.Texte_01()
                DataGridView_BddImages.Refresh()

                Texte_Temp3 = TextBox_InfoPartage.Text

                Onglets.Enabled = True
                Finished = True
                URL_A_Afficher = Chaines.Textes.Texte_01()
                Me.Cursor = Cursors.Default

            End If

            ' For this kind of file, the file is opened only when column 7 contains Texte_42; the
            ' program then starts it and closes the form.
            If InStr(URL_A_Afficher, Chaines.Textes.Texte_40()) <> 0 Then

                Ne_Pas_Archiver = True

                Texte_Temp3 = Chaines.Textes.Texte_01()
                If DLEncours.Text = Chaines.Textes.Texte_18() Then
                    TextBox_InfoPartage.Text = Chaines.Textes.Texte_26()
                    MsgBox(Chaines.Textes.Texte_26(), MsgBoxStyle.Information, Chaines.Textes.Texte_41())
                    DLEncours.Text = Chaines.Textes.Texte_01()
                    Me.Cursor = Cursors.Default
                    GoTo 4
                End If

                Texte_Temp3 = TextBox_InfoPartage.Text
                Me.Cursor = Cursors.Default

                If Not InStr(CStr(DataGridView_BddImages.Item(7, DataGridView_BddImages.CurrentCell.RowIndex).Value), Chaines.Textes.Texte_42()) = 0 Then

                    Dim Nom_Fichier As Object

                    Nom_Fichier = (Dossier_Appli & Chaines.Textes.Texte_09()) + DataGridView_BddImages.Item(7, DataGridView_BddImages.CurrentCell.RowIndex).Value

                    ' A missing file leaves through the common exit, which enables the tabs
                    ' and shows the grid again.
                    If Not System.IO.File.Exists(CStr(Nom_Fichier)) Then GoTo 4
                    Onglets.Enabled = True
                    System.Windows.Forms.Application.DoEvents()

                    ' Process.Start opens the file with the program the system associates with it.
                    Process.Start(Nom_Fichier)

                    Me.Close()

                End If
                URL_A_Afficher = Chaines.Textes.Texte_01()
            End If

            ' The web view first shows Texte_44; it then gets either the downloaded file or
            ' Derniere_url, depending on the user's answer.
            If InStr(URL_A_Afficher, Chaines.Textes.Texte_43()) <> 0 Then
                WebBrowser_PHILAWEB.BringToFront()
                WebBrowser_PHILAWEB.Navigate(New System.Uri(Chaines.Textes.Texte_44()))
                Texte_Temp3 = Chaines.Textes.Texte_01()
                If DLEncours.Text = Chaines.Textes.Texte_18() Then
                    TextBox_InfoPartage.Text = Chaines.Textes.Texte_26()
                    MsgBox(Chaines.Textes.Texte_26(), MsgBoxStyle.Information, Chaines.Textes.Texte_41())
                    DLEncours.Text = Chaines.Textes.Texte_01()

                    Me.Cursor = Cursors.Default
                Else

                    If Not InStr(CStr(DataGridView_BddImages.Item(7, DataGridView_BddImages.CurrentCell.RowIndex).Value), Chaines.Textes.Texte_45()) = 0 Then
                        TextBox_InfoPartage.Text = Chaines.Textes.Texte_46() & Dossier_Appli & Chaines.Textes.Texte_47()
                        Texte_Temp3 = TextBox_InfoPartage.Text
                    End If

                    ' Yes shows the downloaded file in the web view, and No goes back to
                    ' Derniere_url; a missing file takes the common exit.
                    If MsgBox(Chaines.Textes.Texte_48(), vbYesNo, Chaines.Textes.Texte_49()) = MsgBoxResult.Yes Then

                        Dim Nom_Fichier As Object

                        Nom_Fichier = (Dossier_Appli & Chaines.Textes.Texte_09()) + DataGridView_BddImages.Item(7, DataGridView_BddImages.CurrentCell.RowIndex).Value

                        If Not System.IO.File.Exists(CStr(Nom_Fichier)) Then

                            GoTo 4
                        End If

                        ' The document shows in the web view of the sharing tab (7).
                        Onglets.SelectedIndex = 7
                        WebBrowser_PHILAWEB.BringToFront()
                        WebBrowser_PHILAWEB.Navigate(New System.Uri(CStr(Chaines.Textes.Texte_50() + Nom_Fichier)))
                        Me.Cursor = Cursors.Default

                    Else
                        WebBrowser_PHILAWEB.BringToFront()

                        WebBrowser_PHILAWEB.Navigate(New System.Uri(Derniere_url))

                    End If
                    URL_A_Afficher = Chaines.Textes.Texte_01()
                End If
            End If
4:
            ' Common exit reached by falling through and by every GoTo 4: it re-enables the tabs,
            ' shows the grid, saves the info text and clears URL_A_Afficher.
            Onglets.Enabled = True
            DataGridView_BddImages.Visible = True
            Label_ExportMC.Visible = False
            Texte_Temp3 = TextBox_InfoPartage.Text

            Me.Cursor = Cursors.Default
            URL_A_Afficher = Chaines.Textes.Texte_01()

        Catch ex As Exception
            ' Any exception in the install restores the same controls as the common exit, without
            ' a message.
            Onglets.Enabled = True
            DataGridView_BddImages.Visible = True
            Label_ExportMC.Visible = False
            URL_A_Afficher = Chaines.Textes.Texte_01()
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the file of the current grid row into the application's download folder, waits for
    ''' it to finish, then passes the local path through URL_A_Afficher.
    ''' </summary>
    Private Sub Install_corrigerUrls()

        Try

            Dim COMLocation As Object

            Dim MMLocation As Object
            Dim NomDoc As Object

            COMLocation = Dossier_Appli & Chaines.Textes.Texte_09()
            MMLocation = Chaines.Textes.Texte_01()
            NomDoc = Chaines.Textes.Texte_01()
            ' Cleared so that a done text left by an earlier download cannot end the wait loop
            ' below at once.
            lblnb1ma.Text = Chaines.Textes.Texte_01()

            Dim ftp As Object = New PPWebFunction(Site_ftp, CStr(Dossier_ftp), stringUserMdp(0), stringUserMdp(1))

            Dim size_rows As Object = 0
            ' An empty grid sets Erreur to 1, so the caller stops before any branch.
            If DataGridView_BddImages.Rows.Count > size_rows Then
                If Not DataGridView_BddImages.SelectedCells.Count = 0 Then
                    ' Column 0 gives the remote location and column 7 the file name; the local
                    ' target is the folder from Texte_09 followed by that name.
                    MMLocation = DataGridView_BddImages.Item(0, DataGridView_BddImages.CurrentCell.RowIndex).Value
                End If
                If Not DataGridView_BddImages.SelectedCells.Count = 0 Then

                    NomDoc = DataGridView_BddImages.Item(7, DataGridView_BddImages.CurrentCell.RowIndex).Value
                End If
                ftp.Download(MMLocation, COMLocation + NomDoc, True, FtpClient)

                If Not DLEncours.Text = Chaines.Textes.Texte_18() Then

                    ' FtpClient_DownloadFileCompleted (Collector.63) writes its done text in
                    ' lblnb1ma, whether the download succeeded or failed.
                    Do Until lblnb1ma.Text = Chaines.Textes.Texte_15()

                        ' Waits by pumping messages so the completion handler can run on this
                        ' thread; the sharing tab (7) is forced to stay shown meanwhile.
                        System.Windows.Forms.Application.DoEvents()
                        Me.Cursor = Cursors.WaitCursor

                        If Onglets.SelectedIndex <> 7 Then
                            Onglets.SelectedIndex = 7
                        End If
                    Loop
                    ' Skipped when DLEncours shows Texte_18, so URL_A_Afficher keeps its earlier
                    ' value in that case.
                    URL_A_Afficher = CStr(COMLocation + NomDoc)
                    ' Late-bound call of the String method named by Texte_51 on the file name,
                    ' with Texte_16 and Texte_01 as its arguments.
                    Choix_Lot = CStr(CallByName(NomDoc, Chaines.Textes.Texte_51(), CallType.Method, Chaines.Textes.Texte_16(), Chaines.Textes.Texte_01()))
                End If

            Else
                Erreur = 1
            End If

            ftp = Nothing

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' A failure of the download call shows Texte_52 and sets Erreur, which makes the
            ' caller stop.
            TextBox_InfoPartage.Text = Chaines.Textes.Texte_52()
            Erreur = 1
        End Try

    End Sub

    Private Sub ToolTip_Show(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bouton_Install_Pays.MouseEnter, DataGridView_BddImages.MouseEnter, Liste_Avancement.MouseEnter, btnEnvoiFTP.MouseEnter, Bouton_Recevoir.MouseEnter, TextBox_Compte_Utilisateur.MouseEnter

        ' Help texts show only when Lab_Statut contains Texte_53; otherwise Texte_54 is shown and
        ' the help button is disabled.
        If Not InStr(Lab_Statut.Text, Chaines.Textes.Texte_53()) <> 0 Then

            TextBox_InfoPartage.Text = Chaines.Textes.Texte_54()

            Btn_Aide.Enabled = False
            Exit Sub

        End If

        ' The previous info text is saved in Texte_Temp3 before the tooltip text replaces it.
        Texte_Temp3 = TextBox_InfoPartage.Text
        TextBox_InfoPartage.Font = New System.Drawing.Font(Lab_Titre.Font, System.Drawing.FontStyle.Regular)

        TextBox_InfoPartage.ForeColor = Color.Black
        ' Shows the hovered control's tooltip from ToolTip_Aide, with each Texte_55 in it replaced
        ' by Texte_01.
        TextBox_InfoPartage.Text = ToolTip_Aide.GetToolTip(CType(sender, Control)).Replace(Chaines.Textes.Texte_55(), Chaines.Textes.Texte_01())
    End Sub

    ''' <summary>
    ''' Creates, under the images folder, the folder of each country or lot that the current row
    ''' of the update grid lists in column 9; existing folders are kept.
    ''' </summary>
    Private Sub CreerDossiers_Items(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Texte_23 is replaced by Texte_24 before the split on Texte_25.
        Dim Items() As String = Split(CStr(DataGridView_BddImages.Item(9, DataGridView_BddImages.CurrentCell.RowIndex).Value).Replace(Chaines.Textes.Texte_23(), Chaines.Textes.Texte_24()), Chaines.Textes.Texte_25(), -1, CompareMethod.Binary)
        For Each Item As String In Items
            ' Items equal to Texte_01 get no folder; existing folders are skipped.
            If Item <> Chaines.Textes.Texte_01() AndAlso Not Directory.Exists(Dossier_Appli & Chaines.Textes.Texte_33() & Item & Chaines.Textes.Texte_34()) Then
                Directory.CreateDirectory(Dossier_Appli & Chaines.Textes.Texte_33() & Item & Chaines.Textes.Texte_34())
            End If
        Next
    End Sub

    ''' <summary>
    ''' After an installation: the catalogue lists are read again, so the countries and lots just
    ''' installed appear in them.
    ''' </summary>
    Private Sub EnregistrerModif()
        Chargement_Choix()
    End Sub

End Class
