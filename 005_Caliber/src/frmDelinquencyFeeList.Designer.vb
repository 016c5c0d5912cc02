<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDelinquencyFeeList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDelinquencyFeeList))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgLateFees = New ControlsLib.DJWindowsDataGridView()
        Me.colProcess = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colStageName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStageCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGroup = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAcctNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Homeowner = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnitNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPostingDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLastPaymentAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLastPaymentDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnProcess = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.dgLateFees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgLateFees
        '
        Me.dgLateFees.AllowUserToAddRows = False
        Me.dgLateFees.AllowUserToDeleteRows = False
        Me.dgLateFees.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgLateFees.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgLateFees.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgLateFees.BackgroundColor = System.Drawing.Color.White
        Me.dgLateFees.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(205, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgLateFees.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgLateFees.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgLateFees.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colProcess, Me.colStageName, Me.colStageCode, Me.colClient, Me.colGroup, Me.colAcctNum, Me.Homeowner, Me.colUnitNumber, Me.colAmount, Me.colPostingDate, Me.colLastPaymentAmount, Me.colLastPaymentDate, Me.DataGridViewTextBoxColumn14})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgLateFees.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgLateFees.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgLateFees.Location = New System.Drawing.Point(12, 27)
        Me.dgLateFees.MultiSelect = False
        Me.dgLateFees.Name = "dgLateFees"
        Me.dgLateFees.RowHeadersVisible = False
        Me.dgLateFees.RowTemplate.Height = 18
        Me.dgLateFees.RowTemplate.ReadOnly = True
        Me.dgLateFees.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgLateFees.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgLateFees.Size = New System.Drawing.Size(758, 494)
        Me.dgLateFees.TabIndex = 26
        '
        'colProcess
        '
        Me.colProcess.HeaderText = ""
        Me.colProcess.MinimumWidth = 20
        Me.colProcess.Name = "colProcess"
        Me.colProcess.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colProcess.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colProcess.Width = 20
        '
        'colStageName
        '
        Me.colStageName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colStageName.HeaderText = "Stage Name"
        Me.colStageName.Name = "colStageName"
        Me.colStageName.ReadOnly = True
        Me.colStageName.Width = 93
        '
        'colStageCode
        '
        Me.colStageCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colStageCode.DefaultCellStyle = DataGridViewCellStyle4
        Me.colStageCode.HeaderText = "Stage Code"
        Me.colStageCode.Name = "colStageCode"
        Me.colStageCode.ReadOnly = True
        Me.colStageCode.Width = 91
        '
        'colClient
        '
        Me.colClient.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colClient.HeaderText = "Client"
        Me.colClient.Name = "colClient"
        Me.colClient.ReadOnly = True
        Me.colClient.Width = 62
        '
        'colGroup
        '
        Me.colGroup.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colGroup.HeaderText = "Group"
        Me.colGroup.Name = "colGroup"
        Me.colGroup.ReadOnly = True
        Me.colGroup.Width = 65
        '
        'colAcctNum
        '
        Me.colAcctNum.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colAcctNum.DefaultCellStyle = DataGridViewCellStyle5
        Me.colAcctNum.HeaderText = "Account Number"
        Me.colAcctNum.Name = "colAcctNum"
        Me.colAcctNum.ReadOnly = True
        Me.colAcctNum.Width = 118
        '
        'Homeowner
        '
        Me.Homeowner.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Homeowner.HeaderText = "Homeowner"
        Me.Homeowner.Name = "Homeowner"
        Me.Homeowner.ReadOnly = True
        Me.Homeowner.Width = 95
        '
        'colUnitNumber
        '
        Me.colUnitNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colUnitNumber.HeaderText = "Unit Number"
        Me.colUnitNumber.Name = "colUnitNumber"
        Me.colUnitNumber.ReadOnly = True
        Me.colUnitNumber.Width = 98
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.Width = 73
        '
        'colPostingDate
        '
        Me.colPostingDate.HeaderText = "Posting Date"
        Me.colPostingDate.Name = "colPostingDate"
        Me.colPostingDate.ReadOnly = True
        '
        'colLastPaymentAmount
        '
        Me.colLastPaymentAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colLastPaymentAmount.HeaderText = "Last Payment Amount"
        Me.colLastPaymentAmount.Name = "colLastPaymentAmount"
        Me.colLastPaymentAmount.Width = 142
        '
        'colLastPaymentDate
        '
        Me.colLastPaymentDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colLastPaymentDate.DefaultCellStyle = DataGridViewCellStyle6
        Me.colLastPaymentDate.HeaderText = "Last Payment Date"
        Me.colLastPaymentDate.Name = "colLastPaymentDate"
        Me.colLastPaymentDate.Width = 125
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn14.HeaderText = ""
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(712, 527)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(63, 23)
        Me.btnCancel.TabIndex = 27
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnProcess
        '
        Me.btnProcess.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProcess.Location = New System.Drawing.Point(643, 527)
        Me.btnProcess.Name = "btnProcess"
        Me.btnProcess.Size = New System.Drawing.Size(63, 23)
        Me.btnProcess.TabIndex = 28
        Me.btnProcess.Text = "Process"
        Me.btnProcess.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(256, 13)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "All checked delinquency items will be processed."
        '
        'frmDelinquencyFeeList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(782, 556)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnProcess)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.dgLateFees)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDelinquencyFeeList"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Apply Delinquency Items"
        CType(Me.dgLateFees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgLateFees As System.Windows.Forms.DataGridView
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnProcess As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents colProcess As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colStageName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStageCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colClient As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colGroup As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAcctNum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Homeowner As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUnitNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPostingDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLastPaymentAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLastPaymentDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
