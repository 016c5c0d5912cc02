<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCaliberWebInvoiceSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCaliberWebInvoiceSettings))
        Me.rStage = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboInvoiceStatuses = New ControlsLib.BMComboBox()
        Me.rAll = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nudCurrent = New ControlsLib.DJNumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nudPaid = New ControlsLib.DJNumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudRejected = New ControlsLib.DJNumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkCheck = New ControlsLib.TGCheckBox()
        Me.chkStub = New ControlsLib.TGCheckBox()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.MemoEdit1 = New DevExpress.XtraEditors.MemoEdit()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblRemainingChars = New System.Windows.Forms.Label()
        CType(Me.cboInvoiceStatuses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboInvoiceStatuses.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCurrent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCurrent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPaid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPaid.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRejected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRejected.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheck.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStub, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStub.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemoEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rStage
        '
        Me.rStage.AutoSize = True
        Me.rStage.BackColor = System.Drawing.Color.Transparent
        Me.rStage.Checked = True
        Me.rStage.Location = New System.Drawing.Point(20, 27)
        Me.rStage.Name = "rStage"
        Me.rStage.Size = New System.Drawing.Size(172, 17)
        Me.rStage.TabIndex = 0
        Me.rStage.TabStop = True
        Me.rStage.Text = "Invoices at or after this stage:"
        Me.rStage.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "View Options:"
        '
        'cboInvoiceStatuses
        '
        Me.cboInvoiceStatuses.AutoCompleteCustomSource = CType(resources.GetObject("cboInvoiceStatuses.AutoCompleteCustomSource"), Object)
        Me.cboInvoiceStatuses.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboInvoiceStatuses.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboInvoiceStatuses.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboInvoiceStatuses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInvoiceStatuses.DropDownWidth = 0
        Me.cboInvoiceStatuses.DroppedDown = False
        Me.cboInvoiceStatuses.FormattingEnabled = False
        Me.cboInvoiceStatuses.Location = New System.Drawing.Point(187, 26)
        Me.cboInvoiceStatuses.MaxDropDownItems = 7
        Me.cboInvoiceStatuses.Name = "cboInvoiceStatuses"
        Me.cboInvoiceStatuses.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboInvoiceStatuses.Size = New System.Drawing.Size(234, 20)
        Me.cboInvoiceStatuses.Sorted = False
        Me.cboInvoiceStatuses.TabIndex = 2
        '
        'rAll
        '
        Me.rAll.AutoSize = True
        Me.rAll.BackColor = System.Drawing.Color.Transparent
        Me.rAll.Location = New System.Drawing.Point(20, 54)
        Me.rAll.Name = "rAll"
        Me.rAll.Size = New System.Drawing.Size(183, 17)
        Me.rAll.TabIndex = 3
        Me.rAll.Text = "All Invoices (regardless of stage)"
        Me.rAll.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 93)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Filter Options:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(17, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(288, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "'All Current' filter should display all invoices within the past "
        '
        'nudCurrent
        '
        Me.nudCurrent.DecimalPlaces = 0
        Me.nudCurrent.EditValue = New Decimal(New Integer() {30, 0, 0, 0})
        Me.nudCurrent.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCurrent.Location = New System.Drawing.Point(298, 114)
        Me.nudCurrent.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudCurrent.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudCurrent.Name = "nudCurrent"
        Me.nudCurrent.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudCurrent.Size = New System.Drawing.Size(52, 20)
        Me.nudCurrent.TabIndex = 6
        Me.nudCurrent.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudCurrent.ThousandsSeparator = ","
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(354, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "days"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(354, 142)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "days"
        '
        'nudPaid
        '
        Me.nudPaid.DecimalPlaces = 0
        Me.nudPaid.EditValue = New Decimal(New Integer() {30, 0, 0, 0})
        Me.nudPaid.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPaid.Location = New System.Drawing.Point(298, 140)
        Me.nudPaid.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudPaid.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudPaid.Name = "nudPaid"
        Me.nudPaid.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudPaid.Size = New System.Drawing.Size(52, 20)
        Me.nudPaid.TabIndex = 9
        Me.nudPaid.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudPaid.ThousandsSeparator = ","
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(17, 142)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(280, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "'Paid' filter should display all invoices paid within the past "
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(393, 168)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "days"
        '
        'nudRejected
        '
        Me.nudRejected.DecimalPlaces = 0
        Me.nudRejected.EditValue = New Decimal(New Integer() {30, 0, 0, 0})
        Me.nudRejected.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRejected.Location = New System.Drawing.Point(337, 166)
        Me.nudRejected.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudRejected.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudRejected.Name = "nudRejected"
        Me.nudRejected.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudRejected.Size = New System.Drawing.Size(52, 20)
        Me.nudRejected.TabIndex = 12
        Me.nudRejected.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudRejected.ThousandsSeparator = ","
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(17, 168)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(323, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "'Rejected' filter should display all invoices rejected within the past "
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(6, 200)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 13)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "Invoice Details:"
        Me.Label9.Visible = False
        '
        'chkCheck
        '
        Me.chkCheck.AutoCheck = False
        Me.chkCheck.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheck.Location = New System.Drawing.Point(20, 220)
        Me.chkCheck.Name = "chkCheck"
        Me.chkCheck.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheck.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheck.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheck.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheck.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCheck.Properties.AutoHeight = False
        Me.chkCheck.Properties.Caption = "Show check images"
        Me.chkCheck.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheck.Size = New System.Drawing.Size(122, 17)
        Me.chkCheck.TabIndex = 15
        Me.chkCheck.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheck.UseVisualStyleBackColor = False
        Me.chkCheck.Visible = False
        '
        'chkStub
        '
        Me.chkStub.AutoCheck = False
        Me.chkStub.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStub.Location = New System.Drawing.Point(20, 243)
        Me.chkStub.Name = "chkStub"
        Me.chkStub.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkStub.Properties.Appearance.Options.UseBackColor = True
        Me.chkStub.Properties.Appearance.Options.UseTextOptions = True
        Me.chkStub.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStub.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkStub.Properties.AutoHeight = False
        Me.chkStub.Properties.Caption = "Show stub images"
        Me.chkStub.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStub.Size = New System.Drawing.Size(112, 17)
        Me.chkStub.TabIndex = 16
        Me.chkStub.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStub.UseVisualStyleBackColor = False
        Me.chkStub.Visible = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList2.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList2.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList2.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList2.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList2.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList2.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList2.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList2.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList2.Images.SetKeyName(9, "PrintHS.png")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList2
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(352, 401)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 100
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList2
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSave.Location = New System.Drawing.Point(271, 401)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 101
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'MemoEdit1
        '
        Me.MemoEdit1.Location = New System.Drawing.Point(15, 297)
        Me.MemoEdit1.Name = "MemoEdit1"
        Me.MemoEdit1.Size = New System.Drawing.Size(406, 56)
        Me.MemoEdit1.TabIndex = 103
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(6, 281)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(316, 13)
        Me.Label10.TabIndex = 104
        Me.Label10.Text = "AP Approval Note (will show on portal when approving invoices):"
        '
        'lblRemainingChars
        '
        Me.lblRemainingChars.AutoSize = True
        Me.lblRemainingChars.BackColor = System.Drawing.Color.Transparent
        Me.lblRemainingChars.Location = New System.Drawing.Point(12, 356)
        Me.lblRemainingChars.Name = "lblRemainingChars"
        Me.lblRemainingChars.Size = New System.Drawing.Size(128, 13)
        Me.lblRemainingChars.TabIndex = 105
        Me.lblRemainingChars.Text = "250 Characters Maximum"
        '
        'frmCaliberWebInvoiceSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(435, 443)
        Me.Controls.Add(Me.lblRemainingChars)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.MemoEdit1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.chkStub)
        Me.Controls.Add(Me.chkCheck)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.nudRejected)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.nudPaid)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.nudCurrent)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.rAll)
        Me.Controls.Add(Me.cboInvoiceStatuses)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rStage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCaliberWebInvoiceSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Caliber Portal Invoice Settings"
        CType(Me.cboInvoiceStatuses.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboInvoiceStatuses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCurrent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCurrent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPaid.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPaid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRejected.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRejected, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheck.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStub.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStub, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemoEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents rStage As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboInvoiceStatuses As ControlsLib.BMComboBox
    Friend WithEvents rAll As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents nudCurrent As ControlsLib.DJNumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents nudPaid As ControlsLib.DJNumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents nudRejected As ControlsLib.DJNumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkCheck As ControlsLib.TGCheckBox
    Friend WithEvents chkStub As ControlsLib.TGCheckBox
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents MemoEdit1 As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents Label10 As Label
    Friend WithEvents lblRemainingChars As Label
End Class
