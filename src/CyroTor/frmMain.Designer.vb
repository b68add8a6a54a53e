Namespace CyroTor
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tosMain As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnTest As System.Windows.Forms.ToolStripButton
    Friend WithEvents ヘルプHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnProperty As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents spcSplit1 As System.Windows.Forms.SplitContainer
    Friend WithEvents spcSplit2 As System.Windows.Forms.SplitContainer
    Friend WithEvents lstCounter As ctlCusListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tosCounter As System.Windows.Forms.ToolStrip
    Friend WithEvents btnCntAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCntEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCntDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnCntUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCntDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents tosEdit As System.Windows.Forms.ToolStrip
    Friend WithEvents btnStyleOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuStyleOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblStsImgSize As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ctlImage As CyroTor.ctlImgSelect
    Friend WithEvents dlgFileSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstImage As System.Windows.Forms.ListView
    Friend WithEvents COL_ID As System.Windows.Forms.ColumnHeader
    Friend WithEvents COL_NAME As System.Windows.Forms.ColumnHeader
    Friend WithEvents COL_PATH As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tosImage As System.Windows.Forms.ToolStrip
    Friend WithEvents btnImgAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnImgDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnImgDown As System.Windows.Forms.ToolStripButton

End Class
End Namespace
