<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCDVendorClientAccountNumbers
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
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCDVendorClientAccountNumbers))
        Me.dgAccountNumbers = New ControlsLib.DJWindowsDataGridView()
        Me.colClientVendor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAccountNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbClients = New ControlsLib.BMComboBox()
        Me.rdoByClient = New System.Windows.Forms.RadioButton()
        Me.rdoByVendor = New System.Windows.Forms.RadioButton()
        Me.cmbVendors = New ControlsLib.BMComboBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.btnSAve = New ControlsLib.DJButton()
        Me.rdoOtherPayee = New System.Windows.Forms.RadioButton()
        Me.cmbOtherPayee = New ControlsLib.BMComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.dgAccountNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgAccountNumbers
        '
        Me.dgAccountNumbers.AllowUserToAddRows = False
        Me.dgAccountNumbers.AllowUserToDeleteRows = False
        Me.dgAccountNumbers.AllowUserToResizeRows = False
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAccountNumbers.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgAccountNumbers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgAccountNumbers.BackgroundColor = System.Drawing.Color.White
        Me.dgAccountNumbers.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAccountNumbers.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgAccountNumbers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgAccountNumbers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colClientVendor, Me.colAccountNumber, Me.colFill})
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAccountNumbers.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgAccountNumbers.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgAccountNumbers.Location = New System.Drawing.Point(12, 83)
        Me.dgAccountNumbers.MultiSelect = False
        Me.dgAccountNumbers.Name = "dgAccountNumbers"
        Me.dgAccountNumbers.RowHeadersVisible = False
        Me.dgAccountNumbers.RowTemplate.Height = 18
        Me.dgAccountNumbers.RowTemplate.ReadOnly = True
        Me.dgAccountNumbers.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAccountNumbers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgAccountNumbers.Size = New System.Drawing.Size(474, 362)
        Me.dgAccountNumbers.TabIndex = 39
        '
        'colClientVendor
        '
        Me.colClientVendor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colClientVendor.HeaderText = "Vendor"
        Me.colClientVendor.Name = "colClientVendor"
        Me.colClientVendor.ReadOnly = True
        Me.colClientVendor.Width = 70
        '
        'colAccountNumber
        '
        Me.colAccountNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAccountNumber.HeaderText = "Account Number"
        Me.colAccountNumber.Name = "colAccountNumber"
        Me.colAccountNumber.Width = 118
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'cmbClients
        '
        Me.cmbClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbClients.FormattingEnabled = True
        Me.cmbClients.Location = New System.Drawing.Point(12, 46)
        Me.cmbClients.Name = "cmbClients"
        Me.cmbClients.Size = New System.Drawing.Size(474, 21)
        Me.cmbClients.TabIndex = 40
        '
        'rdoByClient
        '
        Me.rdoByClient.AutoSize = True
        Me.rdoByClient.BackColor = System.Drawing.Color.Transparent
        Me.rdoByClient.Checked = True
        Me.rdoByClient.Location = New System.Drawing.Point(12, 12)
        Me.rdoByClient.Name = "rdoByClient"
        Me.rdoByClient.Size = New System.Drawing.Size(98, 17)
        Me.rdoByClient.TabIndex = 41
        Me.rdoByClient.TabStop = True
        Me.rdoByClient.Text = "View by Client"
        Me.rdoByClient.UseVisualStyleBackColor = False
        '
        'rdoByVendor
        '
        Me.rdoByVendor.AutoSize = True
        Me.rdoByVendor.BackColor = System.Drawing.Color.Transparent
        Me.rdoByVendor.Location = New System.Drawing.Point(127, 12)
        Me.rdoByVendor.Name = "rdoByVendor"
        Me.rdoByVendor.Size = New System.Drawing.Size(106, 17)
        Me.rdoByVendor.TabIndex = 42
        Me.rdoByVendor.Text = "View by Vendor"
        Me.rdoByVendor.UseVisualStyleBackColor = False
        '
        'cmbVendors
        '
        Me.cmbVendors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVendors.FormattingEnabled = True
        Me.cmbVendors.Location = New System.Drawing.Point(12, 46)
        Me.cmbVendors.Name = "cmbVendors"
        Me.cmbVendors.Size = New System.Drawing.Size(474, 21)
        Me.cmbVendors.TabIndex = 43
        Me.cmbVendors.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "ClosePreviewHS.bmp")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.ImageIndex = 1
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.Location = New System.Drawing.Point(412, 461)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 44
        Me.btnClose.Text = "Cancel"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnSAve
        '
        Me.btnSAve.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSAve.BackColor = System.Drawing.SystemColors.Control
        Me.btnSAve.ImageIndex = 0
        Me.btnSAve.ImageList = Me.ImageList1
        Me.btnSAve.Location = New System.Drawing.Point(332, 461)
        Me.btnSAve.Name = "btnSAve"
        Me.btnSAve.Size = New System.Drawing.Size(74, 27)
        Me.btnSAve.TabIndex = 45
        Me.btnSAve.Text = "Save"
        Me.btnSAve.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSAve.UseVisualStyleBackColor = False
        '
        'rdoOtherPayee
        '
        Me.rdoOtherPayee.AutoSize = True
        Me.rdoOtherPayee.BackColor = System.Drawing.Color.Transparent
        Me.rdoOtherPayee.Location = New System.Drawing.Point(240, 12)
        Me.rdoOtherPayee.Name = "rdoOtherPayee"
        Me.rdoOtherPayee.Size = New System.Drawing.Size(136, 17)
        Me.rdoOtherPayee.TabIndex = 46
        Me.rdoOtherPayee.Text = "View by 'Other Payee'"
        Me.rdoOtherPayee.UseVisualStyleBackColor = False
        '
        'cmbOtherPayee
        '
        Me.cmbOtherPayee.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOtherPayee.FormattingEnabled = True
        Me.cmbOtherPayee.Location = New System.Drawing.Point(12, 46)
        Me.cmbOtherPayee.Name = "cmbOtherPayee"
        Me.cmbOtherPayee.Size = New System.Drawing.Size(474, 21)
        Me.cmbOtherPayee.TabIndex = 47
        Me.cmbOtherPayee.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.DarkRed
        Me.Label1.Location = New System.Drawing.Point(12, 461)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "*(OP) = Other Payee"
        '
        'frmCDVendorClientAccountNumbers
        '
        Me.AcceptButton = Me.btnSAve
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(498, 500)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbOtherPayee)
        Me.Controls.Add(Me.rdoOtherPayee)
        Me.Controls.Add(Me.btnSAve)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.rdoByVendor)
        Me.Controls.Add(Me.rdoByClient)
        Me.Controls.Add(Me.cmbClients)
        Me.Controls.Add(Me.dgAccountNumbers)
        Me.Controls.Add(Me.cmbVendors)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCDVendorClientAccountNumbers"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Central Disbursing Account Numbers"
        CType(Me.dgAccountNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgAccountNumbers As DataGridView
    Friend WithEvents cmbClients As ControlsLib.BMComboBox
    Friend WithEvents rdoByClient As RadioButton
    Friend WithEvents rdoByVendor As RadioButton
    Friend WithEvents cmbVendors As ControlsLib.BMComboBox
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents btnSAve As ControlsLib.DJButton
    Friend WithEvents colClientVendor As DataGridViewTextBoxColumn
    Friend WithEvents colAccountNumber As DataGridViewTextBoxColumn
    Friend WithEvents colFill As DataGridViewTextBoxColumn
    Friend WithEvents rdoOtherPayee As RadioButton
    Friend WithEvents cmbOtherPayee As ControlsLib.BMComboBox
    Friend WithEvents Label1 As Label
End Class
