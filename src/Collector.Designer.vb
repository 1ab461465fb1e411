Partial Class Collector
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabPageCatalogue As System.Windows.Forms.TabPage
    Friend WithEvents Liste_Timbres As System.Windows.Forms.ListBox
    Friend WithEvents Liste_Années As System.Windows.Forms.ListBox
    Friend WithEvents Liste_Pays As System.Windows.Forms.ListBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Année As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TextBox_CoteOblitere As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_CoteNeuf As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_ValeurCouleur As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox_Timbre As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox_Description As System.Windows.Forms.TextBox
    Friend WithEvents Bouton_Supprimer As System.Windows.Forms.Button
    Friend WithEvents Bouton_Ajouter As System.Windows.Forms.Button
    Friend WithEvents Bouton_Modifier As System.Windows.Forms.Button
    Friend WithEvents TextBox_Numero_Timbre As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Nb_Pays As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Nb_Années As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Nb_Lots As System.Windows.Forms.TextBox
    Friend WithEvents Liste_Lots_Thèmes As System.Windows.Forms.ListBox
    Friend WithEvents TextBox_Nb_Timbres As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox_Pays As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_Lots As System.Windows.Forms.ComboBox
    Friend WithEvents Menu_Catalogue_Timbre As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenu_Neuf As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu_Oblitéré As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu_AjoutNeuf As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu_AjoutOblitéré As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Catalogue_Année As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenu_AnnéeNeuf As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu_AnnéeOblitéré As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
End Class
