Partial Class MiseEnPage
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MiseEnPage))
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.OrigineImport = New System.Windows.Forms.ListBox()
        Me.SelectImport = New System.Windows.Forms.ListBox()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.Button57 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.OrdreEnreg = New System.Windows.Forms.ComboBox()
        Me.OrdreImport = New System.Windows.Forms.ComboBox()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.CheckBox50 = New System.Windows.Forms.CheckBox()
        Me.CheckBox54 = New System.Windows.Forms.CheckBox()
        Me.CheckBox57 = New System.Windows.Forms.CheckBox()
        Me.GroupeEnreg = New System.Windows.Forms.ListBox()
        Me.CompressedCheck = New System.Windows.Forms.Button()
        Me.Button58 = New System.Windows.Forms.Button()
        Me.Button61 = New System.Windows.Forms.Button()
        Me.AliasImport = New System.Windows.Forms.PictureBox()
        Me.LiaisonAnnuaire = New System.Windows.Forms.PictureBox()
        Me.DossierImport = New System.Windows.Forms.PictureBox()
        Me.AliasEnreg = New System.Windows.Forms.PictureBox()
        Me.PwdImport = New System.Windows.Forms.PictureBox()
        Me.DossierEnreg = New System.Windows.Forms.PictureBox()
        Me.LibImport = New System.Windows.Forms.PictureBox()
        Me.LibEnreg = New System.Windows.Forms.PictureBox()
        Me.FirtsPage = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.PictureBox()
        Me.Close_x = New System.Windows.Forms.Label()
        Me.Format_y = New System.Windows.Forms.PictureBox()
        Me.CompressedCheck_x = New System.Windows.Forms.CheckBox()
        Me.Format_x = New System.Windows.Forms.CheckBox()
        Me.Mode_x = New System.Windows.Forms.CheckBox()
        CType(Me.AliasImport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LiaisonAnnuaire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DossierImport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AliasEnreg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PwdImport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DossierEnreg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LibImport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LibEnreg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FirtsPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Format_y, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label61
        '
        Me.Label61.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label61.AutoSize = True
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Font = New System.Drawing.Font(FONTETIQUETTE, 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label61.Location = New System.Drawing.Point(366, 153)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(25, 14)
        Me.Label61.TabIndex = 73
        Me.Label61.Text = "Alias"
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font(FONTETIQUETTE, 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(510, 153)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 14)
        Me.Label12.TabIndex = 72
        Me.Label12.Text = "Passe"
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font(FONTETIQUETTE, 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(244, 39)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 14)
        Me.Label9.TabIndex = 71
        Me.Label9.Text = "Libellé"
        '
        'TextBox5
        '
        Me.TextBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox5.BackColor = System.Drawing.Color.LemonChiffon
        Me.TextBox5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox5.Font = New System.Drawing.Font(FONTETIQUETTE, 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox5.ForeColor = System.Drawing.Color.Maroon
        Me.TextBox5.Location = New System.Drawing.Point(56, 160)
        Me.TextBox5.MaxLength = 50
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(64, 18)
        Me.TextBox5.TabIndex = 74
        Me.TextBox5.TabStop = False
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox5.Visible = False
        '
        'OrigineImport
        '
        Me.OrigineImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OrigineImport.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.OrigineImport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.OrigineImport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OrigineImport.Font = New System.Drawing.Font(FONTETIQUETTE, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OrigineImport.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.OrigineImport.FormattingEnabled = True
        Me.OrigineImport.Location = New System.Drawing.Point(6, 39)
        Me.OrigineImport.Name = "OrigineImport"
        Me.OrigineImport.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.OrigineImport.Size = New System.Drawing.Size(90, 132)
        Me.OrigineImport.TabIndex = 1
        '
        'SelectImport
        '
        Me.SelectImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SelectImport.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.SelectImport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SelectImport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SelectImport.Font = New System.Drawing.Font(FONTETIQUETTE, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectImport.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SelectImport.FormattingEnabled = True
        Me.SelectImport.Location = New System.Drawing.Point(102, 39)
        Me.SelectImport.Name = "SelectImport"
        Me.SelectImport.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.SelectImport.Size = New System.Drawing.Size(75, 132)
        Me.SelectImport.TabIndex = 2
        '
        'TextBox28
        '
        Me.TextBox28.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox28.BackColor = System.Drawing.Color.Ivory
        Me.TextBox28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox28.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox28.Font = New System.Drawing.Font(FONTETIQUETTE, 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextBox28.Location = New System.Drawing.Point(226, 83)
        Me.TextBox28.MaxLength = 50
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(90, 22)
        Me.TextBox28.TabIndex = 4
        Me.TextBox28.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button57
        '
        Me.Button57.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button57.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button57.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button57.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button57.Font = New System.Drawing.Font(FONTETIQUETTE, 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button57.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button57.Location = New System.Drawing.Point(731, 14)
        Me.Button57.Name = "Button57"
        Me.Button57.Size = New System.Drawing.Size(96, 30)
        Me.Button57.TabIndex = 12
        Me.Button57.Text = "Consulter"
        Me.Button57.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.BackColor = System.Drawing.Color.Ivory
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox1.Enabled = False
        Me.TextBox1.Font = New System.Drawing.Font(FONTETIQUETTE, 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextBox1.Location = New System.Drawing.Point(226, 57)
        Me.TextBox1.MaxLength = 50
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(90, 22)
        Me.TextBox1.TabIndex = 3
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'OrdreEnreg
        '
        Me.OrdreEnreg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OrdreEnreg.BackColor = System.Drawing.Color.Ivory
        Me.OrdreEnreg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OrdreEnreg.Font = New System.Drawing.Font(FONTETIQUETTE, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OrdreEnreg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.OrdreEnreg.FormattingEnabled = True
        Me.OrdreEnreg.Items.AddRange(New Object() {"Ascendant", "Descendant", "Date creation Asc", "Date creation Dsc", "Via Mode Opé Asc", "Via Mode Opé Dsc", "Via Format Asc", "Via Format Dsc", "Case cochée"})
        Me.OrdreEnreg.Location = New System.Drawing.Point(421, 151)
        Me.OrdreEnreg.MaxLength = 50
        Me.OrdreEnreg.Name = "OrdreEnreg"
        Me.OrdreEnreg.Size = New System.Drawing.Size(60, 21)
        Me.OrdreEnreg.TabIndex = 5
        Me.OrdreEnreg.Text = "Via Mode Opé Asc"
        '
        'OrdreImport
        '
        Me.OrdreImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OrdreImport.BackColor = System.Drawing.Color.Ivory
        Me.OrdreImport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OrdreImport.Font = New System.Drawing.Font(FONTETIQUETTE, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OrdreImport.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.OrdreImport.FormattingEnabled = True
        Me.OrdreImport.Items.AddRange(New Object() {"Fichiers", "Répertoires", "Collections", "Images Scans", "Annotations", "Fichiers Joints", "Types fichier", "Téléchargements", "Recherches", "Importations", "Sauvegardes"})
        Me.OrdreImport.Location = New System.Drawing.Point(568, 151)
        Me.OrdreImport.MaxLength = 50
        Me.OrdreImport.Name = "OrdreImport"
        Me.OrdreImport.Size = New System.Drawing.Size(60, 21)
        Me.OrdreImport.TabIndex = 6
        Me.OrdreImport.Text = "Images Scans"
        '
        'TextBox19
        '
        Me.TextBox19.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox19.BackColor = System.Drawing.Color.LemonChiffon
        Me.TextBox19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox19.Font = New System.Drawing.Font(FONTETIQUETTE, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox19.ForeColor = System.Drawing.Color.Black
        Me.TextBox19.Location = New System.Drawing.Point(369, 14)
        Me.TextBox19.MaxLength = 255
        Me.TextBox19.Multiline = True
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox19.Size = New System.Drawing.Size(269, 90)
        Me.TextBox19.TabIndex = 7
        '
        'CheckBox50
        '
        Me.CheckBox50.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBox50.AutoSize = True
        Me.CheckBox50.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox50.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckBox50.Font = New System.Drawing.Font(FONTETIQUETTE, 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox50.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CheckBox50.Location = New System.Drawing.Point(568, 111)
        Me.CheckBox50.Name = "CheckBox50"
        Me.CheckBox50.Size = New System.Drawing.Size(66, 17)
        Me.CheckBox50.TabIndex = 10
        Me.CheckBox50.Text = "Affichage"
        Me.CheckBox50.UseVisualStyleBackColor = False
        '
        'CheckBox54
        '
        Me.CheckBox54.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBox54.AutoSize = True
        Me.CheckBox54.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox54.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckBox54.Font = New System.Drawing.Font(FONTETIQUETTE, 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox54.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CheckBox54.Location = New System.Drawing.Point(467, 111)
        Me.CheckBox54.Name = "CheckBox54"
        Me.CheckBox54.Size = New System.Drawing.Size(62, 17)
        Me.CheckBox54.TabIndex = 9
        Me.CheckBox54.Text = "Annuler"
        Me.CheckBox54.UseVisualStyleBackColor = False
        '
        'CheckBox57
        '
        Me.CheckBox57.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBox57.AutoSize = True
        Me.CheckBox57.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox57.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckBox57.Font = New System.Drawing.Font(FONTETIQUETTE, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox57.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CheckBox57.Location = New System.Drawing.Point(369, 111)
        Me.CheckBox57.Name = "CheckBox57"
        Me.CheckBox57.Size = New System.Drawing.Size(52, 17)
        Me.CheckBox57.TabIndex = 8
        Me.CheckBox57.Text = "Retour"
        Me.CheckBox57.UseVisualStyleBackColor = False
        '
        'GroupeEnreg
        '
        Me.GroupeEnreg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupeEnreg.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.GroupeEnreg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GroupeEnreg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GroupeEnreg.Font = New System.Drawing.Font(FONTETIQUETTE, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupeEnreg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GroupeEnreg.FormattingEnabled = True
        Me.GroupeEnreg.Items.AddRange(New Object() {"Formats", "Mode opératoire", "Collections", "Fichiers", "Fichiers lus", "Fichiers traités", "Selection Trait", "Apparitions", "Fich joints", "LiensURL", "Annotations textes", "Annotations image", "Coordonnées", "Téléchargements", "Recherches"})
        Me.GroupeEnreg.Location = New System.Drawing.Point(646, 14)
        Me.GroupeEnreg.Name = "GroupeEnreg"
        Me.GroupeEnreg.Size = New System.Drawing.Size(80, 158)
        Me.GroupeEnreg.TabIndex = 11
        '
        'CompressedCheck
        '
        Me.CompressedCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CompressedCheck.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CompressedCheck.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CompressedCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CompressedCheck.Font = New System.Drawing.Font(FONTETIQUETTE, 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CompressedCheck.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CompressedCheck.Location = New System.Drawing.Point(731, 57)
        Me.CompressedCheck.Name = "CompressedCheck"
        Me.CompressedCheck.Size = New System.Drawing.Size(96, 30)
        Me.CompressedCheck.TabIndex = 13
        Me.CompressedCheck.Text = "Zippage" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Dézippage"
        Me.CompressedCheck.UseVisualStyleBackColor = True
        '
        'Button58
        '
        Me.Button58.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button58.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button58.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button58.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button58.Font = New System.Drawing.Font(FONTETIQUETTE, 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button58.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button58.Location = New System.Drawing.Point(731, 99)
        Me.Button58.Name = "Button58"
        Me.Button58.Size = New System.Drawing.Size(96, 30)
        Me.Button58.TabIndex = 14
        Me.Button58.Text = "Effacement"
        Me.Button58.UseVisualStyleBackColor = True
        '
        'Button61
        '
        Me.Button61.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button61.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button61.Enabled = False
        Me.Button61.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button61.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button61.Font = New System.Drawing.Font(FONTETIQUETTE, 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button61.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button61.Location = New System.Drawing.Point(731, 142)
        Me.Button61.Name = "Button61"
        Me.Button61.Size = New System.Drawing.Size(96, 30)
        Me.Button61.TabIndex = 15
        Me.Button61.Text = "Enregistrer"
        Me.Button61.UseVisualStyleBackColor = True
        '
        'AliasImport
        '
        Me.AliasImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AliasImport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AliasImport.Image = Global.Collector.My.Resources.Resources.librairie_vide
        Me.AliasImport.Location = New System.Drawing.Point(325, 152)
        Me.AliasImport.Name = "AliasImport"
        Me.AliasImport.Size = New System.Drawing.Size(20, 20)
        Me.AliasImport.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.AliasImport.TabIndex = 100
        Me.AliasImport.TabStop = False
        '
        'LiaisonAnnuaire
        '
        Me.LiaisonAnnuaire.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LiaisonAnnuaire.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LiaisonAnnuaire.Image = Global.Collector.My.Resources.Resources.annuaire_vide
        Me.LiaisonAnnuaire.Location = New System.Drawing.Point(197, 152)
        Me.LiaisonAnnuaire.Name = "LiaisonAnnuaire"
        Me.LiaisonAnnuaire.Size = New System.Drawing.Size(20, 20)
        Me.LiaisonAnnuaire.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LiaisonAnnuaire.TabIndex = 99
        Me.LiaisonAnnuaire.TabStop = False
        '
        'DossierImport
        '
        Me.DossierImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DossierImport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DossierImport.Image = Global.Collector.My.Resources.Resources.parcourir
        Me.DossierImport.Location = New System.Drawing.Point(325, 88)
        Me.DossierImport.Name = "DossierImport"
        Me.DossierImport.Size = New System.Drawing.Size(20, 20)
        Me.DossierImport.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.DossierImport.TabIndex = 88
        Me.DossierImport.TabStop = False
        '
        'AliasEnreg
        '
        Me.AliasEnreg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AliasEnreg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AliasEnreg.Image = Global.Collector.My.Resources.Resources.plus
        Me.AliasEnreg.Location = New System.Drawing.Point(325, 120)
        Me.AliasEnreg.Name = "AliasEnreg"
        Me.AliasEnreg.Size = New System.Drawing.Size(20, 20)
        Me.AliasEnreg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.AliasEnreg.TabIndex = 87
        Me.AliasEnreg.TabStop = False
        '
        'PwdImport
        '
        Me.PwdImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PwdImport.BackColor = System.Drawing.Color.Transparent
        Me.PwdImport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PwdImport.Image = CType(resources.GetObject("PwdImport.Image"), System.Drawing.Image)
        Me.PwdImport.Location = New System.Drawing.Point(259, 150)
        Me.PwdImport.Name = "PwdImport"
        Me.PwdImport.Size = New System.Drawing.Size(24, 24)
        Me.PwdImport.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PwdImport.TabIndex = 86
        Me.PwdImport.TabStop = False
        '
        'DossierEnreg
        '
        Me.DossierEnreg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DossierEnreg.BackColor = System.Drawing.Color.Transparent
        Me.DossierEnreg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DossierEnreg.Image = CType(resources.GetObject("DossierEnreg.Image"), System.Drawing.Image)
        Me.DossierEnreg.Location = New System.Drawing.Point(290, 131)
        Me.DossierEnreg.Name = "DossierEnreg"
        Me.DossierEnreg.Size = New System.Drawing.Size(24, 24)
        Me.DossierEnreg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.DossierEnreg.TabIndex = 85
        Me.DossierEnreg.TabStop = False
        '
        'LibImport
        '
        Me.LibImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LibImport.BackColor = System.Drawing.Color.Transparent
        Me.LibImport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LibImport.Image = CType(resources.GetObject("LibImport.Image"), System.Drawing.Image)
        Me.LibImport.Location = New System.Drawing.Point(228, 131)
        Me.LibImport.Name = "LibImport"
        Me.LibImport.Size = New System.Drawing.Size(24, 24)
        Me.LibImport.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LibImport.TabIndex = 84
        Me.LibImport.TabStop = False
        '
        'LibEnreg
        '
        Me.LibEnreg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LibEnreg.BackColor = System.Drawing.Color.Transparent
        Me.LibEnreg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LibEnreg.Image = CType(resources.GetObject("LibEnreg.Image"), System.Drawing.Image)
        Me.LibEnreg.Location = New System.Drawing.Point(259, 111)
        Me.LibEnreg.Name = "LibEnreg"
        Me.LibEnreg.Size = New System.Drawing.Size(24, 24)
        Me.LibEnreg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LibEnreg.TabIndex = 83
        Me.LibEnreg.TabStop = False
        '
        'FirtsPage
        '
        Me.FirtsPage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FirtsPage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FirtsPage.Image = Global.Collector.My.Resources.Resources.premiere_page
        Me.FirtsPage.Location = New System.Drawing.Point(197, 120)
        Me.FirtsPage.Name = "FirtsPage"
        Me.FirtsPage.Size = New System.Drawing.Size(20, 20)
        Me.FirtsPage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.FirtsPage.TabIndex = 82
        Me.FirtsPage.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GroupBox1.Image = Global.Collector.My.Resources.Resources.bookmark
        Me.GroupBox1.Location = New System.Drawing.Point(197, 88)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(20, 20)
        Me.GroupBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.GroupBox1.TabIndex = 78
        Me.GroupBox1.TabStop = False
        '
        'Close_x
        '
        Me.Close_x.AutoSize = True
        Me.Close_x.Font = New System.Drawing.Font(FONTETIQUETTE, 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Close_x.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Close_x.Location = New System.Drawing.Point(43, 11)
        Me.Close_x.Name = "Close_x"
        Me.Close_x.Size = New System.Drawing.Size(75, 14)
        Me.Close_x.TabIndex = 101
        Me.Close_x.Text = "Permanente"
        '
        'Format_y
        '
        Me.Format_y.BackColor = System.Drawing.Color.Transparent
        Me.Format_y.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Format_y.Image = Global.Collector.My.Resources.Resources.Apply
        Me.Format_y.Location = New System.Drawing.Point(6, 2)
        Me.Format_y.Name = "Format_y"
        Me.Format_y.Size = New System.Drawing.Size(32, 32)
        Me.Format_y.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Format_y.TabIndex = 102
        Me.Format_y.TabStop = False
        '
        'Mode_x
        '
        Me.Mode_x.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Mode_x.AutoSize = True
        Me.Mode_x.BackColor = System.Drawing.Color.Transparent
        Me.Mode_x.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Mode_x.Font = New System.Drawing.Font(FONTETIQUETTE, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mode_x.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Mode_x.Location = New System.Drawing.Point(568, 130)
        Me.Mode_x.Name = "Mode_x"
        Me.Mode_x.Size = New System.Drawing.Size(62, 17)
        Me.Mode_x.TabIndex = 105
        Me.Mode_x.Text = "Systéme"
        Me.Mode_x.UseVisualStyleBackColor = False
        '
        'Format_x
        '
        Me.Format_x.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Format_x.AutoSize = True
        Me.Format_x.BackColor = System.Drawing.Color.Transparent
        Me.Format_x.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Format_x.Font = New System.Drawing.Font(FONTETIQUETTE, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Format_x.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Format_x.Location = New System.Drawing.Point(467, 130)
        Me.Format_x.Name = "Format_x"
        Me.Format_x.Size = New System.Drawing.Size(57, 17)
        Me.Format_x.TabIndex = 104
        Me.Format_x.Text = "Format"
        Me.Format_x.UseVisualStyleBackColor = False
        '
        'CompressedCheck_x
        '
        Me.CompressedCheck_x.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CompressedCheck_x.AutoSize = True
        Me.CompressedCheck_x.BackColor = System.Drawing.Color.Transparent
        Me.CompressedCheck_x.Checked = True
        Me.CompressedCheck_x.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CompressedCheck_x.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CompressedCheck_x.Font = New System.Drawing.Font(FONTETIQUETTE, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CompressedCheck_x.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CompressedCheck_x.Location = New System.Drawing.Point(369, 130)
        Me.CompressedCheck_x.Name = "CompressedCheck_x"
        Me.CompressedCheck_x.Size = New System.Drawing.Size(72, 17)
        Me.CompressedCheck_x.TabIndex = 103
        Me.CompressedCheck_x.Text = "Compressé"
        Me.CompressedCheck_x.UseVisualStyleBackColor = False
        '
        'MiseEnPage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(832, 181)
        Me.Controls.Add(Me.Mode_x)
        Me.Controls.Add(Me.Format_x)
        Me.Controls.Add(Me.CompressedCheck_x)
        Me.Controls.Add(Me.Format_y)
        Me.Controls.Add(Me.Close_x)
        Me.Controls.Add(Me.AliasImport)
        Me.Controls.Add(Me.LiaisonAnnuaire)
        Me.Controls.Add(Me.Button61)
        Me.Controls.Add(Me.Button58)
        Me.Controls.Add(Me.CompressedCheck)
        Me.Controls.Add(Me.GroupeEnreg)
        Me.Controls.Add(Me.CheckBox50)
        Me.Controls.Add(Me.CheckBox54)
        Me.Controls.Add(Me.CheckBox57)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.OrdreImport)
        Me.Controls.Add(Me.OrdreEnreg)
        Me.Controls.Add(Me.DossierImport)
        Me.Controls.Add(Me.AliasEnreg)
        Me.Controls.Add(Me.PwdImport)
        Me.Controls.Add(Me.DossierEnreg)
        Me.Controls.Add(Me.LibImport)
        Me.Controls.Add(Me.LibEnreg)
        Me.Controls.Add(Me.FirtsPage)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox28)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.SelectImport)
        Me.Controls.Add(Me.OrigineImport)
        Me.Controls.Add(Me.Label61)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Button57)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Font = New System.Drawing.Font(FONTETIQUETTE, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.SteelBlue
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MiseEnPage"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ZIP"
        Me.TopMost = True
        CType(Me.AliasImport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LiaisonAnnuaire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DossierImport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AliasEnreg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PwdImport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DossierEnreg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LibImport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LibEnreg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FirtsPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Format_y, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
