Partial Class frmCaliberWebMaster
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents tabMain As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpClients As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpDocuments As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpLinks As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents cmnuDocs As ContextMenuStrip
    Friend WithEvents AddLibraryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AddFolderToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AddDocumentToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RenameToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents dgClients As ControlsLib.DJDataGridView
    Friend WithEvents colCheck As DataGridViewCheckBoxColumn
    Friend WithEvents colClient As DataGridViewTextBoxColumn
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ofd1 As OpenFileDialog
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents SecurityToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmnuFiles As ContextMenuStrip
    Friend WithEvents ViewDocumentToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EditNameToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UploadReplacementFileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteDocumentToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents StatusStrip2 As StatusStrip
    Friend WithEvents sbMain As ToolStripStatusLabel
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ImageList2 As ImageList
    Friend WithEvents CopyToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CutToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
    Friend WithEvents AddNewDocumentToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents MoveUpToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents MoveDownToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents tpPaymentOptions As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cmnuLinks As ContextMenuStrip
    Friend WithEvents AddLinkLibraryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AddLinkFolderToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AddLinkToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
End Class
