Imports System.IO
Imports Microsoft.Office.Interop
Imports System.ComponentModel
Imports System.Data.OleDb
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports System.Drawing.Imaging

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    Dim NbcptDos As Integer
    Dim Class_Chem As String
    Dim Fichier_Image_1 As String
    Dim Fichier_Image_2 As String
    Dim Echelle_image_zoom As Double
    Dim ecart_souris_x As Double
    Dim ecart_souris_y As Double
    Dim TaillePolice As Double
    Dim EtatBDD As Boolean
    Dim etat_en_creation As Boolean
    Dim etat_modif_image As Boolean
    Dim global_img As Drawing.Bitmap
    Dim global_ressource_img_source As Drawing.Bitmap
    Dim global_ressource_img_dest As Drawing.Bitmap
    Dim Nom_Classeur As Object
    Dim Nom_Lot As Object
    Dim Index_Classeur_Courant As Integer
    Dim global_ressource_img_source_sizex As Integer
    Dim global_ressource_img_source_sizey As Integer
    Private ReadOnly CouleurVioletClair As Color
    Dim Choix_Annee1 As String
    Dim ImageLocation_key_interro As String
    Dim TimbresCAD_Chem As String

    ''' <summary>
    ''' Makes the five lot entries behave like radio buttons: all are unchecked, then only the
    ''' clicked one is checked. It assumes exactly five items.
    ''' </summary>
    Private Sub Classeur_Choix_Lot_Ind(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim flotlot As Object
        Dim cpt As Object = Classeur_Choix_Lot_Ind1.SelectedIndex
        ' SelectedIndex is -1 when the click lands on no item. Without this exit,
        ' SetItemChecked(-1) would throw.
        If cpt = -1 Then
            Exit Sub
        End If
        For flotlot = 1 To 5
            Classeur_Choix_Lot_Ind1.SetItemChecked(flotlot - 1, False)
        Next
        Classeur_Choix_Lot_Ind1.SetItemChecked(cpt, True)
        Choix_Lot_Encart.Text = Classeur_Choix_Lot_Ind1.Items(cpt)

        ' The lot choice is saved to the settings file only when NbcptDos is 1.
        If NbcptDos = 1 Then Creer_Xml_Lots()
        Me.Text = LABEL_FILE_2 & Classeur.Text & LABEL_FILE_3 & Choix_Lot_Encart.Text
        Choix_Lot_Encart.Focus()
        Ligne_Lot.Text = Choix_Lot_Encart.Text
    End Sub
    Private Sub Classeur_Choix_Pays_Ind(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim fpays As Integer = Classeur_Choix_Pays_Ind1.SelectedIndex
        Classeur_Choix_Pays_Ind1.SetItemChecked(fpays, True)
    End Sub
    ''' <summary>
    ''' Swaps the live database file for the chosen binder's copy, then reloads every list from it.
    ''' The current binder's data is first saved under its own index. For example, leaving binder 3
    ''' writes BDD_BAK &amp; "3" &amp; BDD_EXT. Str adds a leading space for positive numbers, which
    ''' is why Trim is used.
    ''' </summary>
    Private Sub Classeur_Choix_Pays_Change(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim cpt As Integer
        Dim Classeur_Choix_Pays_New As Integer = Classeur_Choix_Pays_Ind1.SelectedIndex
        ' Choosing the binder already loaded only re-checks it. Without this exit, the live file
        ' would be copied over itself and every list reloaded for nothing.
        If Classeur_Choix_Pays_New = Index_Classeur_Courant Then
            Classeur_Choix_Pays_Ind1.SetItemChecked(Classeur_Choix_Pays_New, True)
            Classeur.Focus()
            Exit Sub
        End If
        If Classeur_Choix_Pays_New <> -1 Then
            Label_Chargement.Visible = True
            ' The selector stays disabled while loading, so a second click cannot start a swap in
            ' the middle of one. Every exit path enables it again.
            Classeur_Choix_Pays_Ind1.Enabled = False
            ListePays.SelectedIndex = -1
            Classeur_Choix_Lot_Ind0.SelectedIndex = -1
            Ancien_Index_Page_Album = -1
            Ancien_Index_Année_Album = -1
            Ancien_Index_Classeur_Album = -1
            Pays_Image_Intro.Image = My.Resources.Image_intro_vide
            Pays_Image_Intro.ImageLocation = FIELD_EMPTY
            Pays_Image_Intro.Refresh()
            Classeur_Choix_Annee_Charge()
            Classeur_Choix_Parfait.Items.Clear()
            Classeur_Choix_Phila.Items.Clear()
            Classeur_Choix_Bloc.Items.Clear()
            Classeur_Choix_Encart.Items.Clear()
            Classeur_Choix_Divers.Items.Clear()
            Choix_Thematique1.Items.Clear()
            Try
                If System.IO.File.Exists(Class_Chem) Then
                    ' The connection is closed before the live file is copied and then overwritten
                    ' below.
                    BddTimbres.Close()
                    Delay(0.2)
                    System.IO.File.Copy(Dossier_Appli & BDD_FILE, Dossier_Appli & BDD_BAK & Trim(Str(Index_Classeur_Courant)) & BDD_EXT, True)
                Else
                    Label_Chargement.Visible = False
                    Classeur_Choix_Pays_Ind1.Enabled = True
                    Exit Sub
                End If
                ' Source order is the binder's own saved copy first, then the initial-state file.
                ' If neither exists, only a message is shown, and the live file still holds the
                ' previous binder's data.
                If System.IO.File.Exists(Dossier_Appli & BDD_BAK & Trim(Str(Classeur_Choix_Pays_New)) & BDD_EXT) Then
                    System.IO.File.Copy(Dossier_Appli & BDD_BAK & Trim(Str(Classeur_Choix_Pays_New)) & BDD_EXT, Dossier_Appli & BDD_FILE, True)
                ElseIf System.IO.File.Exists(Dossier_Appli & "Etat initial BDD.rt2") Then
                    System.IO.File.Copy(Dossier_Appli & "Etat initial BDD.rt2", Dossier_Appli & BDD_FILE, True)
                Else
                    Ligne_Classeur_fic.Text = MSG_ERROR_26
                End If
                Dim NewBDD As New DAO.DBEngine
                ' DAO opens the file directly, before the OLE DB connection is reopened, so the
                ' schema change is made with no other connection open on it.
                Dim NewDB As DAO.Database = NewBDD.Workspaces(0).OpenDatabase(Application.StartupPath & BDD_FILE)
                Try
                    ' The per-file lock limit is raised before the update statements run over the
                    ' whole table.
                    NewBDD.SetOption(DAO.SetOptionEnum.dbMaxLocksPerFile, 50000)
                    ' The three statements run only while the code field size differs from 16.
                    ' After that, later switches to the same file skip them.
                    If NewDB.TableDefs(TBL_TIMBRES).Fields(FLD_CODE_NUM).Size <> 16 Then
                        NewDB.Execute(UPD_TBL_TIMBRES1)
                        NewDB.Execute(UPD_TBL_TIMBRES2)
                        NewDB.Execute(UPD_TBL_TIMBRES3)
                    End If
                    NewDB.Close()
                Catch ex As Exception
                    ' The database is closed on failure too. A failed update is otherwise ignored,
                    ' and loading goes on.
                    NewDB.Close()
                End Try
                BddTimbres = New OleDbConnection(ConnectMDB)
                BddTimbres.Open()
                Grille_Classeur.Rows.Clear()
                ListePays.Items.Clear()
                Classeur_Choix_Lot_Ind0.Items.Clear()
                Classeur_Choix_Annee_Ind.Text = FIELD_EMPTY
                Classeur_Choix_Lot_Type.SelectedIndex = 0
                Classeur_Choix_Lot_Type.Enabled = False
                ecart_souris_y = 0
                Echelle_image_zoom = 0
                ecart_souris_x = 0
                TaillePolice = 0
                Classeur_Choix_Annee_Ind.Text = FIELD_EMPTY
                Classeur_Choix_Pays_Charge()
                Classeur_Choix_Ville_Charge()
                Classeur_Choix_Annee_Charge()
                Classeur_Choix_Thematique_Classeur_Charge()
                ' With no countries, the country panel is hidden and Choix_Pays is cleared so no
                ' stale country stays selected.
                If Classeur_Choix_Pays.Items.Count <> 0 Then
                    Classeur_Choix_Pays.SelectedIndex = 0
                Else
                    Classeur_Choix_Pays.SelectedIndex = -1
                    Choix_Pays = FIELD_EMPTY
                    Panel_ListePays.Visible = False
                End If
                ' A lot is preselected only when the country list is empty. Otherwise no lot is
                ' selected.
                If Classeur_Choix_Pays.Items.Count = 0 And Classeur_Choix_Lot.Items.Count <> 0 Then
                    Classeur_Choix_Lot.SelectedIndex = 0
                Else
                    Classeur_Choix_Lot.SelectedIndex = -1
                    Choix_Lot = FIELD_EMPTY
                End If
                If Classeur_Choix_Ville.Items.Count <> 0 Then
                    Classeur_Choix_Ville.SelectedIndex = 0
                Else
                    Classeur_Choix_Ville.SelectedIndex = -1
                End If
                If Classeur_Choix_Thematique.Items.Count <> 0 Then
                    Classeur_Choix_Thematique.SelectedIndex = 0
                ElseIf Classeur_Choix_Annee.Items.Count <> 0 Then
                    Choix_Annee1 = ANNEES_RECENTES
                    Classeur_Choix_Annee.SelectedIndex = 0
                    Classeur_Choix_Annee1_SelectedIndexChanged(LOCKING_STRING)
                    Classeur_Choix_Annee.BackColor = CouleurVioletClair
                End If
                Creer_Xml_Theme()
                ' Assumes exactly ten binder entries. Unchecking all of them and checking only the
                ' new one keeps a single binder checked.
                For cpt = 1 To 10
                    Classeur_Choix_Pays_Ind1.SetItemChecked(cpt - 1, False)
                Next
                Classeur_Choix_Pays_Ind1.SetItemChecked(Classeur_Choix_Pays_New, True)
                Ligne_Classeur_fic.Text = Classeur_Choix_Pays_Ind1.SelectedItem + ENC + Chr(13) + Chr(10) + Class_Chem
                If NbcptDos = 1 Then Creer_Xml_Lots()
                Classeur.Text = Classeur_Choix_Pays_Ind1.SelectedItem
                Me.Text = LABEL_FILE_2 & Classeur.Text & LABEL_FILE_3 & Choix_Lot_Encart.Text
                ' The current index changes only after a full reload. If anything above throws, it
                ' keeps the old value, so the next switch saves the live file under the old index.
                Index_Classeur_Courant = Classeur_Choix_Pays_New
                Classeur.Focus()
                If System.IO.File.Exists(Dossier_Appli & BDD_INDEX_PREFIX & Trim(Str(Index_Classeur_Courant)) & BDD_EXT) Then
                    Classeur_Date_maj_fic.Text = FILE & Trim(Str(Index_Classeur_Courant)) & DB_OBSOLETE & FormatDateTime(System.IO.File.GetLastWriteTime(Dossier_Appli & BDD_INDEX_PREFIX & Trim(Str(Index_Classeur_Courant)) & BDD_EXT), DateFormat.LongDate) & DB_OBSOLETE_DATE & FormatDateTime(System.IO.File.GetLastWriteTime(Dossier_Appli & BDD_INDEX_PREFIX & Trim(Str(Index_Classeur_Courant)) & BDD_EXT), DateFormat.ShortTime)
                Else
                    Classeur_Date_maj_fic.Text = DB_OBSOLETE_UNKNOWN
                End If
                Classeur_tmp_fic.Text = CLASS_INDEX_BDD & Trim(Str(Index_Classeur_Courant)) & BDD_EXT
                Choix_Thematique_Lot.Rows.Clear()
            Catch ex As Exception
                Classeur_Choix_Pays_Ind1.Enabled = True
            End Try
            Label_Chargement.Visible = False
            Classeur_Choix_Pays_Ind1.Enabled = True
            Me.Refresh()
            Me.Cursor = Cursors.Default
            etat_modif_image = True
            etat_en_creation = True
            EtatBDD = True
        End If
    End Sub
    ''' <summary>
    ''' Renames the selected binder from the text box. An empty name is refused, and so is any name
    ''' equal, ignoring case, to one of the ten entries. A change of case only matches the entry's
    ''' own name, so it is refused too.
    ''' </summary>
    Private Sub Classeur_Choix_Pays_Editpays(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim cpt2 As Integer = Classeur_Choix_Pays_Ind1.SelectedIndex
        Dim flot As String = Trim(Classeur.Text)
        Dim mimeval As Boolean
        If Not flot = Classeur_Choix_Pays_Ind1.Items(cpt2) Then
            For cpt As Integer = 0 To 9
                If Classeur_Choix_Pays_Ind1.Items(cpt).ToString.ToLower = flot.ToLower Then
                    mimeval = True
                End If
            Next
            If Not mimeval And flot <> FIELD_EMPTY Then
                Classeur_Choix_Pays_Ind1.Items(cpt2) = flot
                Creer_Xml_Lots()
                Nom_Classeur = Classeur.Text
                Me.Text = LABEL_FILE_2 + Nom_Classeur + LABEL_FILE_3 + Nom_Lot
                Ligne_Classeur_fic.Text = Classeur_Choix_Pays_Ind1.SelectedItem + ENC + Chr(13) + Chr(10) + Class_Chem
            Else
                If flot = FIELD_EMPTY Then flot = MSG_11

                MsgBox(MSG_ERROR_18 & flot & MSG_ERROR_19, MsgBoxStyle.Exclamation, MSG_ERROR_20)
                ' On refusal, the text box gets back the stored name.
                Classeur.Text = Classeur_Choix_Pays_Ind1.Items(cpt2)
            End If
        End If
        Classeur.Focus()
        Classeur.Refresh()
        Classeur.SelectAll()
    End Sub
    ''' <summary>
    ''' Same rules as the binder rename, applied to the five lot names.
    ''' </summary>
    Private Sub Classeur_Choix_Lot_Editlot(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim cpt2 As Integer = Classeur_Choix_Lot_Ind1.SelectedIndex
        Nom_Lot = Trim(Choix_Lot_Encart.Text)
        Dim mimeval As Boolean
        If Not Nom_Lot = Classeur_Choix_Lot_Ind1.Items(cpt2) Then
            For cpt As Integer = 0 To 4
                If Classeur_Choix_Lot_Ind1.Items(cpt).ToString.ToLower = Nom_Lot.ToLower Then
                    mimeval = True
                End If
            Next
            If Not mimeval And Nom_Lot <> FIELD_EMPTY Then
                Classeur_Choix_Lot_Ind1.Items(cpt2) = Nom_Lot
                Me.Text = LABEL_FILE_2 + Nom_Classeur + LABEL_FILE_3 + Nom_Lot

                Creer_Xml_Lots()
            Else
                If Nom_Lot = FIELD_EMPTY Then Nom_Lot = ENTER_A_TITLE_MSG
                MsgBox(MSG_ERROR_16 + Nom_Lot + MSG_ERROR_17 + Chr(10) + MSG_ERROR_17_SUITE, MsgBoxStyle.Exclamation, MSG_ARE_YOU_SURE)
                Choix_Lot_Encart.Text = Classeur_Choix_Lot_Ind1.Items(cpt2)
            End If
        End If
        Choix_Lot_Encart.Focus()
        Choix_Lot_Encart.Refresh()
        Choix_Lot_Encart.SelectAll()
    End Sub
    ''' <summary>
    ''' Rewrites the settings line only if the file already exists. It never creates the file. Any
    ''' failure is silently ignored.
    ''' </summary>
    Private Sub Creer_Xml_Lots()
        Try
            Dim ecrit As StreamWriter
            If Not System.IO.File.Exists(Dossier_Appli & XML_LOT_FILE) Then Exit Sub
            Dim fichier As String = Dossier_Appli & XML_LOT_FILE
            If System.IO.File.Exists(fichier) Then
                ecrit = New StreamWriter(fichier)
            Else
                Exit Sub
            End If
            ' Field order is the selected binder, the 10 binder names, the selected lot, the 5 lot
            ' names, then eight selection indices. That makes 25 fields, each followed by a
            ' separator, including the last one. Whatever reads this line depends on this order.
            ' An index is -1 when nothing is selected.
            Dim ligne As Object = FIELD_EMPTY
            Dim cpt As Integer = 0
            ligne = ligne + Classeur_Choix_Pays_Ind1.SelectedItem + SEPARATEURfull
            For cpt = 0 To 9
                ligne = ligne + Classeur_Choix_Pays_Ind1.Items(cpt) + SEPARATEURfull
            Next
            ligne = ligne + Classeur_Choix_Lot_Ind1.SelectedItem + SEPARATEURfull
            For cpt = 0 To 4
                ligne = ligne + Classeur_Choix_Lot_Ind1.Items(cpt) + SEPARATEURfull
            Next
            ligne = ligne + Trim(Str(Classeur_Choix_Pays.SelectedIndex)) + SEPARATEURfull
            ligne = ligne + Trim(Str(Classeur_Choix_Lot.SelectedIndex)) + SEPARATEURfull
            ligne = ligne + Trim(Str(Classeur_Choix_Ville.SelectedIndex)) + SEPARATEURfull
            ligne = ligne + Trim(Str(Classeur_Choix_Thematique.SelectedIndex)) + SEPARATEURfull
            ' The country, lot and town indices are written a second time here. Removing them
            ' would shift the year index and every later field.
            ligne = ligne + Trim(Str(Classeur_Choix_Pays.SelectedIndex)) + SEPARATEURfull
            ligne = ligne + Trim(Str(Classeur_Choix_Lot.SelectedIndex)) + SEPARATEURfull
            ligne = ligne + Trim(Str(Classeur_Choix_Ville.SelectedIndex)) + SEPARATEURfull
            ligne = ligne + Trim(Str(Classeur_Choix_Annee.SelectedIndex)) + SEPARATEURfull

            ecrit.WriteLine(ligne)
            ecrit.Close()
            If System.IO.File.Exists(Dossier_Appli & XML_LOT_FILE) Then
                ' After each successful write, the file is copied to a second file of the same
                ' content.
                System.IO.File.Copy(Dossier_Appli & XML_LOT_FILE, Dossier_Appli & COPY_XML_LOT_FILE, True)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub f_cpdossier_amont(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Image_Classeur_Timbre_MC.Image = Nothing
    End Sub
    Private Sub f_cpdossier_aval(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Image_Classeur_Timbre_MC.Image = My.Resources.Image_Million
        Image_Classeur_Timbre_Phila.Image = Nothing
        Image_Classeur_Timbre_Artiste.Image = Nothing
    End Sub
    Private Sub f_cpdossier_amont_phila(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Image_Classeur_Timbre_Phila.Image = My.Resources.Image_Million
        Image_Classeur_Timbre_MC.Image = Nothing
        Image_Classeur_Timbre_Artiste.Image = Nothing
    End Sub
    Private Sub f_cpdossier_aval_phila(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Image_Classeur_Timbre_Phila.Image = Nothing
    End Sub

    Private Sub Album_cp_demosaic(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Label_ExportMC.Visible = False
        If Album_demosaic_Label.Text <> NOT_WORKING1 Then
            CPDosier_Demosaic(True)
            Image_Classeur_Timbre_Artiste.Focus()
            Catalogue_Load(Nothing, Nothing)
        End If
    End Sub
    Private Sub Album_Dossier_Amont_Artiste(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Image_Classeur_Timbre_Artiste.Image = My.Resources.Image_Million
        Image_Classeur_Timbre_Phila.Image = Nothing
        Image_Classeur_Timbre_MC.Image = Nothing

    End Sub
    Private Sub Album_Dossier_Aval_Artiste(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Image_Classeur_Timbre_Artiste.Image = Nothing
    End Sub

    Private Sub Afficher_Pays_Timbres_Classeur(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Afficher_Album_Type.Visible = True
    End Sub
    Private Sub Classeur_Choix_Pays_Afficher_Cp1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only Checked and Unchecked write the registry value. The indeterminate state leaves
        ' start at login as it is.
        If CheckBox_Cp_autostart.CheckState = CheckState.Checked Then
            My.Computer.Registry.SetValue(REGISTRY_MANUAL, COLLECTOR_PROG, CP_AUTOSTART)
            CheckBox_Cp_autostart.CheckState = CheckState.Checked
            Lock_Album_Type.Active = True
        ElseIf CheckBox_Cp_autostart.CheckState = CheckState.Unchecked Then
            My.Computer.Registry.SetValue(REGISTRY_MANUAL, COLLECTOR_PROG, CP_HIDE_AUTOSTART)
            Lock_Album_Type.Active = False
        End If
    End Sub

    Private Sub Album_Dossier_Album_Amont1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CptDos = 0
        Label_Album_Dossier.BackColor = Color.Lavender
        Album_Dossier_Pays.BackColor = Color.White
        Recup_CP_sep_image(TimbresCAD_Chem)
    End Sub
    Private Sub Album_Dossier_Album_Aval1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CptDos = 1
        Label_Album_Dossier.BackColor = Color.White
        Album_Dossier_Pays.BackColor = Color.Lavender
        Recup_CP_sep_image(TimbresCAD_Chem)
    End Sub
    ''' <summary>
    ''' Shows the small scan (CptDos = 0) or the large scan (CptDos = 1), with its size and
    ''' resolution. A missing scan is replaced by the matching placeholder picture.
    ''' </summary>
    Private Sub Recup_CP_sep_image(ByVal ImageLocation_recup As String)
        Dim Fichier_Image_1_fich As String = FIELD_EMPTY
        Dim image_Etat1 As Boolean, image_Etat2 As Boolean
        Dim fich_size As Int64
        Try
            If System.IO.File.Exists(Fichier_Image_1) Then
                Label_Album_Dossier.BackgroundImage = My.Resources.Image_CP01
                image_Etat1 = True
            Else
                Label_Album_Dossier.BackgroundImage = My.Resources.Image_CP02
            End If
            If System.IO.File.Exists(Fichier_Image_2) Then
                Album_Dossier_Pays.BackgroundImage = My.Resources.Image_P01
                image_Etat2 = True
            Else
                Album_Dossier_Pays.BackgroundImage = My.Resources.Image_P02
            End If
            If CptDos = 0 Then
                If image_Etat1 Then
                    Fichier_Image_1_fich = Fichier_Image_1
                    If Fichier_Image_1 <> FIELD_EMPTY Then Bloc_Commentaires_encart.Text = Fichier_Image_1
                Else
                    Fichier_Image_1_fich = Dossier_Appli & EMPTY_SMALL_PICTURE_FILE
                    If Fichier_Image_1 <> FIELD_EMPTY Then Bloc_Commentaires_encart.Text = Fichier_Image_1 & NA1
                End If
            Else
                If image_Etat2 Then
                    Fichier_Image_1_fich = Fichier_Image_2
                    Bloc_Commentaires_encart.Text = Fichier_Image_2
                Else
                    Fichier_Image_1_fich = Dossier_Appli & EMPTY_BIG_PICTURE_FILE
                    If Fichier_Image_1 <> FIELD_EMPTY Then Bloc_Commentaires_encart.Text = Fichier_Image_2 & NA1
                End If
            End If
            ' If neither scan path is set, the intro picture is blanked and nothing else is
            ' updated.
            If Fichier_Image_1 = FIELD_EMPTY And Fichier_Image_2 = FIELD_EMPTY Then
                Pays_Image_Intro.Image = My.Resources.Image_intro_vide
                Pays_Image_Intro.ImageLocation = FIELD_EMPTY
                Pays_Image_Intro.Refresh()
                Exit Sub
            End If
            If Fichier_Image_1_fich = FIELD_EMPTY Then Exit Sub
            If IsNothing(Fichier_Image_1_fich) Then Exit Sub
            Dim stream_img As System.IO.FileStream = New System.IO.FileStream(Fichier_Image_1_fich, IO.FileMode.Open)
            Try
                global_ressource_img_source = System.Drawing.Bitmap.FromStream(stream_img)
                fich_size = stream_img.Length
                stream_img.Close()
            Catch ex As Exception
                stream_img.Close()
                MsgBox(MSG_ERROR_LECTURE_IMAGE & Fichier_Image_1_fich & MSG_ERROR_29, MsgBoxStyle.Exclamation, ERREUR_LECTURE)
                If CptDos = 0 And image_Etat1 Then Fichier_Image_1_fich = Dossier_Appli & EMPTY_SMALL_PICTURE_FILE
                If CptDos = 1 And image_Etat2 Then Fichier_Image_1_fich = Dossier_Appli & EMPTY_BIG_PICTURE_FILE
                global_ressource_img_source = System.Drawing.Bitmap.FromFile(Fichier_Image_1_fich)
                If CptDos = 0 And System.IO.File.Exists(Fichier_Image_1) Then
                    System.IO.File.Delete(Fichier_Image_1)
                End If
                If CptDos = 1 And System.IO.File.Exists(Fichier_Image_2) Then
                    System.IO.File.Delete(Fichier_Image_2)
                End If
            End Try
            Pays_Image_Intro.Image = global_ressource_img_source
            Pays_Image_Intro.ImageLocation = Fichier_Image_1_fich
            Album_Dossier_mc_Pays.Image = global_ressource_img_source
            Album_Dossier_mc.Image = global_ressource_img_source
            global_ressource_img_source_sizex = global_ressource_img_source.Width
            global_ressource_img_source_sizey = global_ressource_img_source.Height
            Dim global_ressource_img_source_sizex_img As Integer = Pays_Image_Intro.Image.Width
            Dim global_ressource_img_source_sizey_img As Integer = Pays_Image_Intro.Image.Height
            ' HorizontalResolution is converted to Integer here. It is used for both width and
            ' height, so a scan with a different vertical resolution gets a height computed from
            ' the horizontal one.
            Dim nbpix As Integer = Pays_Image_Intro.Image.HorizontalResolution
            ' The size in millimetres is pixels × 25.4 / dpi, truncated, then 4 is added. For
            ' example, 600 px at 300 dpi gives 50.8, which becomes 50, which becomes 54.
            Dim global_ressource_img_source_sizex_mm As Double = 4 + Int(global_ressource_img_source_sizex_img * 25.4 / nbpix)
            Dim global_ressource_img_source_sizey_mm As Double = 4 + Int(global_ressource_img_source_sizey_img * 25.4 / nbpix)
            ' The format and millimetre text is filled in only when the file name does not contain
            ' CP_BIG_PICTURE_RATIO. Otherwise the format label is cleared and the millimetre text
            ' is left unchanged.
            If InStr(Fichier_Image_1_fich.ToLower, CP_BIG_PICTURE_RATIO) = 0 Then
                Classeur_Choix_Pays_Click.Text = FORMAT_MEDIUM_PORTRAIT & Math.Ceiling(Album_Dossier_mc_Pays.Image.HorizontalResolution) & PPP
                Classeur_Pays_Type.Text = global_ressource_img_source_sizex_mm & OOO_FORMAT & global_ressource_img_source_sizey_mm
            Else
                Classeur_Choix_Pays_Click.Text = FIELD_EMPTY
            End If

            If ImageLocation_recup <> FIELD_EMPTY Then
                ' This size is not truncated and has no 4 added, so it can differ from the
                ' millimetre text above. The file length is shown in kilobytes: 204800 bytes gives
                ' 200.
                Bloc_Commentaires.Text = PRINTFULLPAGE & global_ressource_img_source_sizex_img & LARGEUR & global_ressource_img_source_sizey_img & HAUTEUR & nbpix & PPP_DIM & (25.4 * global_ressource_img_source_sizex_img / nbpix).ToString(PRECISION_CENTIMETRE) & LARGEUR & (25.4 * global_ressource_img_source_sizey_img / nbpix).ToString(PRECISION_CENTIMETRE) & MM & Format((fich_size / 1024), BITMAP_SIZE_FORMAT) & K_PRINT
            Else
                Bloc_Commentaires.Text = PRINTPARTIAL & global_ressource_img_source_sizex_img & LARGEUR & global_ressource_img_source_sizey_img & HAUTEUR & nbpix & PPP_DIM & (25.4 * global_ressource_img_source_sizex_img / nbpix).ToString(PRECISION_CENTIMETRE) & LARGEUR & (25.4 * global_ressource_img_source_sizey_img / nbpix).ToString(PRECISION_CENTIMETRE) & MM & Format((fich_size / 1024), BITMAP_SIZE_FORMAT) & K_PRINT

            End If
            Affichage_Maj.Text = FIELD_EMPTY
            ImageLocation_key_interro = Pays_Image_Intro.ImageLocation
        Catch Ex As Exception
            ' On any other failure, the shared bitmaps are disposed and every preview is reset to
            ' the empty picture.
            If IsNothing(Fichier_Image_1_fich) Then
                Exit Sub
            End If
            Classeur_Album_Dossier.Enabled = True
            Classeur_Album_Dossier.ClearSelected()
            Label_Afficher_Albums.Visible = False
            If Not IsNothing(global_ressource_img_source) Then global_ressource_img_source.Dispose()
            If Not IsNothing(global_img) Then global_img.Dispose()
            If Not IsNothing(global_ressource_img_dest) Then global_ressource_img_dest.Dispose()
            Pays_Image_Intro.Image = My.Resources.Image_Vide
            Album_Dossier_mc.Image = My.Resources.Image_Vide
            Album_Dossier_mc_Pays.Image = My.Resources.Image_Vide
            Image_Classeur_Timbre_Pays.Image = My.Resources.Image_Vide
            Classeur_Choix_Annee.ClearSelected()
            Album_pays_parfait_phillatex.Navigate(New System.Uri(DEFAULT_IMAGE_URL))
            Album_dossier_demosaic.Navigate(New System.Uri(DEFAULT_IMAGE_URL))
        End Try
    End Sub

End Class
