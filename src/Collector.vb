<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Disposing this container disposes every component added to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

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
        Me.TabPageAccueil.Name = "TabPageAccueil"
        Me.TabPageAccueil.TabIndex = 0
        Me.TabPageAccueil.Text = "Accueil"
        Me.TabPageAccueil.UseVisualStyleBackColor = True
        '
        'TabPageCatalogue
        '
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
        Me.TabPageAlbums.Name = "TabPageAlbums"
        Me.TabPageAlbums.TabIndex = 3
        Me.TabPageAlbums.Text = "Albums"
        Me.TabPageAlbums.UseVisualStyleBackColor = True
        '
        'TabPageRecherches
        '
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
        Me.TabPageBudget.Name = "TabPageBudget"
        Me.TabPageBudget.TabIndex = 6
        Me.TabPageBudget.Text = "Budget"
        Me.TabPageBudget.UseVisualStyleBackColor = True
        '
        'TabPagePartager
        '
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
        Me.TabPageImport.Name = "TabPageImport"
        Me.TabPageImport.TabIndex = 9
        Me.TabPageImport.Text = "Bases de données"
        Me.TabPageImport.UseVisualStyleBackColor = True
        '
        'Label_ExportMC
        '
        Me.Label_ExportMC.AutoSize = True
        Me.Label_ExportMC.Location = New System.Drawing.Point(8, 8)
        Me.Label_ExportMC.Name = "Label_ExportMC"
        Me.Label_ExportMC.TabIndex = 0
        '
        'Collector
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 700)
        Me.Controls.Add(Me.Onglets)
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
    Public Site_ftp As String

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
