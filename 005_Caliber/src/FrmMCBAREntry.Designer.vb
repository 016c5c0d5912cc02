<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMCBAREntry
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpPostingDate = New ControlsLib.BMDatePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboPostingCodes = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAmount = New DevExpress.XtraEditors.TextEdit()
        Me.txtRefNumber = New DevExpress.XtraEditors.TextEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDescription = New ControlsLib.BMMultiLineTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnSaveExit = New ControlsLib.DJButton()
        Me.btnSaveNew = New ControlsLib.DJButton()
        Me.cboPaymentType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbCostCenter = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pd1 = New System.Windows.Forms.PrintDialog()
        Me.bwLoadTransactions = New System.ComponentModel.BackgroundWorker()
        Me.bwLoadOpenCharges = New System.ComponentModel.BackgroundWorker()
        Me.bwSaveNew = New System.ComponentModel.BackgroundWorker()
        Me.bwSaveExit = New System.ComponentModel.BackgroundWorker()
        Me.txtNotation = New ControlsLib.BMMultiLineTextBox()
        Me.lblNotation = New System.Windows.Forms.Label()
        CType(Me.dtpPostingDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPostingDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPostingDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPostingCodes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRefNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSaveExit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSaveNew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPaymentType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCostCenter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Posting Date:"
        '
        'dtpPostingDate
        '
        Me.dtpPostingDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpPostingDate.Checked = False
        Me.dtpPostingDate.CustomFormat = "d"
        Me.dtpPostingDate.DisplayWhenDisabled = False
        Me.dtpPostingDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpPostingDate.Format = Nothing
        Me.dtpPostingDate.Location = New System.Drawing.Point(7, 21)
        Me.dtpPostingDate.Name = "dtpPostingDate"
        Me.dtpPostingDate.OverrideParentEnabledCheck = False
        Me.dtpPostingDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtpPostingDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtpPostingDate.Properties.NullText = " "
        Me.dtpPostingDate.ShowCheckBox = False
        Me.dtpPostingDate.Size = New System.Drawing.Size(85, 20)
        Me.dtpPostingDate.TabIndex = 0
        Me.dtpPostingDate.TabStop = False
        Me.dtpPostingDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(94, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Posting Code:"
        '
        'cboPostingCodes
        '
        Me.cboPostingCodes.Location = New System.Drawing.Point(97, 21)
        Me.cboPostingCodes.Name = "cboPostingCodes"
        Me.cboPostingCodes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(8, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cboPostingCodes.Size = New System.Drawing.Size(181, 20)
        Me.cboPostingCodes.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(632, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Amount:"
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(635, 21)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Properties.DisplayFormat.FormatString = "c2"
        Me.txtAmount.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtAmount.Properties.EditFormat.FormatString = "c2"
        Me.txtAmount.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtAmount.Size = New System.Drawing.Size(69, 20)
        Me.txtAmount.TabIndex = 5
        '
        'txtRefNumber
        '
        Me.txtRefNumber.Location = New System.Drawing.Point(524, 21)
        Me.txtRefNumber.Name = "txtRefNumber"
        Me.txtRefNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtRefNumber.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(521, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Reference/Check #:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(623, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "$"
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.AcceptsTab = False
        Me.txtDescription.Location = New System.Drawing.Point(7, 72)
        Me.txtDescription.MultiLine = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(488, 38)
        Me.txtDescription.TabIndex = 6
        Me.txtDescription.WordWrap = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(4, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Description:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.ImageUri.Uri = "Cancel;Size16x16"
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(630, 192)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSaveExit
        '
        Me.btnSaveExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSaveExit.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSaveExit.ImageKey = ""
        Me.btnSaveExit.ImageOptions.ImageIndex = 0
        Me.btnSaveExit.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSaveExit.ImageOptions.ImageUri.Uri = "SaveAndClose;Size16x16"
        Me.btnSaveExit.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSaveExit.Location = New System.Drawing.Point(519, 192)
        Me.btnSaveExit.Name = "btnSaveExit"
        Me.btnSaveExit.Size = New System.Drawing.Size(104, 27)
        Me.btnSaveExit.TabIndex = 11
        Me.btnSaveExit.Text = " Save && Exit"
        Me.btnSaveExit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveExit.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveExit.UseVisualStyleBackColor = False
        '
        'btnSaveNew
        '
        Me.btnSaveNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSaveNew.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveNew.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSaveNew.ImageKey = ""
        Me.btnSaveNew.ImageOptions.ImageIndex = 0
        Me.btnSaveNew.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSaveNew.ImageOptions.ImageUri.Uri = "SaveAndNew;Size16x16"
        Me.btnSaveNew.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSaveNew.Location = New System.Drawing.Point(409, 192)
        Me.btnSaveNew.Name = "btnSaveNew"
        Me.btnSaveNew.Size = New System.Drawing.Size(104, 27)
        Me.btnSaveNew.TabIndex = 10
        Me.btnSaveNew.Text = " Save && New"
        Me.btnSaveNew.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNew.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveNew.UseVisualStyleBackColor = False
        '
        'cboPaymentType
        '
        Me.cboPaymentType.Enabled = False
        Me.cboPaymentType.Location = New System.Drawing.Point(399, 21)
        Me.cboPaymentType.Name = "cboPaymentType"
        Me.cboPaymentType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(8, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cboPaymentType.Size = New System.Drawing.Size(120, 20)
        Me.cboPaymentType.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(396, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Payment Type:"
        '
        'cmbCostCenter
        '
        Me.cmbCostCenter.Location = New System.Drawing.Point(284, 21)
        Me.cmbCostCenter.Name = "cmbCostCenter"
        Me.cmbCostCenter.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(8, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbCostCenter.Size = New System.Drawing.Size(109, 20)
        Me.cmbCostCenter.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(281, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(69, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Cost Center:"
        '
        'pd1
        '
        Me.pd1.UseEXDialog = True
        '
        'bwLoadTransactions
        '
        '
        'bwLoadOpenCharges
        '
        '
        'bwSaveNew
        '
        '
        'bwSaveExit
        '
        '
        'txtNotation
        '
        Me.txtNotation.AcceptsReturn = True
        Me.txtNotation.AcceptsTab = False
        Me.txtNotation.Location = New System.Drawing.Point(7, 129)
        Me.txtNotation.MultiLine = True
        Me.txtNotation.Name = "txtNotation"
        Me.txtNotation.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotation.Size = New System.Drawing.Size(488, 38)
        Me.txtNotation.TabIndex = 23
        Me.txtNotation.Visible = False
        Me.txtNotation.WordWrap = False
        '
        'lblNotation
        '
        Me.lblNotation.AutoSize = True
        Me.lblNotation.BackColor = System.Drawing.Color.Transparent
        Me.lblNotation.Location = New System.Drawing.Point(4, 113)
        Me.lblNotation.Name = "lblNotation"
        Me.lblNotation.Size = New System.Drawing.Size(52, 13)
        Me.lblNotation.TabIndex = 24
        Me.lblNotation.Text = "Notation:"
        Me.lblNotation.Visible = False
        '
        'frmMCBAREntry
        '
        Me.AcceptButton = Me.btnSaveNew
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(710, 223)
        Me.Controls.Add(Me.txtNotation)
        Me.Controls.Add(Me.lblNotation)
        Me.Controls.Add(Me.cmbCostCenter)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cboPaymentType)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnSaveNew)
        Me.Controls.Add(Me.btnSaveExit)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtRefNumber)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboPostingCodes)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtpPostingDate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMCBAREntry"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " AR Entry Form"
        CType(Me.dtpPostingDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPostingDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPostingDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPostingCodes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRefNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSaveExit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSaveNew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPaymentType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCostCenter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents dtpPostingDate As ControlsLib.BMDatePicker
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents cboPostingCodes As DevExpress.XtraEditors.ComboBoxEdit
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents txtAmount As DevExpress.XtraEditors.TextEdit
    Private WithEvents txtRefNumber As DevExpress.XtraEditors.TextEdit
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents txtDescription As ControlsLib.BMMultiLineTextBox
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents btnSaveExit As ControlsLib.DJButton
    Private WithEvents btnSaveNew As ControlsLib.DJButton
    Private WithEvents cboPaymentType As DevExpress.XtraEditors.ComboBoxEdit
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents cmbCostCenter As DevExpress.XtraEditors.ComboBoxEdit
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents pd1 As System.Windows.Forms.PrintDialog
    Private WithEvents bwLoadTransactions As System.ComponentModel.BackgroundWorker
    Private WithEvents bwLoadOpenCharges As System.ComponentModel.BackgroundWorker
    Private WithEvents bwSaveNew As System.ComponentModel.BackgroundWorker
    Private WithEvents bwSaveExit As System.ComponentModel.BackgroundWorker
    Private WithEvents txtNotation As ControlsLib.BMMultiLineTextBox
    Private WithEvents lblNotation As System.Windows.Forms.Label
End Class
