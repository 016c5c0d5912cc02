Imports ControlsLib
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraTab

Partial Class frmViolation
	Inherits DevExpress.XtraEditors.XtraForm

	Private WithEvents Label42 As System.Windows.Forms.Label
	Private WithEvents txtLatitude As DevExpress.XtraEditors.TextEdit
	Private WithEvents Label41 As System.Windows.Forms.Label
	Private WithEvents btnClear As DJButton
	Private WithEvents txtLocY As DevExpress.XtraEditors.TextEdit
	Private WithEvents Label37 As System.Windows.Forms.Label
	Private WithEvents txtLocX As DevExpress.XtraEditors.TextEdit
	Private WithEvents Label38 As System.Windows.Forms.Label
	Private WithEvents txtDescription As BMMultiLineTextBox
	Private WithEvents Label43 As System.Windows.Forms.Label
	Private WithEvents txtPicAuthor As DJTextBox
	Private WithEvents Label44 As System.Windows.Forms.Label
	Private WithEvents txtPicCaption As BMMultiLineTextBox
	Private WithEvents Label45 As System.Windows.Forms.Label
	Private WithEvents txtPicFilename As DJTextBox
	Private WithEvents Label46 As System.Windows.Forms.Label
	Private WithEvents lstPictures As TGListBox
	Private WithEvents pbMain As System.Windows.Forms.PictureBox
	Private WithEvents btnOpenRecording As DJButton
	Private WithEvents txtRecAuthor As DJTextBox
	Private WithEvents Label49 As System.Windows.Forms.Label
	Private WithEvents txtRecCaption As BMMultiLineTextBox
	Private WithEvents Label50 As System.Windows.Forms.Label
	Private WithEvents txtRecFilename As DJTextBox
	Private WithEvents Label51 As System.Windows.Forms.Label
	Private WithEvents lstRecs As TGListBox
	Private WithEvents tabMain As DevExpress.XtraTab.XtraTabControl
	Private WithEvents tbInfo As DevExpress.XtraTab.XtraTabPage
	Private WithEvents tbActions As DevExpress.XtraTab.XtraTabPage
	Private WithEvents tbHearings As DevExpress.XtraTab.XtraTabPage
	Private WithEvents tbFines As DevExpress.XtraTab.XtraTabPage
	Private WithEvents tbLocation As DevExpress.XtraTab.XtraTabPage
	Private WithEvents tbPictures As DevExpress.XtraTab.XtraTabPage
	Private WithEvents tbVoiceRecordings As DevExpress.XtraTab.XtraTabPage
	Private WithEvents tbNotes As DevExpress.XtraTab.XtraTabPage
	Private WithEvents Panel2 As System.Windows.Forms.Panel
	Private WithEvents dgNotes As DJDataGridView
	Private WithEvents Panel3 As System.Windows.Forms.Panel
	Private WithEvents ImageList1 As System.Windows.Forms.ImageList
	Private WithEvents Label4 As System.Windows.Forms.Label
	Private WithEvents lblAddress As System.Windows.Forms.Label
	Private WithEvents Panel4 As System.Windows.Forms.Panel
	Private WithEvents dpAppealDate As BMDatePicker
	Private WithEvents Label2 As System.Windows.Forms.Label
	Private WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
	Private WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
	Private WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
	Private WithEvents Label25 As System.Windows.Forms.Label
	Private WithEvents Panel5 As System.Windows.Forms.Panel
	Private WithEvents dgLetters As DJDataGridView
	Private WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
	Private WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
	Private WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
