' Builds a per-user export listing of area records from the OleDb database BddTimbres and sends it
' over FTP, with the two helper functions supplying the area lists and the folded names it uses.
' The click handler writes a header, then one block per row of a first query, filled from up to
' three more queries per row, and ends the file with a footer. With all areas selected the listing
' itself is uploaded. With one area chosen it is copied with resized photos into a temporary
' folder, zipped and uploaded. Application.DoEvents runs inside the long loops so that
' CancelPressed and the upload handlers can change state, and the wait loops end only when
' lblnb1ma.Text becomes d_char36893. Once the buttons are disabled, the exits of the handler jump
' to label 9875321, which restores buttons, cursor and labels.
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports ICSharpCode.SharpZipLib.Zip

Partial Public Class Collector
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Program version written in the header of the listing.
    ''' </summary>
    Private NumeroVersion As String = My.Application.Info.Version.ToString()
    ''' <summary>
    ''' Runs in order: checks, header, one block per row of the first query, then either the
    ''' all-areas upload (label 35 cleans up) or the photo export and zip (label 36). Both paths end
    ''' at 9875321.
    ''' </summary>
    Private Sub Bouton_Envoyer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnvoiFTP.Click

        Dim Time_display As DateTime
        Dim Diff_time As TimeSpan
        Dim Message_result As Integer
        Dim I, J, K As Integer
        Dim iposition_edition As Integer
        Dim Rang_acquisition As Integer
        Dim noxml_timbre As Boolean
        Dim Nb_images As Integer

        ' Returns before the buttons are disabled, so there is nothing to restore on this exit.
        If IsInternetActif() = False Then
            Exit Sub
        End If

        ' Both buttons stay disabled for the whole export so a click handled by DoEvents cannot
        ' start a second run. Label 9875321 enables them again.
        btnEnvoiFTP.Enabled = False
        Bouton_Recevoir.Enabled = False

        ' An empty account text compares equal to vbNullString, so an empty box sends the user
        ' back to it.
        Dim Code_utilisateur As Object = TextBox_Compte_Utilisateur.Text

        If Code_utilisateur = vbNullString Then
            MsgBox(d_char56, MsgBoxStyle.Exclamation, d_char39)
            TextBox_Compte_Utilisateur.Focus()
            GoTo 9875321
        End If

        Cursor = Cursors.WaitCursor


        ' And, not AndAlso, so Charger_Liste_Areas runs on every click and reloads the lists. The
        ' message shows only when the list was empty before the call and the reload also found
        ' nothing.
        If ListBox_Areas.Items.Count = 0 And Charger_Liste_Areas() = False Then
            MsgBox(d_char57, MsgBoxStyle.Exclamation, d_char39)
            GoTo 9875321
        End If


        ' The .xlm file with the same name is the one that gets uploaded. Both files are removed
        ' first so that a previous run leaves nothing behind.
        Dim NomFichierListeArea As Object = Dossier_Appli & d_char2 & Code_utilisateur & ".csv"

        If File.Exists(NomFichierListeArea) Then File.Delete(NomFichierListeArea)
        If File.Exists(NomFichierListeArea.ToString.Replace(".csv", ".xlm")) Then File.Delete(NomFichierListeArea.ToString.Replace(".csv", ".xlm"))

        ' Opened in append mode. Because the file was just deleted, it starts empty, and without
        ' that delete the new listing would be written after the old one.
        Dim fichier_listeArea As New StreamWriter(NomFichierListeArea, True, System.Text.Encoding.UTF8)

        ' The header is written once, before any record block.
        fichier_listeArea.WriteLine(d_char12041)

        fichier_listeArea.WriteLine(d_char13)

        fichier_listeArea.WriteLine(d_char12042)

        fichier_listeArea.WriteLine(d_char12043 & NumeroVersion & d_char12044)

        ' Without a user's name the header carries the generic user lines; with one, the user's
        ' code and name.
        If TextBox_Pseudo.Text = vbNullString Then
            fichier_listeArea.WriteLine(d_char49)
            fichier_listeArea.WriteLine(d_char50)
        Else
            fichier_listeArea.WriteLine(d_char12045 & Code_utilisateur & d_char12046)
            fichier_listeArea.WriteLine(d_char12047 & TextBox_Pseudo.Text & d_char48)
        End If

        Cursor = Cursors.WaitCursor
        ' One command object serves every query of the method, including the photo queries. Each
        ' reader is closed before the command runs again.
        Dim Commande As OleDbCommand = BddTimbres.CreateCommand
        Dim RowCounter As Integer
        Dim Requete As Object = d_char60001
        ' Index 0 (the all-areas item) or -1 (no selection) picks the unfiltered query, and a
        ' positive index filters on the chosen text. The same test later decides whether photo
        ' tags are written and which export path runs.
        Dim id_user As Integer = ComboBox_Area.SelectedIndex
        If id_user <= 0 Then
            zp = Requete & d_char51
        Else
            zp = Requete & d_char52 & GetStringSQL(ComboBox_Area.Text) & d_char53
        End If


        Commande.CommandText = zp

        Dim Reader As OleDbDataReader = Commande.ExecuteReader()
        ' Three columns by a growing row dimension. ReDim Preserve can resize only the last
        ' dimension. After reading 2 rows the array is (2,2): slots 0 and 1 are filled and slot 2
        ' is empty, so the loops stop at RowCounter - 1.
        Dim ArrayValues(2, 0) As String


        RowCounter = 0

        While Reader.Read()

            ' These three columns become the keys of each later query. Column 0 is the area and
            ' column 2 names the photo files.
            ArrayValues(0, RowCounter) = Reader.GetValue(0)
            ArrayValues(1, RowCounter) = Reader.GetValue(1)
            ArrayValues(2, RowCounter) = Reader.GetValue(2)
            RowCounter += 1
            ReDim Preserve ArrayValues(2, RowCounter)

        End While
        Reader.Close()

        ProgressBarFTP.Maximum = RowCounter
        ProgressBarFTP.Minimum = 0
        ProgressBarFTP.Refresh()

        Label_ExportMC.Visible = True

        ' The start time for the elapsed time shown by both the record loop and the photo loop.
        Time_display = DateTime.Now

        Dim Acquisition, Zone, Date_delaye, Profondeur, Rang, Profondeur_authigene, Volume_d_eau, Salinite_eau, Type_sedimentaire As String
        Dim Debut_Riss, Fin_Riss, Duree_cartoucherie, code_operateur, Nom_operateur, Gravimetre, GravimetreModel As String
        Dim Numero_station, Position_de_l_Echantillon_sur_station, Classe_granulo, array_Img_coupe As String
        Dim Pollen_profondeur, Pollen_rang, Pollen_dino_depot1, Pollen_dino_depot2 As String

        ' Set to a row's column 0 when the first or second query matches, and to 0 when it does
        ' not. They decide which query supplies the shared fields.
        Dim Rang_identite As Integer
        Dim source_libelle As Object = vbNullString

        For i = 0 To RowCounter - 1

            ' The UI is refreshed only on rows 1, 8, 15 and so on, which keeps the pump off most
            ' rows.
            If i Mod 7 = 1 Then ' délai d'apparition de la table d'avancement

                Label_ExportMC.Text = d_char46 & CStr(i + 1) & d_char47 & RowCounter & d_char51031 & ArrayValues(0, i) & d_char50993 & ArrayValues(1, i) & d_char51031 & d_char53206
                ProgressBarFTP.Value = i
                ' Cleared just before DoEvents, so only a cancel click handled in this pump
                ' counts. A Yes leaves the loop with the blocks written so far, and the footer is
                ' still written and the file closed.
                CancelPressed = False
                ' Comparer DateTime.Current et DateTime_start pour avoir le temps écoulé
                Diff_time = DateTime.Now.Subtract(Time_display)

                ' Whole minutes, then the seconds left over. For 135.4 s elapsed: Int(2.256) = 2
                ' minutes and Int(135.4) - 120 = 15 seconds.
                lblnb1ma.Text = d_char46965 & Int(Diff_time.TotalMinutes) & d_char36895 & Int(Diff_time.TotalSeconds) - 60 * Int(Diff_time.TotalMinutes) & d_char36898
                ' Forces tab 7 so that the progress controls stay in view.
                Onglets.SelectedIndex = 7
                Application.DoEvents()

                If CancelPressed = True Then
                    Message_result = MsgBox(d_char48030, MsgBoxStyle.YesNo + MsgBoxStyle.Question, d_char48032)
                    If Message_result = MsgBoxResult.Yes Then
                        Exit For
                    End If
                End If

            End If

            Dim source_name As String = vbNullString
            Dim source_area As String = ArrayValues(0, i)
            ' The area is looked up in Liste_sources, and Liste_libelles at the same index gives
            ' its label. Nothing in this method sets noxml_timbre back to False, so one match
            ' changes the photo rule and the folder name for every later step.
            Dim Rang_source As Integer = Liste_sources.Items.IndexOf(source_area)

            If Rang_source <> -1 Then
                source_libelle = Liste_libelles.Items(Rang_source)
                noxml_timbre = True
            Else
                source_libelle = source_area
            End If

            ' Label and keys are joined with d_char60002, folded, then split again. The fold keeps
            ' the separator, so Splitting has three parts unless a value itself contains it.
            ' CreerXmlObject receives three identifiers, each one longer: part0,
            ' part0+d_char43+part1, and all three parts.
            Dim string_coderange As String = source_libelle & d_char60002 & ArrayValues(1, i) & d_char60002 & ArrayValues(2, i)

            string_coderange = Replace_all_characters(string_coderange.ToLower)
            Dim Splitting() As String = Split(string_coderange, d_char60002)
            Dim Table_timbre As Object = CreerXmlObject(Splitting(0), Splitting(0) & d_char43 & Splitting(1), Splitting(0) & d_char43 & Splitting(1) & d_char43 & Splitting(2))


            fichier_listeArea.WriteLine(d_char12048)
            fichier_listeArea.WriteLine(Table_timbre)

            Requete = d_char54
            zp = Requete & d_char52 & GetStringSQL(ArrayValues(0, i)) & d_char3562 & ArrayValues(1, i) & d_char55 & GetStringSQL(ArrayValues(2, i)) & d_char60003
            Commande.CommandText = zp

            Reader = Commande.ExecuteReader()
            Reader.Read()

            If Reader.HasRows = True Then


                ' Column 18 is kept as source_name, which the photo rule reads later. A later
                ' query that matches overwrites it.
                Rang_identite = Reader.GetValue(0)
                source_name = Reader.GetValue(18).ToString

                Acquisition = CreerXmlTag(d_char12049, Reader.GetValue(2))
                Zone = CreerXmlTag(d_char12050, Reader.GetValue(3))
                Date_delaye = CreerXmlTag(d_char3424, Reader.GetValue(4))
                ' Column 0 minus column 1. For example, 120 and 20 give a tag holding 100.
                Profondeur = CreerXmlTag(d_char3207, Reader.GetValue(0) - Reader.GetValue(1))
                Rang = CreerXmlTag(d_char3411, Reader.GetValue(1))
                Profondeur_authigene = CreerXmlTag(d_char3549, Reader.GetValue(5).ToString)
                Volume_d_eau = CreerXmlTag(d_char3659, Reader.GetValue(6).ToString)
                Salinite_eau = CreerXmlTag(d_char3236, Reader.GetValue(7))
                Type_sedimentaire = CreerXmlTag(d_char3923, Reader.GetValue(8))

                ' A column becomes a Date only when IsDate accepts its text. A null or unreadable
                ' value gives an empty tag instead of an exception.
                If IsDate(Reader.GetValue(9).ToString) Then
                    Debut_Riss = CreerXmlTag(d_char41214, CType(Reader.GetValue(9).ToString, Date))
                Else
                    Debut_Riss = CreerXmlTag(d_char41214, vbNullString)
                End If

                If IsDate(Reader.GetValue(10).ToString) Then
                    Fin_Riss = CreerXmlTag(d_char41320, CType(Reader.GetValue(10).ToString, Date))
                Else
                    Fin_Riss = CreerXmlTag(d_char41320, vbNullString)
                End If

                Duree_cartoucherie = CreerXmlTag(d_char41191, Reader.GetValue(11).ToString)

                code_operateur = CreerXmlTag(d_char13631, Reader.GetValue(12).ToString)

                Nom_operateur = CreerXmlTag(d_char13647, Reader.GetValue(13).ToString)

                Gravimetre = CreerXmlTag(d_char3283, Reader.GetValue(14).ToString)

                GravimetreModel = CreerXmlTag(d_char3166, Reader.GetValue(15).ToString)

                Numero_station = CreerXmlTag(d_char41288, Reader.GetValue(16).ToString)

                Position_de_l_Echantillon_sur_station = CreerXmlTag(d_char41227, Reader.GetValue(17).ToString)

                ' This query writes the full set of tags in a fixed order, including depth, rank,
                ' station number and position.
                fichier_listeArea.WriteLine(Acquisition)
                fichier_listeArea.WriteLine(Zone)
                fichier_listeArea.WriteLine(Date_delaye)
                fichier_listeArea.WriteLine(Profondeur)
                fichier_listeArea.WriteLine(Rang)
                fichier_listeArea.WriteLine(Profondeur_authigene)
                fichier_listeArea.WriteLine(Volume_d_eau)
                fichier_listeArea.WriteLine(Salinite_eau)
                fichier_listeArea.WriteLine(Type_sedimentaire)
                fichier_listeArea.WriteLine(Debut_Riss)
                fichier_listeArea.WriteLine(Fin_Riss)
                fichier_listeArea.WriteLine(Duree_cartoucherie)
                fichier_listeArea.WriteLine(code_operateur)
                fichier_listeArea.WriteLine(Nom_operateur)
                fichier_listeArea.WriteLine(Gravimetre)
                fichier_listeArea.WriteLine(GravimetreModel)
                fichier_listeArea.WriteLine(Numero_station)
                fichier_listeArea.WriteLine(Position_de_l_Echantillon_sur_station)

            Else
                Rang_identite = 0
            End If
            Reader.Close()

            Requete = d_char54
            zp = Requete & d_char52 & GetStringSQL(ArrayValues(0, i)) & d_char3562 & ArrayValues(1, i) & d_char55 & GetStringSQL(ArrayValues(2, i)) & d_char60004
            Commande.CommandText = zp

            Reader = Commande.ExecuteReader()
            Reader.Read()

            If Reader.HasRows = True Then
                Rang_acquisition = Reader.GetValue(0)
                source_name = Reader.GetValue(18).ToString

                ' The shared fields come from this query only when the first one found nothing, so
                ' each block holds them once. Depth, rank and the two last fields are written
                ' whenever this query matches, under their own tag names.
                If Rang_identite = 0 Then
                    Acquisition = CreerXmlTag(d_char12049, Reader.GetValue(2))
                    Zone = CreerXmlTag(d_char12050, Reader.GetValue(3))
                    Date_delaye = CreerXmlTag(d_char3424, Reader.GetValue(4))
                    Profondeur_authigene = CreerXmlTag(d_char3549, Reader.GetValue(5).ToString)
                    Volume_d_eau = CreerXmlTag(d_char3659, Reader.GetValue(6).ToString)
                    Salinite_eau = CreerXmlTag(d_char3236, Reader.GetValue(7))
                    Type_sedimentaire = CreerXmlTag(d_char3923, Reader.GetValue(8))

                    If IsDate(Reader.GetValue(9).ToString) Then
                        Debut_Riss = CreerXmlTag(d_char41214, CType(Reader.GetValue(9).ToString, Date))
                    Else
                        Debut_Riss = CreerXmlTag(d_char41214, vbNullString)
                    End If

                    If IsDate(Reader.GetValue(10).ToString) Then
                        Fin_Riss = CreerXmlTag(d_char41320, CType(Reader.GetValue(10).ToString, Date))
                    Else
                        Fin_Riss = CreerXmlTag(d_char41320, vbNullString)
                    End If

                    Duree_cartoucherie = CreerXmlTag(d_char41191, Reader.GetValue(11))

                    code_operateur = CreerXmlTag(d_char13631, Reader.GetValue(12).ToString)

                    Nom_operateur = CreerXmlTag(d_char13647, Reader.GetValue(13).ToString)

                    Gravimetre = CreerXmlTag(d_char3283, Reader.GetValue(14).ToString)

                    GravimetreModel = CreerXmlTag(d_char3166, Reader.GetValue(15).ToString)

                    fichier_listeArea.WriteLine(Acquisition)
                    fichier_listeArea.WriteLine(Zone)
                    fichier_listeArea.WriteLine(Date_delaye)
                    fichier_listeArea.WriteLine(Profondeur_authigene)
                    fichier_listeArea.WriteLine(Volume_d_eau)
                    fichier_listeArea.WriteLine(Salinite_eau)
                    fichier_listeArea.WriteLine(Type_sedimentaire)
                    fichier_listeArea.WriteLine(Debut_Riss)
                    fichier_listeArea.WriteLine(Fin_Riss)
                    fichier_listeArea.WriteLine(Duree_cartoucherie)
                    fichier_listeArea.WriteLine(code_operateur)
                    fichier_listeArea.WriteLine(Nom_operateur)
                    fichier_listeArea.WriteLine(Gravimetre)
                    fichier_listeArea.WriteLine(GravimetreModel)

                End If

                Profondeur = CreerXmlTag(d_char60005, Reader.GetValue(0) - Reader.GetValue(1))
                Rang = CreerXmlTag(d_char60006, Reader.GetValue(1))
                Classe_granulo = CreerXmlTag(d_char3164, Reader.GetValue(16).ToString)
                array_Img_coupe = CreerXmlTag(d_char3216, Reader.GetValue(17).ToString)

                fichier_listeArea.WriteLine(Profondeur)
                fichier_listeArea.WriteLine(Rang)
                fichier_listeArea.WriteLine(Classe_granulo)
                fichier_listeArea.WriteLine(array_Img_coupe)

            Else
                Rang_acquisition = 0

            End If
            Reader.Close()


            Requete = d_char60007
            zp = Requete & d_char52 & GetStringSQL(ArrayValues(0, i)) & d_char60008 & ArrayValues(1, i) & d_char58 & GetStringSQL(ArrayValues(2, i)) & d_char3402
            Commande.CommandText = zp

            Reader = Commande.ExecuteReader()
            Reader.Read()

            If Reader.HasRows = True Then
                source_name = Reader.GetValue(18).ToString

                ' The shared fields come from here only when the two earlier results sum to 0, as
                ' when neither matched. The four pollen tags are always written on a match.
                If Rang_acquisition + Rang_identite = 0 Then
                    Acquisition = CreerXmlTag(d_char12049, Reader.GetValue(2))
                    Zone = CreerXmlTag(d_char12050, Reader.GetValue(3))
                    Date_delaye = CreerXmlTag(d_char3424, Reader.GetValue(4))
                    Profondeur_authigene = CreerXmlTag(d_char3549, Reader.GetValue(5).ToString)
                    Volume_d_eau = CreerXmlTag(d_char3659, Reader.GetValue(6).ToString)
                    Salinite_eau = CreerXmlTag(d_char3236, Reader.GetValue(7))
                    Type_sedimentaire = CreerXmlTag(d_char3923, Reader.GetValue(8))

                    If IsDate(Reader.GetValue(9).ToString) Then
                        Debut_Riss = CreerXmlTag(d_char41214, CType(Reader.GetValue(9).ToString, Date))
                    Else
                        Debut_Riss = CreerXmlTag(d_char41214, vbNullString)
                    End If

                    If IsDate(Reader.GetValue(10).ToString) Then
                        Fin_Riss = CreerXmlTag(d_char41320, CType(Reader.GetValue(10).ToString, Date))
                    Else
                        Fin_Riss = CreerXmlTag(d_char41320, vbNullString)
                    End If

                    Duree_cartoucherie = CreerXmlTag(d_char41191, Reader.GetValue(11))

                    code_operateur = CreerXmlTag(d_char13631, Reader.GetValue(12).ToString)

                    Nom_operateur = CreerXmlTag(d_char13647, Reader.GetValue(13).ToString)

                    Gravimetre = CreerXmlTag(d_char3283, Reader.GetValue(14).ToString)

                    GravimetreModel = CreerXmlTag(d_char3166, Reader.GetValue(15).ToString)

                    fichier_listeArea.WriteLine(Acquisition)
                    fichier_listeArea.WriteLine(Zone)
                    fichier_listeArea.WriteLine(Date_delaye)
                    fichier_listeArea.WriteLine(Profondeur_authigene)
                    fichier_listeArea.WriteLine(Volume_d_eau)
                    fichier_listeArea.WriteLine(Salinite_eau)
                    fichier_listeArea.WriteLine(Type_sedimentaire)
                    fichier_listeArea.WriteLine(Debut_Riss)
                    fichier_listeArea.WriteLine(Fin_Riss)
                    fichier_listeArea.WriteLine(Duree_cartoucherie)
                    fichier_listeArea.WriteLine(code_operateur)
                    fichier_listeArea.WriteLine(Nom_operateur)
                    fichier_listeArea.WriteLine(Gravimetre)
                    fichier_listeArea.WriteLine(GravimetreModel)

                End If

                Pollen_profondeur = CreerXmlTag(d_char3576, Reader.GetValue(0) - Reader.GetValue(1))
                Pollen_rang = CreerXmlTag(d_char3460, Reader.GetValue(1))
                Pollen_dino_depot1 = CreerXmlTag(d_char3223, Reader.GetValue(16).ToString)
                Pollen_dino_depot2 = CreerXmlTag(d_char3239, Reader.GetValue(17).ToString)

                fichier_listeArea.WriteLine(Pollen_profondeur)
                fichier_listeArea.WriteLine(Pollen_rang)
                fichier_listeArea.WriteLine(Pollen_dino_depot1)
                fichier_listeArea.WriteLine(Pollen_dino_depot2)

                ' Records whether the third query matched. After the loop it reflects only the
                ' last row processed.
                iposition_edition = 1

            Else
                iposition_edition = 0
            End If

            ' Photo tags are written only for a chosen area. Both file names are built from the
            ' row's column 2, and the files are looked for under Dossier_Appli & d_char2842 &
            ' area.
            If id_user > 0 Then


                Dim Sampleref_Year As String = ArrayValues(2, i)
                Dim Sampleref_Area As String = ArrayValues(0, i)
                Dim Email_photo01 As String = d_char49714 & Sampleref_Year & d_char3115
                Dim Email_photo02 As String = d_char49714 & Sampleref_Year & d_char3245
                Dim Nom_fichier_photo01, Nom_fichier_photo02 As String
                Nom_fichier_photo01 = Dossier_Appli & d_char2842 & Sampleref_Area & d_char2025 & Email_photo01
                Nom_fichier_photo02 = Dossier_Appli & d_char2842 & Sampleref_Area & d_char2025 & Email_photo02

                Dim photo01_start_XML, photo01_end_xml, photo02_start_xml, photo02_end_xml As String

                photo01_start_XML = vbNullString
                photo02_start_xml = vbNullString
                photo01_end_xml = vbNullString
                photo02_end_xml = vbNullString

                ' Before any row has matched Liste_sources, a tag pair is written for each photo
                ' file that exists. After a match, character 7 of source_name must also equal
                ' d_char40702. Mid returns an empty string for shorter names, and the Try absorbs
                ' any other failure of the check.
                If noxml_timbre = False Then
                    If File.Exists(Nom_fichier_photo01) Then
                        photo01_start_XML = CreerXmlTag(d_char41230, Email_photo01)
                        photo01_end_xml = CreerXmlTag(d_char3999, d_char40702)
                    End If
                    If File.Exists(Nom_fichier_photo02) Then
                        photo02_start_xml = CreerXmlTag(d_char4161, Email_photo02)
                        photo02_end_xml = CreerXmlTag(d_char41358, d_char40702)
                    End If

                Else

                    Try
                        If Mid(source_name, 7, 1) = d_char40702 Then
                            If File.Exists(Nom_fichier_photo01) Then
                                photo01_start_XML = CreerXmlTag(d_char41230, Email_photo01)
                                photo01_end_xml = CreerXmlTag(d_char3999, d_char40702)
                            End If

                            If File.Exists(Nom_fichier_photo02) Then
                                photo02_start_xml = CreerXmlTag(d_char4161, Email_photo02)
                                photo02_end_xml = CreerXmlTag(d_char41358, d_char40702)
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                End If

                ' Tags left empty are skipped, so a missing photo adds no lines.
                If photo01_start_XML <> vbNullString Then fichier_listeArea.WriteLine(photo01_start_XML)
                If photo01_end_xml <> vbNullString Then fichier_listeArea.WriteLine(photo01_end_xml)
                If photo02_start_xml <> vbNullString Then fichier_listeArea.WriteLine(photo02_start_xml)
                If photo02_end_xml <> vbNullString Then fichier_listeArea.WriteLine(photo02_end_xml)
            End If

            ' Closes the third query's reader, which stays open through the photo checks above.
            Reader.Close()

            fichier_listeArea.WriteLine(d_char12051)

        Next

        CancelPressed = False
        Label_ExportMC.Visible = False

        ' The footer is written and the file closed before its size is read, before the copy and
        ' before the upload.
        fichier_listeArea.WriteLine(d_char12052)
        fichier_listeArea.Close()

        ' When the first query returned no rows the loop never ran, the other two terms keep their
        ' initial 0 and the sum is 0. Both files are deleted and the user is told nothing was
        ' found.
        If RowCounter + iposition_edition + Rang_acquisition = 0 Then
            MsgBox(d_char47056 & ComboBox_Area.Text & d_char47058, MsgBoxStyle.Exclamation, d_char39)
            If File.Exists(NomFichierListeArea) Then File.Delete(NomFichierListeArea)
            If File.Exists(NomFichierListeArea.ToString.Replace(".csv", ".xlm")) Then File.Delete(NomFichierListeArea.ToString.Replace(".csv", ".xlm"))
            GoTo 9875321

        End If

        Dim File_infos As New FileInfo(NomFichierListeArea)
        ' The file size in KiB, converted to a whole number for the bar. For example, 5,300 bytes
        ' gives 5.18, which becomes 5.
        Dim MaximumProgress As Object = File_infos.Length / 1024

        ProgressBarFTP.Minimum = 0
        ProgressBarFTP.Maximum = MaximumProgress
        ProgressBarFTP.Value = 0

        ' The folded area name names the temporary folders. When any row matched Liste_sources,
        ' the last row's label is used instead.
        Dim area_temporaire As String = Replace_all_characters(ComboBox_Area.Text.ToLower)
        ' The country as the base spells it: it names the photo folder (\Images\France), and the
        ' file system is case-sensitive under Mono; the LIKE of the photo queries ignores case.
        Dim nom_fichier_photo As String = ComboBox_Area.Text
        Dim nom_photo As String = ComboBox_Area.Text
        If noxml_timbre = True Then area_temporaire = source_libelle

        ' A folder named after the area inside the area's export folder. The photo type subfolders
        ' go here.
        Dim toute_photo01 As String = Dossier_Appli & d_char41146 & area_temporaire & d_char2025 & area_temporaire

        ' Removes what a previous export of this area left, subfolders included.
        If Directory.Exists(Dossier_Appli & d_char41146 & area_temporaire) = True Then Directory.Delete(Dossier_Appli & d_char41146 & area_temporaire, True)

        ' For a chosen area the listing is copied into the area folder and the code jumps to the
        ' photo export. The all-areas upload below is skipped.
        If id_user > 0 Then
            Directory.CreateDirectory(toute_photo01)
            File.Copy(NomFichierListeArea, Dossier_Appli & d_char41146 & area_temporaire & d_char41175 & Code_utilisateur & ".csv", True)
            GoTo 36
        End If

        lblnb1ma.Text = d_char41089
        Dim conv_size = FileLen(NomFichierListeArea)
        Dim ask_format As String

        ' Above 1 MiB the size is shown in MiB with two decimals, otherwise in KiB with none. For
        ' example, 3,500,000 bytes shows 3.34 and 200,000 bytes shows 195.
        If conv_size > 1024 * 1024 Then
            ask_format = FormatNumber(conv_size / (1024 * 1024), 2) & d_char42789
        Else
            ask_format = FormatNumber(conv_size / (1024), 0) & d_char32529
        End If

        ' Answering No sets lblnb1ma to d_char36893, so the cleanup at label 35 deletes both
        ' files.
        If MsgBox(d_char41105 & ask_format & d_char261508 & TextBox_Compte_Utilisateur.Text & d_char34892, MsgBoxStyle.YesNo + MsgBoxStyle.Question, d_char39) = MsgBoxResult.No Then
            lblnb1ma.Text = d_char36893
            GoTo 35
        End If

        If PingFTP = False Then
            MsgBox(d_char26500633, MsgBoxStyle.Exclamation, d_char41177)
            lblnb1ma.Text = d_char36893
            GoTo 35
        End If

        If CheckBox_Hors_Connexion.Checked = True Then
            MsgBox(d_char41112, MsgBoxStyle.Exclamation, d_char41177)
            ' lblnb1ma is left unchanged here, so the cleanup at label 35 keeps both files.
            GoTo 35
        End If


        ' The upload below sends the .xlm file named like the listing, not the .csv.
        CompressionFichier(Dossier_Appli & d_char41154, NomFichierListeArea)

        ' UploadFileAsync starts the transfer and returns at once, so the loop below is what keeps
        ' the method waiting.
        FtpClientUpload.Credentials = New System.Net.NetworkCredential(stringUserMdp(0), stringUserMdp(1))
        FtpClientUpload.UploadFileAsync(New Uri(Site_ftp & d_char41170 & Code_utilisateur & ".xlm"), NomFichierListeArea.ToString.Replace(".csv", ".xlm"))


        ' The loop ends only when lblnb1ma.Text becomes d_char36893. Nothing in this method
        ' sets it during the loop, so it depends on handlers run by DoEvents.
        While lblnb1ma.Text <> d_char36893
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            If Onglets.SelectedIndex <> 7 Then Onglets.SelectedIndex = 7
        End While

35:

        ' Deletes the files only when lblnb1ma holds d_char36893. The empty Catch lets the method
        ' still reach the restore block if a delete fails.
        Try
            If lblnb1ma.Text = d_char36893 Then
                If File.Exists(NomFichierListeArea) Then File.Delete(NomFichierListeArea)
                If File.Exists(NomFichierListeArea.ToString.Replace(".csv", ".xlm")) Then File.Delete(NomFichierListeArea.ToString.Replace(".csv", ".xlm"))
            End If
        Catch ex As Exception

        End Try
        GoTo 9875321


36:

        '--------------------------------------------------
        'Ici on passe à l'EXPORT DES PHOTOS
        '--------------------------------------------------

        Dim copiename_Img As String = vbNullString

        If RowCounter > 0 And id_user > 0 Then

            Dim ZipCode01_Img, ZipCode02_Img As String
            ' ZipCode02_Img counts the photos for the bar's maximum and ZipCode01_Img lists them.
            ' The suffix of both depends on noxml_timbre.
            If noxml_timbre = True Then
                ZipCode01_Img = d_char47153 & GetStringSQL(nom_fichier_photo) & d_char4080
                ZipCode02_Img = d_char47132 & GetStringSQL(nom_fichier_photo) & d_char4080
            Else
                ZipCode01_Img = d_char47153 & GetStringSQL(nom_fichier_photo) & d_char51581
                ZipCode02_Img = d_char47132 & GetStringSQL(nom_fichier_photo) & d_char51581
            End If

            Commande.CommandText = ZipCode02_Img

            Dim Count_photosTotal As Integer = Commande.ExecuteScalar

            ProgressBarFTP.Maximum = Count_photosTotal
            Commande.CommandText = ZipCode01_Img
            Reader = Commande.ExecuteReader
            ProgressBarFTP.Minimum = 0
            ProgressBarFTP.Value = 0
            Dim TotImg As Integer = 0
            Dim File_image01, File_image02 As String
            Label_ExportMC.Visible = True

            copiename_Img = Dossier_Appli & d_char41146 & area_temporaire & d_char2025


            While Reader.Read()
                ' Column 2 is the rank that names the photo files, and column 1 is the type that
                ' names the subfolder.
                Dim Rang_photo As String = Reader.GetValue(2)
                Dim type_photo As String = Reader.GetValue(1).ToString
                Dim File_imageChecking As String
                File_image01 = Dossier_Appli & d_char2842 & nom_fichier_photo & d_char41174 & Rang_photo & d_char3115
                File_image02 = Dossier_Appli & d_char2842 & nom_fichier_photo & d_char41174 & Rang_photo & d_char3245
                Dim TailleRedim As Bitmap
                Dim LengFile_image01 As Long
                Dim LengFile_image02 As Long
                Dim extension_format As String
                If File.Exists(File_image01) Then

                    ' One subfolder per photo type, named area + d_char43 + type. CreateDirectory
                    ' does nothing when the folder already exists.
                    File_imageChecking = toute_photo01 & d_char2025 & area_temporaire & d_char43 & type_photo

                    Directory.CreateDirectory(File_imageChecking)
                    ' Mid starts one character after the last d_char2025 in the path. Its length
                    ' runs past the end, which Mid accepts, so it returns everything after that
                    ' separator, and that becomes the destination name.
                    extension_format = Mid(File_image01, InStrRev(File_image01, d_char2025) + 1, File_image01.Length - InStrRev(File_image01, d_char2025) + 1)

                    Dim File_Image001 As New FileStream(File_image01, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)

                    TailleRedim = Image.FromStream(File_Image001)

                    LengFile_image01 = File_Image001.Length
                    File_Image001.Close()

                    ' Files above 16,384 bytes are resized by RedimImage with 240, 240 and saved
                    ' as JPEG under the same name. Smaller ones are copied unchanged. For example,
                    ' 20,000 bytes is resized and 10,000 bytes is copied.
                    If LengFile_image01 > 1024 * 16 Then
                        TailleRedim = RedimImage(TailleRedim, 240, 240)
                        TailleRedim.Save(File_imageChecking & d_char2025 & extension_format, ImageFormat.Jpeg)
                        TailleRedim.Dispose()
                    Else
                        File.Copy(File_image01, File_imageChecking & d_char2025 & extension_format, True)
                    End If

                    ' Nb_images counts both photos of a rank, but TotImg counts only the first,
                    ' and only TotImg drives the bar.
                    Nb_images += 1
                    TotImg += 1
                    ' ici apparition de la ProgressBar
                    If TotImg Mod 3 = 1 Then ' délai d'apparition de la table d'avancement

                        Label_ExportMC.Text = d_char12053 & nom_photo & d_char50993 & extension_format & d_char2432
                        ProgressBarFTP.Value = TotImg
                        CancelPressed = False
                        ' Comparer DateTime.Current et DateTime_start pour avoir le temps écoulé
                        Diff_time = DateTime.Now.Subtract(Time_display)

                        lblnb1ma.Text = d_char46965 & Int(Diff_time.TotalMinutes) & d_char36895 & Int(Diff_time.TotalSeconds) - 60 * Int(Diff_time.TotalMinutes) & d_char36898
                        Onglets.SelectedIndex = 7
                        Application.DoEvents()

                        If CancelPressed = True Then
                            Message_result = MsgBox(d_char126773, MsgBoxStyle.YesNo + MsgBoxStyle.Question, d_char126774)
                            If Message_result = MsgBoxResult.Yes Then
                                ' Stops copying. The zip is still built from the photos already
                                ' copied.
                                Exit While
                            End If
                        End If
                    End If
                End If

                If File.Exists(File_image02) Then
                    File_imageChecking = toute_photo01 & d_char2025 & area_temporaire & d_char43 & type_photo

                    Directory.CreateDirectory(File_imageChecking)

                    extension_format = Mid(File_image02, InStrRev(File_image02, d_char2025) + 1, File_image02.Length - InStrRev(File_image02, d_char2025) + 1)
                    Dim File_infos001 As New FileInfo(File_image02)
                    LengFile_image02 = File_infos001.Length

                    ' For the second photo the size comes from FileInfo, and the stream is opened
                    ' only for files that need resizing. It is closed before RedimImage runs.
                    If LengFile_image02 > 1024 * 16 Then
                        Dim File_Image002 As New FileStream(File_image02, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                        Dim TailleRedim002 As Bitmap = Image.FromStream(File_Image002)
                        File_Image002.Close()
                        TailleRedim002 = RedimImage(TailleRedim002, 240, 240)
                        TailleRedim002.Save(File_imageChecking & d_char2025 & extension_format, ImageFormat.Jpeg)
                    Else
                        File.Copy(File_image02, File_imageChecking & d_char2025 & extension_format, True)
                    End If

                    Nb_images += 1
                End If
            End While
            Reader.Close()

            CancelPressed = False
            Label_ExportMC.Visible = False

            ' The same name as the .xlm file of the listing, so the archive replaces it as the
            ' upload source.
            Dim Nom_fichier_ZIP As String = Dossier_Appli & d_char2 & Code_utilisateur & ".xlm"

            Try
                If File.Exists(Nom_fichier_ZIP) Then File.Delete(Nom_fichier_ZIP)
            Catch ex As Exception

            End Try

            Dim outputStream As New ZipOutputStream(File.Create(Nom_fichier_ZIP))

            ' The copied listing is the first entry. Removing copiename_Img from its path leaves a
            ' name relative to the area folder.
            Dim Fichier_source As String = copiename_Img & d_char60009 & Code_utilisateur & ".csv"
            Dim File_destination As String = Fichier_source.Replace(copiename_Img, vbNullString)
            Dim fileStreamX As FileStream = File.OpenRead(Fichier_source)
            Dim fileSize As Long = fileStreamX.Length
            ' A VB bound of fileSize gives fileSize + 1 elements. Only fileSize bytes are read and
            ' written.
            Dim bufferX(fileSize) As Byte
            fileStreamX.Read(bufferX, 0, fileSize)
            fileStreamX.Close()
            Dim entry As New ZipEntry(File_destination)
            outputStream.PutNextEntry(entry)
            outputStream.Write(bufferX, 0, fileSize)

            ' Each type subfolder's files are added under names relative to copiename_Img, so the
            ' archive keeps the subfolder layout.
            If Nb_images > 0 Then
                Dim FicSource() As String = Directory.GetDirectories(toute_photo01)
                For J = 0 To UBound(FicSource)
                    Dim FicSource2() As String = Directory.GetFiles(FicSource(J))
                    For K = 0 To UBound(FicSource2)
                        fileStreamX = File.OpenRead(FicSource2(K))
                        fileSize = fileStreamX.Length
                        ReDim bufferX(fileSize)
                        fileStreamX.Read(bufferX, 0, fileSize)
                        fileStreamX.Close()

                        FicSource2(K) = FicSource2(K).Replace(copiename_Img, vbNullString)
                        entry = New ZipEntry(FicSource2(K))
                        outputStream.PutNextEntry(entry)
                        outputStream.Write(bufferX, 0, fileSize)
                    Next
                Next

            End If
            ' Finish completes the archive and Close releases the file, so FileLen below reads its
            ' final size.
            outputStream.Finish()
            outputStream.Close()

            Try

                Dim File_info_ZIP_S As Object = FileLen(Nom_fichier_ZIP)
                Dim File_info_ZIP_F As String

                If File_info_ZIP_S > 1024 * 1024 Then
                    File_info_ZIP_F = FormatNumber(File_info_ZIP_S / (1024 * 1024), 2) & d_char42789
                Else
                    File_info_ZIP_F = FormatNumber(File_info_ZIP_S / (1024), 0) & d_char32529
                End If


                ' The question also shows Nb_images. No sets lblnb1ma so that the archive is
                ' deleted below.
                If MsgBox(d_char41105 & File_info_ZIP_F & d_char45887 & Nb_images.ToString & d_char26500 & TextBox_Compte_Utilisateur.Text & d_char34892, MsgBoxStyle.YesNo + MsgBoxStyle.Question, d_char39) = MsgBoxResult.No Then
                    lblnb1ma.Text = d_char36893
                Else

                    lblnb1ma.Text = d_char41089
                    FtpClientUpload.Credentials = New System.Net.NetworkCredential(stringUserMdp(0), stringUserMdp(1))
                    FtpClientUpload.UploadFileAsync(New Uri(Site_ftp & d_char41170 & Code_utilisateur & ".xlm"), Nom_fichier_ZIP)

                    ' Waits, as in the all-areas path, for the handlers to set d_char36893.
                    While lblnb1ma.Text <> d_char36893
                        Application.DoEvents()
                        Cursor = Cursors.WaitCursor
                        If Onglets.SelectedIndex <> 7 Then Onglets.SelectedIndex = 7
                    End While
                End If

                ' The archive is removed only once lblnb1ma holds d_char36893, after a No or after
                ' the handlers finish.
                If lblnb1ma.Text = d_char36893 And File.Exists(Nom_fichier_ZIP) = True Then File.Delete(Nom_fichier_ZIP)

            Catch ex As Exception

            End Try

        End If

        ' Removes the temporary export folders. Errors are ignored so the restore below always
        ' runs.
        Try
            If Directory.Exists(copiename_Img) Then Directory.Delete(copiename_Img, True)
            If Directory.Exists(Dossier_Appli & d_char41146 & area_temporaire) Then Directory.Delete(Dossier_Appli & d_char41146 & area_temporaire, True)
        Catch ex As Exception

        End Try

9875321:

        ' The common exit: resets the cursor, buttons, status text, progress bar and share info
        ' box.
        Cursor = Cursors.Default
        Bouton_Recevoir.Enabled = True
        btnEnvoiFTP.Enabled = True

        lblnb1ma.Text = d_char41074
        ProgressBarFTP.Value = 0
        TextBox_InfoPartage.Text = vbNullString

    End Sub

    ''' <summary>
    ''' Fills ListBox_Areas with the countries that hold stamps of the three lists, and
    ''' ComboBox_Area with the same countries after its first item (index 0: all countries),
    ''' keeping the country chosen in it. False when the base has none.
    ''' </summary>
    Private Function Charger_Liste_Areas() As Boolean
        Dim Commande As OleDbCommand = BddTimbres.CreateCommand
        Commande.CommandText = RequeteListeAreas
        Dim Lecteur As OleDbDataReader = Commande.ExecuteReader()
        ' The current choice is saved before the lists are cleared so it can be selected again.
        Dim Choix As String = ComboBox_Area.Text
        ListBox_Areas.Items.Clear()
        ComboBox_Area.Items.Clear()
        ' Index 0 is the all-areas item, which the export reads as no filter (id_user <= 0).
        ComboBox_Area.Items.Add(ToutesLesAreas)
        While Lecteur.Read()
            ListBox_Areas.Items.Add(Lecteur.GetValue(0).ToString)
            ComboBox_Area.Items.Add(Lecteur.GetValue(0).ToString)
        End While
        Lecteur.Close()
        ' IndexOf gives -1 when the saved choice is no longer listed, and Max turns that into 0.
        ' For example, a removed area falls back to all areas.
        ComboBox_Area.SelectedIndex = Math.Max(0, ComboBox_Area.Items.IndexOf(Choix))
        ' Counts only the areas read, not the extra first item of the combo box.
        Return ListBox_Areas.Items.Count > 0
    End Function

    ''' <summary>
    ''' Folds a text for the identifiers and folder names of the export: accents are removed and
    ''' the characters that a file name or a tag cannot hold become d_char43; the d_char60002
    ''' separators are kept. For example "côte d'ivoire;1960;12a" gives "cote_d_ivoire;1960;12a".
    ''' </summary>
    Private Function Replace_all_characters(ByVal Texte As String) As String
        ' FormD splits an accented letter into its base letter and a combining mark, so "é"
        ' becomes "e" plus U+0301.
        Dim Decompose As String = Texte.Normalize(System.Text.NormalizationForm.FormD)
        Dim Resultat As New System.Text.StringBuilder
        For Each Caractere As Char In Decompose
            ' The combining marks are dropped, which leaves the base letters.
            If Globalization.CharUnicodeInfo.GetUnicodeCategory(Caractere) = Globalization.UnicodeCategory.NonSpacingMark Then Continue For
            ' Letters and digits of any script, the separator characters and the hyphen are kept.
            ' Spaces, apostrophes and other punctuation become d_char43.
            If Char.IsLetterOrDigit(Caractere) OrElse d_char60002.IndexOf(Caractere) >= 0 OrElse Caractere = "-"c Then
                Resultat.Append(Caractere)
            Else
                Resultat.Append(d_char43)
            End If
        Next
        ' FormC recomposes any sequences that are left after the marks were removed.
        Return Resultat.ToString.Normalize(System.Text.NormalizationForm.FormC)
    End Function
End Class
