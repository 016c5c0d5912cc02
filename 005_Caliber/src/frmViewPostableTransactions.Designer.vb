<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewPostableTransactions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewPostableTransactions))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnPost = New ControlsLib.DJButton()
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.colCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colTransaction = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOpenAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPostingDate = New Common_Objects.DataGridDatePickerControl()
        Me.colLongDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTransactionAccount = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colPostingCode = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colCostCenter = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colLawFirm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMatterID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnPost)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 338)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(784, 40)
        Me.Panel1.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(702, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "money_add.png")
        Me.ImageList1.Images.SetKeyName(5, "arrow_right.png")
        '
        'btnPost
        '
        Me.btnPost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPost.BackColor = System.Drawing.SystemColors.Control
        Me.btnPost.ImageIndex = 5
        Me.btnPost.ImageList = Me.ImageList1
        Me.btnPost.Location = New System.Drawing.Point(622, 6)
        Me.btnPost.Name = "btnPost"
        Me.btnPost.Size = New System.Drawing.Size(74, 27)
        Me.btnPost.TabIndex = 10
        Me.btnPost.Text = " Post"
        Me.btnPost.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPost.UseVisualStyleBackColor = False
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.AliceBlue
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMain.BackgroundColor = System.Drawing.Color.White
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck, Me.colTransaction, Me.colAmount, Me.colOpenAmount, Me.colPostingDate, Me.colLongDesc, Me.colTransactionAccount, Me.colPostingCode, Me.colCostCenter, Me.colLawFirm, Me.colMatterID})
        Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMain.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgMain.Location = New System.Drawing.Point(0, 0)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgMain.Size = New System.Drawing.Size(784, 338)
        Me.dgMain.TabIndex = 1
        '
        'colCheck
        '
        Me.colCheck.HeaderText = ""
        Me.colCheck.MinimumWidth = 35
        Me.colCheck.Name = "colCheck"
        Me.colCheck.Width = 35
        '
        'colTransaction
        '
        Me.colTransaction.HeaderText = "Transaction"
        Me.colTransaction.Name = "colTransaction"
        Me.colTransaction.ReadOnly = True
        '
        'colAmount
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle2
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        '
        'colOpenAmount
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colOpenAmount.DefaultCellStyle = DataGridViewCellStyle3
        Me.colOpenAmount.HeaderText = "Open Amount"
        Me.colOpenAmount.Name = "colOpenAmount"
        Me.colOpenAmount.ReadOnly = True
        '
        'colPostingDate
        '
        Me.colPostingDate.HeaderText = "Posting Date"
        Me.colPostingDate.Name = "colPostingDate"
        Me.colPostingDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPostingDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colLongDesc
        '
        Me.colLongDesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colLongDesc.HeaderText = "Description"
        Me.colLongDesc.MinimumWidth = 200
        Me.colLongDesc.Name = "colLongDesc"
        '
        'colTransactionAccount
        '
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        Me.colTransactionAccount.DefaultCellStyle = DataGridViewCellStyle4
        Me.colTransactionAccount.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.colTransactionAccount.DisplayStyleForCurrentCellOnly = True
        Me.colTransactionAccount.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.colTransactionAccount.HeaderText = "Transaction Account"
        Me.colTransactionAccount.MinimumWidth = 150
        Me.colTransactionAccount.Name = "colTransactionAccount"
        Me.colTransactionAccount.Width = 150
        '
        'colPostingCode
        '
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.White
        Me.colPostingCode.DefaultCellStyle = DataGridViewCellStyle5
        Me.colPostingCode.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.colPostingCode.DisplayStyleForCurrentCellOnly = True
        Me.colPostingCode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.colPostingCode.HeaderText = "Posting Code"
        Me.colPostingCode.MinimumWidth = 150
        Me.colPostingCode.Name = "colPostingCode"
        Me.colPostingCode.Width = 150
        '
        'colCostCenter
        '
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.White
        Me.colCostCenter.DefaultCellStyle = DataGridViewCellStyle6
        Me.colCostCenter.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.colCostCenter.DisplayStyleForCurrentCellOnly = True
        Me.colCostCenter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.colCostCenter.HeaderText = "Cost Center"
        Me.colCostCenter.MinimumWidth = 150
        Me.colCostCenter.Name = "colCostCenter"
        Me.colCostCenter.Width = 150
        '
        'colLawFirm
        '
        Me.colLawFirm.HeaderText = "Law Firm"
        Me.colLawFirm.Name = "colLawFirm"
        Me.colLawFirm.ReadOnly = True
        '
        'colMatterID
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colMatterID.DefaultCellStyle = DataGridViewCellStyle7
        Me.colMatterID.HeaderText = "Matter ID"
        Me.colMatterID.Name = "colMatterID"
        Me.colMatterID.ReadOnly = True
        '
        'frmViewPostableTransactions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 378)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmViewPostableTransactions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Transactions Needing Posting"
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnPost As ControlsLib.DJButton
    Public WithEvents dgMain As System.Windows.Forms.DataGridView
    Friend WithEvents colCheck As DataGridViewCheckBoxColumn
    Friend WithEvents colTransaction As DataGridViewTextBoxColumn
    Friend WithEvents colAmount As DataGridViewTextBoxColumn
    Friend WithEvents colOpenAmount As DataGridViewTextBoxColumn
    Friend WithEvents colPostingDate As Common_Objects.DataGridDatePickerControl
    Friend WithEvents colLongDesc As DataGridViewTextBoxColumn
    Friend WithEvents colTransactionAccount As DataGridViewComboBoxColumn
    Friend WithEvents colPostingCode As DataGridViewComboBoxColumn
    Friend WithEvents colCostCenter As DataGridViewComboBoxColumn
    Friend WithEvents colLawFirm As DataGridViewTextBoxColumn
    Friend WithEvents colMatterID As DataGridViewTextBoxColumn
End Class
