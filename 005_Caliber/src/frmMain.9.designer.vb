Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents KnowledgeBaseSettingsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents NotesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ClientPostingCodesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ReportingToolStripMenuItem2 As DJBarButtonItem
    Friend WithEvents mniReserveAssetManagement As DJBarButtonItem
    Friend WithEvents TransactionAccountsToolStripMenuItem1 As DJBarButtonItem
    Friend WithEvents VendorsToolStripMenuItem3 As DJBarButtonItem
    Friend WithEvents GroupToolStripMenuItem As DJBarSubItem
    Friend WithEvents CommonAreasToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ContactListToolStripMenuItem As DJBarButtonItem
    Friend WithEvents GroupInfoToolStripMenuItem As DJBarButtonItem
    Friend WithEvents InspectionsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents GroupPlatMapToolStripMenuItem As DJBarButtonItem
    Friend WithEvents GroupUnitListToolStripMenuItem As DJBarButtonItem
    Friend WithEvents GroupLockboxSettingsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents RentalGroupToolboxMenuItem As DJBarSubItem
    Friend WithEvents RentalGroupAccountingSummary As DJBarButtonItem
    Friend WithEvents RentalGroupACHDefinitions As DJBarButtonItem
    Friend WithEvents RentalGroupContacts As DJBarButtonItem
    Friend WithEvents RentalGroupDocuments As DJBarButtonItem
    Friend WithEvents RentalGroupNotes As DJBarButtonItem
    Friend WithEvents RentalGroupOwnerAccounts As DJBarButtonItem
    Friend WithEvents RentalGroupReporting As DJBarButtonItem
    Friend WithEvents RentalGroupUnitList As DJBarButtonItem
    Friend WithEvents AccountToolStripMenuItem As DJBarSubItem
    Friend WithEvents UnitTransactionAccountsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ACHDefinitionsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ContactsToolStripMenuItem1 As DJBarButtonItem
    Friend WithEvents GroupContactsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents DocumentsToolStripMenuItem1 As DJBarButtonItem
    Friend WithEvents NotesToolStripMenuItem1 As DJBarButtonItem
    Friend WithEvents OwnerAccountsToolStripMenuItem As DJBarButtonItem
End Class
