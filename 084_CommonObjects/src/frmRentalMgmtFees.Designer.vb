<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmRentalMgmtFees
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRentalMgmtFees))
        Me.rdoRentsCollected = New System.Windows.Forms.RadioButton()
        Me.rdoRentsBilled = New System.Windows.Forms.RadioButton()
        Me.rdoFixedAmount = New System.Windows.Forms.RadioButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnRentalPropertiesSave = New ControlsLib.DJButton()
        Me.rdoMinimum = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtMinimum = New ControlsLib.DecimalTextBox()
        Me.txtRentCollected = New ControlsLib.DecimalTextBox()
        Me.txtRentBilled = New ControlsLib.DecimalTextBox()
        Me.txtFixed = New ControlsLib.DecimalTextBox()
        Me.llAddCC = New ControlsLib.DJLinkLabel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbSystemFeeTypes = New ControlsLib.BMComboBox()
        Me.btnHelp = New ControlsLib.DJButton()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRentalPropertiesSave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.txtMinimum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRentCollected.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRentBilled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFixed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSystemFeeTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSystemFeeTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rdoRentsCollected
        '
        Me.rdoRentsCollected.AutoSize = True
        Me.rdoRentsCollected.BackColor = System.Drawing.Color.Transparent
        Me.rdoRentsCollected.Location = New System.Drawing.Point(18, 72)
        Me.rdoRentsCollected.Name = "rdoRentsCollected"
        Me.rdoRentsCollected.Size = New System.Drawing.Size(175, 17)
        Me.rdoRentsCollected.TabIndex = 142
        Me.rdoRentsCollected.Text = "Percentage of Rents Collected:"
        Me.rdoRentsCollected.UseVisualStyleBackColor = False
        '
        'rdoRentsBilled
        '
        Me.rdoRentsBilled.AutoSize = True
        Me.rdoRentsBilled.BackColor = System.Drawing.Color.Transparent
        Me.rdoRentsBilled.Location = New System.Drawing.Point(18, 46)
        Me.rdoRentsBilled.Name = "rdoRentsBilled"
        Me.rdoRentsBilled.Size = New System.Drawing.Size(155, 17)
        Me.rdoRentsBilled.TabIndex = 141
        Me.rdoRentsBilled.Text = "Percentage of Rents Billed:"
        Me.rdoRentsBilled.UseVisualStyleBackColor = False
        '
        'rdoFixedAmount
        '
        Me.rdoFixedAmount.AutoSize = True
        Me.rdoFixedAmount.BackColor = System.Drawing.Color.Transparent
        Me.rdoFixedAmount.Checked = True
        Me.rdoFixedAmount.Location = New System.Drawing.Point(18, 20)
        Me.rdoFixedAmount.Name = "rdoFixedAmount"
        Me.rdoFixedAmount.Size = New System.Drawing.Size(95, 17)
        Me.rdoFixedAmount.TabIndex = 140
        Me.rdoFixedAmount.TabStop = True
        Me.rdoFixedAmount.Text = "Fixed Amount:"
        Me.rdoFixedAmount.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(354, 197)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 139
        Me.btnCancel.Text = " Close"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnRentalPropertiesSave
        '
        Me.btnRentalPropertiesSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRentalPropertiesSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRentalPropertiesSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRentalPropertiesSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRentalPropertiesSave.ImageIndex = 0
        Me.btnRentalPropertiesSave.ImageKey = ""
        Me.btnRentalPropertiesSave.ImageList = Me.ImageList1
        Me.btnRentalPropertiesSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnRentalPropertiesSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnRentalPropertiesSave.Location = New System.Drawing.Point(274, 198)
        Me.btnRentalPropertiesSave.Name = "btnRentalPropertiesSave"
        Me.btnRentalPropertiesSave.Size = New System.Drawing.Size(74, 26)
        Me.btnRentalPropertiesSave.TabIndex = 138
        Me.btnRentalPropertiesSave.Text = " Save"
        Me.btnRentalPropertiesSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRentalPropertiesSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRentalPropertiesSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRentalPropertiesSave.UseVisualStyleBackColor = False
        '
        'rdoMinimum
        '
        Me.rdoMinimum.AutoSize = True
        Me.rdoMinimum.BackColor = System.Drawing.Color.Transparent
        Me.rdoMinimum.Checked = True
        Me.rdoMinimum.Enabled = False
        Me.rdoMinimum.Location = New System.Drawing.Point(16, 5)
        Me.rdoMinimum.Name = "rdoMinimum"
        Me.rdoMinimum.Size = New System.Drawing.Size(147, 17)
        Me.rdoMinimum.TabIndex = 146
        Me.rdoMinimum.TabStop = True
        Me.rdoMinimum.Text = "Minimum Charge Amount:"
        Me.rdoMinimum.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.txtMinimum)
        Me.Panel1.Controls.Add(Me.rdoMinimum)
        Me.Panel1.Location = New System.Drawing.Point(18, 93)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(411, 47)
        Me.Panel1.TabIndex = 148
        '
        'txtMinimum
        '
        Me.txtMinimum.AcceptsReturn = False
        Me.txtMinimum.AllowNegative = False
        Me.txtMinimum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMinimum.AutoCompleteCustomSource = Nothing
        Me.txtMinimum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMinimum.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMinimum.Enabled = False
        Me.txtMinimum.Location = New System.Drawing.Point(186, 3)
        Me.txtMinimum.MaximumDecimalPlaces = 2
        Me.txtMinimum.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMinimum.Name = "txtMinimum"
        Me.txtMinimum.PasswordChar = ""
        Me.txtMinimum.ShortCutsEnabled = False
        Me.txtMinimum.Size = New System.Drawing.Size(225, 20)
        Me.txtMinimum.TabIndex = 147
        Me.txtMinimum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRentCollected
        '
        Me.txtRentCollected.AcceptsReturn = False
        Me.txtRentCollected.AllowNegative = False
        Me.txtRentCollected.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRentCollected.AutoCompleteCustomSource = Nothing
        Me.txtRentCollected.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRentCollected.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRentCollected.Enabled = False
        Me.txtRentCollected.Location = New System.Drawing.Point(204, 70)
        Me.txtRentCollected.MaximumDecimalPlaces = 2
        Me.txtRentCollected.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRentCollected.Name = "txtRentCollected"
        Me.txtRentCollected.PasswordChar = ""
        Me.txtRentCollected.ShortCutsEnabled = False
        Me.txtRentCollected.Size = New System.Drawing.Size(225, 20)
        Me.txtRentCollected.TabIndex = 145
        Me.txtRentCollected.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRentBilled
        '
        Me.txtRentBilled.AcceptsReturn = False
        Me.txtRentBilled.AllowNegative = False
        Me.txtRentBilled.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRentBilled.AutoCompleteCustomSource = Nothing
        Me.txtRentBilled.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRentBilled.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRentBilled.Enabled = False
        Me.txtRentBilled.Location = New System.Drawing.Point(204, 44)
        Me.txtRentBilled.MaximumDecimalPlaces = 2
        Me.txtRentBilled.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRentBilled.Name = "txtRentBilled"
        Me.txtRentBilled.PasswordChar = ""
        Me.txtRentBilled.ShortCutsEnabled = False
        Me.txtRentBilled.Size = New System.Drawing.Size(225, 20)
        Me.txtRentBilled.TabIndex = 144
        Me.txtRentBilled.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFixed
        '
        Me.txtFixed.AcceptsReturn = False
        Me.txtFixed.AllowNegative = False
        Me.txtFixed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFixed.AutoCompleteCustomSource = Nothing
        Me.txtFixed.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFixed.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFixed.Location = New System.Drawing.Point(204, 18)
        Me.txtFixed.MaximumDecimalPlaces = 2
        Me.txtFixed.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFixed.Name = "txtFixed"
        Me.txtFixed.PasswordChar = ""
        Me.txtFixed.ShortCutsEnabled = False
        Me.txtFixed.Size = New System.Drawing.Size(225, 20)
        Me.txtFixed.TabIndex = 143
        Me.txtFixed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'llAddCC
        '
        Me.llAddCC.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llAddCC.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llAddCC.Appearance.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llAddCC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llAddCC.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llAddCC.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.llAddCC.LinkColor = System.Drawing.Color.Empty
        Me.llAddCC.Location = New System.Drawing.Point(401, 164)
        Me.llAddCC.Name = "llAddCC"
        Me.llAddCC.Size = New System.Drawing.Size(20, 12)
        Me.llAddCC.TabIndex = 151
        Me.llAddCC.TabStop = True
        Me.llAddCC.Text = "ADD"
        Me.llAddCC.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(15, 144)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 150
        Me.Label4.Text = "System Fee Type:"
        '
        'cmbSystemFeeTypes
        '
        Me.cmbSystemFeeTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSystemFeeTypes.AutoCompleteCustomSource = CType(resources.GetObject("cmbSystemFeeTypes.AutoCompleteCustomSource"), Object)
        Me.cmbSystemFeeTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbSystemFeeTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbSystemFeeTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbSystemFeeTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSystemFeeTypes.DropDownWidth = 0
        Me.cmbSystemFeeTypes.DroppedDown = False
        Me.cmbSystemFeeTypes.FormattingEnabled = False
        Me.cmbSystemFeeTypes.Location = New System.Drawing.Point(18, 160)
        Me.cmbSystemFeeTypes.MaxDropDownItems = 7
        Me.cmbSystemFeeTypes.Name = "cmbSystemFeeTypes"
        Me.cmbSystemFeeTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSystemFeeTypes.Size = New System.Drawing.Size(374, 20)
        Me.cmbSystemFeeTypes.Sorted = False
        Me.cmbSystemFeeTypes.TabIndex = 149
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.ImageIndex = 0
        Me.btnHelp.ImageKey = ""
        Me.btnHelp.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnHelp.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnHelp.Location = New System.Drawing.Point(111, 141)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(18, 18)
        Me.btnHelp.TabIndex = 152
        Me.btnHelp.Text = "?"
        Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'frmRentalMgmtFees
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(440, 236)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.llAddCC)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbSystemFeeTypes)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtRentCollected)
        Me.Controls.Add(Me.txtRentBilled)
        Me.Controls.Add(Me.txtFixed)
        Me.Controls.Add(Me.rdoRentsCollected)
        Me.Controls.Add(Me.rdoRentsBilled)
        Me.Controls.Add(Me.rdoFixedAmount)
        Me.Controls.Add(Me.btnRentalPropertiesSave)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmRentalMgmtFees"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rental Management Fee"
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRentalPropertiesSave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtMinimum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRentCollected.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRentBilled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFixed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSystemFeeTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSystemFeeTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtRentCollected As ControlsLib.DecimalTextBox
    Friend WithEvents txtRentBilled As ControlsLib.DecimalTextBox
    Friend WithEvents txtFixed As ControlsLib.DecimalTextBox
    Friend WithEvents rdoRentsCollected As System.Windows.Forms.RadioButton
    Friend WithEvents rdoRentsBilled As System.Windows.Forms.RadioButton
    Friend WithEvents rdoFixedAmount As System.Windows.Forms.RadioButton
    Friend WithEvents btnRentalPropertiesSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents rdoMinimum As System.Windows.Forms.RadioButton
    Friend WithEvents txtMinimum As ControlsLib.DecimalTextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents llAddCC As ControlsLib.DJLinkLabel
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents cmbSystemFeeTypes As ControlsLib.BMComboBox
    Friend WithEvents btnHelp As ControlsLib.DJButton
End Class
