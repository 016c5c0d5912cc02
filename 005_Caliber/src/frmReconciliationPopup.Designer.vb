<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReconciliationPopup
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReconciliationPopup))
        Me.dgRecItemChecks = New ControlsLib.DJWindowsDataGridView()
        Me.colCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colClearedDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCheckNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mnuChecks = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mniLinkCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniCheckRemoveLink = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniRemoveCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.llClearCheckSel = New ControlsLib.DJLinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.LinkLabel1 = New ControlsLib.DJLinkLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgRecItemsDeposits = New ControlsLib.DJWindowsDataGridView()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mnuDeposit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mniLinkDeposit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniDepositRemoveLink = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniRemoveDeposit = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.dgRecItemChecks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuChecks.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        CType(Me.dgRecItemsDeposits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuDeposit.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgRecItemChecks
        '
        Me.dgRecItemChecks.AllowUserToAddRows = False
        Me.dgRecItemChecks.AllowUserToDeleteRows = False
        Me.dgRecItemChecks.AllowUserToOrderColumns = True
        Me.dgRecItemChecks.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.MintCream
        Me.dgRecItemChecks.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgRecItemChecks.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgRecItemChecks.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgRecItemChecks.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgRecItemChecks.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck, Me.colClearedDate, Me.colAmount, Me.colCheckNumber, Me.colDesc, Me.colFill})
        Me.dgRecItemChecks.ContextMenuStrip = Me.mnuChecks
        Me.dgRecItemChecks.Location = New System.Drawing.Point(3, 21)
        Me.dgRecItemChecks.MultiSelect = False
        Me.dgRecItemChecks.Name = "dgRecItemChecks"
        Me.dgRecItemChecks.RowHeadersVisible = False
        Me.dgRecItemChecks.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgRecItemChecks.Size = New System.Drawing.Size(591, 219)
        Me.dgRecItemChecks.TabIndex = 0
        '
        'colCheck
        '
        Me.colCheck.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCheck.HeaderText = ""
        Me.colCheck.Name = "colCheck"
        Me.colCheck.ReadOnly = True
        Me.colCheck.Width = 5
        '
        'colClearedDate
        '
        Me.colClearedDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colClearedDate.HeaderText = "Date"
        Me.colClearedDate.Name = "colClearedDate"
        Me.colClearedDate.ReadOnly = True
        Me.colClearedDate.Width = 56
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.Width = 73
        '
        'colCheckNumber
        '
        Me.colCheckNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCheckNumber.HeaderText = "Check #"
        Me.colCheckNumber.Name = "colCheckNumber"
        Me.colCheckNumber.ReadOnly = True
        Me.colCheckNumber.Width = 73
        '
        'colDesc
        '
        Me.colDesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDesc.HeaderText = "Description"
        Me.colDesc.Name = "colDesc"
        Me.colDesc.ReadOnly = True
        Me.colDesc.Width = 91
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'mnuChecks
        '
        Me.mnuChecks.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniLinkCheck, Me.mniCheckRemoveLink, Me.mniRemoveCheck})
        Me.mnuChecks.Name = "mnuChecks"
        Me.mnuChecks.Size = New System.Drawing.Size(273, 70)
        '
        'mniLinkCheck
        '
        Me.mniLinkCheck.Name = "mniLinkCheck"
        Me.mniLinkCheck.Size = New System.Drawing.Size(272, 22)
        Me.mniLinkCheck.Text = "Link to Currently Selected Check Item"
        '
        'mniCheckRemoveLink
        '
        Me.mniCheckRemoveLink.Name = "mniCheckRemoveLink"
        Me.mniCheckRemoveLink.Size = New System.Drawing.Size(272, 22)
        Me.mniCheckRemoveLink.Text = "Remove Link"
        '
        'mniRemoveCheck
        '
        Me.mniRemoveCheck.Name = "mniRemoveCheck"
        Me.mniRemoveCheck.Size = New System.Drawing.Size(272, 22)
        Me.mniRemoveCheck.Text = "Remove Item"
        '
        'pnlTop
        '
        Me.pnlTop.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTop.BackColor = System.Drawing.Color.Transparent
        Me.pnlTop.Controls.Add(Me.llClearCheckSel)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.dgRecItemChecks)
        Me.pnlTop.Location = New System.Drawing.Point(0, -7)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(594, 266)
        Me.pnlTop.TabIndex = 1
        '
        'llClearCheckSel
        '
        Me.llClearCheckSel.AutoSize = True
        Me.llClearCheckSel.BackColor = System.Drawing.Color.Transparent
        Me.llClearCheckSel.Location = New System.Drawing.Point(83, 5)
        Me.llClearCheckSel.Name = "llClearCheckSel"
        Me.llClearCheckSel.Size = New System.Drawing.Size(83, 13)
        Me.llClearCheckSel.TabIndex = 2
        Me.llClearCheckSel.TabStop = True
        Me.llClearCheckSel.Text = "Clear Selection"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Checks"
        '
        'pnlBottom
        '
        Me.pnlBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBottom.BackColor = System.Drawing.Color.Transparent
        Me.pnlBottom.Controls.Add(Me.LinkLabel1)
        Me.pnlBottom.Controls.Add(Me.Label2)
        Me.pnlBottom.Controls.Add(Me.dgRecItemsDeposits)
        Me.pnlBottom.Location = New System.Drawing.Point(0, 259)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(594, 305)
        Me.pnlBottom.TabIndex = 2
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Location = New System.Drawing.Point(83, 3)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(83, 13)
        Me.LinkLabel1.TabIndex = 3
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Clear Selection"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Deposits"
        '
        'dgRecItemsDeposits
        '
        Me.dgRecItemsDeposits.AllowUserToAddRows = False
        Me.dgRecItemsDeposits.AllowUserToDeleteRows = False
        Me.dgRecItemsDeposits.AllowUserToOrderColumns = True
        Me.dgRecItemsDeposits.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.MintCream
        Me.dgRecItemsDeposits.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgRecItemsDeposits.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgRecItemsDeposits.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgRecItemsDeposits.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgRecItemsDeposits.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6})
        Me.dgRecItemsDeposits.ContextMenuStrip = Me.mnuDeposit
        Me.dgRecItemsDeposits.Location = New System.Drawing.Point(3, 19)
        Me.dgRecItemsDeposits.MultiSelect = False
        Me.dgRecItemsDeposits.Name = "dgRecItemsDeposits"
        Me.dgRecItemsDeposits.RowHeadersVisible = False
        Me.dgRecItemsDeposits.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgRecItemsDeposits.Size = New System.Drawing.Size(591, 258)
        Me.dgRecItemsDeposits.TabIndex = 0
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewCheckBoxColumn1.HeaderText = ""
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.ReadOnly = True
        Me.DataGridViewCheckBoxColumn1.Width = 5
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Date"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 56
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.HeaderText = "Amount"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 73
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn4.HeaderText = "Ref #"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 59
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn5.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 91
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn6.HeaderText = ""
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'mnuDeposit
        '
        Me.mnuDeposit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniLinkDeposit, Me.mniDepositRemoveLink, Me.mniRemoveDeposit})
        Me.mnuDeposit.Name = "mnuDeposit"
        Me.mnuDeposit.Size = New System.Drawing.Size(280, 70)
        '
        'mniLinkDeposit
        '
        Me.mniLinkDeposit.Name = "mniLinkDeposit"
        Me.mniLinkDeposit.Size = New System.Drawing.Size(279, 22)
        Me.mniLinkDeposit.Text = "Link to Currently Selected Deposit Item"
        '
        'mniDepositRemoveLink
        '
        Me.mniDepositRemoveLink.Name = "mniDepositRemoveLink"
        Me.mniDepositRemoveLink.Size = New System.Drawing.Size(279, 22)
        Me.mniDepositRemoveLink.Text = "Remove Link"
        '
        'mniRemoveDeposit
        '
        Me.mniRemoveDeposit.Name = "mniRemoveDeposit"
        Me.mniRemoveDeposit.Size = New System.Drawing.Size(279, 22)
        Me.mniRemoveDeposit.Text = "Remove Item"
        '
        'frmReconciliationPopup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(594, 557)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmReconciliationPopup"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Reconciliation Items"
        Me.TopMost = True
        CType(Me.dgRecItemChecks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuChecks.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBottom.PerformLayout()
        CType(Me.dgRecItemsDeposits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuDeposit.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgRecItemChecks As System.Windows.Forms.DataGridView
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents dgRecItemsDeposits As System.Windows.Forms.DataGridView
    Friend WithEvents llClearCheckSel As ControlsLib.DJLinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As ControlsLib.DJLinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents colCheck As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colClearedDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCheckNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents mnuChecks As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mniLinkCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniRemoveCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents mnuDeposit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mniLinkDeposit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniRemoveDeposit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniCheckRemoveLink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniDepositRemoveLink As System.Windows.Forms.ToolStripMenuItem
End Class
