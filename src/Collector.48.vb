' Switches the application between ten binder databases and five user slots held in two checked
' lists, and shows a stamp's front or back photo with its measured size. Switching a binder closes
' the shared OleDb connection BddTimbres and saves the working database file under the old
' binder's index. It then copies the new binder's saved file, or an initial-state file, over the
' working file, runs a one-time schema update through DAO, reopens the connection and reloads the
' dependent lists. Renames and choices are written back by Creer_Xml_Lots as one separated line,
' which is then copied to a second file. The photo viewer decodes the image from a memory copy so
' the file is released, and derives millimetre sizes from pixels and resolution.
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.ComponentModel
Imports System.Data.OleDb
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports System.Drawing.Imaging

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ' 1: each binder or user choice rewrites the settings file (Creer_Xml_Lots).
    Dim NbcptDos As Integer = 1
    ''' <summary>
    ''' The zoom scale, the two mouse offsets below and TaillePolice are all reset to zero each time
    ''' another binder is loaded.
    ''' </summary>
    Dim Echelle_image_zoom As Double
    Dim ecart_souris_x As Double
    Dim ecart_souris_y As Double
    Dim TaillePolice As Double
    ''' <summary>
    ''' Set to True, along with etat_en_creation and etat_modif_image, at the end of a binder switch
    ''' whether or not it raised an error, unless the switch stopped early because the working file
    ''' zf was missing.
    ''' </summary>
    Dim EtatBDD As Boolean
    Dim etat_en_creation As Boolean
    Dim etat_modif_image As Boolean
    ''' <summary>
    ''' Disposed, together with global_ressource_img_dest, when displaying a photo fails.
    ''' </summary>
    Dim global_img As Drawing.Bitmap
    ''' <summary>
    ''' Bitmap of the photo currently shown; it is assigned to three picture boxes at once, so they
    ''' all share this one object.
    ''' </summary>
    Dim global_ressource_img_source As Drawing.Bitmap
    Dim global_ressource_img_dest As Drawing.Bitmap
    ''' <summary>
    ''' Nom_Classeur and Nom_Lot are Object. Nom_Lot receives the trimmed user text in
    ''' Classeur_Choix_Lot_Editlot before any check, so it keeps that text even when the rename is
    ''' then refused.
    ''' </summary>
    Dim Nom_Classeur As Object
    Dim Nom_Lot As Object
    ''' <summary>
    ''' Pixel width and height of the shown photo, taken after each successful load.
    ''' </summary>
    Dim global_ressource_img_source_sizex As Integer
    Dim global_ressource_img_source_sizey As Integer
    ''' <summary>
    ''' Light violet background given to Liste_Timbres when a loaded binder has no thematic entries
    ''' but does have stamps.
    ''' </summary>
    Private ReadOnly CouleurVioletClair As Color = Color.FromArgb(235, 225, 255)
    ''' <summary>
    ''' Set to ANNEES_RECENTES when a loaded binder has no thematic entries, just before the first
    ''' stamp is selected.
    ''' </summary>
    Dim Choix_Annee1 As String
    ''' <summary>
    ''' Receives pbImage.ImageLocation after each successful display, so it holds the path of the
    ''' file actually shown, placeholder included.
    ''' </summary>
    Dim ImageLocation_key_interro As String
    ''' <summary>
    ''' Passed to Recup_CP_sep_image by both photo buttons. There it only chooses between the
    ''' PRINTFULLPAGE and PRINTPARTIAL wording of the scan label.
    ''' </summary>
    Dim TimbresCAD_Chem As String

    ''' <summary>
    ''' Makes the user list behave as a single choice: a click unchecks items 0 to 4 and checks only
    ''' the clicked one, so the list must hold at least five items. The chosen name goes into
    ''' TextBox_Utilisateur, the window title and Ligne_Lot, and the settings file is rewritten when
    ''' NbcptDos is 1.
    ''' </summary>
    Private Sub Classeur_Choix_Lot_Ind(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedList_Utilisateurs.Click
        Dim flotlot As Object
        Dim cpt As Object = CheckedList_Utilisateurs.SelectedIndex
        ' A click on empty space gives SelectedIndex -1; leaving here keeps the current checks.
        If cpt = -1 Then
            Exit Sub
        End If
        For flotlot = 1 To 5
            CheckedList_Utilisateurs.SetItemChecked(flotlot - 1, False)
        Next
        CheckedList_Utilisateurs.SetItemChecked(cpt, True)
        TextBox_Utilisateur.Text = CheckedList_Utilisateurs.Items(cpt)

        If NbcptDos = 1 Then Creer_Xml_Lots()
        Me.Text = LABEL_FILE_2 & TextBox_Bdd.Text & LABEL_FILE_3 & TextBox_Utilisateur.Text
        TextBox_Utilisateur.Focus()
        Ligne_Lot.Text = TextBox_Utilisateur.Text
    End Sub
    ''' <summary>
    ''' A click only adds a check. Clearing the other checks is done by Classeur_Choix_Pays_Change,
    ''' which runs on the index change.
    ''' </summary>
    Private Sub Classeur_Choix_Pays_Ind(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedList_Collections.Click
        Dim fpays As Integer = CheckedList_Collections.SelectedIndex
        If fpays = -1 Then Exit Sub
        CheckedList_Collections.SetItemChecked(fpays, True)
    End Sub
    ''' <summary>
    ''' Loads another binder when the selected index changes. Order matters: the working database is
    ''' first saved under Index_Classeur_Courant, and only near the end does Index_Classeur_Courant
    ''' take the new index, so each backup lands in the slot of the binder it belongs to.
    ''' </summary>
    Private Sub Classeur_Choix_Pays_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedList_Collections.SelectedIndexChanged
        Dim cpt As Integer
        Dim Classeur_Choix_Pays_New As Integer = CheckedList_Collections.SelectedIndex
        ' Reselecting the current binder only restores its check mark; nothing is saved or
        ' reloaded.
        If Classeur_Choix_Pays_New = Index_Classeur_Courant Then
            CheckedList_Collections.SetItemChecked(Classeur_Choix_Pays_New, True)
            TextBox_Bdd.Focus()
            Exit Sub
        End If
        If Classeur_Choix_Pays_New <> -1 Then
            ' The wait label is shown and the list disabled so no second switch can begin while
            ' files are copied; both are reset after the Try block.
            Label_Patienter2.Visible = True
            CheckedList_Collections.Enabled = False
            ' Album selections, the remembered album indexes and the preview image are cleared
            ' before anything is reloaded.
            ListBox_PaysAlbum.SelectedIndex = -1
            ListBox_AnnéesAlbum.SelectedIndex = -1
            Ancien_Index_Page_Album = -1
            Ancien_Index_Année_Album = -1
            Ancien_Index_Classeur_Album = -1
            pbImage.Image = My.Resources.Image_intro_vide
            pbImage.ImageLocation = FIELD_EMPTY
            pbImage.Refresh()
            Classeur_Choix_Annee_Charge()
            Classeur_Choix_Parfait.Items.Clear()
            Classeur_Choix_Phila.Items.Clear()
            Classeur_Choix_Bloc.Items.Clear()
            Classeur_Choix_Encart.Items.Clear()
            Classeur_Choix_Divers.Items.Clear()
            Choix_Thematique1.Items.Clear()
            Try
                ' If the working file zf is missing, the switch stops here with the list
                ' re-enabled and the old binder still current. Otherwise the connection is closed
                ' first so that the database file is not held open during the copy.
                If System.IO.File.Exists(zf) Then
                    BddTimbres.Close()
                    MajProgBar(0.2)
                    ' Saves the working database as the old binder's backup. Trim(Str(n)) drops
                    ' the leading space that Str gives non-negative numbers, so index 3 yields
                    ' BDD_BAK & "3" & BDD_EXT.
                    System.IO.File.Copy(Dossier_Appli & BDD_FILE, Dossier_Appli & BDD_BAK & Trim(Str(Index_Classeur_Courant)) & BDD_EXT, True)
                Else
                    Label_Patienter2.Visible = False
                    CheckedList_Collections.Enabled = True
                    Exit Sub
                End If
                ' Restore order: the new binder's own backup first, then the initial-state file.
                ' With neither file present, the working file is left as it was and only an error
                ' title is shown.
                If System.IO.File.Exists(Dossier_Appli & BDD_BAK & Trim(Str(Classeur_Choix_Pays_New)) & BDD_EXT) Then
                    System.IO.File.Copy(Dossier_Appli & BDD_BAK & Trim(Str(Classeur_Choix_Pays_New)) & BDD_EXT, Dossier_Appli & BDD_FILE, True)
                ElseIf System.IO.File.Exists(Dossier_Appli & "\Etat initial BDD.rt2") Then
                    System.IO.File.Copy(Dossier_Appli & "\Etat initial BDD.rt2", Dossier_Appli & BDD_FILE, True)
                Else
                    Titre_Base.Text = MSG_ERROR_26
                End If
                ' A DAO engine opens the file directly and raises the lock limit before the bulk
                ' updates. Any error there is swallowed after closing the database, so the switch
                ' goes on.
                Dim NewBDD As New DAO.DBEngine
                Dim NewDB As DAO.Database = NewBDD.Workspaces(0).OpenDatabase(Application.StartupPath & BDD_FILE)
                Try
                    NewBDD.SetOption(DAO.SetOptionEnum.dbMaxLocksPerFile, 50000)
                    ' The three statements run only while the code field is still a 16-byte GUID
                    ' (as at start-up, Collector.10). After that, later switches to the same file
                    ' skip them.
                    If NewDB.TableDefs(TBL_TIMBRES).Fields(FLD_CODE_NUM).Size = 16 Then
                        NewDB.Execute(UPD_TBL_TIMBRES1)
                        NewDB.Execute(UPD_TBL_TIMBRES2)
                        NewDB.Execute(UPD_TBL_TIMBRES3)
                    End If
                    NewDB.Close()
                Catch ex As Exception
                    NewDB.Close()
                End Try
                ' A fresh OleDb connection is needed here because the reloads below all read
                ' through BddTimbres.
                BddTimbres = New OleDbConnection(ConnectMDB)
                BddTimbres.Open()
                DataGrid_Listes.Rows.Clear()
                ListBox_PaysAlbum.Items.Clear()
                ListBox_AnnéesAlbum.Items.Clear()
                Classeur_Choix_Annee_Ind.Text = FIELD_EMPTY
                ' The lot type choice is reset to its first entry and locked.
                Classeur_Choix_Lot_Type.SelectedIndex = 0
                Classeur_Choix_Lot_Type.Enabled = False
                ecart_souris_y = 0
                Echelle_image_zoom = 0
                ecart_souris_x = 0
                TaillePolice = 0
                Classeur_Choix_Annee_Ind.Text = FIELD_EMPTY
                ' Lists are reloaded while the connection is open; Classeur_Choix_Annee_Charge
                ' runs a second time here, after Chargement_Choix.
                Chargement_Choix()
                Classeur_Choix_Ville_Charge()
                Classeur_Choix_Annee_Charge()
                Classeur_Choix_Thematique_Classeur_Charge()
                ' The first theme is selected if any exist; otherwise Choix_Pays is emptied and
                ' the country panel hidden.
                If Liste_Lots_Thèmes.Items.Count <> 0 Then
                    Liste_Lots_Thèmes.SelectedIndex = 0
                Else
                    Liste_Lots_Thèmes.SelectedIndex = -1
                    Choix_Pays = FIELD_EMPTY
                    Panel_ListePays.Visible = False
                End If
                ' A country is preselected only when there are no themes and the country list has
                ' entries; in every other case Choix_Lot is emptied.
                If Liste_Lots_Thèmes.Items.Count = 0 And Liste_Pays.Items.Count <> 0 Then
                    Liste_Pays.SelectedIndex = 0
                Else
                    Liste_Pays.SelectedIndex = -1
                    Choix_Lot = FIELD_EMPTY
                End If
                If Liste_Années.Items.Count <> 0 Then
                    Liste_Années.SelectedIndex = 0
                Else
                    Liste_Années.SelectedIndex = -1
                End If
                ' Without thematic entries but with stamps, the first stamp is selected and its
                ' handler is called directly with Nothing arguments, and the stamp list gets the
                ' light violet background.
                If Classeur_Choix_Thematique.Items.Count <> 0 Then
                    Classeur_Choix_Thematique.SelectedIndex = 0
                ElseIf Liste_Timbres.Items.Count <> 0 Then
                    Choix_Annee1 = ANNEES_RECENTES
                    Liste_Timbres.SelectedIndex = 0
                    Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)
                    Liste_Timbres.BackColor = CouleurVioletClair
                End If
                ' The theme file is rewritten from the freshly loaded thematic list.
                Creer_Xml_Theme()
                ' Unchecks items 0 to 9, so the binder list must hold at least ten items, then
                ' checks only the new one.
                For cpt = 1 To 10
                    CheckedList_Collections.SetItemChecked(cpt - 1, False)
                Next
                CheckedList_Collections.SetItemChecked(Classeur_Choix_Pays_New, True)
                ' The title shows the binder name, ENC, a CR LF line break and the working file
                ' path.
                Titre_Base.Text = CheckedList_Collections.SelectedItem + ENC + Chr(13) + Chr(10) + zf
                ' These settings record the selected list items rather than
                ' Index_Classeur_Courant, so writing them before that field changes still stores
                ' the new binder.
                If NbcptDos = 1 Then Creer_Xml_Lots()
                TextBox_Bdd.Text = CheckedList_Collections.SelectedItem
                Me.Text = LABEL_FILE_2 & TextBox_Bdd.Text & LABEL_FILE_3 & TextBox_Utilisateur.Text
                Index_Classeur_Courant = Classeur_Choix_Pays_New
                TextBox_Bdd.Focus()
                ' Shows the last write date and time of the binder's index file, as long date and
                ' short time, or DB_OBSOLETE_UNKNOWN when that file is absent.
                If System.IO.File.Exists(Dossier_Appli & BDD_INDEX_PREFIX & Trim(Str(Index_Classeur_Courant)) & BDD_EXT) Then
                    TextBox_Sauve.Text = FILE_SAUVEGARDE & Trim(Str(Index_Classeur_Courant)) & DB_OBSOLETE & FormatDateTime(System.IO.File.GetLastWriteTime(Dossier_Appli & BDD_INDEX_PREFIX & Trim(Str(Index_Classeur_Courant)) & BDD_EXT), DateFormat.LongDate) & DB_OBSOLETE_DATE & FormatDateTime(System.IO.File.GetLastWriteTime(Dossier_Appli & BDD_INDEX_PREFIX & Trim(Str(Index_Classeur_Courant)) & BDD_EXT), DateFormat.ShortTime)
                Else
                    TextBox_Sauve.Text = DB_OBSOLETE_UNKNOWN
                End If
                TitreClient.Text = CLASS_INDEX_BDD & Trim(Str(Index_Classeur_Courant)) & BDD_EXT
                Choix_Thematique_Lot.Rows.Clear()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                If BddTimbres.State = ConnectionState.Closed Then BddTimbres.Open()
                CheckedList_Collections.Enabled = True
            End Try
            ' These lines run after both success and failure.
            Label_Patienter2.Visible = False
            CheckedList_Collections.Enabled = True
            Me.Refresh()
            Me.Cursor = Cursors.Default
            etat_modif_image = True
            etat_en_creation = True
            EtatBDD = True
        End If
    End Sub
    ''' <summary>
    ''' Renames the selected binder to the trimmed text of TextBox_Bdd. A name equal, ignoring case,
    ''' to any of the ten items is refused, the selected item included, so a change of letter case
    ''' alone is refused as well. An empty name is refused too, and on refusal the box is reset to
    ''' the item's name.
    ''' </summary>
    Private Sub Classeur_Choix_Pays_Editpays(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bouton_Renommer_Bdd.Click
        Dim cpt2 As Integer = CheckedList_Collections.SelectedIndex
        Dim flot As String = Trim(TextBox_Bdd.Text)
        Dim mimeval As Boolean
        ' Identical text means no rename, but focus and selection still go to the box.
        If Not flot = CheckedList_Collections.Items(cpt2) Then
            For cpt As Integer = 0 To 9
                If CheckedList_Collections.Items(cpt).ToString.ToLower = flot.ToLower Then
                    mimeval = True
                End If
            Next
            ' An accepted name is stored in the list and saved at once through Creer_Xml_Lots.
            If Not mimeval And flot <> FIELD_EMPTY Then
                CheckedList_Collections.Items(cpt2) = flot
                Creer_Xml_Lots()
                Nom_Classeur = TextBox_Bdd.Text
                ' The title takes the user's box as the switch does (Nom_Lot is set only by a user
                ' rename).
                Me.Text = LABEL_FILE_2 + Nom_Classeur + LABEL_FILE_3 + TextBox_Utilisateur.Text
                Titre_Base.Text = CheckedList_Collections.SelectedItem + ENC + Chr(13) + Chr(10) + zf
            Else
                ' Empty input is reported with MSG_11 in place of the name.
                If flot = FIELD_EMPTY Then flot = MSG_11

                MsgBox(MSG_ERROR_18 & flot & MSG_ERROR_19, MsgBoxStyle.Exclamation, MSG_ERROR_20)
                TextBox_Bdd.Text = CheckedList_Collections.Items(cpt2)
            End If
        End If
        TextBox_Bdd.Focus()
        TextBox_Bdd.Refresh()
        TextBox_Bdd.SelectAll()
    End Sub
    ''' <summary>
    ''' Same rules as the binder rename, applied over the five user items: trimmed text, a
    ''' case-insensitive duplicate check, empty names refused, and the box reset to the item's name
    ''' on refusal.
    ''' </summary>
    Private Sub Classeur_Choix_Lot_Editlot(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bouton_Renommer_Utilisateur.Click
        Dim cpt2 As Integer = CheckedList_Utilisateurs.SelectedIndex
        Nom_Lot = Trim(TextBox_Utilisateur.Text)
        Dim mimeval As Boolean
        If Not Nom_Lot = CheckedList_Utilisateurs.Items(cpt2) Then
            For cpt As Integer = 0 To 4
                If CheckedList_Utilisateurs.Items(cpt).ToString.ToLower = Nom_Lot.ToLower Then
                    mimeval = True
                End If
            Next
            If Not mimeval And Nom_Lot <> FIELD_EMPTY Then
                CheckedList_Utilisateurs.Items(cpt2) = Nom_Lot
                ' The title takes the binder's box as the switch does (Nom_Classeur is set only by a
                ' binder rename).
                Me.Text = LABEL_FILE_2 + TextBox_Bdd.Text + LABEL_FILE_3 + Nom_Lot

                Creer_Xml_Lots()
            Else
                ' For an empty name the message shows ENTER_A_TITLE_MSG, and Nom_Lot keeps that
                ' text afterwards.
                If Nom_Lot = FIELD_EMPTY Then Nom_Lot = ENTER_A_TITLE_MSG
                MsgBox(MSG_ERROR_16 + Nom_Lot + MSG_ERROR_17 + Chr(10) + MSG_ERROR_17_SUITE, MsgBoxStyle.Exclamation, MSG_ARE_YOU_SURE)
                TextBox_Utilisateur.Text = CheckedList_Utilisateurs.Items(cpt2)
            End If
        End If
        TextBox_Utilisateur.Focus()
        TextBox_Utilisateur.Refresh()
        TextBox_Utilisateur.SelectAll()
    End Sub
    ''' <summary>
    ''' Rewrites the settings file as one line of 25 fields, each followed by SEPARATEURfull. The
    ''' fields are the selected binder, ten binder names, the selected user, five user names, then
    ''' eight selected indexes, in which the theme, country and year indexes appear twice. Nothing
    ''' is written if the file does not already exist, and any error is ignored.
    ''' </summary>
    Private Sub Creer_Xml_Lots()
        Try
            Dim ecrit As StreamWriter
            If Not System.IO.File.Exists(Dossier_Appli & XML_LOT_FILE) Then Exit Sub
            Dim fichier As String = Dossier_Appli & XML_LOT_FILE
            If System.IO.File.Exists(fichier) Then
                ' A StreamWriter built from a path alone overwrites the file rather than appending
                ' to it.
                ecrit = New StreamWriter(fichier)
            Else
                Exit Sub
            End If
            Dim ligne As Object = FIELD_EMPTY
            Dim cpt As Integer = 0
            ' A list with no selection contributes its index as -1 in the index fields below.
            ligne = ligne + CheckedList_Collections.SelectedItem + SEPARATEURfull
            For cpt = 0 To 9
                ligne = ligne + CheckedList_Collections.Items(cpt) + SEPARATEURfull
            Next
            ligne = ligne + CheckedList_Utilisateurs.SelectedItem + SEPARATEURfull
            For cpt = 0 To 4
                ligne = ligne + CheckedList_Utilisateurs.Items(cpt) + SEPARATEURfull
            Next
            ligne = ligne + Trim(Str(Liste_Lots_Thèmes.SelectedIndex)) + SEPARATEURfull
            ligne = ligne + Trim(Str(Liste_Pays.SelectedIndex)) + SEPARATEURfull
            ligne = ligne + Trim(Str(Liste_Années.SelectedIndex)) + SEPARATEURfull
            ligne = ligne + Trim(Str(Classeur_Choix_Thematique.SelectedIndex)) + SEPARATEURfull
            ligne = ligne + Trim(Str(Liste_Lots_Thèmes.SelectedIndex)) + SEPARATEURfull
            ligne = ligne + Trim(Str(Liste_Pays.SelectedIndex)) + SEPARATEURfull
            ligne = ligne + Trim(Str(Liste_Années.SelectedIndex)) + SEPARATEURfull
            ligne = ligne + Trim(Str(Liste_Timbres.SelectedIndex)) + SEPARATEURfull

            ecrit.WriteLine(ligne)
            ecrit.Close()
            ' After writing, the file is copied over COPY_XML_LOT_FILE so a second copy stays in
            ' step.
            If System.IO.File.Exists(Dossier_Appli & XML_LOT_FILE) Then
                System.IO.File.Copy(Dossier_Appli & XML_LOT_FILE, Dossier_Appli & COPY_XML_LOT_FILE, True)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hover handlers for the three images: entering one shows Image_Million on it and clears the
    ''' other two; leaving clears it.
    ''' </summary>
    Private Sub f_cpdossier_amont(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Image_Classeur_Timbre_MC.MouseLeave
        Image_Classeur_Timbre_MC.Image = Nothing
    End Sub
    Private Sub f_cpdossier_aval(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Image_Classeur_Timbre_MC.MouseEnter
        Image_Classeur_Timbre_MC.Image = My.Resources.Image_Million
        Image_Classeur_Timbre_Phila.Image = Nothing
        Image_Classeur_Timbre_Artiste.Image = Nothing
    End Sub
    ''' <summary>
    ''' Same hover rule, applied to the Phila image.
    ''' </summary>
    Private Sub f_cpdossier_amont_phila(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Image_Classeur_Timbre_Phila.MouseEnter
        Image_Classeur_Timbre_Phila.Image = My.Resources.Image_Million
        Image_Classeur_Timbre_MC.Image = Nothing
        Image_Classeur_Timbre_Artiste.Image = Nothing
    End Sub
    Private Sub f_cpdossier_aval_phila(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Image_Classeur_Timbre_Phila.MouseLeave
        Image_Classeur_Timbre_Phila.Image = Nothing
    End Sub

    ''' <summary>
    ''' Runs only when Album_demosaic_Label does not show NOT_WORKING1. It then shows the wait
    ''' label, moves focus and reloads the catalogue through Catalogue_Load with Nothing arguments.
    ''' </summary>
    Private Sub Album_cp_demosaic(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Label_ExportMC.Visible = False
        If Album_demosaic_Label.Text <> NOT_WORKING1 Then
            CPDosier_Demosaic(True)
            Image_Classeur_Timbre_Artiste.Focus()
            Catalogue_Load(Nothing, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Same hover rule, applied to the Artiste image.
    ''' </summary>
    Private Sub Album_Dossier_Amont_Artiste(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Image_Classeur_Timbre_Artiste.MouseEnter
        Image_Classeur_Timbre_Artiste.Image = My.Resources.Image_Million
        Image_Classeur_Timbre_Phila.Image = Nothing
        Image_Classeur_Timbre_MC.Image = Nothing

    End Sub
    Private Sub Album_Dossier_Aval_Artiste(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Image_Classeur_Timbre_Artiste.MouseLeave
        Image_Classeur_Timbre_Artiste.Image = Nothing
    End Sub

    Private Sub Afficher_Pays_Timbres_Classeur(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Afficher_Album_Type.Visible = True
    End Sub
    ''' <summary>
    ''' Stores CP_AUTOSTART or CP_HIDE_AUTOSTART in the value COLLECTOR_PROG under Cle_Application
    ''' and switches tooltips on or off to match; the indeterminate state changes nothing.
    ''' </summary>
    Private Sub Classeur_Choix_Pays_Afficher_Cp1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_InfoBulles.CheckedChanged
        If CheckBox_InfoBulles.CheckState = CheckState.Checked Then
            My.Computer.Registry.SetValue(Cle_Application, COLLECTOR_PROG, CP_AUTOSTART)
            CheckBox_InfoBulles.CheckState = CheckState.Checked
            ToolTip_Aide.Active = True
        ElseIf CheckBox_InfoBulles.CheckState = CheckState.Unchecked Then
            My.Computer.Registry.SetValue(Cle_Application, COLLECTOR_PROG, CP_HIDE_AUTOSTART)
            ToolTip_Aide.Active = False
        End If
    End Sub

    ''' <summary>
    ''' Front photo: CptDos 0 and the first button highlighted.
    ''' </summary>
    Private Sub Album_Dossier_Album_Amont1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bouton_Image1.Click
        CptDos = 0
        Bouton_Image1.BackColor = Color.Lavender
        Bouton_Image2.BackColor = Color.White
        Recup_CP_sep_image(TimbresCAD_Chem)
    End Sub
    ''' <summary>
    ''' Back photo: CptDos 1 and the second button highlighted.
    ''' </summary>
    Private Sub Album_Dossier_Album_Aval1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bouton_Image2.Click
        CptDos = 1
        Bouton_Image1.BackColor = Color.White
        Bouton_Image2.BackColor = Color.Lavender
        Recup_CP_sep_image(TimbresCAD_Chem)
    End Sub
    ''' <summary>
    ''' Shows the stamp's front photo (CptDos = 0, Chemin_Destination) or its back photo
    ''' (CptDos = 1, Chemin_Vers_Dupliquer), Collector.22's pair, with its size and resolution. A
    ''' missing photo is replaced by the matching placeholder picture.
    ''' </summary>
    Private Sub Recup_CP_sep_image(ByVal ImageLocation_recup As String)
        Dim Fichier_Image_1_fich As String = FIELD_EMPTY
        Dim image_Etat1 As Boolean, image_Etat2 As Boolean
        Dim fich_size As Int64
        Try
            ' The button backgrounds show which of the two photos exist, whichever side is being
            ' displayed.
            If System.IO.File.Exists(Chemin_Destination) Then
                Bouton_Image1.BackgroundImage = My.Resources.Image_CP01
                image_Etat1 = True
            Else
                Bouton_Image1.BackgroundImage = My.Resources.Image_CP02
            End If
            If System.IO.File.Exists(Chemin_Vers_Dupliquer) Then
                Bouton_Image2.BackgroundImage = My.Resources.Image_P01
                image_Etat2 = True
            Else
                Bouton_Image2.BackgroundImage = My.Resources.Image_P02
            End If
            ' The chosen side uses its own file if present, else the small (front) or big (back)
            ' placeholder. lbFileName gets the path, with NA1 appended when the file is missing.
            If CptDos = 0 Then
                If image_Etat1 Then
                    Fichier_Image_1_fich = Chemin_Destination
                    If Chemin_Destination <> FIELD_EMPTY Then lbFileName.Text = Chemin_Destination
                Else
                    Fichier_Image_1_fich = Dossier_Appli & EMPTY_SMALL_PICTURE_FILE
                    If Chemin_Destination <> FIELD_EMPTY Then lbFileName.Text = Chemin_Destination & NA1
                End If
            Else
                If image_Etat2 Then
                    Fichier_Image_1_fich = Chemin_Vers_Dupliquer
                    lbFileName.Text = Chemin_Vers_Dupliquer
                Else
                    Fichier_Image_1_fich = Dossier_Appli & EMPTY_BIG_PICTURE_FILE
                    If Chemin_Vers_Dupliquer <> FIELD_EMPTY Then lbFileName.Text = Chemin_Vers_Dupliquer & NA1
                End If
            End If
            ' If neither photo path is set, the intro picture is blanked and nothing else is
            ' updated.
            If Chemin_Destination = FIELD_EMPTY And Chemin_Vers_Dupliquer = FIELD_EMPTY Then
                pbImage.Image = My.Resources.Image_intro_vide
                pbImage.ImageLocation = FIELD_EMPTY
                pbImage.Refresh()
                Exit Sub
            End If
            If Fichier_Image_1_fich = FIELD_EMPTY Then Exit Sub
            If IsNothing(Fichier_Image_1_fich) Then Exit Sub
            ' The file is opened read-only.
            Dim stream_img As System.IO.FileStream = New System.IO.FileStream(Fichier_Image_1_fich, IO.FileMode.Open, IO.FileAccess.Read)
            Try
                ' The bitmap reads from a copy in memory, which stays open as long as the bitmap
                ' lives, while the file itself is closed at once.
                Dim Copie_img As New System.IO.MemoryStream
                stream_img.CopyTo(Copie_img)
                Copie_img.Position = 0
                global_ressource_img_source = System.Drawing.Bitmap.FromStream(Copie_img)
                ' Length is read after the copy; it is the file size used for the kilobyte figure.
                fich_size = stream_img.Length
                stream_img.Close()
            Catch ex As Exception
                stream_img.Close()
                MsgBox(MSG_ERROR_LECTURE_IMAGE & Fichier_Image_1_fich & MSG_ERROR_29, MsgBoxStyle.Exclamation, ERREUR_LECTURE)
                If CptDos = 0 And image_Etat1 Then Fichier_Image_1_fich = Dossier_Appli & EMPTY_SMALL_PICTURE_FILE
                If CptDos = 1 And image_Etat2 Then Fichier_Image_1_fich = Dossier_Appli & EMPTY_BIG_PICTURE_FILE
                global_ressource_img_source = System.Drawing.Bitmap.FromFile(Fichier_Image_1_fich)
                If CptDos = 0 And System.IO.File.Exists(Chemin_Destination) Then
                    System.IO.File.Delete(Chemin_Destination)
                End If
                If CptDos = 1 And System.IO.File.Exists(Chemin_Vers_Dupliquer) Then
                    System.IO.File.Delete(Chemin_Vers_Dupliquer)
                End If
            End Try
            ' All three picture boxes receive the same bitmap object.
            pbImage.Image = global_ressource_img_source
            pbImage.ImageLocation = Fichier_Image_1_fich
            pbNewImage.Image = global_ressource_img_source
            Album_Dossier_mc.Image = global_ressource_img_source
            global_ressource_img_source_sizex = global_ressource_img_source.Width
            global_ressource_img_source_sizey = global_ressource_img_source.Height
            Dim global_ressource_img_source_sizex_img As Integer = pbImage.Image.Width
            Dim global_ressource_img_source_sizey_img As Integer = pbImage.Image.Height
            ' The horizontal resolution, rounded to a whole number, is used for both axes.
            Dim nbpix As Integer = pbImage.Image.HorizontalResolution
            ' Proposed size in millimetres is pixels × 25.4 / dpi, truncated, plus 4. For 600 ×
            ' 900 pixels at 300 dpi, 50.8 and 76.2 become 50 and 76, giving 54 and 80 mm.
            Dim global_ressource_img_source_sizex_mm As Double = 4 + Int(global_ressource_img_source_sizex_img * 25.4 / nbpix)
            Dim global_ressource_img_source_sizey_mm As Double = 4 + Int(global_ressource_img_source_sizey_img * 25.4 / nbpix)
            ' Resolution and proposed size are shown only when the lowercased path does not
            ' contain CP_BIG_PICTURE_RATIO. Otherwise the resolution label is emptied and the
            ' previous proposed size stays.
            If InStr(Fichier_Image_1_fich.ToLower, CP_BIG_PICTURE_RATIO) = 0 Then
                Label_Résolution.Text = FORMAT_MEDIUM_PORTRAIT & Math.Ceiling(pbNewImage.Image.HorizontalResolution) & PPP
                TextBox_DimensionsProposées.Text = global_ressource_img_source_sizex_mm & OOO_FORMAT & global_ressource_img_source_sizey_mm
            Else
                Label_Résolution.Text = FIELD_EMPTY
            End If

            If ImageLocation_recup <> FIELD_EMPTY Then
                ' Both branches show the same figures: unrounded millimetres (600 px at 300 dpi
                ' gives 50.8) and the file size in KB (204800 bytes gives 200). Only the leading
                ' wording differs.
                Label_DimScan.Text = PRINTFULLPAGE & global_ressource_img_source_sizex_img & LARGEUR & global_ressource_img_source_sizey_img & HAUTEUR & nbpix & PPP_DIM & (25.4 * global_ressource_img_source_sizex_img / nbpix).ToString(PRECISION_CENTIMETRE) & LARGEUR & (25.4 * global_ressource_img_source_sizey_img / nbpix).ToString(PRECISION_CENTIMETRE) & MM & Format((fich_size / 1024), BITMAP_SIZE_FORMAT) & K_PRINT
            Else
                Label_DimScan.Text = PRINTPARTIAL & global_ressource_img_source_sizex_img & LARGEUR & global_ressource_img_source_sizey_img & HAUTEUR & nbpix & PPP_DIM & (25.4 * global_ressource_img_source_sizex_img / nbpix).ToString(PRECISION_CENTIMETRE) & LARGEUR & (25.4 * global_ressource_img_source_sizey_img / nbpix).ToString(PRECISION_CENTIMETRE) & MM & Format((fich_size / 1024), BITMAP_SIZE_FORMAT) & K_PRINT

            End If
            Affichage_Maj.Text = FIELD_EMPTY
            ImageLocation_key_interro = pbImage.ImageLocation
        Catch Ex As Exception
            If IsNothing(Fichier_Image_1_fich) Then
                Exit Sub
            End If
            Classeur_Album_Dossier.Enabled = True
            Classeur_Album_Dossier.ClearSelected()
            Label_Afficher_Albums.Visible = False
            If Not IsNothing(global_ressource_img_source) Then global_ressource_img_source.Dispose()
            If Not IsNothing(global_img) Then global_img.Dispose()
            If Not IsNothing(global_ressource_img_dest) Then global_ressource_img_dest.Dispose()
            pbImage.Image = My.Resources.Image_Vide
            Album_Dossier_mc.Image = My.Resources.Image_Vide
            pbNewImage.Image = My.Resources.Image_Vide
            Image_Classeur_Timbre_Pays.Image = My.Resources.Image_Vide
            Liste_Timbres.ClearSelected()
            Album_pays_parfait_phillatex.Navigate(New System.Uri(DEFAULT_IMAGE_URL))
            Album_dossier_demosaic.Navigate(New System.Uri(DEFAULT_IMAGE_URL))
        End Try
    End Sub

#Region "Rechargement des listes du classeur"

    ''' <summary>
    ''' Après un changement de classeur, les listes qui dépendent d'un pays ou d'un lot choisi repartent
    ''' vides ; la liste des thèmes est relue de la table LOTS.
    ''' </summary>
    Private Sub Classeur_Choix_Ville_Charge()
        ' Only the year list is cleared.
        Liste_Années.Items.Clear()
    End Sub

    Private Sub Classeur_Choix_Annee_Charge()
        Liste_Timbres.Items.Clear()
        ListBox_Clés_Timbres.Items.Clear()
    End Sub

    ''' <summary>
    ''' Needs BddTimbres open. It fills the thematic list with each distinct lot name that has no
    ''' country, in sorted order.
    ''' </summary>
    Private Sub Classeur_Choix_Thematique_Classeur_Charge()
        Classeur_Choix_Thematique.Items.Clear()
        Dim Commande As OleDb.OleDbCommand = BddTimbres.CreateCommand()
        Commande.CommandText = "SELECT DISTINCT [Lot/Annee- jour] FROM LOTS WHERE Pays IS NULL ORDER BY [Lot/Annee- jour]"
        Dim Lecteur As OleDb.OleDbDataReader = Commande.ExecuteReader()
        While Lecteur.Read()
            Classeur_Choix_Thematique.Items.Add(Lecteur.GetValue(0))
        End While
        Lecteur.Close()
    End Sub

    ''' <summary>
    ''' Écrit la liste des thèmes du classeur, un par ligne, à côté du fichier des classeurs.
    ''' </summary>
    Private Sub Creer_Xml_Theme()
        ' Each theme is written as its string form on its own line. The file is replaced each
        ' time, and an empty list gives an empty file.
        Dim Lignes As New List(Of String)
        For Each Theme As Object In Classeur_Choix_Thematique.Items
            Lignes.Add(CStr(Theme))
        Next
        System.IO.File.WriteAllLines(Dossier_Appli & "\Themes.xml", Lignes)
    End Sub

    ''' <summary>
    ''' Montre ou cache l'indicateur d'attente pendant le rechargement du classeur.
    ''' </summary>
    Private Sub CPDosier_Demosaic(ByVal Etat As Boolean)
        Label_Patienter2.Visible = Etat
    End Sub

#End Region

End Class
