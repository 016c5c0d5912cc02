<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBillingRecordImportOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBillingRecordImportOptions))
        Me.cmbClientCode = New ControlsLib.BMComboBox()
        Me.cmbClientName = New ControlsLib.BMComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbPostingCode = New ControlsLib.BMComboBox()
        Me.chkACH = New ControlsLib.TGCheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbTransactionAccount = New ControlsLib.BMComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDescription = New ControlsLib.BMMultiLineTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnContinue = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnBrowse = New ControlsLib.DJButton()
        Me.txtExcelPath = New ControlsLib.DJTextBox()
        Me.cmbCostCenters = New ControlsLib.BMComboBox()
        Me.cmbPaymentType = New ControlsLib.BMComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmbClientCode
        '
        Me.cmbClientCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbClientCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbClientCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbClientCode.FormattingEnabled = True
        Me.cmbClientCode.Location = New System.Drawing.Point(10, 65)
        Me.cmbClientCode.Name = "cmbClientCode"
        Me.cmbClientCode.Size = New System.Drawing.Size(103, 21)
        Me.cmbClientCode.TabIndex = 2
        '
        'cmbClientName
        '
        Me.cmbClientName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbClientName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbClientName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbClientName.FormattingEnabled = True
        Me.cmbClientName.Location = New System.Drawing.Point(128, 65)
        Me.cmbClientName.Name = "cmbClientName"
        Me.cmbClientName.Size = New System.Drawing.Size(258, 21)
        Me.cmbClientName.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(10, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Client Code"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(125, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Client Name"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(7, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Posting Code"
        '
        'cmbPostingCode
        '
        Me.cmbPostingCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbPostingCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPostingCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPostingCode.FormattingEnabled = True
        Me.cmbPostingCode.Location = New System.Drawing.Point(10, 109)
        Me.cmbPostingCode.Name = "cmbPostingCode"
        Me.cmbPostingCode.Size = New System.Drawing.Size(182, 21)
        Me.cmbPostingCode.TabIndex = 4
        '
        'chkACH
        '
        Me.chkACH.AutoSize = True
        Me.chkACH.BackColor = System.Drawing.Color.Transparent
        Me.chkACH.Location = New System.Drawing.Point(337, 212)
        Me.chkACH.Name = "chkACH"
        Me.chkACH.Size = New System.Drawing.Size(48, 17)
        Me.chkACH.TabIndex = 9
        Me.chkACH.Text = "ACH"
        Me.chkACH.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(7, 192)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(111, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Transaction Account"
        '
        'cmbTransactionAccount
        '
        Me.cmbTransactionAccount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbTransactionAccount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbTransactionAccount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTransactionAccount.FormattingEnabled = True
        Me.cmbTransactionAccount.Location = New System.Drawing.Point(10, 208)
        Me.cmbTransactionAccount.Name = "cmbTransactionAccount"
        Me.cmbTransactionAccount.Size = New System.Drawing.Size(182, 21)
        Me.cmbTransactionAccount.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(200, 93)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Cost Center"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(10, 153)
        Me.txtDescription.MultiLine = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(376, 32)
        Me.txtDescription.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(7, 137)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Description"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(310, 253)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnContinue.Location = New System.Drawing.Point(229, 253)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(75, 23)
        Me.btnContinue.TabIndex = 10
        Me.btnContinue.Text = "Continue"
        Me.btnContinue.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(282, 13)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "The following file will be used for the import process."
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.Location = New System.Drawing.Point(361, 23)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(24, 20)
        Me.btnBrowse.TabIndex = 1
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBrowse.UseVisualStyleBackColor = False
        '
        'txtExcelPath
        '
        Me.txtExcelPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtExcelPath.Location = New System.Drawing.Point(10, 23)
        Me.txtExcelPath.Name = "txtExcelPath"
        Me.txtExcelPath.Size = New System.Drawing.Size(345, 20)
        Me.txtExcelPath.TabIndex = 0
        '
        'cmbCostCenters
        '
        Me.cmbCostCenters.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbCostCenters.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCostCenters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCostCenters.FormattingEnabled = True
        Me.cmbCostCenters.Location = New System.Drawing.Point(204, 109)
        Me.cmbCostCenters.Name = "cmbCostCenters"
        Me.cmbCostCenters.Size = New System.Drawing.Size(182, 21)
        Me.cmbCostCenters.TabIndex = 22
        '
        'cmbPaymentType
        '
        Me.cmbPaymentType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbPaymentType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPaymentType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPaymentType.FormattingEnabled = True
        Me.cmbPaymentType.Location = New System.Drawing.Point(10, 255)
        Me.cmbPaymentType.Name = "cmbPaymentType"
        Me.cmbPaymentType.Size = New System.Drawing.Size(182, 21)
        Me.cmbPaymentType.TabIndex = 24
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(6, 239)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(76, 13)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Payment Type"
        '
        'frmBillingRecordImportOptions
        '
        Me.AcceptButton = Me.btnContinue
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(392, 288)
        Me.Controls.Add(Me.cmbPaymentType)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cmbCostCenters)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtExcelPath)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbTransactionAccount)
        Me.Controls.Add(Me.chkACH)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbPostingCode)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbClientName)
        Me.Controls.Add(Me.cmbClientCode)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBillingRecordImportOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Import Properties"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbClientCode As ControlsLib.BMComboBox
    Friend WithEvents cmbClientName As ControlsLib.BMComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbPostingCode As ControlsLib.BMComboBox
    Friend WithEvents chkACH As ControlsLib.TGCheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbTransactionAccount As ControlsLib.BMComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnContinue As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As ControlsLib.DJButton
    Friend WithEvents txtExcelPath As ControlsLib.DJTextBox
    Friend WithEvents cmbCostCenters As ControlsLib.BMComboBox
    Friend WithEvents cmbPaymentType As ControlsLib.BMComboBox
    Friend WithEvents Label8 As Label
End Class
