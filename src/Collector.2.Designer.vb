Partial Class Collector
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem26 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComboBox_Texte_Saisi As System.Windows.Forms.ComboBox
    Friend WithEvents Label_Compteur As System.Windows.Forms.Label
    Friend WithEvents Picture_ContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Picture_ContextMenuStrip1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Picture_ContextMenuStrip2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Picture_ContextMenuStrip3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Picture_ContextMenuStrip4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbSouris As System.Windows.Forms.CheckBox
    Friend WithEvents Bouton_Img_NA As System.Windows.Forms.Button
    Friend WithEvents Bouton_MC_Timbres As System.Windows.Forms.Button
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_ContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ComboBox_ContextMenuStrip1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComboBox_ContextMenuStrip2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComboBox_ContextMenuStrip3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComboBox_ContextMenuStrip4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComboBox_ContextMenuStrip5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbPhiligrane As System.Windows.Forms.CheckBox
    Friend WithEvents Bouton_Choix_Philigrane As System.Windows.Forms.Button
    Friend WithEvents ComboBox_TauxOblitCollec As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_TauxNeufCollec As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox_TauxCollec As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox_TauxOblitDispo As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_TauxNeufDispo As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox_TauxDispo As System.Windows.Forms.CheckBox
    Friend WithEvents CopierImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MaskedTextBox_Motdepasse As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox_Pseudo As System.Windows.Forms.TextBox
    Friend WithEvents WebBrowser_PHILAWEB As System.Windows.Forms.WebBrowser
    Friend WithEvents Label_Admin As System.Windows.Forms.Label
    Friend WithEvents PictureBox_Accueil As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox_Compte_Utilisateur As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
End Class
