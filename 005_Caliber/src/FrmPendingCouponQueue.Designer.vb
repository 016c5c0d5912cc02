<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPendingCouponQueue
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPendingCouponQueue))
        Me.dgCoupons = New ControlsLib.DJWindowsDataGridView()
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAccountNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPrimaryOwner = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStartDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEndDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.llDelete = New ControlsLib.DJLinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnReportGen = New ControlsLib.DJButton()
        CType(Me.dgCoupons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgCoupons
        '
        Me.dgCoupons.AllowUserToAddRows = False
        Me.dgCoupons.AllowUserToDeleteRows = False
        Me.dgCoupons.AllowUserToResizeRows = False
        Me.dgCoupons.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgCoupons.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgCoupons.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgCoupons.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colClient, Me.colAccountNumber, Me.colPrimaryOwner, Me.colStartDate, Me.colEndDate, Me.colAmount, Me.colFill})
        Me.dgCoupons.Location = New System.Drawing.Point(12, 33)
        Me.dgCoupons.Name = "dgCoupons"
        Me.dgCoupons.RowHeadersVisible = False
        Me.dgCoupons.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgCoupons.Size = New System.Drawing.Size(637, 319)
        Me.dgCoupons.TabIndex = 0
        '
        'colClient
        '
        Me.colClient.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colClient.HeaderText = "Client"
        Me.colClient.Name = "colClient"
        Me.colClient.ReadOnly = True
        Me.colClient.Width = 62
        '
        'colAccountNumber
        '
        Me.colAccountNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAccountNumber.HeaderText = "Account #"
        Me.colAccountNumber.Name = "colAccountNumber"
        Me.colAccountNumber.ReadOnly = True
        Me.colAccountNumber.Width = 84
        '
        'colPrimaryOwner
        '
        Me.colPrimaryOwner.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colPrimaryOwner.HeaderText = "Owner"
        Me.colPrimaryOwner.Name = "colPrimaryOwner"
        Me.colPrimaryOwner.ReadOnly = True
        Me.colPrimaryOwner.Width = 67
        '
        'colStartDate
        '
        Me.colStartDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colStartDate.DefaultCellStyle = DataGridViewCellStyle4
        Me.colStartDate.HeaderText = "Start"
        Me.colStartDate.Name = "colStartDate"
        Me.colStartDate.ReadOnly = True
        Me.colStartDate.Width = 56
        '
        'colEndDate
        '
        Me.colEndDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colEndDate.DefaultCellStyle = DataGridViewCellStyle5
        Me.colEndDate.HeaderText = "End"
        Me.colEndDate.Name = "colEndDate"
        Me.colEndDate.ReadOnly = True
        Me.colEndDate.Width = 52
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle6
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.Width = 73
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "delete.bmp")
        Me.ImageList2.Images.SetKeyName(1, "RightArrow.bmp")
        Me.ImageList2.Images.SetKeyName(2, "HelpHS.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.ImageIndex = 0
        Me.btnCancel.ImageList = Me.ImageList2
        Me.btnCancel.Location = New System.Drawing.Point(575, 358)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 71
        Me.btnCancel.Text = "Close"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'llDelete
        '
        Me.llDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llDelete.AutoSize = True
        Me.llDelete.BackColor = System.Drawing.Color.Transparent
        Me.llDelete.Location = New System.Drawing.Point(12, 358)
        Me.llDelete.Name = "llDelete"
        Me.llDelete.Size = New System.Drawing.Size(111, 13)
        Me.llDelete.TabIndex = 72
        Me.llDelete.TabStop = True
        Me.llDelete.Text = "Delete Selected Item"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(266, 13)
        Me.Label1.TabIndex = 73
        Me.Label1.Text = "Pending Coupons in Queue for Third Party Output"
        '
        'btnReportGen
        '
        Me.btnReportGen.BackColor = System.Drawing.Color.Transparent
        Me.btnReportGen.FlatAppearance.BorderSize = 0
        Me.btnReportGen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReportGen.Image = CType(resources.GetObject("btnReportGen.Image"), System.Drawing.Image)
        Me.btnReportGen.Location = New System.Drawing.Point(625, 3)
        Me.btnReportGen.Name = "btnReportGen"
        Me.btnReportGen.Size = New System.Drawing.Size(24, 24)
        Me.btnReportGen.TabIndex = 74
        Me.btnReportGen.UseVisualStyleBackColor = False
        '
        'FrmPendingCouponQueue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(661, 397)
        Me.Controls.Add(Me.btnReportGen)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.llDelete)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.dgCoupons)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmPendingCouponQueue"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pending Coupons in Queue"
        CType(Me.dgCoupons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgCoupons As System.Windows.Forms.DataGridView
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents colClient As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAccountNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPrimaryOwner As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStartDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEndDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents llDelete As ControlsLib.DJLinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnReportGen As ControlsLib.DJButton
End Class
