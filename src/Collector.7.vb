' Declares, for the Collector form, the items of its context menu along with a few check boxes,
' labels and combo boxes, all as WithEvents fields. Because they are WithEvents, methods in any
' part of this partial class can handle their events through Handles clauses. Assigning a new
' object to one of these fields moves those handlers to the new object. Each field is Nothing
' until some code assigns it.
Partial Public Class Collector
    Inherits System.Windows.Forms.Form

#Region "contextMenu"

    ''' <summary>
    ''' These fields are Friend, so other code in the same assembly can reach them. Renaming one
    ''' breaks every Handles clause that names it.
    ''' </summary>
    Friend WithEvents 選択をコピーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 一括入力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 新規アルバムToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents iTunesエクスポートToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 曲をアルバムに追加ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 新規アルバムを作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents iTunesと連携をとるToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox_Detail As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A ToolStripComboBox hosts an ordinary ComboBox inside a tool strip. Its items and selection
    ''' are reached through the wrapper or its ComboBox property.
    ''' </summary>
    Friend WithEvents AlbumTitleToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents iTunesに保存ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlbumTitleToolStripComboBoxImp As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents 詳細情報ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlbumTitleToolStripComboBoxLabel As System.Windows.Forms.Label
    Friend WithEvents 选择记录ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 笔录ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 录制组ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 创建记录ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除记录选择项ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除CD选择项ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox_Afficher_Albums As System.Windows.Forms.CheckBox
    Friend WithEvents 艺术家ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 艺术家ImpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 创建艺术家ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除艺术家选择项ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除唱片公司选择项ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 创建唱片公司ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Unlike its neighbours, this label is Public, so it is also visible outside the assembly.
    ''' </summary>
    Public WithEvents Label_Afficher_Albums As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Afficher_Albums As System.Windows.Forms.ComboBox
    Friend WithEvents Label_Info_Albums As System.Windows.Forms.Label
    Friend WithEvents CDをひとまとまるに保存ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

#End Region

End Class
