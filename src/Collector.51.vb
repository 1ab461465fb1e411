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
    Dim Chaine_Champ() As Object
    Dim Références() As Object
    Dim Lots() As Object
    Dim Paths() As Object
    Private ReadOnly Couleur_Fond_Colorl As Color
    Dim Type_Catalogue As String
    Dim Catalogue_Changé As Boolean
    Dim Chemin_FTP As String

    Private Sub Verif_Photo_Dossier(ByVal e As Object, ByVal o As EventArgs)
        If InStr(Emplacement_Photo.Text, Collector.résEtg.Code_Langue(116)) = Nothing Then
            MsgBox(Collector.résEtg.Code_Langue(118), MsgBoxStyle.Information, Collector.résEtg.Code_Langue(117))
            Exit Sub
        End If
        Dim Taille_Photo As Long
        If Not IsNothing(Aperçu_Timbre.Image) Then  'detecte si la photo concernée est déja en memoire
            If Not IsNothing(Nouveau_Timbre) Then   ' si la photo modifiée en memoire existe
                Nouveau_Timbre.Dispose()
            End If
            If Not IsNothing(Timbre_Temp) Then  'si il y a une photo temporaire :1ere phase d'activation de la comande
                Timbre_Temp.Dispose()
            End If
            Dim URL_TEMP As String = Image_Timbres.ImageLocation
            Try
                Dialogue_Upload.Filter = Collector.résEtg.Code_Langue(120)
                Dialogue_Upload.Title = Collector.résEtg.Code_Langue(119)
                If InStr(Chemin_Photo.Text.ToUpper, Dossier_Appli.ToUpper) = Nothing Or InStr(Chemin_Photo.Text, Collector.résEtg.Replace_Temp_Image) Then
                    Dialogue_Upload.FileName = Collector.résEtg.Code_Langue(121)
                Else
                    Chemin_Photo.Text = Chemin_Photo.Text.Replace(Collector.résEtg.Code_Langue(122), Collector.résEtg.Code_Langue(123))
                    Dialogue_Upload.FileName = Mid(Chemin_Photo.Text, InStrRev(Chemin_Photo.Text, "\") + 1, Len(Chemin_Photo.Text))
                End If
                If Dialogue_Upload.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    'changement du lien vers le futur dossier de la future image
                    Dialogue_Upload.InitialDirectory = Mid(Dialogue_Upload.FileName, 1, InStrRev(Dialogue_Upload.FileName, "\"))
                    Dim Timbre_Ancien_Format As New Bitmap(Aperçu_Timbre.Image)   'permet d'obtenir le format original du timbre en PPP
                    Dimension_Photo = CInt((Trim(Palette_Timbre.Text.Replace(Collector.résEtg.Code_Langue(889), "").Replace(Collector.résEtg.Code_Langue(890), "")))) 'permet de récuperer le texte de la dimension du timbre et de calculer son equivalent en pixel
                    Timbre_Ancien_Format.SetResolution(Dimension_Photo, Dimension_Photo)
                    Dim Chemin_Futur As String = Dialogue_Upload.FileName.Replace(Collector.résEtg.Code_Langue(122), Collector.résEtg.Code_Langue(123))
                    If InStr(Chemin_Futur.ToString.ToLower, Collector.résEtg.Code_Langue(123)) = Nothing Then Chemin_Futur = Chemin_Futur + Collector.résEtg.Code_Langue(123) 'tetection de la condition de sauvegarde du timbre compressé
                    If InStr(Chemin_Futur.ToString.ToLower, Collector.résEtg.Code_Langue(123)) Then ' si elle est réunie, lancement des procédures de création et d,enredistrement du timbre compressé 
                        SaveJPGWithCompressionSetting(Timbre_Ancien_Format, Chemin_Futur, Qualite_Photo.Value) 'enregistre le timbre après l'avoir compressé selon la procedure "SaveJPGWithCompressionSetting"
                        If Chemin_Photo.Text.ToLower = Chemin_Futur.ToLower Then 'détecte si l'url actuelle est la meme que la future
                            Dim Picture_Temp As New FileStream(Chemin_Futur, FileMode.Open) ' création d'un nouveau flux contenant le nouveau timbre compressé
                            Nouveau_Timbre = Image.FromStream(Picture_Temp) ' ajout du flux créé juste avant dans la photo
                            Taille_Photo = Picture_Temp.Length
                            Picture_Temp.Close()
                            Image_Timbres.Image = Nouveau_Timbre
                            Image_Timbres.ImageLocation = Chemin_Futur
                            Timbre_Catalogue_Image.Image = Nouveau_Timbre
                            Dimension_Largeur = Nouveau_Timbre.Width
                            Dimension_Hauteur = Nouveau_Timbre.Height
                            Palette_Créateur.Image = Nouveau_Timbre
                            Ajout_information_Texte(Collector.résEtg.Code_Langue(130))
                            Sauvegarde_Timbre(Collector.résEtg.Code_Langue(130))
                            Chemin_FTP = Collector.résEtg.Code_Langue(130)
                        Else
                            If Chemin_Futur.ToLower = Image_Timbres.ImageLocation.ToLower Then
                                Dim Picture_Temp As New FileStream(Chemin_Futur, FileMode.Open) 'création d'un nouveau flux contenant le nouveau timbre compressé
                                Image_Timbres.Image = Image.FromStream(Picture_Temp) 'ajout du flux créé juste avant dans la photo
                                Taille_Photo = Picture_Temp.Length
                                Picture_Temp.Close()
                                Image_Timbres.ImageLocation = Chemin_Futur
                                Timbre_Catalogue_Image.Image = Image_Timbres.Image 'creation bis du flux pour ajout sur le catalogue  
                            Else
                                Dim Picture_Temp As New FileStream(URL_TEMP, FileMode.Open) 'création d'un nouveau flux contenant le timbre d'origine
                                Image_Timbres.Image = Image.FromStream(Picture_Temp) 'ajout du flux créé juste avant dans la photo
                                Timbre_Catalogue_Image.Image = Image.FromStream(Picture_Temp) 'creation bis du flux pour ajout sur le catalogue
                                Picture_Temp.Close()
                                Image_Timbres.ImageLocation = URL_TEMP
                            End If
                        End If
                    End If
                    Timbre_Ancien_Format.Dispose()

                End If
                Dim Petite_Photo As String = Image_Timbres.ImageLocation.ToLower.Replace(Collector.résEtg.Code_Langue(125), Collector.résEtg.Code_Langue(126))
                If System.IO.File.Exists(Petite_Photo) Then System.IO.File.Delete(Petite_Photo)
                Dim Image_Future As New Bitmap(Palette_Créateur.Image)
                Taille_Timbre.Text = Image_Future.Width & Collector.résEtg.Code_Langue(850) & Image_Future.Height & Collector.résEtg.Code_Langue(851) & Dimension_Photo & Collector.résEtg.Code_Langue(888) & (25.4 * Image_Future.Width / Dimension_Photo).ToString(Collector.résEtg.Code_Langue(847)) & Collector.résEtg.Code_Langue(850) & (25.4 * Image_Future.Height / Dimension_Photo).ToString(Collector.résEtg.Code_Langue(847)) & Collector.résEtg.Code_Langue(859) & Format((Taille_Photo / 1024), Collector.résEtg.Code_Langue(848)) & Collector.résEtg.Code_Langue(860)
                Image_Future.Dispose()
                Photo_Modifiée = True
            Catch
                ' Cancel, do nothing
            End Try
        End If
    End Sub

    Private Sub Double_Clic_Liste(ByVal e As Object, ByVal o As EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Mode_Création_Standard = True
        Photo_Modifiée = True
        Dim Lecteur_Image As Integer = ListeImage.SelectedIndices.Count - 1
        Dim Décompte_List_Image_Copie(Lecteur_Image) As Integer
        Dim Choix_Combo(Lecteur_Image) As Object
        Dim Décompte_List_Référence_Copie(ListeRéférences.SelectedIndices.Count - 1) As Integer
        Dim Décompte_Choix_ComboListeRef As Object = (ListeRéférences.SelectedIndex - 1).ToString.Replace(Collector.résEtg.Code_Langue(833), 0).Replace(Collector.résEtg.Code_Langue(841), 0) ' place le chiffre du timbre selectioné afin de pouvoir le re-selectionner par la suite
        Mode_Sélection_Multiple = True
        ListeImage.SelectedIndices.CopyTo(Décompte_List_Image_Copie, 0)
        ListeRéférences.SelectedIndices.CopyTo(Décompte_List_Référence_Copie, 0)
        For Boucle_remplissage As Integer = Lecteur_Image To 0 Step -1
            Choix_Combo(Boucle_remplissage) = Chaine_Champ(ListeImage.SelectedIndices(Boucle_remplissage))
        Next
        For Boucle_antislavo As Integer = Lecteur_Image To 0 Step -1 '>>> detection des elements a retirer dans list
            Try
                ListeRéférences.Items.RemoveAt(Décompte_List_Image_Copie(Boucle_antislavo))    'retire les elements relatifs au catalogue a l'aide du tableau copie
                ListeDescriptions.Items.RemoveAt(Décompte_List_Image_Copie(Boucle_antislavo))
            Catch ex As Exception
            End Try
        Next
        Mode_Sélection_Multiple = Nothing
        Type_Catalogue = Collector.résEtg.Code_Langue(830)
        ' application des valeurs suivants la recherche par photos
        Mise_à_jour_Timbres(Choix_Combo, Lecteur_Image)

        Création_Catalogue_Pro_rapide(Nothing, Nothing)
        FTP_Nom_Catalogue = Collector.résEtg.Code_Langue(867)
        Création_Bathèse_Catalogue()
        If ListeRéférences.Items.Count = Nothing Then
            Mode_Sélection_Multiple = True
            For Boucle_remplissage As Integer = Lecteur_Image To 0 Step -1
                ListeImage.SelectedIndex = Décompte_List_Image_Copie(Boucle_remplissage)
            Next
            Mode_Sélection_Multiple = Nothing
            Ajout_Palette_Standard(Nothing, Nothing)

        Else
            ListeRéférences.SelectedIndex = Décompte_Choix_ComboListeRef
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
    Private Sub Suppression_timbre(ByVal e As Object, ByVal o As EventArgs)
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
                        If ListeRéférences.Items.Count = Nothing Then Exit Select
                        Dim NB_IMAGES As Integer = ListeRéférences.SelectedIndices.Count - 1 'nombre de références sélectionnées pour l'extraction
                        Dim NB_IMAGES_SELECTION As Integer = ListeImage.SelectedIndices.Count - 1 'nombre d'images sélectionnées pour l'extraction
                        ' creation de tableaux de comparaison de données seulement pour les données selectionnées
                        Dim Choix(NB_IMAGES) As Object
                        Dim SelectionObjetList(NB_IMAGES_SELECTION) As Integer
                        Dim SelectionListBox(NB_IMAGES_SELECTION) As Integer
                        Dim Décompte_Choix_ListeCombo As Object
                        Dim Choix_supprimé As Integer = ListeTimbres.SelectedIndex - 1
                        Dim Conservation_Choix As String = Choix_supprimé.ToString.Replace(Collector.résEtg.Code_Langue(833), 0).Replace(Collector.résEtg.Code_Langue(841), 0)
                        Dim Choix_Combo As Object = ListeTimbres.SelectedItem
                        'remplacement du chiffre selectioné dans la liste pour le reselectionner plus tard
                        Choix_supprimé = ListeRéférences.SelectedIndex - 1
                        Décompte_Choix_ListeCombo = Choix_supprimé.ToString.Replace(Collector.résEtg.Code_Langue(833), 0).Replace(Collector.résEtg.Code_Langue(841), 0) ' place le chiffre du timbre selectioné afin de pouvoir le re-selectionner par la suite
                        Mode_Sélection_Multiple = True
                        ListeImage.SelectedIndices.CopyTo(SelectionObjetList, 0)
                        ListeRéférences.SelectedIndices.CopyTo(SelectionListBox, 0)
                        For Boucle_remplissage As Integer = NB_IMAGES To 0 Step -1
                            'mise en memoire des données à supprimer
                            Choix(Boucle_remplissage) = Références(ListeRéférences.SelectedIndices.Item(Boucle_remplissage))
                        Next
                        ' suppression des elements cibles en sens inversé pour parade au décallage de positions des données dans la list-control
                        For Boucle_antislavo As Integer = NB_IMAGES To 0 Step -1
                            ListeRéférences.Items.RemoveAt(SelectionListBox(Boucle_antislavo))
                            ListeDescriptions.Items.RemoveAt(SelectionListBox(Boucle_antislavo))
                        Next
                        ' supression du timbre à effacer dans la BDD pour eviter de le recharger 
                        Mode_Sélection_Multiple = Nothing
                        Mise_à_jour_Timbres(Choix, NB_IMAGES)
                        'chargement du catalogue pour l'affichage du travail
                        Création_Catalogue_Pro_rapide(Nothing, Nothing)
                        FTP_Nom_Catalogue = Collector.résEtg.Code_Langue(867)

                        Création_Bathèse_Catalogue()
                        If ListeRéférences.Items.Count = 0 Then
                            For Boucle_remplissage As Integer = NB_IMAGES_SELECTION To 0 Step -1
                                ListeImage.SelectedIndex = SelectionObjetList(Boucle_remplissage)
                            Next
                        Else
                            ListeRéférences.SelectedIndex = Décompte_Choix_ListeCombo
                        End If
                    Case Collector.résEtg.Code_Langue(132) ' "pssl"

                        If ListePhoto.Items.Count = 0 Then Exit Select 'detection si il y a une image dans la liste 
                        Dim NB_IMAGES As Integer = ListePhoto.SelectedIndices.Count - 1 'nombre d'images sélectionnées pour l'extraction
                        Dim Choix(NB_IMAGES) As Object ' creation de tableaux de comparaison de données seulement pour les données selectionnées
                        Dim SelectionListBox(NB_IMAGES) As Integer
                        Dim NB_IMAGES_SELECTION As Integer = ListeImage.SelectedIndices.Count - 1 'nombre d'images sélectionnées pour l'extraction
                        Dim SelectionObjetList(NB_IMAGES_SELECTION) As Integer
                        ListeImage.SelectedIndices.CopyTo(SelectionObjetList, 0)
                        Dim Choix_supprimé As Integer = ListeTimbres.SelectedIndex - 1
                        Dim Conservation_Choix As String = Choix_supprimé.ToString.Replace(Collector.résEtg.Code_Langue(833), 0).Replace(Collector.résEtg.Code_Langue(841), 0)
                        Dim Choix_Combo As Object = ListeTimbres.SelectedItem
                        Dim Conservation_Liste_Combo As Object
                        'remplacement du chiffre selectioné dans la liste pour le reselectionner plus tard
                        Choix_supprimé = ListePhoto.SelectedIndex - 1
                        Conservation_Liste_Combo = Choix_supprimé.ToString.Replace(Collector.résEtg.Code_Langue(833), 0).Replace(Collector.résEtg.Code_Langue(841), 0)
                        Mode_Sélection_Multiple = True
                        ListePhoto.SelectedIndices.CopyTo(SelectionListBox, 0)
                        ' mise en "temporaire" des données à effacer trier par références

                        For Num As Integer = NB_IMAGES To 0 Step -1
                            Choix(Num) = Lots(ListePhoto.SelectedIndices.Item(Num))
                        Next

                        ' suppression des elements cibles en sens inversé pour parade au décallage de positions des données dans la list-control
                        For Num As Integer = NB_IMAGES To 0 Step -1
                            ListePhoto.Items.RemoveAt(SelectionListBox(Num))
                            ListePhoto_Descriptions.Items.RemoveAt(SelectionListBox(Num))
                        Next

                        Mode_Sélection_Multiple = Nothing
                        'puis application au labels et listes des suppression
                        Mise_à_jour_Timbres(Choix, NB_IMAGES)
                        Création_Catalogue_Pssl_rapide()
                        FTP_Nom_Catalogue = Collector.résEtg.Name_File_Catalog_Standard
                        If Choix_Lot <> "" And InStr(Choix_Lot, Collector.résEtg.Code_Langue(707)) Then
                            Chargement_Arborescence_Lots_existants()
                        Else
                            Création_Catalogue_Standard_rapide()
                        End If
                        Sélection_Liste = Choix_Combo
                        Création_Bathèse_Catalogue()
                        If ListePhoto.Items.Count <> Nothing Then 'idem : detection premiere case de la liste pour eviter out of range error
                            'trouve l'equivalent pour la selection suivante
                            Choix_Référence = ListePhoto.Items.Item(Conservation_Liste_Combo)
                            ListePhoto.SelectedIndex = Conservation_Liste_Combo
                        Else ' si c'est la derniere case, on selectionne la premiere image de la liste
                            For Num As Integer = NB_IMAGES_SELECTION To 0 Step -1
                                ListeImage.SelectedIndex = 0
                            Next
                        End If
                    Case Collector.résEtg.Code_Langue(136)
                        If ListeThématique.Items.Count <> Nothing Then 'detection de la liste a vide pour eviter out of range error
                            'creation bis des tableaux de comparaison de données
                            'creation des elements necessaires
                            Dim NB_IMAGES As Integer = ListeThématique.SelectedIndices.Count - 1
                            Dim Choix(NB_IMAGES) As Object
                            Dim SelectionListBox(NB_IMAGES) As Integer
                            Dim NB_IMAGES_SELECTION As Integer = ListeImage.SelectedIndices.Count - 1 'nombre d'images sélectionnées pour l'extraction
                            Dim SelectionObjetList(NB_IMAGES_SELECTION) As Integer
                            ListeImage.SelectedIndices.CopyTo(SelectionObjetList, 0)
                            Dim Choix_supprimé As Integer = ListeTimbres.SelectedIndex - 1
                            Dim Conservation_Choix As String = Choix_supprimé.ToString.Replace(Collector.résEtg.Code_Langue(833), 0).Replace(Collector.résEtg.Code_Langue(841), 0)
                            Dim Choix_Combo As Object = ListeTimbres.SelectedItem
                            Dim Conservation_Liste_Combo As Object
                            'remplacement du chiffre selectioné dans la liste pour le reselectionner plus tard
                            Choix_supprimé = ListeThématique.SelectedIndex - 1
                            Conservation_Liste_Combo = Choix_supprimé.ToString.Replace(Collector.résEtg.Code_Langue(833), 0).Replace(Collector.résEtg.Code_Langue(841), 0)
                            Mode_Sélection_Multiple = True
                            ListeThématique.SelectedIndices.CopyTo(SelectionListBox, 0)
                            ' mise en "temporaire" des données à effacer trier par références
                            For Num As Integer = NB_IMAGES To 0 Step -1
                                Choix(Num) = Paths(ListeThématique.SelectedIndices.Item(Num))
                            Next
                            ' suppression des elements cibles en sens inversé pour parade au décallage de positions des données dans la list-control
                            For Num As Integer = NB_IMAGES To 0 Step -1
                                ListeThématique.Items.RemoveAt(SelectionListBox(Num))
                                ListeThématique_Descriptions.Items.RemoveAt(SelectionListBox(Num))
                            Next

                            Mode_Sélection_Multiple = Nothing
                            'puis application au labels et listes des suppression
                            Mise_à_jour_Timbres(Choix, NB_IMAGES)
                            Création_Catalogue_Pssl_rapide()
                            FTP_Nom_Catalogue = Collector.résEtg.Name_File_Catalog_Standard
                            If Choix_Lot <> "" And InStr(Choix_Lot, Collector.résEtg.Code_Langue(707)) Then
                                Chargement_Arborescence_Lots_existants()
                            Else
                                Création_Catalogue_Standard_rapide()
                            End If
                            Sélection_Liste = Choix_Combo
                            Création_Bathèse_Catalogue()
                            If ListeThématique.Items.Count <> Nothing Then 'idem : detection premiere case de la liste pour eviter out of range error
                                'trouve l'equivalent pour la selection suivante
                                Choix_Référence = ListeThématique.Items.Item(Conservation_Liste_Combo)
                                ListeThématique.SelectedIndex = Conservation_Liste_Combo
                            Else
                                For Num As Integer = NB_IMAGES_SELECTION To 0 Step -1
                                    ListeImage.SelectedIndex = 0
                                Next
                            End If
                        End If
                End Select
            End If
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Function Image_Liste_Couleur_Fond() As Boolean
        Return ListeImage.BackColor = Couleur_Fond_Colorl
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
        If Texte_Temp3 <> "" Then Légende_Catalogue.Text = Texte_Temp3 ' verification de la non-vacuité du message à restaurer
    End Sub
    Private Sub Double_Clic_sur_Cadre(ByVal e As Object, ByVal o As EventArgs)
        Légende_Catalogue.Text = Texte_Temp7 'restauration du texte du label cadre dans le cadre de catalogue
    End Sub
    Private Sub Ouverture_lien_IE(ByVal e As Object, ByVal o As EventArgs) 'Ouverture du lien cas IE (Internet explorer)
        Bouton_Générer_Catalogue.Enabled = False : Bouton_FTP.Enabled = False
        Début_Catalogue.SaveFile(Dossier_Appli & Collector.résEtg.Code_Langue(124), RichTextBoxStreamType.RichText) 'sauvegarde de la page de l'interface
        IE_lecture.BringToFront() 'va devant pour lecture du catalogue
        IE_lecture.Navigate(New Uri(Lien_IE))
    End Sub
    Private Sub Ouverture_lien_Interface(ByVal e As Object, ByVal o As EventArgs) 'Ouverture du lien cas interface
        Bouton_Générer_Catalogue.Enabled = True : Bouton_FTP.Enabled = True
        IE_lecture.Navigate(New Uri(Collector.résEtg.Code_Langue(247)))
        Début_Catalogue.BringToFront()
        Try
            Début_Catalogue.LoadFile(Dossier_Appli & Collector.résEtg.Code_Langue(124))
        Catch ex As Exception ' erreur si le doc n'a pas été trouvé
            Dim Code_Erreur As Exception = ex
        End Try
    End Sub
    Private Sub Effacement_Ligne_Message(ByVal e As Object, ByVal o As EventArgs)
        Texte_Temp6 = Fenêtre_Message.Text
        Fenêtre_Message.Text = Collector.résEtg.Code_Langue(135) & Palette_Infobulles.GetToolTip(e).Replace(Collector.résEtg.Code_Langue(886), "")
    End Sub
    Private Sub Remise_en_place_Message(ByVal e As Object, ByVal o As EventArgs)
        Fenêtre_Message.Text = Texte_Temp6
    End Sub
    Private Sub Ouverture_palette_informations(ByVal e As Object, ByVal o As EventArgs) 'ouverture du panneau d'information à l'entrée de la souris sur le menu
        Panel_info.Visible = True
    End Sub
    Private Sub Fermeture_palette_Information(ByVal e As Object, ByVal o As Windows.Forms.MouseEventArgs) ' detection du passage trop large da la souris au dessus du menu
        If Not ((o.X > 5) And (o.X < 195) And (o.Y > 5) And (o.Y < 545)) Then Panel_info.Visible = False
    End Sub
    Private Sub Remise_en_place_Info(ByVal e As Object, ByVal o As EventArgs)
        Information_Catalogue_Personnalisé.Text = Texte_Temp5
    End Sub
    Private Sub Effacement_Ligne_Information(ByVal e As Object, ByVal o As EventArgs)
        Texte_Temp5 = Information_Catalogue_Personnalisé.Text
        Information_Catalogue_Personnalisé.Text = Palette_Infobulles.GetToolTip(e).Replace(Collector.résEtg.Code_Langue(886), "")
    End Sub
    Private Sub Effacement_Ligne_Légende(ByVal e As Object, ByVal o As EventArgs)
        Texte_Temp3 = Légende_Catalogue.Text 'copie du message de la listegauche 
        Légende_Catalogue.Font = New Font(Texte_Description.Font, FontStyle.Regular) 'retour à la police normal
        Légende_Catalogue.ForeColor = Color.Black
        Légende_Catalogue.Text = Palette_Infobulles.GetToolTip(e).Replace(Collector.résEtg.Code_Langue(886), "")
    End Sub
    Private Sub Lien(ByVal e As Object, ByVal o As System.Windows.Forms.LinkClickedEventArgs) 'vérification du lien entrant ou sortant de la page pour ajout de www si besoin 
        Try
            Dim streLink As Object = o.LinkText
            If InStr(streLink.ToString, Collector.résEtg.Code_Langue(246)) = Nothing Then streLink = Collector.résEtg.Code_Langue(246) + streLink
            System.Diagnostics.Process.Start(streLink)
        Catch exp As Exception
        End Try
    End Sub
    Private Sub Surcouche_TxtBox(ByVal e As Object, ByVal o As EventArgs)
        Catalogue_Changé = True
        If ListeTimbres.SelectedItems.Count = 1 Then
            Texte_Description.Text = Collector.résEtg.Code_Langue(849) & Str(Sélection_Liste) & Collector.résEtg.Code_Langue(855)
        Else
            Texte_Description.Text = Collector.résEtg.Code_Langue(852) & ListeTimbres.SelectedItems.Count & Collector.résEtg.Code_Langue(854)
        End If
    End Sub
    Private Sub Surcouche_TxtBox_2(ByVal e As Object, ByVal o As EventArgs)
        Catalogue_Changé = True
        If ListeTimbres.SelectedItems.Count = 1 Then
            Texte_Description.Text = Collector.résEtg.Code_Langue(849) & Str(Sélection_Liste) & Collector.résEtg.Code_Langue(856)
        Else
            Texte_Description.Text = Collector.résEtg.Code_Langue(852) & ListeTimbres.SelectedItems.Count & Collector.résEtg.Code_Langue(857)
        End If
    End Sub

End Class
