<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLineItemDetails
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLineItemDetails))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtVendorCode = New ControlsLib.DJTextBox()
        Me.txtDescription = New ControlsLib.DJTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chk1099Item = New ControlsLib.TGCheckBox()
        Me.cboExpenseGLAccounts = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboCostCenters = New ControlsLib.BMComboBox()
        Me.txtQuantity = New ControlsLib.DJTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtUnitOfMeasure = New ControlsLib.DJTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtUnitPrice = New ControlsLib.DJTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtAdjustment = New ControlsLib.DJTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtAmount = New ControlsLib.DJTextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtWorkOrder = New ControlsLib.DJTextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.lblPostingDate = New System.Windows.Forms.Label()
        Me.dtpPostingDate = New ControlsLib.BMDatePicker()
        Me.chkVendorCredit = New ControlsLib.TGCheckBox()
        Me.txtLongDescription = New ControlsLib.BMMultiLineTextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Vendor Line Item Code:"
        '
        'txtVendorCode
        '
        Me.txtVendorCode.Location = New System.Drawing.Point(6, 20)
        Me.txtVendorCode.Name = "txtVendorCode"
        Me.txtVendorCode.Size = New System.Drawing.Size(115, 20)
        Me.txtVendorCode.TabIndex = 1
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(130, 20)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(403, 20)
        Me.txtDescription.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(127, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Description:"
        '
        'chk1099Item
        '
        Me.chk1099Item.AutoSize = True
        Me.chk1099Item.BackColor = System.Drawing.Color.Transparent
        Me.chk1099Item.Location = New System.Drawing.Point(543, 22)
        Me.chk1099Item.Name = "chk1099Item"
        Me.chk1099Item.Size = New System.Drawing.Size(75, 17)
        Me.chk1099Item.TabIndex = 3
        Me.chk1099Item.Text = "1099 Item"
        Me.chk1099Item.UseVisualStyleBackColor = False
        '
        'cboExpenseGLAccounts
        '
        Me.cboExpenseGLAccounts.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboExpenseGLAccounts.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboExpenseGLAccounts.FormattingEnabled = True
        Me.cboExpenseGLAccounts.Location = New System.Drawing.Point(6, 143)
        Me.cboExpenseGLAccounts.Name = "cboExpenseGLAccounts"
        Me.cboExpenseGLAccounts.Size = New System.Drawing.Size(386, 21)
        Me.cboExpenseGLAccounts.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(3, 127)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Expense GL Account:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(398, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Cost Center:"
        '
        'cboCostCenters
        '
        Me.cboCostCenters.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboCostCenters.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCostCenters.FormattingEnabled = True
        Me.cboCostCenters.Location = New System.Drawing.Point(401, 143)
        Me.cboCostCenters.Name = "cboCostCenters"
        Me.cboCostCenters.Size = New System.Drawing.Size(210, 21)
        Me.cboCostCenters.TabIndex = 6
        '
        'txtQuantity
        '
        Me.txtQuantity.Location = New System.Drawing.Point(6, 195)
        Me.txtQuantity.Name = "txtQuantity"
        Me.txtQuantity.Size = New System.Drawing.Size(64, 20)
        Me.txtQuantity.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(3, 179)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Quantity:"
        '
        'txtUnitOfMeasure
        '
        Me.txtUnitOfMeasure.Location = New System.Drawing.Point(75, 195)
        Me.txtUnitOfMeasure.Name = "txtUnitOfMeasure"
        Me.txtUnitOfMeasure.Size = New System.Drawing.Size(82, 20)
        Me.txtUnitOfMeasure.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(72, 179)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Unit of Measure:"
        '
        'txtUnitPrice
        '
        Me.txtUnitPrice.Location = New System.Drawing.Point(163, 195)
        Me.txtUnitPrice.Name = "txtUnitPrice"
        Me.txtUnitPrice.Size = New System.Drawing.Size(82, 20)
        Me.txtUnitPrice.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(160, 179)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Unit Price:"
        '
        'txtAdjustment
        '
        Me.txtAdjustment.Location = New System.Drawing.Point(251, 195)
        Me.txtAdjustment.Name = "txtAdjustment"
        Me.txtAdjustment.Size = New System.Drawing.Size(82, 20)
        Me.txtAdjustment.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(248, 179)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(69, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Adjustment:"
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(339, 195)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(82, 20)
        Me.txtAmount.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(336, 179)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Extended Price:"
        '
        'txtWorkOrder
        '
        Me.txtWorkOrder.Location = New System.Drawing.Point(477, 195)
        Me.txtWorkOrder.Name = "txtWorkOrder"
        Me.txtWorkOrder.Size = New System.Drawing.Size(134, 20)
        Me.txtWorkOrder.TabIndex = 12
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(474, 179)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(81, 13)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Work Order #:"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(457, 234)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 14
        Me.btnSave.Text = " Save"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(537, 234)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblPostingDate
        '
        Me.lblPostingDate.AutoSize = True
        Me.lblPostingDate.BackColor = System.Drawing.Color.Transparent
        Me.lblPostingDate.Location = New System.Drawing.Point(3, 233)
        Me.lblPostingDate.Name = "lblPostingDate"
        Me.lblPostingDate.Size = New System.Drawing.Size(76, 13)
        Me.lblPostingDate.TabIndex = 20
        Me.lblPostingDate.Text = "Posting Date:"
        '
        'dtpPostingDate
        '
        Me.dtpPostingDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpPostingDate.Location = New System.Drawing.Point(79, 229)
        Me.dtpPostingDate.Name = "dtpPostingDate"
        Me.dtpPostingDate.Size = New System.Drawing.Size(100, 20)
        Me.dtpPostingDate.TabIndex = 13
        '
        'chkVendorCredit
        '
        Me.chkVendorCredit.AutoSize = True
        Me.chkVendorCredit.BackColor = System.Drawing.Color.Transparent
        Me.chkVendorCredit.Location = New System.Drawing.Point(515, 117)
        Me.chkVendorCredit.Name = "chkVendorCredit"
        Me.chkVendorCredit.Size = New System.Drawing.Size(98, 17)
        Me.chkVendorCredit.TabIndex = 22
        Me.chkVendorCredit.Text = "Vendor Credit"
        Me.chkVendorCredit.UseVisualStyleBackColor = False
        '
        'txtLongDescription
        '
        Me.txtLongDescription.Location = New System.Drawing.Point(6, 58)
        Me.txtLongDescription.MultiLine = True
        Me.txtLongDescription.Name = "txtLongDescription"
        Me.txtLongDescription.Size = New System.Drawing.Size(605, 55)
        Me.txtLongDescription.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(3, 42)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(98, 13)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "Long Description:"
        '
        'frmLineItemDetails
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(617, 269)
        Me.Controls.Add(Me.txtLongDescription)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.chkVendorCredit)
        Me.Controls.Add(Me.dtpPostingDate)
        Me.Controls.Add(Me.lblPostingDate)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtWorkOrder)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtAdjustment)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtUnitPrice)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtUnitOfMeasure)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtQuantity)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboCostCenters)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboExpenseGLAccounts)
        Me.Controls.Add(Me.chk1099Item)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtVendorCode)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLineItemDetails"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Line Item Details"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents txtVendorCode As ControlsLib.DJTextBox
    Private WithEvents txtDescription As ControlsLib.DJTextBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents chk1099Item As ControlsLib.TGCheckBox
    Private WithEvents cboExpenseGLAccounts As ControlsLib.BMComboBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents cboCostCenters As ControlsLib.BMComboBox
    Private WithEvents txtQuantity As ControlsLib.DJTextBox
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents txtUnitOfMeasure As ControlsLib.DJTextBox
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents txtUnitPrice As ControlsLib.DJTextBox
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents txtAdjustment As ControlsLib.DJTextBox
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents txtAmount As ControlsLib.DJTextBox
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents txtWorkOrder As ControlsLib.DJTextBox
    Private WithEvents Label10 As System.Windows.Forms.Label
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents btnSave As ControlsLib.DJButton
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents lblPostingDate As System.Windows.Forms.Label
    Private WithEvents dtpPostingDate As ControlsLib.BMDatePicker
    Private WithEvents chkVendorCredit As ControlsLib.TGCheckBox
    Private WithEvents txtLongDescription As ControlsLib.BMMultiLineTextBox
    Private WithEvents Label11 As System.Windows.Forms.Label
End Class
