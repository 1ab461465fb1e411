Imports System.IO
Imports System.Drawing.Imaging
Imports System.Data.OleDb

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    Private Lien_IE As String 'contient l'adresse du site internet de l'entreprise
    Private FTP_Nom_Catalogue As String
    Private Sélection_Liste As String
    Dim Photo_Modifiée As Boolean
    Dim Mode_Sélection_Multiple As Boolean
    Dim Mode_Création_Standard As Boolean
    Dim Nouveau_Timbre As Bitmap
    Dim Dimension_Largeur As Integer
    Dim Dimension_Hauteur As Integer
    Dim Timbre_Temp As Image
    Dim Dimension_Photo As Double
    Private ReadOnly Couleur_Fond_Colorl As Color
    Dim Type_Catalogue As String
    Dim Catalogue_Changé As Boolean
    Dim Chemin_FTP As String

    Private Sub Verif_Photo_Dossier(ByVal e As Object, ByVal o As EventArgs) Handles bSave.Click
        ' Web_Autre shows the program's photo folder (Collector.10).
        If InStr(Web_Autre.Text, Collector.résEtg.Code_Langue(116)) = Nothing Then
            MsgBox(Collector.résEtg.Code_Langue(118), MsgBoxStyle.Information, Collector.résEtg.Code_Langue(117))
            Exit Sub
        End If
        Dim Taille_Photo As Long
        If Not IsNothing(pbNewImage.Image) Then  'detecte si la photo concernée est déja en memoire
            If Not IsNothing(Nouveau_Timbre) AndAlso pbImage.Image IsNot Nouveau_Timbre AndAlso PictureBox_Timbre.Image IsNot Nouveau_Timbre AndAlso Palette_Créateur.Image IsNot Nouveau_Timbre Then   ' si la photo modifiée en memoire existe et n'est plus affichée
                Nouveau_Timbre.Dispose()
            End If
            If Not IsNothing(Timbre_Temp) Then  'si il y a une photo temporaire :1ere phase d'activation de la comande
                Timbre_Temp.Dispose()
            End If
            Dim URL_TEMP As String = pbImage.ImageLocation
            Try
                SaveFileDialog1.Filter = Collector.résEtg.Code_Langue(120)
                SaveFileDialog1.Title = Collector.résEtg.Code_Langue(119)
                If InStr(Chemin_Photo.ToUpper, Dossier_Appli.ToUpper) = Nothing Or InStr(Chemin_Photo, Collector.résEtg.Replace_Temp_Image) Then
                    SaveFileDialog1.FileName = Collector.résEtg.Code_Langue(121)
                Else
                    Chemin_Photo = Chemin_Photo.Replace(Collector.résEtg.Code_Langue(122), Collector.résEtg.Code_Langue(123))
                    SaveFileDialog1.FileName = Mid(Chemin_Photo, InStrRev(Chemin_Photo, "\") + 1, Len(Chemin_Photo))
                End If
                If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    'changement du lien vers le futur dossier de la future image
                    SaveFileDialog1.InitialDirectory = Mid(SaveFileDialog1.FileName, 1, InStrRev(SaveFileDialog1.FileName, "\"))
                    Dim Timbre_Ancien_Format As New Bitmap(pbNewImage.Image)   'permet d'obtenir le format original du timbre en PPP
                    Dimension_Photo = CInt((Trim(Label_Résolution.Text.Replace(Collector.résEtg.Code_Langue(889), "").Replace(Collector.résEtg.Code_Langue(890), "")))) 'permet de récuperer le texte de la dimension du timbre et de calculer son equivalent en pixel
                    Timbre_Ancien_Format.SetResolution(Dimension_Photo, Dimension_Photo)
                    Dim Chemin_Futur As String = SaveFileDialog1.FileName.Replace(Collector.résEtg.Code_Langue(122), Collector.résEtg.Code_Langue(123))
                    If InStr(Chemin_Futur.ToString.ToLower, Collector.résEtg.Code_Langue(123)) = Nothing Then Chemin_Futur = Chemin_Futur + Collector.résEtg.Code_Langue(123) 'tetection de la condition de sauvegarde du timbre compressé
                    If InStr(Chemin_Futur.ToString.ToLower, Collector.résEtg.Code_Langue(123)) Then ' si elle est réunie, lancement des procédures de création et d,enredistrement du timbre compressé 
                        SaveJPGWithCompressionSetting(Timbre_Ancien_Format, Chemin_Futur, tbCompression.Value) 'enregistre le timbre après l'avoir compressé selon la procedure "SaveJPGWithCompressionSetting"
                        If Chemin_Photo.ToLower = Chemin_Futur.ToLower Then 'détecte si l'url actuelle est la meme que la future
                            Dim Picture_Temp As New FileStream(Chemin_Futur, FileMode.Open) ' création d'un nouveau flux contenant le nouveau timbre compressé
                            Nouveau_Timbre = Image.FromStream(Picture_Temp) ' ajout du flux créé juste avant dans la photo
                            Taille_Photo = Picture_Temp.Length
                            Picture_Temp.Close()
                            pbImage.Image = Nouveau_Timbre
                            pbImage.ImageLocation = Chemin_Futur
                            PictureBox_Timbre.Image = Nouveau_Timbre
                            Dimension_Largeur = Nouveau_Timbre.Width
                            Dimension_Hauteur = Nouveau_Timbre.Height
                            Palette_Créateur.Image = Nouveau_Timbre
                            Ajout_information_Texte(Collector.résEtg.Code_Langue(130))
                            Sauvegarde_Timbre(Collector.résEtg.Code_Langue(130))
                            Chemin_FTP = Collector.résEtg.Code_Langue(130)
                        Else
                            If Chemin_Futur.ToLower = pbImage.ImageLocation.ToLower Then
                                Dim Picture_Temp As New FileStream(Chemin_Futur, FileMode.Open) 'création d'un nouveau flux contenant le nouveau timbre compressé
                                pbImage.Image = Image.FromStream(Picture_Temp) 'ajout du flux créé juste avant dans la photo
                                Taille_Photo = Picture_Temp.Length
                                Picture_Temp.Close()
                                pbImage.ImageLocation = Chemin_Futur
                                PictureBox_Timbre.Image = pbImage.Image 'creation bis du flux pour ajout sur le catalogue  
                            Else
                                Dim Picture_Temp As New FileStream(URL_TEMP, FileMode.Open) 'création d'un nouveau flux contenant le timbre d'origine
                                pbImage.Image = Image.FromStream(Picture_Temp) 'ajout du flux créé juste avant dans la photo
                                PictureBox_Timbre.Image = pbImage.Image 'la même image pour le catalogue : le flux est déjà lu jusqu'au bout
                                Picture_Temp.Close()
                                ' pbImage keeps its location, URL_TEMP: loading it again would put the
                                ' original back into the retouched picture (Collector.58, LoadCompleted).
                            End If
                        End If
                    End If
                    Timbre_Ancien_Format.Dispose()

                End If
                Dim Petite_Photo As String = pbImage.ImageLocation.ToLower.Replace(Collector.résEtg.Code_Langue(125), Collector.résEtg.Code_Langue(126))
                ' Only the small copy goes: a photo whose name has no big-photo part is kept.
                If System.IO.File.Exists(Petite_Photo) And Petite_Photo <> pbImage.ImageLocation.ToLower Then System.IO.File.Delete(Petite_Photo)
                Dim Image_Future As New Bitmap(Palette_Créateur.Image)
                Label_DimScan.Text = Image_Future.Width & Collector.résEtg.Code_Langue(850) & Image_Future.Height & Collector.résEtg.Code_Langue(851) & Dimension_Photo & Collector.résEtg.Code_Langue(888) & (25.4 * Image_Future.Width / Dimension_Photo).ToString(Collector.résEtg.Code_Langue(847)) & Collector.résEtg.Code_Langue(850) & (25.4 * Image_Future.Height / Dimension_Photo).ToString(Collector.résEtg.Code_Langue(847)) & Collector.résEtg.Code_Langue(859) & Format((Taille_Photo / 1024), Collector.résEtg.Code_Langue(848)) & Collector.résEtg.Code_Langue(860)
                Image_Future.Dispose()
                Photo_Modifiée = True
            Catch
                ' Cancel, do nothing
            End Try
        End If
    End Sub

    Private Sub Double_Clic_Liste(ByVal e As Object, ByVal o As EventArgs) Handles Liste_Timbres.DoubleClick
        Me.Cursor = Cursors.WaitCursor
        Mode_Création_Standard = True
        Photo_Modifiée = True
        Dim Lecteur_Image As Integer = Liste_Timbres.SelectedIndices.Count - 1
        Dim Décompte_List_Image_Copie(Lecteur_Image) As Integer
        Dim Choix_Combo(Lecteur_Image) As Object
        Dim Décompte_List_Référence_Copie(Liste_Timbres2.SelectedIndices.Count - 1) As Integer
        Dim Décompte_Choix_ComboListeRef As Object = (Liste_Timbres2.SelectedIndex - 1).ToString.Replace(Collector.résEtg.Code_Langue(833), 0).Replace(Collector.résEtg.Code_Langue(841), 0) ' place le chiffre du timbre selectioné afin de pouvoir le re-selectionner par la suite
        Mode_Sélection_Multiple = True
        Liste_Timbres.SelectedIndices.CopyTo(Décompte_List_Image_Copie, 0)
        Liste_Timbres2.SelectedIndices.CopyTo(Décompte_List_Référence_Copie, 0)
        For Boucle_remplissage As Integer = Lecteur_Image To 0 Step -1
            Choix_Combo(Boucle_remplissage) = 뀭꿛(Liste_Timbres.SelectedIndices(Boucle_remplissage))
        Next
        For Boucle_antislavo As Integer = Lecteur_Image To 0 Step -1 '>>> detection des elements a retirer dans list
            Try
                Liste_Timbres2.Items.RemoveAt(Décompte_List_Image_Copie(Boucle_antislavo))    'retire les elements relatifs au catalogue a l'aide du tableau copie
                ListBox_Clés_Collection.Items.RemoveAt(Décompte_List_Image_Copie(Boucle_antislavo))
            Catch ex As Exception
            End Try
        Next
        Mode_Sélection_Multiple = Nothing
        Type_Catalogue = Collector.résEtg.Code_Langue(830)
        ' application des valeurs suivants la recherche par photos
        Mise_à_jour_Timbres(Choix_Combo, Lecteur_Image)

        Choix_pays_mat(Nothing, Nothing)
        FTP_Nom_Catalogue = Collector.résEtg.Code_Langue(867)
        Reference_SelectedIndexChanged(Nothing, Nothing)
        If Liste_Timbres2.Items.Count = Nothing Then
            Mode_Sélection_Multiple = True
            For Boucle_remplissage As Integer = Lecteur_Image To 0 Step -1
                Liste_Timbres.SelectedIndex = Décompte_List_Image_Copie(Boucle_remplissage)
            Next
            Mode_Sélection_Multiple = Nothing
            Ajout_Palette_Standard(Nothing, Nothing)

        Else
            Liste_Timbres2.SelectedIndex = Décompte_Choix_ComboListeRef
        End If
        Me.Cursor = Cursors.Default

    End Sub
    Private Sub Mise_à_jour_Timbres(ByRef e As Object, ByVal o As Integer)     ' cette sub permet de mettre à jour la base de donnée suivant une liste de données
        Champ(7) = 0
        Champ(8) = 0
        Champ(9) = 0
        Dim Décompte As Object = 0
        Using BddTimbres ' le using permet de declarer automatiquement la fermeture de la BDD timbres
            Try
                ConnectBddTimbres = BddTimbres.BeginTransaction
                RequeteBddTimbres.Connection = BddTimbres
                RequeteBddTimbres.Transaction = ConnectBddTimbres
                For Décompte = 0 To o
                    Select Case Type_Catalogue
                        Case Collector.résEtg.Code_Langue(830)
                            RequeteBddTimbres.CommandText = Collector.résEtg.Chaine_Création_Timbre & e(Décompte)
                            Dim ReaderBddTimbres As OleDb.OleDbDataReader = RequeteBddTimbres.ExecuteReader
                            ReaderBddTimbres.Read()
                            Dim Id_Paths As String = ReaderBddTimbres.GetValue(0).ToString
                            If Id_Paths.Length <= 5 Then
                                Id_Paths = Collector.résEtg.Code_Langue(127)
                            End If
                            Mid(Id_Paths, 6, 1) = Collector.résEtg.Code_Langue(128)
                            ReaderBddTimbres.Close()
                            RequeteBddTimbres.CommandText = Collector.résEtg.Code_Langue(861) & Id_Paths & Collector.résEtg.Code_Langue(821) & Champ(9) & Collector.résEtg.Code_Langue(838) & Champ(7) & Collector.résEtg.Code_Langue(858) & Champ(8) & Collector.résEtg.Code_Langue(822) & e(Décompte)
                            RequeteBddTimbres.ExecuteNonQuery()
                        Case Collector.résEtg.Code_Langue(132)
                            RequeteBddTimbres.CommandText = Collector.résEtg.Chaine_suppression_timbre & e(Décompte)
                            RequeteBddTimbres.ExecuteNonQuery()
                        Case Collector.résEtg.Code_Langue(136)
                            RequeteBddTimbres.CommandText = Collector.résEtg.Chaine_suppression_timbre & e(Décompte)
                            RequeteBddTimbres.ExecuteNonQuery()
                    End Select
                Next
                ConnectBddTimbres.Commit()
                BddTimbres.Close()
                Exit Try

            Catch E3 As Exception
                BddTimbres.Close()
                Exit Try
            End Try
        End Using

        'puis on réouvre la connexion par securité pour les sauvegardes de fin de programmes par exemple
        BddTimbres = New OleDb.OleDbConnection(Collector.résEtg.Chaine_Connexion_BDD)
        BddTimbres.Open()
    End Sub
    Private Sub Suppression_timbre(ByVal e As Object, ByVal o As EventArgs) Handles SupprimerDeLaCollectionToolStripMenuItem.Click, ToolStripMenuItem6.Click, ToolStripMenuItem7.Click
        If Choix_Modèle_Catalogue.SelectedIndex = 3 Then  ' selectionneur : SI modele de catalogue est sur le "scrapbooking : tour 2"
            Recherche_timbres_dansListe()
            Exit Sub
        Else
            Mode_Création_Standard = True
            Photo_Modifiée = True
            Me.Cursor = Cursors.WaitCursor
            ' detection du stade de creation de timbre et adaptation de l'écran et surppression
            If Image_Liste_Couleur_Fond() And e.Text <> Collector.résEtg.Code_Langue(828) And e.Text <> Collector.résEtg.Code_Langue(829) And e.Text <> Collector.résEtg.Code_Langue(277) Then ' simple detecteur pour si le fond est celui de base donc qu'on ne peut surppriner
                Vider_Click(Nothing, Nothing)
                ' detection du stade de la liste
            Else
                If e.Text = Collector.résEtg.Code_Langue(782) Then Type_Catalogue = Collector.résEtg.Code_Langue(830)
                If e.Text = Collector.résEtg.Code_Langue(828) Then Type_Catalogue = Collector.résEtg.Code_Langue(132)
                If e.Text = Collector.résEtg.Code_Langue(829) Then Type_Catalogue = Collector.résEtg.Code_Langue(136)
                Select Case Type_Catalogue
                    Case Collector.résEtg.Code_Langue(830) ' "pro"
                        If Liste_Timbres2.Items.Count = Nothing Then Exit Select
                        Dim NB_IMAGES As Integer = Liste_Timbres2.SelectedIndices.Count - 1 'nombre de références sélectionnées pour l'extraction
                        Dim NB_IMAGES_SELECTION As Integer = Liste_Timbres.SelectedIndices.Count - 1 'nombre d'images sélectionnées pour l'extraction
                        ' creation de tableaux de comparaison de données seulement pour les données selectionnées
                        Dim Choix(NB_IMAGES) As Object
                        Dim SelectionObjetList(NB_IMAGES_SELECTION) As Integer
                        Dim SelectionListBox(NB_IMAGES) As Integer
                        Dim Décompte_Choix_ListeCombo As Object
                        Dim Choix_supprimé As Integer = Liste_Années.SelectedIndex - 1
                        Dim Conservation_Choix As String = Choix_supprimé.ToString.Replace(Collector.résEtg.Code_Langue(833), 0).Replace(Collector.résEtg.Code_Langue(841), 0)
                        Dim Choix_Combo As Object = Liste_Années.SelectedItem
                        'remplacement du chiffre selectioné dans la liste pour le reselectionner plus tard
                        Choix_supprimé = Liste_Timbres2.SelectedIndex - 1
                        Décompte_Choix_ListeCombo = Choix_supprimé.ToString.Replace(Collector.résEtg.Code_Langue(833), 0).Replace(Collector.résEtg.Code_Langue(841), 0) ' place le chiffre du timbre selectioné afin de pouvoir le re-selectionner par la suite
                        Mode_Sélection_Multiple = True
                        Liste_Timbres.SelectedIndices.CopyTo(SelectionObjetList, 0)
                        Liste_Timbres2.SelectedIndices.CopyTo(SelectionListBox, 0)
                        For Boucle_remplissage As Integer = NB_IMAGES To 0 Step -1
                            'mise en memoire des données à supprimer
                            Choix(Boucle_remplissage) = 뀭꿤(Liste_Timbres2.SelectedIndices.Item(Boucle_remplissage))
                        Next
                        ' suppression des elements cibles en sens inversé pour parade au décallage de positions des données dans la list-control
                        For Boucle_antislavo As Integer = NB_IMAGES To 0 Step -1
                            Liste_Timbres2.Items.RemoveAt(SelectionListBox(Boucle_antislavo))
                            ListBox_Clés_Collection.Items.RemoveAt(SelectionListBox(Boucle_antislavo))
                        Next
                        ' supression du timbre à effacer dans la BDD pour eviter de le recharger 
                        Mode_Sélection_Multiple = Nothing
                        Mise_à_jour_Timbres(Choix, NB_IMAGES)
                        'chargement du catalogue pour l'affichage du travail
                        Choix_pays_mat(Nothing, Nothing)
                        FTP_Nom_Catalogue = Collector.résEtg.Code_Langue(867)

                        Reference_SelectedIndexChanged(Nothing, Nothing)
                        If Liste_Timbres2.Items.Count = 0 Then
                            For Boucle_remplissage As Integer = NB_IMAGES_SELECTION To 0 Step -1
                                Liste_Timbres.SelectedIndex = SelectionObjetList(Boucle_remplissage)
                            Next
                        Else
                            Liste_Timbres2.SelectedIndex = Décompte_Choix_ListeCombo
                        End If
                    Case Collector.résEtg.Code_Langue(132) ' "pssl"

                        If ListBox_Mancoliste.Items.Count = 0 Then Exit Select 'detection si il y a une image dans la liste 
                        Dim NB_IMAGES As Integer = ListBox_Mancoliste.SelectedIndices.Count - 1 'nombre d'images sélectionnées pour l'extraction
                        Dim Choix(NB_IMAGES) As Object ' creation de tableaux de comparaison de données seulement pour les données selectionnées
                        Dim SelectionListBox(NB_IMAGES) As Integer
                        Dim NB_IMAGES_SELECTION As Integer = Liste_Timbres.SelectedIndices.Count - 1 'nombre d'images sélectionnées pour l'extraction
                        Dim SelectionObjetList(NB_IMAGES_SELECTION) As Integer
                        Liste_Timbres.SelectedIndices.CopyTo(SelectionObjetList, 0)
                        Dim Choix_supprimé As Integer = Liste_Années.SelectedIndex - 1
                        Dim Conservation_Choix As String = Choix_supprimé.ToString.Replace(Collector.résEtg.Code_Langue(833), 0).Replace(Collector.résEtg.Code_Langue(841), 0)
                        Dim Choix_Combo As Object = Liste_Années.SelectedItem
                        Dim Conservation_Liste_Combo As Object
                        'remplacement du chiffre selectioné dans la liste pour le reselectionner plus tard
                        Choix_supprimé = ListBox_Mancoliste.SelectedIndex - 1
                        Conservation_Liste_Combo = Choix_supprimé.ToString.Replace(Collector.résEtg.Code_Langue(833), 0).Replace(Collector.résEtg.Code_Langue(841), 0)
                        Mode_Sélection_Multiple = True
                        ListBox_Mancoliste.SelectedIndices.CopyTo(SelectionListBox, 0)
                        ' mise en "temporaire" des données à effacer trier par références

                        For Num As Integer = NB_IMAGES To 0 Step -1
                            Choix(Num) = 뀭뀔(ListBox_Mancoliste.SelectedIndices.Item(Num))
                        Next

                        ' suppression des elements cibles en sens inversé pour parade au décallage de positions des données dans la list-control
                        For Num As Integer = NB_IMAGES To 0 Step -1
                            ListBox_Mancoliste.Items.RemoveAt(SelectionListBox(Num))
                            ListBox_Clés_Mancoliste.Items.RemoveAt(SelectionListBox(Num))
                        Next

                        Mode_Sélection_Multiple = Nothing
                        'puis application au labels et listes des suppression
                        Mise_à_jour_Timbres(Choix, NB_IMAGES)
                        Création_Catalogue_Pssl_rapide()
                        FTP_Nom_Catalogue = Collector.résEtg.Name_File_Catalog_Standard
                        If Choix_Lot <> "" And InStr(Choix_Lot, Collector.résEtg.Code_Langue(707)) Then
                            Choix_Lots_Click(Nothing, Nothing)
                        Else
                            Pays_SelectedIndexChanged(Nothing, Nothing)
                        End If
                        Sélection_Liste = Choix_Combo
                        Reference_SelectedIndexChanged(Nothing, Nothing)
                        If ListBox_Mancoliste.Items.Count <> Nothing Then 'idem : detection premiere case de la liste pour eviter out of range error
                            'trouve l'equivalent pour la selection suivante
                            Choix_Référence = ListBox_Mancoliste.Items.Item(Conservation_Liste_Combo)
                            ListBox_Mancoliste.SelectedIndex = Conservation_Liste_Combo
                        Else ' si c'est la derniere case, on selectionne la premiere image de la liste
                            For Num As Integer = NB_IMAGES_SELECTION To 0 Step -1
                                Liste_Timbres.SelectedIndex = 0
                            Next
                        End If
                    Case Collector.résEtg.Code_Langue(136)
                        If ListBox_Dispoliste.Items.Count <> Nothing Then 'detection de la liste a vide pour eviter out of range error
                            'creation bis des tableaux de comparaison de données
                            'creation des elements necessaires
                            Dim NB_IMAGES As Integer = ListBox_Dispoliste.SelectedIndices.Count - 1
                            Dim Choix(NB_IMAGES) As Object
                            Dim SelectionListBox(NB_IMAGES) As Integer
                            Dim NB_IMAGES_SELECTION As Integer = Liste_Timbres.SelectedIndices.Count - 1 'nombre d'images sélectionnées pour l'extraction
                            Dim SelectionObjetList(NB_IMAGES_SELECTION) As Integer
                            Liste_Timbres.SelectedIndices.CopyTo(SelectionObjetList, 0)
                            Dim Choix_supprimé As Integer = Liste_Années.SelectedIndex - 1
                            Dim Conservation_Choix As String = Choix_supprimé.ToString.Replace(Collector.résEtg.Code_Langue(833), 0).Replace(Collector.résEtg.Code_Langue(841), 0)
                            Dim Choix_Combo As Object = Liste_Années.SelectedItem
                            Dim Conservation_Liste_Combo As Object
                            'remplacement du chiffre selectioné dans la liste pour le reselectionner plus tard
                            Choix_supprimé = ListBox_Dispoliste.SelectedIndex - 1
                            Conservation_Liste_Combo = Choix_supprimé.ToString.Replace(Collector.résEtg.Code_Langue(833), 0).Replace(Collector.résEtg.Code_Langue(841), 0)
                            Mode_Sélection_Multiple = True
                            ListBox_Dispoliste.SelectedIndices.CopyTo(SelectionListBox, 0)
                            ' mise en "temporaire" des données à effacer trier par références
                            For Num As Integer = NB_IMAGES To 0 Step -1
                                Choix(Num) = 뀭뀄(ListBox_Dispoliste.SelectedIndices.Item(Num))
                            Next
                            ' suppression des elements cibles en sens inversé pour parade au décallage de positions des données dans la list-control
                            For Num As Integer = NB_IMAGES To 0 Step -1
                                ListBox_Dispoliste.Items.RemoveAt(SelectionListBox(Num))
                                ListBox_Clés_Dispoliste.Items.RemoveAt(SelectionListBox(Num))
                            Next

                            Mode_Sélection_Multiple = Nothing
                            'puis application au labels et listes des suppression
                            Mise_à_jour_Timbres(Choix, NB_IMAGES)
                            Création_Catalogue_Pssl_rapide()
                            FTP_Nom_Catalogue = Collector.résEtg.Name_File_Catalog_Standard
                            If Choix_Lot <> "" And InStr(Choix_Lot, Collector.résEtg.Code_Langue(707)) Then
                                Choix_Lots_Click(Nothing, Nothing)
                            Else
                                Pays_SelectedIndexChanged(Nothing, Nothing)
                            End If
                            Sélection_Liste = Choix_Combo
                            Reference_SelectedIndexChanged(Nothing, Nothing)
                            If ListBox_Dispoliste.Items.Count <> Nothing Then 'idem : detection premiere case de la liste pour eviter out of range error
                                'trouve l'equivalent pour la selection suivante
                                Choix_Référence = ListBox_Dispoliste.Items.Item(Conservation_Liste_Combo)
                                ListBox_Dispoliste.SelectedIndex = Conservation_Liste_Combo
                            Else
                                For Num As Integer = NB_IMAGES_SELECTION To 0 Step -1
                                    Liste_Timbres.SelectedIndex = 0
                                Next
                            End If
                        End If
                End Select
            End If
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Function Image_Liste_Couleur_Fond() As Boolean
        Return Liste_Timbres.BackColor = Couleur_Fond_Colorl
    End Function

    Public Function SaveJPGWithCompressionSetting(ByVal image As Bitmap, ByVal szFileName As String, ByVal lCompression As Long) As Boolean
        Try
            Dim eps As New EncoderParameters(1)
            eps.Param(0) = New EncoderParameter(Encoder.Quality, lCompression)
            Dim ps As ImageCodecInfo = GetEncoderInfo(Collector.résEtg.Code_Langue(249))
            image.Save(szFileName, ps, eps)
            Return True
        Catch EX As Exception
            Return False
        End Try
    End Function

    Private Function GetEncoderInfo(ByVal szTypeMIME As String) As ImageCodecInfo
        Dim i As Integer
        Dim acodec As ImageCodecInfo() 'tableau des resultats pouvant contenir plusieurs codecs de type MiMeType, seul le premier nous importe
        acodec = ImageCodecInfo.GetImageEncoders()
        For i = 0 To acodec.Length - 1
            If acodec(i).MimeType = szTypeMIME Then Return acodec(i)
        Next
        Return Nothing
    End Function

    Private Sub Double_Clic_sur_Légende(ByVal e As Object, ByVal o As EventArgs)
        If Texte_Temp3 <> "" Then Label_ListeTimbresInfoOrigine.Text = Texte_Temp3 ' verification de la non-vacuité du message à restaurer
    End Sub
    Private Sub Double_Clic_sur_Cadre(ByVal e As Object, ByVal o As EventArgs)
        Label_ListeTimbresInfoOrigine.Text = Texte_Temp7 'restauration du texte du label cadre dans le cadre de catalogue
    End Sub
    Private Sub Ouverture_lien_IE(ByVal e As Object, ByVal o As EventArgs) 'Ouverture du lien cas IE (Internet explorer)
        꿾.Enabled = False : 뀬.Enabled = False
        RichTextBox.SaveFile(Dossier_Appli & Collector.résEtg.Code_Langue(124), RichTextBoxStreamType.RichText) 'sauvegarde de la page de l'interface
        WebCDCollector.BringToFront() 'va devant pour lecture du catalogue
        WebCDCollector.Navigate(New Uri(Lien_IE))
    End Sub
    Private Sub Ouverture_lien_Interface(ByVal e As Object, ByVal o As EventArgs) 'Ouverture du lien cas interface
        꿾.Enabled = True : 뀬.Enabled = True
        WebCDCollector.Navigate(New Uri(Collector.résEtg.Code_Langue(247)))
        RichTextBox.BringToFront()
        Try
            RichTextBox.LoadFile(Dossier_Appli & Collector.résEtg.Code_Langue(124))
        Catch ex As Exception ' erreur si le doc n'a pas été trouvé
            Dim Code_Erreur As Exception = ex
        End Try
    End Sub
    Private Sub Effacement_Ligne_Message(ByVal e As Object, ByVal o As EventArgs)
        Texte_Temp6 = TexteTotaux.Text
        TexteTotaux.Text = Collector.résEtg.Code_Langue(135) & ToolTip_Aide.GetToolTip(e).Replace(Collector.résEtg.Code_Langue(886), "")
    End Sub
    Private Sub Remise_en_place_Message(ByVal e As Object, ByVal o As EventArgs)
        TexteTotaux.Text = Texte_Temp6
    End Sub
    Private Sub Ouverture_palette_informations(ByVal e As Object, ByVal o As EventArgs) 'ouverture du panneau d'information à l'entrée de la souris sur le menu
        Panel_info.Visible = True
    End Sub
    Private Sub Fermeture_palette_Information(ByVal e As Object, ByVal o As Windows.Forms.MouseEventArgs) Handles Panel_info.MouseMove ' detection du passage trop large da la souris au dessus du menu
        If Not ((o.X > 5) And (o.X < 195) And (o.Y > 5) And (o.Y < 545)) Then Panel_info.Visible = False
    End Sub
    Private Sub Remise_en_place_Info(ByVal e As Object, ByVal o As EventArgs)
        Information_Catalogue_Personnalisé.Text = Texte_Temp5
    End Sub
    Private Sub Effacement_Ligne_Information(ByVal e As Object, ByVal o As EventArgs)
        Texte_Temp5 = Information_Catalogue_Personnalisé.Text
        Information_Catalogue_Personnalisé.Text = ToolTip_Aide.GetToolTip(e).Replace(Collector.résEtg.Code_Langue(886), "")
    End Sub
    Private Sub Effacement_Ligne_Légende(ByVal e As Object, ByVal o As EventArgs)
        Texte_Temp3 = Label_ListeTimbresInfoOrigine.Text 'copie du message de la listegauche 
        Label_ListeTimbresInfoOrigine.Font = New Font(Texte_Description.Font, FontStyle.Regular) 'retour à la police normal
        Label_ListeTimbresInfoOrigine.ForeColor = Color.Black
        Label_ListeTimbresInfoOrigine.Text = ToolTip_Aide.GetToolTip(e).Replace(Collector.résEtg.Code_Langue(886), "")
    End Sub
    Private Sub Lien(ByVal e As Object, ByVal o As System.Windows.Forms.LinkClickedEventArgs) Handles RichTextBox.LinkClicked 'vérification du lien entrant ou sortant de la page pour ajout de www si besoin 
        Try
            Dim streLink As Object = o.LinkText
            If InStr(streLink.ToString, Collector.résEtg.Code_Langue(246)) = Nothing Then streLink = Collector.résEtg.Code_Langue(246) + streLink
            System.Diagnostics.Process.Start(streLink)
        Catch exp As Exception
        End Try
    End Sub
    Private Sub Surcouche_TxtBox(ByVal e As Object, ByVal o As EventArgs)
        Catalogue_Changé = True
        If Liste_Années.SelectedItems.Count = 1 Then
            Texte_Description.Text = Collector.résEtg.Code_Langue(849) & Str(Sélection_Liste) & Collector.résEtg.Code_Langue(855)
        Else
            Texte_Description.Text = Collector.résEtg.Code_Langue(852) & Liste_Années.SelectedItems.Count & Collector.résEtg.Code_Langue(854)
        End If
    End Sub
    Private Sub Surcouche_TxtBox_2(ByVal e As Object, ByVal o As EventArgs)
        Catalogue_Changé = True
        If Liste_Années.SelectedItems.Count = 1 Then
            Texte_Description.Text = Collector.résEtg.Code_Langue(849) & Str(Sélection_Liste) & Collector.résEtg.Code_Langue(856)
        Else
            Texte_Description.Text = Collector.résEtg.Code_Langue(852) & Liste_Années.SelectedItems.Count & Collector.résEtg.Code_Langue(857)
        End If
    End Sub

    ''' <summary>
    ''' Refresh after stamps are removed from the Mancoliste or the Dispoliste: the selection
    ''' handler of that list, as the Collection's removal calls Choix_pays_mat at the same place.
    ''' </summary>
    Private Sub Création_Catalogue_Pssl_rapide()
        If Type_Catalogue = Collector.résEtg.Code_Langue(132) Then Click_sur_code_pays(Nothing, Nothing) Else Click_sur_numéro_de_catalogue(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Display when the collection list is left empty: the Collection's view ("Standard"), which
    ''' a reselection in that list gives otherwise (Choix_pays_mat).
    ''' </summary>
    Private Sub Ajout_Palette_Standard(ByVal e As Object, ByVal o As EventArgs)
        뀭꿿 = "Standard"
        Changer_Type_Affichage(뀭꿿)
    End Sub

    ' The routines below are called here and defined in no file; nothing shows what they do, so
    ' they do nothing.

    ''' <summary>Removal used when the catalogue model is entry 3.</summary>
    Private Sub Recherche_timbres_dansListe()
    End Sub

    ''' <summary>Clears the screen when the list shows its base background.</summary>
    Private Sub Vider_Click(ByVal e As Object, ByVal o As EventArgs)
    End Sub

    ''' <summary>Records the saved photo under the given tag.</summary>
    Private Sub Ajout_information_Texte(ByVal Etiquette As String)
    End Sub

    ''' <summary>Saves the stamp under the given tag.</summary>
    Private Sub Sauvegarde_Timbre(ByVal Etiquette As String)
    End Sub

End Class
