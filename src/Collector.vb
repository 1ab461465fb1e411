<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Disposing this container disposes every component added to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ' Contrôles déclarés pour le code qui les lit (démarrage, fermeture et zones jointes).
    Friend WithEvents LabelDLL As System.Windows.Forms.Label
    Friend WithEvents TitreClient As System.Windows.Forms.Label
    Friend WithEvents Label_Mode_Utilisation As System.Windows.Forms.Label
    Friend WithEvents Imprimeur_Compte As System.Windows.Forms.TextBox
    Friend WithEvents Lab_GoogleFTP As System.Windows.Forms.Label
    Friend WithEvents Titre_Base As System.Windows.Forms.Label
    Friend WithEvents Path_Base As System.Windows.Forms.TextBox
    Friend WithEvents Web_Moyen As System.Windows.Forms.TextBox
    Friend WithEvents Web_Autre As System.Windows.Forms.TextBox
    Friend WithEvents Lab_Evol2 As System.Windows.Forms.Label
    Friend WithEvents Lab_Pays As System.Windows.Forms.Label
    Friend WithEvents 뀩꿮 As System.Windows.Forms.Label
    Friend WithEvents 뀀뀧 As System.Windows.Forms.Button
    Friend WithEvents Bloquer As System.Windows.Forms.Panel
    Friend WithEvents CheckBlocage As System.Windows.Forms.CheckBox
    Friend WithEvents Couleur_Moyen As System.Windows.Forms.CheckBox
    Friend WithEvents Check_Date_Moy As System.Windows.Forms.CheckBox
    Friend WithEvents Check_Date_Autre As System.Windows.Forms.CheckBox
    Friend WithEvents Check_Value_Moy As System.Windows.Forms.CheckBox
    Friend WithEvents Check_SeNePas As System.Windows.Forms.CheckBox
    Friend WithEvents 꿒뀴 As System.Windows.Forms.CheckBox
    Friend WithEvents Check1 As System.Windows.Forms.CheckBox
    Friend WithEvents Check2 As System.Windows.Forms.CheckBox
    Friend WithEvents Check3 As System.Windows.Forms.CheckBox
    Friend WithEvents Check4 As System.Windows.Forms.CheckBox
    Friend WithEvents Check5 As System.Windows.Forms.CheckBox
    Friend WithEvents Check6 As System.Windows.Forms.CheckBox
    Friend WithEvents Check7 As System.Windows.Forms.CheckBox
    Friend WithEvents Check8 As System.Windows.Forms.CheckBox
    Friend WithEvents Check_NO As System.Windows.Forms.CheckBox
    Friend WithEvents Check_Pos_Neg As System.Windows.Forms.CheckBox
    Friend WithEvents Check_Num_Moyen As System.Windows.Forms.CheckBox
    Friend WithEvents Check_Perforation As System.Windows.Forms.CheckBox
    Friend WithEvents Ch_Filigrane_MC As System.Windows.Forms.CheckBox
    Friend WithEvents Check_Fluo_MC As System.Windows.Forms.CheckBox
    Friend WithEvents Langue_Periode As System.Windows.Forms.TextBox
    Friend WithEvents Recup_Val_Moy_Annee As System.Windows.Forms.TextBox
    Friend WithEvents Recup_Val_Moy As System.Windows.Forms.TextBox
    Friend WithEvents Recup_Série_Moy As System.Windows.Forms.TextBox
    Friend WithEvents Recup_Val_Moy_Year_Autre As System.Windows.Forms.TextBox
    Friend WithEvents Recup_Val_Moy_Aut As System.Windows.Forms.TextBox
    Friend WithEvents Recup_Coin_Aut As System.Windows.Forms.TextBox
    Friend WithEvents Recup_Val_Period_Aut As System.Windows.Forms.TextBox
    Friend WithEvents Recup_Onglet As System.Windows.Forms.TextBox
    Friend WithEvents Recup_Coin_Moy As System.Windows.Forms.NumericUpDown
    Friend WithEvents Recup_Coin_Lig_Moy As System.Windows.Forms.NumericUpDown
    Friend WithEvents Check_Onglet As System.Windows.Forms.ComboBox
    Friend WithEvents 꿒꿾 As System.Windows.Forms.ComboBox
    Friend WithEvents Langue_Gravures As System.Windows.Forms.ComboBox
    Friend WithEvents Bloc_Gravures As System.Windows.Forms.Panel
    Friend WithEvents Label_Album As System.Windows.Forms.Label
    Friend WithEvents Check_All_Value_Click As System.Windows.Forms.Button
    Friend WithEvents Recup_Ciel As System.Windows.Forms.PictureBox
    Friend WithEvents AperçuFondEcran As System.Windows.Forms.PictureBox
    Friend WithEvents WebBrowser1 As System.Windows.Forms.TextBox
    Friend WithEvents Timer_MAJFTP As System.Windows.Forms.Timer
    Friend WithEvents Timer_MAJGamme As System.Windows.Forms.Timer
    Friend WithEvents BéquilleGamme As System.Windows.Forms.Timer
    Friend WithEvents Désactivation_Gammes As System.Windows.Forms.Timer
    Friend WithEvents Photo_Primaire As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ListTemp As System.Windows.Forms.ListBox
    Friend WithEvents ListLibrairie As System.Windows.Forms.ListBox
    Friend WithEvents ListComplémentaire As System.Windows.Forms.ListBox
    Friend WithEvents Cocher_Feuille As System.Windows.Forms.ComboBox
    Friend WithEvents WorkSheet As System.Windows.Forms.Button
    Friend WithEvents Label_ListeTimbresInfoOrigine As System.Windows.Forms.Label
    Friend WithEvents Commentaire3TB As System.Windows.Forms.TextBox
    Friend WithEvents Nombre_Lot As System.Windows.Forms.Label
    Friend WithEvents Nombre_Timbre As System.Windows.Forms.Label
    Friend WithEvents Total_Timbre As System.Windows.Forms.Label
    Friend WithEvents Lots_Pays As System.Windows.Forms.ComboBox
    Friend WithEvents Lot_Desc As System.Windows.Forms.ComboBox
    Friend WithEvents Dates As System.Windows.Forms.ComboBox
    Friend WithEvents codeLot As System.Windows.Forms.ComboBox
    Friend WithEvents historiquePays As System.Windows.Forms.ComboBox
    Friend WithEvents Historique_Filtre As System.Windows.Forms.Button
    Friend WithEvents Cadre_Historique As System.Windows.Forms.Panel
    Friend WithEvents Btn_Annul_Depot As System.Windows.Forms.Button
    Friend WithEvents Texte_NumeroLot As System.Windows.Forms.TextBox
    Friend WithEvents 뀀뀊 As System.Windows.Forms.Label
    Friend WithEvents 뀩뀘 As System.Windows.Forms.Label
    Friend WithEvents TexteTotaux As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxClasseurAlbums As System.Windows.Forms.ComboBox
    Friend WithEvents lblPathFTP As System.Windows.Forms.TextBox
    Friend WithEvents txtFTPCreerDossier As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBarFTP As System.Windows.Forms.ProgressBar
    Friend WithEvents lblnb1ma As System.Windows.Forms.Label
    Friend WithEvents btnEnvoiFTP As System.Windows.Forms.Button
    Friend WithEvents CB_Display As System.Windows.Forms.ComboBox
    Friend WithEvents Txt_Couper As System.Windows.Forms.TextBox
    Friend WithEvents Txt_Coller As System.Windows.Forms.TextBox
    Friend WithEvents Commentaire2TB As System.Windows.Forms.TextBox
    Friend WithEvents CommentateurTB As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_Appréciateur As System.Windows.Forms.GroupBox
    Friend WithEvents Lab_Titre As System.Windows.Forms.Label
    Friend WithEvents lblProgInfo As System.Windows.Forms.Label
    Friend WithEvents GroupBox_Zoom As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_Images As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox_Affichage As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox_FormulePrix As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Affichage_Images As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Images_Selection As System.Windows.Forms.CheckBox
    Friend WithEvents ListBox_Libre As System.Windows.Forms.ListBox
    Friend WithEvents TextBox_Nombre_Annees_Lots_Choisis As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Nombre_Pays_Lots_Choisis As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Choix_Pays_Lots_Manuscrit As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox_ListeTimbres_Page As System.Windows.Forms.GroupBox
    Friend WithEvents Button_AjouterTimbres As System.Windows.Forms.Button
    Friend WithEvents SizeImg As System.Windows.Forms.Label
    Friend WithEvents CoulTemplate As System.Windows.Forms.Label
    Friend WithEvents Btn_NEW_Collec As System.Windows.Forms.Button
    Friend WithEvents Btn_EDIT_Collec As System.Windows.Forms.Button
    Friend WithEvents Btn_DEL_Collec As System.Windows.Forms.Button
    Friend WithEvents Nb_Cat As System.Windows.Forms.Label
    Friend WithEvents Pnl_Export As System.Windows.Forms.Panel
    Friend WithEvents Comptes_Rendus As System.Windows.Forms.ComboBox
    Friend WithEvents LabelPays_Trouvés As System.Windows.Forms.Label
    Friend WithEvents GroupBoxFormat As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxTypeAlbum As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxContenu As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxLettre As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxAnnée As System.Windows.Forms.GroupBox
    Friend WithEvents LabelAlbum_Pays_Trouvé As System.Windows.Forms.Label
    Friend WithEvents ComboBoxAlbum_Série As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxAlbum_Type As System.Windows.Forms.ComboBox
    Friend WithEvents BoutonSupprimerCelluleAlbum As System.Windows.Forms.Button
    Friend WithEvents BoutonLancerTéléchargement As System.Windows.Forms.Button
    Friend WithEvents Cpt_Info_1_Tb As System.Windows.Forms.TextBox
    Friend WithEvents Descriptif_tsr_num_Tb As System.Windows.Forms.TextBox
    Friend WithEvents Objet_image_tb As System.Windows.Forms.TextBox
    Friend WithEvents Objet_ima_Tsr As System.Windows.Forms.Label
    Friend WithEvents Caractéristiques_Timbre_rtb As System.Windows.Forms.RichTextBox
    Friend WithEvents Nombre_Pays As System.Windows.Forms.Label
    Friend WithEvents Choix_Archive As System.Windows.Forms.TextBox
    Friend WithEvents Recto_Verso As System.Windows.Forms.TextBox
    Friend WithEvents Denomination As System.Windows.Forms.TextBox
    Friend WithEvents Choix_Denomination As System.Windows.Forms.ComboBox
    Friend WithEvents Num_Denomination As System.Windows.Forms.TextBox
    Friend WithEvents Bouton_RAZ As System.Windows.Forms.Button
    Friend WithEvents Mode_Recherche As System.Windows.Forms.ComboBox
    Friend WithEvents Titres As System.Windows.Forms.Label
    Friend WithEvents By_Materiaux As System.Windows.Forms.ComboBox
    Friend WithEvents Lots_Recherche As System.Windows.Forms.ComboBox
    Friend WithEvents Filtre_Theme As System.Windows.Forms.CheckBox
    Friend WithEvents Filtre_Materiau As System.Windows.Forms.CheckBox
    Friend WithEvents Filtre_Filigrane As System.Windows.Forms.CheckBox
    Friend WithEvents Bouton_Catalogue As System.Windows.Forms.Button
    Friend WithEvents Valider_Pays_Lots As System.Windows.Forms.Button
    Friend WithEvents PictureEnvelopes As System.Windows.Forms.PictureBox
    Friend WithEvents PictEtape6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictSurImage As System.Windows.Forms.PictureBox
    Friend WithEvents LogoSlide As System.Windows.Forms.PictureBox
    Friend WithEvents PictureTimbre As System.Windows.Forms.PictureBox
    Friend WithEvents PictureFiche As System.Windows.Forms.PictureBox
    Friend WithEvents PictureScan As System.Windows.Forms.PictureBox
    Friend WithEvents LabelPicture As System.Windows.Forms.Label
    Friend WithEvents LabelMMEtape6 As System.Windows.Forms.Label
    Friend WithEvents LblCombo2 As System.Windows.Forms.Label
    Friend WithEvents PaysComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PaysBox As System.Windows.Forms.TextBox
    Friend WithEvents CodePaysComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ListCodePays As System.Windows.Forms.TextBox
    Friend WithEvents TypeEnvComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FormatEnvComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Reference As System.Windows.Forms.TextBox
    Friend WithEvents TextCote As System.Windows.Forms.TextBox
    Friend WithEvents TextNbEx As System.Windows.Forms.TextBox
    Friend WithEvents LibelleBox As System.Windows.Forms.TextBox
    Friend WithEvents TBCondir As System.Windows.Forms.TextBox
    Friend WithEvents tbfdpInter As System.Windows.Forms.TextBox
    Friend WithEvents tbPrixBox As System.Windows.Forms.TextBox
    Friend WithEvents TextNbPho As System.Windows.Forms.TextBox
    Friend WithEvents TextSalcode As System.Windows.Forms.TextBox
    Friend WithEvents SiteEbay As System.Windows.Forms.TextBox
    Friend WithEvents tbPrixBox1 As System.Windows.Forms.TextBox
    Friend WithEvents LotBox As System.Windows.Forms.TextBox
    Friend WithEvents ListCdProduto As System.Windows.Forms.TextBox
    Friend WithEvents TextEcheance As System.Windows.Forms.TextBox
    Friend WithEvents List_Perso_Supp_Desc As System.Windows.Forms.TextBox
    Friend WithEvents List_Perso_On_Him As System.Windows.Forms.TextBox
    Friend WithEvents List_Perso_Photos As System.Windows.Forms.TextBox
    Friend WithEvents FormatPieceComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents LotComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents LastLotComboBox As System.Windows.Forms.TextBox
    Friend WithEvents TextNumero As System.Windows.Forms.TextBox
    Friend WithEvents TextPoids As System.Windows.Forms.TextBox
    Friend WithEvents TextDimensions As System.Windows.Forms.TextBox
    Friend WithEvents TextEtat As System.Windows.Forms.TextBox
    Friend WithEvents TextFiligrane As System.Windows.Forms.TextBox
    Friend WithEvents TextCouleur As System.Windows.Forms.TextBox
    Friend WithEvents CheckROK As System.Windows.Forms.CheckBox
    Friend WithEvents CheckMAC As System.Windows.Forms.CheckBox
    Friend WithEvents CheckHOK As System.Windows.Forms.CheckBox
    Friend WithEvents List_Del_Gen_Desc As System.Windows.Forms.ComboBox
    Friend WithEvents List_Gen_Degr_Desc As System.Windows.Forms.ComboBox
    Friend WithEvents List_Gen_Tri_Desc As System.Windows.Forms.ComboBox
    Friend WithEvents BoutonExcel As System.Windows.Forms.Button
    Friend WithEvents Generation_Courriers_Timbres As System.Windows.Forms.Panel
    Friend WithEvents Generation_HTML As System.Windows.Forms.Panel
    Friend WithEvents Generation_Ebay As System.Windows.Forms.Panel
    Friend WithEvents Label_Chr_non_acceptes As System.Windows.Forms.Label
    Friend WithEvents 꿾 As System.Windows.Forms.Button
    Friend WithEvents 뀬 As System.Windows.Forms.Button
    Friend WithEvents 뀩뀪 As System.Windows.Forms.ComboBox
    Friend WithEvents 뀩뀸 As System.Windows.Forms.Button
    Friend WithEvents btnExploreFTP As System.Windows.Forms.Button
    Friend WithEvents btnVisualiseFTP As System.Windows.Forms.Button
    Friend WithEvents btnStopFTP As System.Windows.Forms.Button
    Friend WithEvents btnCopieFTP As System.Windows.Forms.Button
    Friend WithEvents pbxImageFTP As System.Windows.Forms.PictureBox
    Friend WithEvents txtSujet As System.Windows.Forms.TextBox
    Friend WithEvents txtCorps As System.Windows.Forms.TextBox
    Friend WithEvents BtnCopieSuite As System.Windows.Forms.Button
    Friend WithEvents btnGenerateConnect As System.Windows.Forms.Button
    Friend WithEvents txtCorpsConnect As System.Windows.Forms.TextBox
    Friend WithEvents txtNbAffaire As System.Windows.Forms.TextBox
    Friend WithEvents ComboLot As System.Windows.Forms.ComboBox
    Friend WithEvents ComboFranchisePostale As System.Windows.Forms.ComboBox
    Friend WithEvents ListeChoixPays As System.Windows.Forms.ListBox
    Friend WithEvents ListeChoixLots As System.Windows.Forms.ListBox
    Friend WithEvents ListeChoixRéférences As System.Windows.Forms.ListBox
    Friend WithEvents ListeLots As System.Windows.Forms.ListBox
    Friend WithEvents ListeCatégories As System.Windows.Forms.ListBox
    Friend WithEvents ListeTimbres As System.Windows.Forms.ListBox
    Friend WithEvents ComboTypeRecherche As System.Windows.Forms.ComboBox
    Friend WithEvents TexteNomLot As System.Windows.Forms.TextBox
    Friend WithEvents LabelInfoRecherche As System.Windows.Forms.Label
    Friend WithEvents RechercheAlbums As System.Windows.Forms.GroupBox
    Friend WithEvents TabsAlbums As System.Windows.Forms.TabControl
    Friend WithEvents ListeTimbresCataloguesTrouvés As System.Windows.Forms.ListBox
    Friend WithEvents BoutonsSelectionneTout As System.Windows.Forms.Button
    Friend WithEvents FiltresListeTimbresTrouvés As System.Windows.Forms.ComboBox
    Friend WithEvents GroupeOptionsTri As System.Windows.Forms.GroupBox
    Friend WithEvents GroupeOptionsRecherche As System.Windows.Forms.GroupBox
    Friend WithEvents GroupeOptionsAffichage As System.Windows.Forms.GroupBox
    Friend WithEvents GroupeAffichageOngletFichesTimbre As System.Windows.Forms.GroupBox
    Friend WithEvents BoutonEnregistrer As System.Windows.Forms.Button
    Friend WithEvents Separate_WinTabPageRechercheAvancée As System.Windows.Forms.Panel
    Friend WithEvents Bouton_Recherche As System.Windows.Forms.Button
    Friend WithEvents TabsPropriétés As System.Windows.Forms.TabControl
    Friend WithEvents CochesOngletsPays As System.Windows.Forms.CheckedListBox
    Friend WithEvents FiltresListeTimbresAffichés_Disposition_Globale_Modèles As System.Windows.Forms.ComboBox
    Friend WithEvents Bouton_Afficher_Masquer_Tous_Descriptions_Timbres As System.Windows.Forms.Button
    Friend WithEvents Bouton_Afficher_Masquer_Toutes_Opt_Affichage As System.Windows.Forms.Button
    Friend WithEvents Bouton_Liste_Pays As System.Windows.Forms.Button
    Friend WithEvents ListBoxFiltresAffichage As System.Windows.Forms.ListBox
    Friend WithEvents MenuLots As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuLots_Catégorie As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLots_Sélection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLots_Modifier As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLots_OuvrirFichier As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLots_FichierOption1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLots_FichierOption2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLots_Option01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLots_Option02 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLots_Option03 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLots_Option04 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLots_Option05 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLots_Option06 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLots_Option07 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLots_Option08 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLots_Option09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLots_Option10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLots_Option11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuChoix As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuChoix_Principal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuChoix_Option1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuChoix_Option2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuChoix_Catégorie As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTimbres As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuTimbres_Principal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTimbres_Option01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTimbres_Option02 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTimbres_Option03 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTimbres_Option04 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTimbres_Option05 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTimbres_Option06 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTimbres_Option07 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTimbres_Option08 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTimbres_Option09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTimbres_Option10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTimbres_Option11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTimbres_Option12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTimbres_Option13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTimbres_Option14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTimbres_Option15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Ajouter_Catalogue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Catalogue As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Menu_Option_Lot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox_TexteDescrMini_1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_TexteDescrMini_2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_TexteDescrMini_3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNom_Img_Precedente As System.Windows.Forms.TextBox
    Friend WithEvents Txt_Nom_Lagom As System.Windows.Forms.TextBox
    Friend WithEvents Txt_Nom_Image As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Nom_Image As System.Windows.Forms.Label
    Friend WithEvents LabelCompt As System.Windows.Forms.Label
    Friend WithEvents List_Timbres As System.Windows.Forms.ListBox
    Friend WithEvents ComboBoxListArticles As System.Windows.Forms.ComboBox
    Friend WithEvents Half_Image As System.Windows.Forms.PictureBox
    Friend WithEvents Button_Supprimer_Image As System.Windows.Forms.Button
    Friend WithEvents Button_Création_Nouvelle_Page As System.Windows.Forms.Button
    Friend WithEvents ButtonEnregistrer__TextDescriMini As System.Windows.Forms.Button
    Friend WithEvents Critere1 As System.Windows.Forms.Label
    Friend WithEvents Critere2 As System.Windows.Forms.Label
    Friend WithEvents Critere3 As System.Windows.Forms.Label
    Friend WithEvents Recherche_type As System.Windows.Forms.Label
    Friend WithEvents combo_item As System.Windows.Forms.ComboBox
    Friend WithEvents Panel_Onglet1_01 As System.Windows.Forms.Panel
    Friend WithEvents AjoutTimbre_Principal_Symbol_Combobox As System.Windows.Forms.ComboBox
    Friend WithEvents AjoutTimbre_Perfor_Pays_Text As System.Windows.Forms.ComboBox
    Friend WithEvents AjoutTimbre_Principal_AutreAdmin_Text As System.Windows.Forms.TextBox
    Friend WithEvents AjoutTimbre_Principal_Symbol_Label As System.Windows.Forms.Label
    Friend WithEvents AjoutTimbre_Principal_Denomination_Label As System.Windows.Forms.Label
    Friend WithEvents AjoutTimbre_Principal_Annee_Label As System.Windows.Forms.Label
    Friend WithEvents FicheTimbre_Principal_Pays_Combobox As System.Windows.Forms.ComboBox
    Friend WithEvents FicheTimbre_Principal_Adminis_Combobox As System.Windows.Forms.ComboBox
    Friend WithEvents ModifForm_Principal_Pays_Combobox As System.Windows.Forms.ComboBox
    Friend WithEvents ModifForm_Principal_Symbol_Combobox As System.Windows.Forms.ComboBox
    Friend WithEvents MultiObjetit_Principal_Symbol_Combobox As System.Windows.Forms.ComboBox
    Friend WithEvents FormMultiObjet_Echange_Pays As System.Windows.Forms.ComboBox
    Friend WithEvents FormMultiObjet_Cadeau_Pays_Combobox As System.Windows.Forms.ComboBox
    Friend WithEvents FormMultiObjet_Obl_Pays_Combobox As System.Windows.Forms.ComboBox
    Friend WithEvents FormMultiObjet_Obl_Titre_Combobox As System.Windows.Forms.ComboBox
    Friend WithEvents FormMultiObjet_Obl_Pays_Label As System.Windows.Forms.Label
    Friend WithEvents FormMultiObjet_Obl_Pays_Text As System.Windows.Forms.TextBox
    Friend WithEvents FormMultiObjet_Obl_Valider_Button As System.Windows.Forms.Button
    Friend WithEvents RechercheOnglet_Principal_Pays_Combobox As System.Windows.Forms.ComboBox
    Friend WithEvents RechercheOnglet_Principal_Symbol_Combobox As System.Windows.Forms.ComboBox
    Friend WithEvents CB_Mode_Tri As System.Windows.Forms.ComboBox
    Friend WithEvents Chemin_Photographie As System.Windows.Forms.Label
    Friend WithEvents Référence_affichée As System.Windows.Forms.Label
    Friend WithEvents Catalogue As System.Windows.Forms.Label
    Friend WithEvents Catalogues As System.Windows.Forms.Label
    Friend WithEvents Informations_sur_les_objects_catalogués_total As System.Windows.Forms.Label
    Friend WithEvents Informations_sur_la_cotation As System.Windows.Forms.Label
    Friend WithEvents Informations_sur_les_objects_en_feuilles_total As System.Windows.Forms.Label
    Friend WithEvents Informations_sur_la_valeur As System.Windows.Forms.Label
    Friend WithEvents Informations_sur_les_exemplaires_en_feuille_déclarés As System.Windows.Forms.Label
    Friend WithEvents Informations_sur_la_cotation_déclarée As System.Windows.Forms.Label
    Friend WithEvents Texte_Description As System.Windows.Forms.Label
    Friend WithEvents Information_Catalogue_Personnalisé As System.Windows.Forms.Label
    Friend WithEvents Cadre_Type_de_document As System.Windows.Forms.Panel
    Friend WithEvents Panel_info As System.Windows.Forms.Panel
    Friend WithEvents Choix_Modèle_Catalogue As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Lst_Catalogue As System.Windows.Forms.ListBox
    Friend WithEvents Cbo_Tri As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_Apercu As System.Windows.Forms.Label
    Friend WithEvents Emplacement_Photo As System.Windows.Forms.Label
    Friend WithEvents Palette_Créateur As System.Windows.Forms.PictureBox
    Friend WithEvents LabelGenerationBulk As System.Windows.Forms.Label
    Friend WithEvents DLEncours As System.Windows.Forms.Label
    Friend WithEvents CancelButton2 As System.Windows.Forms.Button
    Friend WithEvents AlerteLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox_ToutVoir As System.Windows.Forms.CheckBox
    Friend WithEvents Label_etat_edition As System.Windows.Forms.Label
    Friend WithEvents nbr_pays_lot_edit As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label123 As System.Windows.Forms.Label
    Friend WithEvents Label124 As System.Windows.Forms.Label
    Friend WithEvents Choix_Pays_Collec As System.Windows.Forms.ListBox
    Friend WithEvents Lot_Collec As System.Windows.Forms.ListBox
    Friend WithEvents Choix_edition_sort As System.Windows.Forms.ListBox
    Friend WithEvents Liste_actualites As System.Windows.Forms.ListBox
    Friend WithEvents Liste_actualites_valeurs As System.Windows.Forms.ListBox
    Friend WithEvents Choix_edition_lot As System.Windows.Forms.ListBox
    Friend WithEvents Choix_edition_lot_lecture As System.Windows.Forms.ListBox
    Friend WithEvents Choix_edition_lot_pays As System.Windows.Forms.ListBox
    Friend WithEvents Choix_edition_lot_sort As System.Windows.Forms.ListBox
    Friend WithEvents Pays_de_edit As System.Windows.Forms.ListBox
    Friend WithEvents Choix_edition_pays As System.Windows.Forms.ListBox
    Friend WithEvents Choix_edition_tri As System.Windows.Forms.ListBox
    Friend WithEvents Actualite_cherchee As System.Windows.Forms.ListBox
    Friend WithEvents Actualite_affectee As System.Windows.Forms.ListBox
    Friend WithEvents Edition_pays_a_affecter As System.Windows.Forms.ListBox
    Friend WithEvents Choix_pays_new_actu As System.Windows.Forms.ListBox
    Friend WithEvents Action_choisie As System.Windows.Forms.ListBox
    Friend WithEvents Choix_Edition As System.Windows.Forms.ListBox
    Friend WithEvents Annuaire_affiche As System.Windows.Forms.DataGridView
    Friend WithEvents Message_copie As System.Windows.Forms.Label
    Friend WithEvents Historique_Lot_Choisi As System.Windows.Forms.Label
    Friend WithEvents Pays_Collectes As System.Windows.Forms.Label
    Friend WithEvents Pays_indicatif_choisi As System.Windows.Forms.Label
    Friend WithEvents Lot_indicatif_choisi As System.Windows.Forms.Label
    Friend WithEvents Choix_Action As System.Windows.Forms.Label
    Friend WithEvents Choix_Sort_Historique As System.Windows.Forms.Label
    Friend WithEvents Choix_pays_et_indicatifs_Historique As System.Windows.Forms.Label
    Friend WithEvents Tout_cocher_button As System.Windows.Forms.Button
    Friend WithEvents Choix_pays_et_indicatifs_button As System.Windows.Forms.Button
    Friend WithEvents Choix_Pays_Historique As System.Windows.Forms.ComboBox
    Friend WithEvents edit_ordre_special As System.Windows.Forms.PictureBox
    Friend WithEvents edit_ordre_pays As System.Windows.Forms.PictureBox
    Friend WithEvents edit_ordre_lot As System.Windows.Forms.PictureBox
    Friend WithEvents LEcrire As System.Windows.Forms.Label
    Friend WithEvents LPays As System.Windows.Forms.Label
    Friend WithEvents Time60 As System.Windows.Forms.Label
    Friend WithEvents Panel_Progress As System.Windows.Forms.Panel
    Friend WithEvents ProgressExcel As System.Windows.Forms.ProgressBar
    Friend WithEvents Etat_Progres As System.Windows.Forms.Label
    Friend WithEvents GroupBox_Reporting As System.Windows.Forms.GroupBox
    Friend WithEvents LabelBox_Reporting As System.Windows.Forms.Label
    Friend WithEvents Classeur_Choix_Annee_Ind As System.Windows.Forms.Label
    Friend WithEvents Ligne_Lot As System.Windows.Forms.Label
    Friend WithEvents Classeur_Choix_Lot_Type As System.Windows.Forms.ComboBox
    Friend WithEvents Panel_ListePays As System.Windows.Forms.Panel
    Friend WithEvents Classeur_Choix_Parfait As System.Windows.Forms.ListBox
    Friend WithEvents Classeur_Choix_Phila As System.Windows.Forms.ListBox
    Friend WithEvents Classeur_Choix_Bloc As System.Windows.Forms.ListBox
    Friend WithEvents Classeur_Choix_Encart As System.Windows.Forms.ListBox
    Friend WithEvents Classeur_Choix_Divers As System.Windows.Forms.ListBox
    Friend WithEvents Choix_Thematique1 As System.Windows.Forms.ListBox
    Friend WithEvents Classeur_Choix_Thematique As System.Windows.Forms.ListBox
    Friend WithEvents Choix_Thematique_Lot As System.Windows.Forms.DataGridView
    Friend WithEvents Album_Dossier_mc As System.Windows.Forms.PictureBox
    Friend WithEvents Image_Classeur_Timbre_MC As System.Windows.Forms.PictureBox
    Friend WithEvents Image_Classeur_Timbre_Phila As System.Windows.Forms.PictureBox
    Friend WithEvents Image_Classeur_Timbre_Artiste As System.Windows.Forms.PictureBox
    Friend WithEvents Image_Classeur_Timbre_Pays As System.Windows.Forms.PictureBox
    Friend WithEvents Affichage_Maj As System.Windows.Forms.Label
    Friend WithEvents Album_demosaic_Label As System.Windows.Forms.Label
    Friend WithEvents Classeur_Album_Dossier As System.Windows.Forms.ListBox
    Friend WithEvents Afficher_Album_Type As System.Windows.Forms.Panel
    Friend WithEvents Album_pays_parfait_phillatex As System.Windows.Forms.WebBrowser
    Friend WithEvents Album_dossier_demosaic As System.Windows.Forms.WebBrowser
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox_AjusterTaille As System.Windows.Forms.CheckBox
    Friend WithEvents Label_Slideshow As System.Windows.Forms.Label
    Friend WithEvents DIAPO_SUIVANT As System.Windows.Forms.Button
    Friend WithEvents ButtonImageFirst As System.Windows.Forms.Button
    Friend WithEvents ButtonImageLast As System.Windows.Forms.Button
    Friend WithEvents ComboBox_RechercheMotCle As System.Windows.Forms.ComboBox
    Friend WithEvents Label_Encours As System.Windows.Forms.Label
    Friend WithEvents Label_Statut As System.Windows.Forms.Label
    Friend WithEvents Button_ChoixSetup As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label2_3 As System.Windows.Forms.Label
    Friend WithEvents Label2_4 As System.Windows.Forms.Label
    Friend WithEvents Label3_3 As System.Windows.Forms.Label
    Friend WithEvents Label3_4 As System.Windows.Forms.Label
    Friend WithEvents Label5_3 As System.Windows.Forms.Label
    Friend WithEvents Label6_3 As System.Windows.Forms.Label
    Friend WithEvents Label6_4 As System.Windows.Forms.Label
    Friend WithEvents Label6_5 As System.Windows.Forms.Label
    Friend WithEvents Label18_3 As System.Windows.Forms.Label
    Friend WithEvents Lbl_Export As System.Windows.Forms.Label
    Friend WithEvents btn_Recup_Dsq As System.Windows.Forms.Button
    Friend WithEvents Lv_Dossier As System.Windows.Forms.ListBox
    Friend WithEvents Pnl_New As System.Windows.Forms.Panel
    Friend WithEvents Pnl_Mod As System.Windows.Forms.Panel
    Friend WithEvents CBB_DsqPhil As System.Windows.Forms.CheckBox
    Friend WithEvents Mois As System.Windows.Forms.ComboBox
    Friend WithEvents Agent As System.Windows.Forms.ComboBox
    Friend WithEvents Annee As System.Windows.Forms.ComboBox
    Friend WithEvents NbTimbres As System.Windows.Forms.Label
    Friend WithEvents TimbreV As System.Windows.Forms.Label
    Friend WithEvents TimbresLoc As System.Windows.Forms.Label
    Friend WithEvents ProdsV As System.Windows.Forms.Label
    Friend WithEvents PanierMoyen As System.Windows.Forms.Label
    Friend WithEvents CmbPj As System.Windows.Forms.ComboBox
    Friend WithEvents Bouton_VoirPJ As System.Windows.Forms.Button
    Friend WithEvents PJ잠금TBTX As System.Windows.Forms.Label
    Friend WithEvents Button_Filtre As System.Windows.Forms.Button
    Friend WithEvents RadButton1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxGaucheShowCases As System.Windows.Forms.CheckBox
    Friend WithEvents LabelAffichageCases As System.Windows.Forms.Label
    Friend WithEvents DataGridView_Timbres As System.Windows.Forms.DataGridView
    Friend WithEvents ListBox_ImagesScannées As System.Windows.Forms.ListBox
    Friend WithEvents Bouton_Install_Pays As System.Windows.Forms.Button
    Friend WithEvents Liste_Avancement As System.Windows.Forms.ListBox
    Friend WithEvents Lab_Statut As System.Windows.Forms.Label
    Friend WithEvents Btn_Aide As System.Windows.Forms.Button
    Friend WithEvents Lab_Decom_Nb As System.Windows.Forms.Label
    Friend WithEvents Bouton_Recevoir As System.Windows.Forms.Button
    Friend WithEvents ListBox_Areas As System.Windows.Forms.ListBox
    Friend WithEvents ComboBox_Area As System.Windows.Forms.ComboBox
    Friend WithEvents Liste_sources As System.Windows.Forms.ListBox
    Friend WithEvents Liste_libelles As System.Windows.Forms.ListBox
    Friend WithEvents ComboBoxNouveaux As System.Windows.Forms.ComboBox
    Friend WithEvents ListBoxExport As System.Windows.Forms.ListBox
    Friend WithEvents ChkList_Toutes As System.Windows.Forms.ListBox
    Friend WithEvents ChkList_Categories As System.Windows.Forms.ListBox
    Friend WithEvents LAB_STOCK As System.Windows.Forms.Label
    Friend WithEvents Txt_Itm_Lot As System.Windows.Forms.TextBox
    Friend WithEvents RichTextBox_ARTICLES As System.Windows.Forms.RichTextBox
    Friend WithEvents Grille_Vente As System.Windows.Forms.DataGridView
    Friend WithEvents List_images As System.Windows.Forms.DataGridView
    Friend WithEvents Var_Img As System.Windows.Forms.PictureBox
    ' Fin des contrôles déclarés.

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Onglets = New System.Windows.Forms.TabControl()
        Me.TabPageAccueil = New System.Windows.Forms.TabPage()
        Me.TabPageCatalogue = New System.Windows.Forms.TabPage()
        Me.TabPage_Timbre = New System.Windows.Forms.TabPage()
        Me.TabPageAlbums = New System.Windows.Forms.TabPage()
        Me.TabPageRecherches = New System.Windows.Forms.TabPage()
        Me.TabPageAide = New System.Windows.Forms.TabPage()
        Me.TabPageBudget = New System.Windows.Forms.TabPage()
        Me.TabPagePartager = New System.Windows.Forms.TabPage()
        Me.TabPageRetoucher = New System.Windows.Forms.TabPage()
        Me.TabPageImport = New System.Windows.Forms.TabPage()
        Me.Label_ExportMC = New System.Windows.Forms.Label()
        Me.LabelDLL = New System.Windows.Forms.Label()
        Me.TitreClient = New System.Windows.Forms.Label()
        Me.Label_Mode_Utilisation = New System.Windows.Forms.Label()
        Me.TextBox_Evaluation = New System.Windows.Forms.TextBox()
        Me.Imprimeur_Compte = New System.Windows.Forms.TextBox()
        Me.Lab_GoogleFTP = New System.Windows.Forms.Label()
        Me.CheckBox_Hors_Connexion = New System.Windows.Forms.CheckBox()
        Me.Titre_Base = New System.Windows.Forms.Label()
        Me.Path_Base = New System.Windows.Forms.TextBox()
        Me.Web_Moyen = New System.Windows.Forms.TextBox()
        Me.Web_Autre = New System.Windows.Forms.TextBox()
        Me.Lab_Evol2 = New System.Windows.Forms.Label()
        Me.Lab_Pays = New System.Windows.Forms.Label()
        Me.뀩꿮 = New System.Windows.Forms.Label()
        Me.뀀뀧 = New System.Windows.Forms.Button()
        Me.WebCDCollector = New System.Windows.Forms.WebBrowser()
        Me.RichTextBox = New System.Windows.Forms.RichTextBox()
        Me.Bloquer = New System.Windows.Forms.Panel()
        Me.CheckBlocage = New System.Windows.Forms.CheckBox()
        Me.Couleur_Moyen = New System.Windows.Forms.CheckBox()
        Me.Check_Date_Moy = New System.Windows.Forms.CheckBox()
        Me.Check_Date_Autre = New System.Windows.Forms.CheckBox()
        Me.Check_Value_Moy = New System.Windows.Forms.CheckBox()
        Me.Check_SeNePas = New System.Windows.Forms.CheckBox()
        Me.CheckBox_InfoBulles = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Loupe = New System.Windows.Forms.CheckBox()
        Me.꿒뀴 = New System.Windows.Forms.CheckBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.Check4 = New System.Windows.Forms.CheckBox()
        Me.Check5 = New System.Windows.Forms.CheckBox()
        Me.Check6 = New System.Windows.Forms.CheckBox()
        Me.Check7 = New System.Windows.Forms.CheckBox()
        Me.Check8 = New System.Windows.Forms.CheckBox()
        Me.Check_NO = New System.Windows.Forms.CheckBox()
        Me.Check_Pos_Neg = New System.Windows.Forms.CheckBox()
        Me.Check_Num_Moyen = New System.Windows.Forms.CheckBox()
        Me.Check_Perforation = New System.Windows.Forms.CheckBox()
        Me.Ch_Filigrane_MC = New System.Windows.Forms.CheckBox()
        Me.Check_Fluo_MC = New System.Windows.Forms.CheckBox()
        Me.Langue_Periode = New System.Windows.Forms.TextBox()
        Me.Recup_Val_Moy_Annee = New System.Windows.Forms.TextBox()
        Me.Recup_Val_Moy = New System.Windows.Forms.TextBox()
        Me.Recup_Série_Moy = New System.Windows.Forms.TextBox()
        Me.Recup_Val_Moy_Year_Autre = New System.Windows.Forms.TextBox()
        Me.Recup_Val_Moy_Aut = New System.Windows.Forms.TextBox()
        Me.Recup_Coin_Aut = New System.Windows.Forms.TextBox()
        Me.Recup_Val_Period_Aut = New System.Windows.Forms.TextBox()
        Me.Recup_Onglet = New System.Windows.Forms.TextBox()
        Me.Recup_Coin_Moy = New System.Windows.Forms.NumericUpDown()
        Me.Recup_Coin_Lig_Moy = New System.Windows.Forms.NumericUpDown()
        Me.Check_Onglet = New System.Windows.Forms.ComboBox()
        Me.꿒꿾 = New System.Windows.Forms.ComboBox()
        Me.Bouton_Loupe = New System.Windows.Forms.Button()
        Me.Liste_Pays = New System.Windows.Forms.ListBox()
        Me.Liste_Lots_Thèmes = New System.Windows.Forms.ListBox()
        Me.Liste_Années = New System.Windows.Forms.ListBox()
        Me.Liste_Timbres = New System.Windows.Forms.ListBox()
        Me.Liste_Timbres2 = New System.Windows.Forms.ListBox()
        Me.ListBox_Dispoliste = New System.Windows.Forms.ListBox()
        Me.ListBox_Mancoliste = New System.Windows.Forms.ListBox()
        Me.ListBox_Clés_Timbres = New System.Windows.Forms.ListBox()
        Me.ListBox_Clés_Collection = New System.Windows.Forms.ListBox()
        Me.ListBox_Clés_Dispoliste = New System.Windows.Forms.ListBox()
        Me.ListBox_Clés_Mancoliste = New System.Windows.Forms.ListBox()
        Me.TextBox_Nb_Pays = New System.Windows.Forms.TextBox()
        Me.TextBox_Nb_Lots = New System.Windows.Forms.TextBox()
        Me.TextBox_Nb_Années = New System.Windows.Forms.TextBox()
        Me.TextBox_Nb_Timbres = New System.Windows.Forms.TextBox()
        Me.ComboBox_Dentelure = New System.Windows.Forms.ComboBox()
        Me.ComboBox_Impression = New System.Windows.Forms.ComboBox()
        Me.ComboBox_Graveur = New System.Windows.Forms.ComboBox()
        Me.ComboBox_Dessinateur = New System.Windows.Forms.ComboBox()
        Me.Langue_Gravures = New System.Windows.Forms.ComboBox()
        Me.Bloc_Gravures = New System.Windows.Forms.Panel()
        Me.Label_Album = New System.Windows.Forms.Label()
        Me.Check_All_Value_Click = New System.Windows.Forms.Button()
        Me.Recup_Ciel = New System.Windows.Forms.PictureBox()
        Me.AperçuFondEcran = New System.Windows.Forms.PictureBox()
        Me.Bouton_Ajouter = New System.Windows.Forms.Button()
        Me.Bouton_Modifier = New System.Windows.Forms.Button()
        Me.Bouton_Supprimer = New System.Windows.Forms.Button()
        Me.ComboBox_Cadre = New System.Windows.Forms.ComboBox()
        Me.WebBrowser1 = New System.Windows.Forms.TextBox()
        Me.Bouton_Rechercher = New System.Windows.Forms.Button()
        Me.Bouton_Exportxls = New System.Windows.Forms.Button()
        Me.CheckedList_Collections = New System.Windows.Forms.CheckedListBox()
        Me.CheckedList_Utilisateurs = New System.Windows.Forms.CheckedListBox()
        Me.TextBox_Bdd = New System.Windows.Forms.TextBox()
        Me.TextBox_Sauve = New System.Windows.Forms.TextBox()
        Me.Bouton_Sauvegarde = New System.Windows.Forms.Button()
        Me.Bouton_Restaurer = New System.Windows.Forms.Button()
        Me.Bouton_ImportBdd = New System.Windows.Forms.Button()
        Me.Bouton_Exportmdb = New System.Windows.Forms.Button()
        Me.Timer_MAJFTP = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_MAJGamme = New System.Windows.Forms.Timer(Me.components)
        Me.BéquilleGamme = New System.Windows.Forms.Timer(Me.components)
        Me.Désactivation_Gammes = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip_Aide = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Photo_Primaire = New System.Windows.Forms.OpenFileDialog()
        Me.Label_ListeTimbresInfoOrigine = New System.Windows.Forms.Label()
        Me.Commentaire3TB = New System.Windows.Forms.TextBox()
        Me.Nombre_Lot = New System.Windows.Forms.Label()
        Me.Nombre_Timbre = New System.Windows.Forms.Label()
        Me.Total_Timbre = New System.Windows.Forms.Label()
        Me.Lots_Pays = New System.Windows.Forms.ComboBox()
        Me.Lot_Desc = New System.Windows.Forms.ComboBox()
        Me.Dates = New System.Windows.Forms.ComboBox()
        Me.codeLot = New System.Windows.Forms.ComboBox()
        Me.historiquePays = New System.Windows.Forms.ComboBox()
        Me.Historique_Filtre = New System.Windows.Forms.Button()
        Me.Cadre_Historique = New System.Windows.Forms.Panel()
        Me.Btn_Annul_Depot = New System.Windows.Forms.Button()
        Me.Texte_NumeroLot = New System.Windows.Forms.TextBox()
        Me.뀀뀊 = New System.Windows.Forms.Label()
        Me.뀩뀘 = New System.Windows.Forms.Label()
        Me.TexteTotaux = New System.Windows.Forms.TextBox()
        Me.ComboBoxClasseurAlbums = New System.Windows.Forms.ComboBox()
        Me.lblPathFTP = New System.Windows.Forms.TextBox()
        Me.txtFTPCreerDossier = New System.Windows.Forms.TextBox()
        Me.ProgressBarFTP = New System.Windows.Forms.ProgressBar()
        Me.lblnb1ma = New System.Windows.Forms.Label()
        Me.btnEnvoiFTP = New System.Windows.Forms.Button()
        Me.Commentaire2TB = New System.Windows.Forms.TextBox()
        Me.CommentateurTB = New System.Windows.Forms.GroupBox()
        Me.GroupBox_Appréciateur = New System.Windows.Forms.GroupBox()
        Me.Lab_Titre = New System.Windows.Forms.Label()
        Me.lblProgInfo = New System.Windows.Forms.Label()
        Me.DataGrid_Listes = New System.Windows.Forms.DataGridView()
        Me.GroupBox_Zoom = New System.Windows.Forms.GroupBox()
        Me.GroupBox_Images = New System.Windows.Forms.GroupBox()
        Me.ComboBox_Affichage = New System.Windows.Forms.ComboBox()
        Me.CheckBox_FormulePrix = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Affichage_Images = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Images_Selection = New System.Windows.Forms.CheckBox()
        Me.ListBox_Libre = New System.Windows.Forms.ListBox()
        Me.TextBox_Nombre_Annees_Lots_Choisis = New System.Windows.Forms.TextBox()
        Me.TextBox_Nombre_Pays_Lots_Choisis = New System.Windows.Forms.TextBox()
        Me.TextBox_Choix_Pays_Lots_Manuscrit = New System.Windows.Forms.TextBox()
        Me.GroupBox_ListeTimbres_Page = New System.Windows.Forms.GroupBox()
        Me.Button_AjouterTimbres = New System.Windows.Forms.Button()
        Me.ListBox_Pays_Lots = New System.Windows.Forms.ListBox()
        Me.ListBox_Années = New System.Windows.Forms.ListBox()
        Me.ListBox_Recherches = New System.Windows.Forms.ListBox()
        Me.TextBox_Résultat = New System.Windows.Forms.TextBox()
        Me.ComboBox_Filtrer_Recherche = New System.Windows.Forms.ComboBox()
        Me.ComboBox_Texte_Saisi = New System.Windows.Forms.ComboBox()
        Me.Bouton_ImpRecherche = New System.Windows.Forms.Button()
        Me.Clef = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Numero_Timbre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Année = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValeurCouleur = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CoteNeuf = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CoteOblitere = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Prix = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Page = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Position = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pochette = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NombreTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NombreOblitere = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Valeur = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Série = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Achat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Vente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pays = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Photo_Rechercher = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Lot = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SizeImg = New System.Windows.Forms.Label()
        Me.CoulTemplate = New System.Windows.Forms.Label()
        Me.Btn_NEW_Collec = New System.Windows.Forms.Button()
        Me.Btn_EDIT_Collec = New System.Windows.Forms.Button()
        Me.Btn_DEL_Collec = New System.Windows.Forms.Button()
        Me.Nb_Cat = New System.Windows.Forms.Label()
        Me.Pnl_Export = New System.Windows.Forms.Panel()
        Me.Comptes_Rendus = New System.Windows.Forms.ComboBox()
        Me.Menu_Grille_Timbre = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripGrille_Afficher = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripGrille_AjoutNeuf = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripGrille_AjoutOblit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripGrille_NeufTous = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripGrille_OblitTous = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripGrille_SoustraireNeufTous = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripGrille_SoustraireOblitTous = New System.Windows.Forms.ToolStripMenuItem()
        Me.Bouton_Exportcsv = New System.Windows.Forms.Button()
        Me.Label_ExportXLS2 = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.LabelPays_Trouvés = New System.Windows.Forms.Label()
        Me.GroupBoxFormat = New System.Windows.Forms.GroupBox()
        Me.GroupBoxTypeAlbum = New System.Windows.Forms.GroupBox()
        Me.GroupBoxContenu = New System.Windows.Forms.GroupBox()
        Me.GroupBoxLettre = New System.Windows.Forms.GroupBox()
        Me.GroupBoxAnnée = New System.Windows.Forms.GroupBox()
        Me.LabelAlbum_Pays_Trouvé = New System.Windows.Forms.Label()
        Me.ComboBoxAlbum_Série = New System.Windows.Forms.ComboBox()
        Me.ComboBoxAlbum_Type = New System.Windows.Forms.ComboBox()
        Me.BoutonSupprimerCelluleAlbum = New System.Windows.Forms.Button()
        Me.BoutonLancerTéléchargement = New System.Windows.Forms.Button()
        Me.Cpt_Info_1_Tb = New System.Windows.Forms.TextBox()
        Me.Descriptif_tsr_num_Tb = New System.Windows.Forms.TextBox()
        Me.Objet_image_tb = New System.Windows.Forms.TextBox()
        Me.Objet_ima_Tsr = New System.Windows.Forms.Label()
        Me.Caractéristiques_Timbre_rtb = New System.Windows.Forms.RichTextBox()
        Me.Nombre_Pays = New System.Windows.Forms.Label()
        Me.Choix_Archive = New System.Windows.Forms.TextBox()
        Me.Recto_Verso = New System.Windows.Forms.TextBox()
        Me.Denomination = New System.Windows.Forms.TextBox()
        Me.Choix_Denomination = New System.Windows.Forms.ComboBox()
        Me.Num_Denomination = New System.Windows.Forms.TextBox()
        Me.Bouton_RAZ = New System.Windows.Forms.Button()
        Me.Mode_Recherche = New System.Windows.Forms.ComboBox()
        Me.Titres = New System.Windows.Forms.Label()
        Me.By_Materiaux = New System.Windows.Forms.ComboBox()
        Me.Lots_Recherche = New System.Windows.Forms.ComboBox()
        Me.Filtre_Theme = New System.Windows.Forms.CheckBox()
        Me.Filtre_Materiau = New System.Windows.Forms.CheckBox()
        Me.Filtre_Filigrane = New System.Windows.Forms.CheckBox()
        Me.Bouton_Catalogue = New System.Windows.Forms.Button()
        Me.Valider_Pays_Lots = New System.Windows.Forms.Button()
        Me.PictureEnvelopes = New System.Windows.Forms.PictureBox()
        Me.PictEtape6 = New System.Windows.Forms.PictureBox()
        Me.PictSurImage = New System.Windows.Forms.PictureBox()
        Me.LogoSlide = New System.Windows.Forms.PictureBox()
        Me.PictureTimbre = New System.Windows.Forms.PictureBox()
        Me.PictureFiche = New System.Windows.Forms.PictureBox()
        Me.PictureScan = New System.Windows.Forms.PictureBox()
        Me.LabelPicture = New System.Windows.Forms.Label()
        Me.LabelMMEtape6 = New System.Windows.Forms.Label()
        Me.LblCombo2 = New System.Windows.Forms.Label()
        Me.PaysComboBox = New System.Windows.Forms.ComboBox()
        Me.PaysBox = New System.Windows.Forms.TextBox()
        Me.CodePaysComboBox = New System.Windows.Forms.ComboBox()
        Me.ListCodePays = New System.Windows.Forms.TextBox()
        Me.TypeEnvComboBox = New System.Windows.Forms.ComboBox()
        Me.FormatEnvComboBox = New System.Windows.Forms.ComboBox()
        Me.Reference = New System.Windows.Forms.TextBox()
        Me.TextCote = New System.Windows.Forms.TextBox()
        Me.TextNbEx = New System.Windows.Forms.TextBox()
        Me.LibelleBox = New System.Windows.Forms.TextBox()
        Me.TBCondir = New System.Windows.Forms.TextBox()
        Me.tbfdpInter = New System.Windows.Forms.TextBox()
        Me.tbPrixBox = New System.Windows.Forms.TextBox()
        Me.TextNbPho = New System.Windows.Forms.TextBox()
        Me.TextSalcode = New System.Windows.Forms.TextBox()
        Me.SiteEbay = New System.Windows.Forms.TextBox()
        Me.tbPrixBox1 = New System.Windows.Forms.TextBox()
        Me.LotBox = New System.Windows.Forms.TextBox()
        Me.ListCdProduto = New System.Windows.Forms.TextBox()
        Me.TextEcheance = New System.Windows.Forms.TextBox()
        Me.List_Perso_Supp_Desc = New System.Windows.Forms.TextBox()
        Me.List_Perso_On_Him = New System.Windows.Forms.TextBox()
        Me.List_Perso_Photos = New System.Windows.Forms.TextBox()
        Me.FormatPieceComboBox = New System.Windows.Forms.ComboBox()
        Me.LotComboBox = New System.Windows.Forms.ComboBox()
        Me.LastLotComboBox = New System.Windows.Forms.TextBox()
        Me.TextNumero = New System.Windows.Forms.TextBox()
        Me.TextPoids = New System.Windows.Forms.TextBox()
        Me.TextDimensions = New System.Windows.Forms.TextBox()
        Me.TextEtat = New System.Windows.Forms.TextBox()
        Me.TextFiligrane = New System.Windows.Forms.TextBox()
        Me.TextCouleur = New System.Windows.Forms.TextBox()
        Me.CheckROK = New System.Windows.Forms.CheckBox()
        Me.CheckMAC = New System.Windows.Forms.CheckBox()
        Me.CheckHOK = New System.Windows.Forms.CheckBox()
        Me.List_Del_Gen_Desc = New System.Windows.Forms.ComboBox()
        Me.List_Gen_Degr_Desc = New System.Windows.Forms.ComboBox()
        Me.List_Gen_Tri_Desc = New System.Windows.Forms.ComboBox()
        Me.BoutonExcel = New System.Windows.Forms.Button()
        Me.Generation_Courriers_Timbres = New System.Windows.Forms.Panel()
        Me.Generation_HTML = New System.Windows.Forms.Panel()
        Me.Generation_Ebay = New System.Windows.Forms.Panel()
        Me.PictureBox_Zoom = New System.Windows.Forms.PictureBox()
        Me.TextBox_DateEmission = New System.Windows.Forms.TextBox()
        Me.TextBox_DateRetrait = New System.Windows.Forms.TextBox()
        Me.TextBox_Tirage = New System.Windows.Forms.TextBox()
        Me.RichTextBox_Observation = New System.Windows.Forms.RichTextBox()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label_Alerte_Pochette = New System.Windows.Forms.Label()
        Me.TabControl_Albums = New System.Windows.Forms.TabControl()
        Me.TabPageAlbumVirtuel = New System.Windows.Forms.TabPage()
        Me.TabPagePhotos = New System.Windows.Forms.TabPage()
        Me.TabPage_Afficher = New System.Windows.Forms.TabPage()
        Me.WebBrowser_Pages = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser_Photos = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser_Aperçu = New System.Windows.Forms.WebBrowser()
        Me.ListBox_PagesAlbum = New System.Windows.Forms.ListBox()
        Me.ListBox_PaysAlbum = New System.Windows.Forms.ListBox()
        Me.ListBox_AnnéesAlbum = New System.Windows.Forms.ListBox()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.cbNumerotation = New System.Windows.Forms.CheckBox()
        Me.cbEncadrement = New System.Windows.Forms.CheckBox()
        Me.cbFondNoir = New System.Windows.Forms.CheckBox()
        Me.cbPhotos = New System.Windows.Forms.CheckBox()
        Me.cbCadre = New System.Windows.Forms.CheckBox()
        Me.cbGrille = New System.Windows.Forms.CheckBox()
        Me.cbTextes = New System.Windows.Forms.CheckBox()
        Me.cbZoom = New System.Windows.Forms.CheckBox()
        Me.cbCadreExt = New System.Windows.Forms.CheckBox()
        Me.cbTitre = New System.Windows.Forms.CheckBox()
        Me.cbPage = New System.Windows.Forms.CheckBox()
        Me.cbPhiligrane = New System.Windows.Forms.CheckBox()
        Me.cB_Valeur_Couleur = New System.Windows.Forms.CheckBox()
        Me.cbEnCollection = New System.Windows.Forms.CheckBox()
        Me.Label_Chr_non_acceptes = New System.Windows.Forms.Label()
        Me.꿾 = New System.Windows.Forms.Button()
        Me.뀬 = New System.Windows.Forms.Button()
        Me.뀩뀪 = New System.Windows.Forms.ComboBox()
        Me.뀩뀸 = New System.Windows.Forms.Button()
        Me.Label_Patienter = New System.Windows.Forms.Label()
        Me.ComboBox_ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ComboBox_ContextMenuStrip1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComboBox_ContextMenuStrip2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComboBox_ContextMenuStrip3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComboBox_ContextMenuStrip4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComboBox_ContextMenuStrip5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComboBox_ContextMenuStrip6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComboBox_ContextMenuStrip7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnExploreFTP = New System.Windows.Forms.Button()
        Me.btnVisualiseFTP = New System.Windows.Forms.Button()
        Me.btnStopFTP = New System.Windows.Forms.Button()
        Me.btnCopieFTP = New System.Windows.Forms.Button()
        Me.pbxImageFTP = New System.Windows.Forms.PictureBox()
        Me.txtSujet = New System.Windows.Forms.TextBox()
        Me.txtCorps = New System.Windows.Forms.TextBox()
        Me.BtnCopieSuite = New System.Windows.Forms.Button()
        Me.btnGenerateConnect = New System.Windows.Forms.Button()
        Me.txtCorpsConnect = New System.Windows.Forms.TextBox()
        Me.txtNbAffaire = New System.Windows.Forms.TextBox()
        Me.DataGrid_Activités = New System.Windows.Forms.DataGridView()
        Me.Calendrier = New System.Windows.Forms.MonthCalendar()
        Me.ComboBox_Activités = New System.Windows.Forms.ComboBox()
        Me.ComboBox_Produits = New System.Windows.Forms.ComboBox()
        Me.TextBox_CoteActivité = New System.Windows.Forms.TextBox()
        Me.TextBox_Prix = New System.Windows.Forms.TextBox()
        Me.TextBox_ObsActivité = New System.Windows.Forms.TextBox()
        Me.Bouton_AjoutActivité = New System.Windows.Forms.Button()
        Me.Bouton_ModActivité = New System.Windows.Forms.Button()
        Me.Bouton_SupprActivité = New System.Windows.Forms.Button()
        Me.Bouton_ToutVoir = New System.Windows.Forms.Button()
        Me.Bouton_Dépenses = New System.Windows.Forms.Button()
        Me.Bouton_Effacer = New System.Windows.Forms.Button()
        Me.Bouton_Enregistrer = New System.Windows.Forms.Button()
        Me.ComboLot = New System.Windows.Forms.ComboBox()
        Me.ComboFranchisePostale = New System.Windows.Forms.ComboBox()
        Me.ListeChoixPays = New System.Windows.Forms.ListBox()
        Me.ListeChoixLots = New System.Windows.Forms.ListBox()
        Me.ListeChoixRéférences = New System.Windows.Forms.ListBox()
        Me.ListeLots = New System.Windows.Forms.ListBox()
        Me.ListeCatégories = New System.Windows.Forms.ListBox()
        Me.ListeTimbres = New System.Windows.Forms.ListBox()
        Me.ComboTypeRecherche = New System.Windows.Forms.ComboBox()
        Me.TexteNomLot = New System.Windows.Forms.TextBox()
        Me.LabelInfoRecherche = New System.Windows.Forms.Label()
        Me.RechercheAlbums = New System.Windows.Forms.GroupBox()
        Me.TabsAlbums = New System.Windows.Forms.TabControl()
        Me.ListeTimbresCataloguesTrouvés = New System.Windows.Forms.ListBox()
        Me.BoutonsSelectionneTout = New System.Windows.Forms.Button()
        Me.FiltresListeTimbresTrouvés = New System.Windows.Forms.ComboBox()
        Me.GroupeOptionsTri = New System.Windows.Forms.GroupBox()
        Me.GroupeOptionsRecherche = New System.Windows.Forms.GroupBox()
        Me.GroupeOptionsAffichage = New System.Windows.Forms.GroupBox()
        Me.GroupeAffichageOngletFichesTimbre = New System.Windows.Forms.GroupBox()
        Me.BoutonEnregistrer = New System.Windows.Forms.Button()
        Me.Separate_WinTabPageRechercheAvancée = New System.Windows.Forms.Panel()
        Me.Bouton_Recherche = New System.Windows.Forms.Button()
        Me.TabsPropriétés = New System.Windows.Forms.TabControl()
        Me.CochesOngletsPays = New System.Windows.Forms.CheckedListBox()
        Me.FiltresListeTimbresAffichés_Disposition_Globale_Modèles = New System.Windows.Forms.ComboBox()
        Me.Bouton_Afficher_Masquer_Tous_Descriptions_Timbres = New System.Windows.Forms.Button()
        Me.Bouton_Afficher_Masquer_Toutes_Opt_Affichage = New System.Windows.Forms.Button()
        Me.Bouton_Liste_Pays = New System.Windows.Forms.Button()
        Me.ListBoxFiltresAffichage = New System.Windows.Forms.ListBox()
        Me.MenuLots = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuLots_Catégorie = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLots_Sélection = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLots_Modifier = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLots_OuvrirFichier = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLots_FichierOption1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLots_FichierOption2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLots_Option01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLots_Option02 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLots_Option03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLots_Option04 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLots_Option05 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLots_Option06 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLots_Option07 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLots_Option08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLots_Option09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLots_Option10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLots_Option11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuChoix = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuChoix_Principal = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuChoix_Option1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuChoix_Option2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuChoix_Catégorie = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTimbres = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuTimbres_Principal = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTimbres_Option01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTimbres_Option02 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTimbres_Option03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTimbres_Option04 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTimbres_Option05 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTimbres_Option06 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTimbres_Option07 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTimbres_Option08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTimbres_Option09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTimbres_Option10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTimbres_Option11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTimbres_Option12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTimbres_Option13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTimbres_Option14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTimbres_Option15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Ajouter_Catalogue = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Catalogue = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Menu_Option_Lot = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextBox_TexteDescrMini_1 = New System.Windows.Forms.TextBox()
        Me.TextBox_TexteDescrMini_2 = New System.Windows.Forms.TextBox()
        Me.TextBox_TexteDescrMini_3 = New System.Windows.Forms.TextBox()
        Me.TextBoxNom_Img_Precedente = New System.Windows.Forms.TextBox()
        Me.Txt_Nom_Lagom = New System.Windows.Forms.TextBox()
        Me.Txt_Nom_Image = New System.Windows.Forms.TextBox()
        Me.Lbl_Nom_Image = New System.Windows.Forms.Label()
        Me.LabelCompt = New System.Windows.Forms.Label()
        Me.List_Timbres = New System.Windows.Forms.ListBox()
        Me.ComboBoxListArticles = New System.Windows.Forms.ComboBox()
        Me.Half_Image = New System.Windows.Forms.PictureBox()
        Me.Button_Supprimer_Image = New System.Windows.Forms.Button()
        Me.Button_Création_Nouvelle_Page = New System.Windows.Forms.Button()
        Me.ButtonEnregistrer__TextDescriMini = New System.Windows.Forms.Button()
        Me.Critere1 = New System.Windows.Forms.Label()
        Me.Critere2 = New System.Windows.Forms.Label()
        Me.Critere3 = New System.Windows.Forms.Label()
        Me.Recherche_type = New System.Windows.Forms.Label()
        Me.combo_item = New System.Windows.Forms.ComboBox()
        Me.Panel_Onglet1_01 = New System.Windows.Forms.Panel()
        Me.AjoutTimbre_Principal_Symbol_Combobox = New System.Windows.Forms.ComboBox()
        Me.AjoutTimbre_Perfor_Pays_Text = New System.Windows.Forms.ComboBox()
        Me.AjoutTimbre_Principal_AutreAdmin_Text = New System.Windows.Forms.TextBox()
        Me.AjoutTimbre_Principal_Symbol_Label = New System.Windows.Forms.Label()
        Me.AjoutTimbre_Principal_Denomination_Label = New System.Windows.Forms.Label()
        Me.AjoutTimbre_Principal_Annee_Label = New System.Windows.Forms.Label()
        Me.FicheTimbre_Principal_Pays_Combobox = New System.Windows.Forms.ComboBox()
        Me.FicheTimbre_Principal_Adminis_Combobox = New System.Windows.Forms.ComboBox()
        Me.ModifForm_Principal_Pays_Combobox = New System.Windows.Forms.ComboBox()
        Me.ModifForm_Principal_Symbol_Combobox = New System.Windows.Forms.ComboBox()
        Me.MultiObjetit_Principal_Symbol_Combobox = New System.Windows.Forms.ComboBox()
        Me.FormMultiObjet_Echange_Pays = New System.Windows.Forms.ComboBox()
        Me.FormMultiObjet_Cadeau_Pays_Combobox = New System.Windows.Forms.ComboBox()
        Me.FormMultiObjet_Obl_Pays_Combobox = New System.Windows.Forms.ComboBox()
        Me.FormMultiObjet_Obl_Titre_Combobox = New System.Windows.Forms.ComboBox()
        Me.FormMultiObjet_Obl_Pays_Label = New System.Windows.Forms.Label()
        Me.FormMultiObjet_Obl_Pays_Text = New System.Windows.Forms.TextBox()
        Me.FormMultiObjet_Obl_Valider_Button = New System.Windows.Forms.Button()
        Me.RechercheOnglet_Principal_Pays_Combobox = New System.Windows.Forms.ComboBox()
        Me.RechercheOnglet_Principal_Symbol_Combobox = New System.Windows.Forms.ComboBox()
        Me.CB_Mode_Tri = New System.Windows.Forms.ComboBox()
        Me.Chemin_Photographie = New System.Windows.Forms.Label()
        Me.Référence_affichée = New System.Windows.Forms.Label()
        Me.Catalogue = New System.Windows.Forms.Label()
        Me.Catalogues = New System.Windows.Forms.Label()
        Me.Informations_sur_les_objects_catalogués_total = New System.Windows.Forms.Label()
        Me.Informations_sur_la_cotation = New System.Windows.Forms.Label()
        Me.Informations_sur_les_objects_en_feuilles_total = New System.Windows.Forms.Label()
        Me.Informations_sur_la_valeur = New System.Windows.Forms.Label()
        Me.Informations_sur_les_exemplaires_en_feuille_déclarés = New System.Windows.Forms.Label()
        Me.Informations_sur_la_cotation_déclarée = New System.Windows.Forms.Label()
        Me.Texte_Description = New System.Windows.Forms.Label()
        Me.Information_Catalogue_Personnalisé = New System.Windows.Forms.Label()
        Me.Cadre_Type_de_document = New System.Windows.Forms.Panel()
        Me.Panel_info = New System.Windows.Forms.Panel()
        Me.Choix_Modèle_Catalogue = New System.Windows.Forms.ComboBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.Lst_Catalogue = New System.Windows.Forms.ListBox()
        Me.Cbo_Tri = New System.Windows.Forms.ComboBox()
        Me.Lbl_Apercu = New System.Windows.Forms.Label()
        Me.Emplacement_Photo = New System.Windows.Forms.Label()
        Me.Palette_Créateur = New System.Windows.Forms.PictureBox()
        Me.LabelGenerationBulk = New System.Windows.Forms.Label()
        Me.DLEncours = New System.Windows.Forms.Label()
        Me.CancelButton2 = New System.Windows.Forms.Button()
        Me.AlerteLanguage = New System.Windows.Forms.ComboBox()
        Me.CheckBox_ToutVoir = New System.Windows.Forms.CheckBox()
        Me.Bouton_Renommer_Bdd = New System.Windows.Forms.Button()
        Me.Bouton_Vider = New System.Windows.Forms.Button()
        Me.Bouton_ImportAccess = New System.Windows.Forms.Button()
        Me.ProgressBar_Import = New System.Windows.Forms.ProgressBar()
        Me.TextBox_Utilisateur = New System.Windows.Forms.TextBox()
        Me.Bouton_Renommer_Utilisateur = New System.Windows.Forms.Button()
        Me.Label_Patienter2 = New System.Windows.Forms.Label()
        Me.Timer_025 = New System.Windows.Forms.Timer(Me.components)
        Me.Label_etat_edition = New System.Windows.Forms.Label()
        Me.nbr_pays_lot_edit = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.Choix_Pays_Collec = New System.Windows.Forms.ListBox()
        Me.Lot_Collec = New System.Windows.Forms.ListBox()
        Me.Choix_edition_sort = New System.Windows.Forms.ListBox()
        Me.Liste_actualites = New System.Windows.Forms.ListBox()
        Me.Liste_actualites_valeurs = New System.Windows.Forms.ListBox()
        Me.Choix_edition_lot = New System.Windows.Forms.ListBox()
        Me.Choix_edition_lot_lecture = New System.Windows.Forms.ListBox()
        Me.Choix_edition_lot_pays = New System.Windows.Forms.ListBox()
        Me.Choix_edition_lot_sort = New System.Windows.Forms.ListBox()
        Me.Pays_de_edit = New System.Windows.Forms.ListBox()
        Me.Choix_edition_pays = New System.Windows.Forms.ListBox()
        Me.Choix_edition_tri = New System.Windows.Forms.ListBox()
        Me.Actualite_cherchee = New System.Windows.Forms.ListBox()
        Me.Actualite_affectee = New System.Windows.Forms.ListBox()
        Me.Edition_pays_a_affecter = New System.Windows.Forms.ListBox()
        Me.Choix_pays_new_actu = New System.Windows.Forms.ListBox()
        Me.Action_choisie = New System.Windows.Forms.ListBox()
        Me.Choix_Edition = New System.Windows.Forms.ListBox()
        Me.Annuaire_affiche = New System.Windows.Forms.DataGridView()
        Me.Message_copie = New System.Windows.Forms.Label()
        Me.Historique_Lot_Choisi = New System.Windows.Forms.Label()
        Me.Pays_Collectes = New System.Windows.Forms.Label()
        Me.Pays_indicatif_choisi = New System.Windows.Forms.Label()
        Me.Lot_indicatif_choisi = New System.Windows.Forms.Label()
        Me.Choix_Action = New System.Windows.Forms.Label()
        Me.Choix_Sort_Historique = New System.Windows.Forms.Label()
        Me.Choix_pays_et_indicatifs_Historique = New System.Windows.Forms.Label()
        Me.Tout_cocher_button = New System.Windows.Forms.Button()
        Me.Choix_pays_et_indicatifs_button = New System.Windows.Forms.Button()
        Me.Choix_Pays_Historique = New System.Windows.Forms.ComboBox()
        Me.edit_ordre_special = New System.Windows.Forms.PictureBox()
        Me.edit_ordre_pays = New System.Windows.Forms.PictureBox()
        Me.edit_ordre_lot = New System.Windows.Forms.PictureBox()
        Me.LEcrire = New System.Windows.Forms.Label()
        Me.LPays = New System.Windows.Forms.Label()
        Me.Time60 = New System.Windows.Forms.Label()
        Me.Panel_Progress = New System.Windows.Forms.Panel()
        Me.ProgressExcel = New System.Windows.Forms.ProgressBar()
        Me.Etat_Progres = New System.Windows.Forms.Label()
        Me.GroupBox_Reporting = New System.Windows.Forms.GroupBox()
        Me.LabelBox_Reporting = New System.Windows.Forms.Label()
        Me.Classeur_Choix_Annee_Ind = New System.Windows.Forms.Label()
        Me.Ligne_Lot = New System.Windows.Forms.Label()
        Me.Classeur_Choix_Lot_Type = New System.Windows.Forms.ComboBox()
        Me.Panel_ListePays = New System.Windows.Forms.Panel()
        Me.Classeur_Choix_Parfait = New System.Windows.Forms.ListBox()
        Me.Classeur_Choix_Phila = New System.Windows.Forms.ListBox()
        Me.Classeur_Choix_Bloc = New System.Windows.Forms.ListBox()
        Me.Classeur_Choix_Encart = New System.Windows.Forms.ListBox()
        Me.Classeur_Choix_Divers = New System.Windows.Forms.ListBox()
        Me.Choix_Thematique1 = New System.Windows.Forms.ListBox()
        Me.Classeur_Choix_Thematique = New System.Windows.Forms.ListBox()
        Me.Choix_Thematique_Lot = New System.Windows.Forms.DataGridView()
        Me.Album_Dossier_mc = New System.Windows.Forms.PictureBox()
        Me.Image_Classeur_Timbre_MC = New System.Windows.Forms.PictureBox()
        Me.Image_Classeur_Timbre_Phila = New System.Windows.Forms.PictureBox()
        Me.Image_Classeur_Timbre_Artiste = New System.Windows.Forms.PictureBox()
        Me.Image_Classeur_Timbre_Pays = New System.Windows.Forms.PictureBox()
        Me.Affichage_Maj = New System.Windows.Forms.Label()
        Me.Album_demosaic_Label = New System.Windows.Forms.Label()
        Me.Classeur_Album_Dossier = New System.Windows.Forms.ListBox()
        Me.Afficher_Album_Type = New System.Windows.Forms.Panel()
        Me.Album_pays_parfait_phillatex = New System.Windows.Forms.WebBrowser()
        Me.Album_dossier_demosaic = New System.Windows.Forms.WebBrowser()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckBox_AjusterTaille = New System.Windows.Forms.CheckBox()
        Me.Label_Slideshow = New System.Windows.Forms.Label()
        Me.DIAPO_SUIVANT = New System.Windows.Forms.Button()
        Me.ButtonImageFirst = New System.Windows.Forms.Button()
        Me.ButtonImageLast = New System.Windows.Forms.Button()
        Me.ComboBox_RechercheMotCle = New System.Windows.Forms.ComboBox()
        Me.Label_Encours = New System.Windows.Forms.Label()
        Me.Label_Statut = New System.Windows.Forms.Label()
        Me.Lbl_Export = New System.Windows.Forms.Label()
        Me.btn_Recup_Dsq = New System.Windows.Forms.Button()
        Me.Lv_Dossier = New System.Windows.Forms.ListBox()
        Me.Pnl_New = New System.Windows.Forms.Panel()
        Me.Pnl_Mod = New System.Windows.Forms.Panel()
        Me.CBB_DsqPhil = New System.Windows.Forms.CheckBox()
        Me.Mois = New System.Windows.Forms.ComboBox()
        Me.Agent = New System.Windows.Forms.ComboBox()
        Me.Annee = New System.Windows.Forms.ComboBox()
        Me.NbTimbres = New System.Windows.Forms.Label()
        Me.TimbreV = New System.Windows.Forms.Label()
        Me.TimbresLoc = New System.Windows.Forms.Label()
        Me.ProdsV = New System.Windows.Forms.Label()
        Me.PanierMoyen = New System.Windows.Forms.Label()
        Me.CmbPj = New System.Windows.Forms.ComboBox()
        Me.Bouton_VoirPJ = New System.Windows.Forms.Button()
        Me.WebBrowser_Diaporama = New System.Windows.Forms.WebBrowser()
        Me.Timer_3s = New System.Windows.Forms.Timer(Me.components)
        Me.TrackBar_Durée = New System.Windows.Forms.TrackBar()
        Me.Bouton_Feuilleter = New System.Windows.Forms.Button()
        Me.Bouton_Pleinecran = New System.Windows.Forms.Button()
        Me.Bouton_ImpPage = New System.Windows.Forms.Button()
        Me.Bouton_Choix_Philigrane = New System.Windows.Forms.Button()
        Me.ComboBox_Polices = New System.Windows.Forms.ComboBox()
        Me.Bouton_LOGI_Collector = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DataGridView_BddImages = New System.Windows.Forms.DataGridView()
        Me.TextBox_RechercherGrille = New System.Windows.Forms.TextBox()
        Me.Bouton_Actualiser2 = New System.Windows.Forms.Button()
        Me.ProgressBar_Partage = New System.Windows.Forms.ProgressBar()
        Me.TextBox_InfoPartage = New System.Windows.Forms.Label()
        Me.Bouton_Statistiques = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.pbImage = New System.Windows.Forms.PictureBox()
        Me.pbNewImage = New System.Windows.Forms.PictureBox()
        Me.lbFileName = New System.Windows.Forms.Label()
        Me.Label_DimScan = New System.Windows.Forms.Label()
        Me.Label_ImgRetouchée = New System.Windows.Forms.Label()
        Me.Label_Résolution = New System.Windows.Forms.Label()
        Me.ComboBox_DPI = New System.Windows.Forms.ComboBox()
        Me.tbMarge = New System.Windows.Forms.ComboBox()
        Me.tbTolerance = New System.Windows.Forms.ComboBox()
        Me.bNoicir = New System.Windows.Forms.Button()
        Me.Bouton_Scanner = New System.Windows.Forms.Button()
        Me.Réglages_ImageRet = New System.Windows.Forms.TrackBar()
        Me.ComboBoxRet = New System.Windows.Forms.ComboBox()
        Me.PJ잠금TBTX = New System.Windows.Forms.Label()
        Me.Button_Filtre = New System.Windows.Forms.Button()
        Me.RadButton1 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxGaucheShowCases = New System.Windows.Forms.CheckBox()
        Me.LabelAffichageCases = New System.Windows.Forms.Label()
        Me.DataGridView_Timbres = New System.Windows.Forms.DataGridView()
        Me.ListBox_ImagesScannées = New System.Windows.Forms.ListBox()
        Me.Bouton_Install_Pays = New System.Windows.Forms.Button()
        Me.Liste_Avancement = New System.Windows.Forms.ListBox()
        Me.Lab_Statut = New System.Windows.Forms.Label()
        Me.Btn_Aide = New System.Windows.Forms.Button()
        Me.Lab_Decom_Nb = New System.Windows.Forms.Label()
        Me.Bouton_Recevoir = New System.Windows.Forms.Button()
        Me.ListBox_Areas = New System.Windows.Forms.ListBox()
        Me.ComboBox_Area = New System.Windows.Forms.ComboBox()
        Me.Liste_sources = New System.Windows.Forms.ListBox()
        Me.Liste_libelles = New System.Windows.Forms.ListBox()
        Me.ComboBoxNouveaux = New System.Windows.Forms.ComboBox()
        Me.ListBoxExport = New System.Windows.Forms.ListBox()
        Me.ChkList_Toutes = New System.Windows.Forms.ListBox()
        Me.ChkList_Categories = New System.Windows.Forms.ListBox()
        Me.LAB_STOCK = New System.Windows.Forms.Label()
        Me.Txt_Itm_Lot = New System.Windows.Forms.TextBox()
        Me.RichTextBox_ARTICLES = New System.Windows.Forms.RichTextBox()
        Me.Grille_Vente = New System.Windows.Forms.DataGridView()
        Me.List_images = New System.Windows.Forms.DataGridView()
        Me.Var_Img = New System.Windows.Forms.PictureBox()
        Me.TextBox_Compte_Utilisateur = New System.Windows.Forms.TextBox()
        Me.TextBox_Pseudo = New System.Windows.Forms.TextBox()
        Me.Label_Téléchargement = New System.Windows.Forms.Label()
        Me.WebBrowser_PHILAWEB = New System.Windows.Forms.WebBrowser()
        Me.Bouton_Revenus = New System.Windows.Forms.Button()
        Me.TextBox_SaisieRechActiv = New System.Windows.Forms.TextBox()
        Me.Bouton_RechActiv = New System.Windows.Forms.Button()
        Me.ComboBox_Filtrer_Exporter_MC = New System.Windows.Forms.ComboBox()
        Me.bSelectImage = New System.Windows.Forms.Button()
        Me.bSave = New System.Windows.Forms.Button()
        Me.b90 = New System.Windows.Forms.Button()
        Me.bRecadrer = New System.Windows.Forms.Button()
        Me.CheckBox_RetAuto = New System.Windows.Forms.CheckBox()
        Me.tbRotation = New System.Windows.Forms.TrackBar()
        Me.TrackBar_Pinceau = New System.Windows.Forms.TrackBar()
        Me.tbCompression = New System.Windows.Forms.TrackBar()
        Me.Bouton_Texte = New System.Windows.Forms.Button()
        Me.Bouton_Préface = New System.Windows.Forms.Button()
        Me.Menu_Catalogue_Timbre = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Menu_Catalogue_Année = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Menu_Collection_Timbre = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TextBox_Année = New System.Windows.Forms.TextBox()
        Me.TextBox_CoteOblitere = New System.Windows.Forms.TextBox()
        Me.TextBox_CoteNeuf = New System.Windows.Forms.TextBox()
        Me.TextBox_ValeurCouleur = New System.Windows.Forms.TextBox()
        Me.PictureBox_Timbre = New System.Windows.Forms.PictureBox()
        Me.TextBox_Description = New System.Windows.Forms.TextBox()
        Me.TextBox_Numero_Timbre = New System.Windows.Forms.TextBox()
        Me.ComboBox_Pays = New System.Windows.Forms.ComboBox()
        Me.ComboBox_Lots = New System.Windows.Forms.ComboBox()
        Me.ToolStripMenu_Neuf = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu_Oblitéré = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu_AjoutNeuf = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu_AjoutOblitéré = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu_AnnéeNeuf = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu_AnnéeOblitéré = New System.Windows.Forms.ToolStripMenuItem()
        Me.Picture_ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip()
        Me.Picture_ContextMenuStrip1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Picture_ContextMenuStrip2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Picture_ContextMenuStrip3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Picture_ContextMenuStrip4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComboBox_TauxOblitCollec = New System.Windows.Forms.ComboBox()
        Me.ComboBox_TauxNeufCollec = New System.Windows.Forms.ComboBox()
        Me.CheckBox_TauxCollec = New System.Windows.Forms.CheckBox()
        Me.ComboBox_TauxOblitDispo = New System.Windows.Forms.ComboBox()
        Me.ComboBox_TauxNeufDispo = New System.Windows.Forms.ComboBox()
        Me.CheckBox_TauxDispo = New System.Windows.Forms.CheckBox()
        Me.CopierImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PictureBox_Accueil = New System.Windows.Forms.PictureBox()
        Me.DANSLADISPOLISTEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComboBox_QualitéManco = New System.Windows.Forms.ComboBox()
        Me.ComboBox_NbOblitere1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox_NbTotal1 = New System.Windows.Forms.ComboBox()
        Me.Bouton_Valider_Mancoliste = New System.Windows.Forms.Button()
        Me.ComboBox_NbNeuf = New System.Windows.Forms.ComboBox()
        Me.Label_Qté_Collection = New System.Windows.Forms.Label()
        Me.Panel_Collection = New System.Windows.Forms.Panel()
        Me.Panel_Dispoliste = New System.Windows.Forms.Panel()
        Me.Panel_Mancoliste = New System.Windows.Forms.Panel()
        Me.ComboBox_NbNeuf2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox_NbNeuf1 = New System.Windows.Forms.ComboBox()
        Me.TextBox_Valeur2 = New System.Windows.Forms.TextBox()
        Me.TextBox_Valeur1 = New System.Windows.Forms.TextBox()
        Me.Label_Qté_Dispoliste = New System.Windows.Forms.Label()
        Me.Label_Qté_Mancoliste = New System.Windows.Forms.Label()
        Me.CheckBox_TauxManco = New System.Windows.Forms.CheckBox()
        Me.ComboBox_TauxNeufManco = New System.Windows.Forms.ComboBox()
        Me.ComboBox_TauxOblitManco = New System.Windows.Forms.ComboBox()
        Me.Label_Afficher_Albums = New System.Windows.Forms.Label()
        Me.ToolStripMenu_Neuf2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu_Oblitéré2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ToolStripMenu_Tous = New System.Windows.Forms.ToolStripMenuItem()
        Me.Bouton_Valider_Collection = New System.Windows.Forms.Button()
        Me.ModifierLePrixDAchatUnitaireToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComboBox_Qualité = New System.Windows.Forms.ComboBox()
        Me.Bouton_Valider_Dispoliste = New System.Windows.Forms.Button()
        Me.ComboBox_QualitéDispo = New System.Windows.Forms.ComboBox()
        Me.ComboBox_NbTotal = New System.Windows.Forms.ComboBox()
        Me.ComboBox_NbOblitere = New System.Windows.Forms.ComboBox()
        Me.ComboBox_NbOblitere2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox_NbTotal2 = New System.Windows.Forms.ComboBox()
        Me.Base = New System.Windows.Forms.TabPage()
        Me.Collections = New System.Windows.Forms.TabPage()
        Me.CheckBox_LongPays = New System.Windows.Forms.CheckBox()
        Me.TextBox_NbPages = New System.Windows.Forms.TextBox()
        Me.Bouton_RechercheBDD = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TabControl_Fiche = New System.Windows.Forms.TabControl()
        Me.TabPage_Fiche = New System.Windows.Forms.TabPage()
        Me.Bouton_Appliquer = New System.Windows.Forms.Button()
        Me.ComboBox_Album = New System.Windows.Forms.ComboBox()
        Me.TextBox_Numero2 = New System.Windows.Forms.TextBox()
        Me.ComboBox_Numero3 = New System.Windows.Forms.ComboBox()
        Me.ComboBox_Thème = New System.Windows.Forms.ComboBox()
        Me.PictureBox_Possession = New System.Windows.Forms.PictureBox()
        Me.Label_Photo = New System.Windows.Forms.Label()
        Me.Panel_Zoom = New System.Windows.Forms.Panel()
        Me.PictureBox_Pochette = New System.Windows.Forms.PictureBox()
        Me.Bouton_Image2 = New System.Windows.Forms.Button()
        Me.Bouton_Image1 = New System.Windows.Forms.Button()
        Me.Bouton_Chemin_Image = New System.Windows.Forms.Button()
        Me.Label_Collec_Manco_Dispo = New System.Windows.Forms.Label()
        Me.SupprimerDeLaCollectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label_Pourcent_Collection = New System.Windows.Forms.Label()
        Me.TextBox_Valeur = New System.Windows.Forms.TextBox()
        Me.TextBox_Valeur_Sauve = New System.Windows.Forms.TextBox()
        Me.TextBox_Qualité_Sauve = New System.Windows.Forms.TextBox()
        Me.TextBox_Valeur_Sauve2 = New System.Windows.Forms.TextBox()
        Me.TextBox_Qualité_Sauve2 = New System.Windows.Forms.TextBox()
        Me.TextBox_Valeur_Sauve1 = New System.Windows.Forms.TextBox()
        Me.TextBox_Qualité_Sauve1 = New System.Windows.Forms.TextBox()
        Me.Label_Pourcent_Dispoliste = New System.Windows.Forms.Label()
        Me.Label_Pourcent_Mancoliste = New System.Windows.Forms.Label()
        Me.CheckBox_Série = New System.Windows.Forms.CheckBox()
        Me.Label_EtatPays = New System.Windows.Forms.Label()
        Me.Label_Titre_Pays = New System.Windows.Forms.Label()
        Me.Label_Nb_Images = New System.Windows.Forms.Label()
        Me.Label_NbTimbres_Pays = New System.Windows.Forms.Label()
        Me.Label_Catal_Collec = New System.Windows.Forms.Label()
        Me.CheckBox_SérieDispo = New System.Windows.Forms.CheckBox()
        Me.CheckBox_SérieManco = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBox_DimensionsProposées = New System.Windows.Forms.TextBox()
        Me.Panel_CMD = New System.Windows.Forms.Panel()
        Me.Bouton_M = New System.Windows.Forms.Button()
        Me.Bouton_D = New System.Windows.Forms.Button()
        Me.Bouton_C = New System.Windows.Forms.Button()
        Me.Bouton_Précédent = New System.Windows.Forms.Button()
        Me.Bouton_Suivant = New System.Windows.Forms.Button()
        Me.Label_Car_Obs = New System.Windows.Forms.Label()
        Me.Label_Car_Desc = New System.Windows.Forms.Label()
        Me.EnleverUnTimbreNeufNToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SoustraireUnTimbreOblitéréOblToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu_Inverser = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckBox_Rech_Photos = New System.Windows.Forms.CheckBox()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.AffecterLesPrixÀLaCollectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox2 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem36 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckBox_Rechercher = New System.Windows.Forms.CheckBox()
        Me.DéplacerLesDoublesNVersLaDispolisteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DéplacerLesDoublesOblVersLaDispolisteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PictureBox_Avatar = New System.Windows.Forms.PictureBox()
        Me.Label_Compte = New System.Windows.Forms.Label()
        Me.ListBox_Catalogues = New System.Windows.Forms.ListBox()
        Me.ListBox_Articles_Obs32 = New System.Windows.Forms.ListBox()
        Me.Button_ChoixSetup = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label2_3 = New System.Windows.Forms.Label()
        Me.Label2_4 = New System.Windows.Forms.Label()
        Me.Label3_3 = New System.Windows.Forms.Label()
        Me.Label3_4 = New System.Windows.Forms.Label()
        Me.Label5_3 = New System.Windows.Forms.Label()
        Me.Label6_3 = New System.Windows.Forms.Label()
        Me.Label6_4 = New System.Windows.Forms.Label()
        Me.Label6_5 = New System.Windows.Forms.Label()
        Me.Label18_3 = New System.Windows.Forms.Label()
        Me.Onglets.SuspendLayout()
        Me.SuspendLayout()
        '
        'Onglets
        '
        Me.Onglets.Controls.Add(Me.TabPageAccueil)
        Me.Onglets.Controls.Add(Me.TabPageCatalogue)
        Me.Onglets.Controls.Add(Me.TabPage_Timbre)
        Me.Onglets.Controls.Add(Me.TabPageAlbums)
        Me.Onglets.Controls.Add(Me.TabPageRecherches)
        Me.Onglets.Controls.Add(Me.TabPageAide)
        Me.Onglets.Controls.Add(Me.TabPageBudget)
        Me.Onglets.Controls.Add(Me.TabPagePartager)
        Me.Onglets.Controls.Add(Me.TabPageRetoucher)
        Me.Onglets.Controls.Add(Me.TabPageImport)
        Me.Onglets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Onglets.Name = "Onglets"
        Me.Onglets.SelectedIndex = 0
        Me.Onglets.TabIndex = 0
        '
        'TabPageAccueil
        '
        Me.TabPageAccueil.Controls.Add(Me.Label_ExportMC)
        Me.TabPageAccueil.Controls.Add(Me.LabelDLL)
        Me.TabPageAccueil.Controls.Add(Me.TitreClient)
        Me.TabPageAccueil.Controls.Add(Me.Label_Mode_Utilisation)
        Me.TabPageAccueil.Controls.Add(Me.TextBox_Evaluation)
        Me.TabPageAccueil.Controls.Add(Me.Imprimeur_Compte)
        Me.TabPageAccueil.Controls.Add(Me.Lab_GoogleFTP)
        Me.TabPageAccueil.Controls.Add(Me.CheckBox_Hors_Connexion)
        Me.TabPageAccueil.Controls.Add(Me.Titre_Base)
        Me.TabPageAccueil.Controls.Add(Me.Path_Base)
        Me.TabPageAccueil.Controls.Add(Me.Web_Moyen)
        Me.TabPageAccueil.Controls.Add(Me.Web_Autre)
        Me.TabPageAccueil.Controls.Add(Me.Lab_Evol2)
        Me.TabPageAccueil.Controls.Add(Me.Lab_Pays)
        Me.TabPageAccueil.Controls.Add(Me.뀩꿮)
        Me.TabPageAccueil.Controls.Add(Me.뀀뀧)
        Me.TabPageAccueil.Controls.Add(Me.WebCDCollector)
        Me.TabPageAccueil.Controls.Add(Me.RichTextBox)
        Me.TabPageAccueil.Controls.Add(Me.Bloquer)
        Me.TabPageAccueil.Controls.Add(Me.WebBrowser1)
        Me.TabPageAccueil.Controls.Add(Me.뀀뀊)
        Me.TabPageAccueil.Controls.Add(Me.뀩뀘)
        Me.TabPageAccueil.Name = "TabPageAccueil"
        Me.TabPageAccueil.TabIndex = 0
        Me.TabPageAccueil.Text = "Accueil"
        Me.TabPageAccueil.UseVisualStyleBackColor = True
        '
        'TabPageCatalogue
        '
        Me.TabPageCatalogue.Controls.Add(Me.Liste_Pays)
        Me.TabPageCatalogue.Controls.Add(Me.Liste_Lots_Thèmes)
        Me.TabPageCatalogue.Controls.Add(Me.Liste_Années)
        Me.TabPageCatalogue.Controls.Add(Me.Liste_Timbres)
        Me.TabPageCatalogue.Controls.Add(Me.Liste_Timbres2)
        Me.TabPageCatalogue.Controls.Add(Me.ListBox_Dispoliste)
        Me.TabPageCatalogue.Controls.Add(Me.ListBox_Mancoliste)
        Me.TabPageCatalogue.Controls.Add(Me.ListBox_Clés_Timbres)
        Me.TabPageCatalogue.Controls.Add(Me.ListBox_Clés_Collection)
        Me.TabPageCatalogue.Controls.Add(Me.ListBox_Clés_Dispoliste)
        Me.TabPageCatalogue.Controls.Add(Me.ListBox_Clés_Mancoliste)
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_Nb_Pays)
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_Nb_Lots)
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_Nb_Années)
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_Nb_Timbres)
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_Dentelure)
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_Impression)
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_Graveur)
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_Dessinateur)
        Me.TabPageCatalogue.Controls.Add(Me.Langue_Gravures)
        Me.TabPageCatalogue.Controls.Add(Me.Bloc_Gravures)
        Me.TabPageAlbums.Controls.Add(Me.Label_Album)
        Me.TabPageCatalogue.Controls.Add(Me.Check_All_Value_Click)
        Me.TabPageCatalogue.Controls.Add(Me.Recup_Ciel)
        Me.TabPageCatalogue.Controls.Add(Me.AperçuFondEcran)
        Me.TabPageCatalogue.Controls.Add(Me.Bouton_Ajouter)
        Me.TabPageCatalogue.Controls.Add(Me.Bouton_Modifier)
        Me.TabPageCatalogue.Controls.Add(Me.Bouton_Supprimer)
        Me.TabPageCatalogue.Controls.Add(Me.Commentaire3TB)
        Me.TabPageCatalogue.Controls.Add(Me.Nombre_Lot)
        Me.TabPageCatalogue.Controls.Add(Me.Nombre_Timbre)
        Me.TabPageCatalogue.Controls.Add(Me.Total_Timbre)
        Me.TabPageCatalogue.Controls.Add(Me.Lots_Pays)
        Me.TabPageCatalogue.Controls.Add(Me.Lot_Desc)
        Me.TabPageCatalogue.Controls.Add(Me.Dates)
        Me.TabPageCatalogue.Controls.Add(Me.codeLot)
        Me.TabPageCatalogue.Controls.Add(Me.historiquePays)
        Me.TabPageCatalogue.Controls.Add(Me.Historique_Filtre)
        Me.TabPageCatalogue.Controls.Add(Me.Cadre_Historique)
        Me.TabPageCatalogue.Controls.Add(Me.Commentaire2TB)
        Me.TabPageCatalogue.Controls.Add(Me.CommentateurTB)
        Me.TabPageCatalogue.Controls.Add(Me.GroupBox_Appréciateur)
        Me.TabPageCatalogue.Name = "TabPageCatalogue"
        Me.TabPageCatalogue.TabIndex = 1
        Me.TabPageCatalogue.Text = "Catalogue"
        Me.TabPageCatalogue.UseVisualStyleBackColor = True
        '
        'TabPage_Timbre
        '
        Me.TabPage_Timbre.Name = "TabPage_Timbre"
        Me.TabPage_Timbre.TabIndex = 2
        Me.TabPage_Timbre.Text = "Collections"
        Me.TabPage_Timbre.UseVisualStyleBackColor = True
        '
        'TabPageAlbums
        '
        Me.TabPageAlbums.Controls.Add(Me.ComboBox_Cadre)
        Me.TabPageAlbums.Controls.Add(Me.ComboBoxClasseurAlbums)
        Me.TabPageAlbums.Name = "TabPageAlbums"
        Me.TabPageAlbums.TabIndex = 3
        Me.TabPageAlbums.Text = "Albums"
        Me.TabPageAlbums.UseVisualStyleBackColor = True
        '
        'TabPageRecherches
        '
        Me.TabPageRecherches.Controls.Add(Me.Bouton_Rechercher)
        Me.TabPageRecherches.Controls.Add(Me.Bouton_Exportxls)
        Me.TabPageRecherches.Controls.Add(Me.Btn_Annul_Depot)
        Me.TabPageRecherches.Controls.Add(Me.Texte_NumeroLot)
        Me.TabPageRecherches.Controls.Add(Me.DataGrid_Listes)
        Me.TabPageRecherches.Name = "TabPageRecherches"
        Me.TabPageRecherches.TabIndex = 4
        Me.TabPageRecherches.Text = "Recherches"
        Me.TabPageRecherches.UseVisualStyleBackColor = True
        '
        'TabPageAide
        '
        Me.TabPageAide.Name = "TabPageAide"
        Me.TabPageAide.TabIndex = 5
        Me.TabPageAide.Text = "Aide"
        Me.TabPageAide.UseVisualStyleBackColor = True
        '
        'TabPageBudget
        '
        Me.TabPageBudget.Controls.Add(Me.TexteTotaux)
        Me.TabPageBudget.Name = "TabPageBudget"
        Me.TabPageBudget.TabIndex = 6
        Me.TabPageBudget.Text = "Budget"
        Me.TabPageBudget.UseVisualStyleBackColor = True
        '
        'TabPagePartager
        '
        Me.TabPagePartager.Controls.Add(Me.lblPathFTP)
        Me.TabPagePartager.Controls.Add(Me.txtFTPCreerDossier)
        Me.TabPagePartager.Controls.Add(Me.ProgressBarFTP)
        Me.TabPagePartager.Controls.Add(Me.lblnb1ma)
        Me.TabPagePartager.Controls.Add(Me.btnEnvoiFTP)
        Me.TabPagePartager.Controls.Add(Me.Lab_Titre)
        Me.TabPagePartager.Controls.Add(Me.lblProgInfo)
        Me.TabPagePartager.Name = "TabPagePartager"
        Me.TabPagePartager.TabIndex = 7
        Me.TabPagePartager.Text = "Partager"
        Me.TabPagePartager.UseVisualStyleBackColor = True
        '
        'TabPageRetoucher
        '
        Me.TabPageRetoucher.Name = "TabPageRetoucher"
        Me.TabPageRetoucher.TabIndex = 8
        Me.TabPageRetoucher.Text = "Retouche d'images"
        Me.TabPageRetoucher.UseVisualStyleBackColor = True
        '
        'TabPageImport
        '
        Me.TabPageImport.Controls.Add(Me.CheckedList_Collections)
        Me.TabPageImport.Controls.Add(Me.CheckedList_Utilisateurs)
        Me.TabPageImport.Controls.Add(Me.TextBox_Bdd)
        Me.TabPageImport.Controls.Add(Me.TextBox_Sauve)
        Me.TabPageImport.Controls.Add(Me.Bouton_Sauvegarde)
        Me.TabPageImport.Controls.Add(Me.Bouton_Restaurer)
        Me.TabPageImport.Controls.Add(Me.Bouton_ImportBdd)
        Me.TabPageImport.Controls.Add(Me.Bouton_Exportmdb)
        Me.TabPageImport.Name = "TabPageImport"
        Me.TabPageImport.TabIndex = 9
        Me.TabPageImport.Text = "Bases de données"
        Me.TabPageImport.UseVisualStyleBackColor = True
        '
        'Label_ExportMC
        '
        Me.Label_ExportMC.Location = New System.Drawing.Point(8, 8)
        Me.Label_ExportMC.Size = New System.Drawing.Size(440, 22)
        Me.Label_ExportMC.Name = "Label_ExportMC"
        '
        'LabelDLL
        '
        Me.LabelDLL.Location = New System.Drawing.Point(8, 632)
        Me.LabelDLL.Size = New System.Drawing.Size(200, 22)
        Me.LabelDLL.Name = "LabelDLL"
        '
        'TitreClient
        '
        Me.TitreClient.Location = New System.Drawing.Point(468, 8)
        Me.TitreClient.Size = New System.Drawing.Size(200, 22)
        Me.TitreClient.Name = "TitreClient"
        '
        'Label_Mode_Utilisation
        '
        Me.Label_Mode_Utilisation.Location = New System.Drawing.Point(698, 8)
        Me.Label_Mode_Utilisation.Size = New System.Drawing.Size(200, 22)
        Me.Label_Mode_Utilisation.Name = "Label_Mode_Utilisation"
        '
        'TextBox_Evaluation
        '
        Me.TextBox_Evaluation.Location = New System.Drawing.Point(8, 42)
        Me.TextBox_Evaluation.Size = New System.Drawing.Size(440, 44)
        Me.TextBox_Evaluation.Name = "TextBox_Evaluation"
        Me.TextBox_Evaluation.Multiline = True
        Me.TextBox_Evaluation.ReadOnly = True
        '
        'Imprimeur_Compte
        '
        Me.Imprimeur_Compte.Location = New System.Drawing.Point(216, 632)
        Me.Imprimeur_Compte.Size = New System.Drawing.Size(200, 22)
        Me.Imprimeur_Compte.Name = "Imprimeur_Compte"
        '
        'Lab_GoogleFTP
        '
        Me.Lab_GoogleFTP.Location = New System.Drawing.Point(468, 42)
        Me.Lab_GoogleFTP.Size = New System.Drawing.Size(200, 22)
        Me.Lab_GoogleFTP.Name = "Lab_GoogleFTP"
        '
        'CheckBox_Hors_Connexion
        '
        Me.CheckBox_Hors_Connexion.Location = New System.Drawing.Point(698, 42)
        Me.CheckBox_Hors_Connexion.Size = New System.Drawing.Size(200, 22)
        Me.CheckBox_Hors_Connexion.Name = "CheckBox_Hors_Connexion"
        Me.CheckBox_Hors_Connexion.Text = "Hors connexion"
        '
        'Titre_Base
        '
        Me.Titre_Base.Location = New System.Drawing.Point(424, 632)
        Me.Titre_Base.Size = New System.Drawing.Size(200, 22)
        Me.Titre_Base.Name = "Titre_Base"
        '
        'Path_Base
        '
        Me.Path_Base.Location = New System.Drawing.Point(632, 632)
        Me.Path_Base.Size = New System.Drawing.Size(200, 22)
        Me.Path_Base.Name = "Path_Base"
        Me.Path_Base.ReadOnly = True
        '
        'Web_Moyen
        '
        Me.Web_Moyen.Location = New System.Drawing.Point(468, 76)
        Me.Web_Moyen.Size = New System.Drawing.Size(200, 22)
        Me.Web_Moyen.Name = "Web_Moyen"
        Me.Web_Moyen.ReadOnly = True
        '
        'Web_Autre
        '
        Me.Web_Autre.Location = New System.Drawing.Point(698, 76)
        Me.Web_Autre.Size = New System.Drawing.Size(200, 22)
        Me.Web_Autre.Name = "Web_Autre"
        Me.Web_Autre.ReadOnly = True
        '
        'Lab_Evol2
        '
        Me.Lab_Evol2.Location = New System.Drawing.Point(8, 110)
        Me.Lab_Evol2.Size = New System.Drawing.Size(200, 22)
        Me.Lab_Evol2.Name = "Lab_Evol2"
        '
        'Lab_Pays
        '
        Me.Lab_Pays.Location = New System.Drawing.Point(238, 110)
        Me.Lab_Pays.Size = New System.Drawing.Size(200, 22)
        Me.Lab_Pays.Name = "Lab_Pays"
        Me.Lab_Pays.Visible = False
        '
        '뀩꿮
        '
        Me.뀩꿮.Location = New System.Drawing.Point(468, 110)
        Me.뀩꿮.Size = New System.Drawing.Size(200, 22)
        Me.뀩꿮.Name = "뀩꿮"
        Me.뀩꿮.Visible = False
        '
        '뀀뀧
        '
        Me.뀀뀧.Location = New System.Drawing.Point(698, 110)
        Me.뀀뀧.Size = New System.Drawing.Size(200, 22)
        Me.뀀뀧.Name = "뀀뀧"
        Me.뀀뀧.Text = "Site Internet"
        '
        'WebCDCollector
        '
        Me.WebCDCollector.Location = New System.Drawing.Point(8, 420)
        Me.WebCDCollector.Size = New System.Drawing.Size(440, 200)
        Me.WebCDCollector.Name = "WebCDCollector"
        '
        'RichTextBox
        '
        Me.RichTextBox.Location = New System.Drawing.Point(460, 420)
        Me.RichTextBox.Size = New System.Drawing.Size(440, 200)
        Me.RichTextBox.Name = "RichTextBox"
        '
        'Bloquer
        '
        Me.Bloquer.Controls.Add(Me.CheckBlocage)
        Me.Bloquer.Controls.Add(Me.Couleur_Moyen)
        Me.Bloquer.Controls.Add(Me.Check_Date_Moy)
        Me.Bloquer.Controls.Add(Me.Check_Date_Autre)
        Me.Bloquer.Controls.Add(Me.Check_Value_Moy)
        Me.Bloquer.Controls.Add(Me.Check_SeNePas)
        Me.Bloquer.Controls.Add(Me.CheckBox_InfoBulles)
        Me.Bloquer.Controls.Add(Me.CheckBox_Loupe)
        Me.Bloquer.Controls.Add(Me.꿒뀴)
        Me.Bloquer.Controls.Add(Me.Check1)
        Me.Bloquer.Controls.Add(Me.Check2)
        Me.Bloquer.Controls.Add(Me.Check3)
        Me.Bloquer.Controls.Add(Me.Check4)
        Me.Bloquer.Controls.Add(Me.Check5)
        Me.Bloquer.Controls.Add(Me.Check6)
        Me.Bloquer.Controls.Add(Me.Check7)
        Me.Bloquer.Controls.Add(Me.Check8)
        Me.Bloquer.Controls.Add(Me.Check_NO)
        Me.Bloquer.Controls.Add(Me.Check_Pos_Neg)
        Me.Bloquer.Controls.Add(Me.Check_Num_Moyen)
        Me.Bloquer.Controls.Add(Me.Check_Perforation)
        Me.Bloquer.Controls.Add(Me.Ch_Filigrane_MC)
        Me.Bloquer.Controls.Add(Me.Check_Fluo_MC)
        Me.Bloquer.Controls.Add(Me.Langue_Periode)
        Me.Bloquer.Controls.Add(Me.Recup_Val_Moy_Annee)
        Me.Bloquer.Controls.Add(Me.Recup_Val_Moy)
        Me.Bloquer.Controls.Add(Me.Recup_Série_Moy)
        Me.Bloquer.Controls.Add(Me.Recup_Val_Moy_Year_Autre)
        Me.Bloquer.Controls.Add(Me.Recup_Val_Moy_Aut)
        Me.Bloquer.Controls.Add(Me.Recup_Coin_Aut)
        Me.Bloquer.Controls.Add(Me.Recup_Val_Period_Aut)
        Me.Bloquer.Controls.Add(Me.Recup_Onglet)
        Me.Bloquer.Controls.Add(Me.Recup_Coin_Moy)
        Me.Bloquer.Controls.Add(Me.Recup_Coin_Lig_Moy)
        Me.Bloquer.Controls.Add(Me.Check_Onglet)
        Me.Bloquer.Controls.Add(Me.꿒꿾)
        Me.Bloquer.Controls.Add(Me.Bouton_Loupe)
        Me.Bloquer.Location = New System.Drawing.Point(8, 160)
        Me.Bloquer.Size = New System.Drawing.Size(900, 250)
        Me.Bloquer.Name = "Bloquer"
        '
        'CheckBlocage
        '
        Me.CheckBlocage.Location = New System.Drawing.Point(8, 8)
        Me.CheckBlocage.Size = New System.Drawing.Size(200, 22)
        Me.CheckBlocage.Name = "CheckBlocage"
        Me.CheckBlocage.Text = "Bloquer la largeur des listes"
        '
        'Couleur_Moyen
        '
        Me.Couleur_Moyen.Location = New System.Drawing.Point(238, 8)
        Me.Couleur_Moyen.Size = New System.Drawing.Size(200, 22)
        Me.Couleur_Moyen.Name = "Couleur_Moyen"
        Me.Couleur_Moyen.Text = "Couleurs"
        '
        'Check_Date_Moy
        '
        Me.Check_Date_Moy.Location = New System.Drawing.Point(468, 8)
        Me.Check_Date_Moy.Size = New System.Drawing.Size(200, 22)
        Me.Check_Date_Moy.Name = "Check_Date_Moy"
        Me.Check_Date_Moy.Text = "Colonne des dates"
        '
        'Check_Date_Autre
        '
        Me.Check_Date_Autre.Location = New System.Drawing.Point(698, 8)
        Me.Check_Date_Autre.Size = New System.Drawing.Size(200, 22)
        Me.Check_Date_Autre.Name = "Check_Date_Autre"
        Me.Check_Date_Autre.Text = "Dates"
        '
        'Check_Value_Moy
        '
        Me.Check_Value_Moy.Location = New System.Drawing.Point(8, 34)
        Me.Check_Value_Moy.Size = New System.Drawing.Size(200, 22)
        Me.Check_Value_Moy.Name = "Check_Value_Moy"
        Me.Check_Value_Moy.Text = "Taille moyenne"
        '
        'Check_SeNePas
        '
        Me.Check_SeNePas.Location = New System.Drawing.Point(238, 34)
        Me.Check_SeNePas.Size = New System.Drawing.Size(200, 22)
        Me.Check_SeNePas.Name = "Check_SeNePas"
        Me.Check_SeNePas.Text = "Séries"
        '
        'CheckBox_InfoBulles
        '
        Me.CheckBox_InfoBulles.Location = New System.Drawing.Point(468, 34)
        Me.CheckBox_InfoBulles.Size = New System.Drawing.Size(200, 22)
        Me.CheckBox_InfoBulles.Name = "CheckBox_InfoBulles"
        Me.CheckBox_InfoBulles.Text = "Info-bulles"
        '
        'CheckBox_Loupe
        '
        Me.CheckBox_Loupe.Location = New System.Drawing.Point(698, 34)
        Me.CheckBox_Loupe.Size = New System.Drawing.Size(200, 22)
        Me.CheckBox_Loupe.Name = "CheckBox_Loupe"
        Me.CheckBox_Loupe.Text = "Loupe"
        '
        '꿒뀴
        '
        Me.꿒뀴.Location = New System.Drawing.Point(8, 60)
        Me.꿒뀴.Size = New System.Drawing.Size(200, 22)
        Me.꿒뀴.Name = "꿒뀴"
        Me.꿒뀴.Text = "Loupe par défaut"
        '
        'Check1
        '
        Me.Check1.Location = New System.Drawing.Point(238, 60)
        Me.Check1.Size = New System.Drawing.Size(200, 22)
        Me.Check1.Name = "Check1"
        Me.Check1.Text = "Option 1"
        '
        'Check2
        '
        Me.Check2.Location = New System.Drawing.Point(468, 60)
        Me.Check2.Size = New System.Drawing.Size(200, 22)
        Me.Check2.Name = "Check2"
        Me.Check2.Text = "Option 2"
        '
        'Check3
        '
        Me.Check3.Location = New System.Drawing.Point(698, 60)
        Me.Check3.Size = New System.Drawing.Size(200, 22)
        Me.Check3.Name = "Check3"
        Me.Check3.Text = "Option 3"
        '
        'Check4
        '
        Me.Check4.Location = New System.Drawing.Point(8, 86)
        Me.Check4.Size = New System.Drawing.Size(200, 22)
        Me.Check4.Name = "Check4"
        Me.Check4.Text = "Option 4"
        '
        'Check5
        '
        Me.Check5.Location = New System.Drawing.Point(238, 86)
        Me.Check5.Size = New System.Drawing.Size(200, 22)
        Me.Check5.Name = "Check5"
        Me.Check5.Text = "Option 5"
        '
        'Check6
        '
        Me.Check6.Location = New System.Drawing.Point(468, 86)
        Me.Check6.Size = New System.Drawing.Size(200, 22)
        Me.Check6.Name = "Check6"
        Me.Check6.Text = "Option 6"
        '
        'Check7
        '
        Me.Check7.Location = New System.Drawing.Point(698, 86)
        Me.Check7.Size = New System.Drawing.Size(200, 22)
        Me.Check7.Name = "Check7"
        Me.Check7.Text = "Option 7"
        '
        'Check8
        '
        Me.Check8.Location = New System.Drawing.Point(8, 112)
        Me.Check8.Size = New System.Drawing.Size(200, 22)
        Me.Check8.Name = "Check8"
        Me.Check8.Text = "Option 8"
        '
        'Check_NO
        '
        Me.Check_NO.Location = New System.Drawing.Point(238, 112)
        Me.Check_NO.Size = New System.Drawing.Size(200, 22)
        Me.Check_NO.Name = "Check_NO"
        Me.Check_NO.Text = "Cadre"
        '
        'Check_Pos_Neg
        '
        Me.Check_Pos_Neg.Location = New System.Drawing.Point(468, 112)
        Me.Check_Pos_Neg.Size = New System.Drawing.Size(200, 22)
        Me.Check_Pos_Neg.Name = "Check_Pos_Neg"
        Me.Check_Pos_Neg.Text = "Positif / négatif"
        '
        'Check_Num_Moyen
        '
        Me.Check_Num_Moyen.Location = New System.Drawing.Point(698, 112)
        Me.Check_Num_Moyen.Size = New System.Drawing.Size(200, 22)
        Me.Check_Num_Moyen.Name = "Check_Num_Moyen"
        Me.Check_Num_Moyen.Text = "Numéros"
        '
        'Check_Perforation
        '
        Me.Check_Perforation.Location = New System.Drawing.Point(8, 138)
        Me.Check_Perforation.Size = New System.Drawing.Size(200, 22)
        Me.Check_Perforation.Name = "Check_Perforation"
        Me.Check_Perforation.Text = "Dentelure"
        '
        'Ch_Filigrane_MC
        '
        Me.Ch_Filigrane_MC.Location = New System.Drawing.Point(238, 138)
        Me.Ch_Filigrane_MC.Size = New System.Drawing.Size(200, 22)
        Me.Ch_Filigrane_MC.Name = "Ch_Filigrane_MC"
        Me.Ch_Filigrane_MC.Text = "Filigrane"
        '
        'Check_Fluo_MC
        '
        Me.Check_Fluo_MC.Location = New System.Drawing.Point(468, 138)
        Me.Check_Fluo_MC.Size = New System.Drawing.Size(200, 22)
        Me.Check_Fluo_MC.Name = "Check_Fluo_MC"
        Me.Check_Fluo_MC.Text = "Fluorescence"
        '
        'Langue_Periode
        '
        Me.Langue_Periode.Location = New System.Drawing.Point(698, 138)
        Me.Langue_Periode.Size = New System.Drawing.Size(200, 22)
        Me.Langue_Periode.Name = "Langue_Periode"
        '
        'Recup_Val_Moy_Annee
        '
        Me.Recup_Val_Moy_Annee.Location = New System.Drawing.Point(8, 164)
        Me.Recup_Val_Moy_Annee.Size = New System.Drawing.Size(200, 22)
        Me.Recup_Val_Moy_Annee.Name = "Recup_Val_Moy_Annee"
        '
        'Recup_Val_Moy
        '
        Me.Recup_Val_Moy.Location = New System.Drawing.Point(238, 164)
        Me.Recup_Val_Moy.Size = New System.Drawing.Size(200, 22)
        Me.Recup_Val_Moy.Name = "Recup_Val_Moy"
        '
        'Recup_Série_Moy
        '
        Me.Recup_Série_Moy.Location = New System.Drawing.Point(468, 164)
        Me.Recup_Série_Moy.Size = New System.Drawing.Size(200, 22)
        Me.Recup_Série_Moy.Name = "Recup_Série_Moy"
        '
        'Recup_Val_Moy_Year_Autre
        '
        Me.Recup_Val_Moy_Year_Autre.Location = New System.Drawing.Point(698, 164)
        Me.Recup_Val_Moy_Year_Autre.Size = New System.Drawing.Size(200, 22)
        Me.Recup_Val_Moy_Year_Autre.Name = "Recup_Val_Moy_Year_Autre"
        Me.Recup_Val_Moy_Year_Autre.Text = "100"
        '
        'Recup_Val_Moy_Aut
        '
        Me.Recup_Val_Moy_Aut.Location = New System.Drawing.Point(8, 190)
        Me.Recup_Val_Moy_Aut.Size = New System.Drawing.Size(200, 22)
        Me.Recup_Val_Moy_Aut.Name = "Recup_Val_Moy_Aut"
        Me.Recup_Val_Moy_Aut.Text = "100"
        '
        'Recup_Coin_Aut
        '
        Me.Recup_Coin_Aut.Location = New System.Drawing.Point(238, 190)
        Me.Recup_Coin_Aut.Size = New System.Drawing.Size(200, 22)
        Me.Recup_Coin_Aut.Name = "Recup_Coin_Aut"
        Me.Recup_Coin_Aut.Text = "100"
        '
        'Recup_Val_Period_Aut
        '
        Me.Recup_Val_Period_Aut.Location = New System.Drawing.Point(468, 190)
        Me.Recup_Val_Period_Aut.Size = New System.Drawing.Size(200, 22)
        Me.Recup_Val_Period_Aut.Name = "Recup_Val_Period_Aut"
        Me.Recup_Val_Period_Aut.Text = "100"
        '
        'Recup_Onglet
        '
        Me.Recup_Onglet.Location = New System.Drawing.Point(698, 190)
        Me.Recup_Onglet.Size = New System.Drawing.Size(200, 22)
        Me.Recup_Onglet.Name = "Recup_Onglet"
        '
        'Recup_Coin_Moy
        '
        Me.Recup_Coin_Moy.Location = New System.Drawing.Point(8, 216)
        Me.Recup_Coin_Moy.Size = New System.Drawing.Size(200, 22)
        Me.Recup_Coin_Moy.Name = "Recup_Coin_Moy"
        '
        'Recup_Coin_Lig_Moy
        '
        Me.Recup_Coin_Lig_Moy.Location = New System.Drawing.Point(238, 216)
        Me.Recup_Coin_Lig_Moy.Size = New System.Drawing.Size(200, 22)
        Me.Recup_Coin_Lig_Moy.Name = "Recup_Coin_Lig_Moy"
        '
        'Check_Onglet
        '
        Me.Check_Onglet.Location = New System.Drawing.Point(468, 216)
        Me.Check_Onglet.Size = New System.Drawing.Size(200, 22)
        Me.Check_Onglet.Name = "Check_Onglet"
        Me.Check_Onglet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Check_Onglet.Items.AddRange(New Object() {"Accueil", "Catalogue", "Collections", "Albums", "Recherches", "Aide", "Budget", "Partager", "Retouche d'images", "Bases de données"})
        '
        '꿒꿾
        '
        Me.꿒꿾.Location = New System.Drawing.Point(698, 216)
        Me.꿒꿾.Size = New System.Drawing.Size(200, 22)
        Me.꿒꿾.Name = "꿒꿾"
        '
        'Bouton_Loupe
        '
        Me.Bouton_Loupe.Location = New System.Drawing.Point(8, 242)
        Me.Bouton_Loupe.Size = New System.Drawing.Size(200, 22)
        Me.Bouton_Loupe.Name = "Bouton_Loupe"
        Me.Bouton_Loupe.Text = "Loupe"
        '
        'Liste_Pays
        '
        Me.Liste_Pays.Location = New System.Drawing.Point(8, 8)
        Me.Liste_Pays.Size = New System.Drawing.Size(200, 160)
        Me.Liste_Pays.Name = "Liste_Pays"
        '
        'Liste_Lots_Thèmes
        '
        Me.Liste_Lots_Thèmes.Location = New System.Drawing.Point(216, 8)
        Me.Liste_Lots_Thèmes.Size = New System.Drawing.Size(200, 160)
        Me.Liste_Lots_Thèmes.Name = "Liste_Lots_Thèmes"
        '
        'Liste_Années
        '
        Me.Liste_Années.Location = New System.Drawing.Point(424, 8)
        Me.Liste_Années.Size = New System.Drawing.Size(200, 160)
        Me.Liste_Années.Name = "Liste_Années"
        '
        'Liste_Timbres
        '
        Me.Liste_Timbres.Location = New System.Drawing.Point(632, 8)
        Me.Liste_Timbres.Size = New System.Drawing.Size(200, 160)
        Me.Liste_Timbres.Name = "Liste_Timbres"
        '
        'Liste_Timbres2
        '
        Me.Liste_Timbres2.Location = New System.Drawing.Point(8, 672)
        Me.Liste_Timbres2.Size = New System.Drawing.Size(200, 160)
        Me.Liste_Timbres2.Name = "Liste_Timbres2"
        '
        'ListBox_Dispoliste
        '
        Me.ListBox_Dispoliste.Location = New System.Drawing.Point(216, 672)
        Me.ListBox_Dispoliste.Size = New System.Drawing.Size(200, 160)
        Me.ListBox_Dispoliste.Name = "ListBox_Dispoliste"
        '
        'ListBox_Mancoliste
        '
        Me.ListBox_Mancoliste.Location = New System.Drawing.Point(424, 672)
        Me.ListBox_Mancoliste.Size = New System.Drawing.Size(200, 160)
        Me.ListBox_Mancoliste.Name = "ListBox_Mancoliste"
        '
        'ListBox_Clés_Timbres
        '
        Me.ListBox_Clés_Timbres.Location = New System.Drawing.Point(8, 176)
        Me.ListBox_Clés_Timbres.Size = New System.Drawing.Size(200, 22)
        Me.ListBox_Clés_Timbres.Name = "ListBox_Clés_Timbres"
        Me.ListBox_Clés_Timbres.Visible = False
        '
        'ListBox_Clés_Collection
        '
        Me.ListBox_Clés_Collection.Location = New System.Drawing.Point(238, 176)
        Me.ListBox_Clés_Collection.Size = New System.Drawing.Size(200, 22)
        Me.ListBox_Clés_Collection.Name = "ListBox_Clés_Collection"
        Me.ListBox_Clés_Collection.Visible = False
        '
        'ListBox_Clés_Dispoliste
        '
        Me.ListBox_Clés_Dispoliste.Location = New System.Drawing.Point(468, 176)
        Me.ListBox_Clés_Dispoliste.Size = New System.Drawing.Size(200, 22)
        Me.ListBox_Clés_Dispoliste.Name = "ListBox_Clés_Dispoliste"
        Me.ListBox_Clés_Dispoliste.Visible = False
        '
        'ListBox_Clés_Mancoliste
        '
        Me.ListBox_Clés_Mancoliste.Location = New System.Drawing.Point(698, 176)
        Me.ListBox_Clés_Mancoliste.Size = New System.Drawing.Size(200, 22)
        Me.ListBox_Clés_Mancoliste.Name = "ListBox_Clés_Mancoliste"
        Me.ListBox_Clés_Mancoliste.Visible = False
        '
        'TextBox_Nb_Pays
        '
        Me.TextBox_Nb_Pays.Location = New System.Drawing.Point(8, 210)
        Me.TextBox_Nb_Pays.Size = New System.Drawing.Size(200, 22)
        Me.TextBox_Nb_Pays.Name = "TextBox_Nb_Pays"
        Me.TextBox_Nb_Pays.ReadOnly = True
        '
        'TextBox_Nb_Lots
        '
        Me.TextBox_Nb_Lots.Location = New System.Drawing.Point(238, 210)
        Me.TextBox_Nb_Lots.Size = New System.Drawing.Size(200, 22)
        Me.TextBox_Nb_Lots.Name = "TextBox_Nb_Lots"
        Me.TextBox_Nb_Lots.ReadOnly = True
        '
        'TextBox_Nb_Années
        '
        Me.TextBox_Nb_Années.Location = New System.Drawing.Point(468, 210)
        Me.TextBox_Nb_Années.Size = New System.Drawing.Size(200, 22)
        Me.TextBox_Nb_Années.Name = "TextBox_Nb_Années"
        Me.TextBox_Nb_Années.ReadOnly = True
        '
        'TextBox_Nb_Timbres
        '
        Me.TextBox_Nb_Timbres.Location = New System.Drawing.Point(698, 210)
        Me.TextBox_Nb_Timbres.Size = New System.Drawing.Size(200, 22)
        Me.TextBox_Nb_Timbres.Name = "TextBox_Nb_Timbres"
        Me.TextBox_Nb_Timbres.ReadOnly = True
        '
        'ComboBox_Dentelure
        '
        Me.ComboBox_Dentelure.Location = New System.Drawing.Point(8, 244)
        Me.ComboBox_Dentelure.Size = New System.Drawing.Size(200, 22)
        Me.ComboBox_Dentelure.Name = "ComboBox_Dentelure"
        '
        'ComboBox_Impression
        '
        Me.ComboBox_Impression.Location = New System.Drawing.Point(238, 244)
        Me.ComboBox_Impression.Size = New System.Drawing.Size(200, 22)
        Me.ComboBox_Impression.Name = "ComboBox_Impression"
        '
        'ComboBox_Graveur
        '
        Me.ComboBox_Graveur.Location = New System.Drawing.Point(468, 244)
        Me.ComboBox_Graveur.Size = New System.Drawing.Size(200, 22)
        Me.ComboBox_Graveur.Name = "ComboBox_Graveur"
        '
        'ComboBox_Dessinateur
        '
        Me.ComboBox_Dessinateur.Location = New System.Drawing.Point(698, 244)
        Me.ComboBox_Dessinateur.Size = New System.Drawing.Size(200, 22)
        Me.ComboBox_Dessinateur.Name = "ComboBox_Dessinateur"
        '
        'Langue_Gravures
        '
        Me.Langue_Gravures.Location = New System.Drawing.Point(8, 278)
        Me.Langue_Gravures.Size = New System.Drawing.Size(200, 22)
        Me.Langue_Gravures.Name = "Langue_Gravures"
        Me.Langue_Gravures.Items.AddRange(New Object() {"Français", "English"})
        '
        'Bloc_Gravures
        '
        Me.Bloc_Gravures.Location = New System.Drawing.Point(238, 278)
        Me.Bloc_Gravures.Size = New System.Drawing.Size(200, 22)
        Me.Bloc_Gravures.Name = "Bloc_Gravures"
        '
        'Label_Album : where the page-layout window opens (Collector.10: 5 pixels right of its left
        ' edge, 147 pixels above its bottom edge), on the albums tab below its lists, so that all of
        ' the window lies on a 1280 x 1024 screen
        '
        Me.Label_Album.Location = New System.Drawing.Point(8, 580)
        Me.Label_Album.Size = New System.Drawing.Size(200, 22)
        Me.Label_Album.Name = "Label_Album"
        '
        'Check_All_Value_Click
        '
        Me.Check_All_Value_Click.Location = New System.Drawing.Point(698, 278)
        Me.Check_All_Value_Click.Size = New System.Drawing.Size(200, 22)
        Me.Check_All_Value_Click.Name = "Check_All_Value_Click"
        Me.Check_All_Value_Click.Text = "Toutes les valeurs"
        '
        'Recup_Ciel
        '
        Me.Recup_Ciel.Location = New System.Drawing.Point(8, 312)
        Me.Recup_Ciel.Size = New System.Drawing.Size(200, 22)
        Me.Recup_Ciel.Name = "Recup_Ciel"
        '
        'AperçuFondEcran
        '
        Me.AperçuFondEcran.Location = New System.Drawing.Point(238, 312)
        Me.AperçuFondEcran.Size = New System.Drawing.Size(200, 22)
        Me.AperçuFondEcran.Name = "AperçuFondEcran"
        '
        'Bouton_Ajouter
        '
        Me.Bouton_Ajouter.Location = New System.Drawing.Point(468, 312)
        Me.Bouton_Ajouter.Size = New System.Drawing.Size(200, 22)
        Me.Bouton_Ajouter.Name = "Bouton_Ajouter"
        Me.Bouton_Ajouter.Text = "Ajouter"
        '
        'Bouton_Modifier
        '
        Me.Bouton_Modifier.Location = New System.Drawing.Point(698, 312)
        Me.Bouton_Modifier.Size = New System.Drawing.Size(200, 22)
        Me.Bouton_Modifier.Name = "Bouton_Modifier"
        Me.Bouton_Modifier.Text = "Modifier"
        '
        'Bouton_Supprimer
        '
        Me.Bouton_Supprimer.Location = New System.Drawing.Point(8, 346)
        Me.Bouton_Supprimer.Size = New System.Drawing.Size(200, 22)
        Me.Bouton_Supprimer.Name = "Bouton_Supprimer"
        Me.Bouton_Supprimer.Text = "Supprimer"
        '
        'ComboBox_Cadre
        '
        Me.ComboBox_Cadre.Location = New System.Drawing.Point(8, 8)
        Me.ComboBox_Cadre.Size = New System.Drawing.Size(200, 22)
        Me.ComboBox_Cadre.Name = "ComboBox_Cadre"
        Me.ComboBox_Cadre.Items.AddRange(New Object() {"150 x 217", "155 x 224", "160 x 231", "170 x 246", "180 x 260", "182 x 263", "190 x 274", "194 x 280", "200 x 289", "205 x 296", "Sans cadre"})
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(8, 662)
        Me.WebBrowser1.Size = New System.Drawing.Size(200, 22)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ReadOnly = True
        '
        'Bouton_Rechercher
        '
        Me.Bouton_Rechercher.Location = New System.Drawing.Point(8, 458)
        Me.Bouton_Rechercher.Size = New System.Drawing.Size(200, 22)
        Me.Bouton_Rechercher.Name = "Bouton_Rechercher"
        Me.Bouton_Rechercher.Text = "Rechercher"
        '
        'Bouton_Exportxls
        '
        Me.Bouton_Exportxls.Location = New System.Drawing.Point(238, 458)
        Me.Bouton_Exportxls.Size = New System.Drawing.Size(200, 22)
        Me.Bouton_Exportxls.Name = "Bouton_Exportxls"
        Me.Bouton_Exportxls.Text = "Exporter"
        '
        'CheckedList_Collections
        '
        Me.CheckedList_Collections.Location = New System.Drawing.Point(8, 8)
        Me.CheckedList_Collections.Size = New System.Drawing.Size(200, 160)
        Me.CheckedList_Collections.Name = "CheckedList_Collections"
        Me.CheckedList_Collections.Items.AddRange(New Object() {"", "", "", "", "", "", "", "", "", ""})
        '
        'CheckedList_Utilisateurs
        '
        Me.CheckedList_Utilisateurs.Location = New System.Drawing.Point(238, 8)
        Me.CheckedList_Utilisateurs.Size = New System.Drawing.Size(200, 100)
        Me.CheckedList_Utilisateurs.Name = "CheckedList_Utilisateurs"
        Me.CheckedList_Utilisateurs.Items.AddRange(New Object() {"", "", "", "", ""})
        '
        'TextBox_Bdd
        '
        Me.TextBox_Bdd.Location = New System.Drawing.Point(468, 8)
        Me.TextBox_Bdd.Size = New System.Drawing.Size(200, 22)
        Me.TextBox_Bdd.Name = "TextBox_Bdd"
        '
        'TextBox_Sauve
        '
        Me.TextBox_Sauve.Location = New System.Drawing.Point(698, 8)
        Me.TextBox_Sauve.Size = New System.Drawing.Size(440, 22)
        Me.TextBox_Sauve.Name = "TextBox_Sauve"
        Me.TextBox_Sauve.ReadOnly = True
        '
        'Bouton_Sauvegarde
        '
        Me.Bouton_Sauvegarde.Location = New System.Drawing.Point(8, 520)
        Me.Bouton_Sauvegarde.Size = New System.Drawing.Size(200, 22)
        Me.Bouton_Sauvegarde.Name = "Bouton_Sauvegarde"
        Me.Bouton_Sauvegarde.Text = "Sauvegarder"
        '
        'Bouton_Restaurer
        '
        Me.Bouton_Restaurer.Location = New System.Drawing.Point(238, 520)
        Me.Bouton_Restaurer.Size = New System.Drawing.Size(200, 22)
        Me.Bouton_Restaurer.Name = "Bouton_Restaurer"
        Me.Bouton_Restaurer.Text = "Restaurer"
        '
        'Bouton_ImportBdd
        '
        Me.Bouton_ImportBdd.Location = New System.Drawing.Point(468, 520)
        Me.Bouton_ImportBdd.Size = New System.Drawing.Size(200, 22)
        Me.Bouton_ImportBdd.Name = "Bouton_ImportBdd"
        Me.Bouton_ImportBdd.Text = "Importer"
        '
        'Bouton_Exportmdb
        '
        Me.Bouton_Exportmdb.Location = New System.Drawing.Point(698, 520)
        Me.Bouton_Exportmdb.Size = New System.Drawing.Size(200, 22)
        Me.Bouton_Exportmdb.Name = "Bouton_Exportmdb"
        Me.Bouton_Exportmdb.Text = "Exporter"
        '
        'Timer_MAJFTP
        '
        '
        'Timer_MAJGamme
        '
        '
        'BéquilleGamme
        '
        '
        'Désactivation_Gammes
        '
        '
        'ToolTip_Aide
        '
        '
        'OpenFileDialog1
        '
        '
        'Photo_Primaire
        '
        '
        'Label_ListeTimbresInfoOrigine : the help and message line of every page (the handlers of all
        ' the areas write to it), under the tabs
        '
        Me.Label_ListeTimbresInfoOrigine.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label_ListeTimbresInfoOrigine.Size = New System.Drawing.Size(440, 22)
        Me.Label_ListeTimbresInfoOrigine.Name = "Label_ListeTimbresInfoOrigine"
        '
        'Commentaire3TB
        '
        Me.Commentaire3TB.Location = New System.Drawing.Point(632, 672)
        Me.Commentaire3TB.Size = New System.Drawing.Size(200, 22)
        Me.Commentaire3TB.Name = "Commentaire3TB"
        '
        'Nombre_Lot
        '
        Me.Nombre_Lot.Location = New System.Drawing.Point(698, 346)
        Me.Nombre_Lot.Size = New System.Drawing.Size(200, 22)
        Me.Nombre_Lot.Name = "Nombre_Lot"
        '
        'Nombre_Timbre
        '
        Me.Nombre_Timbre.Location = New System.Drawing.Point(8, 380)
        Me.Nombre_Timbre.Size = New System.Drawing.Size(200, 22)
        Me.Nombre_Timbre.Name = "Nombre_Timbre"
        '
        'Total_Timbre
        '
        Me.Total_Timbre.Location = New System.Drawing.Point(238, 380)
        Me.Total_Timbre.Size = New System.Drawing.Size(200, 22)
        Me.Total_Timbre.Name = "Total_Timbre"
        '
        'Lots_Pays
        '
        Me.Lots_Pays.Location = New System.Drawing.Point(468, 380)
        Me.Lots_Pays.Size = New System.Drawing.Size(200, 22)
        Me.Lots_Pays.Name = "Lots_Pays"
        '
        'Lot_Desc
        '
        Me.Lot_Desc.Location = New System.Drawing.Point(698, 380)
        Me.Lot_Desc.Size = New System.Drawing.Size(200, 22)
        Me.Lot_Desc.Name = "Lot_Desc"
        '
        'Dates
        '
        Me.Dates.Location = New System.Drawing.Point(8, 414)
        Me.Dates.Size = New System.Drawing.Size(200, 22)
        Me.Dates.Name = "Dates"
        '
        'codeLot
        '
        Me.codeLot.Location = New System.Drawing.Point(238, 414)
        Me.codeLot.Size = New System.Drawing.Size(200, 22)
        Me.codeLot.Name = "codeLot"
        '
        'historiquePays
        '
        Me.historiquePays.Location = New System.Drawing.Point(468, 414)
        Me.historiquePays.Size = New System.Drawing.Size(200, 22)
        Me.historiquePays.Name = "historiquePays"
        '
        'Historique_Filtre
        '
        Me.Historique_Filtre.Location = New System.Drawing.Point(698, 414)
        Me.Historique_Filtre.Size = New System.Drawing.Size(200, 22)
        Me.Historique_Filtre.Name = "Historique_Filtre"
        Me.Historique_Filtre.Text = "Historique"
        '
        'Cadre_Historique
        '
        Me.Cadre_Historique.Location = New System.Drawing.Point(8, 448)
        Me.Cadre_Historique.Size = New System.Drawing.Size(200, 22)
        Me.Cadre_Historique.Name = "Cadre_Historique"
        '
        'Btn_Annul_Depot
        '
        Me.Btn_Annul_Depot.Location = New System.Drawing.Point(468, 458)
        Me.Btn_Annul_Depot.Size = New System.Drawing.Size(200, 22)
        Me.Btn_Annul_Depot.Name = "Btn_Annul_Depot"
        Me.Btn_Annul_Depot.Text = "Annuler"
        '
        'Texte_NumeroLot
        '
        Me.Texte_NumeroLot.Location = New System.Drawing.Point(698, 458)
        Me.Texte_NumeroLot.Size = New System.Drawing.Size(200, 22)
        Me.Texte_NumeroLot.Name = "Texte_NumeroLot"
        '
        '뀀뀊
        '
        Me.뀀뀊.Location = New System.Drawing.Point(216, 662)
        Me.뀀뀊.Size = New System.Drawing.Size(200, 22)
        Me.뀀뀊.Name = "뀀뀊"
        '
        '뀩뀘
        '
        Me.뀩뀘.Location = New System.Drawing.Point(424, 662)
        Me.뀩뀘.Size = New System.Drawing.Size(200, 22)
        Me.뀩뀘.Name = "뀩뀘"
        '
        'TexteTotaux
        '
        Me.TexteTotaux.Location = New System.Drawing.Point(8, 8)
        Me.TexteTotaux.Size = New System.Drawing.Size(440, 44)
        Me.TexteTotaux.Name = "TexteTotaux"
        Me.TexteTotaux.Multiline = True
        Me.TexteTotaux.ReadOnly = True
        '
        'ComboBoxClasseurAlbums
        '
        Me.ComboBoxClasseurAlbums.Location = New System.Drawing.Point(238, 8)
        Me.ComboBoxClasseurAlbums.Size = New System.Drawing.Size(200, 22)
        Me.ComboBoxClasseurAlbums.Name = "ComboBoxClasseurAlbums"
        Me.ComboBoxClasseurAlbums.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxClasseurAlbums.Items.AddRange(New Object() {"Pays et lots", "Années", "Classeurs"})
        '
        'lblPathFTP
        '
        Me.lblPathFTP.Location = New System.Drawing.Point(8, 8)
        Me.lblPathFTP.Size = New System.Drawing.Size(200, 22)
        Me.lblPathFTP.Name = "lblPathFTP"
        '
        'txtFTPCreerDossier
        '
        Me.txtFTPCreerDossier.Location = New System.Drawing.Point(238, 8)
        Me.txtFTPCreerDossier.Size = New System.Drawing.Size(200, 22)
        Me.txtFTPCreerDossier.Name = "txtFTPCreerDossier"
        '
        'ProgressBarFTP
        '
        Me.ProgressBarFTP.Location = New System.Drawing.Point(468, 8)
        Me.ProgressBarFTP.Size = New System.Drawing.Size(200, 22)
        Me.ProgressBarFTP.Name = "ProgressBarFTP"
        '
        'lblnb1ma
        '
        Me.lblnb1ma.Location = New System.Drawing.Point(698, 8)
        Me.lblnb1ma.Size = New System.Drawing.Size(200, 22)
        Me.lblnb1ma.Name = "lblnb1ma"
        '
        'btnEnvoiFTP
        '
        Me.btnEnvoiFTP.Location = New System.Drawing.Point(8, 42)
        Me.btnEnvoiFTP.Size = New System.Drawing.Size(200, 22)
        Me.btnEnvoiFTP.Name = "btnEnvoiFTP"
        Me.btnEnvoiFTP.Text = "Envoyer"
        '
        'Commentaire2TB
        '
        Me.Commentaire2TB.Location = New System.Drawing.Point(238, 448)
        Me.Commentaire2TB.Size = New System.Drawing.Size(200, 22)
        Me.Commentaire2TB.Name = "Commentaire2TB"
        '
        'CommentateurTB
        '
        Me.CommentateurTB.Location = New System.Drawing.Point(468, 448)
        Me.CommentateurTB.Size = New System.Drawing.Size(200, 22)
        Me.CommentateurTB.Name = "CommentateurTB"
        '
        'GroupBox_Appréciateur
        '
        Me.GroupBox_Appréciateur.Location = New System.Drawing.Point(698, 448)
        Me.GroupBox_Appréciateur.Size = New System.Drawing.Size(200, 22)
        Me.GroupBox_Appréciateur.Name = "GroupBox_Appréciateur"
        '
        'Lab_Titre
        '
        Me.Lab_Titre.Location = New System.Drawing.Point(238, 42)
        Me.Lab_Titre.Size = New System.Drawing.Size(200, 22)
        Me.Lab_Titre.Name = "Lab_Titre"
        '
        'lblProgInfo
        '
        Me.lblProgInfo.Location = New System.Drawing.Point(468, 42)
        Me.lblProgInfo.Size = New System.Drawing.Size(200, 22)
        Me.lblProgInfo.Name = "lblProgInfo"
        '
        'DataGrid_Listes
        '
        Me.DataGrid_Listes.Location = New System.Drawing.Point(8, 150)
        Me.DataGrid_Listes.Size = New System.Drawing.Size(900, 300)
        Me.DataGrid_Listes.Name = "DataGrid_Listes"
        Me.DataGrid_Listes.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        ' (with the other New statements)
        '
        ' Search tab, display options of the result grid (Collector.21 Lire_Timbres_Recherche:
        ' disabled during a read, enabled when rows came back; column 19 = thumbnails)
        '
        Me.GroupBox_Zoom.Location = New System.Drawing.Point(920, 260)
        Me.GroupBox_Zoom.Name = "GroupBox_Zoom"
        Me.GroupBox_Zoom.Size = New System.Drawing.Size(200, 60)
        Me.GroupBox_Zoom.Text = "Zoom"
        Me.TabPageRecherches.Controls.Add(Me.GroupBox_Zoom)
        Me.GroupBox_Images.Location = New System.Drawing.Point(920, 330)
        Me.GroupBox_Images.Name = "GroupBox_Images"
        Me.GroupBox_Images.Size = New System.Drawing.Size(200, 60)
        Me.GroupBox_Images.Text = "Images"
        Me.TabPageRecherches.Controls.Add(Me.GroupBox_Images)
        Me.ComboBox_Affichage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Affichage.Location = New System.Drawing.Point(920, 400)
        Me.ComboBox_Affichage.Name = "ComboBox_Affichage"
        Me.ComboBox_Affichage.Size = New System.Drawing.Size(200, 21)
        Me.TabPageRecherches.Controls.Add(Me.ComboBox_Affichage)
        Me.CheckBox_FormulePrix.Location = New System.Drawing.Point(920, 430)
        Me.CheckBox_FormulePrix.Name = "CheckBox_FormulePrix"
        Me.CheckBox_FormulePrix.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox_FormulePrix.Text = "Formule de prix"
        Me.TabPageRecherches.Controls.Add(Me.CheckBox_FormulePrix)
        Me.CheckBox_Affichage_Images.Location = New System.Drawing.Point(920, 455)
        Me.CheckBox_Affichage_Images.Name = "CheckBox_Affichage_Images"
        Me.CheckBox_Affichage_Images.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox_Affichage_Images.Text = "Toujours afficher les images"
        Me.TabPageRecherches.Controls.Add(Me.CheckBox_Affichage_Images)
        Me.CheckBox_Images_Selection.Location = New System.Drawing.Point(920, 480)
        Me.CheckBox_Images_Selection.Name = "CheckBox_Images_Selection"
        Me.CheckBox_Images_Selection.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox_Images_Selection.Text = "Images d'une seule année"
        Me.TabPageRecherches.Controls.Add(Me.CheckBox_Images_Selection)
        '
        ' Albums tab (Collector.21 ListBox_PaysAlbum_SelectedIndexChanged): linked lots or
        ' countries, the three counts, the manuscript text, the page's stamp group and button
        '
        Me.ListBox_Libre.Location = New System.Drawing.Point(8, 320)
        Me.ListBox_Libre.Name = "ListBox_Libre"
        Me.ListBox_Libre.Size = New System.Drawing.Size(200, 120)
        Me.TabPageAlbums.Controls.Add(Me.ListBox_Libre)
        Me.TextBox_Nombre_Annees_Lots_Choisis.Location = New System.Drawing.Point(8, 450)
        Me.TextBox_Nombre_Annees_Lots_Choisis.Name = "TextBox_Nombre_Annees_Lots_Choisis"
        Me.TextBox_Nombre_Annees_Lots_Choisis.ReadOnly = True
        Me.TextBox_Nombre_Annees_Lots_Choisis.Size = New System.Drawing.Size(200, 20)
        Me.TabPageAlbums.Controls.Add(Me.TextBox_Nombre_Annees_Lots_Choisis)
        Me.TextBox_Nombre_Pays_Lots_Choisis.Location = New System.Drawing.Point(8, 475)
        Me.TextBox_Nombre_Pays_Lots_Choisis.Name = "TextBox_Nombre_Pays_Lots_Choisis"
        Me.TextBox_Nombre_Pays_Lots_Choisis.ReadOnly = True
        Me.TextBox_Nombre_Pays_Lots_Choisis.Size = New System.Drawing.Size(200, 20)
        Me.TabPageAlbums.Controls.Add(Me.TextBox_Nombre_Pays_Lots_Choisis)
        Me.TextBox_Choix_Pays_Lots_Manuscrit.Location = New System.Drawing.Point(8, 500)
        Me.TextBox_Choix_Pays_Lots_Manuscrit.Name = "TextBox_Choix_Pays_Lots_Manuscrit"
        Me.TextBox_Choix_Pays_Lots_Manuscrit.Size = New System.Drawing.Size(200, 20)
        Me.TabPageAlbums.Controls.Add(Me.TextBox_Choix_Pays_Lots_Manuscrit)
        Me.GroupBox_ListeTimbres_Page.Location = New System.Drawing.Point(216, 320)
        Me.GroupBox_ListeTimbres_Page.Name = "GroupBox_ListeTimbres_Page"
        Me.GroupBox_ListeTimbres_Page.Size = New System.Drawing.Size(220, 60)
        Me.GroupBox_ListeTimbres_Page.Text = "Timbres de la page"
        Me.TabPageAlbums.Controls.Add(Me.GroupBox_ListeTimbres_Page)
        Me.Button_AjouterTimbres.Enabled = False
        Me.Button_AjouterTimbres.Location = New System.Drawing.Point(10, 25)
        Me.Button_AjouterTimbres.Name = "Button_AjouterTimbres"
        Me.Button_AjouterTimbres.Size = New System.Drawing.Size(200, 23)
        Me.Button_AjouterTimbres.Text = "Ajouter des timbres"
        Me.GroupBox_ListeTimbres_Page.Controls.Add(Me.Button_AjouterTimbres)
        '
        ' Declared in src/Collector.vb, not yet created, looked up by Collector.17-21 (search tab).
        ' The three choice lists (country or lot, years, search type) in a row between the heading
        ' and the result grid, which Collector.47 widens to the whole page.
        '
        Me.ListBox_Pays_Lots.Location = New System.Drawing.Point(8, 50)
        Me.ListBox_Pays_Lots.Name = "ListBox_Pays_Lots"
        Me.ListBox_Pays_Lots.Size = New System.Drawing.Size(200, 95)
        Me.TabPageRecherches.Controls.Add(Me.ListBox_Pays_Lots)
        Me.ListBox_Années.Location = New System.Drawing.Point(216, 50)
        Me.ListBox_Années.Name = "ListBox_Années"
        Me.ListBox_Années.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox_Années.Size = New System.Drawing.Size(120, 95)
        Me.TabPageRecherches.Controls.Add(Me.ListBox_Années)
        Me.ListBox_Recherches.Location = New System.Drawing.Point(344, 50)
        Me.ListBox_Recherches.Name = "ListBox_Recherches"
        Me.ListBox_Recherches.Size = New System.Drawing.Size(440, 95)
        ' The 40 search types "NN - text" (Collector.17 cuts the 5 characters "NN - "). Types 9, 10,
        ' 15 and 17 to 30 are Collector.20's readable criteria (uSQL), the texts of 15 and 17 to 30
        ' carry the marker "(N°s utilisés)" that the headings replace by the criterion; the other
        ' types are built by Collector.17 on hidden strings, so their captions are neutral.
        Me.ListBox_Recherches.Items.AddRange(New Object() {"00 - Recherche 00", "01 - Recherche 01", "02 - Recherche 02", "03 - Recherche 03", "04 - Recherche 04", "05 - Recherche 05", "06 - Recherche 06", "07 - Recherche 07", "08 - Recherche 08", "09 - Description semblable au critère", "10 - Description différente du critère", "11 - Recherche 11", "12 - Recherche 12", "13 - Recherche 13", "14 - Recherche 14", "15 - Par dessinateur (N°s utilisés)", "16 - Recherche 16", "17 - Numéro égal au critère (N°s utilisés)", "18 - Numéro supérieur au critère (N°s utilisés)", "19 - Émis avant la date (N°s utilisés)", "20 - Cote neuf voisine de (N°s utilisés)", "21 - Cote oblitéré voisine de (N°s utilisés)", "22 - Nombre de timbres égal à (N°s utilisés)", "23 - Dentelure supérieure à (N°s utilisés)", "24 - Dentelure inférieure à (N°s utilisés)", "25 - Valeur et couleur (N°s utilisés)", "26 - À partir de la page (N°s utilisés)", "27 - Jusqu'à la page (N°s utilisés)", "28 - Liste de numéros (N°s utilisés)", "29 - Émis le (N°s utilisés)", "30 - Émis après le (N°s utilisés)", "31 - Recherche 31", "32 - Recherche 32", "33 - Recherche 33", "34 - Recherche 34", "35 - Recherche 35", "36 - Recherche 36", "37 - Recherche 37", "38 - Recherche 38", "39 - Recherche 39"})
        Me.TabPageRecherches.Controls.Add(Me.ListBox_Recherches)
        Me.TextBox_Résultat.Location = New System.Drawing.Point(8, 28)
        Me.TextBox_Résultat.Name = "TextBox_Résultat"
        Me.TextBox_Résultat.ReadOnly = True
        Me.TextBox_Résultat.Size = New System.Drawing.Size(900, 20)
        Me.TabPageRecherches.Controls.Add(Me.TextBox_Résultat)
        Me.ComboBox_Filtrer_Recherche.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Filtrer_Recherche.Location = New System.Drawing.Point(456, 808)
        Me.ComboBox_Filtrer_Recherche.Name = "ComboBox_Filtrer_Recherche"
        Me.ComboBox_Filtrer_Recherche.Size = New System.Drawing.Size(200, 21)
        ' The 13 count filters of Collector.56 Button_Filtre_Click (index 0 shows every row; 1 to 12
        ' read column 11, mint, and column 12, used).
        Me.ComboBox_Filtrer_Recherche.Items.AddRange(New Object() {"Tous les timbres", "Ni neuf ni oblitéré", "Pas à la fois neuf et oblitéré", "Sans neuf", "Sans oblitéré", "Neufs et oblitérés", "Neufs ou oblitérés", "Avec neufs", "Avec oblitérés", "Neufs et oblitérés en double", "Neufs ou oblitérés en double", "Neufs en double", "Oblitérés en double"})
        Me.TabPageRecherches.Controls.Add(Me.ComboBox_Filtrer_Recherche)
        Me.ComboBox_Texte_Saisi.Enabled = False
        Me.ComboBox_Texte_Saisi.Location = New System.Drawing.Point(456, 484)
        Me.ComboBox_Texte_Saisi.Name = "ComboBox_Texte_Saisi"
        Me.ComboBox_Texte_Saisi.Size = New System.Drawing.Size(200, 21)
        Me.TabPageRecherches.Controls.Add(Me.ComboBox_Texte_Saisi)
        Me.Bouton_ImpRecherche.Location = New System.Drawing.Point(664, 808)
        Me.Bouton_ImpRecherche.Name = "Bouton_ImpRecherche"
        Me.Bouton_ImpRecherche.Size = New System.Drawing.Size(200, 22)
        Me.Bouton_ImpRecherche.Text = "Imprimer"
        Me.TabPageRecherches.Controls.Add(Me.Bouton_ImpRecherche)
        ' DataGrid_Listes: its 21 declared columns in this order (Collector.18/19/21 use the indexes 0-20,
        ' 19 = thumbnail). Cells are read-only unless Collector.21 unlocks them; rows are added by
        ' RowCount, so no new-row line; the grid menu is Menu_Grille_Timbre.
        Me.Clef.HeaderText = "Clef"
        Me.Clef.Name = "Clef"
        Me.Clef.ReadOnly = True
        Me.Numero_Timbre.HeaderText = "Numéro"
        Me.Numero_Timbre.Name = "Numero_Timbre"
        Me.Numero_Timbre.ReadOnly = True
        Me.Année.HeaderText = "Année"
        Me.Année.Name = "Année"
        Me.Année.ReadOnly = True
        Me.ValeurCouleur.HeaderText = "Valeur et couleur"
        Me.ValeurCouleur.Name = "ValeurCouleur"
        Me.Description.HeaderText = "Description"
        Me.Description.Name = "Description"
        Me.CoteNeuf.HeaderText = "Cote neuf"
        Me.CoteNeuf.Name = "CoteNeuf"
        Me.CoteOblitere.HeaderText = "Cote oblitéré"
        Me.CoteOblitere.Name = "CoteOblitere"
        Me.Prix.HeaderText = "Prix"
        Me.Prix.Name = "Prix"
        Me.Page.HeaderText = "Page"
        Me.Page.Name = "Page"
        Me.Position.HeaderText = "Position"
        Me.Position.Name = "Position"
        Me.Pochette.HeaderText = "Pochette"
        Me.Pochette.Name = "Pochette"
        Me.NombreTotal.HeaderText = "Neufs"
        Me.NombreTotal.Name = "NombreTotal"
        Me.NombreOblitere.HeaderText = "Oblitérés"
        Me.NombreOblitere.Name = "NombreOblitere"
        Me.Valeur.HeaderText = "Valeur"
        Me.Valeur.Name = "Valeur"
        Me.Valeur.ReadOnly = True
        Me.Série.HeaderText = "Série"
        Me.Série.Name = "Série"
        Me.Série.ReadOnly = True
        Me.Achat.HeaderText = "Achat"
        Me.Achat.Name = "Achat"
        Me.Achat.ReadOnly = True
        Me.Vente.HeaderText = "Vente"
        Me.Vente.Name = "Vente"
        Me.Pays.HeaderText = "Pays"
        Me.Pays.Name = "Pays"
        Me.Pays.ReadOnly = True
        Me.OBS.HeaderText = "Observations"
        Me.OBS.Name = "OBS"
        Me.Photo_Rechercher.HeaderText = "Image"
        Me.Photo_Rechercher.Name = "Photo_Rechercher"
        Me.Photo_Rechercher.ReadOnly = True
        Me.Lot.HeaderText = "Lot"
        Me.Lot.Name = "Lot"
        Me.Lot.ReadOnly = True
        ' Columns 3 to 12, 16 and 18 are the ones Collector.21 unlocks on each row it adds (the only
        ' rows there are): they are left writable here, since a cell unlocked in a read-only column
        ' stays read-only under Mono (.NET unlocks the column instead).
        Me.DataGrid_Listes.AllowUserToAddRows = False
        ' Rows at least 18 high: Mono draws no text in a cell lower than its font's line, and
        ' Collector.21 shrinks the rows to 16 when no thumbnail is shown.
        Me.DataGrid_Listes.RowTemplate.MinimumHeight = 18
        Me.DataGrid_Listes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Clef, Me.Numero_Timbre, Me.Année, Me.ValeurCouleur, Me.Description, Me.CoteNeuf, Me.CoteOblitere, Me.Prix, Me.Page, Me.Position, Me.Pochette, Me.NombreTotal, Me.NombreOblitere, Me.Valeur, Me.Série, Me.Achat, Me.Vente, Me.Pays, Me.OBS, Me.Photo_Rechercher, Me.Lot})
        ' --- (with the other New statements) controls of this group
        ' --- (with the other New statements) controls declared in src/Collector.vb, not yet created,
        '     that these files' handlers and exports need (skip any another group already creates)
        '
        'Menu_Grille_Timbre : menu of the result grid (Collector.32 and .33 handlers)
        '
        Me.Menu_Grille_Timbre.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripGrille_Afficher, Me.ToolStripGrille_AjoutNeuf, Me.ToolStripGrille_AjoutOblit, Me.ToolStripGrille_NeufTous, Me.ToolStripGrille_OblitTous, Me.ToolStripGrille_SoustraireNeufTous, Me.ToolStripGrille_SoustraireOblitTous, Me.ToolStripComboBox2, Me.ToolStripMenuItem36})
        Me.Menu_Grille_Timbre.Name = "Menu_Grille_Timbre"
        Me.ToolStripGrille_Afficher.Name = "ToolStripGrille_Afficher"
        Me.ToolStripGrille_Afficher.Text = "Afficher le timbre dans le catalogue"
        Me.ToolStripGrille_AjoutNeuf.Name = "ToolStripGrille_AjoutNeuf"
        Me.ToolStripGrille_AjoutNeuf.Text = "Ajouter un neuf"
        Me.ToolStripGrille_AjoutOblit.Name = "ToolStripGrille_AjoutOblit"
        Me.ToolStripGrille_AjoutOblit.Text = "Ajouter un oblitéré"
        Me.ToolStripGrille_NeufTous.Name = "ToolStripGrille_NeufTous"
        Me.ToolStripGrille_NeufTous.Text = "Ajouter un neuf à toutes les lignes affichées"
        Me.ToolStripGrille_OblitTous.Name = "ToolStripGrille_OblitTous"
        Me.ToolStripGrille_OblitTous.Text = "Ajouter un oblitéré à toutes les lignes affichées"
        Me.ToolStripGrille_SoustraireNeufTous.Name = "ToolStripGrille_SoustraireNeufTous"
        Me.ToolStripGrille_SoustraireNeufTous.Text = "Retirer un neuf à toutes les lignes affichées"
        Me.ToolStripGrille_SoustraireOblitTous.Name = "ToolStripGrille_SoustraireOblitTous"
        Me.ToolStripGrille_SoustraireOblitTous.Text = "Retirer un oblitéré à toutes les lignes affichées"
        Me.DataGrid_Listes.ContextMenuStrip = Me.Menu_Grille_Timbre
        '
        'Bouton_Exportcsv : export of the visible rows to a text file (Collector.55 Cptr_Dos_Click)
        '
        Me.Bouton_Exportcsv.Location = New System.Drawing.Point(8, 976)
        Me.Bouton_Exportcsv.Size = New System.Drawing.Size(200, 22)
        Me.Bouton_Exportcsv.Name = "Bouton_Exportcsv"
        Me.Bouton_Exportcsv.Text = "Exporter en texte"
        Me.TabPageRecherches.Controls.Add(Me.Bouton_Exportcsv)
        '
        'Label_ExportXLS2 : progress of the Excel export, shown over the grid (Collector.61)
        '
        Me.Label_ExportXLS2.Location = New System.Drawing.Point(8, 1006)
        Me.Label_ExportXLS2.Size = New System.Drawing.Size(900, 22)
        Me.Label_ExportXLS2.Name = "Label_ExportXLS2"
        Me.Label_ExportXLS2.Visible = False
        Me.TabPageRecherches.Controls.Add(Me.Label_ExportXLS2)
        '
        'Nb_Cat : text added to the title of the text export (Collector.55)
        '
        Me.Nb_Cat.Location = New System.Drawing.Point(8, 1036)
        Me.Nb_Cat.Size = New System.Drawing.Size(300, 22)
        Me.Nb_Cat.Name = "Nb_Cat"
        Me.TabPageRecherches.Controls.Add(Me.Nb_Cat)
        '
        'Comptes_Rendus : position of the logo in the Excel sheet (Collector.61: index 0 or 1)
        '
        Me.Comptes_Rendus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Comptes_Rendus.Items.AddRange(New Object() {"Position du logo 1", "Position du logo 2"})
        Me.Comptes_Rendus.Location = New System.Drawing.Point(316, 1036)
        Me.Comptes_Rendus.Size = New System.Drawing.Size(200, 22)
        Me.Comptes_Rendus.Name = "Comptes_Rendus"
        Me.Comptes_Rendus.SelectedIndex = 0
        Me.TabPageRecherches.Controls.Add(Me.Comptes_Rendus)
        '
        'Pnl_Export : hidden at the end of the text export (Collector.55); nothing shows it
        '
        Me.Pnl_Export.Location = New System.Drawing.Point(524, 1036)
        Me.Pnl_Export.Size = New System.Drawing.Size(200, 22)
        Me.Pnl_Export.Name = "Pnl_Export"
        Me.Pnl_Export.Visible = False
        Me.TabPageRecherches.Controls.Add(Me.Pnl_Export)
        '
        'Btn_NEW_Collec / Btn_EDIT_Collec : delete the front / back image of the stamp (Collector.55
        'Btn_NEW_Click / Btn_EDIT_Click); Btn_DEL_Collec : Collector.55 Btn_Del_Lot_Click
        '
        Me.Btn_NEW_Collec.Location = New System.Drawing.Point(8, 840)
        Me.Btn_NEW_Collec.Size = New System.Drawing.Size(200, 22)
        Me.Btn_NEW_Collec.Name = "Btn_NEW_Collec"
        Me.Btn_NEW_Collec.Text = "Effacer l'image recto"
        Me.TabPageCatalogue.Controls.Add(Me.Btn_NEW_Collec)
        Me.Btn_EDIT_Collec.Location = New System.Drawing.Point(216, 840)
        Me.Btn_EDIT_Collec.Size = New System.Drawing.Size(200, 22)
        Me.Btn_EDIT_Collec.Name = "Btn_EDIT_Collec"
        Me.Btn_EDIT_Collec.Text = "Effacer l'image verso"
        Me.TabPageCatalogue.Controls.Add(Me.Btn_EDIT_Collec)
        Me.Btn_DEL_Collec.Location = New System.Drawing.Point(424, 840)
        Me.Btn_DEL_Collec.Size = New System.Drawing.Size(200, 22)
        Me.Btn_DEL_Collec.Name = "Btn_DEL_Collec"
        Me.Btn_DEL_Collec.Text = "Supprimer les lots"
        Me.TabPageCatalogue.Controls.Add(Me.Btn_DEL_Collec)
        '
        'SizeImg / CoulTemplate : size of the stamp picture in px, dpi, mm and kB, and a cleared
        'colour line (Collector.33 PrevClick)
        '
        Me.SizeImg.Location = New System.Drawing.Point(632, 840)
        Me.SizeImg.Size = New System.Drawing.Size(200, 40)
        Me.SizeImg.Name = "SizeImg"
        Me.TabPageCatalogue.Controls.Add(Me.SizeImg)
        Me.CoulTemplate.Location = New System.Drawing.Point(8, 888)
        Me.CoulTemplate.Size = New System.Drawing.Size(200, 22)
        Me.CoulTemplate.Name = "CoulTemplate"
        Me.TabPageCatalogue.Controls.Add(Me.CoulTemplate)
        '
        ' --- properties on controls declared in src and created by other groups (add where they are
        '     created): PrevClick (Collector.33) tells its two pictures apart by Tag; the upper- and
        '     lower-case items of the text-field menu (Collector.55).
        Me.PictureBox_Timbre.Tag = "1"
        Me.PictureBox_Zoom.Tag = "2"
        Me.ComboBox_ContextMenuStrip6.Text = "Majuscules"
        Me.ComboBox_ContextMenuStrip7.Text = "Minuscules"
        ' --- creation (with the other New statements) ---
        ' --- search tab (TabPageRecherches), rows under the result grid ---
        Me.TabPageRecherches.Controls.Add(Me.LabelPays_Trouvés)
        Me.TabPageRecherches.Controls.Add(Me.GroupBoxFormat)
        Me.TabPageRecherches.Controls.Add(Me.GroupBoxTypeAlbum)
        Me.TabPageRecherches.Controls.Add(Me.GroupBoxContenu)
        Me.TabPageRecherches.Controls.Add(Me.GroupBoxLettre)
        Me.TabPageRecherches.Controls.Add(Me.GroupBoxAnnée)
        '
        'LabelPays_Trouvés (count of ListBox_Pays_Lots)
        '
        Me.LabelPays_Trouvés.Location = New System.Drawing.Point(8, 528)
        Me.LabelPays_Trouvés.Name = "LabelPays_Trouvés"
        Me.LabelPays_Trouvés.Size = New System.Drawing.Size(200, 22)
        '
        'GroupBoxFormat
        '
        Me.GroupBoxFormat.Location = New System.Drawing.Point(238, 528)
        Me.GroupBoxFormat.Name = "GroupBoxFormat"
        Me.GroupBoxFormat.Size = New System.Drawing.Size(200, 30)
        Me.GroupBoxFormat.Text = "Format"
        '
        'GroupBoxTypeAlbum
        '
        Me.GroupBoxTypeAlbum.Location = New System.Drawing.Point(468, 528)
        Me.GroupBoxTypeAlbum.Name = "GroupBoxTypeAlbum"
        Me.GroupBoxTypeAlbum.Size = New System.Drawing.Size(200, 30)
        Me.GroupBoxTypeAlbum.Text = "Type"
        '
        'GroupBoxContenu
        '
        Me.GroupBoxContenu.Location = New System.Drawing.Point(698, 528)
        Me.GroupBoxContenu.Name = "GroupBoxContenu"
        Me.GroupBoxContenu.Size = New System.Drawing.Size(200, 30)
        Me.GroupBoxContenu.Text = "Contenu"
        '
        'GroupBoxLettre
        '
        Me.GroupBoxLettre.Location = New System.Drawing.Point(8, 562)
        Me.GroupBoxLettre.Name = "GroupBoxLettre"
        Me.GroupBoxLettre.Size = New System.Drawing.Size(200, 30)
        Me.GroupBoxLettre.Text = "Lettre"
        '
        'GroupBoxAnnée
        '
        Me.GroupBoxAnnée.Location = New System.Drawing.Point(238, 562)
        Me.GroupBoxAnnée.Name = "GroupBoxAnnée"
        Me.GroupBoxAnnée.Size = New System.Drawing.Size(200, 30)
        Me.GroupBoxAnnée.Text = "Année"
        ' --- albums tab (TabPageAlbums), row under WebBrowser1 ---
        Me.TabPageAlbums.Controls.Add(Me.LabelAlbum_Pays_Trouvé)
        Me.TabPageAlbums.Controls.Add(Me.ComboBoxAlbum_Série)
        Me.TabPageAlbums.Controls.Add(Me.ComboBoxAlbum_Type)
        Me.TabPageAlbums.Controls.Add(Me.BoutonSupprimerCelluleAlbum)
        '
        'LabelAlbum_Pays_Trouvé (count of ListBox_PaysAlbum)
        '
        Me.LabelAlbum_Pays_Trouvé.Location = New System.Drawing.Point(8, 684)
        Me.LabelAlbum_Pays_Trouvé.Name = "LabelAlbum_Pays_Trouvé"
        Me.LabelAlbum_Pays_Trouvé.Size = New System.Drawing.Size(200, 22)
        '
        'ComboBoxAlbum_Série (the series of Liste_Lots_Thèmes, refilled on entering the tab)
        '
        Me.ComboBoxAlbum_Série.Location = New System.Drawing.Point(216, 684)
        Me.ComboBoxAlbum_Série.Name = "ComboBoxAlbum_Série"
        Me.ComboBoxAlbum_Série.Size = New System.Drawing.Size(200, 22)
        '
        'ComboBoxAlbum_Type
        '
        Me.ComboBoxAlbum_Type.Location = New System.Drawing.Point(468, 320)
        Me.ComboBoxAlbum_Type.Name = "ComboBoxAlbum_Type"
        Me.ComboBoxAlbum_Type.Size = New System.Drawing.Size(200, 22)
        '
        'BoutonSupprimerCelluleAlbum
        '
        Me.BoutonSupprimerCelluleAlbum.Location = New System.Drawing.Point(698, 320)
        Me.BoutonSupprimerCelluleAlbum.Name = "BoutonSupprimerCelluleAlbum"
        Me.BoutonSupprimerCelluleAlbum.Size = New System.Drawing.Size(200, 22)
        Me.BoutonSupprimerCelluleAlbum.Text = "Supprimer la case"
        ' --- databases tab (TabPageImport), row under CheckedList_Collections ---
        Me.TabPageImport.Controls.Add(Me.BoutonLancerTéléchargement)
        '
        'BoutonLancerTéléchargement (disabled on entering the tab)
        '
        Me.BoutonLancerTéléchargement.Location = New System.Drawing.Point(8, 180)
        Me.BoutonLancerTéléchargement.Name = "BoutonLancerTéléchargement"
        Me.BoutonLancerTéléchargement.Size = New System.Drawing.Size(200, 22)
        Me.BoutonLancerTéléchargement.Text = "Lancer le téléchargement"
' (none, for the same reason)
        '
        'TabPageCatalogue
        '
        Me.TabPageCatalogue.Controls.Add(Me.Cpt_Info_1_Tb)
        Me.TabPageCatalogue.Controls.Add(Me.Objet_image_tb)
        Me.TabPageCatalogue.Controls.Add(Me.Objet_ima_Tsr)
        Me.TabPageCatalogue.Controls.Add(Me.Descriptif_tsr_num_Tb)
        Me.TabPageCatalogue.Controls.Add(Me.Caractéristiques_Timbre_rtb)
        '
        'Cpt_Info_1_Tb
        '
        Me.Cpt_Info_1_Tb.Location = New System.Drawing.Point(216, 888)
        Me.Cpt_Info_1_Tb.Size = New System.Drawing.Size(430, 22)
        Me.Cpt_Info_1_Tb.Name = "Cpt_Info_1_Tb"
        Me.Cpt_Info_1_Tb.ReadOnly = True
        '
        'Objet_image_tb
        '
        Me.Objet_image_tb.Location = New System.Drawing.Point(654, 888)
        Me.Objet_image_tb.Size = New System.Drawing.Size(200, 22)
        Me.Objet_image_tb.Name = "Objet_image_tb"
        '
        'Objet_ima_Tsr
        '
        Me.Objet_ima_Tsr.Location = New System.Drawing.Point(8, 918)
        Me.Objet_ima_Tsr.Size = New System.Drawing.Size(200, 22)
        Me.Objet_ima_Tsr.Name = "Objet_ima_Tsr"
        '
        'Descriptif_tsr_num_Tb
        '
        Me.Descriptif_tsr_num_Tb.Location = New System.Drawing.Point(216, 918)
        Me.Descriptif_tsr_num_Tb.Size = New System.Drawing.Size(430, 60)
        Me.Descriptif_tsr_num_Tb.Multiline = True
        Me.Descriptif_tsr_num_Tb.Name = "Descriptif_tsr_num_Tb"
        '
        'Caractéristiques_Timbre_rtb
        '
        Me.Caractéristiques_Timbre_rtb.Location = New System.Drawing.Point(8, 986)
        Me.Caractéristiques_Timbre_rtb.Size = New System.Drawing.Size(430, 60)
        Me.Caractéristiques_Timbre_rtb.Name = "Caractéristiques_Timbre_rtb"
        '
        'TabPageCatalogue
        '
        Me.TabPageCatalogue.Controls.Add(Me.Nombre_Pays)
        Me.TabPageCatalogue.Controls.Add(Me.Choix_Archive)
        Me.TabPageCatalogue.Controls.Add(Me.Recto_Verso)
        Me.TabPageCatalogue.Controls.Add(Me.Denomination)
        Me.TabPageCatalogue.Controls.Add(Me.Choix_Denomination)
        Me.TabPageCatalogue.Controls.Add(Me.Num_Denomination)
        Me.TabPageCatalogue.Controls.Add(Me.Bouton_RAZ)
        Me.TabPageCatalogue.Controls.Add(Me.Mode_Recherche)
        '
        'TabPageRecherches
        '
        Me.TabPageRecherches.Controls.Add(Me.Titres)
        Me.TabPageRecherches.Controls.Add(Me.By_Materiaux)
        Me.TabPageRecherches.Controls.Add(Me.Lots_Recherche)
        Me.TabPageRecherches.Controls.Add(Me.Filtre_Theme)
        Me.TabPageRecherches.Controls.Add(Me.Filtre_Materiau)
        Me.TabPageRecherches.Controls.Add(Me.Filtre_Filigrane)
        Me.TabPageRecherches.Controls.Add(Me.Bouton_Catalogue)
        Me.TabPageRecherches.Controls.Add(Me.Valider_Pays_Lots)
        '
        'Nombre_Pays
        '
        Me.Nombre_Pays.Location = New System.Drawing.Point(446, 986)
        Me.Nombre_Pays.Name = "Nombre_Pays"
        Me.Nombre_Pays.Size = New System.Drawing.Size(200, 22)
        Me.Nombre_Pays.Text = "Pays"
        '
        'Choix_Archive
        '
        Me.Choix_Archive.Location = New System.Drawing.Point(654, 986)
        Me.Choix_Archive.Name = "Choix_Archive"
        Me.Choix_Archive.Size = New System.Drawing.Size(200, 22)
        '
        'Recto_Verso
        '
        Me.Recto_Verso.Location = New System.Drawing.Point(8, 1054)
        Me.Recto_Verso.Name = "Recto_Verso"
        Me.Recto_Verso.Size = New System.Drawing.Size(200, 22)
        '
        'Denomination
        '
        Me.Denomination.Location = New System.Drawing.Point(216, 1054)
        Me.Denomination.Name = "Denomination"
        Me.Denomination.Size = New System.Drawing.Size(200, 22)
        '
        'Choix_Denomination
        '
        Me.Choix_Denomination.BackColor = System.Drawing.Color.LemonChiffon
        Me.Choix_Denomination.Location = New System.Drawing.Point(424, 1054)
        Me.Choix_Denomination.Name = "Choix_Denomination"
        Me.Choix_Denomination.Size = New System.Drawing.Size(200, 22)
        '
        'Num_Denomination
        '
        Me.Num_Denomination.BackColor = System.Drawing.Color.LemonChiffon
        Me.Num_Denomination.Location = New System.Drawing.Point(632, 1054)
        Me.Num_Denomination.Name = "Num_Denomination"
        Me.Num_Denomination.Size = New System.Drawing.Size(200, 22)
        '
        'Bouton_RAZ
        '
        Me.Bouton_RAZ.BackColor = System.Drawing.Color.White
        Me.Bouton_RAZ.Location = New System.Drawing.Point(8, 1084)
        Me.Bouton_RAZ.Name = "Bouton_RAZ"
        Me.Bouton_RAZ.Size = New System.Drawing.Size(200, 22)
        Me.Bouton_RAZ.Text = "Remise à zéro"
        Me.Bouton_RAZ.UseVisualStyleBackColor = False
        '
        'Mode_Recherche
        '
        Me.Mode_Recherche.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Mode_Recherche.Location = New System.Drawing.Point(216, 1084)
        Me.Mode_Recherche.Name = "Mode_Recherche"
        Me.Mode_Recherche.Size = New System.Drawing.Size(200, 22)
        '
        'Titres
        '
        Me.Titres.Location = New System.Drawing.Point(732, 1036)
        Me.Titres.Name = "Titres"
        Me.Titres.Size = New System.Drawing.Size(200, 22)
        Me.Titres.Text = "Titres"
        '
        'By_Materiaux
        '
        Me.By_Materiaux.Location = New System.Drawing.Point(8, 1066)
        Me.By_Materiaux.Name = "By_Materiaux"
        Me.By_Materiaux.Size = New System.Drawing.Size(200, 22)
        '
        'Lots_Recherche
        '
        Me.Lots_Recherche.Location = New System.Drawing.Point(216, 1066)
        Me.Lots_Recherche.Name = "Lots_Recherche"
        Me.Lots_Recherche.Size = New System.Drawing.Size(200, 22)
        '
        'Filtre_Theme
        '
        Me.Filtre_Theme.Location = New System.Drawing.Point(424, 1066)
        Me.Filtre_Theme.Name = "Filtre_Theme"
        Me.Filtre_Theme.Size = New System.Drawing.Size(200, 22)
        Me.Filtre_Theme.Text = "Thème"
        '
        'Filtre_Materiau
        '
        Me.Filtre_Materiau.Location = New System.Drawing.Point(8, 494)
        Me.Filtre_Materiau.Name = "Filtre_Materiau"
        Me.Filtre_Materiau.Size = New System.Drawing.Size(200, 22)
        Me.Filtre_Materiau.Text = "Matériau"
        '
        'Filtre_Filigrane
        '
        Me.Filtre_Filigrane.Location = New System.Drawing.Point(238, 494)
        Me.Filtre_Filigrane.Name = "Filtre_Filigrane"
        Me.Filtre_Filigrane.Size = New System.Drawing.Size(200, 22)
        Me.Filtre_Filigrane.Text = "Filigrane"
        '
        'Bouton_Catalogue
        '
        Me.Bouton_Catalogue.Location = New System.Drawing.Point(632, 1066)
        Me.Bouton_Catalogue.Name = "Bouton_Catalogue"
        Me.Bouton_Catalogue.Size = New System.Drawing.Size(200, 22)
        Me.Bouton_Catalogue.Text = "Catalogue"
        Me.Bouton_Catalogue.UseVisualStyleBackColor = True
        '
        'Valider_Pays_Lots
        '
        Me.Valider_Pays_Lots.Location = New System.Drawing.Point(698, 494)
        Me.Valider_Pays_Lots.Name = "Valider_Pays_Lots"
        Me.Valider_Pays_Lots.Size = New System.Drawing.Size(200, 22)
        Me.Valider_Pays_Lots.Text = "Valider"
        Me.Valider_Pays_Lots.UseVisualStyleBackColor = True
' 1. New statements (after Me.components = ...):
' Placed on the catalogue tab, below the lists:
        Me.TabPageCatalogue.Controls.Add(Me.PictureEnvelopes)
        Me.TabPageCatalogue.Controls.Add(Me.PictEtape6)
        Me.TabPageCatalogue.Controls.Add(Me.PictSurImage)
        Me.TabPageCatalogue.Controls.Add(Me.LogoSlide)
        Me.TabPageCatalogue.Controls.Add(Me.PictureTimbre)
        Me.TabPageCatalogue.Controls.Add(Me.PictureFiche)
        Me.TabPageCatalogue.Controls.Add(Me.PictureScan)
        Me.TabPageCatalogue.Controls.Add(Me.LabelPicture)
        Me.TabPageCatalogue.Controls.Add(Me.LabelMMEtape6)
        Me.TabPageCatalogue.Controls.Add(Me.LblCombo2)
        Me.TabPageCatalogue.Controls.Add(Me.PaysComboBox)
        Me.TabPageCatalogue.Controls.Add(Me.PaysBox)
        Me.TabPageCatalogue.Controls.Add(Me.CodePaysComboBox)
        Me.TabPageCatalogue.Controls.Add(Me.ListCodePays)
        Me.TabPageCatalogue.Controls.Add(Me.TypeEnvComboBox)
        Me.TabPageCatalogue.Controls.Add(Me.FormatEnvComboBox)
        Me.TabPageCatalogue.Controls.Add(Me.Reference)
        Me.TabPageCatalogue.Controls.Add(Me.TextCote)
        Me.TabPageCatalogue.Controls.Add(Me.TextNbEx)
        Me.TabPageCatalogue.Controls.Add(Me.LibelleBox)
        Me.TabPageCatalogue.Controls.Add(Me.TBCondir)
        Me.TabPageCatalogue.Controls.Add(Me.tbfdpInter)
        Me.TabPageCatalogue.Controls.Add(Me.tbPrixBox)
        Me.TabPageCatalogue.Controls.Add(Me.TextNbPho)
        Me.TabPageCatalogue.Controls.Add(Me.TextSalcode)
        Me.TabPageCatalogue.Controls.Add(Me.SiteEbay)
        Me.TabPageCatalogue.Controls.Add(Me.tbPrixBox1)
        Me.TabPageCatalogue.Controls.Add(Me.LotBox)
        Me.TabPageCatalogue.Controls.Add(Me.ListCdProduto)
        Me.TabPageCatalogue.Controls.Add(Me.TextEcheance)
        Me.TabPageCatalogue.Controls.Add(Me.List_Perso_Supp_Desc)
        Me.TabPageCatalogue.Controls.Add(Me.List_Perso_On_Him)
        Me.TabPageCatalogue.Controls.Add(Me.List_Perso_Photos)
        Me.TabPageCatalogue.Controls.Add(Me.FormatPieceComboBox)
        Me.TabPageCatalogue.Controls.Add(Me.LotComboBox)
        Me.TabPageCatalogue.Controls.Add(Me.LastLotComboBox)
        Me.TabPageCatalogue.Controls.Add(Me.TextNumero)
        Me.TabPageCatalogue.Controls.Add(Me.TextPoids)
        Me.TabPageCatalogue.Controls.Add(Me.TextDimensions)
        Me.TabPageCatalogue.Controls.Add(Me.TextEtat)
        Me.TabPageCatalogue.Controls.Add(Me.TextFiligrane)
        Me.TabPageCatalogue.Controls.Add(Me.TextCouleur)
        Me.TabPageCatalogue.Controls.Add(Me.CheckROK)
        Me.TabPageCatalogue.Controls.Add(Me.CheckMAC)
        Me.TabPageCatalogue.Controls.Add(Me.CheckHOK)
        Me.TabPageCatalogue.Controls.Add(Me.List_Del_Gen_Desc)
        Me.TabPageCatalogue.Controls.Add(Me.List_Gen_Degr_Desc)
        Me.TabPageCatalogue.Controls.Add(Me.List_Gen_Tri_Desc)
        Me.TabPageCatalogue.Controls.Add(Me.BoutonExcel)
        Me.TabPageCatalogue.Controls.Add(Me.Generation_Courriers_Timbres)
        Me.TabPageCatalogue.Controls.Add(Me.Generation_HTML)
        Me.TabPageCatalogue.Controls.Add(Me.Generation_Ebay)
        '
        'PictureEnvelopes
        '
        Me.PictureEnvelopes.Location = New System.Drawing.Point(424, 1084)
        Me.PictureEnvelopes.Size = New System.Drawing.Size(104, 104)
        Me.PictureEnvelopes.Name = "PictureEnvelopes"
        Me.PictureEnvelopes.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'PictEtape6
        '
        Me.PictEtape6.Location = New System.Drawing.Point(536, 1084)
        Me.PictEtape6.Size = New System.Drawing.Size(104, 104)
        Me.PictEtape6.Name = "PictEtape6"
        Me.PictEtape6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'PictSurImage
        '
        Me.PictSurImage.Location = New System.Drawing.Point(648, 1084)
        Me.PictSurImage.Size = New System.Drawing.Size(104, 104)
        Me.PictSurImage.Name = "PictSurImage"
        Me.PictSurImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'LogoSlide
        '
        Me.LogoSlide.Location = New System.Drawing.Point(760, 1084)
        Me.LogoSlide.Size = New System.Drawing.Size(104, 104)
        Me.LogoSlide.Name = "LogoSlide"
        Me.LogoSlide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'PictureTimbre
        '
        Me.PictureTimbre.Location = New System.Drawing.Point(872, 1084)
        Me.PictureTimbre.Size = New System.Drawing.Size(104, 104)
        Me.PictureTimbre.Name = "PictureTimbre"
        Me.PictureTimbre.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'PictureFiche
        '
        Me.PictureFiche.Location = New System.Drawing.Point(8, 1196)
        Me.PictureFiche.Size = New System.Drawing.Size(104, 104)
        Me.PictureFiche.Name = "PictureFiche"
        Me.PictureFiche.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'PictureScan
        '
        Me.PictureScan.Location = New System.Drawing.Point(120, 1196)
        Me.PictureScan.Size = New System.Drawing.Size(104, 104)
        Me.PictureScan.Name = "PictureScan"
        Me.PictureScan.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'LabelPicture
        '
        Me.LabelPicture.Location = New System.Drawing.Point(232, 1196)
        Me.LabelPicture.Size = New System.Drawing.Size(184, 24)
        Me.LabelPicture.Name = "LabelPicture"
        '
        'LabelMMEtape6
        '
        Me.LabelMMEtape6.Location = New System.Drawing.Point(424, 1196)
        Me.LabelMMEtape6.Size = New System.Drawing.Size(184, 24)
        Me.LabelMMEtape6.Name = "LabelMMEtape6"
        '
        'LblCombo2
        '
        Me.LblCombo2.Location = New System.Drawing.Point(616, 1196)
        Me.LblCombo2.Size = New System.Drawing.Size(184, 24)
        Me.LblCombo2.Name = "LblCombo2"
        '
        'PaysComboBox
        '
        Me.PaysComboBox.Location = New System.Drawing.Point(808, 1196)
        Me.PaysComboBox.Size = New System.Drawing.Size(184, 24)
        Me.PaysComboBox.Name = "PaysComboBox"
        '
        'PaysBox
        '
        Me.PaysBox.Location = New System.Drawing.Point(8, 1308)
        Me.PaysBox.Size = New System.Drawing.Size(184, 24)
        Me.PaysBox.Name = "PaysBox"
        '
        'CodePaysComboBox
        '
        Me.CodePaysComboBox.Location = New System.Drawing.Point(200, 1308)
        Me.CodePaysComboBox.Size = New System.Drawing.Size(184, 24)
        Me.CodePaysComboBox.Name = "CodePaysComboBox"
        '
        'ListCodePays
        '
        Me.ListCodePays.Location = New System.Drawing.Point(392, 1308)
        Me.ListCodePays.Size = New System.Drawing.Size(184, 24)
        Me.ListCodePays.Name = "ListCodePays"
        '
        'TypeEnvComboBox
        '
        Me.TypeEnvComboBox.Location = New System.Drawing.Point(584, 1308)
        Me.TypeEnvComboBox.Size = New System.Drawing.Size(184, 24)
        Me.TypeEnvComboBox.Name = "TypeEnvComboBox"
        '
        'FormatEnvComboBox
        '
        Me.FormatEnvComboBox.Location = New System.Drawing.Point(776, 1308)
        Me.FormatEnvComboBox.Size = New System.Drawing.Size(184, 24)
        Me.FormatEnvComboBox.Name = "FormatEnvComboBox"
        '
        'Reference
        '
        Me.Reference.Location = New System.Drawing.Point(8, 1340)
        Me.Reference.Size = New System.Drawing.Size(184, 24)
        Me.Reference.Name = "Reference"
        '
        'TextCote
        '
        Me.TextCote.Location = New System.Drawing.Point(200, 1340)
        Me.TextCote.Size = New System.Drawing.Size(184, 24)
        Me.TextCote.Name = "TextCote"
        '
        'TextNbEx
        '
        Me.TextNbEx.Location = New System.Drawing.Point(392, 1340)
        Me.TextNbEx.Size = New System.Drawing.Size(184, 24)
        Me.TextNbEx.Name = "TextNbEx"
        '
        'LibelleBox
        '
        Me.LibelleBox.Location = New System.Drawing.Point(584, 1340)
        Me.LibelleBox.Size = New System.Drawing.Size(184, 24)
        Me.LibelleBox.Name = "LibelleBox"
        '
        'TBCondir
        '
        Me.TBCondir.Location = New System.Drawing.Point(776, 1340)
        Me.TBCondir.Size = New System.Drawing.Size(184, 24)
        Me.TBCondir.Name = "TBCondir"
        '
        'tbfdpInter
        '
        Me.tbfdpInter.Location = New System.Drawing.Point(8, 1372)
        Me.tbfdpInter.Size = New System.Drawing.Size(184, 24)
        Me.tbfdpInter.Name = "tbfdpInter"
        '
        'tbPrixBox
        '
        Me.tbPrixBox.Location = New System.Drawing.Point(200, 1372)
        Me.tbPrixBox.Size = New System.Drawing.Size(184, 24)
        Me.tbPrixBox.Name = "tbPrixBox"
        '
        'TextNbPho
        '
        Me.TextNbPho.Location = New System.Drawing.Point(392, 1372)
        Me.TextNbPho.Size = New System.Drawing.Size(184, 24)
        Me.TextNbPho.Name = "TextNbPho"
        '
        'TextSalcode
        '
        Me.TextSalcode.Location = New System.Drawing.Point(584, 1372)
        Me.TextSalcode.Size = New System.Drawing.Size(184, 24)
        Me.TextSalcode.Name = "TextSalcode"
        '
        'SiteEbay
        '
        Me.SiteEbay.Location = New System.Drawing.Point(776, 1372)
        Me.SiteEbay.Size = New System.Drawing.Size(184, 24)
        Me.SiteEbay.Name = "SiteEbay"
        '
        'tbPrixBox1
        '
        Me.tbPrixBox1.Location = New System.Drawing.Point(8, 1404)
        Me.tbPrixBox1.Size = New System.Drawing.Size(184, 24)
        Me.tbPrixBox1.Name = "tbPrixBox1"
        '
        'LotBox
        '
        Me.LotBox.Location = New System.Drawing.Point(200, 1404)
        Me.LotBox.Size = New System.Drawing.Size(184, 24)
        Me.LotBox.Name = "LotBox"
        '
        'ListCdProduto
        '
        Me.ListCdProduto.Location = New System.Drawing.Point(392, 1404)
        Me.ListCdProduto.Size = New System.Drawing.Size(184, 24)
        Me.ListCdProduto.Name = "ListCdProduto"
        '
        'TextEcheance
        '
        Me.TextEcheance.Location = New System.Drawing.Point(584, 1404)
        Me.TextEcheance.Size = New System.Drawing.Size(184, 24)
        Me.TextEcheance.Name = "TextEcheance"
        '
        'List_Perso_Supp_Desc
        '
        Me.List_Perso_Supp_Desc.Location = New System.Drawing.Point(776, 1404)
        Me.List_Perso_Supp_Desc.Size = New System.Drawing.Size(184, 24)
        Me.List_Perso_Supp_Desc.Name = "List_Perso_Supp_Desc"
        '
        'List_Perso_On_Him
        '
        Me.List_Perso_On_Him.Location = New System.Drawing.Point(8, 1436)
        Me.List_Perso_On_Him.Size = New System.Drawing.Size(184, 24)
        Me.List_Perso_On_Him.Name = "List_Perso_On_Him"
        '
        'List_Perso_Photos
        '
        Me.List_Perso_Photos.Location = New System.Drawing.Point(8, 496)
        Me.List_Perso_Photos.Size = New System.Drawing.Size(184, 24)
        Me.List_Perso_Photos.Name = "List_Perso_Photos"
        '
        'FormatPieceComboBox
        '
        Me.FormatPieceComboBox.Location = New System.Drawing.Point(204, 496)
        Me.FormatPieceComboBox.Size = New System.Drawing.Size(184, 24)
        Me.FormatPieceComboBox.Name = "FormatPieceComboBox"
        '
        'LotComboBox
        '
        Me.LotComboBox.Location = New System.Drawing.Point(400, 496)
        Me.LotComboBox.Size = New System.Drawing.Size(184, 24)
        Me.LotComboBox.Name = "LotComboBox"
        '
        'LastLotComboBox
        '
        Me.LastLotComboBox.Location = New System.Drawing.Point(596, 496)
        Me.LastLotComboBox.Size = New System.Drawing.Size(184, 24)
        Me.LastLotComboBox.Name = "LastLotComboBox"
        '
        'TextNumero
        '
        Me.TextNumero.Location = New System.Drawing.Point(792, 496)
        Me.TextNumero.Size = New System.Drawing.Size(184, 24)
        Me.TextNumero.Name = "TextNumero"
        '
        'TextPoids
        '
        Me.TextPoids.Location = New System.Drawing.Point(8, 524)
        Me.TextPoids.Size = New System.Drawing.Size(184, 24)
        Me.TextPoids.Name = "TextPoids"
        '
        'TextDimensions
        '
        Me.TextDimensions.Location = New System.Drawing.Point(204, 524)
        Me.TextDimensions.Size = New System.Drawing.Size(184, 24)
        Me.TextDimensions.Name = "TextDimensions"
        '
        'TextEtat
        '
        Me.TextEtat.Location = New System.Drawing.Point(400, 524)
        Me.TextEtat.Size = New System.Drawing.Size(184, 24)
        Me.TextEtat.Name = "TextEtat"
        '
        'TextFiligrane
        '
        Me.TextFiligrane.Location = New System.Drawing.Point(596, 524)
        Me.TextFiligrane.Size = New System.Drawing.Size(184, 24)
        Me.TextFiligrane.Name = "TextFiligrane"
        '
        'TextCouleur
        '
        Me.TextCouleur.Location = New System.Drawing.Point(792, 524)
        Me.TextCouleur.Size = New System.Drawing.Size(184, 24)
        Me.TextCouleur.Name = "TextCouleur"
        '
        'CheckROK
        '
        Me.CheckROK.Location = New System.Drawing.Point(8, 552)
        Me.CheckROK.Size = New System.Drawing.Size(184, 24)
        Me.CheckROK.Name = "CheckROK"
        Me.CheckROK.Text = "CheckROK"
        '
        'CheckMAC
        '
        Me.CheckMAC.Location = New System.Drawing.Point(204, 552)
        Me.CheckMAC.Size = New System.Drawing.Size(184, 24)
        Me.CheckMAC.Name = "CheckMAC"
        Me.CheckMAC.Text = "CheckMAC"
        '
        'CheckHOK
        '
        Me.CheckHOK.Location = New System.Drawing.Point(400, 552)
        Me.CheckHOK.Size = New System.Drawing.Size(184, 24)
        Me.CheckHOK.Name = "CheckHOK"
        Me.CheckHOK.Text = "CheckHOK"
        '
        'List_Del_Gen_Desc
        '
        Me.List_Del_Gen_Desc.Location = New System.Drawing.Point(596, 552)
        Me.List_Del_Gen_Desc.Size = New System.Drawing.Size(184, 24)
        Me.List_Del_Gen_Desc.Name = "List_Del_Gen_Desc"
        Me.List_Del_Gen_Desc.Items.AddRange(New Object() {"Aucun"})
        '
        'List_Gen_Degr_Desc
        '
        Me.List_Gen_Degr_Desc.Location = New System.Drawing.Point(792, 552)
        Me.List_Gen_Degr_Desc.Size = New System.Drawing.Size(184, 24)
        Me.List_Gen_Degr_Desc.Name = "List_Gen_Degr_Desc"
        Me.List_Gen_Degr_Desc.Items.AddRange(New Object() {"Aucun"})
        '
        'List_Gen_Tri_Desc
        '
        Me.List_Gen_Tri_Desc.Location = New System.Drawing.Point(8, 580)
        Me.List_Gen_Tri_Desc.Size = New System.Drawing.Size(184, 24)
        Me.List_Gen_Tri_Desc.Name = "List_Gen_Tri_Desc"
        Me.List_Gen_Tri_Desc.Items.AddRange(New Object() {"Aucun"})
        '
        'BoutonExcel
        '
        Me.BoutonExcel.Location = New System.Drawing.Point(204, 580)
        Me.BoutonExcel.Size = New System.Drawing.Size(184, 24)
        Me.BoutonExcel.Name = "BoutonExcel"
        Me.BoutonExcel.Text = "BoutonExcel"
        '
        'Generation_Courriers_Timbres
        '
        Me.Generation_Courriers_Timbres.Location = New System.Drawing.Point(400, 580)
        Me.Generation_Courriers_Timbres.Size = New System.Drawing.Size(184, 24)
        Me.Generation_Courriers_Timbres.Name = "Generation_Courriers_Timbres"
        '
        'Generation_HTML
        '
        Me.Generation_HTML.Location = New System.Drawing.Point(596, 580)
        Me.Generation_HTML.Size = New System.Drawing.Size(184, 24)
        Me.Generation_HTML.Name = "Generation_HTML"
        '
        'Generation_Ebay
        '
        Me.Generation_Ebay.Location = New System.Drawing.Point(792, 580)
        Me.Generation_Ebay.Size = New System.Drawing.Size(184, 24)
        Me.Generation_Ebay.Name = "Generation_Ebay"
' 2. Controls already declared in src and used by Collector.34 that InitializeComponent did
'    not create yet when this was written; skip any the main build creates meanwhile.
        Me.TabPageCatalogue.Controls.Add(Me.PictureBox_Zoom)
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_DateEmission)
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_DateRetrait)
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_Tirage)
        Me.TabPageCatalogue.Controls.Add(Me.RichTextBox_Observation)
        Me.TabPageCatalogue.Controls.Add(Me.Label97)
        Me.TabPageCatalogue.Controls.Add(Me.Label_Alerte_Pochette)
        '
        'PictureBox_Zoom
        '
        Me.PictureBox_Zoom.Location = New System.Drawing.Point(200, 1436)
        Me.PictureBox_Zoom.Size = New System.Drawing.Size(104, 104)
        Me.PictureBox_Zoom.Name = "PictureBox_Zoom"
        Me.PictureBox_Zoom.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'TextBox_DateEmission
        '
        Me.TextBox_DateEmission.Location = New System.Drawing.Point(8, 608)
        Me.TextBox_DateEmission.Size = New System.Drawing.Size(184, 24)
        Me.TextBox_DateEmission.Name = "TextBox_DateEmission"
        '
        'TextBox_DateRetrait
        '
        Me.TextBox_DateRetrait.Location = New System.Drawing.Point(204, 608)
        Me.TextBox_DateRetrait.Size = New System.Drawing.Size(184, 24)
        Me.TextBox_DateRetrait.Name = "TextBox_DateRetrait"
        '
        'TextBox_Tirage
        '
        Me.TextBox_Tirage.Location = New System.Drawing.Point(400, 608)
        Me.TextBox_Tirage.Size = New System.Drawing.Size(184, 24)
        Me.TextBox_Tirage.Name = "TextBox_Tirage"
        '
        'RichTextBox_Observation
        '
        Me.RichTextBox_Observation.Location = New System.Drawing.Point(8, 636)
        Me.RichTextBox_Observation.Size = New System.Drawing.Size(376, 24)
        Me.RichTextBox_Observation.Name = "RichTextBox_Observation"
        '
        'Label97
        '
        Me.Label97.Location = New System.Drawing.Point(596, 608)
        Me.Label97.Size = New System.Drawing.Size(184, 24)
        Me.Label97.Name = "Label97"
        '
        'Label_Alerte_Pochette
        '
        Me.Label_Alerte_Pochette.Location = New System.Drawing.Point(792, 608)
        Me.Label_Alerte_Pochette.Size = New System.Drawing.Size(184, 24)
        Me.Label_Alerte_Pochette.Name = "Label_Alerte_Pochette"
        Me.TabPageAlbums.Controls.Add(Me.TabControl_Albums)
        Me.TabControl_Albums.Controls.Add(Me.TabPageAlbumVirtuel)
        Me.TabControl_Albums.Controls.Add(Me.TabPagePhotos)
        Me.TabControl_Albums.Controls.Add(Me.TabPage_Afficher)
        Me.TabPageAlbumVirtuel.Controls.Add(Me.WebBrowser_Pages)
        Me.TabPagePhotos.Controls.Add(Me.WebBrowser_Photos)
        Me.TabPage_Afficher.Controls.Add(Me.WebBrowser_Aperçu)
        Me.TabPageAlbums.Controls.Add(Me.ListBox_PagesAlbum)
        Me.TabPageAlbums.Controls.Add(Me.ListBox_PaysAlbum)
        Me.TabPageAlbums.Controls.Add(Me.ListBox_AnnéesAlbum)
        Me.TabPageAlbums.Controls.Add(Me.TrackBar1)
        Me.TabPageAlbums.Controls.Add(Me.cbNumerotation)
        Me.TabPageAlbums.Controls.Add(Me.cbEncadrement)
        Me.TabPageAlbums.Controls.Add(Me.cbFondNoir)
        Me.TabPageAlbums.Controls.Add(Me.cbPhotos)
        Me.TabPageAlbums.Controls.Add(Me.cbCadre)
        Me.TabPageAlbums.Controls.Add(Me.cbGrille)
        Me.TabPageAlbums.Controls.Add(Me.cbTextes)
        Me.TabPageAlbums.Controls.Add(Me.cbZoom)
        Me.TabPageAlbums.Controls.Add(Me.cbCadreExt)
        Me.TabPageAlbums.Controls.Add(Me.cbTitre)
        Me.TabPageAlbums.Controls.Add(Me.cbPage)
        Me.TabPageAlbums.Controls.Add(Me.cbPhiligrane)
        Me.TabPageAlbums.Controls.Add(Me.cB_Valeur_Couleur)
        Me.TabPageAlbums.Controls.Add(Me.cbEnCollection)
        '
        'ListBox_PagesAlbum
        '
        Me.ListBox_PagesAlbum.Location = New System.Drawing.Point(8, 34)
        Me.ListBox_PagesAlbum.Size = New System.Drawing.Size(200, 100)
        Me.ListBox_PagesAlbum.Name = "ListBox_PagesAlbum"
        '
        'ListBox_PaysAlbum
        '
        Me.ListBox_PaysAlbum.Location = New System.Drawing.Point(238, 34)
        Me.ListBox_PaysAlbum.Size = New System.Drawing.Size(200, 100)
        Me.ListBox_PaysAlbum.Name = "ListBox_PaysAlbum"
        '
        'ListBox_AnnéesAlbum
        '
        Me.ListBox_AnnéesAlbum.Location = New System.Drawing.Point(468, 34)
        Me.ListBox_AnnéesAlbum.Size = New System.Drawing.Size(200, 100)
        Me.ListBox_AnnéesAlbum.Name = "ListBox_AnnéesAlbum"
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(698, 8)
        Me.TrackBar1.Size = New System.Drawing.Size(200, 45)
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Minimum = 5
        Me.TrackBar1.Maximum = 20
        Me.TrackBar1.Value = 10
        '
        'cbNumerotation
        '
        Me.cbNumerotation.Location = New System.Drawing.Point(8, 140)
        Me.cbNumerotation.Size = New System.Drawing.Size(200, 22)
        Me.cbNumerotation.Name = "cbNumerotation"
        Me.cbNumerotation.Text = "Numérotation"
        '
        'cbEncadrement
        '
        Me.cbEncadrement.Location = New System.Drawing.Point(238, 140)
        Me.cbEncadrement.Size = New System.Drawing.Size(200, 22)
        Me.cbEncadrement.Name = "cbEncadrement"
        Me.cbEncadrement.Text = "Encadrement"
        '
        'cbFondNoir
        '
        Me.cbFondNoir.Location = New System.Drawing.Point(468, 140)
        Me.cbFondNoir.Size = New System.Drawing.Size(200, 22)
        Me.cbFondNoir.Name = "cbFondNoir"
        Me.cbFondNoir.Text = "Fond noir"
        '
        'cbPhotos
        '
        Me.cbPhotos.Location = New System.Drawing.Point(698, 140)
        Me.cbPhotos.Size = New System.Drawing.Size(200, 22)
        Me.cbPhotos.Name = "cbPhotos"
        Me.cbPhotos.Text = "Photos"
        '
        'cbCadre
        '
        Me.cbCadre.Location = New System.Drawing.Point(8, 174)
        Me.cbCadre.Size = New System.Drawing.Size(200, 22)
        Me.cbCadre.Name = "cbCadre"
        Me.cbCadre.Text = "Cadre"
        '
        'cbGrille
        '
        Me.cbGrille.Location = New System.Drawing.Point(238, 174)
        Me.cbGrille.Size = New System.Drawing.Size(200, 22)
        Me.cbGrille.Name = "cbGrille"
        Me.cbGrille.Text = "Grille"
        '
        'cbTextes
        '
        Me.cbTextes.Location = New System.Drawing.Point(468, 174)
        Me.cbTextes.Size = New System.Drawing.Size(200, 22)
        Me.cbTextes.Name = "cbTextes"
        Me.cbTextes.Text = "Textes"
        '
        'cbZoom
        '
        Me.cbZoom.Location = New System.Drawing.Point(698, 174)
        Me.cbZoom.Size = New System.Drawing.Size(200, 22)
        Me.cbZoom.Name = "cbZoom"
        Me.cbZoom.Text = "Zoom"
        '
        'cbCadreExt
        '
        Me.cbCadreExt.Location = New System.Drawing.Point(8, 208)
        Me.cbCadreExt.Size = New System.Drawing.Size(200, 22)
        Me.cbCadreExt.Name = "cbCadreExt"
        Me.cbCadreExt.Text = "Cadre extérieur"
        '
        'cbTitre
        '
        Me.cbTitre.Location = New System.Drawing.Point(238, 208)
        Me.cbTitre.Size = New System.Drawing.Size(200, 22)
        Me.cbTitre.Name = "cbTitre"
        Me.cbTitre.Text = "Titre"
        '
        'cbPage
        '
        Me.cbPage.Location = New System.Drawing.Point(468, 208)
        Me.cbPage.Size = New System.Drawing.Size(200, 22)
        Me.cbPage.Name = "cbPage"
        Me.cbPage.Text = "Page"
        '
        'cbPhiligrane
        '
        Me.cbPhiligrane.Location = New System.Drawing.Point(698, 208)
        Me.cbPhiligrane.Size = New System.Drawing.Size(200, 22)
        Me.cbPhiligrane.Name = "cbPhiligrane"
        Me.cbPhiligrane.Text = "Filigrane"
        '
        'cB_Valeur_Couleur
        '
        Me.cB_Valeur_Couleur.Location = New System.Drawing.Point(8, 242)
        Me.cB_Valeur_Couleur.Size = New System.Drawing.Size(200, 22)
        Me.cB_Valeur_Couleur.Name = "cB_Valeur_Couleur"
        Me.cB_Valeur_Couleur.Text = "Valeur et couleur"
        '
        'cbEnCollection
        '
        Me.cbEnCollection.Location = New System.Drawing.Point(238, 242)
        Me.cbEnCollection.Size = New System.Drawing.Size(200, 22)
        Me.cbEnCollection.Name = "cbEnCollection"
        Me.cbEnCollection.Text = "En collection"
        '
        'TabControl_Albums (0 album page, 1 photos of a year, 2 preview)
        '
        Me.TabControl_Albums.Location = New System.Drawing.Point(8, 714)
        Me.TabControl_Albums.Size = New System.Drawing.Size(900, 340)
        Me.TabControl_Albums.Name = "TabControl_Albums"
        Me.TabPageAlbumVirtuel.Name = "TabPageAlbumVirtuel"
        Me.TabPageAlbumVirtuel.Text = "Album"
        Me.TabPagePhotos.Name = "TabPagePhotos"
        Me.TabPagePhotos.Text = "Photos"
        Me.TabPage_Afficher.Name = "TabPage_Afficher"
        Me.TabPage_Afficher.Text = "Aperçu"
        Me.WebBrowser_Pages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser_Pages.Name = "WebBrowser_Pages"
        Me.WebBrowser_Photos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser_Photos.Name = "WebBrowser_Photos"
        Me.WebBrowser_Aperçu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser_Aperçu.Name = "WebBrowser_Aperçu"
        ' (with the other New statements)
        '
        ' Label_Chr_non_acceptes : warning of the key filter TextBox_CommsKeyPress (Collector.49)
        '
        Me.Label_Chr_non_acceptes.ForeColor = System.Drawing.Color.Maroon
        Me.Label_Chr_non_acceptes.Location = New System.Drawing.Point(312, 1436)
        Me.Label_Chr_non_acceptes.Name = "Label_Chr_non_acceptes"
        Me.Label_Chr_non_acceptes.Size = New System.Drawing.Size(200, 22)
        Me.TabPageCatalogue.Controls.Add(Me.Label_Chr_non_acceptes)
        ' (with the other New statements)
        '
        ' 꿾 : first internet link (Collector.62 Ouvre_Lien_Internet1 Handles 꿾.Click)
        '
        Me.꿾.Location = New System.Drawing.Point(8, 40)
        Me.꿾.Name = "꿾"
        Me.꿾.Text = "Lien Internet 1"
        Me.꿾.Size = New System.Drawing.Size(120, 23)
        Me.꿾.UseVisualStyleBackColor = True
        Me.TabPageAide.Controls.Add(Me.꿾)
        '
        ' 뀬 : second internet link (Collector.62 Ouvre_Lien_Internet2 Handles 뀬.Click)
        '
        Me.뀬.Location = New System.Drawing.Point(136, 40)
        Me.뀬.Name = "뀬"
        Me.뀬.Text = "Lien Internet 2"
        Me.뀬.Size = New System.Drawing.Size(120, 23)
        Me.뀬.UseVisualStyleBackColor = True
        Me.TabPageAide.Controls.Add(Me.뀬)
        '
        ' 뀩뀪 : keyword list (Collector.62 Ajoute_MotCle Handles 뀩뀪.SelectedIndexChanged)
        '
        Me.뀩뀪.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.뀩뀪.Location = New System.Drawing.Point(520, 1436)
        Me.뀩뀪.Name = "뀩뀪"
        Me.뀩뀪.Size = New System.Drawing.Size(200, 21)
        Me.TabPageCatalogue.Controls.Add(Me.뀩뀪)
        ' --- creation (with the other New statements) ---
        ' --- home page (TabPageAccueil), free row under Lab_Evol2 / Lab_Pays ---
        Me.TabPageAccueil.Controls.Add(Me.Label_Patienter)
        Me.TabPageAccueil.Controls.Add(Me.뀩뀸)
        '
        'Label_Patienter (wait indicator of the update check, hidden until it runs)
        '
        Me.Label_Patienter.Location = New System.Drawing.Point(8, 134)
        Me.Label_Patienter.Size = New System.Drawing.Size(200, 22)
        Me.Label_Patienter.Name = "Label_Patienter"
        Me.Label_Patienter.Text = StringData.Table.WaitMessage()
        Me.Label_Patienter.Visible = False
        '
        '뀩뀸 (takes the focus after the update check)
        '
        Me.뀩뀸.Location = New System.Drawing.Point(238, 134)
        Me.뀩뀸.Size = New System.Drawing.Size(200, 22)
        Me.뀩뀸.Name = "뀩뀸"
        '
        'ComboBox_ContextMenuStrip (edit menu of text fields; Opening = 꿍 in Collector.66)
        '
        Me.ComboBox_ContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ComboBox_ContextMenuStrip1, Me.ComboBox_ContextMenuStrip2, Me.ComboBox_ContextMenuStrip3, Me.ComboBox_ContextMenuStrip4, Me.ComboBox_ContextMenuStrip5, Me.ComboBox_ContextMenuStrip6, Me.ComboBox_ContextMenuStrip7})
        Me.ComboBox_ContextMenuStrip.Name = "ComboBox_ContextMenuStrip"
        Me.ComboBox_ContextMenuStrip1.Name = "ComboBox_ContextMenuStrip1"
        Me.ComboBox_ContextMenuStrip1.Text = "Copier"
        Me.ComboBox_ContextMenuStrip2.Name = "ComboBox_ContextMenuStrip2"
        Me.ComboBox_ContextMenuStrip2.Text = "Coller"
        Me.ComboBox_ContextMenuStrip3.Name = "ComboBox_ContextMenuStrip3"
        Me.ComboBox_ContextMenuStrip4.Name = "ComboBox_ContextMenuStrip4"
        Me.ComboBox_ContextMenuStrip5.Name = "ComboBox_ContextMenuStrip5"
        Me.ComboBox_ContextMenuStrip5.Text = "Effacer"
        Me.ComboBox_ContextMenuStrip6.Name = "ComboBox_ContextMenuStrip6"
        Me.ComboBox_ContextMenuStrip7.Name = "ComboBox_ContextMenuStrip7"
        CType(Me.pbxImageFTP, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'TabPagePartager
        '
        Me.TabPagePartager.Controls.Add(Me.btnExploreFTP)
        Me.TabPagePartager.Controls.Add(Me.btnVisualiseFTP)
        Me.TabPagePartager.Controls.Add(Me.btnStopFTP)
        Me.TabPagePartager.Controls.Add(Me.btnCopieFTP)
        Me.TabPagePartager.Controls.Add(Me.pbxImageFTP)
        Me.TabPagePartager.Controls.Add(Me.txtSujet)
        Me.TabPagePartager.Controls.Add(Me.txtCorps)
        Me.TabPagePartager.Controls.Add(Me.BtnCopieSuite)
        Me.TabPagePartager.Controls.Add(Me.btnGenerateConnect)
        Me.TabPagePartager.Controls.Add(Me.txtCorpsConnect)
        '
        'TabPageRecherches
        '
        Me.TabPageRecherches.Controls.Add(Me.txtNbAffaire)
        '
        'btnExploreFTP
        '
        Me.btnExploreFTP.Location = New System.Drawing.Point(8, 672)
        Me.btnExploreFTP.Name = "btnExploreFTP"
        Me.btnExploreFTP.Size = New System.Drawing.Size(110, 25)
        Me.btnExploreFTP.Text = "Explorer"
        Me.btnExploreFTP.UseVisualStyleBackColor = True
        '
        'btnVisualiseFTP
        '
        Me.btnVisualiseFTP.Location = New System.Drawing.Point(126, 672)
        Me.btnVisualiseFTP.Name = "btnVisualiseFTP"
        Me.btnVisualiseFTP.Size = New System.Drawing.Size(110, 25)
        Me.btnVisualiseFTP.Text = "Visualiser"
        Me.btnVisualiseFTP.UseVisualStyleBackColor = True
        '
        'btnStopFTP
        '
        Me.btnStopFTP.Location = New System.Drawing.Point(500, 68)
        Me.btnStopFTP.Name = "btnStopFTP"
        Me.btnStopFTP.Size = New System.Drawing.Size(110, 25)
        Me.btnStopFTP.Text = "Arrêter"
        Me.btnStopFTP.UseVisualStyleBackColor = True
        '
        'btnCopieFTP
        '
        Me.btnCopieFTP.Location = New System.Drawing.Point(500, 98)
        Me.btnCopieFTP.Name = "btnCopieFTP"
        Me.btnCopieFTP.Size = New System.Drawing.Size(110, 25)
        Me.btnCopieFTP.Text = "Copier l'image"
        Me.btnCopieFTP.UseVisualStyleBackColor = True
        Me.btnCopieFTP.Visible = False
        '
        'pbxImageFTP
        '
        Me.pbxImageFTP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbxImageFTP.Location = New System.Drawing.Point(244, 672)
        Me.pbxImageFTP.Name = "pbxImageFTP"
        Me.pbxImageFTP.Size = New System.Drawing.Size(160, 160)
        Me.pbxImageFTP.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbxImageFTP.TabStop = False
        '
        'txtSujet
        '
        Me.txtSujet.Location = New System.Drawing.Point(500, 180)
        Me.txtSujet.Name = "txtSujet"
        Me.txtSujet.Size = New System.Drawing.Size(280, 20)
        Me.txtSujet.Text = My.Resources.Resource1.String382
        '
        'txtCorps
        '
        Me.txtCorps.Location = New System.Drawing.Point(500, 206)
        Me.txtCorps.Multiline = True
        Me.txtCorps.Name = "txtCorps"
        Me.txtCorps.Size = New System.Drawing.Size(280, 80)
        Me.txtCorps.Text = My.Resources.Resource1.String892
        '
        'BtnCopieSuite
        '
        Me.BtnCopieSuite.Location = New System.Drawing.Point(500, 292)
        Me.BtnCopieSuite.Name = "BtnCopieSuite"
        Me.BtnCopieSuite.Size = New System.Drawing.Size(135, 25)
        Me.BtnCopieSuite.Text = "Suite"
        Me.BtnCopieSuite.UseVisualStyleBackColor = True
        '
        'btnGenerateConnect
        '
        Me.btnGenerateConnect.Location = New System.Drawing.Point(645, 292)
        Me.btnGenerateConnect.Name = "btnGenerateConnect"
        Me.btnGenerateConnect.Size = New System.Drawing.Size(135, 25)
        Me.btnGenerateConnect.Text = "Générer la connexion"
        Me.btnGenerateConnect.UseVisualStyleBackColor = True
        Me.btnGenerateConnect.Visible = False
        '
        'txtCorpsConnect
        '
        Me.txtCorpsConnect.Location = New System.Drawing.Point(500, 323)
        Me.txtCorpsConnect.Multiline = True
        Me.txtCorpsConnect.Name = "txtCorpsConnect"
        Me.txtCorpsConnect.Size = New System.Drawing.Size(280, 80)
        '
        'txtNbAffaire
        '
        Me.txtNbAffaire.Location = New System.Drawing.Point(8, 8)
        Me.txtNbAffaire.Name = "txtNbAffaire"
        Me.txtNbAffaire.ReadOnly = True
        Me.txtNbAffaire.Size = New System.Drawing.Size(60, 20)
        CType(Me.pbxImageFTP, System.ComponentModel.ISupportInitialize).EndInit()
        ' --- (with the other New statements) controls declared in src/Collector.vb, not yet created
        ' --- (with the other New statements) new controls
        ' --- (with the other New statements) shared TexteTotaux
        ' --- controls declared in src/Collector.vb
        '
        'DataGrid_Activités : activities grid (41 GrilleGestionPays, 42 Clien, 43 GrilleAchats); 7 columns: key (hidden), date, activity, product, remark, cote, price
        '
        Me.DataGrid_Activités.AllowUserToAddRows = False
        Me.DataGrid_Activités.AllowUserToDeleteRows = False
        Me.DataGrid_Activités.ColumnCount = 7
        Me.DataGrid_Activités.Columns(0).HeaderText = "Clef"
        Me.DataGrid_Activités.Columns(0).Visible = False
        Me.DataGrid_Activités.Columns(1).HeaderText = "Date"
        Me.DataGrid_Activités.Columns(2).HeaderText = "Activité"
        Me.DataGrid_Activités.Columns(3).HeaderText = "Produit"
        Me.DataGrid_Activités.Columns(4).HeaderText = "Observation"
        Me.DataGrid_Activités.Columns(5).HeaderText = "Cote"
        Me.DataGrid_Activités.Columns(6).HeaderText = "Prix"
        Me.DataGrid_Activités.Location = New System.Drawing.Point(8, 60)
        Me.DataGrid_Activités.Size = New System.Drawing.Size(700, 350)
        Me.DataGrid_Activités.Name = "DataGrid_Activités"
        Me.TabPageBudget.Controls.Add(Me.DataGrid_Activités)
        '
        'Calendrier : date of the line (41 CalendrierSomPaiement, 42 Espace_Texte, 43 CalendrierAchat)
        '
        Me.Calendrier.MaxSelectionCount = 1
        Me.Calendrier.Location = New System.Drawing.Point(720, 8)
        Me.Calendrier.Name = "Calendrier"
        Me.TabPageBudget.Controls.Add(Me.Calendrier)
        '
        'ComboBox_Activités : activity (41 ComboPays, 42 Client, 43 Achat_Libellé); filled on DropDown
        '
        Me.ComboBox_Activités.Location = New System.Drawing.Point(8, 420)
        Me.ComboBox_Activités.Size = New System.Drawing.Size(200, 21)
        Me.ComboBox_Activités.Name = "ComboBox_Activités"
        Me.TabPageBudget.Controls.Add(Me.ComboBox_Activités)
        '
        'ComboBox_Produits : product (41 ComboLangue, 42 Compte, 43 Achat_Vendeur); filled on DropDown
        '
        Me.ComboBox_Produits.Location = New System.Drawing.Point(216, 420)
        Me.ComboBox_Produits.Size = New System.Drawing.Size(200, 21)
        Me.ComboBox_Produits.Name = "ComboBox_Produits"
        Me.TabPageBudget.Controls.Add(Me.ComboBox_Produits)
        '
        'TextBox_CoteActivité : cote, grid column 5 (41 TextSomExpert, 42 MONTANT_DEBIT, 43 Choix_Pays_Lot_Refs)
        '
        Me.TextBox_CoteActivité.Location = New System.Drawing.Point(424, 420)
        Me.TextBox_CoteActivité.Size = New System.Drawing.Size(100, 20)
        Me.TextBox_CoteActivité.Name = "TextBox_CoteActivité"
        Me.TabPageBudget.Controls.Add(Me.TextBox_CoteActivité)
        '
        'TextBox_Prix : price, grid column 6 (41 TextSomWebmestre, 42 MONTANT_CREDIT, 43 Prix_Réel)
        '
        Me.TextBox_Prix.Location = New System.Drawing.Point(532, 420)
        Me.TextBox_Prix.Size = New System.Drawing.Size(100, 20)
        Me.TextBox_Prix.Name = "TextBox_Prix"
        Me.TabPageBudget.Controls.Add(Me.TextBox_Prix)
        '
        'TextBox_ObsActivité : remark, grid column 4 (41 ComboExpert, 42 LIBELLER_PIECE, 43 Achat_Référence)
        '
        Me.TextBox_ObsActivité.Location = New System.Drawing.Point(8, 450)
        Me.TextBox_ObsActivité.Size = New System.Drawing.Size(624, 20)
        Me.TextBox_ObsActivité.Name = "TextBox_ObsActivité"
        Me.TabPageBudget.Controls.Add(Me.TextBox_ObsActivité)
        '
        'Bouton_AjoutActivité : 41 TransmettreNouveauPays
        '
        Me.Bouton_AjoutActivité.UseVisualStyleBackColor = True
        Me.Bouton_AjoutActivité.Location = New System.Drawing.Point(8, 485)
        Me.Bouton_AjoutActivité.Size = New System.Drawing.Size(120, 23)
        Me.Bouton_AjoutActivité.Name = "Bouton_AjoutActivité"
        Me.Bouton_AjoutActivité.Text = "Ajouter"
        Me.TabPageBudget.Controls.Add(Me.Bouton_AjoutActivité)
        '
        'Bouton_ModActivité : 42 Changer_Entete
        '
        Me.Bouton_ModActivité.UseVisualStyleBackColor = True
        Me.Bouton_ModActivité.Location = New System.Drawing.Point(136, 485)
        Me.Bouton_ModActivité.Size = New System.Drawing.Size(120, 23)
        Me.Bouton_ModActivité.Name = "Bouton_ModActivité"
        Me.Bouton_ModActivité.Text = "Modifier"
        Me.TabPageBudget.Controls.Add(Me.Bouton_ModActivité)
        '
        'Bouton_SupprActivité : 42 SupprimeEnregistrement
        '
        Me.Bouton_SupprActivité.UseVisualStyleBackColor = True
        Me.Bouton_SupprActivité.Location = New System.Drawing.Point(264, 485)
        Me.Bouton_SupprActivité.Size = New System.Drawing.Size(120, 23)
        Me.Bouton_SupprActivité.Name = "Bouton_SupprActivité"
        Me.Bouton_SupprActivité.Text = "Supprimer"
        Me.TabPageBudget.Controls.Add(Me.Bouton_SupprActivité)
        '
        'Bouton_ToutVoir : 42 AFFICHAGE
        '
        Me.Bouton_ToutVoir.UseVisualStyleBackColor = True
        Me.Bouton_ToutVoir.Location = New System.Drawing.Point(392, 485)
        Me.Bouton_ToutVoir.Size = New System.Drawing.Size(120, 23)
        Me.Bouton_ToutVoir.Name = "Bouton_ToutVoir"
        Me.Bouton_ToutVoir.Text = "Tout voir"
        Me.TabPageBudget.Controls.Add(Me.Bouton_ToutVoir)
        '
        'Bouton_Dépenses : 42 PASSER_FACTURE_CLICK
        '
        Me.Bouton_Dépenses.UseVisualStyleBackColor = True
        Me.Bouton_Dépenses.Location = New System.Drawing.Point(520, 485)
        Me.Bouton_Dépenses.Size = New System.Drawing.Size(120, 23)
        Me.Bouton_Dépenses.Name = "Bouton_Dépenses"
        Me.Bouton_Dépenses.Text = "Dépenses"
        Me.TabPageBudget.Controls.Add(Me.Bouton_Dépenses)
        '
        'Bouton_Effacer : clears the notes RichTextBox (43 Efface_Notes)
        '
        Me.Bouton_Effacer.UseVisualStyleBackColor = True
        Me.Bouton_Effacer.Location = New System.Drawing.Point(908, 420)
        Me.Bouton_Effacer.Size = New System.Drawing.Size(100, 23)
        Me.Bouton_Effacer.Name = "Bouton_Effacer"
        Me.Bouton_Effacer.Text = "Effacer"
        Me.TabPageAccueil.Controls.Add(Me.Bouton_Effacer)
        '
        'Bouton_Enregistrer : saves the notes to \Notes.rtf (43 Enregistre_Notes)
        '
        Me.Bouton_Enregistrer.UseVisualStyleBackColor = True
        Me.Bouton_Enregistrer.Location = New System.Drawing.Point(908, 450)
        Me.Bouton_Enregistrer.Size = New System.Drawing.Size(100, 23)
        Me.Bouton_Enregistrer.Name = "Bouton_Enregistrer"
        Me.Bouton_Enregistrer.Text = "Enregistrer"
        Me.TabPageAccueil.Controls.Add(Me.Bouton_Enregistrer)
        ' --- new controls
        '
        'ComboLot : lots of the chosen country or lot (41 ChargeComboLot, DropDown)
        '
        Me.ComboLot.Location = New System.Drawing.Point(640, 420)
        Me.ComboLot.Size = New System.Drawing.Size(150, 21)
        Me.ComboLot.Name = "ComboLot"
        Me.TabPageBudget.Controls.Add(Me.ComboLot)
        '
        'ComboFranchisePostale : distinct remarks (41 ChargeComboFranchise, DropDown)
        '
        Me.ComboFranchisePostale.Location = New System.Drawing.Point(640, 450)
        Me.ComboFranchisePostale.Size = New System.Drawing.Size(150, 21)
        Me.ComboFranchisePostale.Name = "ComboFranchisePostale"
        Me.TabPageBudget.Controls.Add(Me.ComboFranchisePostale)
        '
        'ListeChoixPays : country choice list (43 MenuChoix_Opening)
        '
        Me.ListeChoixPays.ContextMenuStrip = Me.MenuChoix
        Me.ListeChoixPays.Location = New System.Drawing.Point(840, 1066)
        Me.ListeChoixPays.Size = New System.Drawing.Size(150, 100)
        Me.ListeChoixPays.Name = "ListeChoixPays"
        Me.TabPageRecherches.Controls.Add(Me.ListeChoixPays)
        '
        'ListeChoixLots : lot choice list (43 MenuChoix_Opening)
        '
        Me.ListeChoixLots.ContextMenuStrip = Me.MenuChoix
        Me.ListeChoixLots.Location = New System.Drawing.Point(8, 1174)
        Me.ListeChoixLots.Size = New System.Drawing.Size(150, 100)
        Me.ListeChoixLots.Name = "ListeChoixLots"
        Me.TabPageRecherches.Controls.Add(Me.ListeChoixLots)
        '
        'ListeChoixRéférences : reference choice list (43 MenuChoix_Opening)
        '
        Me.ListeChoixRéférences.ContextMenuStrip = Me.MenuChoix
        Me.ListeChoixRéférences.Location = New System.Drawing.Point(166, 1174)
        Me.ListeChoixRéférences.Size = New System.Drawing.Size(150, 100)
        Me.ListeChoixRéférences.Name = "ListeChoixRéférences"
        Me.TabPageRecherches.Controls.Add(Me.ListeChoixRéférences)
        '
        'ListeLots : lots list (43 MenuLots_Opening, MenuTimbres_Opening)
        '
        Me.ListeLots.ContextMenuStrip = Me.MenuLots
        Me.ListeLots.Location = New System.Drawing.Point(324, 1174)
        Me.ListeLots.Size = New System.Drawing.Size(150, 100)
        Me.ListeLots.Name = "ListeLots"
        Me.TabPageRecherches.Controls.Add(Me.ListeLots)
        '
        'ListeCatégories : categories; Dispoliste and Mancoliste are Textes_Achats.Catégorie_Particulière_1/2 (43)
        '
        Me.ListeCatégories.ContextMenuStrip = Me.Menu_Catalogue
        Me.ListeCatégories.Items.AddRange(New Object() {"Collection", "Dispoliste", "Mancoliste"})
        Me.ListeCatégories.Location = New System.Drawing.Point(482, 1174)
        Me.ListeCatégories.Size = New System.Drawing.Size(150, 100)
        Me.ListeCatégories.Name = "ListeCatégories"
        Me.TabPageRecherches.Controls.Add(Me.ListeCatégories)
        '
        'ListeTimbres : stamps whose lot 43 Modifie_Champ_Sélection changes (multi-select)
        '
        Me.ListeTimbres.ContextMenuStrip = Me.MenuTimbres
        Me.ListeTimbres.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListeTimbres.Location = New System.Drawing.Point(640, 1174)
        Me.ListeTimbres.Size = New System.Drawing.Size(150, 100)
        Me.ListeTimbres.Name = "ListeTimbres"
        Me.TabPageRecherches.Controls.Add(Me.ListeTimbres)
        '
        'ComboTypeRecherche : search type (43 Affiche_Info_Référence on TextChanged); "Référence" = Textes_Achats.Type_Recherche_Référence
        '
        Me.ComboTypeRecherche.Items.AddRange(New Object() {"Référence"})
        Me.ComboTypeRecherche.Location = New System.Drawing.Point(798, 1174)
        Me.ComboTypeRecherche.Size = New System.Drawing.Size(150, 21)
        Me.ComboTypeRecherche.Name = "ComboTypeRecherche"
        Me.TabPageRecherches.Controls.Add(Me.ComboTypeRecherche)
        '
        'TexteNomLot : new lot name (43 Vérifie_Nom_Lot on Leave, Modifie_Champ_Sélection)
        '
        Me.TexteNomLot.Location = New System.Drawing.Point(8, 1282)
        Me.TexteNomLot.Size = New System.Drawing.Size(150, 20)
        Me.TexteNomLot.Name = "TexteNomLot"
        Me.TabPageRecherches.Controls.Add(Me.TexteNomLot)
        '
        'LabelInfoRecherche : search info line (43)
        '
        Me.LabelInfoRecherche.Location = New System.Drawing.Point(166, 1282)
        Me.LabelInfoRecherche.Size = New System.Drawing.Size(400, 20)
        Me.LabelInfoRecherche.Name = "LabelInfoRecherche"
        Me.TabPageRecherches.Controls.Add(Me.LabelInfoRecherche)
        '
        'RechercheAlbums : enabled or disabled by 43 TabsElements_SelectedIndexChanged
        '
        Me.RechercheAlbums.Location = New System.Drawing.Point(912, 8)
        Me.RechercheAlbums.Size = New System.Drawing.Size(96, 24)
        Me.RechercheAlbums.Name = "RechercheAlbums"
        Me.TabPageAlbums.Controls.Add(Me.RechercheAlbums)
        '
        'TabsAlbums : enabled or disabled by 43 TabsElements_SelectedIndexChanged
        '
        Me.TabsAlbums.Location = New System.Drawing.Point(912, 38)
        Me.TabsAlbums.Size = New System.Drawing.Size(96, 24)
        Me.TabsAlbums.Name = "TabsAlbums"
        Me.TabPageAlbums.Controls.Add(Me.TabsAlbums)
        '
        'ListeTimbresCataloguesTrouvés : enabled or disabled by 43 TabsElements_SelectedIndexChanged
        '
        Me.ListeTimbresCataloguesTrouvés.Location = New System.Drawing.Point(912, 68)
        Me.ListeTimbresCataloguesTrouvés.Size = New System.Drawing.Size(96, 24)
        Me.ListeTimbresCataloguesTrouvés.Name = "ListeTimbresCataloguesTrouvés"
        Me.TabPageAlbums.Controls.Add(Me.ListeTimbresCataloguesTrouvés)
        '
        'BoutonsSelectionneTout : enabled or disabled by 43 TabsElements_SelectedIndexChanged
        '
        Me.BoutonsSelectionneTout.UseVisualStyleBackColor = True
        Me.BoutonsSelectionneTout.Location = New System.Drawing.Point(912, 98)
        Me.BoutonsSelectionneTout.Size = New System.Drawing.Size(96, 24)
        Me.BoutonsSelectionneTout.Name = "BoutonsSelectionneTout"
        Me.BoutonsSelectionneTout.Text = "Tout choisir"
        Me.TabPageAlbums.Controls.Add(Me.BoutonsSelectionneTout)
        '
        'FiltresListeTimbresTrouvés : enabled or disabled by 43 TabsElements_SelectedIndexChanged
        '
        Me.FiltresListeTimbresTrouvés.Location = New System.Drawing.Point(912, 128)
        Me.FiltresListeTimbresTrouvés.Size = New System.Drawing.Size(96, 24)
        Me.FiltresListeTimbresTrouvés.Name = "FiltresListeTimbresTrouvés"
        Me.TabPageAlbums.Controls.Add(Me.FiltresListeTimbresTrouvés)
        '
        'GroupeOptionsTri : enabled or disabled by 43 TabsElements_SelectedIndexChanged
        '
        Me.GroupeOptionsTri.Location = New System.Drawing.Point(912, 158)
        Me.GroupeOptionsTri.Size = New System.Drawing.Size(96, 24)
        Me.GroupeOptionsTri.Name = "GroupeOptionsTri"
        Me.TabPageAlbums.Controls.Add(Me.GroupeOptionsTri)
        '
        'GroupeOptionsRecherche : enabled or disabled by 43 TabsElements_SelectedIndexChanged
        '
        Me.GroupeOptionsRecherche.Location = New System.Drawing.Point(912, 188)
        Me.GroupeOptionsRecherche.Size = New System.Drawing.Size(96, 24)
        Me.GroupeOptionsRecherche.Name = "GroupeOptionsRecherche"
        Me.TabPageAlbums.Controls.Add(Me.GroupeOptionsRecherche)
        '
        'GroupeOptionsAffichage : enabled or disabled by 43 TabsElements_SelectedIndexChanged
        '
        Me.GroupeOptionsAffichage.Location = New System.Drawing.Point(912, 218)
        Me.GroupeOptionsAffichage.Size = New System.Drawing.Size(96, 24)
        Me.GroupeOptionsAffichage.Name = "GroupeOptionsAffichage"
        Me.TabPageAlbums.Controls.Add(Me.GroupeOptionsAffichage)
        '
        'GroupeAffichageOngletFichesTimbre : enabled or disabled by 43 TabsElements_SelectedIndexChanged
        '
        Me.GroupeAffichageOngletFichesTimbre.Location = New System.Drawing.Point(912, 248)
        Me.GroupeAffichageOngletFichesTimbre.Size = New System.Drawing.Size(96, 24)
        Me.GroupeAffichageOngletFichesTimbre.Name = "GroupeAffichageOngletFichesTimbre"
        Me.TabPageAlbums.Controls.Add(Me.GroupeAffichageOngletFichesTimbre)
        '
        'BoutonEnregistrer : enabled or disabled by 43 TabsElements_SelectedIndexChanged
        '
        Me.BoutonEnregistrer.UseVisualStyleBackColor = True
        Me.BoutonEnregistrer.Location = New System.Drawing.Point(912, 278)
        Me.BoutonEnregistrer.Size = New System.Drawing.Size(96, 24)
        Me.BoutonEnregistrer.Name = "BoutonEnregistrer"
        Me.BoutonEnregistrer.Text = "Enregistrer"
        Me.TabPageAlbums.Controls.Add(Me.BoutonEnregistrer)
        '
        'Separate_WinTabPageRechercheAvancée : enabled or disabled by 43 TabsElements_SelectedIndexChanged
        '
        Me.Separate_WinTabPageRechercheAvancée.Location = New System.Drawing.Point(912, 308)
        Me.Separate_WinTabPageRechercheAvancée.Size = New System.Drawing.Size(96, 24)
        Me.Separate_WinTabPageRechercheAvancée.Name = "Separate_WinTabPageRechercheAvancée"
        Me.TabPageAlbums.Controls.Add(Me.Separate_WinTabPageRechercheAvancée)
        '
        'Bouton_Recherche : enabled or disabled by 43 TabsElements_SelectedIndexChanged
        '
        Me.Bouton_Recherche.UseVisualStyleBackColor = True
        Me.Bouton_Recherche.Location = New System.Drawing.Point(912, 338)
        Me.Bouton_Recherche.Size = New System.Drawing.Size(96, 24)
        Me.Bouton_Recherche.Name = "Bouton_Recherche"
        Me.Bouton_Recherche.Text = "Rechercher"
        Me.TabPageAlbums.Controls.Add(Me.Bouton_Recherche)
        '
        'TabsPropriétés : enabled or disabled by 43 TabsElements_SelectedIndexChanged
        '
        Me.TabsPropriétés.Location = New System.Drawing.Point(912, 368)
        Me.TabsPropriétés.Size = New System.Drawing.Size(96, 24)
        Me.TabsPropriétés.Name = "TabsPropriétés"
        Me.TabPageAlbums.Controls.Add(Me.TabsPropriétés)
        '
        'CochesOngletsPays : enabled or disabled by 43 TabsElements_SelectedIndexChanged
        '
        Me.CochesOngletsPays.Location = New System.Drawing.Point(912, 398)
        Me.CochesOngletsPays.Size = New System.Drawing.Size(96, 24)
        Me.CochesOngletsPays.Name = "CochesOngletsPays"
        Me.TabPageAlbums.Controls.Add(Me.CochesOngletsPays)
        '
        'FiltresListeTimbresAffichés_Disposition_Globale_Modèles : enabled or disabled by 43 TabsElements_SelectedIndexChanged
        '
        Me.FiltresListeTimbresAffichés_Disposition_Globale_Modèles.Location = New System.Drawing.Point(912, 428)
        Me.FiltresListeTimbresAffichés_Disposition_Globale_Modèles.Size = New System.Drawing.Size(96, 24)
        Me.FiltresListeTimbresAffichés_Disposition_Globale_Modèles.Name = "FiltresListeTimbresAffichés_Disposition_Globale_Modèles"
        Me.TabPageAlbums.Controls.Add(Me.FiltresListeTimbresAffichés_Disposition_Globale_Modèles)
        '
        'Bouton_Afficher_Masquer_Tous_Descriptions_Timbres : enabled or disabled by 43 TabsElements_SelectedIndexChanged
        '
        Me.Bouton_Afficher_Masquer_Tous_Descriptions_Timbres.UseVisualStyleBackColor = True
        Me.Bouton_Afficher_Masquer_Tous_Descriptions_Timbres.Location = New System.Drawing.Point(912, 458)
        Me.Bouton_Afficher_Masquer_Tous_Descriptions_Timbres.Size = New System.Drawing.Size(96, 24)
        Me.Bouton_Afficher_Masquer_Tous_Descriptions_Timbres.Name = "Bouton_Afficher_Masquer_Tous_Descriptions_Timbres"
        Me.Bouton_Afficher_Masquer_Tous_Descriptions_Timbres.Text = "Descriptions"
        Me.TabPageAlbums.Controls.Add(Me.Bouton_Afficher_Masquer_Tous_Descriptions_Timbres)
        '
        'Bouton_Afficher_Masquer_Toutes_Opt_Affichage : enabled or disabled by 43 TabsElements_SelectedIndexChanged
        '
        Me.Bouton_Afficher_Masquer_Toutes_Opt_Affichage.UseVisualStyleBackColor = True
        Me.Bouton_Afficher_Masquer_Toutes_Opt_Affichage.Location = New System.Drawing.Point(912, 488)
        Me.Bouton_Afficher_Masquer_Toutes_Opt_Affichage.Size = New System.Drawing.Size(96, 24)
        Me.Bouton_Afficher_Masquer_Toutes_Opt_Affichage.Name = "Bouton_Afficher_Masquer_Toutes_Opt_Affichage"
        Me.Bouton_Afficher_Masquer_Toutes_Opt_Affichage.Text = "Options"
        Me.TabPageAlbums.Controls.Add(Me.Bouton_Afficher_Masquer_Toutes_Opt_Affichage)
        '
        'Bouton_Liste_Pays : enabled or disabled by 43 TabsElements_SelectedIndexChanged
        '
        Me.Bouton_Liste_Pays.UseVisualStyleBackColor = True
        Me.Bouton_Liste_Pays.Location = New System.Drawing.Point(912, 518)
        Me.Bouton_Liste_Pays.Size = New System.Drawing.Size(96, 24)
        Me.Bouton_Liste_Pays.Name = "Bouton_Liste_Pays"
        Me.Bouton_Liste_Pays.Text = "Liste des pays"
        Me.TabPageAlbums.Controls.Add(Me.Bouton_Liste_Pays)
        '
        'ListBoxFiltresAffichage : display filters (43 reads Items.Count)
        '
        Me.ListBoxFiltresAffichage.Location = New System.Drawing.Point(912, 548)
        Me.ListBoxFiltresAffichage.Size = New System.Drawing.Size(96, 24)
        Me.ListBoxFiltresAffichage.Name = "ListBoxFiltresAffichage"
        Me.TabPageAlbums.Controls.Add(Me.ListBoxFiltresAffichage)
        '
        'MenuLots : menu of ListeLots (43 MenuLots_Opening)
        '
        Me.MenuLots.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuLots_Catégorie, Me.MenuLots_Sélection, Me.MenuLots_Modifier, Me.MenuLots_OuvrirFichier, Me.MenuLots_FichierOption1, Me.MenuLots_FichierOption2, Me.MenuLots_Option01, Me.MenuLots_Option02, Me.MenuLots_Option03, Me.MenuLots_Option04, Me.MenuLots_Option05, Me.MenuLots_Option06, Me.MenuLots_Option07, Me.MenuLots_Option08, Me.MenuLots_Option09, Me.MenuLots_Option10, Me.MenuLots_Option11})
        Me.MenuLots.Name = "MenuLots"
        Me.MenuLots_Catégorie.Name = "MenuLots_Catégorie"
        Me.MenuLots_Catégorie.Text = "MenuLots_Catégorie"
        Me.MenuLots_Sélection.Name = "MenuLots_Sélection"
        Me.MenuLots_Sélection.Text = "MenuLots_Sélection"
        Me.MenuLots_Modifier.Name = "MenuLots_Modifier"
        Me.MenuLots_Modifier.Text = "MenuLots_Modifier"
        Me.MenuLots_OuvrirFichier.Name = "MenuLots_OuvrirFichier"
        Me.MenuLots_OuvrirFichier.Text = "MenuLots_OuvrirFichier"
        Me.MenuLots_FichierOption1.Name = "MenuLots_FichierOption1"
        Me.MenuLots_FichierOption1.Text = "MenuLots_FichierOption1"
        Me.MenuLots_FichierOption2.Name = "MenuLots_FichierOption2"
        Me.MenuLots_FichierOption2.Text = "MenuLots_FichierOption2"
        Me.MenuLots_Option01.Name = "MenuLots_Option01"
        Me.MenuLots_Option01.Text = "MenuLots_Option01"
        Me.MenuLots_Option02.Name = "MenuLots_Option02"
        Me.MenuLots_Option02.Text = "MenuLots_Option02"
        Me.MenuLots_Option03.Name = "MenuLots_Option03"
        Me.MenuLots_Option03.Text = "MenuLots_Option03"
        Me.MenuLots_Option04.Name = "MenuLots_Option04"
        Me.MenuLots_Option04.Text = "MenuLots_Option04"
        Me.MenuLots_Option05.Name = "MenuLots_Option05"
        Me.MenuLots_Option05.Text = "MenuLots_Option05"
        Me.MenuLots_Option06.Name = "MenuLots_Option06"
        Me.MenuLots_Option06.Text = "MenuLots_Option06"
        Me.MenuLots_Option07.Name = "MenuLots_Option07"
        Me.MenuLots_Option07.Text = "MenuLots_Option07"
        Me.MenuLots_Option08.Name = "MenuLots_Option08"
        Me.MenuLots_Option08.Text = "MenuLots_Option08"
        Me.MenuLots_Option09.Name = "MenuLots_Option09"
        Me.MenuLots_Option09.Text = "MenuLots_Option09"
        Me.MenuLots_Option10.Name = "MenuLots_Option10"
        Me.MenuLots_Option10.Text = "MenuLots_Option10"
        Me.MenuLots_Option11.Name = "MenuLots_Option11"
        Me.MenuLots_Option11.Text = "MenuLots_Option11"
        '
        'MenuChoix : menu of the three choice lists (43 MenuChoix_Opening)
        '
        Me.MenuChoix.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuChoix_Principal, Me.MenuChoix_Option1, Me.MenuChoix_Option2, Me.MenuChoix_Catégorie})
        Me.MenuChoix.Name = "MenuChoix"
        Me.MenuChoix_Principal.Name = "MenuChoix_Principal"
        Me.MenuChoix_Principal.Text = "MenuChoix_Principal"
        Me.MenuChoix_Option1.Name = "MenuChoix_Option1"
        Me.MenuChoix_Option1.Text = "MenuChoix_Option1"
        Me.MenuChoix_Option2.Name = "MenuChoix_Option2"
        Me.MenuChoix_Option2.Text = "MenuChoix_Option2"
        Me.MenuChoix_Catégorie.Name = "MenuChoix_Catégorie"
        Me.MenuChoix_Catégorie.Text = "MenuChoix_Catégorie"
        '
        'MenuTimbres : menu of ListeTimbres (43 MenuTimbres_Opening)
        '
        Me.MenuTimbres.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuTimbres_Principal, Me.MenuTimbres_Option01, Me.MenuTimbres_Option02, Me.MenuTimbres_Option03, Me.MenuTimbres_Option04, Me.MenuTimbres_Option05, Me.MenuTimbres_Option06, Me.MenuTimbres_Option07, Me.MenuTimbres_Option08, Me.MenuTimbres_Option09, Me.MenuTimbres_Option10, Me.MenuTimbres_Option11, Me.MenuTimbres_Option12, Me.MenuTimbres_Option13, Me.MenuTimbres_Option14, Me.MenuTimbres_Option15, Me.Menu_Ajouter_Catalogue})
        Me.MenuTimbres.Name = "MenuTimbres"
        Me.MenuTimbres_Principal.Name = "MenuTimbres_Principal"
        Me.MenuTimbres_Principal.Text = "MenuTimbres_Principal"
        Me.MenuTimbres_Option01.Name = "MenuTimbres_Option01"
        Me.MenuTimbres_Option01.Text = "MenuTimbres_Option01"
        Me.MenuTimbres_Option02.Name = "MenuTimbres_Option02"
        Me.MenuTimbres_Option02.Text = "MenuTimbres_Option02"
        Me.MenuTimbres_Option03.Name = "MenuTimbres_Option03"
        Me.MenuTimbres_Option03.Text = "MenuTimbres_Option03"
        Me.MenuTimbres_Option04.Name = "MenuTimbres_Option04"
        Me.MenuTimbres_Option04.Text = "MenuTimbres_Option04"
        Me.MenuTimbres_Option05.Name = "MenuTimbres_Option05"
        Me.MenuTimbres_Option05.Text = "MenuTimbres_Option05"
        Me.MenuTimbres_Option06.Name = "MenuTimbres_Option06"
        Me.MenuTimbres_Option06.Text = "MenuTimbres_Option06"
        Me.MenuTimbres_Option07.Name = "MenuTimbres_Option07"
        Me.MenuTimbres_Option07.Text = "MenuTimbres_Option07"
        Me.MenuTimbres_Option08.Name = "MenuTimbres_Option08"
        Me.MenuTimbres_Option08.Text = "MenuTimbres_Option08"
        Me.MenuTimbres_Option09.Name = "MenuTimbres_Option09"
        Me.MenuTimbres_Option09.Text = "MenuTimbres_Option09"
        Me.MenuTimbres_Option10.Name = "MenuTimbres_Option10"
        Me.MenuTimbres_Option10.Text = "MenuTimbres_Option10"
        Me.MenuTimbres_Option11.Name = "MenuTimbres_Option11"
        Me.MenuTimbres_Option11.Text = "MenuTimbres_Option11"
        Me.MenuTimbres_Option12.Name = "MenuTimbres_Option12"
        Me.MenuTimbres_Option12.Text = "MenuTimbres_Option12"
        Me.MenuTimbres_Option13.Name = "MenuTimbres_Option13"
        Me.MenuTimbres_Option13.Text = "MenuTimbres_Option13"
        Me.MenuTimbres_Option14.Name = "MenuTimbres_Option14"
        Me.MenuTimbres_Option14.Text = "MenuTimbres_Option14"
        Me.MenuTimbres_Option15.Name = "MenuTimbres_Option15"
        Me.MenuTimbres_Option15.Text = "MenuTimbres_Option15"
        Me.Menu_Ajouter_Catalogue.Name = "Menu_Ajouter_Catalogue"
        Me.Menu_Ajouter_Catalogue.Text = "Menu_Ajouter_Catalogue"
        '
        'Menu_Catalogue : menu of ListeCatégories (43 Menu_Catalogue_Ouverture; Menu_Ajouter_Catalogue sits in MenuTimbres)
        '
        Me.Menu_Catalogue.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Option_Lot})
        Me.Menu_Catalogue.Name = "Menu_Catalogue"
        Me.Menu_Option_Lot.Name = "Menu_Option_Lot"
        Me.Menu_Option_Lot.Text = "Menu_Option_Lot"
        ' --- shared TexteTotaux
        '
        'TexteTotaux : totals of the budget tab (43 Affiche_Totaux; 51 Fenêtre_Message?)
        '
        Me.TexteTotaux.Multiline = True
        Me.TexteTotaux.ReadOnly = True
        ' Its place and size come from the controls table, (8, 8) and 440 x 44, above the
        ' grid: the five lines of totals scroll.
        Me.TexteTotaux.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'TabPageAlbums
        '
        Me.TabPageAlbums.Controls.Add(Me.TextBox_TexteDescrMini_1)
        Me.TabPageAlbums.Controls.Add(Me.TextBox_TexteDescrMini_2)
        Me.TabPageAlbums.Controls.Add(Me.TextBox_TexteDescrMini_3)
        Me.TabPageAlbums.Controls.Add(Me.TextBoxNom_Img_Precedente)
        Me.TabPageAlbums.Controls.Add(Me.Txt_Nom_Lagom)
        Me.TabPageAlbums.Controls.Add(Me.Txt_Nom_Image)
        Me.TabPageAlbums.Controls.Add(Me.Lbl_Nom_Image)
        Me.TabPageAlbums.Controls.Add(Me.LabelCompt)
        Me.TabPageAlbums.Controls.Add(Me.List_Timbres)
        Me.TabPageAlbums.Controls.Add(Me.ComboBoxListArticles)
        Me.TabPageAlbums.Controls.Add(Me.Half_Image)
        Me.TabPageAlbums.Controls.Add(Me.Button_Supprimer_Image)
        Me.TabPageAlbums.Controls.Add(Me.Button_Création_Nouvelle_Page)
        Me.TabPageAlbums.Controls.Add(Me.ButtonEnregistrer__TextDescriMini)
        '
        'TabPageCatalogue
        '
        Me.TabPageCatalogue.Controls.Add(Me.Critere1)
        Me.TabPageCatalogue.Controls.Add(Me.Critere2)
        Me.TabPageCatalogue.Controls.Add(Me.Critere3)
        Me.TabPageCatalogue.Controls.Add(Me.Recherche_type)
        Me.TabPageCatalogue.Controls.Add(Me.combo_item)
        Me.TabPageCatalogue.Controls.Add(Me.Panel_Onglet1_01)
        Me.TabPageCatalogue.Controls.Add(Me.AjoutTimbre_Principal_Symbol_Combobox)
        Me.TabPageCatalogue.Controls.Add(Me.AjoutTimbre_Perfor_Pays_Text)
        Me.TabPageCatalogue.Controls.Add(Me.AjoutTimbre_Principal_AutreAdmin_Text)
        Me.TabPageCatalogue.Controls.Add(Me.AjoutTimbre_Principal_Symbol_Label)
        Me.TabPageCatalogue.Controls.Add(Me.AjoutTimbre_Principal_Denomination_Label)
        Me.TabPageCatalogue.Controls.Add(Me.AjoutTimbre_Principal_Annee_Label)
        Me.TabPageCatalogue.Controls.Add(Me.FicheTimbre_Principal_Pays_Combobox)
        Me.TabPageCatalogue.Controls.Add(Me.FicheTimbre_Principal_Adminis_Combobox)
        Me.TabPageCatalogue.Controls.Add(Me.ModifForm_Principal_Pays_Combobox)
        Me.TabPageCatalogue.Controls.Add(Me.ModifForm_Principal_Symbol_Combobox)
        Me.TabPageCatalogue.Controls.Add(Me.MultiObjetit_Principal_Symbol_Combobox)
        Me.TabPageCatalogue.Controls.Add(Me.FormMultiObjet_Echange_Pays)
        Me.TabPageCatalogue.Controls.Add(Me.FormMultiObjet_Cadeau_Pays_Combobox)
        Me.TabPageCatalogue.Controls.Add(Me.FormMultiObjet_Obl_Pays_Combobox)
        Me.TabPageCatalogue.Controls.Add(Me.FormMultiObjet_Obl_Titre_Combobox)
        Me.TabPageCatalogue.Controls.Add(Me.FormMultiObjet_Obl_Pays_Label)
        Me.TabPageCatalogue.Controls.Add(Me.FormMultiObjet_Obl_Pays_Text)
        Me.TabPageCatalogue.Controls.Add(Me.FormMultiObjet_Obl_Valider_Button)
        Me.TabPageCatalogue.Controls.Add(Me.CB_Mode_Tri)
        '
        'TabPageRecherches
        '
        Me.TabPageRecherches.Controls.Add(Me.RechercheOnglet_Principal_Pays_Combobox)
        Me.TabPageRecherches.Controls.Add(Me.RechercheOnglet_Principal_Symbol_Combobox)
        '
        'TextBox_TexteDescrMini_1
        '
        Me.TextBox_TexteDescrMini_1.Location = New System.Drawing.Point(8, 1062)
        Me.TextBox_TexteDescrMini_1.Size = New System.Drawing.Size(150, 20)
        Me.TextBox_TexteDescrMini_1.Name = "TextBox_TexteDescrMini_1"
        '
        'TextBox_TexteDescrMini_2
        '
        Me.TextBox_TexteDescrMini_2.Location = New System.Drawing.Point(166, 1062)
        Me.TextBox_TexteDescrMini_2.Size = New System.Drawing.Size(150, 20)
        Me.TextBox_TexteDescrMini_2.Name = "TextBox_TexteDescrMini_2"
        '
        'TextBox_TexteDescrMini_3
        '
        Me.TextBox_TexteDescrMini_3.Location = New System.Drawing.Point(324, 1062)
        Me.TextBox_TexteDescrMini_3.Size = New System.Drawing.Size(150, 20)
        Me.TextBox_TexteDescrMini_3.Name = "TextBox_TexteDescrMini_3"
        '
        'TextBoxNom_Img_Precedente
        '
        Me.TextBoxNom_Img_Precedente.Location = New System.Drawing.Point(482, 1062)
        Me.TextBoxNom_Img_Precedente.Size = New System.Drawing.Size(150, 20)
        Me.TextBoxNom_Img_Precedente.Name = "TextBoxNom_Img_Precedente"
        '
        'Txt_Nom_Lagom
        '
        Me.Txt_Nom_Lagom.Location = New System.Drawing.Point(640, 1062)
        Me.Txt_Nom_Lagom.Size = New System.Drawing.Size(150, 20)
        Me.Txt_Nom_Lagom.Name = "Txt_Nom_Lagom"
        '
        'Txt_Nom_Image
        '
        Me.Txt_Nom_Image.Location = New System.Drawing.Point(798, 1062)
        Me.Txt_Nom_Image.Size = New System.Drawing.Size(150, 20)
        Me.Txt_Nom_Image.Name = "Txt_Nom_Image"
        '
        'Lbl_Nom_Image
        '
        Me.Lbl_Nom_Image.Location = New System.Drawing.Point(8, 1090)
        Me.Lbl_Nom_Image.Size = New System.Drawing.Size(200, 16)
        Me.Lbl_Nom_Image.Name = "Lbl_Nom_Image"
        '
        'LabelCompt
        '
        Me.LabelCompt.Location = New System.Drawing.Point(216, 1090)
        Me.LabelCompt.Size = New System.Drawing.Size(200, 16)
        Me.LabelCompt.Name = "LabelCompt"
        '
        'List_Timbres
        '
        Me.List_Timbres.Location = New System.Drawing.Point(424, 1090)
        Me.List_Timbres.Size = New System.Drawing.Size(150, 95)
        Me.List_Timbres.Name = "List_Timbres"
        '
        'ComboBoxListArticles
        '
        Me.ComboBoxListArticles.Location = New System.Drawing.Point(582, 1090)
        Me.ComboBoxListArticles.Size = New System.Drawing.Size(150, 21)
        Me.ComboBoxListArticles.Name = "ComboBoxListArticles"
        '
        'Half_Image
        '
        Me.Half_Image.Location = New System.Drawing.Point(740, 1090)
        Me.Half_Image.Size = New System.Drawing.Size(120, 120)
        Me.Half_Image.Name = "Half_Image"
        Me.Half_Image.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        '
        'Button_Supprimer_Image
        '
        Me.Button_Supprimer_Image.Location = New System.Drawing.Point(8, 1218)
        Me.Button_Supprimer_Image.Size = New System.Drawing.Size(150, 23)
        Me.Button_Supprimer_Image.Name = "Button_Supprimer_Image"
        Me.Button_Supprimer_Image.Text = "Supprimer l'image"
        '
        'Button_Création_Nouvelle_Page
        '
        Me.Button_Création_Nouvelle_Page.Location = New System.Drawing.Point(166, 1218)
        Me.Button_Création_Nouvelle_Page.Size = New System.Drawing.Size(150, 23)
        Me.Button_Création_Nouvelle_Page.Name = "Button_Création_Nouvelle_Page"
        Me.Button_Création_Nouvelle_Page.Text = "Nouvelle page"
        '
        'ButtonEnregistrer__TextDescriMini
        '
        Me.ButtonEnregistrer__TextDescriMini.Location = New System.Drawing.Point(324, 1218)
        Me.ButtonEnregistrer__TextDescriMini.Size = New System.Drawing.Size(150, 23)
        Me.ButtonEnregistrer__TextDescriMini.Name = "ButtonEnregistrer__TextDescriMini"
        Me.ButtonEnregistrer__TextDescriMini.Text = "Enregistrer"
        '
        'Critere1
        '
        Me.Critere1.Location = New System.Drawing.Point(1100, 8)
        Me.Critere1.Size = New System.Drawing.Size(200, 16)
        Me.Critere1.Name = "Critere1"
        Me.Critere1.Text = "#"
        '
        'Critere2
        '
        Me.Critere2.Location = New System.Drawing.Point(1100, 30)
        Me.Critere2.Size = New System.Drawing.Size(200, 16)
        Me.Critere2.Name = "Critere2"
        Me.Critere2.Text = "#"
        '
        'Critere3
        '
        Me.Critere3.Location = New System.Drawing.Point(1100, 52)
        Me.Critere3.Size = New System.Drawing.Size(200, 16)
        Me.Critere3.Name = "Critere3"
        Me.Critere3.Text = "#"
        '
        'Recherche_type
        '
        Me.Recherche_type.Location = New System.Drawing.Point(1100, 74)
        Me.Recherche_type.Size = New System.Drawing.Size(200, 16)
        Me.Recherche_type.Name = "Recherche_type"
        Me.Recherche_type.Text = "#"
        '
        'combo_item
        '
        Me.combo_item.Location = New System.Drawing.Point(1100, 96)
        Me.combo_item.Size = New System.Drawing.Size(150, 21)
        Me.combo_item.Name = "combo_item"
        '
        'Panel_Onglet1_01
        '
        Me.Panel_Onglet1_01.Location = New System.Drawing.Point(1100, 123)
        Me.Panel_Onglet1_01.Size = New System.Drawing.Size(150, 45)
        Me.Panel_Onglet1_01.Name = "Panel_Onglet1_01"
        '
        'AjoutTimbre_Principal_Symbol_Combobox
        '
        Me.AjoutTimbre_Principal_Symbol_Combobox.Location = New System.Drawing.Point(1100, 174)
        Me.AjoutTimbre_Principal_Symbol_Combobox.Size = New System.Drawing.Size(150, 21)
        Me.AjoutTimbre_Principal_Symbol_Combobox.Name = "AjoutTimbre_Principal_Symbol_Combobox"
        '
        'AjoutTimbre_Perfor_Pays_Text
        '
        Me.AjoutTimbre_Perfor_Pays_Text.Location = New System.Drawing.Point(1100, 201)
        Me.AjoutTimbre_Perfor_Pays_Text.Size = New System.Drawing.Size(150, 21)
        Me.AjoutTimbre_Perfor_Pays_Text.Name = "AjoutTimbre_Perfor_Pays_Text"
        '
        'AjoutTimbre_Principal_AutreAdmin_Text
        '
        Me.AjoutTimbre_Principal_AutreAdmin_Text.Location = New System.Drawing.Point(1100, 228)
        Me.AjoutTimbre_Principal_AutreAdmin_Text.Size = New System.Drawing.Size(150, 20)
        Me.AjoutTimbre_Principal_AutreAdmin_Text.Name = "AjoutTimbre_Principal_AutreAdmin_Text"
        '
        'AjoutTimbre_Principal_Symbol_Label
        '
        Me.AjoutTimbre_Principal_Symbol_Label.Location = New System.Drawing.Point(1100, 254)
        Me.AjoutTimbre_Principal_Symbol_Label.Size = New System.Drawing.Size(200, 16)
        Me.AjoutTimbre_Principal_Symbol_Label.Name = "AjoutTimbre_Principal_Symbol_Label"
        '
        'AjoutTimbre_Principal_Denomination_Label
        '
        Me.AjoutTimbre_Principal_Denomination_Label.Location = New System.Drawing.Point(1100, 276)
        Me.AjoutTimbre_Principal_Denomination_Label.Size = New System.Drawing.Size(200, 16)
        Me.AjoutTimbre_Principal_Denomination_Label.Name = "AjoutTimbre_Principal_Denomination_Label"
        '
        'AjoutTimbre_Principal_Annee_Label
        '
        Me.AjoutTimbre_Principal_Annee_Label.Location = New System.Drawing.Point(1100, 298)
        Me.AjoutTimbre_Principal_Annee_Label.Size = New System.Drawing.Size(200, 16)
        Me.AjoutTimbre_Principal_Annee_Label.Name = "AjoutTimbre_Principal_Annee_Label"
        '
        'FicheTimbre_Principal_Pays_Combobox
        '
        Me.FicheTimbre_Principal_Pays_Combobox.Location = New System.Drawing.Point(1100, 320)
        Me.FicheTimbre_Principal_Pays_Combobox.Size = New System.Drawing.Size(150, 21)
        Me.FicheTimbre_Principal_Pays_Combobox.Name = "FicheTimbre_Principal_Pays_Combobox"
        '
        'FicheTimbre_Principal_Adminis_Combobox
        '
        Me.FicheTimbre_Principal_Adminis_Combobox.Location = New System.Drawing.Point(1100, 347)
        Me.FicheTimbre_Principal_Adminis_Combobox.Size = New System.Drawing.Size(150, 21)
        Me.FicheTimbre_Principal_Adminis_Combobox.Name = "FicheTimbre_Principal_Adminis_Combobox"
        '
        'ModifForm_Principal_Pays_Combobox
        '
        Me.ModifForm_Principal_Pays_Combobox.Location = New System.Drawing.Point(1100, 374)
        Me.ModifForm_Principal_Pays_Combobox.Size = New System.Drawing.Size(150, 21)
        Me.ModifForm_Principal_Pays_Combobox.Name = "ModifForm_Principal_Pays_Combobox"
        '
        'ModifForm_Principal_Symbol_Combobox
        '
        Me.ModifForm_Principal_Symbol_Combobox.Location = New System.Drawing.Point(1100, 401)
        Me.ModifForm_Principal_Symbol_Combobox.Size = New System.Drawing.Size(150, 21)
        Me.ModifForm_Principal_Symbol_Combobox.Name = "ModifForm_Principal_Symbol_Combobox"
        '
        'MultiObjetit_Principal_Symbol_Combobox
        '
        Me.MultiObjetit_Principal_Symbol_Combobox.Location = New System.Drawing.Point(1100, 428)
        Me.MultiObjetit_Principal_Symbol_Combobox.Size = New System.Drawing.Size(150, 21)
        Me.MultiObjetit_Principal_Symbol_Combobox.Name = "MultiObjetit_Principal_Symbol_Combobox"
        '
        'FormMultiObjet_Echange_Pays
        '
        Me.FormMultiObjet_Echange_Pays.Location = New System.Drawing.Point(1100, 455)
        Me.FormMultiObjet_Echange_Pays.Size = New System.Drawing.Size(150, 21)
        Me.FormMultiObjet_Echange_Pays.Name = "FormMultiObjet_Echange_Pays"
        '
        'FormMultiObjet_Cadeau_Pays_Combobox
        '
        Me.FormMultiObjet_Cadeau_Pays_Combobox.Location = New System.Drawing.Point(1100, 482)
        Me.FormMultiObjet_Cadeau_Pays_Combobox.Size = New System.Drawing.Size(150, 21)
        Me.FormMultiObjet_Cadeau_Pays_Combobox.Name = "FormMultiObjet_Cadeau_Pays_Combobox"
        '
        'FormMultiObjet_Obl_Pays_Combobox
        '
        Me.FormMultiObjet_Obl_Pays_Combobox.Location = New System.Drawing.Point(1100, 509)
        Me.FormMultiObjet_Obl_Pays_Combobox.Size = New System.Drawing.Size(150, 21)
        Me.FormMultiObjet_Obl_Pays_Combobox.Name = "FormMultiObjet_Obl_Pays_Combobox"
        '
        'FormMultiObjet_Obl_Titre_Combobox
        '
        Me.FormMultiObjet_Obl_Titre_Combobox.Location = New System.Drawing.Point(1100, 536)
        Me.FormMultiObjet_Obl_Titre_Combobox.Size = New System.Drawing.Size(150, 21)
        Me.FormMultiObjet_Obl_Titre_Combobox.Name = "FormMultiObjet_Obl_Titre_Combobox"
        '
        'FormMultiObjet_Obl_Pays_Label
        '
        Me.FormMultiObjet_Obl_Pays_Label.Location = New System.Drawing.Point(1100, 563)
        Me.FormMultiObjet_Obl_Pays_Label.Size = New System.Drawing.Size(200, 16)
        Me.FormMultiObjet_Obl_Pays_Label.Name = "FormMultiObjet_Obl_Pays_Label"
        '
        'FormMultiObjet_Obl_Pays_Text
        '
        Me.FormMultiObjet_Obl_Pays_Text.Location = New System.Drawing.Point(1100, 585)
        Me.FormMultiObjet_Obl_Pays_Text.Size = New System.Drawing.Size(150, 20)
        Me.FormMultiObjet_Obl_Pays_Text.Name = "FormMultiObjet_Obl_Pays_Text"
        '
        'FormMultiObjet_Obl_Valider_Button
        '
        Me.FormMultiObjet_Obl_Valider_Button.Location = New System.Drawing.Point(1310, 8)
        Me.FormMultiObjet_Obl_Valider_Button.Size = New System.Drawing.Size(150, 23)
        Me.FormMultiObjet_Obl_Valider_Button.Name = "FormMultiObjet_Obl_Valider_Button"
        Me.FormMultiObjet_Obl_Valider_Button.Text = "Valider"
        '
        'RechercheOnglet_Principal_Pays_Combobox
        '
        Me.RechercheOnglet_Principal_Pays_Combobox.Location = New System.Drawing.Point(574, 1282)
        Me.RechercheOnglet_Principal_Pays_Combobox.Size = New System.Drawing.Size(150, 21)
        Me.RechercheOnglet_Principal_Pays_Combobox.Name = "RechercheOnglet_Principal_Pays_Combobox"
        '
        'RechercheOnglet_Principal_Symbol_Combobox
        '
        Me.RechercheOnglet_Principal_Symbol_Combobox.Location = New System.Drawing.Point(732, 1282)
        Me.RechercheOnglet_Principal_Symbol_Combobox.Size = New System.Drawing.Size(150, 21)
        Me.RechercheOnglet_Principal_Symbol_Combobox.Name = "RechercheOnglet_Principal_Symbol_Combobox"
        '
        'CB_Mode_Tri
        '
        Me.CB_Mode_Tri.Location = New System.Drawing.Point(1310, 37)
        Me.CB_Mode_Tri.Size = New System.Drawing.Size(150, 21)
        Me.CB_Mode_Tri.Name = "CB_Mode_Tri"
        Me.CB_Mode_Tri.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Mode_Tri.Items.AddRange(New Object() {"Garder les listes", "Recharger les listes"})
        ' (with the other New statements)
        '
        'Chemin_Photographie : statistics: photo text when neither a country nor a lot is chosen (30)
        '
        Me.Chemin_Photographie.Location = New System.Drawing.Point(8, 420)
        Me.Chemin_Photographie.Size = New System.Drawing.Size(600, 20)
        Me.Chemin_Photographie.Name = "Chemin_Photographie"
        Me.TabPage_Timbre.Controls.Add(Me.Chemin_Photographie)
        '
        'Référence_affichée : statistics: catalogue name and stamp count (30)
        '
        Me.Référence_affichée.Location = New System.Drawing.Point(8, 444)
        Me.Référence_affichée.Size = New System.Drawing.Size(600, 20)
        Me.Référence_affichée.Name = "Référence_affichée"
        Me.TabPage_Timbre.Controls.Add(Me.Référence_affichée)
        '
        'Catalogue : statistics: catalogue title part of Référence_affichée (30)
        '
        Me.Catalogue.Location = New System.Drawing.Point(8, 468)
        Me.Catalogue.Size = New System.Drawing.Size(600, 20)
        Me.Catalogue.Name = "Catalogue"
        Me.TabPage_Timbre.Controls.Add(Me.Catalogue)
        '
        'Catalogues : statistics: catalogue name part of Référence_affichée (30)
        '
        Me.Catalogues.Location = New System.Drawing.Point(8, 492)
        Me.Catalogues.Size = New System.Drawing.Size(600, 20)
        Me.Catalogues.Name = "Catalogues"
        Me.TabPage_Timbre.Controls.Add(Me.Catalogues)
        '
        'Informations_sur_les_objects_catalogués_total : statistics: whole catalogue, counts (30)
        '
        Me.Informations_sur_les_objects_catalogués_total.Location = New System.Drawing.Point(8, 516)
        Me.Informations_sur_les_objects_catalogués_total.Size = New System.Drawing.Size(600, 20)
        Me.Informations_sur_les_objects_catalogués_total.Name = "Informations_sur_les_objects_catalogués_total"
        Me.TabPage_Timbre.Controls.Add(Me.Informations_sur_les_objects_catalogués_total)
        '
        'Informations_sur_la_cotation : statistics: whole catalogue, rating and value (30)
        '
        Me.Informations_sur_la_cotation.Location = New System.Drawing.Point(8, 540)
        Me.Informations_sur_la_cotation.Size = New System.Drawing.Size(600, 20)
        Me.Informations_sur_la_cotation.Name = "Informations_sur_la_cotation"
        Me.TabPage_Timbre.Controls.Add(Me.Informations_sur_la_cotation)
        '
        'Informations_sur_les_objects_en_feuilles_total : statistics: series, counts (30)
        '
        Me.Informations_sur_les_objects_en_feuilles_total.Location = New System.Drawing.Point(8, 564)
        Me.Informations_sur_les_objects_en_feuilles_total.Size = New System.Drawing.Size(600, 20)
        Me.Informations_sur_les_objects_en_feuilles_total.Name = "Informations_sur_les_objects_en_feuilles_total"
        Me.TabPage_Timbre.Controls.Add(Me.Informations_sur_les_objects_en_feuilles_total)
        '
        'Informations_sur_la_valeur : statistics: series, rating and value (30)
        '
        Me.Informations_sur_la_valeur.Location = New System.Drawing.Point(8, 588)
        Me.Informations_sur_la_valeur.Size = New System.Drawing.Size(600, 20)
        Me.Informations_sur_la_valeur.Name = "Informations_sur_la_valeur"
        Me.TabPage_Timbre.Controls.Add(Me.Informations_sur_la_valeur)
        '
        'Informations_sur_les_exemplaires_en_feuille_déclarés : statistics: chosen country or lot, counts (30)
        '
        Me.Informations_sur_les_exemplaires_en_feuille_déclarés.Location = New System.Drawing.Point(8, 612)
        Me.Informations_sur_les_exemplaires_en_feuille_déclarés.Size = New System.Drawing.Size(600, 20)
        Me.Informations_sur_les_exemplaires_en_feuille_déclarés.Name = "Informations_sur_les_exemplaires_en_feuille_déclarés"
        Me.TabPage_Timbre.Controls.Add(Me.Informations_sur_les_exemplaires_en_feuille_déclarés)
        '
        'Informations_sur_la_cotation_déclarée : statistics: chosen country or lot, rating and value (30)
        '
        Me.Informations_sur_la_cotation_déclarée.Location = New System.Drawing.Point(8, 636)
        Me.Informations_sur_la_cotation_déclarée.Size = New System.Drawing.Size(600, 20)
        Me.Informations_sur_la_cotation_déclarée.Name = "Informations_sur_la_cotation_déclarée"
        Me.TabPage_Timbre.Controls.Add(Me.Informations_sur_la_cotation_déclarée)
        '
        'Texte_Description : line of the changes waiting to be saved (51)
        '
        Me.Texte_Description.Location = New System.Drawing.Point(8, 660)
        Me.Texte_Description.Size = New System.Drawing.Size(600, 20)
        Me.Texte_Description.Name = "Texte_Description"
        Me.TabPage_Timbre.Controls.Add(Me.Texte_Description)
        '
        'Information_Catalogue_Personnalisé : help line (51 Effacement_Ligne_Information)
        '
        Me.Information_Catalogue_Personnalisé.Location = New System.Drawing.Point(8, 684)
        Me.Information_Catalogue_Personnalisé.Size = New System.Drawing.Size(600, 20)
        Me.Information_Catalogue_Personnalisé.Name = "Information_Catalogue_Personnalisé"
        Me.TabPage_Timbre.Controls.Add(Me.Information_Catalogue_Personnalisé)
        '
        'Cadre_Type_de_document : enabled again after a mark (30 Click_sur_Case_à_Cocher_LstTypeDeDocument, 31)
        '
        Me.Cadre_Type_de_document.Location = New System.Drawing.Point(620, 420)
        Me.Cadre_Type_de_document.Size = New System.Drawing.Size(280, 24)
        Me.Cadre_Type_de_document.Name = "Cadre_Type_de_document"
        Me.TabPage_Timbre.Controls.Add(Me.Cadre_Type_de_document)
        '
        'Panel_info : information panel shown on mouse entry (51)
        '
        Me.Panel_info.Location = New System.Drawing.Point(620, 510)
        Me.Panel_info.Size = New System.Drawing.Size(200, 550)
        Me.Panel_info.Name = "Panel_info"
        Me.Panel_info.Visible = False
        Me.TabPage_Timbre.Controls.Add(Me.Panel_info)
        '
        'Choix_Modèle_Catalogue : catalogue model; entry 3 switches the removal of 51 Suppression_timbre
        '
        Me.Choix_Modèle_Catalogue.Location = New System.Drawing.Point(620, 450)
        Me.Choix_Modèle_Catalogue.Size = New System.Drawing.Size(200, 21)
        Me.Choix_Modèle_Catalogue.Name = "Choix_Modèle_Catalogue"
        Me.Choix_Modèle_Catalogue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TabPage_Timbre.Controls.Add(Me.Choix_Modèle_Catalogue)
        '
        'TextBox16 : code field of the hover hint (52 Button83_Click / Button147_Click)
        '
        Me.TextBox16.Location = New System.Drawing.Point(620, 480)
        Me.TextBox16.Size = New System.Drawing.Size(100, 22)
        Me.TextBox16.Name = "TextBox16"
        Me.TabPage_Timbre.Controls.Add(Me.TextBox16)
        '
        'Lst_Catalogue : catalogue list checked when Catal_Collec = 1 (44 VerifierSelection)
        '
        Me.Lst_Catalogue.Location = New System.Drawing.Point(728, 1436)
        Me.Lst_Catalogue.Size = New System.Drawing.Size(200, 40)
        Me.Lst_Catalogue.Name = "Lst_Catalogue"
        Me.Lst_Catalogue.Visible = False
        Me.TabPageCatalogue.Controls.Add(Me.Lst_Catalogue)
        '
        'Cbo_Tri : sort order of the page list, reset to entry 0 (44 Btn_Modifier_Click)
        '
        Me.Cbo_Tri.Location = New System.Drawing.Point(482, 1218)
        Me.Cbo_Tri.Size = New System.Drawing.Size(200, 21)
        Me.Cbo_Tri.Name = "Cbo_Tri"
        Me.Cbo_Tri.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TabPageAlbums.Controls.Add(Me.Cbo_Tri)
        '
        'Lbl_Apercu : title of the page preview, cleared with it (44 Btn_Modifier_Click)
        '
        Me.Lbl_Apercu.Location = New System.Drawing.Point(8, 1249)
        Me.Lbl_Apercu.Size = New System.Drawing.Size(400, 20)
        Me.Lbl_Apercu.Name = "Lbl_Apercu"
        Me.TabPageAlbums.Controls.Add(Me.Lbl_Apercu)
        '
        'Emplacement_Photo : location of the photo being retouched (51 Verif_Photo_Dossier)
        '
        Me.Emplacement_Photo.Location = New System.Drawing.Point(8, 8)
        Me.Emplacement_Photo.Size = New System.Drawing.Size(600, 20)
        Me.Emplacement_Photo.Name = "Emplacement_Photo"
        Me.TabPageRetoucher.Controls.Add(Me.Emplacement_Photo)
        '
        'Palette_Créateur : saved photo, read for the size line (51 Verif_Photo_Dossier)
        '
        Me.Palette_Créateur.Location = New System.Drawing.Point(8, 32)
        Me.Palette_Créateur.Size = New System.Drawing.Size(150, 150)
        Me.Palette_Créateur.Name = "Palette_Créateur"
        Me.Palette_Créateur.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.TabPageRetoucher.Controls.Add(Me.Palette_Créateur)
        '
        'LabelGenerationBulk
        '
        Me.LabelGenerationBulk.AutoSize = True
        Me.LabelGenerationBulk.Location = New System.Drawing.Point(500, 410)
        Me.LabelGenerationBulk.Name = "LabelGenerationBulk"
        Me.LabelGenerationBulk.Size = New System.Drawing.Size(0, 13)
        '
        'DLEncours
        '
        Me.DLEncours.AutoSize = True
        Me.DLEncours.Location = New System.Drawing.Point(500, 430)
        Me.DLEncours.Name = "DLEncours"
        Me.DLEncours.Size = New System.Drawing.Size(0, 13)
        '
        'CancelButton2
        '
        Me.CancelButton2.Location = New System.Drawing.Point(645, 408)
        Me.CancelButton2.Name = "CancelButton2"
        Me.CancelButton2.Size = New System.Drawing.Size(135, 25)
        Me.CancelButton2.Text = "Annuler"
        Me.CancelButton2.UseVisualStyleBackColor = True
        Me.CancelButton2.Visible = False
        Me.TabPagePartager.Controls.Add(Me.LabelGenerationBulk)
        Me.TabPagePartager.Controls.Add(Me.DLEncours)
        Me.TabPagePartager.Controls.Add(Me.CancelButton2)
' 1. New statements (after Me.components = ...):
' 2. On the albums tab, in the row of cB_Valeur_Couleur / cbEnCollection:
        Me.TabPageAlbums.Controls.Add(Me.AlerteLanguage)
        Me.TabPageAlbums.Controls.Add(Me.CheckBox_ToutVoir)
        '
        'AlerteLanguage
        '
        Me.AlerteLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AlerteLanguage.Items.AddRange(New Object() {"Français", "English"})
        Me.AlerteLanguage.Location = New System.Drawing.Point(468, 242)
        Me.AlerteLanguage.Size = New System.Drawing.Size(200, 22)
        Me.AlerteLanguage.Name = "AlerteLanguage"
        '
        'CheckBox_ToutVoir
        '
        Me.CheckBox_ToutVoir.Location = New System.Drawing.Point(698, 242)
        Me.CheckBox_ToutVoir.Size = New System.Drawing.Size(200, 22)
        Me.CheckBox_ToutVoir.Name = "CheckBox_ToutVoir"
        Me.CheckBox_ToutVoir.Text = "Page entière"
        ' --- creation (with the other New statements) ---
        ' declared controls of the databases tab used by 26/28/48, not created yet
        ' controls only these files use
        ' --- the databases tab grows below the existing controls: let it scroll ---
        Me.TabPageImport.AutoScroll = True
        '
        'Bouton_Renommer_Bdd (Collector.48 Classeur_Choix_Pays_Editpays)
        '
        Me.Bouton_Renommer_Bdd.Location = New System.Drawing.Point(468, 76)
        Me.Bouton_Renommer_Bdd.Size = New System.Drawing.Size(200, 22)
        Me.Bouton_Renommer_Bdd.Name = "Bouton_Renommer_Bdd"
        Me.Bouton_Renommer_Bdd.Text = "Renommer le classeur"
        Me.TabPageImport.Controls.Add(Me.Bouton_Renommer_Bdd)
        '
        'Bouton_Vider (Collector.26 Bouton_Vider_Click: save, then empty the base)
        '
        Me.Bouton_Vider.Location = New System.Drawing.Point(698, 76)
        Me.Bouton_Vider.Size = New System.Drawing.Size(200, 22)
        Me.Bouton_Vider.Name = "Bouton_Vider"
        Me.Bouton_Vider.Text = "Vider"
        Me.TabPageImport.Controls.Add(Me.Bouton_Vider)
        '
        'Bouton_ImportAccess (Collector.28 Bouton_ImportAccess_Click)
        '
        Me.Bouton_ImportAccess.Location = New System.Drawing.Point(468, 110)
        Me.Bouton_ImportAccess.Size = New System.Drawing.Size(200, 22)
        Me.Bouton_ImportAccess.Name = "Bouton_ImportAccess"
        Me.Bouton_ImportAccess.Text = "Importer un fichier .mdb"
        Me.TabPageImport.Controls.Add(Me.Bouton_ImportAccess)
        '
        'ProgressBar_Import (Collector.28: one step per imported row)
        '
        Me.ProgressBar_Import.Location = New System.Drawing.Point(698, 110)
        Me.ProgressBar_Import.Size = New System.Drawing.Size(200, 22)
        Me.ProgressBar_Import.Name = "ProgressBar_Import"
        Me.TabPageImport.Controls.Add(Me.ProgressBar_Import)
        '
        'TextBox_Utilisateur (Collector.48: name of the selected user)
        '
        Me.TextBox_Utilisateur.Location = New System.Drawing.Point(468, 144)
        Me.TextBox_Utilisateur.Size = New System.Drawing.Size(200, 22)
        Me.TextBox_Utilisateur.Name = "TextBox_Utilisateur"
        Me.TabPageImport.Controls.Add(Me.TextBox_Utilisateur)
        '
        'Bouton_Renommer_Utilisateur (Collector.48 Classeur_Choix_Lot_Editlot)
        '
        Me.Bouton_Renommer_Utilisateur.Location = New System.Drawing.Point(698, 144)
        Me.Bouton_Renommer_Utilisateur.Size = New System.Drawing.Size(200, 22)
        Me.Bouton_Renommer_Utilisateur.Name = "Bouton_Renommer_Utilisateur"
        Me.Bouton_Renommer_Utilisateur.Text = "Renommer l'utilisateur"
        Me.TabPageImport.Controls.Add(Me.Bouton_Renommer_Utilisateur)
        '
        'Label_Patienter2 (Collector.48: shown while a binder is loaded)
        '
        Me.Label_Patienter2.Location = New System.Drawing.Point(468, 172)
        Me.Label_Patienter2.Size = New System.Drawing.Size(200, 22)
        Me.Label_Patienter2.Name = "Label_Patienter2"
        Me.Label_Patienter2.Text = "Chargement du classeur..."
        Me.Label_Patienter2.Visible = False
        Me.TabPageImport.Controls.Add(Me.Label_Patienter2)
        '
        'Timer_025 (started after a backup, restore, reset or import (26, 27, 28; 62 uses it too): create it once)
        '
        Me.Timer_025.Interval = 250
        '
        'Label_etat_edition (Collector.26: state of the entry lists)
        '
        Me.Label_etat_edition.Location = New System.Drawing.Point(8, 886)
        Me.Label_etat_edition.Size = New System.Drawing.Size(200, 22)
        Me.Label_etat_edition.Name = "Label_etat_edition"
        Me.TabPageImport.Controls.Add(Me.Label_etat_edition)
        '
        'nbr_pays_lot_edit (Collector.26: count of archives)
        '
        Me.nbr_pays_lot_edit.Location = New System.Drawing.Point(218, 200)
        Me.nbr_pays_lot_edit.Size = New System.Drawing.Size(200, 22)
        Me.nbr_pays_lot_edit.Name = "nbr_pays_lot_edit"
        Me.TabPageImport.Controls.Add(Me.nbr_pays_lot_edit)
        '
        'Button6 (Collector.26: count of archives (its Text))
        '
        Me.Button6.Location = New System.Drawing.Point(428, 200)
        Me.Button6.Size = New System.Drawing.Size(200, 22)
        Me.Button6.Name = "Button6"
        Me.Button6.Text = "Aucune archive"
        Me.TabPageImport.Controls.Add(Me.Button6)
        '
        'Label123 (Collector.26: last update of the entries)
        '
        Me.Label123.Location = New System.Drawing.Point(638, 200)
        Me.Label123.Size = New System.Drawing.Size(200, 22)
        Me.Label123.Name = "Label123"
        Me.TabPageImport.Controls.Add(Me.Label123)
        '
        'Label124 (Collector.26)
        '
        Me.Label124.Location = New System.Drawing.Point(848, 200)
        Me.Label124.Size = New System.Drawing.Size(160, 22)
        Me.Label124.Name = "Label124"
        Me.TabPageImport.Controls.Add(Me.Label124)
        '
        'Choix_Pays_Collec (Collector.26: countries that have entries in LOTS)
        '
        Me.Choix_Pays_Collec.Location = New System.Drawing.Point(8, 230)
        Me.Choix_Pays_Collec.Size = New System.Drawing.Size(200, 100)
        Me.Choix_Pays_Collec.Name = "Choix_Pays_Collec"
        Me.TabPageImport.Controls.Add(Me.Choix_Pays_Collec)
        '
        'Lot_Collec (Collector.26: lots that have entries in LOTS)
        '
        Me.Lot_Collec.Location = New System.Drawing.Point(218, 230)
        Me.Lot_Collec.Size = New System.Drawing.Size(200, 100)
        Me.Lot_Collec.Name = "Lot_Collec"
        Me.TabPageImport.Controls.Add(Me.Lot_Collec)
        '
        'Choix_edition_sort (Collector.26: numbers of the chosen country or lot; double-click deletes the selected ones)
        '
        Me.Choix_edition_sort.Location = New System.Drawing.Point(428, 230)
        Me.Choix_edition_sort.Size = New System.Drawing.Size(200, 100)
        Me.Choix_edition_sort.Name = "Choix_edition_sort"
        Me.Choix_edition_sort.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.TabPageImport.Controls.Add(Me.Choix_edition_sort)
        '
        'Liste_actualites (Collector.26: entries of the chosen number; double-click deletes the selected ones)
        '
        Me.Liste_actualites.Location = New System.Drawing.Point(638, 230)
        Me.Liste_actualites.Size = New System.Drawing.Size(200, 100)
        Me.Liste_actualites.Name = "Liste_actualites"
        Me.Liste_actualites.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.TabPageImport.Controls.Add(Me.Liste_actualites)
        '
        'Liste_actualites_valeurs (Collector.26: hidden: LOTS.Id of each entry of Liste_actualites)
        '
        Me.Liste_actualites_valeurs.Location = New System.Drawing.Point(848, 230)
        Me.Liste_actualites_valeurs.Size = New System.Drawing.Size(160, 100)
        Me.Liste_actualites_valeurs.Name = "Liste_actualites_valeurs"
        Me.Liste_actualites_valeurs.Visible = False
        Me.TabPageImport.Controls.Add(Me.Liste_actualites_valeurs)
        '
        'Choix_edition_lot (Collector.26: countries and lots with entries)
        '
        Me.Choix_edition_lot.Location = New System.Drawing.Point(8, 340)
        Me.Choix_edition_lot.Size = New System.Drawing.Size(200, 80)
        Me.Choix_edition_lot.Name = "Choix_edition_lot"
        Me.TabPageImport.Controls.Add(Me.Choix_edition_lot)
        '
        'Choix_edition_lot_lecture (Collector.26: countries and lots with entries (read))
        '
        Me.Choix_edition_lot_lecture.Location = New System.Drawing.Point(218, 340)
        Me.Choix_edition_lot_lecture.Size = New System.Drawing.Size(200, 80)
        Me.Choix_edition_lot_lecture.Name = "Choix_edition_lot_lecture"
        Me.TabPageImport.Controls.Add(Me.Choix_edition_lot_lecture)
        '
        'Choix_edition_lot_pays (Collector.26)
        '
        Me.Choix_edition_lot_pays.Location = New System.Drawing.Point(428, 340)
        Me.Choix_edition_lot_pays.Size = New System.Drawing.Size(200, 80)
        Me.Choix_edition_lot_pays.Name = "Choix_edition_lot_pays"
        Me.TabPageImport.Controls.Add(Me.Choix_edition_lot_pays)
        '
        'Choix_edition_lot_sort (Collector.26)
        '
        Me.Choix_edition_lot_sort.Location = New System.Drawing.Point(638, 340)
        Me.Choix_edition_lot_sort.Size = New System.Drawing.Size(200, 80)
        Me.Choix_edition_lot_sort.Name = "Choix_edition_lot_sort"
        Me.TabPageImport.Controls.Add(Me.Choix_edition_lot_sort)
        '
        'Pays_de_edit (Collector.26: lines of the history file)
        '
        Me.Pays_de_edit.Location = New System.Drawing.Point(848, 340)
        Me.Pays_de_edit.Size = New System.Drawing.Size(160, 80)
        Me.Pays_de_edit.Name = "Pays_de_edit"
        Me.TabPageImport.Controls.Add(Me.Pays_de_edit)
        '
        'Choix_edition_pays (Collector.26)
        '
        Me.Choix_edition_pays.Location = New System.Drawing.Point(8, 430)
        Me.Choix_edition_pays.Size = New System.Drawing.Size(200, 60)
        Me.Choix_edition_pays.Name = "Choix_edition_pays"
        Me.TabPageImport.Controls.Add(Me.Choix_edition_pays)
        '
        'Choix_edition_tri (Collector.26)
        '
        Me.Choix_edition_tri.Location = New System.Drawing.Point(218, 430)
        Me.Choix_edition_tri.Size = New System.Drawing.Size(200, 60)
        Me.Choix_edition_tri.Name = "Choix_edition_tri"
        Me.TabPageImport.Controls.Add(Me.Choix_edition_tri)
        '
        'Actualite_cherchee (Collector.26)
        '
        Me.Actualite_cherchee.Location = New System.Drawing.Point(428, 430)
        Me.Actualite_cherchee.Size = New System.Drawing.Size(200, 60)
        Me.Actualite_cherchee.Name = "Actualite_cherchee"
        Me.TabPageImport.Controls.Add(Me.Actualite_cherchee)
        '
        'Actualite_affectee (Collector.26)
        '
        Me.Actualite_affectee.Location = New System.Drawing.Point(638, 430)
        Me.Actualite_affectee.Size = New System.Drawing.Size(200, 60)
        Me.Actualite_affectee.Name = "Actualite_affectee"
        Me.TabPageImport.Controls.Add(Me.Actualite_affectee)
        '
        'Edition_pays_a_affecter (Collector.26)
        '
        Me.Edition_pays_a_affecter.Location = New System.Drawing.Point(848, 430)
        Me.Edition_pays_a_affecter.Size = New System.Drawing.Size(160, 60)
        Me.Edition_pays_a_affecter.Name = "Edition_pays_a_affecter"
        Me.TabPageImport.Controls.Add(Me.Edition_pays_a_affecter)
        '
        'Choix_pays_new_actu (Collector.26)
        '
        Me.Choix_pays_new_actu.Location = New System.Drawing.Point(216, 886)
        Me.Choix_pays_new_actu.Size = New System.Drawing.Size(200, 60)
        Me.Choix_pays_new_actu.Name = "Choix_pays_new_actu"
        Me.TabPageImport.Controls.Add(Me.Choix_pays_new_actu)
        '
        'Action_choisie (Collector.26)
        '
        Me.Action_choisie.Location = New System.Drawing.Point(424, 886)
        Me.Action_choisie.Size = New System.Drawing.Size(200, 60)
        Me.Action_choisie.Name = "Action_choisie"
        Me.TabPageImport.Controls.Add(Me.Action_choisie)
        '
        'Choix_Edition (Collector.26)
        '
        Me.Choix_Edition.Location = New System.Drawing.Point(632, 886)
        Me.Choix_Edition.Size = New System.Drawing.Size(200, 60)
        Me.Choix_Edition.Name = "Choix_Edition"
        Me.TabPageImport.Controls.Add(Me.Choix_Edition)
        '
        'Annuaire_affiche (Collector.26: the LOTS rows of the chosen country or lot)
        '
        Me.Annuaire_affiche.Location = New System.Drawing.Point(8, 954)
        Me.Annuaire_affiche.Size = New System.Drawing.Size(370, 60)
        Me.Annuaire_affiche.Name = "Annuaire_affiche"
        Me.Annuaire_affiche.AllowUserToAddRows = False
        Me.Annuaire_affiche.ReadOnly = True
        Me.Annuaire_affiche.ColumnCount = 3
        Me.Annuaire_affiche.Columns(0).Name = "Pays"
        Me.Annuaire_affiche.Columns(1).Name = "Lot/Annee- jour"
        Me.Annuaire_affiche.Columns(2).Name = "Numéro"
        Me.TabPageImport.Controls.Add(Me.Annuaire_affiche)
        '
        'Message_copie (Collector.26)
        '
        Me.Message_copie.Location = New System.Drawing.Point(8, 570)
        Me.Message_copie.Size = New System.Drawing.Size(200, 22)
        Me.Message_copie.Name = "Message_copie"
        Me.TabPageImport.Controls.Add(Me.Message_copie)
        '
        'Historique_Lot_Choisi (Collector.26)
        '
        Me.Historique_Lot_Choisi.Location = New System.Drawing.Point(218, 570)
        Me.Historique_Lot_Choisi.Size = New System.Drawing.Size(200, 22)
        Me.Historique_Lot_Choisi.Name = "Historique_Lot_Choisi"
        Me.TabPageImport.Controls.Add(Me.Historique_Lot_Choisi)
        '
        'Pays_Collectes (Collector.26)
        '
        Me.Pays_Collectes.Location = New System.Drawing.Point(428, 570)
        Me.Pays_Collectes.Size = New System.Drawing.Size(200, 22)
        Me.Pays_Collectes.Name = "Pays_Collectes"
        Me.TabPageImport.Controls.Add(Me.Pays_Collectes)
        '
        'Pays_indicatif_choisi (Collector.26)
        '
        Me.Pays_indicatif_choisi.Location = New System.Drawing.Point(638, 570)
        Me.Pays_indicatif_choisi.Size = New System.Drawing.Size(200, 22)
        Me.Pays_indicatif_choisi.Name = "Pays_indicatif_choisi"
        Me.TabPageImport.Controls.Add(Me.Pays_indicatif_choisi)
        '
        'Lot_indicatif_choisi (Collector.26)
        '
        Me.Lot_indicatif_choisi.Location = New System.Drawing.Point(848, 570)
        Me.Lot_indicatif_choisi.Size = New System.Drawing.Size(160, 22)
        Me.Lot_indicatif_choisi.Name = "Lot_indicatif_choisi"
        Me.TabPageImport.Controls.Add(Me.Lot_indicatif_choisi)
        '
        'Choix_Action (Collector.26)
        '
        Me.Choix_Action.Location = New System.Drawing.Point(8, 596)
        Me.Choix_Action.Size = New System.Drawing.Size(200, 22)
        Me.Choix_Action.Name = "Choix_Action"
        Me.TabPageImport.Controls.Add(Me.Choix_Action)
        '
        'Choix_Sort_Historique (Collector.26)
        '
        Me.Choix_Sort_Historique.Location = New System.Drawing.Point(218, 596)
        Me.Choix_Sort_Historique.Size = New System.Drawing.Size(200, 22)
        Me.Choix_Sort_Historique.Name = "Choix_Sort_Historique"
        Me.TabPageImport.Controls.Add(Me.Choix_Sort_Historique)
        '
        'Choix_pays_et_indicatifs_Historique (Collector.26)
        '
        Me.Choix_pays_et_indicatifs_Historique.Location = New System.Drawing.Point(428, 596)
        Me.Choix_pays_et_indicatifs_Historique.Size = New System.Drawing.Size(200, 22)
        Me.Choix_pays_et_indicatifs_Historique.Name = "Choix_pays_et_indicatifs_Historique"
        Me.TabPageImport.Controls.Add(Me.Choix_pays_et_indicatifs_Historique)
        '
        'Tout_cocher_button (Collector.26)
        '
        Me.Tout_cocher_button.Location = New System.Drawing.Point(638, 596)
        Me.Tout_cocher_button.Size = New System.Drawing.Size(200, 22)
        Me.Tout_cocher_button.Name = "Tout_cocher_button"
        Me.TabPageImport.Controls.Add(Me.Tout_cocher_button)
        '
        'Choix_pays_et_indicatifs_button (Collector.26)
        '
        Me.Choix_pays_et_indicatifs_button.Location = New System.Drawing.Point(848, 596)
        Me.Choix_pays_et_indicatifs_button.Size = New System.Drawing.Size(160, 22)
        Me.Choix_pays_et_indicatifs_button.Name = "Choix_pays_et_indicatifs_button"
        Me.TabPageImport.Controls.Add(Me.Choix_pays_et_indicatifs_button)
        '
        'Choix_Pays_Historique (Collector.26: selects item 0 when the base is emptied)
        '
        Me.Choix_Pays_Historique.Location = New System.Drawing.Point(8, 622)
        Me.Choix_Pays_Historique.Size = New System.Drawing.Size(200, 22)
        Me.Choix_Pays_Historique.Name = "Choix_Pays_Historique"
        Me.Choix_Pays_Historique.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Choix_Pays_Historique.Items.AddRange(New Object() {"Tous les pays"})
        Me.TabPageImport.Controls.Add(Me.Choix_Pays_Historique)
        '
        'edit_ordre_special (Collector.26: red cross when the base is emptied)
        '
        Me.edit_ordre_special.Location = New System.Drawing.Point(218, 622)
        Me.edit_ordre_special.Size = New System.Drawing.Size(22, 22)
        Me.edit_ordre_special.Name = "edit_ordre_special"
        Me.TabPageImport.Controls.Add(Me.edit_ordre_special)
        '
        'edit_ordre_pays (Collector.26: red cross when the base is emptied)
        '
        Me.edit_ordre_pays.Location = New System.Drawing.Point(248, 622)
        Me.edit_ordre_pays.Size = New System.Drawing.Size(22, 22)
        Me.edit_ordre_pays.Name = "edit_ordre_pays"
        Me.TabPageImport.Controls.Add(Me.edit_ordre_pays)
        '
        'edit_ordre_lot (Collector.26: red cross when the base is emptied)
        '
        Me.edit_ordre_lot.Location = New System.Drawing.Point(278, 622)
        Me.edit_ordre_lot.Size = New System.Drawing.Size(22, 22)
        Me.edit_ordre_lot.Name = "edit_ordre_lot"
        Me.TabPageImport.Controls.Add(Me.edit_ordre_lot)
        '
        'LEcrire (Collector.28: result of the import)
        '
        Me.LEcrire.Location = New System.Drawing.Point(8, 652)
        Me.LEcrire.Size = New System.Drawing.Size(410, 22)
        Me.LEcrire.Name = "LEcrire"
        Me.TabPageImport.Controls.Add(Me.LEcrire)
        '
        'LPays (Collector.28)
        '
        Me.LPays.Location = New System.Drawing.Point(428, 652)
        Me.LPays.Size = New System.Drawing.Size(200, 22)
        Me.LPays.Name = "LPays"
        Me.TabPageImport.Controls.Add(Me.LPays)
        '
        'Time60 (Collector.28: time spent)
        '
        Me.Time60.Location = New System.Drawing.Point(638, 652)
        Me.Time60.Size = New System.Drawing.Size(200, 22)
        Me.Time60.Name = "Time60"
        Me.TabPageImport.Controls.Add(Me.Time60)
        '
        'Panel_Progress (Collector.28: progress of the import)
        '
        Me.Panel_Progress.Location = New System.Drawing.Point(8, 678)
        Me.Panel_Progress.Size = New System.Drawing.Size(410, 26)
        Me.Panel_Progress.Name = "Panel_Progress"
        Me.TabPageImport.Controls.Add(Me.Panel_Progress)
        '
        'ProgressExcel (Collector.28: second progress bar)
        '
        Me.ProgressExcel.Location = New System.Drawing.Point(0, 2)
        Me.ProgressExcel.Size = New System.Drawing.Size(200, 22)
        Me.ProgressExcel.Name = "ProgressExcel"
        Me.Panel_Progress.Controls.Add(Me.ProgressExcel)
        '
        'Etat_Progres (Collector.28: rows done)
        '
        Me.Etat_Progres.Location = New System.Drawing.Point(210, 2)
        Me.Etat_Progres.Size = New System.Drawing.Size(190, 22)
        Me.Etat_Progres.Name = "Etat_Progres"
        Me.Panel_Progress.Controls.Add(Me.Etat_Progres)
        '
        'GroupBox_Reporting (Collector.28)
        '
        Me.GroupBox_Reporting.Location = New System.Drawing.Point(428, 674)
        Me.GroupBox_Reporting.Size = New System.Drawing.Size(410, 40)
        Me.GroupBox_Reporting.Name = "GroupBox_Reporting"
        Me.GroupBox_Reporting.Text = "Import"
        Me.TabPageImport.Controls.Add(Me.GroupBox_Reporting)
        '
        'LabelBox_Reporting (Collector.28: rows done)
        '
        Me.LabelBox_Reporting.Location = New System.Drawing.Point(8, 14)
        Me.LabelBox_Reporting.Size = New System.Drawing.Size(390, 22)
        Me.LabelBox_Reporting.Name = "LabelBox_Reporting"
        Me.GroupBox_Reporting.Controls.Add(Me.LabelBox_Reporting)
        '
        'Classeur_Choix_Annee_Ind (Collector.48)
        '
        Me.Classeur_Choix_Annee_Ind.Location = New System.Drawing.Point(8, 720)
        Me.Classeur_Choix_Annee_Ind.Size = New System.Drawing.Size(200, 22)
        Me.Classeur_Choix_Annee_Ind.Name = "Classeur_Choix_Annee_Ind"
        Me.TabPageImport.Controls.Add(Me.Classeur_Choix_Annee_Ind)
        '
        'Ligne_Lot (Collector.48: name of the selected user)
        '
        Me.Ligne_Lot.Location = New System.Drawing.Point(218, 720)
        Me.Ligne_Lot.Size = New System.Drawing.Size(200, 22)
        Me.Ligne_Lot.Name = "Ligne_Lot"
        Me.TabPageImport.Controls.Add(Me.Ligne_Lot)
        '
        'Classeur_Choix_Lot_Type (Collector.48: set to item 0 and disabled after a binder switch)
        '
        Me.Classeur_Choix_Lot_Type.Location = New System.Drawing.Point(428, 720)
        Me.Classeur_Choix_Lot_Type.Size = New System.Drawing.Size(200, 22)
        Me.Classeur_Choix_Lot_Type.Name = "Classeur_Choix_Lot_Type"
        Me.Classeur_Choix_Lot_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Classeur_Choix_Lot_Type.Items.AddRange(New Object() {"Tous"})
        Me.TabPageImport.Controls.Add(Me.Classeur_Choix_Lot_Type)
        '
        'Panel_ListePays (Collector.48: hidden when the binder has no entries)
        '
        Me.Panel_ListePays.Location = New System.Drawing.Point(638, 720)
        Me.Panel_ListePays.Size = New System.Drawing.Size(200, 22)
        Me.Panel_ListePays.Name = "Panel_ListePays"
        Me.TabPageImport.Controls.Add(Me.Panel_ListePays)
        '
        'Classeur_Choix_Parfait (Collector.48: emptied on a binder switch)
        '
        Me.Classeur_Choix_Parfait.Location = New System.Drawing.Point(8, 748)
        Me.Classeur_Choix_Parfait.Size = New System.Drawing.Size(200, 60)
        Me.Classeur_Choix_Parfait.Name = "Classeur_Choix_Parfait"
        Me.TabPageImport.Controls.Add(Me.Classeur_Choix_Parfait)
        '
        'Classeur_Choix_Phila (Collector.48: emptied on a binder switch)
        '
        Me.Classeur_Choix_Phila.Location = New System.Drawing.Point(218, 748)
        Me.Classeur_Choix_Phila.Size = New System.Drawing.Size(200, 60)
        Me.Classeur_Choix_Phila.Name = "Classeur_Choix_Phila"
        Me.TabPageImport.Controls.Add(Me.Classeur_Choix_Phila)
        '
        'Classeur_Choix_Bloc (Collector.48: emptied on a binder switch)
        '
        Me.Classeur_Choix_Bloc.Location = New System.Drawing.Point(428, 748)
        Me.Classeur_Choix_Bloc.Size = New System.Drawing.Size(200, 60)
        Me.Classeur_Choix_Bloc.Name = "Classeur_Choix_Bloc"
        Me.TabPageImport.Controls.Add(Me.Classeur_Choix_Bloc)
        '
        'Classeur_Choix_Encart (Collector.48: emptied on a binder switch)
        '
        Me.Classeur_Choix_Encart.Location = New System.Drawing.Point(638, 748)
        Me.Classeur_Choix_Encart.Size = New System.Drawing.Size(200, 60)
        Me.Classeur_Choix_Encart.Name = "Classeur_Choix_Encart"
        Me.TabPageImport.Controls.Add(Me.Classeur_Choix_Encart)
        '
        'Classeur_Choix_Divers (Collector.48: emptied on a binder switch)
        '
        Me.Classeur_Choix_Divers.Location = New System.Drawing.Point(848, 748)
        Me.Classeur_Choix_Divers.Size = New System.Drawing.Size(160, 60)
        Me.Classeur_Choix_Divers.Name = "Classeur_Choix_Divers"
        Me.TabPageImport.Controls.Add(Me.Classeur_Choix_Divers)
        '
        'Choix_Thematique1 (Collector.48: emptied on a binder switch)
        '
        Me.Choix_Thematique1.Location = New System.Drawing.Point(8, 814)
        Me.Choix_Thematique1.Size = New System.Drawing.Size(200, 60)
        Me.Choix_Thematique1.Name = "Choix_Thematique1"
        Me.TabPageImport.Controls.Add(Me.Choix_Thematique1)
        '
        'Classeur_Choix_Thematique (Collector.48: its index is field 20 of the settings file)
        '
        Me.Classeur_Choix_Thematique.Location = New System.Drawing.Point(218, 814)
        Me.Classeur_Choix_Thematique.Size = New System.Drawing.Size(200, 60)
        Me.Classeur_Choix_Thematique.Name = "Classeur_Choix_Thematique"
        Me.TabPageImport.Controls.Add(Me.Classeur_Choix_Thematique)
        '
        'Choix_Thematique_Lot (Collector.48: emptied on a binder switch)
        '
        Me.Choix_Thematique_Lot.Location = New System.Drawing.Point(428, 814)
        Me.Choix_Thematique_Lot.Size = New System.Drawing.Size(410, 60)
        Me.Choix_Thematique_Lot.Name = "Choix_Thematique_Lot"
        Me.Choix_Thematique_Lot.AllowUserToAddRows = False
        Me.TabPageImport.Controls.Add(Me.Choix_Thematique_Lot)
        '
        'Album_Dossier_mc (Collector.48: the scan shown)
        '
        Me.Album_Dossier_mc.Location = New System.Drawing.Point(8, 400)
        Me.Album_Dossier_mc.Size = New System.Drawing.Size(100, 100)
        Me.Album_Dossier_mc.Name = "Album_Dossier_mc"
        Me.Album_Dossier_mc.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.TabPageRetoucher.Controls.Add(Me.Album_Dossier_mc)
        '
        'Image_Classeur_Timbre_MC (Collector.48: highlighted while the mouse is over it)
        '
        Me.Image_Classeur_Timbre_MC.Location = New System.Drawing.Point(118, 400)
        Me.Image_Classeur_Timbre_MC.Size = New System.Drawing.Size(64, 64)
        Me.Image_Classeur_Timbre_MC.Name = "Image_Classeur_Timbre_MC"
        Me.Image_Classeur_Timbre_MC.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.TabPageRetoucher.Controls.Add(Me.Image_Classeur_Timbre_MC)
        '
        'Image_Classeur_Timbre_Phila (Collector.48: highlighted while the mouse is over it)
        '
        Me.Image_Classeur_Timbre_Phila.Location = New System.Drawing.Point(188, 400)
        Me.Image_Classeur_Timbre_Phila.Size = New System.Drawing.Size(64, 64)
        Me.Image_Classeur_Timbre_Phila.Name = "Image_Classeur_Timbre_Phila"
        Me.Image_Classeur_Timbre_Phila.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.TabPageRetoucher.Controls.Add(Me.Image_Classeur_Timbre_Phila)
        '
        'Image_Classeur_Timbre_Artiste (Collector.48: highlighted while the mouse is over it)
        '
        Me.Image_Classeur_Timbre_Artiste.Location = New System.Drawing.Point(258, 400)
        Me.Image_Classeur_Timbre_Artiste.Size = New System.Drawing.Size(64, 64)
        Me.Image_Classeur_Timbre_Artiste.Name = "Image_Classeur_Timbre_Artiste"
        Me.Image_Classeur_Timbre_Artiste.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.TabPageRetoucher.Controls.Add(Me.Image_Classeur_Timbre_Artiste)
        '
        'Image_Classeur_Timbre_Pays (Collector.48)
        '
        Me.Image_Classeur_Timbre_Pays.Location = New System.Drawing.Point(328, 400)
        Me.Image_Classeur_Timbre_Pays.Size = New System.Drawing.Size(64, 64)
        Me.Image_Classeur_Timbre_Pays.Name = "Image_Classeur_Timbre_Pays"
        Me.Image_Classeur_Timbre_Pays.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.TabPageRetoucher.Controls.Add(Me.Image_Classeur_Timbre_Pays)
        '
        'Affichage_Maj (Collector.48)
        '
        Me.Affichage_Maj.Location = New System.Drawing.Point(8, 510)
        Me.Affichage_Maj.Size = New System.Drawing.Size(200, 22)
        Me.Affichage_Maj.Name = "Affichage_Maj"
        Me.TabPageRetoucher.Controls.Add(Me.Affichage_Maj)
        '
        'Album_demosaic_Label (Collector.48)
        '
        Me.Album_demosaic_Label.Location = New System.Drawing.Point(218, 510)
        Me.Album_demosaic_Label.Size = New System.Drawing.Size(200, 22)
        Me.Album_demosaic_Label.Name = "Album_demosaic_Label"
        Me.TabPageRetoucher.Controls.Add(Me.Album_demosaic_Label)
        '
        'Classeur_Album_Dossier (Collector.48)
        '
        Me.Classeur_Album_Dossier.Location = New System.Drawing.Point(8, 540)
        Me.Classeur_Album_Dossier.Size = New System.Drawing.Size(200, 60)
        Me.Classeur_Album_Dossier.Name = "Classeur_Album_Dossier"
        Me.TabPageRetoucher.Controls.Add(Me.Classeur_Album_Dossier)
        '
        'Afficher_Album_Type (Collector.48)
        '
        Me.Afficher_Album_Type.Location = New System.Drawing.Point(218, 540)
        Me.Afficher_Album_Type.Size = New System.Drawing.Size(200, 60)
        Me.Afficher_Album_Type.Name = "Afficher_Album_Type"
        Me.Afficher_Album_Type.Visible = False
        Me.TabPageRetoucher.Controls.Add(Me.Afficher_Album_Type)
        '
        'Album_pays_parfait_phillatex (Collector.48: reset to a blank page when a scan is unreadable)
        '
        Me.Album_pays_parfait_phillatex.Location = New System.Drawing.Point(428, 400)
        Me.Album_pays_parfait_phillatex.Size = New System.Drawing.Size(200, 100)
        Me.Album_pays_parfait_phillatex.Name = "Album_pays_parfait_phillatex"
        Me.TabPageRetoucher.Controls.Add(Me.Album_pays_parfait_phillatex)
        '
        'Album_dossier_demosaic (Collector.48: reset to a blank page when a scan is unreadable)
        '
        Me.Album_dossier_demosaic.Location = New System.Drawing.Point(638, 400)
        Me.Album_dossier_demosaic.Size = New System.Drawing.Size(200, 100)
        Me.Album_dossier_demosaic.Name = "Album_dossier_demosaic"
        Me.TabPageRetoucher.Controls.Add(Me.Album_dossier_demosaic)
' 1. New statements (with the others, before any property is set; Collector_Resize, wired to
'    Me.SizeChanged, runs when ClientSize is set and touches WebBrowser_Diaporama, Bouton_ImpPage,
'    DataGrid_Listes.Columns(4) and (18), GroupBox1, Bouton_LOGI_Collector and CheckBox_AjusterTaille).
        ' Declared in src/Collector.vb, not created yet, needed by these files (skip any that another
        ' helper's init.vb already creates):
' 2. Albums tab: the slideshow. The slideshow browser lies over TabControl_Albums (shown in its
'    place while the slideshow runs); its width follows Bouton_ImpPage.X - 3.
        Me.TabPageAlbums.Controls.Add(Me.WebBrowser_Diaporama)
        Me.TabPageAlbums.Controls.Add(Me.Bouton_Pleinecran)
        Me.TabPageAlbums.Controls.Add(Me.Bouton_ImpPage)
        Me.TabPageAlbums.Controls.Add(Me.Bouton_Choix_Philigrane)
        Me.TabPageAlbums.Controls.Add(Me.ComboBox_Polices)
        Me.TabPageAlbums.Controls.Add(Me.GroupBox1)
        Me.GroupBox1.Controls.Add(Me.Bouton_Feuilleter)
        Me.GroupBox1.Controls.Add(Me.TrackBar_Durée)
        Me.GroupBox1.Controls.Add(Me.DIAPO_SUIVANT)
        Me.GroupBox1.Controls.Add(Me.ButtonImageFirst)
        Me.GroupBox1.Controls.Add(Me.ButtonImageLast)
        Me.GroupBox1.Controls.Add(Me.CheckBox_AjusterTaille)
        Me.GroupBox1.Controls.Add(Me.Label_Slideshow)
        '
        'WebBrowser_Diaporama
        '
        Me.WebBrowser_Diaporama.Location = New System.Drawing.Point(8, 1277)
        Me.WebBrowser_Diaporama.Size = New System.Drawing.Size(801, 340)
        Me.WebBrowser_Diaporama.Name = "WebBrowser_Diaporama"
        Me.WebBrowser_Diaporama.Visible = False
        '
        'Timer_3s : interval = TrackBar_Durée.Value x 500 ms, reset on every tick
        '
        Me.Timer_3s.Interval = 3000
        '
        'Bouton_Pleinecran (outside GroupBox1, which full screen hides; shown only while the
        'slideshow runs)
        '
        Me.Bouton_Pleinecran.Location = New System.Drawing.Point(698, 272)
        Me.Bouton_Pleinecran.Size = New System.Drawing.Size(100, 24)
        Me.Bouton_Pleinecran.Name = "Bouton_Pleinecran"
        Me.Bouton_Pleinecran.Text = "Plein écran"
        Me.Bouton_Pleinecran.Visible = False
        '
        'Bouton_ImpPage
        '
        Me.Bouton_ImpPage.Location = New System.Drawing.Point(804, 272)
        Me.Bouton_ImpPage.Size = New System.Drawing.Size(104, 24)
        Me.Bouton_ImpPage.Name = "Bouton_ImpPage"
        Me.Bouton_ImpPage.Text = "Imprimer"
        '
        'Bouton_Choix_Philigrane : installs the watermark image (Collector.68)
        '
        Me.Bouton_Choix_Philigrane.Location = New System.Drawing.Point(468, 272)
        Me.Bouton_Choix_Philigrane.Size = New System.Drawing.Size(200, 24)
        Me.Bouton_Choix_Philigrane.Name = "Bouton_Choix_Philigrane"
        Me.Bouton_Choix_Philigrane.Text = "Image du filigrane..."
        '
        'ComboBox_Polices : font of the pages, kept in the registry (value "Police") on DropDownClosed
        '
        Me.ComboBox_Polices.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Polices.Items.AddRange(New Object() {"Arial", "Times New Roman", "Verdana", "Georgia", "Courier New"})
        Me.ComboBox_Polices.Location = New System.Drawing.Point(238, 272)
        Me.ComboBox_Polices.Size = New System.Drawing.Size(200, 22)
        Me.ComboBox_Polices.Name = "ComboBox_Polices"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(8, 640)
        Me.GroupBox1.Size = New System.Drawing.Size(1000, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Text = "Diaporama"
        '
        'Bouton_Feuilleter : starts / stops the slideshow
        '
        Me.Bouton_Feuilleter.Location = New System.Drawing.Point(70, 9)
        Me.Bouton_Feuilleter.Size = New System.Drawing.Size(120, 21)
        Me.Bouton_Feuilleter.Name = "Bouton_Feuilleter"
        Me.Bouton_Feuilleter.Text = "Diaporama"
        '
        'TrackBar_Durée : seconds per page x 2 (never 0: Interval 0 throws)
        '
        Me.TrackBar_Durée.AutoSize = False
        Me.TrackBar_Durée.Minimum = 1
        Me.TrackBar_Durée.Maximum = 20
        Me.TrackBar_Durée.Value = 6
        Me.TrackBar_Durée.Location = New System.Drawing.Point(196, 9)
        Me.TrackBar_Durée.Size = New System.Drawing.Size(150, 21)
        Me.TrackBar_Durée.Name = "TrackBar_Durée"
        '
        'DIAPO_SUIVANT
        '
        Me.DIAPO_SUIVANT.Location = New System.Drawing.Point(352, 9)
        Me.DIAPO_SUIVANT.Size = New System.Drawing.Size(100, 21)
        Me.DIAPO_SUIVANT.Name = "DIAPO_SUIVANT"
        Me.DIAPO_SUIVANT.Text = "Suivante"
        '
        'ButtonImageFirst
        '
        Me.ButtonImageFirst.Location = New System.Drawing.Point(458, 9)
        Me.ButtonImageFirst.Size = New System.Drawing.Size(100, 21)
        Me.ButtonImageFirst.Name = "ButtonImageFirst"
        Me.ButtonImageFirst.Text = "Première"
        '
        'ButtonImageLast
        '
        Me.ButtonImageLast.Location = New System.Drawing.Point(564, 9)
        Me.ButtonImageLast.Size = New System.Drawing.Size(100, 21)
        Me.ButtonImageLast.Name = "ButtonImageLast"
        Me.ButtonImageLast.Text = "Dernière"
        '
        'CheckBox_AjusterTaille
        '
        Me.CheckBox_AjusterTaille.Location = New System.Drawing.Point(670, 9)
        Me.CheckBox_AjusterTaille.Size = New System.Drawing.Size(160, 21)
        Me.CheckBox_AjusterTaille.Name = "CheckBox_AjusterTaille"
        Me.CheckBox_AjusterTaille.Text = "Ajuster la taille"
        '
        'Label_Slideshow
        '
        Me.Label_Slideshow.Location = New System.Drawing.Point(836, 12)
        Me.Label_Slideshow.Size = New System.Drawing.Size(150, 16)
        Me.Label_Slideshow.Name = "Label_Slideshow"
        Me.Label_Slideshow.Text = "Diaporama en cours"
        Me.Label_Slideshow.Visible = False
' 3. Searches tab: Collector_Resize puts DataGrid_Listes at Bouton_LOGI_Collector.X, 988 wide, below
'    1240 px of window width. Sharing tab: the update list (12 columns, column 3 the state icon,
'    column 6 the date "yyyy-mm-dd hh:mm" that PROC_Trie_Par_date sorts on) with its filter box and
'    combo in Panel1, under the sharing controls, where its row is chosen for the install.
        Me.TabPageRecherches.Controls.Add(Me.Bouton_LOGI_Collector)
        Me.TabPagePartager.Controls.Add(Me.Panel1)
        Me.Panel1.Controls.Add(Me.ComboBox_RechercheMotCle)
        Me.Panel1.Controls.Add(Me.TextBox_RechercherGrille)
        Me.Panel1.Controls.Add(Me.Label_Encours)
        Me.Panel1.Controls.Add(Me.Label_Statut)
        Me.Panel1.Controls.Add(Me.DataGridView_BddImages)
        '
        'Bouton_LOGI_Collector
        '
        Me.Bouton_LOGI_Collector.Location = New System.Drawing.Point(8, 600)
        Me.Bouton_LOGI_Collector.Size = New System.Drawing.Size(200, 22)
        Me.Bouton_LOGI_Collector.Name = "Bouton_LOGI_Collector"
        Me.Bouton_LOGI_Collector.Text = "Collector"
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(8, 612)
        Me.Panel1.Size = New System.Drawing.Size(792, 200)
        Me.Panel1.Name = "Panel1"
        '
        'ComboBox_RechercheMotCle : typed keywords filter the rows (TextUpdate)
        '
        Me.ComboBox_RechercheMotCle.Items.AddRange(New Object() {"", "RECH_DATE", "RECH_TITRE", "RECH_REF1", "RECH_DESC", "DESC_PIC", "RECH_PHOTO", "RECH_SOUTCHAPITRE"})
        Me.ComboBox_RechercheMotCle.Location = New System.Drawing.Point(0, 0)
        Me.ComboBox_RechercheMotCle.Size = New System.Drawing.Size(200, 21)
        Me.ComboBox_RechercheMotCle.Name = "ComboBox_RechercheMotCle"
        '
        'TextBox_RechercherGrille
        '
        Me.TextBox_RechercherGrille.Location = New System.Drawing.Point(206, 0)
        Me.TextBox_RechercherGrille.Size = New System.Drawing.Size(200, 20)
        Me.TextBox_RechercherGrille.Name = "TextBox_RechercherGrille"
        '
        'Label_Encours
        '
        Me.Label_Encours.Location = New System.Drawing.Point(412, 3)
        Me.Label_Encours.Size = New System.Drawing.Size(180, 16)
        Me.Label_Encours.Name = "Label_Encours"
        '
        'Label_Statut
        '
        Me.Label_Statut.Location = New System.Drawing.Point(598, 3)
        Me.Label_Statut.Size = New System.Drawing.Size(190, 16)
        Me.Label_Statut.Name = "Label_Statut"
        '
        'DataGridView_BddImages
        '
        Me.DataGridView_BddImages.AllowUserToAddRows = False
        Me.DataGridView_BddImages.Columns.Add("Colonne0", "Code")
        Me.DataGridView_BddImages.Columns.Add("Colonne1", "Titre")
        Me.DataGridView_BddImages.Columns.Add("Colonne2", "")
        Me.DataGridView_BddImages.Columns.Add(New System.Windows.Forms.DataGridViewImageColumn() With {.Name = "Colonne3", .HeaderText = "État"})
        Me.DataGridView_BddImages.Columns.Add("Colonne4", "Date")
        Me.DataGridView_BddImages.Columns.Add("Colonne5", "")
        Me.DataGridView_BddImages.Columns.Add("Colonne6", "Date et heure")
        Me.DataGridView_BddImages.Columns.Add("Colonne7", "")
        Me.DataGridView_BddImages.Columns.Add("Colonne8", "")
        Me.DataGridView_BddImages.Columns.Add("Colonne9", "")
        Me.DataGridView_BddImages.Columns.Add("Colonne10", "")
        Me.DataGridView_BddImages.Columns.Add("Colonne11", "")
        Me.DataGridView_BddImages.Location = New System.Drawing.Point(0, 24)
        Me.DataGridView_BddImages.Size = New System.Drawing.Size(792, 176)
        Me.DataGridView_BddImages.Name = "DataGridView_BddImages"
' 4. Sharing tab: the update check (Btn_Actu_Click on Bouton_Actualiser2) and the status line that
'    also shows the help texts of Collector.64/68 (TextBox_InfoPartage is a Label).
        Me.TabPagePartager.Controls.Add(Me.Bouton_Actualiser2)
        Me.TabPagePartager.Controls.Add(Me.Lbl_Export)
        Me.TabPagePartager.Controls.Add(Me.btn_Recup_Dsq)
        Me.TabPagePartager.Controls.Add(Me.CBB_DsqPhil)
        Me.TabPagePartager.Controls.Add(Me.Lv_Dossier)
        Me.TabPagePartager.Controls.Add(Me.Pnl_New)
        Me.TabPagePartager.Controls.Add(Me.Pnl_Mod)
        Me.TabPagePartager.Controls.Add(Me.ProgressBar_Partage)
        Me.TabPagePartager.Controls.Add(Me.TextBox_InfoPartage)
        '
        'Bouton_Actualiser2
        '
        Me.Bouton_Actualiser2.Location = New System.Drawing.Point(412, 672)
        Me.Bouton_Actualiser2.Size = New System.Drawing.Size(200, 24)
        Me.Bouton_Actualiser2.Name = "Bouton_Actualiser2"
        Me.Bouton_Actualiser2.Text = "Actualiser"
        '
        'Lbl_Export
        '
        Me.Lbl_Export.Location = New System.Drawing.Point(620, 672)
        Me.Lbl_Export.Size = New System.Drawing.Size(200, 20)
        Me.Lbl_Export.Name = "Lbl_Export"
        '
        'btn_Recup_Dsq
        '
        Me.btn_Recup_Dsq.Location = New System.Drawing.Point(8, 840)
        Me.btn_Recup_Dsq.Size = New System.Drawing.Size(200, 24)
        Me.btn_Recup_Dsq.Name = "btn_Recup_Dsq"
        Me.btn_Recup_Dsq.Text = "Récupérer"
        '
        'CBB_DsqPhil
        '
        Me.CBB_DsqPhil.Location = New System.Drawing.Point(8, 92)
        Me.CBB_DsqPhil.Size = New System.Drawing.Size(200, 22)
        Me.CBB_DsqPhil.Name = "CBB_DsqPhil"
        Me.CBB_DsqPhil.Text = "Base locale"
        '
        'Lv_Dossier
        '
        Me.Lv_Dossier.Location = New System.Drawing.Point(8, 120)
        Me.Lv_Dossier.Size = New System.Drawing.Size(200, 100)
        Me.Lv_Dossier.Name = "Lv_Dossier"
        '
        'Pnl_New
        '
        Me.Pnl_New.Location = New System.Drawing.Point(216, 840)
        Me.Pnl_New.Size = New System.Drawing.Size(270, 100)
        Me.Pnl_New.Name = "Pnl_New"
        '
        'Pnl_Mod
        '
        Me.Pnl_Mod.Location = New System.Drawing.Point(216, 116)
        Me.Pnl_Mod.Size = New System.Drawing.Size(270, 100)
        Me.Pnl_Mod.Name = "Pnl_Mod"
        '
        'ProgressBar_Partage
        '
        Me.ProgressBar_Partage.Location = New System.Drawing.Point(8, 228)
        Me.ProgressBar_Partage.Size = New System.Drawing.Size(478, 20)
        Me.ProgressBar_Partage.Name = "ProgressBar_Partage"
        '
        'TextBox_InfoPartage
        '
        Me.TextBox_InfoPartage.Location = New System.Drawing.Point(8, 254)
        Me.TextBox_InfoPartage.Size = New System.Drawing.Size(478, 40)
        Me.TextBox_InfoPartage.Name = "TextBox_InfoPartage"
' 5. Budget tab: statistics of a year by month or by agent (AfficheStatistiques on
'    Bouton_Statistiques) and the attachments clean-up (ClickVoirPJ on Bouton_VoirPJ). Item "" is
'    "no filter" (Language.Item(0)); Agent lists the lines' activities as it opens (Collector.64).
        Me.TabPageBudget.Controls.Add(Me.Mois)
        Me.TabPageBudget.Controls.Add(Me.Agent)
        Me.TabPageBudget.Controls.Add(Me.Annee)
        Me.TabPageBudget.Controls.Add(Me.Bouton_Statistiques)
        Me.TabPageBudget.Controls.Add(Me.NbTimbres)
        Me.TabPageBudget.Controls.Add(Me.TimbreV)
        Me.TabPageBudget.Controls.Add(Me.TimbresLoc)
        Me.TabPageBudget.Controls.Add(Me.ProdsV)
        Me.TabPageBudget.Controls.Add(Me.PanierMoyen)
        Me.TabPageBudget.Controls.Add(Me.CmbPj)
        Me.TabPageBudget.Controls.Add(Me.Bouton_VoirPJ)
        '
        'Mois
        '
        Me.Mois.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Mois.Items.AddRange(New Object() {"", "Janvier", "Février", "Mars", "Avril", "Mai", "Juin", "Juillet", "Août", "Septembre", "Octobre", "Novembre", "Décembre"})
        Me.Mois.Location = New System.Drawing.Point(720, 180)
        Me.Mois.Size = New System.Drawing.Size(140, 21)
        Me.Mois.Name = "Mois"
        '
        'Agent
        '
        Me.Agent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Agent.Items.AddRange(New Object() {""})
        Me.Agent.Location = New System.Drawing.Point(866, 180)
        Me.Agent.Size = New System.Drawing.Size(140, 21)
        Me.Agent.Name = "Agent"
        '
        'Annee
        '
        Me.Annee.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Annee.Items.AddRange(New Object() {"2015", "2016", "2017", "2018", "2019", "2020", "2021", "2022", "2023", "2024", "2025", "2026", "2027", "2028", "2029", "2030"})
        Me.Annee.Location = New System.Drawing.Point(720, 207)
        Me.Annee.Size = New System.Drawing.Size(140, 21)
        Me.Annee.Name = "Annee"
        '
        'Bouton_Statistiques
        '
        Me.Bouton_Statistiques.Location = New System.Drawing.Point(866, 206)
        Me.Bouton_Statistiques.Size = New System.Drawing.Size(140, 23)
        Me.Bouton_Statistiques.Name = "Bouton_Statistiques"
        Me.Bouton_Statistiques.Text = "Statistiques"
        '
        'NbTimbres
        '
        Me.NbTimbres.Location = New System.Drawing.Point(720, 236)
        Me.NbTimbres.Size = New System.Drawing.Size(288, 20)
        Me.NbTimbres.Name = "NbTimbres"
        '
        'TimbreV
        '
        Me.TimbreV.Location = New System.Drawing.Point(720, 258)
        Me.TimbreV.Size = New System.Drawing.Size(288, 20)
        Me.TimbreV.Name = "TimbreV"
        '
        'TimbresLoc
        '
        Me.TimbresLoc.Location = New System.Drawing.Point(720, 280)
        Me.TimbresLoc.Size = New System.Drawing.Size(288, 34)
        Me.TimbresLoc.Name = "TimbresLoc"
        '
        'ProdsV
        '
        Me.ProdsV.Location = New System.Drawing.Point(720, 316)
        Me.ProdsV.Size = New System.Drawing.Size(288, 34)
        Me.ProdsV.Name = "ProdsV"
        '
        'PanierMoyen
        '
        Me.PanierMoyen.Location = New System.Drawing.Point(720, 352)
        Me.PanierMoyen.Size = New System.Drawing.Size(288, 20)
        Me.PanierMoyen.Name = "PanierMoyen"
        '
        'CmbPj
        '
        Me.CmbPj.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPj.Items.AddRange(New Object() {"", "Janvier", "Février", "Mars", "Avril", "Mai", "Juin", "Juillet", "Août", "Septembre", "Octobre", "Novembre", "Décembre"})
        Me.CmbPj.Location = New System.Drawing.Point(720, 380)
        Me.CmbPj.Size = New System.Drawing.Size(140, 21)
        Me.CmbPj.Name = "CmbPj"
        '
        'Bouton_VoirPJ
        '
        Me.Bouton_VoirPJ.Location = New System.Drawing.Point(866, 379)
        Me.Bouton_VoirPJ.Size = New System.Drawing.Size(140, 23)
        Me.Bouton_VoirPJ.Name = "Bouton_VoirPJ"
        Me.Bouton_VoirPJ.Text = "Pièces jointes"
        '
        'PJ잠금TBTX : the attachments note of ClickPJ, under CmbPj
        '
        Me.PJ잠금TBTX.Location = New System.Drawing.Point(800, 406)
        Me.PJ잠금TBTX.Size = New System.Drawing.Size(208, 48)
        Me.PJ잠금TBTX.Name = "PJ잠금TBTX"
        Me.TabPageBudget.Controls.Add(Me.PJ잠금TBTX)
' 6. Retouch tab (controls of Collector.50 and .58; Collector.49 and .62 use them too): original
'    image on the left (AutoSize; the end of the load of its ImageLocation, LoadCompleted, copies it
'    into pbNewImage with its size label: pb_vignette_SizeChanged), retouched image on the right.
        Me.TabPageRetoucher.Controls.Add(Me.SplitContainer1)
        Me.TabPageRetoucher.Controls.Add(Me.lbFileName)
        Me.TabPageRetoucher.Controls.Add(Me.Label_DimScan)
        Me.TabPageRetoucher.Controls.Add(Me.Label_ImgRetouchée)
        Me.TabPageRetoucher.Controls.Add(Me.Label_Résolution)
        Me.TabPageRetoucher.Controls.Add(Me.ComboBox_DPI)
        Me.TabPageRetoucher.Controls.Add(Me.tbMarge)
        Me.TabPageRetoucher.Controls.Add(Me.tbTolerance)
        Me.TabPageRetoucher.Controls.Add(Me.bNoicir)
        Me.TabPageRetoucher.Controls.Add(Me.Bouton_Scanner)
        Me.TabPageRetoucher.Controls.Add(Me.Réglages_ImageRet)
        Me.TabPageRetoucher.Controls.Add(Me.ComboBoxRet)
        Me.SplitContainer1.Panel1.Controls.Add(Me.pbImage)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pbNewImage)
        '
        'SplitContainer1 (SplitterMoved keeps the right pane at least 500 wide)
        '
        Me.SplitContainer1.Location = New System.Drawing.Point(8, 647)
        Me.SplitContainer1.Size = New System.Drawing.Size(1000, 420)
        Me.SplitContainer1.SplitterDistance = 480
        Me.SplitContainer1.Panel1.AutoScroll = True
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'pbImage
        '
        Me.pbImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbImage.Location = New System.Drawing.Point(0, 0)
        Me.pbImage.Name = "pbImage"
        '
        'pbNewImage
        '
        Me.pbNewImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbNewImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbNewImage.Name = "pbNewImage"
        '
        'lbFileName
        '
        Me.lbFileName.Location = New System.Drawing.Point(8, 1075)
        Me.lbFileName.Size = New System.Drawing.Size(600, 20)
        Me.lbFileName.Name = "lbFileName"
        '
        'Label_DimScan
        '
        Me.Label_DimScan.Location = New System.Drawing.Point(8, 1103)
        Me.Label_DimScan.Size = New System.Drawing.Size(600, 20)
        Me.Label_DimScan.Name = "Label_DimScan"
        '
        'Label_ImgRetouchée
        '
        Me.Label_ImgRetouchée.Location = New System.Drawing.Point(8, 1131)
        Me.Label_ImgRetouchée.Size = New System.Drawing.Size(600, 20)
        Me.Label_ImgRetouchée.Name = "Label_ImgRetouchée"
        '
        'Label_Résolution
        '
        Me.Label_Résolution.Location = New System.Drawing.Point(616, 1131)
        Me.Label_Résolution.Size = New System.Drawing.Size(120, 20)
        Me.Label_Résolution.Name = "Label_Résolution"
        '
        'ComboBox_DPI : "300 DPI"
        '
        Me.ComboBox_DPI.Items.AddRange(New Object() {"72 DPI", "96 DPI", "150 DPI", "300 DPI", "600 DPI", "1200 DPI"})
        Me.ComboBox_DPI.Location = New System.Drawing.Point(616, 510)
        Me.ComboBox_DPI.Size = New System.Drawing.Size(120, 21)
        Me.ComboBox_DPI.Name = "ComboBox_DPI"
        Me.ComboBox_DPI.Text = "300 DPI"
        '
        'tbMarge : frame width in pixels (2 first characters read)
        '
        Me.tbMarge.Items.AddRange(New Object() {"5", "10", "15", "20", "30", "50"})
        Me.tbMarge.Location = New System.Drawing.Point(744, 1131)
        Me.tbMarge.Size = New System.Drawing.Size(80, 21)
        Me.tbMarge.Name = "tbMarge"
        Me.tbMarge.Text = "10"
        '
        'tbTolerance : dark-border tolerance (R2+G2+B2 < tolerance3)
        '
        Me.tbTolerance.Items.AddRange(New Object() {"10", "20", "30", "40", "50"})
        Me.tbTolerance.Location = New System.Drawing.Point(744, 510)
        Me.tbTolerance.Size = New System.Drawing.Size(80, 21)
        Me.tbTolerance.Name = "tbTolerance"
        Me.tbTolerance.Text = "30"
        '
        'bNoicir : black frame (AjouterCadre)
        '
        Me.bNoicir.Location = New System.Drawing.Point(8, 1160)
        Me.bNoicir.Size = New System.Drawing.Size(176, 22)
        Me.bNoicir.Name = "bNoicir"
        Me.bNoicir.Text = "Cadre noir"
        '
        'Bouton_Scanner
        '
        Me.Bouton_Scanner.Location = New System.Drawing.Point(832, 514)
        Me.Bouton_Scanner.Size = New System.Drawing.Size(176, 22)
        Me.Bouton_Scanner.Name = "Bouton_Scanner"
        Me.Bouton_Scanner.Text = "Scanner"
        '
        'ComboBoxRet : the adjustment applied on Réglages_ImageRet's MouseUp (its three captions are
        'hidden texts of Collector.58, so no item is written here)
        '
        Me.ComboBoxRet.Location = New System.Drawing.Point(616, 540)
        Me.ComboBoxRet.Size = New System.Drawing.Size(120, 21)
        Me.ComboBoxRet.Name = "ComboBoxRet"
        '
        'Réglages_ImageRet : -100 to 100
        '
        Me.Réglages_ImageRet.Minimum = -100
        Me.Réglages_ImageRet.Maximum = 100
        Me.Réglages_ImageRet.TickFrequency = 10
        Me.Réglages_ImageRet.Location = New System.Drawing.Point(744, 540)
        Me.Réglages_ImageRet.Size = New System.Drawing.Size(264, 45)
        Me.Réglages_ImageRet.Name = "Réglages_ImageRet"
        ' (with the other New statements)
        '
        ' Button_Filtre : applies the count filter of ComboBox_Filtrer_Recherche to DataGrid_Listes
        ' (Collector.56 Button_Filtre_Click Handles Button_Filtre.Click); enabled for search types 17-30.
        '
        Me.Button_Filtre.Enabled = False
        Me.Button_Filtre.Location = New System.Drawing.Point(890, 1282)
        Me.Button_Filtre.Name = "Button_Filtre"
        Me.Button_Filtre.Size = New System.Drawing.Size(90, 23)
        Me.Button_Filtre.Text = "Filtrer"
        Me.Button_Filtre.UseVisualStyleBackColor = True
        Me.TabPageRecherches.Controls.Add(Me.Button_Filtre)
        '
        ' RadButton1 : mirrors CheckBox_Rech_Photos (Collector.56 CheckBoxGauche2_CheckStateChanged)
        '
        Me.RadButton1.AutoSize = True
        Me.RadButton1.Location = New System.Drawing.Point(8, 1313)
        Me.RadButton1.Name = "RadButton1"
        Me.RadButton1.Size = New System.Drawing.Size(80, 17)
        Me.RadButton1.Text = "Photos"
        Me.RadButton1.UseVisualStyleBackColor = True
        Me.TabPageRecherches.Controls.Add(Me.RadButton1)
        '
        ' CheckBoxGaucheShowCases, LabelAffichageCases : option "show empty cases", kept in the
        ' registry value AffichageCasesVides (Collector.56 CheckBoxGaucheShowCases_CheckStateChanged)
        '
        Me.CheckBoxGaucheShowCases.AutoSize = True
        Me.CheckBoxGaucheShowCases.Location = New System.Drawing.Point(8, 520)
        Me.CheckBoxGaucheShowCases.Name = "CheckBoxGaucheShowCases"
        Me.CheckBoxGaucheShowCases.Size = New System.Drawing.Size(150, 17)
        Me.CheckBoxGaucheShowCases.Text = "Afficher les cases vides"
        Me.CheckBoxGaucheShowCases.UseVisualStyleBackColor = True
        Me.TabPageAlbums.Controls.Add(Me.CheckBoxGaucheShowCases)
        Me.LabelAffichageCases.AutoSize = True
        Me.LabelAffichageCases.Location = New System.Drawing.Point(170, 521)
        Me.LabelAffichageCases.Name = "LabelAffichageCases"
        Me.LabelAffichageCases.Size = New System.Drawing.Size(0, 13)
        Me.TabPageAlbums.Controls.Add(Me.LabelAffichageCases)
        '
        ' DataGridView_Timbres : emptied when the option above is turned on (Collector.56)
        '
        Me.DataGridView_Timbres.AllowUserToAddRows = False
        Me.DataGridView_Timbres.Location = New System.Drawing.Point(8, 1625)
        Me.DataGridView_Timbres.Name = "DataGridView_Timbres"
        Me.DataGridView_Timbres.Size = New System.Drawing.Size(400, 120)
        Me.TabPageAlbums.Controls.Add(Me.DataGridView_Timbres)
        '
        ' ListBox_ImagesScannées : scanned pictures; its selection is the source of the recto copy
        ' (Collector.56 CopierPhotoRecto)
        '
        Me.ListBox_ImagesScannées.FormattingEnabled = True
        Me.ListBox_ImagesScannées.Location = New System.Drawing.Point(192, 1160)
        Me.ListBox_ImagesScannées.Name = "ListBox_ImagesScannées"
        Me.ListBox_ImagesScannées.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox_ImagesScannées.Size = New System.Drawing.Size(200, 95)
        Me.TabPageRetoucher.Controls.Add(Me.ListBox_ImagesScannées)
        ' --- creation (with the other New statements) ---
        CType(Me.Grille_Vente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.List_images, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Var_Img, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'TabPagePartager
        '
        Me.TabPagePartager.Controls.Add(Me.Bouton_Install_Pays)
        Me.TabPagePartager.Controls.Add(Me.Bouton_Recevoir)
        Me.TabPagePartager.Controls.Add(Me.Liste_Avancement)
        Me.TabPagePartager.Controls.Add(Me.ComboBox_Area)
        Me.TabPagePartager.Controls.Add(Me.ListBox_Areas)
        Me.TabPagePartager.Controls.Add(Me.ComboBoxNouveaux)
        Me.TabPagePartager.Controls.Add(Me.ListBoxExport)
        Me.TabPagePartager.Controls.Add(Me.Lab_Statut)
        Me.TabPagePartager.Controls.Add(Me.Btn_Aide)
        Me.TabPagePartager.Controls.Add(Me.Lab_Decom_Nb)
        Me.TabPagePartager.Controls.Add(Me.Liste_sources)
        Me.TabPagePartager.Controls.Add(Me.Liste_libelles)
        '
        'Bouton_Install_Pays (installs the update of the current row of DataGridView_BddImages)
        '
        Me.Bouton_Install_Pays.Location = New System.Drawing.Point(8, 300)
        Me.Bouton_Install_Pays.Name = "Bouton_Install_Pays"
        Me.Bouton_Install_Pays.Size = New System.Drawing.Size(200, 24)
        Me.Bouton_Install_Pays.Text = "Installer la mise à jour"
        Me.Bouton_Install_Pays.UseVisualStyleBackColor = True
        Me.ToolTip_Aide.SetToolTip(Me.Bouton_Install_Pays, "Télécharge et installe la mise à jour choisie dans la grille des mises à jour.")
        '
        'Bouton_Recevoir (receives the collection of the account code and merges it)
        '
        Me.Bouton_Recevoir.Location = New System.Drawing.Point(216, 300)
        Me.Bouton_Recevoir.Name = "Bouton_Recevoir"
        Me.Bouton_Recevoir.Size = New System.Drawing.Size(200, 24)
        Me.Bouton_Recevoir.Text = "Recevoir une collection"
        Me.Bouton_Recevoir.UseVisualStyleBackColor = True
        Me.ToolTip_Aide.SetToolTip(Me.Bouton_Recevoir, "Reçoit du serveur la collection du code de compte et la fusionne avec la base.")
        '
        'Liste_Avancement (the kinds of updates; Chargement appends their counts)
        '
        Me.Liste_Avancement.Items.AddRange(New Object() {Lang.Secteur0, Lang.Secteur1, Lang.Secteur2, Lang.Secteur3, Lang.Secteur4, Lang.Secteur5, Lang.Secteur6})
        Me.Liste_Avancement.Location = New System.Drawing.Point(8, 330)
        Me.Liste_Avancement.Name = "Liste_Avancement"
        Me.Liste_Avancement.Size = New System.Drawing.Size(200, 95)
        Me.ToolTip_Aide.SetToolTip(Me.Liste_Avancement, "Mises à jour proposées par le serveur, par sorte.")
        '
        'ComboBox_Area (country sent: item 0 = all countries; Charger_Liste_Areas fills it)
        '
        Me.ComboBox_Area.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Area.Location = New System.Drawing.Point(216, 330)
        Me.ComboBox_Area.Name = "ComboBox_Area"
        Me.ComboBox_Area.Size = New System.Drawing.Size(270, 21)
        '
        'ListBox_Areas (countries of the base)
        '
        Me.ListBox_Areas.Location = New System.Drawing.Point(216, 356)
        Me.ListBox_Areas.Name = "ListBox_Areas"
        Me.ListBox_Areas.Size = New System.Drawing.Size(270, 69)
        '
        'ComboBoxNouveaux (countries of a received collection that the base did not hold)
        '
        Me.ComboBoxNouveaux.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxNouveaux.Location = New System.Drawing.Point(8, 430)
        Me.ComboBoxNouveaux.Name = "ComboBoxNouveaux"
        Me.ComboBoxNouveaux.Size = New System.Drawing.Size(200, 21)
        '
        'ListBoxExport (countries of the received collection)
        '
        Me.ListBoxExport.Location = New System.Drawing.Point(216, 430)
        Me.ListBoxExport.Name = "ListBoxExport"
        Me.ListBoxExport.Size = New System.Drawing.Size(270, 69)
        '
        'Lab_Statut
        '
        Me.Lab_Statut.Location = New System.Drawing.Point(8, 505)
        Me.Lab_Statut.Name = "Lab_Statut"
        Me.Lab_Statut.Size = New System.Drawing.Size(200, 20)
        Me.Lab_Statut.Text = Chaines.Textes.Texte_53()
        '
        'Btn_Aide
        '
        Me.Btn_Aide.Location = New System.Drawing.Point(216, 505)
        Me.Btn_Aide.Name = "Btn_Aide"
        Me.Btn_Aide.Size = New System.Drawing.Size(120, 24)
        Me.Btn_Aide.Text = "Aide"
        Me.Btn_Aide.UseVisualStyleBackColor = True
        '
        'Lab_Decom_Nb
        '
        Me.Lab_Decom_Nb.Location = New System.Drawing.Point(344, 505)
        Me.Lab_Decom_Nb.Name = "Lab_Decom_Nb"
        Me.Lab_Decom_Nb.Size = New System.Drawing.Size(142, 20)
        Me.Lab_Decom_Nb.Visible = False
        '
        'Liste_sources / Liste_libelles (index-aligned: a source name and the label sent for it)
        '
        Me.Liste_sources.Location = New System.Drawing.Point(8, 535)
        Me.Liste_sources.Name = "Liste_sources"
        Me.Liste_sources.Size = New System.Drawing.Size(200, 17)
        Me.Liste_sources.Visible = False
        Me.Liste_libelles.Location = New System.Drawing.Point(216, 535)
        Me.Liste_libelles.Name = "Liste_libelles"
        Me.Liste_libelles.Size = New System.Drawing.Size(200, 17)
        Me.Liste_libelles.Visible = False
        '
        'TabPageBudget (Collector.46: sale search of MainCatalogue, categories of MainCapitaux)
        '
        Me.TabPageBudget.Controls.Add(Me.Txt_Itm_Lot)
        Me.TabPageBudget.Controls.Add(Me.LAB_STOCK)
        Me.TabPageBudget.Controls.Add(Me.RichTextBox_ARTICLES)
        Me.TabPageBudget.Controls.Add(Me.ChkList_Toutes)
        Me.TabPageBudget.Controls.Add(Me.ChkList_Categories)
        Me.TabPageBudget.Controls.Add(Me.Var_Img)
        Me.TabPageBudget.Controls.Add(Me.Grille_Vente)
        Me.TabPageBudget.Controls.Add(Me.List_images)
        '
        'Txt_Itm_Lot
        '
        Me.Txt_Itm_Lot.Location = New System.Drawing.Point(8, 515)
        Me.Txt_Itm_Lot.Name = "Txt_Itm_Lot"
        Me.Txt_Itm_Lot.Size = New System.Drawing.Size(200, 20)
        '
        'LAB_STOCK
        '
        Me.LAB_STOCK.Location = New System.Drawing.Point(8, 540)
        Me.LAB_STOCK.Name = "LAB_STOCK"
        Me.LAB_STOCK.Size = New System.Drawing.Size(200, 20)
        '
        'RichTextBox_ARTICLES
        '
        Me.RichTextBox_ARTICLES.Location = New System.Drawing.Point(216, 515)
        Me.RichTextBox_ARTICLES.Name = "RichTextBox_ARTICLES"
        Me.RichTextBox_ARTICLES.Size = New System.Drawing.Size(270, 60)
        '
        'ChkList_Toutes (years) / ChkList_Categories
        '
        Me.ChkList_Toutes.Location = New System.Drawing.Point(494, 515)
        Me.ChkList_Toutes.Name = "ChkList_Toutes"
        Me.ChkList_Toutes.Size = New System.Drawing.Size(100, 69)
        Me.ChkList_Categories.Location = New System.Drawing.Point(600, 515)
        Me.ChkList_Categories.Name = "ChkList_Categories"
        Me.ChkList_Categories.Size = New System.Drawing.Size(108, 69)
        '
        'Grille_Vente (Recherche_lots sets its 7 columns)
        '
        Me.Grille_Vente.AllowUserToAddRows = False
        Me.Grille_Vente.Location = New System.Drawing.Point(8, 667)
        Me.Grille_Vente.Name = "Grille_Vente"
        Me.Grille_Vente.Size = New System.Drawing.Size(288, 120)
        '
        'List_images (20 columns: 1 item, 17 folder, 19 the column that shows the preview)
        '
        Me.List_images.AllowUserToAddRows = False
        Me.List_images.ColumnCount = 20
        Me.List_images.Location = New System.Drawing.Point(720, 535)
        Me.List_images.Name = "List_images"
        Me.List_images.Size = New System.Drawing.Size(288, 120)
        '
        'Var_Img (floating preview that List_images_MouseUp places and shows)
        '
        Me.Var_Img.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Var_Img.Location = New System.Drawing.Point(304, 667)
        Me.Var_Img.Name = "Var_Img"
        Me.Var_Img.Size = New System.Drawing.Size(320, 200)
        Me.Var_Img.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Var_Img.TabStop = False
        Me.Var_Img.Visible = False
        ' --- declared in src/Collector*.vb, created by nobody yet ---
        Me.TabPagePartager.Controls.Add(Me.TextBox_Compte_Utilisateur)
        Me.TabPagePartager.Controls.Add(Me.TextBox_Pseudo)
        Me.TabPagePartager.Controls.Add(Me.Label_Téléchargement)
        Me.TabPagePartager.Controls.Add(Me.WebBrowser_PHILAWEB)
        '
        'TextBox_Compte_Utilisateur (account code: names the file sent and received, Collector.65/69)
        '
        Me.TextBox_Compte_Utilisateur.Location = New System.Drawing.Point(8, 560)
        Me.TextBox_Compte_Utilisateur.Name = "TextBox_Compte_Utilisateur"
        Me.TextBox_Compte_Utilisateur.Size = New System.Drawing.Size(200, 20)
        Me.ToolTip_Aide.SetToolTip(Me.TextBox_Compte_Utilisateur, "Code du compte : il nomme la collection envoyée au serveur ou reçue de lui.")
        '
        'TextBox_Pseudo (the user's name written in the header of the collection sent; Collector.53
        'also uses it, Handles TextBox_Pseudo.Leave: create it once)
        '
        Me.TextBox_Pseudo.Location = New System.Drawing.Point(216, 560)
        Me.TextBox_Pseudo.Name = "TextBox_Pseudo"
        Me.TextBox_Pseudo.Size = New System.Drawing.Size(200, 20)
        '
        'Label_Téléchargement (download progress of an update, Collector.45)
        '
        Me.Label_Téléchargement.Location = New System.Drawing.Point(8, 585)
        Me.Label_Téléchargement.Name = "Label_Téléchargement"
        Me.Label_Téléchargement.Size = New System.Drawing.Size(478, 20)
        '
        'WebBrowser_PHILAWEB (web view of the sharing tab: the document of an update)
        '
        Me.WebBrowser_PHILAWEB.Location = New System.Drawing.Point(494, 450)
        Me.WebBrowser_PHILAWEB.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser_PHILAWEB.Name = "WebBrowser_PHILAWEB"
        Me.WebBrowser_PHILAWEB.Size = New System.Drawing.Size(516, 210)
        ' (with the other tooltips; btnEnvoiFTP is shared, declared by the main developer)
        Me.ToolTip_Aide.SetToolTip(Me.btnEnvoiFTP, "Envoie la liste de la collection (et les photos du pays choisi) au serveur.")
        Me.ToolTip_Aide.SetToolTip(Me.DataGridView_BddImages, "Mises à jour proposées par le serveur.")
        CType(Me.Grille_Vente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.List_images, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Var_Img, System.ComponentModel.ISupportInitialize).EndInit()
        '
        'Bouton_Revenus : 42 PASSER_FACTURE_CLICK, the income lines
        '
        Me.Bouton_Revenus.UseVisualStyleBackColor = True
        Me.Bouton_Revenus.Location = New System.Drawing.Point(8, 595)
        Me.Bouton_Revenus.Size = New System.Drawing.Size(120, 23)
        Me.Bouton_Revenus.Name = "Bouton_Revenus"
        Me.Bouton_Revenus.Text = "Revenus"
        Me.TabPageBudget.Controls.Add(Me.Bouton_Revenus)
        '
        'TextBox_SaisieRechActiv : text searched in the activity, product and remark of the lines
        '
        Me.TextBox_SaisieRechActiv.Location = New System.Drawing.Point(136, 596)
        Me.TextBox_SaisieRechActiv.Size = New System.Drawing.Size(248, 20)
        Me.TextBox_SaisieRechActiv.Name = "TextBox_SaisieRechActiv"
        Me.TabPageBudget.Controls.Add(Me.TextBox_SaisieRechActiv)
        '
        'Bouton_RechActiv : 42 PASSER_FACTURE_CLICK, the lines that contain TextBox_SaisieRechActiv (disabled at close by 12)
        '
        Me.Bouton_RechActiv.UseVisualStyleBackColor = True
        Me.Bouton_RechActiv.Location = New System.Drawing.Point(392, 595)
        Me.Bouton_RechActiv.Size = New System.Drawing.Size(120, 23)
        Me.Bouton_RechActiv.Name = "Bouton_RechActiv"
        Me.Bouton_RechActiv.Text = "Rechercher"
        Me.TabPageBudget.Controls.Add(Me.Bouton_RechActiv)
        '
        'ComboBox_Filtrer_Exporter_MC : 44 Btn_Exporter_Click, the export type
        '
        Me.ComboBox_Filtrer_Exporter_MC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Filtrer_Exporter_MC.Items.AddRange(New Object() {"Exporter : Collection", "Exporter : Mancoliste", "Exporter : Dispoliste"})
        Me.ComboBox_Filtrer_Exporter_MC.SelectedIndex = 0
        Me.ComboBox_Filtrer_Exporter_MC.Location = New System.Drawing.Point(386, 954)
        Me.ComboBox_Filtrer_Exporter_MC.Size = New System.Drawing.Size(200, 22)
        Me.ComboBox_Filtrer_Exporter_MC.Name = "ComboBox_Filtrer_Exporter_MC"
        Me.TabPageImport.Controls.Add(Me.ComboBox_Filtrer_Exporter_MC)
        Me.TabPageRetoucher.Controls.Add(Me.bSelectImage)
        Me.TabPageRetoucher.Controls.Add(Me.bSave)
        Me.TabPageRetoucher.Controls.Add(Me.b90)
        Me.TabPageRetoucher.Controls.Add(Me.bRecadrer)
        Me.TabPageRetoucher.Controls.Add(Me.CheckBox_RetAuto)
        Me.TabPageRetoucher.Controls.Add(Me.tbRotation)
        Me.TabPageRetoucher.Controls.Add(Me.TrackBar_Pinceau)
        Me.TabPageRetoucher.Controls.Add(Me.tbCompression)
        '
        'bSelectImage : opens an image to retouch (Collector.49 Btn_Importer_Click)
        '
        Me.bSelectImage.Location = New System.Drawing.Point(616, 8)
        Me.bSelectImage.Size = New System.Drawing.Size(120, 22)
        Me.bSelectImage.Name = "bSelectImage"
        Me.bSelectImage.Text = "Ouvrir une image..."
        '
        'bSave : saves the retouched image as JPEG at tbCompression's quality
        '
        Me.bSave.Location = New System.Drawing.Point(744, 8)
        Me.bSave.Size = New System.Drawing.Size(120, 22)
        Me.bSave.Name = "bSave"
        Me.bSave.Text = "Enregistrer..."
        '
        'b90 : turns the retouched image a quarter turn
        '
        Me.b90.Location = New System.Drawing.Point(872, 8)
        Me.b90.Size = New System.Drawing.Size(136, 22)
        Me.b90.Name = "b90"
        Me.b90.Text = "Rotation 90°"
        '
        'bRecadrer : crops the dark border (tbTolerance)
        '
        Me.bRecadrer.Location = New System.Drawing.Point(616, 32)
        Me.bRecadrer.Size = New System.Drawing.Size(120, 22)
        Me.bRecadrer.Name = "bRecadrer"
        Me.bRecadrer.Text = "Recadrer"
        '
        'CheckBox_RetAuto : frame, crop and frame again after each mouse release on the image
        '
        Me.CheckBox_RetAuto.Location = New System.Drawing.Point(744, 32)
        Me.CheckBox_RetAuto.Size = New System.Drawing.Size(264, 22)
        Me.CheckBox_RetAuto.Name = "CheckBox_RetAuto"
        Me.CheckBox_RetAuto.Text = "Cadre et recadrage au relâcher"
        '
        'tbRotation : rotation in tenths of a degree
        '
        Me.tbRotation.Minimum = -150
        Me.tbRotation.Maximum = 150
        Me.tbRotation.TickFrequency = 10
        Me.tbRotation.Location = New System.Drawing.Point(400, 1160)
        Me.tbRotation.Size = New System.Drawing.Size(300, 45)
        Me.tbRotation.Name = "tbRotation"
        '
        'TrackBar_Pinceau : red-eye brush size (the circle is 8 + value pixels wide on screen)
        '
        Me.TrackBar_Pinceau.Maximum = 40
        Me.TrackBar_Pinceau.Value = 12
        Me.TrackBar_Pinceau.TickFrequency = 5
        Me.TrackBar_Pinceau.Location = New System.Drawing.Point(708, 1160)
        Me.TrackBar_Pinceau.Size = New System.Drawing.Size(200, 45)
        Me.TrackBar_Pinceau.Name = "TrackBar_Pinceau"
        '
        'tbCompression : JPEG quality of the saved image (0 to 100)
        '
        Me.tbCompression.Maximum = 100
        Me.tbCompression.Value = 80
        Me.tbCompression.TickFrequency = 10
        Me.tbCompression.Location = New System.Drawing.Point(616, 590)
        Me.tbCompression.Size = New System.Drawing.Size(264, 45)
        Me.tbCompression.Name = "tbCompression"
        '
        'pbNewImage : an ImageLocation given by the code (an import, a scan) is loaded at once, so the
        'size line that follows measures the file's image (Mono otherwise shows a placeholder first)
        '
        Me.pbNewImage.WaitOnLoad = True
        '
        'Bouton_Texte : 40 CollerTexte_Click, opens or hides the page-layout window (MiseEnPage)
        '
        Me.Bouton_Texte.UseVisualStyleBackColor = True
        Me.Bouton_Texte.Location = New System.Drawing.Point(8, 272)
        Me.Bouton_Texte.Size = New System.Drawing.Size(110, 24)
        Me.Bouton_Texte.Name = "Bouton_Texte"
        Me.Bouton_Texte.Text = "Texte"
        Me.TabPageAlbums.Controls.Add(Me.Bouton_Texte)
        '
        'Bouton_Préface : 62 Ouvre_Edition, the first text of the page (disabled by the window while the title page is listed)
        '
        Me.Bouton_Préface.UseVisualStyleBackColor = True
        Me.Bouton_Préface.Location = New System.Drawing.Point(122, 272)
        Me.Bouton_Préface.Size = New System.Drawing.Size(110, 24)
        Me.Bouton_Préface.Name = "Bouton_Préface"
        Me.Bouton_Préface.Text = "Préface"
        Me.TabPageAlbums.Controls.Add(Me.Bouton_Préface)
        ' The code reads the selected stamps, years and list entries through SelectedItems and
        ' SelectedIndices: several may be chosen at once (catalogue lists and the three lists).
        Me.Liste_Années.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Liste_Timbres.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Liste_Timbres2.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox_Dispoliste.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox_Mancoliste.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        ' Collector.51 tells the list to remove from by the text of the menu item clicked.
        Me.SupprimerDeLaCollectionToolStripMenuItem.Text = Collector.résEtg.Code_Langue(782)
        Me.ToolStripMenuItem6.Text = Collector.résEtg.Code_Langue(828)
        Me.ToolStripMenuItem7.Text = Collector.résEtg.Code_Langue(829)
        ' The 6th character of a stamp's state is the index of its condition in these lists
        ' (Collector.15 and 52): the digits 0 to 9.
        Me.ComboBox_Qualité.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.ComboBox_QualitéDispo.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.ComboBox_QualitéManco.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        ' The rates the value of the chosen entries (54) is computed at, by index: 0 the prices read
        ' in each stamp's description, then 100 %, 2/3, 50 %, 1/3, 10 % and nothing of the ratings.
        Me.ToolStripComboBox1.Items.AddRange(New Object() {"Prix de la description", "100 %", "66 %", "50 %", "33 %", "10 %", "0 %"})
        Me.ToolStripComboBox2.Items.AddRange(New Object() {"Prix de la description", "100 %", "66 %", "50 %", "33 %", "10 %", "0 %"})
        ' The menus that carry the collection jobs (right click): the catalogue's stamps (add a
        ' mint or used copy of the chosen stamps, marks, select all), its years (a copy of every
        ' stamp of the chosen years) and the three lists (remove copies or stamps, doubles to the
        ' Dispoliste, values, marks, invert the selection), one menu shared by the three lists:
        ' each job reads the list the list mode makes active.
        Me.Menu_Catalogue_Timbre.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenu_AjoutNeuf, Me.ToolStripMenu_AjoutOblitéré, Me.ToolStripMenu_Neuf, Me.ToolStripMenu_Oblitéré, Me.ToolStripMenu_Tous})
        Me.Menu_Catalogue_Timbre.Name = "Menu_Catalogue_Timbre"
        Me.Menu_Catalogue_Année.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenu_AnnéeNeuf, Me.ToolStripMenu_AnnéeOblitéré})
        Me.Menu_Catalogue_Année.Name = "Menu_Catalogue_Année"
        Me.Menu_Collection_Timbre.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnleverUnTimbreNeufNToolStripMenuItem, Me.SoustraireUnTimbreOblitéréOblToolStripMenuItem, Me.SupprimerDeLaCollectionToolStripMenuItem, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.DANSLADISPOLISTEToolStripMenuItem, Me.DéplacerLesDoublesNVersLaDispolisteToolStripMenuItem, Me.DéplacerLesDoublesOblVersLaDispolisteToolStripMenuItem, Me.ToolStripComboBox1, Me.AffecterLesPrixÀLaCollectionToolStripMenuItem, Me.ToolStripMenu_Neuf2, Me.ToolStripMenu_Oblitéré2, Me.ToolStripMenu_Inverser})
        Me.Menu_Collection_Timbre.Name = "Menu_Collection_Timbre"
        Me.Liste_Timbres.ContextMenuStrip = Me.Menu_Catalogue_Timbre
        Me.Liste_Années.ContextMenuStrip = Me.Menu_Catalogue_Année
        Me.Liste_Timbres2.ContextMenuStrip = Me.Menu_Collection_Timbre
        Me.ListBox_Mancoliste.ContextMenuStrip = Me.Menu_Collection_Timbre
        Me.ListBox_Dispoliste.ContextMenuStrip = Me.Menu_Collection_Timbre
        Me.ToolStripMenu_AjoutNeuf.Text = "Ajouter un neuf"
        Me.ToolStripMenu_AjoutOblitéré.Text = "Ajouter un oblitéré"
        Me.ToolStripMenu_Neuf.Text = "Neuf"
        Me.ToolStripMenu_Oblitéré.Text = "Oblitéré"
        Me.ToolStripMenu_Tous.Text = "Tout sélectionner"
        Me.ToolStripMenu_AnnéeNeuf.Text = "Ajouter un neuf de chaque timbre"
        Me.ToolStripMenu_AnnéeOblitéré.Text = "Ajouter un oblitéré de chaque timbre"
        Me.EnleverUnTimbreNeufNToolStripMenuItem.Text = "Enlever un timbre neuf"
        Me.SoustraireUnTimbreOblitéréOblToolStripMenuItem.Text = "Soustraire un timbre oblitéré"
        Me.DANSLADISPOLISTEToolStripMenuItem.Text = "Doubles dans la Dispoliste"
        Me.DéplacerLesDoublesNVersLaDispolisteToolStripMenuItem.Text = "Déplacer les doubles neufs vers la Dispoliste"
        Me.DéplacerLesDoublesOblVersLaDispolisteToolStripMenuItem.Text = "Déplacer les doubles oblitérés vers la Dispoliste"
        Me.AffecterLesPrixÀLaCollectionToolStripMenuItem.Text = "Affecter les prix"
        Me.ToolStripMenu_Neuf2.Text = "Neuf"
        Me.ToolStripMenu_Oblitéré2.Text = "Oblitéré"
        Me.ToolStripMenu_Inverser.Text = "Inverser la sélection"
        ' The two comment boxes hold several lines: entering one grows it (Collector.50
        ' Composant_Entrer), leaving it sets it back to 43 (Collector.53); a single-line box keeps
        ' the height of its font.
        Me.Commentaire2TB.Multiline = True
        Me.Commentaire3TB.Multiline = True
        Me.TextBox_Année.Location = New System.Drawing.Point(900, 8)
        Me.TextBox_Année.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_Année.Name = "TextBox_Année"
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_Année)
        Me.TextBox_CoteOblitere.Location = New System.Drawing.Point(900, 34)
        Me.TextBox_CoteOblitere.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_CoteOblitere.Name = "TextBox_CoteOblitere"
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_CoteOblitere)
        Me.TextBox_CoteNeuf.Location = New System.Drawing.Point(900, 60)
        Me.TextBox_CoteNeuf.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_CoteNeuf.Name = "TextBox_CoteNeuf"
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_CoteNeuf)
        Me.TextBox_ValeurCouleur.Location = New System.Drawing.Point(900, 86)
        Me.TextBox_ValeurCouleur.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_ValeurCouleur.Name = "TextBox_ValeurCouleur"
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_ValeurCouleur)
        ' PictureBox_Timbre : the stamp's photo, on the record's first page, in the 325-pixel square
        ' that Collector.15 fits it in; its menu pastes a picture (Collector.63)
        Me.PictureBox_Timbre.Location = New System.Drawing.Point(140, 50)
        Me.PictureBox_Timbre.Size = New System.Drawing.Size(325, 325)
        Me.PictureBox_Timbre.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Timbre.ContextMenuStrip = Me.Picture_ContextMenuStrip
        Me.PictureBox_Timbre.Name = "PictureBox_Timbre"
        Me.TabPage_Fiche.Controls.Add(Me.PictureBox_Timbre)
        Me.TextBox_Description.Location = New System.Drawing.Point(900, 138)
        Me.TextBox_Description.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_Description.Name = "TextBox_Description"
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_Description)
        Me.TextBox_Numero_Timbre.Location = New System.Drawing.Point(900, 164)
        Me.TextBox_Numero_Timbre.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_Numero_Timbre.Name = "TextBox_Numero_Timbre"
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_Numero_Timbre)
        Me.ComboBox_Pays.Location = New System.Drawing.Point(900, 190)
        Me.ComboBox_Pays.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_Pays.Name = "ComboBox_Pays"
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_Pays)
        Me.ComboBox_Lots.Location = New System.Drawing.Point(900, 216)
        Me.ComboBox_Lots.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_Lots.Name = "ComboBox_Lots"
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_Lots)
        Me.ToolStripMenu_Neuf.Name = "ToolStripMenu_Neuf"
        Me.ToolStripMenu_Oblitéré.Name = "ToolStripMenu_Oblitéré"
        Me.ToolStripMenu_AjoutNeuf.Name = "ToolStripMenu_AjoutNeuf"
        Me.ToolStripMenu_AjoutOblitéré.Name = "ToolStripMenu_AjoutOblitéré"
        Me.ToolStripMenu_AnnéeNeuf.Name = "ToolStripMenu_AnnéeNeuf"
        Me.ToolStripMenu_AnnéeOblitéré.Name = "ToolStripMenu_AnnéeOblitéré"
        Me.Picture_ContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Picture_ContextMenuStrip1})
        Me.Picture_ContextMenuStrip.Name = "Picture_ContextMenuStrip"
        Me.Picture_ContextMenuStrip1.Name = "Picture_ContextMenuStrip1"
        Me.Picture_ContextMenuStrip1.Text = "Coller"
        Me.Picture_ContextMenuStrip2.Name = "Picture_ContextMenuStrip2"
        Me.Picture_ContextMenuStrip3.Name = "Picture_ContextMenuStrip3"
        Me.Picture_ContextMenuStrip4.Name = "Picture_ContextMenuStrip4"
        Me.ComboBox_TauxOblitCollec.Location = New System.Drawing.Point(900, 242)
        Me.ComboBox_TauxOblitCollec.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_TauxOblitCollec.Name = "ComboBox_TauxOblitCollec"
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_TauxOblitCollec)
        Me.ComboBox_TauxNeufCollec.Location = New System.Drawing.Point(900, 268)
        Me.ComboBox_TauxNeufCollec.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_TauxNeufCollec.Name = "ComboBox_TauxNeufCollec"
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_TauxNeufCollec)
        Me.CheckBox_TauxCollec.Location = New System.Drawing.Point(900, 8)
        Me.CheckBox_TauxCollec.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox_TauxCollec.Name = "CheckBox_TauxCollec"
        Me.TabPage_Timbre.Controls.Add(Me.CheckBox_TauxCollec)
        Me.ComboBox_TauxOblitDispo.Location = New System.Drawing.Point(900, 34)
        Me.ComboBox_TauxOblitDispo.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_TauxOblitDispo.Name = "ComboBox_TauxOblitDispo"
        Me.TabPage_Timbre.Controls.Add(Me.ComboBox_TauxOblitDispo)
        Me.ComboBox_TauxNeufDispo.Location = New System.Drawing.Point(900, 60)
        Me.ComboBox_TauxNeufDispo.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_TauxNeufDispo.Name = "ComboBox_TauxNeufDispo"
        Me.TabPage_Timbre.Controls.Add(Me.ComboBox_TauxNeufDispo)
        Me.CheckBox_TauxDispo.Location = New System.Drawing.Point(900, 86)
        Me.CheckBox_TauxDispo.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox_TauxDispo.Name = "CheckBox_TauxDispo"
        Me.TabPage_Timbre.Controls.Add(Me.CheckBox_TauxDispo)
        Me.CopierImageToolStripMenuItem.Name = "CopierImageToolStripMenuItem"
        Me.PictureBox_Accueil.Location = New System.Drawing.Point(900, 112)
        Me.PictureBox_Accueil.Size = New System.Drawing.Size(120, 22)
        Me.PictureBox_Accueil.Name = "PictureBox_Accueil"
        Me.TabPage_Timbre.Controls.Add(Me.PictureBox_Accueil)
        Me.DANSLADISPOLISTEToolStripMenuItem.Name = "DANSLADISPOLISTEToolStripMenuItem"
        Me.ComboBox_QualitéManco.Location = New System.Drawing.Point(900, 294)
        Me.ComboBox_QualitéManco.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_QualitéManco.Name = "ComboBox_QualitéManco"
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_QualitéManco)
        Me.ComboBox_NbOblitere1.Location = New System.Drawing.Point(900, 320)
        Me.ComboBox_NbOblitere1.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_NbOblitere1.Name = "ComboBox_NbOblitere1"
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_NbOblitere1)
        Me.ComboBox_NbTotal1.Location = New System.Drawing.Point(900, 346)
        Me.ComboBox_NbTotal1.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_NbTotal1.Name = "ComboBox_NbTotal1"
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_NbTotal1)
        Me.Bouton_Valider_Mancoliste.Location = New System.Drawing.Point(900, 138)
        Me.Bouton_Valider_Mancoliste.Size = New System.Drawing.Size(120, 22)
        Me.Bouton_Valider_Mancoliste.Name = "Bouton_Valider_Mancoliste"
        Me.Bouton_Valider_Mancoliste.Text = "Valider Mancoliste"
        Me.TabPage_Timbre.Controls.Add(Me.Bouton_Valider_Mancoliste)
        Me.ComboBox_NbNeuf.Location = New System.Drawing.Point(900, 372)
        Me.ComboBox_NbNeuf.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_NbNeuf.Name = "ComboBox_NbNeuf"
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_NbNeuf)
        Me.Label_Qté_Collection.Location = New System.Drawing.Point(900, 164)
        Me.Label_Qté_Collection.Size = New System.Drawing.Size(120, 22)
        Me.Label_Qté_Collection.Name = "Label_Qté_Collection"
        Me.TabPage_Timbre.Controls.Add(Me.Label_Qté_Collection)
        Me.Panel_Collection.Location = New System.Drawing.Point(900, 398)
        Me.Panel_Collection.Size = New System.Drawing.Size(120, 22)
        Me.Panel_Collection.Name = "Panel_Collection"
        Me.TabPageCatalogue.Controls.Add(Me.Panel_Collection)
        Me.Panel_Dispoliste.Location = New System.Drawing.Point(900, 424)
        Me.Panel_Dispoliste.Size = New System.Drawing.Size(120, 22)
        Me.Panel_Dispoliste.Name = "Panel_Dispoliste"
        Me.TabPageCatalogue.Controls.Add(Me.Panel_Dispoliste)
        Me.Panel_Mancoliste.Location = New System.Drawing.Point(900, 450)
        Me.Panel_Mancoliste.Size = New System.Drawing.Size(120, 22)
        Me.Panel_Mancoliste.Name = "Panel_Mancoliste"
        Me.TabPageCatalogue.Controls.Add(Me.Panel_Mancoliste)
        Me.ComboBox_NbNeuf2.Location = New System.Drawing.Point(8, 1548)
        Me.ComboBox_NbNeuf2.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_NbNeuf2.Name = "ComboBox_NbNeuf2"
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_NbNeuf2)
        Me.ComboBox_NbNeuf1.Location = New System.Drawing.Point(136, 1548)
        Me.ComboBox_NbNeuf1.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_NbNeuf1.Name = "ComboBox_NbNeuf1"
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_NbNeuf1)
        Me.TextBox_Valeur2.Location = New System.Drawing.Point(264, 1548)
        Me.TextBox_Valeur2.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_Valeur2.Name = "TextBox_Valeur2"
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_Valeur2)
        Me.TextBox_Valeur1.Location = New System.Drawing.Point(392, 1548)
        Me.TextBox_Valeur1.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_Valeur1.Name = "TextBox_Valeur1"
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_Valeur1)
        Me.Label_Qté_Dispoliste.Location = New System.Drawing.Point(900, 190)
        Me.Label_Qté_Dispoliste.Size = New System.Drawing.Size(120, 22)
        Me.Label_Qté_Dispoliste.Name = "Label_Qté_Dispoliste"
        Me.TabPage_Timbre.Controls.Add(Me.Label_Qté_Dispoliste)
        Me.Label_Qté_Mancoliste.Location = New System.Drawing.Point(900, 216)
        Me.Label_Qté_Mancoliste.Size = New System.Drawing.Size(120, 22)
        Me.Label_Qté_Mancoliste.Name = "Label_Qté_Mancoliste"
        Me.TabPage_Timbre.Controls.Add(Me.Label_Qté_Mancoliste)
        Me.CheckBox_TauxManco.Location = New System.Drawing.Point(900, 242)
        Me.CheckBox_TauxManco.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox_TauxManco.Name = "CheckBox_TauxManco"
        Me.TabPage_Timbre.Controls.Add(Me.CheckBox_TauxManco)
        Me.ComboBox_TauxNeufManco.Location = New System.Drawing.Point(900, 268)
        Me.ComboBox_TauxNeufManco.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_TauxNeufManco.Name = "ComboBox_TauxNeufManco"
        Me.TabPage_Timbre.Controls.Add(Me.ComboBox_TauxNeufManco)
        Me.ComboBox_TauxOblitManco.Location = New System.Drawing.Point(900, 294)
        Me.ComboBox_TauxOblitManco.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_TauxOblitManco.Name = "ComboBox_TauxOblitManco"
        Me.TabPage_Timbre.Controls.Add(Me.ComboBox_TauxOblitManco)
        Me.Label_Afficher_Albums.Location = New System.Drawing.Point(594, 954)
        Me.Label_Afficher_Albums.Size = New System.Drawing.Size(120, 22)
        Me.Label_Afficher_Albums.Name = "Label_Afficher_Albums"
        Me.TabPageImport.Controls.Add(Me.Label_Afficher_Albums)
        Me.ToolStripMenu_Neuf2.Name = "ToolStripMenu_Neuf2"
        Me.ToolStripMenu_Oblitéré2.Name = "ToolStripMenu_Oblitéré2"
        Me.Label4.Location = New System.Drawing.Point(416, 1625)
        Me.Label4.Size = New System.Drawing.Size(120, 22)
        Me.Label4.Name = "Label4"
        Me.TabPageAlbums.Controls.Add(Me.Label4)
        Me.ToolStripMenu_Tous.Name = "ToolStripMenu_Tous"
        Me.Bouton_Valider_Collection.Location = New System.Drawing.Point(900, 320)
        Me.Bouton_Valider_Collection.Size = New System.Drawing.Size(120, 22)
        Me.Bouton_Valider_Collection.Name = "Bouton_Valider_Collection"
        Me.Bouton_Valider_Collection.Text = "Valider Collection"
        Me.TabPage_Timbre.Controls.Add(Me.Bouton_Valider_Collection)
        Me.ModifierLePrixDAchatUnitaireToolStripMenuItem.Name = "ModifierLePrixDAchatUnitaireToolStripMenuItem"
        Me.ComboBox_Qualité.Location = New System.Drawing.Point(520, 1548)
        Me.ComboBox_Qualité.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_Qualité.Name = "ComboBox_Qualité"
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_Qualité)
        Me.Bouton_Valider_Dispoliste.Location = New System.Drawing.Point(900, 346)
        Me.Bouton_Valider_Dispoliste.Size = New System.Drawing.Size(120, 22)
        Me.Bouton_Valider_Dispoliste.Name = "Bouton_Valider_Dispoliste"
        Me.Bouton_Valider_Dispoliste.Text = "Valider Dispoliste"
        Me.TabPage_Timbre.Controls.Add(Me.Bouton_Valider_Dispoliste)
        Me.ComboBox_QualitéDispo.Location = New System.Drawing.Point(648, 1548)
        Me.ComboBox_QualitéDispo.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_QualitéDispo.Name = "ComboBox_QualitéDispo"
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_QualitéDispo)
        Me.ComboBox_NbTotal.Location = New System.Drawing.Point(900, 632)
        Me.ComboBox_NbTotal.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_NbTotal.Name = "ComboBox_NbTotal"
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_NbTotal)
        Me.ComboBox_NbOblitere.Location = New System.Drawing.Point(776, 1548)
        Me.ComboBox_NbOblitere.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_NbOblitere.Name = "ComboBox_NbOblitere"
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_NbOblitere)
        Me.ComboBox_NbOblitere2.Location = New System.Drawing.Point(8, 1578)
        Me.ComboBox_NbOblitere2.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_NbOblitere2.Name = "ComboBox_NbOblitere2"
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_NbOblitere2)
        Me.ComboBox_NbTotal2.Location = New System.Drawing.Point(136, 1578)
        Me.ComboBox_NbTotal2.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_NbTotal2.Name = "ComboBox_NbTotal2"
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_NbTotal2)
        Me.CheckBox_LongPays.Location = New System.Drawing.Point(264, 1578)
        Me.CheckBox_LongPays.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox_LongPays.Name = "CheckBox_LongPays"
        Me.TabPageCatalogue.Controls.Add(Me.CheckBox_LongPays)
        Me.TextBox_NbPages.Location = New System.Drawing.Point(96, 1313)
        Me.TextBox_NbPages.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_NbPages.Name = "TextBox_NbPages"
        Me.TabPageRecherches.Controls.Add(Me.TextBox_NbPages)
        Me.Bouton_RechercheBDD.Location = New System.Drawing.Point(224, 1313)
        Me.Bouton_RechercheBDD.Size = New System.Drawing.Size(120, 22)
        Me.Bouton_RechercheBDD.Name = "Bouton_RechercheBDD"
        Me.Bouton_RechercheBDD.Text = "Rechercher"
        Me.TabPageRecherches.Controls.Add(Me.Bouton_RechercheBDD)
        Me.PictureBox1.Location = New System.Drawing.Point(544, 1625)
        Me.PictureBox1.Size = New System.Drawing.Size(120, 22)
        Me.PictureBox1.Name = "PictureBox1"
        Me.TabPageAlbums.Controls.Add(Me.PictureBox1)
        Me.Label1.Location = New System.Drawing.Point(672, 1625)
        Me.Label1.Size = New System.Drawing.Size(120, 22)
        Me.Label1.Name = "Label1"
        Me.TabPageAlbums.Controls.Add(Me.Label1)
        Me.Label9.Location = New System.Drawing.Point(800, 1625)
        Me.Label9.Size = New System.Drawing.Size(120, 22)
        Me.Label9.Name = "Label9"
        Me.TabPageAlbums.Controls.Add(Me.Label9)
        ' TabControl_Fiche : the stamp record's tabs, below the page's content; a double click on
        ' the photo grows it to their size, the next one gives it back 325 wide (Collector.33)
        Me.TabControl_Fiche.Location = New System.Drawing.Point(8, 1700)
        Me.TabControl_Fiche.Size = New System.Drawing.Size(662, 480)
        Me.TabControl_Fiche.Name = "TabControl_Fiche"
        Me.TabControl_Fiche.Controls.Add(Me.TabPage_Fiche)
        Me.TabPage_Fiche.Name = "TabPage_Fiche"
        Me.TabPage_Fiche.Text = "Fiche"
        Me.TabPageCatalogue.Controls.Add(Me.TabControl_Fiche)
        Me.Bouton_Appliquer.Location = New System.Drawing.Point(900, 372)
        Me.Bouton_Appliquer.Size = New System.Drawing.Size(120, 22)
        Me.Bouton_Appliquer.Name = "Bouton_Appliquer"
        Me.Bouton_Appliquer.Text = "Appliquer"
        Me.TabPage_Timbre.Controls.Add(Me.Bouton_Appliquer)
        Me.ComboBox_Album.Location = New System.Drawing.Point(520, 1578)
        Me.ComboBox_Album.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_Album.Name = "ComboBox_Album"
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_Album)
        Me.TextBox_Numero2.Location = New System.Drawing.Point(648, 1578)
        Me.TextBox_Numero2.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_Numero2.Name = "TextBox_Numero2"
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_Numero2)
        Me.ComboBox_Numero3.Location = New System.Drawing.Point(776, 1578)
        Me.ComboBox_Numero3.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_Numero3.Name = "ComboBox_Numero3"
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_Numero3)
        Me.ComboBox_Thème.Location = New System.Drawing.Point(8, 1608)
        Me.ComboBox_Thème.Size = New System.Drawing.Size(120, 22)
        Me.ComboBox_Thème.Name = "ComboBox_Thème"
        Me.TabPageCatalogue.Controls.Add(Me.ComboBox_Thème)
        Me.PictureBox_Possession.Location = New System.Drawing.Point(8, 1753)
        Me.PictureBox_Possession.Size = New System.Drawing.Size(120, 22)
        Me.PictureBox_Possession.Name = "PictureBox_Possession"
        Me.TabPageAlbums.Controls.Add(Me.PictureBox_Possession)
        Me.Label_Photo.Location = New System.Drawing.Point(352, 1313)
        Me.Label_Photo.Size = New System.Drawing.Size(120, 22)
        Me.Label_Photo.Name = "Label_Photo"
        Me.TabPageRecherches.Controls.Add(Me.Label_Photo)
        Me.Panel_Zoom.Location = New System.Drawing.Point(480, 1313)
        Me.Panel_Zoom.Size = New System.Drawing.Size(120, 22)
        Me.Panel_Zoom.Name = "Panel_Zoom"
        Me.TabPageRecherches.Controls.Add(Me.Panel_Zoom)
        ' PictureBox_Pochette : the mount's preview, under the stamp's photo (Collector.33 gives the
        ' photo back the height above it)
        Me.PictureBox_Pochette.Location = New System.Drawing.Point(140, 375)
        Me.PictureBox_Pochette.Size = New System.Drawing.Size(325, 50)
        Me.PictureBox_Pochette.Name = "PictureBox_Pochette"
        Me.TabPage_Fiche.Controls.Add(Me.PictureBox_Pochette)
        Me.Bouton_Image2.Location = New System.Drawing.Point(900, 34)
        Me.Bouton_Image2.Size = New System.Drawing.Size(120, 22)
        Me.Bouton_Image2.Name = "Bouton_Image2"
        Me.Bouton_Image2.Text = "Photo verso"
        Me.TabPageImport.Controls.Add(Me.Bouton_Image2)
        Me.Bouton_Image1.Location = New System.Drawing.Point(900, 60)
        Me.Bouton_Image1.Size = New System.Drawing.Size(120, 22)
        Me.Bouton_Image1.Name = "Bouton_Image1"
        Me.Bouton_Image1.Text = "Photo recto"
        Me.TabPageImport.Controls.Add(Me.Bouton_Image1)
        Me.Bouton_Chemin_Image.Location = New System.Drawing.Point(136, 1753)
        Me.Bouton_Chemin_Image.Size = New System.Drawing.Size(120, 22)
        Me.Bouton_Chemin_Image.Name = "Bouton_Chemin_Image"
        Me.Bouton_Chemin_Image.Text = "Photo du timbre..."
        Me.TabPageAlbums.Controls.Add(Me.Bouton_Chemin_Image)
        Me.Label_Collec_Manco_Dispo.Location = New System.Drawing.Point(136, 1608)
        Me.Label_Collec_Manco_Dispo.Size = New System.Drawing.Size(120, 22)
        Me.Label_Collec_Manco_Dispo.Name = "Label_Collec_Manco_Dispo"
        Me.TabPageCatalogue.Controls.Add(Me.Label_Collec_Manco_Dispo)
        Me.SupprimerDeLaCollectionToolStripMenuItem.Name = "SupprimerDeLaCollectionToolStripMenuItem"
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.Label_Pourcent_Collection.Location = New System.Drawing.Point(900, 398)
        Me.Label_Pourcent_Collection.Size = New System.Drawing.Size(120, 22)
        Me.Label_Pourcent_Collection.Name = "Label_Pourcent_Collection"
        Me.TabPage_Timbre.Controls.Add(Me.Label_Pourcent_Collection)
        Me.TextBox_Valeur.Location = New System.Drawing.Point(264, 1608)
        Me.TextBox_Valeur.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_Valeur.Name = "TextBox_Valeur"
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_Valeur)
        Me.TextBox_Valeur_Sauve.Location = New System.Drawing.Point(392, 1608)
        Me.TextBox_Valeur_Sauve.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_Valeur_Sauve.Name = "TextBox_Valeur_Sauve"
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_Valeur_Sauve)
        Me.TextBox_Qualité_Sauve.Location = New System.Drawing.Point(520, 1608)
        Me.TextBox_Qualité_Sauve.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_Qualité_Sauve.Name = "TextBox_Qualité_Sauve"
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_Qualité_Sauve)
        Me.TextBox_Valeur_Sauve2.Location = New System.Drawing.Point(648, 1608)
        Me.TextBox_Valeur_Sauve2.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_Valeur_Sauve2.Name = "TextBox_Valeur_Sauve2"
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_Valeur_Sauve2)
        Me.TextBox_Qualité_Sauve2.Location = New System.Drawing.Point(776, 1608)
        Me.TextBox_Qualité_Sauve2.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_Qualité_Sauve2.Name = "TextBox_Qualité_Sauve2"
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_Qualité_Sauve2)
        Me.TextBox_Valeur_Sauve1.Location = New System.Drawing.Point(8, 1638)
        Me.TextBox_Valeur_Sauve1.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_Valeur_Sauve1.Name = "TextBox_Valeur_Sauve1"
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_Valeur_Sauve1)
        Me.TextBox_Qualité_Sauve1.Location = New System.Drawing.Point(136, 1638)
        Me.TextBox_Qualité_Sauve1.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_Qualité_Sauve1.Name = "TextBox_Qualité_Sauve1"
        Me.TabPageCatalogue.Controls.Add(Me.TextBox_Qualité_Sauve1)
        Me.Label_Pourcent_Dispoliste.Location = New System.Drawing.Point(900, 424)
        Me.Label_Pourcent_Dispoliste.Size = New System.Drawing.Size(120, 22)
        Me.Label_Pourcent_Dispoliste.Name = "Label_Pourcent_Dispoliste"
        Me.TabPage_Timbre.Controls.Add(Me.Label_Pourcent_Dispoliste)
        Me.Label_Pourcent_Mancoliste.Location = New System.Drawing.Point(900, 450)
        Me.Label_Pourcent_Mancoliste.Size = New System.Drawing.Size(120, 22)
        Me.Label_Pourcent_Mancoliste.Name = "Label_Pourcent_Mancoliste"
        Me.TabPage_Timbre.Controls.Add(Me.Label_Pourcent_Mancoliste)
        Me.CheckBox_Série.Location = New System.Drawing.Point(264, 1638)
        Me.CheckBox_Série.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox_Série.Name = "CheckBox_Série"
        Me.TabPageCatalogue.Controls.Add(Me.CheckBox_Série)
        Me.Label_EtatPays.Location = New System.Drawing.Point(900, 476)
        Me.Label_EtatPays.Size = New System.Drawing.Size(120, 22)
        Me.Label_EtatPays.Name = "Label_EtatPays"
        Me.TabPage_Timbre.Controls.Add(Me.Label_EtatPays)
        Me.Label_Titre_Pays.Location = New System.Drawing.Point(900, 502)
        Me.Label_Titre_Pays.Size = New System.Drawing.Size(120, 22)
        Me.Label_Titre_Pays.Name = "Label_Titre_Pays"
        Me.TabPage_Timbre.Controls.Add(Me.Label_Titre_Pays)
        Me.Label_Nb_Images.Location = New System.Drawing.Point(900, 528)
        Me.Label_Nb_Images.Size = New System.Drawing.Size(120, 22)
        Me.Label_Nb_Images.Name = "Label_Nb_Images"
        Me.TabPage_Timbre.Controls.Add(Me.Label_Nb_Images)
        Me.Label_NbTimbres_Pays.Location = New System.Drawing.Point(900, 554)
        Me.Label_NbTimbres_Pays.Size = New System.Drawing.Size(120, 22)
        Me.Label_NbTimbres_Pays.Name = "Label_NbTimbres_Pays"
        Me.TabPage_Timbre.Controls.Add(Me.Label_NbTimbres_Pays)
        Me.Label_Catal_Collec.Location = New System.Drawing.Point(392, 1638)
        Me.Label_Catal_Collec.Size = New System.Drawing.Size(120, 22)
        Me.Label_Catal_Collec.Name = "Label_Catal_Collec"
        Me.TabPageCatalogue.Controls.Add(Me.Label_Catal_Collec)
        Me.CheckBox_SérieDispo.Location = New System.Drawing.Point(520, 1638)
        Me.CheckBox_SérieDispo.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox_SérieDispo.Name = "CheckBox_SérieDispo"
        Me.TabPageCatalogue.Controls.Add(Me.CheckBox_SérieDispo)
        Me.CheckBox_SérieManco.Location = New System.Drawing.Point(648, 1638)
        Me.CheckBox_SérieManco.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox_SérieManco.Name = "CheckBox_SérieManco"
        Me.TabPageCatalogue.Controls.Add(Me.CheckBox_SérieManco)
        Me.Label19.Location = New System.Drawing.Point(264, 1753)
        Me.Label19.Size = New System.Drawing.Size(120, 22)
        Me.Label19.Name = "Label19"
        Me.TabPageAlbums.Controls.Add(Me.Label19)
        Me.TextBox_DimensionsProposées.Location = New System.Drawing.Point(736, 1313)
        Me.TextBox_DimensionsProposées.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_DimensionsProposées.Name = "TextBox_DimensionsProposées"
        Me.TabPageRecherches.Controls.Add(Me.TextBox_DimensionsProposées)
        Me.Panel_CMD.Location = New System.Drawing.Point(8, 1263)
        Me.Panel_CMD.Size = New System.Drawing.Size(120, 22)
        Me.Panel_CMD.Name = "Panel_CMD"
        Me.TabPageRetoucher.Controls.Add(Me.Panel_CMD)
        Me.Bouton_M.Location = New System.Drawing.Point(776, 1638)
        Me.Bouton_M.Size = New System.Drawing.Size(120, 22)
        Me.Bouton_M.Name = "Bouton_M"
        Me.Bouton_M.Text = "Mancoliste"
        Me.TabPageCatalogue.Controls.Add(Me.Bouton_M)
        Me.Bouton_D.Location = New System.Drawing.Point(8, 1668)
        Me.Bouton_D.Size = New System.Drawing.Size(120, 22)
        Me.Bouton_D.Name = "Bouton_D"
        Me.Bouton_D.Text = "Dispoliste"
        Me.TabPageCatalogue.Controls.Add(Me.Bouton_D)
        Me.Bouton_C.Location = New System.Drawing.Point(1030, 606)
        Me.Bouton_C.Size = New System.Drawing.Size(120, 22)
        Me.Bouton_C.Name = "Bouton_C"
        Me.Bouton_C.Text = "Collection"
        Me.TabPageCatalogue.Controls.Add(Me.Bouton_C)
        Me.Bouton_Précédent.Location = New System.Drawing.Point(900, 580)
        Me.Bouton_Précédent.Size = New System.Drawing.Size(120, 22)
        Me.Bouton_Précédent.Name = "Bouton_Précédent"
        Me.Bouton_Précédent.Text = "Précédent"
        Me.TabPage_Timbre.Controls.Add(Me.Bouton_Précédent)
        Me.Bouton_Suivant.Location = New System.Drawing.Point(900, 8)
        Me.Bouton_Suivant.Size = New System.Drawing.Size(120, 22)
        Me.Bouton_Suivant.Name = "Bouton_Suivant"
        Me.Bouton_Suivant.Text = "Suivant"
        Me.TabPagePartager.Controls.Add(Me.Bouton_Suivant)
        Me.Label_Car_Obs.Location = New System.Drawing.Point(1030, 632)
        Me.Label_Car_Obs.Size = New System.Drawing.Size(120, 22)
        Me.Label_Car_Obs.Name = "Label_Car_Obs"
        Me.TabPageCatalogue.Controls.Add(Me.Label_Car_Obs)
        Me.Label_Car_Desc.Location = New System.Drawing.Point(136, 1668)
        Me.Label_Car_Desc.Size = New System.Drawing.Size(120, 22)
        Me.Label_Car_Desc.Name = "Label_Car_Desc"
        Me.TabPageCatalogue.Controls.Add(Me.Label_Car_Desc)
        Me.EnleverUnTimbreNeufNToolStripMenuItem.Name = "EnleverUnTimbreNeufNToolStripMenuItem"
        Me.SoustraireUnTimbreOblitéréOblToolStripMenuItem.Name = "SoustraireUnTimbreOblitéréOblToolStripMenuItem"
        Me.ToolStripMenu_Inverser.Name = "ToolStripMenu_Inverser"
        Me.CheckBox_Rech_Photos.Location = New System.Drawing.Point(900, 606)
        Me.CheckBox_Rech_Photos.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox_Rech_Photos.Name = "CheckBox_Rech_Photos"
        Me.TabPage_Timbre.Controls.Add(Me.CheckBox_Rech_Photos)
        Me.AffecterLesPrixÀLaCollectionToolStripMenuItem.Name = "AffecterLesPrixÀLaCollectionToolStripMenuItem"
        Me.ToolStripMenuItem36.Name = "ToolStripMenuItem36"
        Me.ToolStripMenuItem36.Text = "Affecter les prix"
        Me.CheckBox_Rechercher.Location = New System.Drawing.Point(900, 632)
        Me.CheckBox_Rechercher.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox_Rechercher.Name = "CheckBox_Rechercher"
        Me.TabPage_Timbre.Controls.Add(Me.CheckBox_Rechercher)
        Me.DéplacerLesDoublesNVersLaDispolisteToolStripMenuItem.Name = "DéplacerLesDoublesNVersLaDispolisteToolStripMenuItem"
        Me.DéplacerLesDoublesOblVersLaDispolisteToolStripMenuItem.Name = "DéplacerLesDoublesOblVersLaDispolisteToolStripMenuItem"
        Me.PictureBox_Avatar.Location = New System.Drawing.Point(1030, 8)
        Me.PictureBox_Avatar.Size = New System.Drawing.Size(120, 22)
        Me.PictureBox_Avatar.Name = "PictureBox_Avatar"
        Me.TabPage_Timbre.Controls.Add(Me.PictureBox_Avatar)
        Me.Label_Compte.Location = New System.Drawing.Point(1030, 34)
        Me.Label_Compte.Size = New System.Drawing.Size(120, 22)
        Me.Label_Compte.Name = "Label_Compte"
        Me.TabPage_Timbre.Controls.Add(Me.Label_Compte)
        Me.ListBox_Catalogues.Location = New System.Drawing.Point(1030, 60)
        Me.ListBox_Catalogues.Size = New System.Drawing.Size(120, 22)
        Me.ListBox_Catalogues.Name = "ListBox_Catalogues"
        Me.TabPage_Timbre.Controls.Add(Me.ListBox_Catalogues)
        Me.ListBox_Articles_Obs32.Location = New System.Drawing.Point(1030, 86)
        Me.ListBox_Articles_Obs32.Size = New System.Drawing.Size(120, 22)
        Me.ListBox_Articles_Obs32.Name = "ListBox_Articles_Obs32"
        Me.TabPage_Timbre.Controls.Add(Me.ListBox_Articles_Obs32)
        Me.Button_ChoixSetup.Location = New System.Drawing.Point(392, 1753)
        Me.Button_ChoixSetup.Size = New System.Drawing.Size(120, 22)
        Me.Button_ChoixSetup.Name = "Button_ChoixSetup"
        Me.TabPageAlbums.Controls.Add(Me.Button_ChoixSetup)
        Me.Label2.Location = New System.Drawing.Point(520, 1753)
        Me.Label2.Size = New System.Drawing.Size(120, 22)
        Me.Label2.Name = "Label2"
        Me.TabPageAlbums.Controls.Add(Me.Label2)
        Me.Label3.Location = New System.Drawing.Point(648, 1753)
        Me.Label3.Size = New System.Drawing.Size(120, 22)
        Me.Label3.Name = "Label3"
        Me.TabPageAlbums.Controls.Add(Me.Label3)
        Me.Label5.Location = New System.Drawing.Point(776, 1753)
        Me.Label5.Size = New System.Drawing.Size(120, 22)
        Me.Label5.Name = "Label5"
        Me.TabPageAlbums.Controls.Add(Me.Label5)
        Me.Label11.Location = New System.Drawing.Point(8, 1783)
        Me.Label11.Size = New System.Drawing.Size(120, 22)
        Me.Label11.Name = "Label11"
        Me.TabPageAlbums.Controls.Add(Me.Label11)
        Me.Label2_3.Location = New System.Drawing.Point(136, 1783)
        Me.Label2_3.Size = New System.Drawing.Size(120, 22)
        Me.Label2_3.Name = "Label2_3"
        Me.TabPageAlbums.Controls.Add(Me.Label2_3)
        Me.Label2_4.Location = New System.Drawing.Point(264, 1783)
        Me.Label2_4.Size = New System.Drawing.Size(120, 22)
        Me.Label2_4.Name = "Label2_4"
        Me.TabPageAlbums.Controls.Add(Me.Label2_4)
        Me.Label3_3.Location = New System.Drawing.Point(392, 1783)
        Me.Label3_3.Size = New System.Drawing.Size(120, 22)
        Me.Label3_3.Name = "Label3_3"
        Me.TabPageAlbums.Controls.Add(Me.Label3_3)
        Me.Label3_4.Location = New System.Drawing.Point(520, 1783)
        Me.Label3_4.Size = New System.Drawing.Size(120, 22)
        Me.Label3_4.Name = "Label3_4"
        Me.TabPageAlbums.Controls.Add(Me.Label3_4)
        Me.Label5_3.Location = New System.Drawing.Point(648, 1783)
        Me.Label5_3.Size = New System.Drawing.Size(120, 22)
        Me.Label5_3.Name = "Label5_3"
        Me.TabPageAlbums.Controls.Add(Me.Label5_3)
        Me.Label6_3.Location = New System.Drawing.Point(776, 1783)
        Me.Label6_3.Size = New System.Drawing.Size(120, 22)
        Me.Label6_3.Name = "Label6_3"
        Me.TabPageAlbums.Controls.Add(Me.Label6_3)
        Me.Label6_4.Location = New System.Drawing.Point(8, 1813)
        Me.Label6_4.Size = New System.Drawing.Size(120, 22)
        Me.Label6_4.Name = "Label6_4"
        Me.TabPageAlbums.Controls.Add(Me.Label6_4)
        Me.Label6_5.Location = New System.Drawing.Point(136, 1813)
        Me.Label6_5.Size = New System.Drawing.Size(120, 22)
        Me.Label6_5.Name = "Label6_5"
        Me.TabPageAlbums.Controls.Add(Me.Label6_5)
        Me.Label18_3.Location = New System.Drawing.Point(264, 1813)
        Me.Label18_3.Size = New System.Drawing.Size(120, 22)
        Me.Label18_3.Name = "Label18_3"
        Me.TabPageAlbums.Controls.Add(Me.Label18_3)
        Me.TabPageAccueil.AutoScroll = True
        Me.TabPageCatalogue.AutoScroll = True
        Me.TabPage_Timbre.AutoScroll = True
        Me.TabPageAlbums.AutoScroll = True
        Me.TabPageRecherches.AutoScroll = True
        Me.TabPageAide.AutoScroll = True
        Me.TabPageBudget.AutoScroll = True
        Me.TabPagePartager.AutoScroll = True
        Me.TabPageRetoucher.AutoScroll = True
        '
        'Collector
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 700)
        Me.Controls.Add(Me.Onglets)
        Me.Controls.Add(Me.Label_ListeTimbresInfoOrigine)
        Me.Name = "Collector"
        Me.Text = "Collector"
        Me.Onglets.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Tirage As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TextBox_DateRetrait As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents TextBox_DateEmission As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Menu_Collection_Timbre As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenu_Neuf2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu_Oblitéré2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu_AjoutNeuf2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu_AjoutOblitéré2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu_Manquant2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComboBox_Dentelure As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_Impression As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_Graveur As System.Windows.Forms.ComboBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ListBox_Pays_Lots As System.Windows.Forms.ListBox
    Friend WithEvents ListBox_Années As System.Windows.Forms.ListBox
    Friend WithEvents ListBox_Recherches As System.Windows.Forms.ListBox
    Friend WithEvents TextBox_Résultat As System.Windows.Forms.TextBox
    Friend WithEvents Bouton_Rechercher As System.Windows.Forms.Button
    Friend WithEvents DataGrid_Listes As System.Windows.Forms.DataGridView
    Friend WithEvents TabPageAlbums As System.Windows.Forms.TabPage
    Friend WithEvents cbPhotos As System.Windows.Forms.CheckBox
    Friend WithEvents cbNumerotation As System.Windows.Forms.CheckBox
    Friend WithEvents Bouton_ImpPage As System.Windows.Forms.Button
    Friend WithEvents cbEncadrement As System.Windows.Forms.CheckBox
    Friend WithEvents ListBox_PagesAlbum As System.Windows.Forms.ListBox
    Friend WithEvents ListBox_PaysAlbum As System.Windows.Forms.ListBox
    Friend WithEvents cbFondNoir As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A TrackBar throws ArgumentOutOfRangeException when Value is set outside Minimum to Maximum.
    ''' The same applies to every TrackBar on this form.
    ''' </summary>
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents cbCadre As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl_Albums As System.Windows.Forms.TabControl
    Friend WithEvents TabPageAlbumVirtuel As System.Windows.Forms.TabPage
    ''' <summary>
    ''' WebBrowser hosts the Internet Explorer engine and must be created and used on an STA thread.
    ''' Without a browser emulation setting or an X-UA-Compatible tag, it renders pages in IE7
    ''' standards mode.
    ''' </summary>
    Friend WithEvents WebBrowser_Pages As System.Windows.Forms.WebBrowser
    Friend WithEvents TabPagePhotos As System.Windows.Forms.TabPage
    Friend WithEvents WebBrowser_Photos As System.Windows.Forms.WebBrowser
    Friend WithEvents ListBox_AnnéesAlbum As System.Windows.Forms.ListBox
    Friend WithEvents Onglets As System.Windows.Forms.TabControl
    Friend WithEvents TabPageImport As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Dessinateur As System.Windows.Forms.ComboBox
    Friend WithEvents WebCDCollector As System.Windows.Forms.WebBrowser
    Friend WithEvents Menu_Grille_Timbre As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripGrille_Afficher As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripGrille_AjoutNeuf As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripGrille_AjoutOblit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbGrille As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox_Cadre As System.Windows.Forms.ComboBox
    Friend WithEvents Bouton_Texte As System.Windows.Forms.Button
    Friend WithEvents cbTextes As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TabPageBudget As System.Windows.Forms.TabPage
    Friend WithEvents DataGrid_Activités As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox_Activités As System.Windows.Forms.ComboBox
    Friend WithEvents Calendrier As System.Windows.Forms.MonthCalendar
    Friend WithEvents ComboBox_Produits As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox_CoteActivité As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Prix As System.Windows.Forms.TextBox
    Friend WithEvents Bouton_SupprActivité As System.Windows.Forms.Button
    Friend WithEvents Bouton_AjoutActivité As System.Windows.Forms.Button
    Friend WithEvents Bouton_ModActivité As System.Windows.Forms.Button
    Friend WithEvents TextBox_ObsActivité As System.Windows.Forms.TextBox
    Friend WithEvents Bouton_ToutVoir As System.Windows.Forms.Button
    Friend WithEvents Bouton_Revenus As System.Windows.Forms.Button
    Friend WithEvents Bouton_Dépenses As System.Windows.Forms.Button
    Friend WithEvents ComboBox_Album2 As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripMenu_Tous As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Inside this class the bare name RichTextBox means this field, not the control type. Any
    ''' other reference to the type must be written in full as System.Windows.Forms.RichTextBox, as
    ''' this declaration does.
    ''' </summary>
    Friend WithEvents RichTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents Bouton_Effacer As System.Windows.Forms.Button
    Friend WithEvents Bouton_Enregistrer As System.Windows.Forms.Button
    Friend WithEvents TabPageRecherches As System.Windows.Forms.TabPage
    Friend WithEvents TabPageAide As System.Windows.Forms.TabPage
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents TabPageAccueil As System.Windows.Forms.TabPage
    Friend WithEvents cbZoom As System.Windows.Forms.CheckBox
    Friend WithEvents Ajouter1NeufDansLaDISPOLISTEToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Ajouter1OblitéréDansLaDISPOLISTEToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupprimerLesTimbresDuCATALOGUEEtDesCOLLECTIONSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Titre_Timbre2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Titre_Année As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Titre_Timbre As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Bouton_Valider_Collection As System.Windows.Forms.Button
    Friend WithEvents SupprimerToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModifierLePrixDAchatUnitaireToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Bouton_Exportmdb As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents TabPagePartager As System.Windows.Forms.TabPage
    ''' <summary>
    ''' ProgressBar.Value must also stay between Minimum and Maximum. A computed step that
    ''' overshoots the last value throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents ProgressBar_Partage As System.Windows.Forms.ProgressBar
    Friend WithEvents Bouton_ImportBdd As System.Windows.Forms.Button
    Friend WithEvents DataGridView_BddImages As System.Windows.Forms.DataGridView
    Friend WithEvents cbCadreExt As System.Windows.Forms.CheckBox
    Friend WithEvents cbTitre As System.Windows.Forms.CheckBox
    Friend WithEvents cbPage As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage_Timbre As System.Windows.Forms.TabPage
    Friend WithEvents WebBrowser_Timbre As System.Windows.Forms.WebBrowser
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox_Vignette As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox_SaisieRechActiv As System.Windows.Forms.TextBox
    Friend WithEvents Bouton_RechActiv As System.Windows.Forms.Button
    Friend WithEvents PictureBox_Drapeau1 As System.Windows.Forms.PictureBox
    Friend WithEvents ComboBox_Fichier As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_Qualité As System.Windows.Forms.ComboBox
    Friend WithEvents Bouton_Valider_Dispoliste As System.Windows.Forms.Button
    Friend WithEvents ComboBox_QualitéDispo As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox_Erreur As System.Windows.Forms.TextBox
    Friend WithEvents Bouton_Feuilleter As System.Windows.Forms.Button
    Friend WithEvents WebBrowser_Diaporama As System.Windows.Forms.WebBrowser
    Friend WithEvents ComboBox_NbTotal As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_NbOblitere As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch controls
    ''' directly. A slow handler freezes the form, and ticks missed while it runs are not queued up.
    ''' </summary>
    Friend WithEvents Timer_3s As System.Windows.Forms.Timer
    Friend WithEvents ComboBox_NbOblitere2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_NbTotal2 As System.Windows.Forms.ComboBox
    Friend WithEvents TrackBar_Durée As System.Windows.Forms.TrackBar
    Friend WithEvents Bouton_Pleinecran As System.Windows.Forms.Button
    Friend WithEvents TabControl_Bdd As System.Windows.Forms.TabControl
    Friend WithEvents Base As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Inside this class the name Collections means this tab page. A partly qualified name such as
    ''' Collections.Generic.List would resolve to the field and fail, so System.Collections must be
    ''' written in full here.
    ''' </summary>
    Friend WithEvents Collections As System.Windows.Forms.TabPage
    Friend WithEvents ProgressBar_Import As System.Windows.Forms.ProgressBar
    Friend WithEvents Bouton_ImportAccess As System.Windows.Forms.Button
    Friend WithEvents Bouton_Vider As System.Windows.Forms.Button
    Friend WithEvents Bouton_Restaurer As System.Windows.Forms.Button
    Friend WithEvents Bouton_Sauvegarde As System.Windows.Forms.Button
    Friend WithEvents TextBox_Sauve As System.Windows.Forms.TextBox
    Friend WithEvents CheckedList_Collections As System.Windows.Forms.CheckedListBox
    Friend WithEvents Bouton_Renommer_Bdd As System.Windows.Forms.Button
    Friend WithEvents CheckedList_Utilisateurs As System.Windows.Forms.CheckedListBox
    Friend WithEvents TextBox_Bdd As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Utilisateur As System.Windows.Forms.TextBox
    Friend WithEvents Bouton_Renommer_Utilisateur As System.Windows.Forms.Button
    Friend WithEvents TabControl_Configuration As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents ComboBox_Polices As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' DirectoryEntry wraps an unmanaged directory object and is IDisposable. It needs a reference
    ''' to the System.DirectoryServices assembly, which is separate from the Windows Forms ones.
    ''' </summary>
    Friend WithEvents DirectoryEntry1 As System.DirectoryServices.DirectoryEntry
    Friend WithEvents ToolTip_Aide As System.Windows.Forms.ToolTip
    Friend WithEvents CheckBox_InfoBulles As System.Windows.Forms.CheckBox
    Friend WithEvents Label_Page As System.Windows.Forms.Label
    Friend WithEvents TabPageRetoucher As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lbFileName As System.Windows.Forms.Label
    Friend WithEvents Label_ImgRetouchée As System.Windows.Forms.Label
    Friend WithEvents pbImage As System.Windows.Forms.PictureBox
    Friend WithEvents pbNewImage As System.Windows.Forms.PictureBox
    Friend WithEvents bSelectImage As System.Windows.Forms.Button
    Friend WithEvents bSave As System.Windows.Forms.Button
    Friend WithEvents tbMarge As System.Windows.Forms.ComboBox
    Friend WithEvents tbTolerance As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents tbRotation As System.Windows.Forms.TrackBar
    Friend WithEvents bRecadrer As System.Windows.Forms.Button
    Friend WithEvents bNoicir As System.Windows.Forms.Button
    Friend WithEvents b90 As System.Windows.Forms.Button
    Friend WithEvents tbCompression As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBar_Pinceau As System.Windows.Forms.TrackBar
    Friend WithEvents Label_DimScan As System.Windows.Forms.Label
    Friend WithEvents Bouton_Scanner As System.Windows.Forms.Button
    Friend WithEvents Réglages_ImageRet As System.Windows.Forms.TrackBar
    Friend WithEvents ComboBoxRet As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox_RetAuto As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox_DPI As System.Windows.Forms.ComboBox
    Friend WithEvents Bouton_Actualiser2 As System.Windows.Forms.Button
    Friend WithEvents CheckBox_LongPays As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Bouton_Exportxls As System.Windows.Forms.Button
    Friend WithEvents TextBox_RechercherGrille As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_NbPages As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Timer_025 As System.Windows.Forms.Timer
    Friend WithEvents Bouton_Préface As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label_Compteur2 As System.Windows.Forms.Label
    Friend WithEvents Bouton_LOGI_Collector As System.Windows.Forms.Button
    Friend WithEvents Bouton_RechercheBDD As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Mise_A_Jour As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Catalogues As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox_Evaluation As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox_Evaluation As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox13 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox15 As System.Windows.Forms.PictureBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Aide As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Images As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Install As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label_Logiciel As System.Windows.Forms.Label
    Friend WithEvents Label_Quitter As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Liste_Timbres2 As System.Windows.Forms.ListBox
    Friend WithEvents TabControl_Fiche As System.Windows.Forms.TabControl
    Friend WithEvents TabPage_Fiche As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Gérer As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Album As System.Windows.Forms.TabPage
    Friend WithEvents Bouton_Appliquer As System.Windows.Forms.Button
    Friend WithEvents ComboBox_Album As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Numero2 As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Numero3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Thème As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox_Possession As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox_Info As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label_Photo As System.Windows.Forms.Label
    Friend WithEvents CheckBox_Loupe As System.Windows.Forms.CheckBox
    Friend WithEvents Panel_Zoom As System.Windows.Forms.Panel
    Friend WithEvents PictureBox_Zoom As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Pochette As System.Windows.Forms.PictureBox
    Friend WithEvents Panel_Images As System.Windows.Forms.Panel
    Friend WithEvents Bouton_Loupe As System.Windows.Forms.Button
    Friend WithEvents Bouton_Image2 As System.Windows.Forms.Button
    Friend WithEvents Bouton_Image1 As System.Windows.Forms.Button
    Friend WithEvents Bouton_Editer As System.Windows.Forms.Button
    Friend WithEvents Label_Patienter As System.Windows.Forms.Label
    Friend WithEvents Bouton_Chemin_Image As System.Windows.Forms.Button
    Friend WithEvents Bouton_ContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AnnulerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListBox_Clés_Collection As System.Windows.Forms.ListBox
    Friend WithEvents ListBox_Clés_Timbres As System.Windows.Forms.ListBox
    Friend WithEvents Label_Collec_Manco_Dispo As System.Windows.Forms.Label
    Friend WithEvents ListBox_Clés_Dispoliste As System.Windows.Forms.ListBox
    Friend WithEvents ListBox_Clés_Mancoliste As System.Windows.Forms.ListBox
    Friend WithEvents ListBox_Dispoliste As System.Windows.Forms.ListBox
    Friend WithEvents ListBox_Mancoliste As System.Windows.Forms.ListBox
    Friend WithEvents SupprimerDeLaCollectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnnulerToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmerToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnnulerToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmerToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnnulerToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmerToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnnulerToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmerToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnnulerToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmerToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnnulerToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmerToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnnulerToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmerToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label_Pourcent_Collection As System.Windows.Forms.Label
    Friend WithEvents PictureBox_Gestion_Catalogue As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox_Valeur As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Valeur_Sauve As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Qualité_Sauve As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Valeur_Sauve2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Qualité_Sauve2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Valeur_Sauve1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Qualité_Sauve1 As System.Windows.Forms.TextBox
    Friend WithEvents Label_Pourcent_Dispoliste As System.Windows.Forms.Label
    Friend WithEvents Label_Pourcent_Mancoliste As System.Windows.Forms.Label
    Friend WithEvents CheckBox_Vendre As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Acheter As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Série As System.Windows.Forms.CheckBox
    Friend WithEvents Label_CoteAnnée_Collection As System.Windows.Forms.Label
    Friend WithEvents Label_CoteTot_Année As System.Windows.Forms.Label
    Friend WithEvents Label_CoteMoyAnnée_Collection As System.Windows.Forms.Label
    Friend WithEvents Label_EtatPays2 As System.Windows.Forms.Label
    Friend WithEvents Label_EtatPays As System.Windows.Forms.Label
    Friend WithEvents Label_NeufOblitérés As System.Windows.Forms.Label
    Friend WithEvents Label_Collection As System.Windows.Forms.Label
    Friend WithEvents Bouton_Statistiques As System.Windows.Forms.Button
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents PictureBox17 As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Titre_Pays As System.Windows.Forms.Label
    Friend WithEvents Label_Nb_Images As System.Windows.Forms.Label
    Friend WithEvents Label_NbTimbres_Pays As System.Windows.Forms.Label
    Friend WithEvents PictureBox23 As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Titre_Année As System.Windows.Forms.Label
    Friend WithEvents Label_Catal_Collec As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_SérieDispo As System.Windows.Forms.CheckBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_SérieManco As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox24 As System.Windows.Forms.PictureBox
    Friend WithEvents Label_NbMancoDispo As System.Windows.Forms.Label
    Friend WithEvents PictureBox16 As System.Windows.Forms.PictureBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Panel_Pochette As System.Windows.Forms.Panel
    Friend WithEvents TextBox_DimensionsProposées As System.Windows.Forms.TextBox
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Panel_Pochette2 As System.Windows.Forms.Panel
    Friend WithEvents Label_ExportXLS2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox25 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label_Poids As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox27 As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Téléchargement As System.Windows.Forms.Label
    Friend WithEvents Bouton_Notes_Perso As System.Windows.Forms.Button
    Friend WithEvents GroupBox_Admin As System.Windows.Forms.GroupBox
    Friend WithEvents Panel_Internet_Info As System.Windows.Forms.Panel
    Friend WithEvents Bouton_Info_Timbres As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox28 As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Aides_Internet As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox29 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox_Aide_Activités As System.Windows.Forms.TextBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Bouton_Retouche As System.Windows.Forms.Button
    Friend WithEvents Panel_Options As System.Windows.Forms.Panel
    Friend WithEvents Panel_Sélections As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents AnnulerToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmerToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComboBox_Page As System.Windows.Forms.ComboBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label_Résolution As System.Windows.Forms.Label
    Friend WithEvents RichTextBox_Observation As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem22 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem29 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem31 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label_Alerte_Pochette As System.Windows.Forms.Label
    Friend WithEvents Label_Patienter2 As System.Windows.Forms.Label
    Friend WithEvents Bouton_ImpRecherche As System.Windows.Forms.Button
    Friend WithEvents TabPage_Afficher As System.Windows.Forms.TabPage
    Friend WithEvents WebBrowser_Aperçu As System.Windows.Forms.WebBrowser
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Bouton_ImpBudget As System.Windows.Forms.Button
    Friend WithEvents Label_Restaurer As System.Windows.Forms.Label
    Friend WithEvents Label_NbTimbres_Année As System.Windows.Forms.Label
    Friend WithEvents Label_Exporter As System.Windows.Forms.Label
    Friend WithEvents Panel_Accueil As System.Windows.Forms.Panel
    Friend WithEvents cbEnCollection As System.Windows.Forms.CheckBox
    Friend WithEvents Label_EtatTousPays As System.Windows.Forms.Label
    Friend WithEvents cB_Valeur_Couleur As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_Maj_Auto As System.Windows.Forms.CheckBox
    Friend WithEvents PictureAlignHautBas As System.Windows.Forms.PictureBox
    Friend WithEvents Label_NeufOblitérésThématiques As System.Windows.Forms.Label
    Friend WithEvents Label_EtatTousThématiques As System.Windows.Forms.Label
    Friend WithEvents Panel_Année_Album As System.Windows.Forms.Panel
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Echelles As System.Windows.Forms.ComboBox
    Friend WithEvents Label_Thématiques As System.Windows.Forms.Label
    Friend WithEvents Label_Années As System.Windows.Forms.Label
    Friend WithEvents Label_Pays As System.Windows.Forms.Label
    Friend WithEvents Label_Timbres As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem32 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem33 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A DataGridViewImageColumn shows a missing-image icon in cells whose value is Nothing, unless
    ''' its cell style's NullValue is set to Nothing.
    ''' </summary>
    Friend WithEvents DataGridViewImageColumn1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn2 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn3 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn4 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn5 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn6 As System.Windows.Forms.DataGridViewImageColumn
    ''' <summary>
    ''' Declared as a Label despite its name, so only Label members exist on it. It has no ReadOnly,
    ''' SelectionStart or AppendText.
    ''' </summary>
    Friend WithEvents TextBox_InfoPartage As System.Windows.Forms.Label
    Friend WithEvents Panel_CMD As System.Windows.Forms.Panel
    Friend WithEvents Bouton_M As System.Windows.Forms.Button
    Friend WithEvents Bouton_D As System.Windows.Forms.Button
    Friend WithEvents Bouton_C As System.Windows.Forms.Button
    Friend WithEvents Bouton_Précédent As System.Windows.Forms.Button
    Friend WithEvents Bouton_Suivant As System.Windows.Forms.Button
    Friend WithEvents DataGridViewImageColumn7 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Bouton_Suivant1 As System.Windows.Forms.Button
    Friend WithEvents Bouton_Précédent1 As System.Windows.Forms.Button
    Friend WithEvents Bouton_Suivant2 As System.Windows.Forms.Button
    Friend WithEvents Bouton_Précédent2 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label_Car_Obs As System.Windows.Forms.Label
    Friend WithEvents Label_Car_Desc As System.Windows.Forms.Label
    Friend WithEvents EnleverUnTimbreNeufNToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem34 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SoustraireUnTimbreOblitéréOblToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu_Rien As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu_Inverser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripGrille_NeufTous As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripGrille_OblitTous As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripGrille_SoustraireNeufTous As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripGrille_SoustraireOblitTous As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CheckBox_Rech_Photos As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents AffecterLesPrixÀLaCollectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripComboBox2 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem36 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label_Gérer_Timbre As System.Windows.Forms.Label
    Friend WithEvents AnnulerToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmerToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnnulerToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmerToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ComboBox_ContextMenuStrip6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComboBox_ContextMenuStrip7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox_Rechercher As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem37 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem38 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem39 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem40 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem41 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem42 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ComboBox_Filtrer_Recherche As System.Windows.Forms.ComboBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents MarquerLesImagesCommepersonnellesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Bouton_Exportcsv As System.Windows.Forms.Button
    Friend WithEvents Clef As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Numero_Timbre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Année As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValeurCouleur As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CoteNeuf As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CoteOblitere As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Prix As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Page As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Position As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Pochette As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NombreTotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NombreOblitere As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Valeur As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Série As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Achat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Vente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Pays As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OBS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Photo_Rechercher As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Lot As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewImageColumn8 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents ComboBox_Rubrique As System.Windows.Forms.ComboBox
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents VoirLaFicheDuTimbreEnCatalogueParPaysToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem43 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DéplacerLesDoublesNVersLaDispolisteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DéplacerLesDoublesOblVersLaDispolisteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox_Avatar As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Compte As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TextBoxAndroidMail As System.Windows.Forms.TextBox
    Friend WithEvents Label_Compteur_Android As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Filtrer_Exporter_MC As System.Windows.Forms.ComboBox
    Friend WithEvents ProgressBar_Android As System.Windows.Forms.ProgressBar
    Friend WithEvents Bouton_IMP_ANDROID As System.Windows.Forms.Button
    Friend WithEvents Bouton_EXP_ANDROID As System.Windows.Forms.Button
    Friend WithEvents ListBox_Catalogues As System.Windows.Forms.ListBox
    Friend WithEvents ListBox_Articles_Obs32 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents ComboBox_Filtrer_Import_Bourse As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridViewImageColumn9 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewTextBoxColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Drapeau As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewTextBoxColumn19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn24 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CatalogsXML As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CheckBox_Hors_Connexion As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' OLE DB allows only one pending transaction per connection. Beginning a second one before
    ''' Commit or Rollback throws InvalidOperationException.
    ''' </summary>
    Public BddTimbres As System.Data.OleDb.OleDbConnection
    Public BddImport As System.Data.OleDb.OleDbConnection
    Public BddExport As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' After Commit or Rollback the transaction is finished and its Connection becomes Nothing.
    ''' Calling either again throws, so the next batch needs a newly begun transaction.
    ''' </summary>
    Public ConnectBddTimbres As System.Data.OleDb.OleDbTransaction
    Public ConnectBddImport As System.Data.OleDb.OleDbTransaction
    ''' <summary>
    ''' A StreamReader opened on a path keeps the file open with read sharing only, until Close or
    ''' Dispose. Until then, writing, moving or deleting that file fails.
    ''' </summary>
    Dim Fichier_Chemin_Utilisateur As System.IO.StreamReader
    Dim Taille As Integer
    Public CptAgrandir As Integer
    Public CptAgrandir1 As Integer
    Public CptTextes As Integer
    Public CptChamp As Integer
    Public CptDos As Integer
    Public CptLoupe As Integer

    Public Dossier_Photo As String
    Public Dossier_JPG As String
    Public Dossier_Import_Retoucher As String
    'Variables relatives aux ETATS
    Dim Etat_Pays As String
    Dim Etat_Année As String
    Dim Etat_Thématique As String
    Dim Etat_Lot As String
    Dim Etat_Classeur As String
    Dim Etat_Page As String
    Dim Etat_Collection As String
    Dim Etat_Timbre As String
    Dim Etat_Ventes As String
    Dim Etat_Achats As String

    'Variables relatives à la page ADMIN
    Dim Sauvegarde_Base As String
    Dim Sauvegarde_Collections As String
    Dim Sauvegarde_Utilisateurs As String


    'Variable générales pour fonctionner l'appli
    ''' <summary>
    ''' La clé du registre du programme : options, critères, dates et réglages.
    ''' </summary>
    Public Const Cle_Application As String = "HKEY_CURRENT_USER\Software\Collector"
    Public Dossier_Appli$
    Dim zg As String, zi As String, zl As String
    Private 꿍꿔 As Object
    Public Choix_Pays As String
    Public Pays_Images As String
    Dim Indexe_Pays As Integer
    Public Choix_Lot As String

    ''' <summary>
    ''' ReadOnly, so it can be set only in a constructor of this class. Otherwise it stays Nothing.
    ''' </summary>
    Private ReadOnly Ligne_Lot_Collection As String

    Public Choix_Lot_Pays As String
    Public Choix_Pays_Lots As String
    Public Choix_Pays_Lots2 As String
    Dim Choix_Année As String

    Dim Indexe_Annee As Integer
    Dim Indexe_Tri As Integer

    ''' <summary>
    ''' With no As clause the field is Object, and the file compiles only with Option Strict Off.
    ''' Every operation on it is bound at run time, so a value of the wrong type fails there with
    ''' InvalidCastException instead of at compile time.
    ''' </summary>
    Public Catal_Collec

    Dim Indexe_page As Integer
    Dim Choix_Cases As String
    Dim Nb_Champ As Integer
    Public Choix_Référence As String
    ''' <summary>
    ''' Keys are held as Double. Every whole number up to 2^53 (9,007,199,254,740,992) is exact, so
    ''' a key such as 4512 compares equal whether it was read as Integer or as Double. A key that
    ''' went through division or a decimal string may not compare equal.
    ''' </summary>
    Public Clef_Select As Double
    Public Clef_Lue As Double
    Public Clef_Lue2 As Double

    Public ClefDeplacement As Double

    '-------------------------VARIABLES TEXTES PAYS-------------------------
    Public Choix_Texte As String
    '----------------------------------------------------------------------

    Dim CoteNeufLue As Double
    Dim CoteObliLue As Double
    Dim cote_neuf As Double
    Dim cote_Oblit As Double
    ''' <summary>
    ''' Dividing a Double by a zero count does not throw. 0 / 0 gives NaN and 12.5 / 0 gives
    ''' positive Infinity, and either one carries into every later sum, so a zero count has to be
    ''' caught before the division.
    ''' </summary>
    Dim Cote_Moy_Collection As Double
    Dim Total_Moy_Collection As Double
    ''' <summary>
    ''' Counts held as Double stay exact for whole numbers up to 2^53, so comparing them with =
    ''' holds as long as only whole numbers are added.
    ''' </summary>
    Dim Nb_global_Collection As Double
    Dim Prix_Collection As Double
    Dim Quantité As Double
    Dim Total As Double
    Dim CoteNeufLue2 As Double
    Dim CoteOblitereLue2 As Double
    Dim Cote_Catalogue_Collection As Double
    Dim Cote_Double_Collection As Double
    ''' <summary>
    ''' Sums of prices held as Double are binary fractions. For example, 0.1 + 0.2 gives
    ''' 0.30000000000000004, so totals need rounding before display or an equality test.
    ''' </summary>
    Dim Somme_CoteCollec_Etat As Double

    '---------------VOIR IMAGES RECMOD-----------------
    Public Erreur As Integer
    Dim Verif_Pays As Boolean
    Dim Thumb As Boolean
    Dim Verif_Valeur As Boolean
    Dim Verif_Catalogue As Boolean
    Dim Pays_Choisi As Boolean
    Dim Vignettes As Boolean
    Dim Manco_Dispo As Boolean
    Dim Manco As Boolean
    Dim Dispo As Boolean
    Dim Verif_Ok As Boolean
    Dim Verif_Enrg As Boolean

    Dim Chemin_Pochette As Object
    Dim Titre_Cellule As Object

    ''' <summary>
    ''' Each Bitmap holds a GDI+ handle until it is disposed. A bitmap built from a file name also
    ''' keeps that file locked. Assigning a new bitmap without disposing the old one leaves both the
    ''' memory and the lock to the finalizer.
    ''' </summary>
    Dim ImageM As System.Drawing.Bitmap
    Dim ImageThumbCopier As System.Drawing.Bitmap
    Dim ImageCopier As System.Drawing.Bitmap

    Public LCadre As Integer
    Public HCadre As Integer

    Public Nb_Images As Integer
    Public Nb_ImagesTotal As Integer

    '-------------------------COMPTAGE TIMBRES-----------------------------
    Dim Somme_EchangeCollec_Etat As Object
    Dim Somme_EchangeCatalCollec_Etat As Object
    Dim Somme_NombreNeufCollec_Etat As Object
    Dim Somme_NombreOblitéreCollec_Etat As Object
    Dim Somme_ValeurCollec_Etat As Object
    Dim Somme_ValeurCollecTotal_Etat As Object
    Dim Somme_CoteCatalCollec_Etat As Object
    Dim Somme_TotalCollec_Etat As Object
    Dim Somme_CoteProprCollec_Etat As Object
    Dim Somme_TotalCollec_Etat_Annee As Object
    Dim Somme_TotalCatalCollec_Etat_Annee As Object
    Dim Somme_CoteMoyenneAnneeCollec_Etat As Object
    Dim Somme_CoteProprMoyenneAnneeCollec_Etat As Object
    Dim Somme_CoteCollec_Etat_Pays As Object
    Dim Somme_CoteProprCollec_Etat_Pays As Object
    Dim Somme_CoteMoyenneAnneeCollec_Etat_Pays As Object
    Dim Somme_CoteProprMoyenneAnneeCollec_Etat_Pays As Object
    Dim Somme_CoteProprCollec_Etat_Annee As Object
    Dim ChoixAnnée_Etat As System.Object
    Dim Titre_Cellule_Manco As Object
    Dim Titre_Cellule_Dispo As Object
    Dim Colonne_Collection As Object
    Dim StrCommande0 As Object
    Dim StrCommande1 As Object
    Dim StrCommande2 As Object

    Dim Couleur As Integer
    Dim TexteCollection As String
    ''' <summary>
    ''' The same constructor-only rule as Ligne_Lot_Collection, with Nothing as the value otherwise.
    ''' </summary>
    Private ReadOnly Title_Recu_Alb As Object
    Private ReadOnly Page_Facteur As Object

    Public Copie_Temp As String
    Public Texte_Temp2 As String
    Public Texte_Temp3 As String
    Public Texte_Temp5 As String
    Public Texte_Temp6 As String
    Public Texte_Temp7 As String
    Public TexteAlbum_Temp As String
    Public TEXTE_Album As String
    Public SéparateurMonétaire As String

    '------------------------------BUDGET-------------------------------------
    Dim NbTimbresAnnéeCollecOblitéré As Integer
    Dim NbTimbresAnnéeCollecNeuf As Integer
    Dim NbTimbresAnnéeCollec As Integer

    '-------------------CALCUL CATALOGUE COLLECTION---------------------------
    Dim NbTimbresCatalCollecNeuf As Integer
    ''' <summary>
    ''' Integer counts stop at 2,147,483,647. VB checks integer overflow by default, so going past
    ''' that limit throws OverflowException.
    ''' </summary>
    Dim NbTimbresCatalCollecOblitéré As Integer
    Dim NbTimbresCatalCollec As Integer
    Dim Zoom_Image1 As Integer
    Dim Zoom_Image2 As Integer
    Dim StrPas As Integer
    Dim StrBoucle As Integer

    Dim Largeur_Image As Double
    Dim Hauteur_Image As Double
    Dim Taille_Police As Double
    Dim Fichier As Object
    Dim Fichier1 As Object
    Dim Format_Imprimer As System.Drawing.RectangleF
    Dim Coordonnées As System.Drawing.Point
    Dim RechCoteur As System.Drawing.Point
    Dim Compteur_Possédé As Integer
    Private ReadOnly Colonne_Pays As Object
    Private ReadOnly Colonne_Année As Object
    Private ReadOnly Colonne_Lot As Object
    Dim Position_1 As Double
    Dim Position_2 As Double
    Dim CodeLangue As Integer
    ''' <summary>
    ''' An Image from Image.FromFile locks its file until Dispose, the same as the Bitmap fields.
    ''' </summary>
    Dim Image_Recherche As System.Drawing.Image
    ''' <summary>
    ''' A Graphics must be disposed when drawing ends. One made with Graphics.FromImage is tied to
    ''' that image and must not be used after the image is disposed.
    ''' </summary>
    Dim Graphique As System.Drawing.Graphics
    Dim Chemin_Image_Recherche As Boolean
    Dim CompteurRechImage As Boolean
    ''' <summary>
    ''' Starts at 0, which is a valid index for the first item. A ListBox reports -1, not 0, when
    ''' nothing is selected.
    ''' </summary>
    Public Ancien_Index_Pays_Album As Integer
    Public Ancien_Index_Page_Album As Integer
    Public Ancien_Index_Année_Album As Integer
    Public Ancien_Index_Classeur_Album As Integer
    Public Ancien_Index_Recherche As Integer
    Public Ancien_Index_TabPageAlbums As Integer
    Dim Taille_Collection As Integer
    Dim Music As Integer

    Dim Case_Vide As Object
    Dim Cellule_Dispo_Sauve As Object
    Dim Cellule_Manco_Sauve As Object
    Dim Cellule_Collec_Sauve As Object
    Dim Cellule_Dispo As Object
    Dim Cellule_Manco As Object
    Dim Cellule_Collec As Object
    Dim Titre_Cellule_Collec As Object
    Dim Couleur_Image As System.Drawing.Bitmap
    Dim Couleur_Image_Dos As System.Drawing.Bitmap
    Dim Taille_Image As Double
    ''' <summary>
    ''' A ReadOnly field with no initializer can be assigned only in a constructor of this class.
    ''' Until then it holds Color.Empty, whose alpha is 0, so it draws as fully transparent.
    ''' </summary>
    Private ReadOnly ConfigGrise As System.Drawing.Color
    Dim Total_Prix As Double
    Dim Nombre_Lignes As Integer
    Public StatusMEP As String
    Public DeplacerWeb As Boolean
    Public Host_Name_ftp As String
    Public Site_ftp As String = Outils.Parametres.GetSiteFtp()

    Public SauvePaysLotAlbum As String
    ''' <summary>
    ''' The As clause covers both names, so Vignettes_Htm and Article_Vignette are both Object.
    ''' </summary>
    Dim Vignettes_Htm, Article_Vignette As Object
    Dim Article_Image_Brut() As Object
    Dim Article_Possede() As Object
    Dim Article_Image_Possede() As Object
    Dim Article_Image_Vignette() As Object
    Private ReadOnly Titre_Page As Object
    Dim Clef_Total_Prix As Double
    ''' <summary>
    ''' In VB.NET the As clause covers every name in the list, so NbMancoAchat is a Double too, not
    ''' an Object as it would be in VB6.
    ''' </summary>
    Dim NbMancoAchat, NbDoublonVendre As Double
    Dim Ligne_ModifsBDD As Double
    Dim Chemin_Photo As String
    Dim Images_Thumb As String
    Dim Images_Timbres As String
    Dim Images_Install As String
    Dim FichierBis As String
    Dim FichierTer As String
    Private ReadOnly Colonne_Neuf As Object
    Private ReadOnly Colonne_Oblitéré As Object
    Private ReadOnly Colonne_Valeur As Object
    Private ReadOnly Colonne_Qualité As Object
    Dim Demi_Largeur_Impression As Double
    Private ReadOnly Couleur_Fond_Blanche As System.Drawing.Color
    Private ReadOnly CouleurTexteRouge As System.Drawing.Color
    Private ReadOnly CouleurTexteBleu As System.Drawing.Color
    Private ReadOnly CouleurTNB As System.Drawing.Color
    Private ReadOnly CouleurTOB As System.Drawing.Color
    Dim Orientation As String

    Dim New_Page_Album2 As Object
    Dim Page_Album_Départ As Object
    Dim Page_Album_Fin As Object

    Public PointAlbum As System.Drawing.Point
    Dim Impression_Recherche As Boolean
    ''' <summary>
    ''' The As clause covers both names, so both counters are Integer.
    ''' </summary>
    Dim Décompteur_Parcours_Page, Déclencheur_Parcours_Page As Integer
    Dim Page_Départ_Impression As Integer
    Dim Texte_Recherche As String
    Dim Texte_Impression As String
    Dim Impression_Album As Boolean
    ''' <summary>
    ''' The default value 0 matches no MsgBoxResult member, since Ok is 1, so only a specific result
    ''' can be tested for.
    ''' </summary>
    Dim Reponse As Microsoft.VisualBasic.MsgBoxResult
    Dim Présence As Integer
    Dim Verif_Présence(,) As String
    Dim Texte_Présence As String
    Public Composant_Actif As String
    Dim Info_Version As Boolean
    Dim CompteurEvaluationDemarrage As Integer
    Dim Compteur_Position_Recup As Integer
    ''' <summary>
    ''' Held as text, so turning it into a date depends on the current culture unless a fixed format
    ''' is given. For example, "03/04" reads as 3 April on one machine and 4 March on another.
    ''' </summary>
    Public Date_Limite_Licence As String
    Public Ne_Pas_Archiver As Boolean
    ''' <summary>
    ''' A Single keeps about 7 significant digits, and CInt rounds halves to even, so 2.5 becomes 2
    ''' and 3.5 becomes 4.
    ''' </summary>
    Dim BarreIncrement As Single
    Dim Date_Licence_Caduque As String
    Dim Date_Limite_Licence_Renouvellement As Object
    Dim Sauve_Compteur_Recup As Object
    Public PingFTP As Boolean
    Public PingBeltebex As Boolean

End Class
