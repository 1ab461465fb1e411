Option Explicit On
Partial Public Class Collector

    Inherits System.Windows.Forms.Form


    Dim Chemin_Destination As String = ""
    Dim Chemin_Vers_Dupliquer As String
    Dim Chemin_Cible As String
    Dim Chemin_Recopie As String

    Dim Numéro_Saisi As String

    Dim PaysExisteDeja As Boolean
    Dim affichage1fois As Boolean
    Dim VueImage As Boolean

    Dim SampleData As Object

    Dim Page_Recopiable As Integer
    Dim Image_Ajoutée As Object

    Private ReadOnly couleur_enregistrement_possible As Color
    Dim Chaine_Labels As String
    Dim Label_Activé As Boolean
    Dim Lbl_Gd_Clic_Utiliser As String

    ' The page's images as this file reads them, from row 1: Nom_Image, txt_1 to txt_3 and the
    ' description; then the lot, the validation and the position. They are not Textes and
    ' Clef_Timbre, the texts and mounts that the page-layout window keeps for the page it shows.
    Dim Descriptifs_Images(99, 4) As String
    Dim Lots_Images(100, 2) As Object

    Public Sub ListBox_PagesAlbum_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox_PagesAlbum.SelectedIndexChanged

        Dim WQuerypushcmd As OleDb.OleDbCommand
        Dim WQuerypushreader As OleDb.OleDbDataReader
        Dim cptlignes As Integer

        ' Selection changes are ignored until zd is non-zero, and when no page is
        ' selected.
        If zd = 0 Then Exit Sub
        If Me.ListBox_PagesAlbum.SelectedIndex = -1 Then Exit Sub

        If Me.ListBox_PagesAlbum.Items.Count = 0 Then
            Me.Button_Supprimer_Image.Enabled = False
            Me.Lbl_Nom_Image.Text = ""
            Exit Sub
        End If

        If Me.ComboBoxClasseurAlbums.SelectedIndex = 0 Or PaysExisteDeja = True Then
            ' The page is redrawn only when the selected index differs from the last one shown.
            If Ancien_Index_Page_Album <> Me.ListBox_PagesAlbum.SelectedIndex Then Call AfficheHTML()
        End If
        ' The page chosen is the one shown below (AfficheHTML) whatever the album type, and the one
        ' after which the page-layout window copies its texts.
        Ancien_Index_Page_Album = Me.ListBox_PagesAlbum.SelectedIndex

        If SampleData = False Then

            Me.Button_Création_Nouvelle_Page.Enabled = True
            Me.Button_Supprimer_Image.Enabled = True

        End If

        Me.ButtonEnregistrer__TextDescriMini.Enabled = True
        Page_Recopiable = Me.ListBox_PagesAlbum.SelectedIndex

        'STOCKAGE DES DESCRIPTIFS DES IMAGES AFFICHEES

        WQuerypushcmd = BddTimbres.CreateCommand()

        ' Each reader below is read up to its fifth column (the description of the image, then
        ' the position of the stamp on the page).
        ' These tests run in order and a later match overrides an earlier one. Lot wins over
        ' Classeur, and "Liktor" or "Scott" always filter on Lot. When none match, CommandText is
        ' left unset.
        If Me.Liste_Pays.Items.IndexOf(Me.ListBox_PaysAlbum.SelectedItem) <> -1 Then _
            WQuerypushcmd.CommandText = "SELECT Nom_Image, txt_1, txt_2 , txt_3, Description FROM Timbres WHERE Classeur = " + GetStringSQL(Me.ListBox_PaysAlbum.Text) + " AND Page = " + GetStringSQL(Trim(Me.ListBox_PagesAlbum.Text)) + " Order By Nom_Image"

        If Me.Liste_Lots_Thèmes.Items.IndexOf(Me.ListBox_PaysAlbum.SelectedItem) <> -1 Then _
            WQuerypushcmd.CommandText = "SELECT Nom_Image, txt_1, txt_2 , txt_3, Description FROM Timbres WHERE Lot = " + GetStringSQL(Me.ListBox_PaysAlbum.Text) + " AND Page = " + GetStringSQL(Trim(Me.ListBox_PagesAlbum.Text)) + " Order By Nom_Image"

        If Me.ListBox_PaysAlbum.SelectedItem = "Liktor" Or Me.ListBox_PaysAlbum.SelectedItem = "Scott" Then _
            WQuerypushcmd.CommandText = "SELECT Nom_Image, txt_1, txt_2 , txt_3, Description FROM Timbres WHERE Lot = " + GetStringSQL(Me.ListBox_PaysAlbum.Text) + " AND Page = " + GetStringSQL(Trim(Me.ListBox_PagesAlbum.Text)) + " Order By Nom_Image"

        WQuerypushreader = WQuerypushcmd.ExecuteReader()

        Me.List_Timbres.Items.Clear()
        Me.TextBox_TexteDescrMini_2.Enabled = False

        ' Rows start at 1, and row 0 is not filled. No cap is applied here, so Descriptifs_Images
        ' must have a row for every image on the page.
        Do While WQuerypushreader.Read()
            cptlignes += 1

            Me.List_Timbres.Items.Add(WQuerypushreader.GetString(1))
            Descriptifs_Images(cptlignes, 0) = CStr(WQuerypushreader.GetValue(0))
            Descriptifs_Images(cptlignes, 1) = WQuerypushreader.GetString(1)
            ' NULL columns are stored as "", so these cells never hold Nothing.
            If Not (IsDBNull(WQuerypushreader.GetValue(2))) Then
                Descriptifs_Images(cptlignes, 2) = CStr(WQuerypushreader.GetValue(2))
            Else
                Descriptifs_Images(cptlignes, 2) = ""
            End If
            If Not (IsDBNull(WQuerypushreader.GetValue(3))) Then
                Descriptifs_Images(cptlignes, 3) = CStr(WQuerypushreader.GetValue(3))
            Else
                Descriptifs_Images(cptlignes, 3) = ""
            End If
            If Not (IsDBNull(WQuerypushreader.GetValue(4))) Then
                Descriptifs_Images(cptlignes, 4) = WQuerypushreader.GetValue(4).ToString.Replace(Chr_EnCoursSQL, Guillemet)
            Else
                Descriptifs_Images(cptlignes, 4) = ""
            End If
        Loop

        ' The reader must be closed before the next command runs on the same connection.
        WQuerypushreader.Close()

        'FIN DE STOCKAGE DES DESCRIPTIFS DES IMAGES

        Dim WReqPurge As OleDb.OleDbCommand = BddTimbres.CreateCommand()
        If Me.Liste_Pays.Items.IndexOf(Me.ListBox_PaysAlbum.SelectedItem) <> -1 Then _
            WReqPurge.CommandText = "SELECT Clef, Lot, Nom_Image, Valider, Position FROM Timbres WHERE Classeur = " + GetStringSQL(Me.ListBox_PaysAlbum.Text) + " AND Page = " + GetStringSQL(Trim(Me.ListBox_PagesAlbum.Text)) + " Order By Nom_Image"

        If Me.Liste_Lots_Thèmes.Items.IndexOf(Me.ListBox_PaysAlbum.SelectedItem) <> -1 Then _
            WReqPurge.CommandText = "SELECT Clef, Lot, Nom_Image, Valider, Position FROM Timbres WHERE Lot = " + GetStringSQL(Me.ListBox_PaysAlbum.Text) + " AND Page = " + GetStringSQL(Trim(Me.ListBox_PagesAlbum.Text)) + " Order By Nom_Image"

        If Me.ListBox_PaysAlbum.SelectedItem = "Liktor" Or Me.ListBox_PaysAlbum.SelectedItem = "Scott" Then _
            WReqPurge.CommandText = "SELECT Clef, Lot, Nom_Image, Valider, Position FROM Timbres WHERE Lot = " + GetStringSQL(Me.ListBox_PaysAlbum.Text) + " AND Page = " + GetStringSQL(Trim(Me.ListBox_PagesAlbum.Text)) + " Order By Nom_Image"

        Dim WRdxPurge As OleDb.OleDbDataReader = WReqPurge.ExecuteReader()
        Me.ComboBoxListArticles.Items.Clear()
        Dim Counter As Object = 1
        Dim Nom_Num As Object = ""

        Do While WRdxPurge.Read()
            If Counter = 1 Then
                ' Nom_Num comes from the first row only.
                Nom_Num = WRdxPurge.GetValue(2)
            End If

            Me.ComboBoxListArticles.Items.Add(WRdxPurge.GetValue(0))

            Lots_Images(CInt(Counter), 0) = WRdxPurge.GetValue(1)
            Lots_Images(CInt(Counter), 1) = WRdxPurge.GetValue(3)
            Lots_Images(CInt(Counter), 2) = WRdxPurge.GetValue(4)

            Counter += 1

            ' Counter stops at 100, so from the 100th row on every row overwrites row 100 of
            ' Lots_Images. With 150 rows, Counter ends at 100 and the label below reports 99.
            If Counter > 100 Then
                Counter = 100
            End If

        Loop

        WRdxPurge.Close()

        If Me.List_Timbres.Items.Count <> 0 Then
            ' The counter is the last two characters of the last stamp in Nom_Image order, plus
            ' one, padded to three digits: a last entry ending in "07" gives "N° 008". Those two
            ' characters must be digits or CInt throws. An empty page shows "N° 00 ".
            Me.LabelCompt.Text = "N° " & Format(CInt(Microsoft.VisualBasic.Right(CStr(Me.List_Timbres.Items(Me.List_Timbres.Items.Count - 1)), 2)) + 1, "000")
        Else
            Me.LabelCompt.Text = "N° 00 "
        End If

        Me.Txt_Nom_Lagom.Text = ""
        Me.TextBoxNom_Img_Precedente.Text = ""

        ' Setting SelectedIndex may raise that list's own selection handler.
        If Me.List_Timbres.Items.Count > 0 Then
            Me.List_Timbres.SelectedIndex = 0
        ElseIf Me.ComboBoxListArticles.Items.Count > 0 Then
            Me.ComboBoxListArticles.SelectedIndex = 0
        End If

        DeplacerWeb = False

        If SampleData = False Then
            ' Nothing is redrawn while SampleData is true.
            AfficheHTML()
        End If

        If IsDBNull(Nom_Num) Then
            Nom_Num = ""
        ElseIf Nom_Num <> "" Then
            Nom_Num = Nom_Num + EstUtiliseComme
        End If

        ' Counter - 1 is the number of rows read, capped at 99. Zero rows take WMaxCel_upper, one
        ' row takes WMaxCel, and more take WMaxCels. Three rows leave Counter at 4 and show "3".
        If Me.ListBox_PagesAlbum.Items.Count <> 0 Then
            If Counter - 1 = 0 Then
                Me.Lbl_Nom_Image.Text = CStr(Nom_Num + ImgDuN + Trim(CStr(Me.ListBox_PagesAlbum.SelectedItem)) + (EstUtiliseComme & WMaxCel_upper))
            ElseIf Counter = 2 Then
                Me.Lbl_Nom_Image.Text = CStr(Nom_Num + ImgDuN + Trim(CStr(Me.ListBox_PagesAlbum.SelectedItem)) + EstUtiliseComme + Trim(CStr(Counter - 1)) + WMaxCel)
            Else
                Me.Lbl_Nom_Image.Text = CStr(Nom_Num + ImgDuN + Trim(CStr(Me.ListBox_PagesAlbum.SelectedItem)) + EstUtiliseComme + Trim(CStr(Counter - 1)) + WMaxCels)
            End If
        Else
            Me.Lbl_Nom_Image.Text = ""
        End If

        ' Returning to index 0 lets the next page selection pass the test at the start of this
        ' handler; the combo's own handler leaves the page just shown as it is.
        affichage1fois = True
        Me.ComboBoxClasseurAlbums.SelectedIndex = 0
        affichage1fois = False
        Me.ListBox_PagesAlbum.Focus()

    End Sub

    ' The photo of the stamp chosen on the page is kept in the folder of its country, under its
    ' number (txt_3): Images\<pays>\<numero>.jpg, where the album finds it.
    Private Sub List_Timbres_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles List_Timbres.SelectedIndexChanged
        If Me.List_Timbres.SelectedIndex = -1 Then Exit Sub
        Chemin_Destination = Dossier_Appli & dfzr_Images & Trim(Me.ListBox_PaysAlbum.Text) & dfzr_slash & Descriptifs_Images(Me.List_Timbres.SelectedIndex + 1, 3) & dfzr_suffixeImageCodifiee
    End Sub


    ''' <summary>
    ''' Refills the year or binder list for the chosen album type. Type 0 is treated as 1, and
    ''' anything from 2 up is set to 2.
    ''' </summary>
    Private Sub Choix_NumPageAlbum(ByVal e As System.Object, ByVal o As System.EventArgs) Handles ComboBoxClasseurAlbums.SelectedIndexChanged

        If zd = 0 Then Exit Sub
        If affichage1fois Then Exit Sub

        If Me.ListBox_AnnéesAlbum.Items.Count = 0 Then Exit Sub
        If Me.ListBox_AnnéesAlbum.SelectedIndex = -1 Then Exit Sub

        Me.List_Timbres.Items.Clear()
        Me.ComboBoxListArticles.Items.Clear()
        Me.Cursor = Cursors.WaitCursor
        Me.Button_Création_Nouvelle_Page.Enabled = True
        Me.Button_Supprimer_Image.Enabled = False
        Me.ButtonEnregistrer__TextDescriMini.Enabled = False

        If Me.ComboBoxClasseurAlbums.SelectedIndex <= 1 Then
            ' The combo is disabled while it is being refilled and re-enabled after.
            Me.ListBox_AnnéesAlbum.Enabled = False
            Call Get_Années()
            ' The index is taken right after the refill, so it matches the new content.
            Me.Ancien_Index_Année_Album = Me.ListBox_AnnéesAlbum.SelectedIndex
            Me.ComboBoxClasseurAlbums.SelectedIndex = 1
            Me.Cursor = Cursors.Default
            Me.ListBox_AnnéesAlbum.Enabled = True
            Me.ListBox_AnnéesAlbum.Focus()
            Exit Sub
        ElseIf Me.ComboBoxClasseurAlbums.SelectedIndex >= 2 Then
            Me.ListBox_AnnéesAlbum.Enabled = False
            Call Get_Classeurs()
            Me.Ancien_Index_Classeur_Album = Me.ListBox_AnnéesAlbum.SelectedIndex
            Me.ComboBoxClasseurAlbums.SelectedIndex = 2
            Me.Cursor = Cursors.Default
            Me.ListBox_AnnéesAlbum.Enabled = True
            Me.ListBox_AnnéesAlbum.Focus()
        End If

    End Sub

    Private Sub GestionCurseurSouris(ByVal e As System.Object, ByVal o As System.EventArgs) Handles Bouton_Supprimer.MouseEnter

        Label_Activé = True

        ' In this branch the message depends on Chaine_Labels. A value matching none of the three
        ' cases leaves Label_ListeTimbresInfoOrigine unchanged.
        If Me.Liste_Timbres.BackColor <> couleur_enregistrement_possible And (Me.Liste_Timbres2.SelectedItems.Count <> 0 Or Me.ListBox_Dispoliste.SelectedItems.Count <> 0 Or Me.ListBox_Mancoliste.SelectedItems.Count <> 0) Then
            Select Case Chaine_Labels

                Case Intitule_Pays : Me.Label_ListeTimbresInfoOrigine.Text = SupprDescr_Pays
                Case Intitule_Lot : Me.Label_ListeTimbresInfoOrigine.Text = SupprDescr_Lot
                Case Intitule_Réf : Me.Label_ListeTimbresInfoOrigine.Text = SupprDescr_Ref

            End Select
            Exit Sub
        ElseIf Me.Liste_Années.SelectedItems.Count > 0 And Me.Liste_Timbres.SelectedItems.Count = 0 Then
            Me.Label_ListeTimbresInfoOrigine.Text = SupprDescrLoc
        Else

            If Me.Liste_Pays.SelectedItems.Count > 0 Then
                Me.Label_ListeTimbresInfoOrigine.Text = SupprDescrPays + Me.Liste_Pays.SelectedItem + Guillemet
            End If
            ' When both a country and a lot are selected, the lot message is the one kept.
            If Me.Liste_Lots_Thèmes.SelectedItems.Count > 0 Then
                Me.Label_ListeTimbresInfoOrigine.Text = SupprDescrLot + Me.Liste_Lots_Thèmes.SelectedItem + Guillemet
            End If
        End If

    End Sub

    Private Sub Ajout_Photo_Dossier(ByVal e As System.Object, ByVal o As System.EventArgs) Handles Bouton_Chemin_Image.Click

        If Me.Dossier_JPG = "" Then
            Me.OpenFileDialog1.InitialDirectory = Me.Dossier_Appli & "\" & LesJeuxGD
        Else
            Me.OpenFileDialog1.InitialDirectory = Me.Dossier_JPG
        End If

        Me.OpenFileDialog1.FileName = ""
        Me.OpenFileDialog1.Filter = "Tous Fichiers *.*|*.*|BMP, GIF|*.bmp;*.gif|JPEG|*.jpg|Tout_Image|*.bmp;*.gif;*.jpg"

        Me.OpenFileDialog1.Title = Titre_Dlg_Photo
        Me.OpenFileDialog1.ShowDialog()

        Dim Chemin_Fichier_Image As Object

        Chemin_Fichier_Image = Me.OpenFileDialog1.FileName

        ' A cancelled dialog returns an empty name, and nothing is changed.
        If Chemin_Fichier_Image <> "" Then
            ' Remembers the folder up to and including the last RepDossier, so the next dialog
            ' opens there.
            Dossier_JPG = Mid(CStr(Chemin_Fichier_Image), 1, InStrRev(CStr(Chemin_Fichier_Image), RepDossier))
            Me.OpenFileDialog1.Dispose()

            ' This is set before the duplicate prompt, so it stays True even when the user answers
            ' No.
            Image_Ajoutée = True

            If Me.CptDos = 0 Then
                Chemin_Cible = Chemin_Destination
            Else
                Chemin_Cible = Chemin_Vers_Dupliquer
            End If

            If System.IO.File.Exists(Chemin_Cible) Then
                Dim Erreur_Doublon As Object = MsgBox(Dbl_Fich_Déjà_Présent, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Dbl_Fich_Déjà_Présent_Tit)

                ' Answering No leaves every file untouched.
                If Erreur_Doublon = MsgBoxResult.No Then Exit Sub

            End If

            ' The companion file is the target path in lower case with Ext_1 replaced by Ext_2.
            ' Ext_1 must be lower case to match. It is deleted before the copy and outside the
            ' Try, so it is gone even if the copy fails.
            Dim fichier As String = ""
            fichier = Chemin_Cible.ToLower
            fichier = fichier.Replace(Ext_1, Ext_2)

            If System.IO.File.Exists(fichier) = True Then
                System.IO.File.Delete(fichier)
            End If

            Try

                If Me.CptDos = 0 Then

                    ' Picking one of the two application placeholder images removes the target
                    ' file and shows it as unavailable, instead of copying.
                    If Chemin_Fichier_Image <> Dossier_Appli & F_Appl_Cata_Pic And Chemin_Fichier_Image <> Dossier_Appli & F_Appl_Cata_PicM Then
                        Dim Inds_InstrRev As Object
                        Dim Ind_Right As Object

                        Inds_InstrRev = InStrRev(Chemin_Destination, RepDossier)
                        Ind_Right = Microsoft.VisualBasic.Left(Chemin_Destination, CInt(Inds_InstrRev - 1))

                        If Not System.IO.Directory.Exists(CStr(Ind_Right)) Then
                            System.IO.Directory.CreateDirectory(CStr(Ind_Right))
                        End If

                        ' Copying a file onto itself fails, so the copy is skipped when the source
                        ' already is the target. The comparison is case-insensitive.
                        If Chemin_Fichier_Image.ToString.ToLower <> Chemin_Destination.ToString.ToLower Then
                            System.IO.File.Copy(CStr(Chemin_Fichier_Image), Chemin_Destination, True)
                        End If

                        ' Clearing read-only and other attributes lets later copies overwrite this
                        ' file and lets it be deleted.
                        System.IO.File.SetAttributes(Chemin_Destination, IO.FileAttributes.Normal)

                    Else

                        If System.IO.File.Exists(Chemin_Destination) Then
                            System.IO.File.Delete(Chemin_Destination)
                        End If

                        Me.Label_ListeTimbresInfoOrigine.Text = Chemin_Destination & Pas_Disponible
                        Me.Half_Image.BackgroundImage = My.Resources.Pas_Dispo
                    End If

                ElseIf InStr(Chemin_Recopie.ToLower, "_recopie") <> 0 Then

                    Dim Dossier_Single_Blocs As String = ""
                    Dim Ind_Right As Object

                    If InStr(Chemin_Recopie.ToLower, "_recopie") <> 0 Then
                        Dossier_Single_Blocs = Chemin_Recopie.Replace("_recopie", "_Duplicata")
                    End If

                    If Chemin_Fichier_Image <> Dossier_Appli & F_Appl_Cata_Pic And Chemin_Fichier_Image <> Dossier_Appli & F_Appl_Cata_PicM Then
                        Dim Inds_InstrRev As Object

                        Inds_InstrRev = InStrRev(Dossier_Single_Blocs, RepDossier)
                        Ind_Right = Microsoft.VisualBasic.Left(Dossier_Single_Blocs, CInt(Inds_InstrRev - 1))

                        If Not System.IO.Directory.Exists(CStr(Ind_Right)) Then
                            System.IO.Directory.CreateDirectory(CStr(Ind_Right))
                        End If

                        If Chemin_Fichier_Image.ToString.ToLower <> Dossier_Single_Blocs.ToString.ToLower Then
                            System.IO.File.Copy(CStr(Chemin_Fichier_Image), Dossier_Single_Blocs, True)
                        End If

                        System.IO.File.SetAttributes(Dossier_Single_Blocs, IO.FileAttributes.Normal)

                    Else

                        If System.IO.File.Exists(Dossier_Single_Blocs) Then
                            System.IO.File.Delete(Dossier_Single_Blocs)
                        End If

                        Me.Label_ListeTimbresInfoOrigine.Text = Dossier_Single_Blocs & Pas_Disponible
                        Me.Txt_Nom_Image.ForeColor = Color.OrangeRed
                    End If

                End If

                ' This runs even when CptDos is non-zero and Chemin_Recopie has no "_recopie", in
                ' which case nothing was copied.
                Call Verif_Existance_Fichier_Photo_Grande(CliqueGD)
                Call Afficher_Photo_Grande(CliqueGD)
                Lbl_Gd_Clic_Utiliser = CliqueGD

            Catch ERR_Copie_Fichier As Exception
                MsgBox(ERR_Message_Image, MsgBoxStyle.Information, ERR_Message_Image_Title)
            End Try

            PaysExisteDeja = True
        End If

    End Sub

    Private Sub Enregistrer_Descriptifs_Mini(ByVal e As System.Object, ByVal o As System.EventArgs) Handles ButtonEnregistrer__TextDescriMini.Click

        Dim WTxt1, WTxt2, WTxt3, WTxt4 As Object
        WTxt1 = Trim(Me.TextBox_TexteDescrMini_1.Text)

        WTxt2 = Trim(Me.TextBox_TexteDescrMini_2.Text)

        ' A lot text equal to an existing country name is refused, and nothing is saved.
        If Me.Liste_Pays.Items.IndexOf(WTxt2) <> -1 Then
            Label_Activé = True
            Me.Label_ListeTimbresInfoOrigine.ForeColor = Color.DarkRed
            Me.Label_ListeTimbresInfoOrigine.Font = New Font(Me.Label_ListeTimbresInfoOrigine.Font, FontStyle.Bold)
            Me.Label_ListeTimbresInfoOrigine.Text = ""
            Exit Sub
        End If

        WTxt3 = Trim(Me.TextBox_TexteDescrMini_3.Text)

        WTxt4 = Trim(Me.TextBoxNom_Img_Precedente.Text)

        Dim Image_Sélectionnée As String = CStr(Me.Liste_Timbres.SelectedItem)

        Dim cptlignes As Integer
        Dim cptimages As Integer
        Dim Nom_Image_Affichee As String

        Erreur = 0
        VueImage = False
        PaysExisteDeja = True

        ' With no selected image the upper bound is -1, which gives an empty array.
        Dim Tab_Img_Sel(CInt(Me.Liste_Timbres.SelectedItems.Count - 1)) As Object

        Dim cpt_img As Integer
        Dim Select_Index As Object

        For cpt_img = 0 To CInt(Me.Liste_Timbres.SelectedItems.Count - 1)
            Tab_Img_Sel(cpt_img) = Me.Liste_Timbres.SelectedItems(cpt_img)
        Next

        Select_Index = Me.Liste_Timbres.SelectedIndex

        If Me.Liste_Timbres.SelectedItems.Count = 1 Then

            Call Enregistrer_Seule_Image()

        ElseIf Me.Liste_Timbres.SelectedItems.Count > 1 Then

            Call Enreg_Multi_Image(CStr(WTxt1), CStr(WTxt2), CStr(WTxt3))

        Else
            ' With nothing selected, a loose number is saved only when a number, a country and a
            ' lot text are all present. Otherwise this is saved as a blank page.
            If (Me.Liste_Années.SelectedIndex <> -1 And Me.Liste_Pays.SelectedIndex <> -1) And WTxt2 <> "" Then
                Call Enreg_Num_Avulse(CStr(WTxt1), CStr(WTxt2), CStr(WTxt3))
            Else
                'We envisage ici l'enregistrement d'une page vierge
                Call Enregistrer_Seule_Image()
            End If

        End If
        ' Erreur is reset to 0 before the save calls. When one of them sets it to 1, the folder
        ' copy, Chargement_Choix and the reselection are all skipped.
        If Erreur = 1 Then Call Erreur_Enregistrement() : Exit Sub

        Try

            ' Every occurrence of the old country in the path is replaced: "...\France\x.jpg" with
            ' "Italie" gives "...\Italie\x.jpg". An empty Choix_Pays makes Replace throw. Any
            ' error in this block is swallowed, so no copy is made and Chargement_Choix still runs.
            Dim Chemin_Dossier_Pays As Object = Me.Chemin_Destination.Replace(Me.Choix_Pays, CStr(WTxt1))

            If Me.Choix_Pays <> WTxt1 Then

                If System.IO.Directory.Exists(Me.Dossier_Appli & RepDossier & CStr(WTxt1)) = False Then
                    System.IO.Directory.CreateDirectory(Me.Dossier_Appli & RepDossier & CStr(WTxt1))
                End If

                If Not System.IO.File.Exists(CStr(Chemin_Dossier_Pays)) Then
                    ' There is no overwrite, so an existing file in the new country folder is
                    ' kept.
                    System.IO.File.Copy(Me.Chemin_Destination, CStr(Chemin_Dossier_Pays))
                End If

            End If

        Catch ex As Exception
        End Try

        ' Choix_Pays, Choix_Lot and Choix_Référence still hold the previous values while Chargement_Choix
        ' runs. They are updated only after it.
        Call Chargement_Choix()

        Choix_Pays = CStr(WTxt1)
        Choix_Lot = CStr(WTxt2)
        Choix_Référence = CStr(WTxt4)

        If Choix_Pays <> "" And Choix_Lot = "" Then
            Me.Liste_Pays.SelectedItem = Choix_Pays
        Else
            Me.Liste_Lots_Thèmes.SelectedItem = Choix_Lot
        End If

        Numéro_Saisi = CStr(WTxt3)
        ' A number field that is not numeric leaves the years as they are. IndexOf compares a
        ' Double, so it only matches list items stored as Double.
        If IsNumeric(Numéro_Saisi) Then Me.Liste_Années.SelectedIndex = Me.Liste_Années.Items.IndexOf(CDbl(Numéro_Saisi))

        cptimages = 0
        Nom_Image_Affichee = ""

        For cptlignes = 0 To Me.Liste_Timbres.Items.Count - 1

            If Me.Liste_Timbres.Items(cptlignes) = WTxt4 Then

                If Nom_Image_Affichee = "" Then Nom_Image_Affichee = CStr(cptlignes)

                cptimages += 1

            End If

        Next

        If Me.Liste_Timbres.Items.Count = 1 Then
            Me.Liste_Timbres.SelectedIndex = 0
        ElseIf Nom_Image_Affichee <> "" Then
            ' Selects the last entry equal to WTxt4, which assumes matching entries are adjacent.
            ' Matches at 4, 5 and 6 give 4 + 3 - 1 = 6. Chargement_Choix has emptied the list and
            ' only a year chosen in the catalogue refills it, so with no match (an empty list, or
            ' no reference typed) nothing is selected, as Collector.24's IndexOf leaves -1.
            Me.Liste_Timbres.SelectedIndex = CInt(CDbl(Nom_Image_Affichee) + cptimages - 1)
        End If

        If System.IO.File.Exists(Me.Chemin_Destination) Then
            Call Verif_Existance_Fichier_Photo_Grande(CliqueGD)
            Call Afficher_Photo_Grande(CliqueGD)
            Lbl_Gd_Clic_Utiliser = CliqueGD
        End If

        Call Erreur_Enregistrement()

    End Sub

    ' Get_Années / Get_Classeurs: refill ListBox_AnnéesAlbum with the years of the chosen country
    ' or lot (its LotsTimbres entries, as Collector.21 lists them when the album is chosen) or with
    ' the binders of its stamps (Classeur, as Collector.44 lists them after an edit). The entry
    ' chosen stays chosen while it is listed; otherwise the first one is.
    Private Sub Get_Années()
        If Me.Liste_Pays.Items.IndexOf(Me.ListBox_PaysAlbum.SelectedItem) <> -1 Then
            Call Remplir_Liste_Album("SELECT LOT_TI_Numero FROM LotsTimbres WHERE LOT_TI_Pays = ? AND LOT_TI_Annees <> ' non renseigné' ORDER BY LOT_TI_Numero")
        Else
            Call Remplir_Liste_Album("SELECT LOT_TI_Numero FROM LotsTimbres WHERE LOT_TI_Lots = ? AND LOT_TI_Annees <> ' non renseigné' ORDER BY LOT_TI_Numero")
        End If
    End Sub

    Private Sub Get_Classeurs()
        If Me.Liste_Pays.Items.IndexOf(Me.ListBox_PaysAlbum.SelectedItem) <> -1 Then
            Call Remplir_Liste_Album("SELECT DISTINCT Classeur FROM Timbres WHERE Pays = ? AND Classeur <> ' non renseigné' ORDER BY Classeur")
        Else
            Call Remplir_Liste_Album("SELECT DISTINCT Classeur FROM Timbres WHERE Lot = ? AND Classeur <> ' non renseigné' ORDER BY Classeur")
        End If
    End Sub

    Private Sub Remplir_Liste_Album(ByVal Requete As String)
        Dim Choix As Object = Me.ListBox_AnnéesAlbum.SelectedItem
        Dim Commande As OleDb.OleDbCommand = BddTimbres.CreateCommand()
        Commande.CommandText = Requete
        Commande.Parameters.AddWithValue("Album", CStr(Me.ListBox_PaysAlbum.SelectedItem))
        Dim Lecteur As OleDb.OleDbDataReader = Commande.ExecuteReader()
        Me.ListBox_AnnéesAlbum.Items.Clear()
        Do While Lecteur.Read()
            If Not IsDBNull(Lecteur.GetValue(0)) Then Me.ListBox_AnnéesAlbum.Items.Add(Retirer_Préfixe_Année(Lecteur.GetString(0)))
        Loop
        Lecteur.Close()
        If Me.ListBox_AnnéesAlbum.Items.IndexOf(Choix) <> -1 Then
            Me.ListBox_AnnéesAlbum.SelectedItem = Choix
        ElseIf Me.ListBox_AnnéesAlbum.Items.Count > 0 Then
            Me.ListBox_AnnéesAlbum.SelectedIndex = 0
        End If
    End Sub

    ' Verif_Existance_Fichier_Photo_Grande / Afficher_Photo_Grande: the large photo of the page's
    ' stamp (Chemin_Destination, or its back Chemin_Vers_Dupliquer when CptDos is not 0) in the
    ' picture that Photo names (CliqueGD, the albums tab's Half_Image). A missing photo shows the
    ' picture of a photo not available, its path in the label, as a placeholder chosen above does.
    Private Sub Verif_Existance_Fichier_Photo_Grande(ByVal Photo As String)
        If Not System.IO.File.Exists(Photo_Grande()) Then
            CType(Me.Controls.Find(Photo, True)(0), PictureBox).BackgroundImage = My.Resources.Pas_Dispo
            Me.Label_ListeTimbresInfoOrigine.Text = Photo_Grande() & Pas_Disponible
        End If
    End Sub

    Private Sub Afficher_Photo_Grande(ByVal Photo As String)
        If System.IO.File.Exists(Photo_Grande()) Then
            ' The picture is copied, so the file is not held open while it is shown.
            Using Flux As New System.IO.FileStream(Photo_Grande(), IO.FileMode.Open, IO.FileAccess.Read), Image_Fichier As Image = Image.FromStream(Flux)
                CType(Me.Controls.Find(Photo, True)(0), PictureBox).BackgroundImage = New Bitmap(Image_Fichier)
            End Using
        End If
    End Sub

    Private Function Photo_Grande() As String
        If Me.CptDos = 0 Then Return Chemin_Destination
        Return Chemin_Vers_Dupliquer
    End Function

    ' Save the descriptions of one image, of several images, or of a loose number; a failure
    ' sets Erreur = 1. Erreur_Enregistrement shows the outcome.
    ' One image: the texts of the three boxes go to the page's selected image (its Nom_Image);
    ' with no image selected, to every image of the page (none on a blank page).
    Private Sub Enregistrer_Seule_Image()
        Dim Condition As String = Colonne_Album() & " = ? AND Page = ?"
        Dim Valeurs As New List(Of Object) From {Trim(Me.ListBox_PaysAlbum.Text), Trim(Me.ListBox_PagesAlbum.Text)}
        If Me.List_Timbres.SelectedIndex <> -1 Then
            Condition &= " AND Nom_Image = ?"
            Valeurs.Add(Descriptifs_Images(Me.List_Timbres.SelectedIndex + 1, 0))
        End If
        Call Enreg_Textes(Trim(Me.TextBox_TexteDescrMini_1.Text), Trim(Me.TextBox_TexteDescrMini_2.Text), Trim(Me.TextBox_TexteDescrMini_3.Text), Condition, Valeurs)
    End Sub

    ' Several images: the stamps selected in the catalogue list (numbers of the chosen country)
    ' that stand on this page.
    Private Sub Enreg_Multi_Image(ByVal Pays As String, ByVal Lot As String, ByVal Numero As String)
        For Each Numero_Timbre As Object In Me.Liste_Timbres.SelectedItems
            Call Enreg_Textes(Pays, Lot, Numero, "Pays = ? AND Numero = ? AND Page = ?", New List(Of Object) From {CStr(Me.Liste_Pays.SelectedItem), CStr(Numero_Timbre), Trim(Me.ListBox_PagesAlbum.Text)})
            If Erreur = 1 Then Exit Sub
        Next
    End Sub

    ' A loose number: the stamp of that country and number on this page takes the lot too.
    Private Sub Enreg_Num_Avulse(ByVal Pays As String, ByVal Lot As String, ByVal Numero As String)
        Try
            Dim Commande As OleDb.OleDbCommand = BddTimbres.CreateCommand()
            Commande.CommandText = "UPDATE Timbres SET Lot = ? WHERE Pays = ? AND Numero = ? AND Page = ?"
            Commande.Parameters.AddWithValue("Lot", Lot)
            Commande.Parameters.AddWithValue("Pays", Pays)
            Commande.Parameters.AddWithValue("Numero", Numero)
            Commande.Parameters.AddWithValue("Page", Trim(Me.ListBox_PagesAlbum.Text))
            Commande.ExecuteNonQuery()
        Catch ex As Exception
            Erreur = 1
            Exit Sub
        End Try
        Call Enreg_Textes(Pays, Lot, Numero, "Pays = ? AND Numero = ? AND Page = ?", New List(Of Object) From {Pays, Numero, Trim(Me.ListBox_PagesAlbum.Text)})
    End Sub

    ' The album's rows are those of its binder (a country) or of its lot, as the page's queries read.
    Private Function Colonne_Album() As String
        If Me.Liste_Pays.Items.IndexOf(Me.ListBox_PaysAlbum.SelectedItem) <> -1 And Me.Liste_Lots_Thèmes.Items.IndexOf(Me.ListBox_PaysAlbum.SelectedItem) = -1 Then Return "Classeur"
        Return "Lot"
    End Function

    ' Writes the country, lot and number texts (txt_1, txt_2, txt_3) on the rows of Timbres
    ' matching the condition; a failure sets Erreur = 1.
    Private Sub Enreg_Textes(ByVal Pays As String, ByVal Lot As String, ByVal Numero As String, ByVal Condition As String, ByVal Valeurs As List(Of Object))
        Try
            Dim Commande As OleDb.OleDbCommand = BddTimbres.CreateCommand()
            Commande.CommandText = "UPDATE Timbres SET txt_1 = ?, txt_2 = ?, txt_3 = ? WHERE " & Condition
            Commande.Parameters.AddWithValue("txt_1", Pays)
            Commande.Parameters.AddWithValue("txt_2", Lot)
            Commande.Parameters.AddWithValue("txt_3", Numero)
            For Each Valeur As Object In Valeurs
                Commande.Parameters.AddWithValue("Valeur", Valeur)
            Next
            Commande.ExecuteNonQuery()
        Catch ex As Exception
            Erreur = 1
        End Try
    End Sub

    ' The outcome of the save, where this file's other messages go: a failure (Erreur = 1) in red
    ' and bold, as the refusal of a lot named like a country, a success in black.
    Private Sub Erreur_Enregistrement()
        Label_Activé = True
        If Erreur = 1 Then
            Me.Label_ListeTimbresInfoOrigine.ForeColor = Color.DarkRed
            Me.Label_ListeTimbresInfoOrigine.Font = New Font(Me.Label_ListeTimbresInfoOrigine.Font, FontStyle.Bold)
            Me.Label_ListeTimbresInfoOrigine.Text = Enregistrement_Echoue
        Else
            Me.Label_ListeTimbresInfoOrigine.ForeColor = Color.Black
            Me.Label_ListeTimbresInfoOrigine.Font = New Font(Me.Label_ListeTimbresInfoOrigine.Font, FontStyle.Regular)
            Me.Label_ListeTimbresInfoOrigine.Text = Enregistrement_Fait
        End If
    End Sub

End Class
