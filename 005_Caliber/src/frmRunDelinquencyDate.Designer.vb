<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRunDelinquencyDate
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRunDelinquencyDate))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.clbTransactionAccounts = New ControlsLib.TGCheckedListBox()
        Me.chkAscending = New ControlsLib.TGCheckBox()
        Me.cmbSort = New ControlsLib.BMComboBox()
        Me.chkAllowSuperAdv = New ControlsLib.TGCheckBox()
        Me.chkUponReceipt = New ControlsLib.TGCheckBox()
        Me.calDueDate = New ControlsLib.DJCalendar()
        Me.calFeePostingDate = New ControlsLib.DJCalendar()
        Me.Label3 = New ControlsLib.DJLabel()
        Me.Label4 = New ControlsLib.DJLabel()
        Me.calBeginStatementDate = New ControlsLib.DJCalendar()
        Me.calAsOfDate = New ControlsLib.DJCalendar()
        Me.Label2 = New ControlsLib.DJLabel()
        Me.lblStatementEndDate = New ControlsLib.DJLabel()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Label1 = New ControlsLib.DJLabel()
        Me.chkIncludePrior = New ControlsLib.TGCheckBox()
        Me.pbAsOfDateHelp = New System.Windows.Forms.PictureBox()
        Me.pbFeePstngDateHelp = New System.Windows.Forms.PictureBox()
        Me.pbStmntDateHelp = New System.Windows.Forms.PictureBox()
        Me.pbDueDateHelp = New System.Windows.Forms.PictureBox()
        Me.chkStartDateFromZeroBalance = New ControlsLib.TGCheckBox()
        Me.chkInsertPageBreakBetweenClients = New ControlsLib.TGCheckBox()
        CType(Me.clbTransactionAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAscending, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAscending.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSort.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowSuperAdv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowSuperAdv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUponReceipt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUponReceipt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.calDueDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.calFeePostingDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.calBeginStatementDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.calAsOfDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePrior, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePrior.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAsOfDateHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbFeePstngDateHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbStmntDateHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbDueDateHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStartDateFromZeroBalance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStartDateFromZeroBalance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInsertPageBreakBetweenClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInsertPageBreakBetweenClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "CheckGrammarHS.bmp")
        '
        'clbTransactionAccounts
        '
        Me.clbTransactionAccounts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbTransactionAccounts.CheckOnClick = True
        Me.clbTransactionAccounts.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbTransactionAccounts.FormattingEnabled = False
        Me.clbTransactionAccounts.IntegralHeight = False
        Me.clbTransactionAccounts.Location = New System.Drawing.Point(12, 630)
        Me.clbTransactionAccounts.Name = "clbTransactionAccounts"
        Me.clbTransactionAccounts.Size = New System.Drawing.Size(570, 84)
        Me.clbTransactionAccounts.Sorted = False
        Me.clbTransactionAccounts.TabIndex = 30
        Me.clbTransactionAccounts.ThreeDCheckBoxes = False
        '
        'chkAscending
        '
        Me.chkAscending.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAscending.AutoCheck = False
        Me.chkAscending.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAscending.EditValue = True
        Me.chkAscending.Location = New System.Drawing.Point(12, 583)
        Me.chkAscending.Name = "chkAscending"
        Me.chkAscending.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAscending.Properties.Appearance.Options.UseBackColor = True
        Me.chkAscending.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAscending.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAscending.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAscending.Properties.AutoHeight = False
        Me.chkAscending.Properties.Caption = "Ascending"
        Me.chkAscending.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAscending.Size = New System.Drawing.Size(75, 19)
        Me.chkAscending.TabIndex = 29
        Me.chkAscending.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAscending.UseVisualStyleBackColor = False
        '
        'cmbSort
        '
        Me.cmbSort.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbSort.AutoCompleteCustomSource = resources.GetObject("cmbSort.AutoCompleteCustomSource")
        Me.cmbSort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbSort.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbSort.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbSort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSort.DropDownWidth = 0
        Me.cmbSort.DroppedDown = False
        Me.cmbSort.FormattingEnabled = False
        Me.cmbSort.Location = New System.Drawing.Point(88, 581)
        Me.cmbSort.MaxDropDownItems = 10
        Me.cmbSort.Name = "cmbSort"
        Me.cmbSort.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSort.Properties.DropDownRows = 10
        Me.cmbSort.Size = New System.Drawing.Size(178, 20)
        Me.cmbSort.Sorted = False
        Me.cmbSort.TabIndex = 27
        '
        'chkAllowSuperAdv
        '
        Me.chkAllowSuperAdv.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAllowSuperAdv.AutoCheck = False
        Me.chkAllowSuperAdv.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowSuperAdv.Location = New System.Drawing.Point(267, 725)
        Me.chkAllowSuperAdv.Name = "chkAllowSuperAdv"
        Me.chkAllowSuperAdv.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowSuperAdv.Properties.Appearance.Options.UseBackColor = True
        Me.chkAllowSuperAdv.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllowSuperAdv.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllowSuperAdv.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAllowSuperAdv.Properties.AutoHeight = False
        Me.chkAllowSuperAdv.Properties.Caption = "Allow super advance option."
        Me.chkAllowSuperAdv.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllowSuperAdv.Size = New System.Drawing.Size(162, 19)
        Me.chkAllowSuperAdv.TabIndex = 26
        Me.chkAllowSuperAdv.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowSuperAdv.UseVisualStyleBackColor = False
        Me.chkAllowSuperAdv.Visible = False
        '
        'chkUponReceipt
        '
        Me.chkUponReceipt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkUponReceipt.AutoCheck = False
        Me.chkUponReceipt.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUponReceipt.Location = New System.Drawing.Point(315, 578)
        Me.chkUponReceipt.Name = "chkUponReceipt"
        Me.chkUponReceipt.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUponReceipt.Properties.Appearance.Options.UseBackColor = True
        Me.chkUponReceipt.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUponReceipt.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUponReceipt.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkUponReceipt.Properties.AutoHeight = False
        Me.chkUponReceipt.Properties.Caption = "Mark Statements due 'Upon Receipt'"
        Me.chkUponReceipt.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUponReceipt.Size = New System.Drawing.Size(199, 19)
        Me.chkUponReceipt.TabIndex = 25
        Me.chkUponReceipt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUponReceipt.UseVisualStyleBackColor = False
        '
        'calDueDate
        '
        Me.calDueDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.calDueDate.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.calDueDate.DateTime = New Date(2015, 2, 24, 0, 0, 0, 0)
        Me.calDueDate.EditValue = New Date(2015, 2, 24, 0, 0, 0, 0)
        Me.calDueDate.FastNavigationStep = 12
        Me.calDueDate.FocusedDate = New Date(2015, 2, 24, 0, 0, 0, 0)
        Me.calDueDate.HighlightTodayCell = DevExpress.Utils.DefaultBoolean.[False]
        Me.calDueDate.HighlightTodayCellWhenSelected = False
        Me.calDueDate.Location = New System.Drawing.Point(315, 319)
        Me.calDueDate.Name = "calDueDate"
        Me.calDueDate.RangeMaxDate = New Date(3099, 12, 30, 0, 0, 0, 0)
        Me.calDueDate.SelectedDate = New Date(2015, 2, 24, 0, 0, 0, 0)
        Me.calDueDate.SelectedDates = CType(resources.GetObject("calDueDate.SelectedDates"), System.Collections.ArrayList)
        Me.calDueDate.ShowYearNavigationButtons = DevExpress.Utils.DefaultBoolean.[True]
        Me.calDueDate.Size = New System.Drawing.Size(267, 235)
        Me.calDueDate.TabIndex = 24
        '
        'calFeePostingDate
        '
        Me.calFeePostingDate.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.calFeePostingDate.DateTime = New Date(2015, 2, 24, 0, 0, 0, 0)
        Me.calFeePostingDate.EditValue = New Date(2015, 2, 24, 0, 0, 0, 0)
        Me.calFeePostingDate.FastNavigationStep = 12
        Me.calFeePostingDate.FocusedDate = New Date(2015, 2, 24, 0, 0, 0, 0)
        Me.calFeePostingDate.HighlightTodayCell = DevExpress.Utils.DefaultBoolean.[False]
        Me.calFeePostingDate.HighlightTodayCellWhenSelected = False
        Me.calFeePostingDate.Location = New System.Drawing.Point(10, 319)
        Me.calFeePostingDate.Name = "calFeePostingDate"
        Me.calFeePostingDate.RangeMaxDate = New Date(3099, 12, 30, 0, 0, 0, 0)
        Me.calFeePostingDate.SelectedDate = New Date(2015, 2, 24, 0, 0, 0, 0)
        Me.calFeePostingDate.SelectedDates = CType(resources.GetObject("calFeePostingDate.SelectedDates"), System.Collections.ArrayList)
        Me.calFeePostingDate.ShowYearNavigationButtons = DevExpress.Utils.DefaultBoolean.[True]
        Me.calFeePostingDate.Size = New System.Drawing.Size(267, 235)
        Me.calFeePostingDate.TabIndex = 23
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Appearance.Options.UseBackColor = True
        Me.Label3.Location = New System.Drawing.Point(345, 303)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Due Date for late statements"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Appearance.Options.UseBackColor = True
        Me.Label4.Location = New System.Drawing.Point(10, 303)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(152, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Posting Date for applicable fees"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'calBeginStatementDate
        '
        Me.calBeginStatementDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.calBeginStatementDate.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.calBeginStatementDate.DateTime = New Date(2015, 2, 24, 0, 0, 0, 0)
        Me.calBeginStatementDate.EditValue = New Date(2015, 2, 24, 0, 0, 0, 0)
        Me.calBeginStatementDate.FastNavigationStep = 12
        Me.calBeginStatementDate.FocusedDate = New Date(2015, 2, 24, 0, 0, 0, 0)
        Me.calBeginStatementDate.HighlightTodayCell = DevExpress.Utils.DefaultBoolean.[False]
        Me.calBeginStatementDate.HighlightTodayCellWhenSelected = False
        Me.calBeginStatementDate.Location = New System.Drawing.Point(315, 61)
        Me.calBeginStatementDate.Name = "calBeginStatementDate"
        Me.calBeginStatementDate.RangeMaxDate = New Date(3099, 12, 30, 0, 0, 0, 0)
        Me.calBeginStatementDate.SelectedDate = New Date(2015, 2, 24, 0, 0, 0, 0)
        Me.calBeginStatementDate.SelectedDates = CType(resources.GetObject("calBeginStatementDate.SelectedDates"), System.Collections.ArrayList)
        Me.calBeginStatementDate.ShowYearNavigationButtons = DevExpress.Utils.DefaultBoolean.[True]
        Me.calBeginStatementDate.Size = New System.Drawing.Size(267, 235)
        Me.calBeginStatementDate.TabIndex = 20
        '
        'calAsOfDate
        '
        Me.calAsOfDate.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.calAsOfDate.DateTime = New Date(2015, 2, 24, 0, 0, 0, 0)
        Me.calAsOfDate.EditValue = New Date(2015, 2, 24, 0, 0, 0, 0)
        Me.calAsOfDate.FastNavigationStep = 12
        Me.calAsOfDate.FocusedDate = New Date(2015, 2, 24, 0, 0, 0, 0)
        Me.calAsOfDate.HighlightTodayCell = DevExpress.Utils.DefaultBoolean.[False]
        Me.calAsOfDate.HighlightTodayCellWhenSelected = False
        Me.calAsOfDate.Location = New System.Drawing.Point(10, 61)
        Me.calAsOfDate.Name = "calAsOfDate"
        Me.calAsOfDate.RangeMaxDate = New Date(3099, 12, 30, 0, 0, 0, 0)
        Me.calAsOfDate.SelectedDate = New Date(2015, 2, 24, 0, 0, 0, 0)
        Me.calAsOfDate.SelectedDates = CType(resources.GetObject("calAsOfDate.SelectedDates"), System.Collections.ArrayList)
        Me.calAsOfDate.ShowYearNavigationButtons = DevExpress.Utils.DefaultBoolean.[True]
        Me.calAsOfDate.Size = New System.Drawing.Size(267, 235)
        Me.calAsOfDate.TabIndex = 19
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Appearance.Options.UseBackColor = True
        Me.Label2.Location = New System.Drawing.Point(312, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Beginning statement Date"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatementEndDate
        '
        Me.lblStatementEndDate.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblStatementEndDate.Appearance.Options.UseBackColor = True
        Me.lblStatementEndDate.Location = New System.Drawing.Point(10, 43)
        Me.lblStatementEndDate.Name = "lblStatementEndDate"
        Me.lblStatementEndDate.Size = New System.Drawing.Size(104, 13)
        Me.lblStatementEndDate.TabIndex = 17
        Me.lblStatementEndDate.Text = "Delinquent as of Date"
        Me.lblStatementEndDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 4
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSave.Location = New System.Drawing.Point(428, 720)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 16
        Me.btnSave.Text = " Select"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(508, 720)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Appearance.Options.UseBackColor = True
        Me.Label1.Location = New System.Drawing.Point(88, 566)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Sort List By:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkIncludePrior
        '
        Me.chkIncludePrior.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkIncludePrior.AutoCheck = False
        Me.chkIncludePrior.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludePrior.EditValue = True
        Me.chkIncludePrior.Location = New System.Drawing.Point(12, 720)
        Me.chkIncludePrior.Name = "chkIncludePrior"
        Me.chkIncludePrior.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePrior.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludePrior.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludePrior.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludePrior.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIncludePrior.Properties.AutoHeight = False
        Me.chkIncludePrior.Properties.Caption = "Include Prior Owners *"
        Me.chkIncludePrior.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludePrior.Size = New System.Drawing.Size(199, 19)
        Me.chkIncludePrior.TabIndex = 31
        Me.chkIncludePrior.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludePrior.UseVisualStyleBackColor = False
        '
        'pbAsOfDateHelp
        '
        Me.pbAsOfDateHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbAsOfDateHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbAsOfDateHelp.Image = CType(resources.GetObject("pbAsOfDateHelp.Image"), System.Drawing.Image)
        Me.pbAsOfDateHelp.Location = New System.Drawing.Point(120, 43)
        Me.pbAsOfDateHelp.Name = "pbAsOfDateHelp"
        Me.pbAsOfDateHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbAsOfDateHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbAsOfDateHelp.TabIndex = 125
        Me.pbAsOfDateHelp.TabStop = False
        Me.pbAsOfDateHelp.Tag = "77"
        '
        'pbFeePstngDateHelp
        '
        Me.pbFeePstngDateHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbFeePstngDateHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbFeePstngDateHelp.Image = CType(resources.GetObject("pbFeePstngDateHelp.Image"), System.Drawing.Image)
        Me.pbFeePstngDateHelp.Location = New System.Drawing.Point(168, 301)
        Me.pbFeePstngDateHelp.Name = "pbFeePstngDateHelp"
        Me.pbFeePstngDateHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbFeePstngDateHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbFeePstngDateHelp.TabIndex = 126
        Me.pbFeePstngDateHelp.TabStop = False
        Me.pbFeePstngDateHelp.Tag = "77"
        '
        'pbStmntDateHelp
        '
        Me.pbStmntDateHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbStmntDateHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbStmntDateHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbStmntDateHelp.Image = CType(resources.GetObject("pbStmntDateHelp.Image"), System.Drawing.Image)
        Me.pbStmntDateHelp.Location = New System.Drawing.Point(475, 43)
        Me.pbStmntDateHelp.Name = "pbStmntDateHelp"
        Me.pbStmntDateHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbStmntDateHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbStmntDateHelp.TabIndex = 127
        Me.pbStmntDateHelp.TabStop = False
        Me.pbStmntDateHelp.Tag = "77"
        '
        'pbDueDateHelp
        '
        Me.pbDueDateHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbDueDateHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbDueDateHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbDueDateHelp.Image = CType(resources.GetObject("pbDueDateHelp.Image"), System.Drawing.Image)
        Me.pbDueDateHelp.Location = New System.Drawing.Point(491, 301)
        Me.pbDueDateHelp.Name = "pbDueDateHelp"
        Me.pbDueDateHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbDueDateHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbDueDateHelp.TabIndex = 128
        Me.pbDueDateHelp.TabStop = False
        Me.pbDueDateHelp.Tag = "77"
        '
        'chkStartDateFromZeroBalance
        '
        Me.chkStartDateFromZeroBalance.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkStartDateFromZeroBalance.AutoCheck = False
        Me.chkStartDateFromZeroBalance.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStartDateFromZeroBalance.Location = New System.Drawing.Point(293, 21)
        Me.chkStartDateFromZeroBalance.Name = "chkStartDateFromZeroBalance"
        Me.chkStartDateFromZeroBalance.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkStartDateFromZeroBalance.Properties.Appearance.Options.UseBackColor = True
        Me.chkStartDateFromZeroBalance.Properties.Appearance.Options.UseTextOptions = True
        Me.chkStartDateFromZeroBalance.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStartDateFromZeroBalance.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkStartDateFromZeroBalance.Properties.AutoHeight = False
        Me.chkStartDateFromZeroBalance.Properties.Caption = "Start Date from Last Zero Balance"
        Me.chkStartDateFromZeroBalance.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStartDateFromZeroBalance.Size = New System.Drawing.Size(199, 19)
        Me.chkStartDateFromZeroBalance.TabIndex = 129
        Me.chkStartDateFromZeroBalance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStartDateFromZeroBalance.UseVisualStyleBackColor = False
        '
        'chkInsertPageBreakBetweenClients
        '
        Me.chkInsertPageBreakBetweenClients.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkInsertPageBreakBetweenClients.AutoCheck = False
        Me.chkInsertPageBreakBetweenClients.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkInsertPageBreakBetweenClients.Location = New System.Drawing.Point(12, 607)
        Me.chkInsertPageBreakBetweenClients.Name = "chkInsertPageBreakBetweenClients"
        Me.chkInsertPageBreakBetweenClients.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkInsertPageBreakBetweenClients.Properties.Appearance.Options.UseBackColor = True
        Me.chkInsertPageBreakBetweenClients.Properties.Appearance.Options.UseTextOptions = True
        Me.chkInsertPageBreakBetweenClients.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkInsertPageBreakBetweenClients.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkInsertPageBreakBetweenClients.Properties.AutoHeight = False
        Me.chkInsertPageBreakBetweenClients.Properties.Caption = "Insert page break between clients"
        Me.chkInsertPageBreakBetweenClients.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkInsertPageBreakBetweenClients.Size = New System.Drawing.Size(199, 19)
        Me.chkInsertPageBreakBetweenClients.TabIndex = 130
        Me.chkInsertPageBreakBetweenClients.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkInsertPageBreakBetweenClients.UseVisualStyleBackColor = False
        '
        'frmRunDelinquencyDate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(594, 754)
        Me.Controls.Add(Me.chkInsertPageBreakBetweenClients)
        Me.Controls.Add(Me.chkStartDateFromZeroBalance)
        Me.Controls.Add(Me.pbDueDateHelp)
        Me.Controls.Add(Me.pbStmntDateHelp)
        Me.Controls.Add(Me.pbFeePstngDateHelp)
        Me.Controls.Add(Me.pbAsOfDateHelp)
        Me.Controls.Add(Me.chkIncludePrior)
        Me.Controls.Add(Me.clbTransactionAccounts)
        Me.Controls.Add(Me.chkAscending)
        Me.Controls.Add(Me.cmbSort)
        Me.Controls.Add(Me.chkAllowSuperAdv)
        Me.Controls.Add(Me.chkUponReceipt)
        Me.Controls.Add(Me.calDueDate)
        Me.Controls.Add(Me.calFeePostingDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.calBeginStatementDate)
        Me.Controls.Add(Me.calAsOfDate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblStatementEndDate)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.Icon = CType(resources.GetObject("frmRunDelinquencyDate.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmRunDelinquencyDate"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Delinquency"
        CType(Me.clbTransactionAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAscending.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAscending, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSort.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowSuperAdv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowSuperAdv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUponReceipt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUponReceipt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.calDueDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.calFeePostingDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.calBeginStatementDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.calAsOfDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePrior.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePrior, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAsOfDateHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbFeePstngDateHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbStmntDateHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbDueDateHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStartDateFromZeroBalance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStartDateFromZeroBalance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInsertPageBreakBetweenClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInsertPageBreakBetweenClients, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents lblStatementEndDate As ControlsLib.DJLabel
    Friend WithEvents Label2 As ControlsLib.DJLabel
    Friend WithEvents calAsOfDate As ControlsLib.DJCalendar
    Friend WithEvents calBeginStatementDate As ControlsLib.DJCalendar
    Friend WithEvents calDueDate As ControlsLib.DJCalendar
    Friend WithEvents calFeePostingDate As ControlsLib.DJCalendar
    Friend WithEvents Label3 As ControlsLib.DJLabel
    Friend WithEvents Label4 As ControlsLib.DJLabel
    Friend WithEvents chkUponReceipt As ControlsLib.TGCheckBox
    Friend WithEvents chkAllowSuperAdv As ControlsLib.TGCheckBox
    Friend WithEvents cmbSort As ControlsLib.BMComboBox
    Friend WithEvents Label1 As ControlsLib.DJLabel
    Friend WithEvents chkAscending As ControlsLib.TGCheckBox
    Friend WithEvents clbTransactionAccounts As ControlsLib.TGCheckedListBox
    Friend WithEvents chkIncludePrior As ControlsLib.TGCheckBox
    Friend WithEvents pbAsOfDateHelp As PictureBox
    Friend WithEvents pbFeePstngDateHelp As PictureBox
    Friend WithEvents pbStmntDateHelp As PictureBox
    Friend WithEvents pbDueDateHelp As PictureBox
    Friend WithEvents chkStartDateFromZeroBalance As ControlsLib.TGCheckBox
    Friend WithEvents chkInsertPageBreakBetweenClients As ControlsLib.TGCheckBox
End Class
