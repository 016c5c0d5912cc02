<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDelinquencyChargeSelector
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDelinquencyChargeSelector))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmbTransactionAccounts = New ControlsLib.BMComboBox()
        Me.dgCharges = New ControlsLib.DJDataGridView()
        Me.colSelected = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPostingCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New ControlsLib.DJLabel()
        Me.Label2 = New ControlsLib.DJLabel()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.lblUnitAccount = New ControlsLib.DJLabel()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cbCheck = New DevExpress.XtraEditors.CheckEdit()
        Me.cbUncheck = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.cmbTransactionAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTransactionAccounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgCharges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbCheck.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbUncheck.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbTransactionAccounts
        '
        Me.cmbTransactionAccounts.AutoCompleteCustomSource = resources.GetObject("cmbTransactionAccounts.AutoCompleteCustomSource")
        Me.cmbTransactionAccounts.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbTransactionAccounts.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbTransactionAccounts.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbTransactionAccounts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cmbTransactionAccounts.DropDownWidth = 0
        Me.cmbTransactionAccounts.DroppedDown = False
        Me.cmbTransactionAccounts.FormattingEnabled = False
        Me.cmbTransactionAccounts.Location = New System.Drawing.Point(12, 66)
        Me.cmbTransactionAccounts.MaxDropDownItems = 10
        Me.cmbTransactionAccounts.Name = "cmbTransactionAccounts"
        Me.cmbTransactionAccounts.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbTransactionAccounts.Properties.DropDownRows = 10
        Me.cmbTransactionAccounts.Size = New System.Drawing.Size(361, 20)
        Me.cmbTransactionAccounts.Sorted = False
        Me.cmbTransactionAccounts.TabIndex = 0
        '
        'dgCharges
        '
        Me.dgCharges.AllowGridPopupMenu = False
        Me.dgCharges.AllowUserToAddRows = False
        Me.dgCharges.AllowUserToDeleteRows = False
        Me.dgCharges.AllowUserToEditRows = True
        Me.dgCharges.AllowUserToOrderColumns = False
        Me.dgCharges.AllowUserToResizeColumns = False
        Me.dgCharges.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.dgCharges.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgCharges.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgCharges.AutoSelectFirstRow = True
        Me.dgCharges.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgCharges.BackGroundColor = System.Drawing.Color.Empty
        Me.dgCharges.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgCharges.Cells = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgCharges.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgCharges.ColumnHeadersHeightSizeMode = 0
        Me.dgCharges.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSelected, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.colBalance, Me.colPostingCode, Me.DataGridViewTextBoxColumn11})
        Me.dgCharges.CurrentCell = Nothing
        Me.dgCharges.Cursor = System.Windows.Forms.Cursors.[Default]
        Me.dgCharges.CustomDraw = False
        Me.dgCharges.CustomSort = False
        Me.dgCharges.Location = New System.Drawing.Point(12, 117)
        Me.dgCharges.MultiSelect = False
        Me.dgCharges.Name = "dgCharges"
        Me.dgCharges.[ReadOnly] = False
        Me.dgCharges.RowHeadersVisible = False
        Me.dgCharges.RowHeadersWidthSizeMode = 0
        Me.dgCharges.Rows = CType(resources.GetObject("dgCharges.Rows"), System.Collections.ArrayList)
        Me.dgCharges.RowsDefaultCellStyle = Nothing
        Me.dgCharges.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgCharges.SelectionMode = True
        Me.dgCharges.ShowEditingIcon = False
        Me.dgCharges.Size = New System.Drawing.Size(690, 343)
        Me.dgCharges.TabIndex = 54
        '
        'colSelected
        '
        Me.colSelected.HeaderText = "Select"
        Me.colSelected.MinimumWidth = 28
        Me.colSelected.Name = "colSelected"
        Me.colSelected.Width = 28
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn9.HeaderText = "Posting Date"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.[ReadOnly] = True
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn10.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn10.HeaderText = "Charge Amount"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.[ReadOnly] = True
        '
        'colBalance
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colBalance.DefaultCellStyle = DataGridViewCellStyle4
        Me.colBalance.HeaderText = "Balance"
        Me.colBalance.Name = "colBalance"
        Me.colBalance.[ReadOnly] = True
        Me.colBalance.Width = 72
        '
        'colPostingCode
        '
        Me.colPostingCode.HeaderText = "Posting Code"
        Me.colPostingCode.Name = "colPostingCode"
        Me.colPostingCode.[ReadOnly] = True
        Me.colPostingCode.Width = 101
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn11.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.[ReadOnly] = True
        '
        'Label1
        '
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 55
        Me.Label1.Text = "Transaction Account"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(9, 101)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(241, 13)
        Me.Label2.TabIndex = 56
        Me.Label2.Text = "Charges to be added to new delinquency process."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 1
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList2
        Me.btnSave.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(536, 466)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(86, 27)
        Me.btnSave.TabIndex = 58
        Me.btnSave.Text = "Continue"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "ClosePreviewHS.bmp")
        Me.ImageList2.Images.SetKeyName(1, "RightArrowHS.png")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 0
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList2
        Me.btnCancel.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(628, 466)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 57
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblUnitAccount
        '
        Me.lblUnitAccount.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblUnitAccount.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnitAccount.Location = New System.Drawing.Point(12, 22)
        Me.lblUnitAccount.Name = "lblUnitAccount"
        Me.lblUnitAccount.Size = New System.Drawing.Size(39, 13)
        Me.lblUnitAccount.TabIndex = 59
        Me.lblUnitAccount.Text = "Label3"
        Me.lblUnitAccount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        '
        'cbCheck
        '
        Me.cbCheck.EditValue = True
        Me.cbCheck.Location = New System.Drawing.Point(12, 462)
        Me.cbCheck.Name = "cbCheck"
        Me.cbCheck.Properties.Caption = "Check All"
        Me.cbCheck.Size = New System.Drawing.Size(75, 19)
        Me.cbCheck.TabIndex = 64
        '
        'cbUncheck
        '
        Me.cbUncheck.Location = New System.Drawing.Point(12, 481)
        Me.cbUncheck.Name = "cbUncheck"
        Me.cbUncheck.Properties.Caption = "Uncheck All"
        Me.cbUncheck.Size = New System.Drawing.Size(75, 19)
        Me.cbUncheck.TabIndex = 65
        '
        'frmDelinquencyChargeSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(714, 505)
        Me.Controls.Add(Me.cbUncheck)
        Me.Controls.Add(Me.cbCheck)
        Me.Controls.Add(Me.lblUnitAccount)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgCharges)
        Me.Controls.Add(Me.cmbTransactionAccounts)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDelinquencyChargeSelector"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Charge Selector"
        CType(Me.cmbTransactionAccounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTransactionAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgCharges, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbCheck.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbUncheck.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmbTransactionAccounts As ControlsLib.BMComboBox
    Friend WithEvents dgCharges As ControlsLib.DJDataGridView
    Friend WithEvents Label1 As ControlsLib.DJLabel
    Friend WithEvents Label2 As ControlsLib.DJLabel
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents colSelected As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As DataGridViewTextBoxColumn
    Friend WithEvents colBalance As DataGridViewTextBoxColumn
    Friend WithEvents colPostingCode As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As DataGridViewTextBoxColumn
    Friend WithEvents lblUnitAccount As ControlsLib.DJLabel
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents cbCheck As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbUncheck As DevExpress.XtraEditors.CheckEdit
End Class
