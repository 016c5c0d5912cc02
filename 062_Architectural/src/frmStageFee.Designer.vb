<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStageFee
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStageFee))
        Me.TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboFeeTypes = New ControlsLib.BMComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDescription = New ControlsLib.BMMultiLineTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAmount = New ControlsLib.DJTextBox()
        Me.chkRefundableDeposit = New ControlsLib.TGCheckBox()
        Me.tvMain = New ControlsLib.DJTreeView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboTransactionAccounts = New ControlsLib.BMComboBox()
        Me.cboPostingCodes = New ControlsLib.BMComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnClose = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.pnlClient = New System.Windows.Forms.Panel()
        CType(Me.cboFeeTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFeeTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRefundableDeposit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRefundableDeposit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTransactionAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTransactionAccounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPostingCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPostingCodes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlClient.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Fee Type:"
        '
        'cboFeeTypes
        '
        Me.cboFeeTypes.AutoCompleteCustomSource = CType(resources.GetObject("cboFeeTypes.AutoCompleteCustomSource"), Object)
        Me.cboFeeTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboFeeTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboFeeTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboFeeTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFeeTypes.DropDownWidth = 0
        Me.cboFeeTypes.DroppedDown = False
        Me.cboFeeTypes.FormattingEnabled = False
        Me.cboFeeTypes.Location = New System.Drawing.Point(66, 8)
        Me.cboFeeTypes.MaxDropDownItems = 7
        Me.cboFeeTypes.Name = "cboFeeTypes"
        Me.cboFeeTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboFeeTypes.Size = New System.Drawing.Size(188, 20)
        Me.cboFeeTypes.Sorted = False
        Me.cboFeeTypes.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Description:"
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.AcceptsTab = False
        Me.txtDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(9, 58)
        Me.txtDescription.MultiLine = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtDescription.Size = New System.Drawing.Size(453, 70)
        Me.txtDescription.TabIndex = 3
        Me.txtDescription.WordWrap = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(311, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Amount:  $"
        '
        'txtAmount
        '
        Me.txtAmount.AcceptsReturn = False
        Me.txtAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAmount.AutoCompleteCustomSource = Nothing
        Me.txtAmount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAmount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAmount.Location = New System.Drawing.Point(375, 8)
        Me.txtAmount.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.PasswordChar = ""
        Me.txtAmount.ShortCutsEnabled = False
        Me.txtAmount.Size = New System.Drawing.Size(87, 20)
        Me.txtAmount.TabIndex = 5
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'chkRefundableDeposit
        '
        Me.chkRefundableDeposit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkRefundableDeposit.AutoCheck = False
        Me.chkRefundableDeposit.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRefundableDeposit.Location = New System.Drawing.Point(375, 35)
        Me.chkRefundableDeposit.Name = "chkRefundableDeposit"
        Me.chkRefundableDeposit.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRefundableDeposit.Properties.Appearance.Options.UseBackColor = True
        Me.chkRefundableDeposit.Properties.Caption = "Refundable"
        Me.chkRefundableDeposit.Size = New System.Drawing.Size(86, 19)
        Me.chkRefundableDeposit.TabIndex = 6
        Me.chkRefundableDeposit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRefundableDeposit.UseVisualStyleBackColor = False
        '
        'TreeListColumn1
        '
        Me.TreeListColumn1.Caption = " "
        Me.TreeListColumn1.FieldName = "TreeListColumn1"
        Me.TreeListColumn1.MinWidth = 34
        Me.TreeListColumn1.Name = "TreeListColumn1"
        Me.TreeListColumn1.Visible = True
        Me.TreeListColumn1.VisibleIndex = 0
        '
        'tvMain
        '
        Me.tvMain.AllowDragDrop = False
        Me.tvMain.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn1})
        Me.tvMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.tvMain.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.tvMain.Location = New System.Drawing.Point(9, 158)
        Me.tvMain.Name = "tvMain"
        Me.tvMain.OptionsBehavior.Editable = False
        Me.tvMain.OptionsBehavior.KeepSelectedOnClick = False
        Me.tvMain.OptionsCustomization.AllowBandMoving = False
        Me.tvMain.OptionsCustomization.AllowBandResizing = False
        Me.tvMain.OptionsCustomization.AllowColumnMoving = False
        Me.tvMain.OptionsCustomization.AllowColumnResizing = False
        Me.tvMain.OptionsCustomization.AllowQuickHideColumns = False
        Me.tvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvMain.OptionsSelection.SelectNodesOnRightClick = True
        Me.tvMain.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.tvMain.OptionsView.ShowCheckBoxes = True
        Me.tvMain.OptionsView.ShowColumns = False
        Me.tvMain.OptionsView.ShowIndicator = False
        Me.tvMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tvMain.RowHeight = 22
        Me.tvMain.SelectedNode = Nothing
        Me.tvMain.SelectedNodes = Nothing
        Me.tvMain.Size = New System.Drawing.Size(237, 155)
        Me.tvMain.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(6, 142)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Submission Types:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(109, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Transaction Account:"
        '
        'cboTransactionAccounts
        '
        Me.cboTransactionAccounts.AutoCompleteCustomSource = CType(resources.GetObject("cboTransactionAccounts.AutoCompleteCustomSource"), Object)
        Me.cboTransactionAccounts.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTransactionAccounts.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboTransactionAccounts.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboTransactionAccounts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTransactionAccounts.DropDownWidth = 0
        Me.cboTransactionAccounts.DroppedDown = False
        Me.cboTransactionAccounts.FormattingEnabled = False
        Me.cboTransactionAccounts.Location = New System.Drawing.Point(12, 24)
        Me.cboTransactionAccounts.MaxDropDownItems = 7
        Me.cboTransactionAccounts.Name = "cboTransactionAccounts"
        Me.cboTransactionAccounts.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTransactionAccounts.Size = New System.Drawing.Size(189, 20)
        Me.cboTransactionAccounts.Sorted = False
        Me.cboTransactionAccounts.TabIndex = 10
        '
        'cboPostingCodes
        '
        Me.cboPostingCodes.AutoCompleteCustomSource = CType(resources.GetObject("cboPostingCodes.AutoCompleteCustomSource"), Object)
        Me.cboPostingCodes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPostingCodes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboPostingCodes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPostingCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPostingCodes.DropDownWidth = 0
        Me.cboPostingCodes.DroppedDown = False
        Me.cboPostingCodes.FormattingEnabled = False
        Me.cboPostingCodes.Location = New System.Drawing.Point(12, 75)
        Me.cboPostingCodes.MaxDropDownItems = 7
        Me.cboPostingCodes.Name = "cboPostingCodes"
        Me.cboPostingCodes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPostingCodes.Size = New System.Drawing.Size(189, 20)
        Me.cboPostingCodes.Sorted = False
        Me.cboPostingCodes.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 59)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Posting Code:"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = Global.Architectural.My.Resources.Resources.delete
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(394, 289)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(68, 27)
        Me.btnClose.TabIndex = 23
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Image = Global.Architectural.My.Resources.Resources.accept
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(320, 289)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(68, 27)
        Me.btnSave.TabIndex = 22
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'pnlClient
        '
        Me.pnlClient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlClient.BackColor = System.Drawing.Color.Transparent
        Me.pnlClient.Controls.Add(Me.cboPostingCodes)
        Me.pnlClient.Controls.Add(Me.Label6)
        Me.pnlClient.Controls.Add(Me.cboTransactionAccounts)
        Me.pnlClient.Controls.Add(Me.Label5)
        Me.pnlClient.Enabled = False
        Me.pnlClient.Location = New System.Drawing.Point(261, 134)
        Me.pnlClient.Name = "pnlClient"
        Me.pnlClient.Size = New System.Drawing.Size(211, 117)
        Me.pnlClient.TabIndex = 24
        '
        'frmStageFee
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(474, 325)
        Me.Controls.Add(Me.pnlClient)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tvMain)
        Me.Controls.Add(Me.chkRefundableDeposit)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboFeeTypes)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(482, 355)
        Me.Name = "frmStageFee"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Fee/Deposit - [Stage]"
        CType(Me.cboFeeTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFeeTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRefundableDeposit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRefundableDeposit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTransactionAccounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTransactionAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPostingCodes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPostingCodes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlClient.ResumeLayout(False)
        Me.pnlClient.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents cboFeeTypes As ControlsLib.BMComboBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents txtDescription As ControlsLib.BMMultiLineTextBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents txtAmount As ControlsLib.DJTextBox
    Private WithEvents chkRefundableDeposit As ControlsLib.TGCheckBox
    Private WithEvents tvMain As ControlsLib.DJTreeView
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents cboTransactionAccounts As ControlsLib.BMComboBox
    Private WithEvents cboPostingCodes As ControlsLib.BMComboBox
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents btnClose As ControlsLib.DJButton
    Private WithEvents btnSave As ControlsLib.DJButton
    Private WithEvents pnlClient As System.Windows.Forms.Panel
    Private WithEvents TreeListColumn1 As DevExpress.XtraTreeList.Columns.TreeListColumn

End Class
