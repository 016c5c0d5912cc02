<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDelinquencyFee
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDelinquencyFee))
        Me.txtDescription = New ControlsLib.DJTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbFeeType = New ControlsLib.BMComboBox()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtAmount = New ControlsLib.DJTextBox()
        Me.btnClose = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnConfigureTypes = New ControlsLib.DJButton()
        Me.chkSkip = New ControlsLib.TGCheckBox()
        Me.rdoDollarAmount = New System.Windows.Forms.RadioButton()
        Me.rdoPercentage = New System.Windows.Forms.RadioButton()
        Me.txtPercent = New ControlsLib.DJTextBox()
        Me.tooltipIcon = New System.Windows.Forms.ToolTip(Me.components)
        Me.pictureBoxIcon = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.rdoLowest = New System.Windows.Forms.RadioButton()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFeeType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFeeType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnConfigureTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSkip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSkip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPercent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureBoxIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = False
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.AutoCompleteCustomSource = Nothing
        Me.txtDescription.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDescription.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDescription.Location = New System.Drawing.Point(10, 27)
        Me.txtDescription.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.PasswordChar = ""
        Me.txtDescription.ShortCutsEnabled = False
        Me.txtDescription.Size = New System.Drawing.Size(340, 20)
        Me.txtDescription.TabIndex = 0
        Me.txtDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Description"
        '
        'cmbFeeType
        '
        Me.cmbFeeType.AutoCompleteCustomSource = CType(resources.GetObject("cmbFeeType.AutoCompleteCustomSource"), Object)
        Me.cmbFeeType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbFeeType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbFeeType.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbFeeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFeeType.DropDownWidth = 0
        Me.cmbFeeType.DroppedDown = False
        Me.cmbFeeType.FormattingEnabled = False
        Me.cmbFeeType.Location = New System.Drawing.Point(10, 67)
        Me.cmbFeeType.MaxDropDownItems = 7
        Me.cmbFeeType.Name = "cmbFeeType"
        CType(Me.cmbFeeType.Properties, DevExpress.XtraEditors.Repository.RepositoryItemComboBox).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbFeeType.Size = New System.Drawing.Size(223, 20)
        Me.cmbFeeType.Sorted = False
        Me.cmbFeeType.TabIndex = 1
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList2.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        '
        'txtAmount
        '
        Me.txtAmount.AcceptsReturn = False
        Me.txtAmount.AutoCompleteCustomSource = Nothing
        Me.txtAmount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAmount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAmount.Location = New System.Drawing.Point(117, 103)
        Me.txtAmount.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.PasswordChar = ""
        Me.txtAmount.ShortCutsEnabled = False
        Me.txtAmount.Size = New System.Drawing.Size(116, 20)
        Me.txtAmount.TabIndex = 2
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 3
        Me.btnClose.ImageOptions.ImageList = Me.ImageList2
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(278, 253)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Cancel"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 2
        Me.btnSave.ImageOptions.ImageList = Me.ImageList2
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(198, 253)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(7, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 47
        Me.Label3.Text = "Fee Type"
        '
        'btnConfigureTypes
        '
        Me.btnConfigureTypes.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConfigureTypes.Appearance.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnConfigureTypes.Appearance.Options.UseFont = True
        Me.btnConfigureTypes.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigureTypes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfigureTypes.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnConfigureTypes.ImageKey = ""
        Me.btnConfigureTypes.ImageOptions.ImageList = Me.ImageList2
        Me.btnConfigureTypes.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnConfigureTypes.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnConfigureTypes.Location = New System.Drawing.Point(242, 66)
        Me.btnConfigureTypes.Name = "btnConfigureTypes"
        Me.btnConfigureTypes.Size = New System.Drawing.Size(107, 22)
        Me.btnConfigureTypes.TabIndex = 48
        Me.btnConfigureTypes.TabStop = False
        Me.btnConfigureTypes.Text = "Configure Types"
        Me.btnConfigureTypes.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnConfigureTypes.TextAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnConfigureTypes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnConfigureTypes.UseVisualStyleBackColor = False
        '
        'chkSkip
        '
        Me.chkSkip.AutoCheck = False
        Me.chkSkip.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSkip.Location = New System.Drawing.Point(10, 208)
        Me.chkSkip.Name = "chkSkip"
        Me.chkSkip.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSkip.Properties.Appearance.Options.UseBackColor = True
        Me.chkSkip.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSkip.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSkip.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSkip.Properties.AutoHeight = False
        Me.chkSkip.Properties.Caption = "Skip if another item is further advanced."
        Me.chkSkip.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSkip.Size = New System.Drawing.Size(232, 19)
        Me.chkSkip.TabIndex = 54
        Me.chkSkip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSkip.UseVisualStyleBackColor = False
        '
        'rdoDollarAmount
        '
        Me.rdoDollarAmount.AutoSize = True
        Me.rdoDollarAmount.BackColor = System.Drawing.Color.Transparent
        Me.rdoDollarAmount.Checked = True
        Me.rdoDollarAmount.Location = New System.Drawing.Point(18, 106)
        Me.rdoDollarAmount.Name = "rdoDollarAmount"
        Me.rdoDollarAmount.Size = New System.Drawing.Size(92, 17)
        Me.rdoDollarAmount.TabIndex = 55
        Me.rdoDollarAmount.TabStop = True
        Me.rdoDollarAmount.Text = "Dollar Amount"
        Me.rdoDollarAmount.UseVisualStyleBackColor = False
        '
        'rdoPercentage
        '
        Me.rdoPercentage.AutoSize = True
        Me.rdoPercentage.BackColor = System.Drawing.Color.Transparent
        Me.rdoPercentage.Location = New System.Drawing.Point(18, 131)
        Me.rdoPercentage.Name = "rdoPercentage"
        Me.rdoPercentage.Size = New System.Drawing.Size(80, 17)
        Me.rdoPercentage.TabIndex = 56
        Me.rdoPercentage.Text = "Percentage"
        Me.rdoPercentage.UseVisualStyleBackColor = False
        '
        'txtPercent
        '
        Me.txtPercent.AcceptsReturn = False
        Me.txtPercent.AutoCompleteCustomSource = Nothing
        Me.txtPercent.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPercent.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPercent.Enabled = False
        Me.txtPercent.Location = New System.Drawing.Point(117, 129)
        Me.txtPercent.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPercent.Name = "txtPercent"
        Me.txtPercent.PasswordChar = ""
        Me.txtPercent.ShortCutsEnabled = False
        Me.txtPercent.Size = New System.Drawing.Size(116, 20)
        Me.txtPercent.TabIndex = 57
        Me.txtPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pictureBoxIcon
        '
        Me.pictureBoxIcon.Image = CType(resources.GetObject("pictureBoxIcon.Image"), System.Drawing.Image)
        Me.pictureBoxIcon.Location = New System.Drawing.Point(237, 132)
        Me.pictureBoxIcon.Name = "pictureBoxIcon"
        Me.pictureBoxIcon.Size = New System.Drawing.Size(14, 14)
        Me.pictureBoxIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pictureBoxIcon.TabIndex = 0
        Me.pictureBoxIcon.TabStop = False
        Me.tooltipIcon.SetToolTip(Me.pictureBoxIcon, "Enter percentage as full percentage amount.  (ex: 10 = 10% of charge)")
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(237, 156)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(14, 14)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 59
        Me.PictureBox1.TabStop = False
        Me.tooltipIcon.SetToolTip(Me.PictureBox1, "This option will apply the fee by comparing the flat dollar amount to the percent" &
        " amount when delinquency is run.")
        '
        'rdoLowest
        '
        Me.rdoLowest.AutoSize = True
        Me.rdoLowest.BackColor = System.Drawing.Color.Transparent
        Me.rdoLowest.Location = New System.Drawing.Point(18, 154)
        Me.rdoLowest.Name = "rdoLowest"
        Me.rdoLowest.Size = New System.Drawing.Size(216, 17)
        Me.rdoLowest.TabIndex = 58
        Me.rdoLowest.Text = "Lowest of dollar amount vs. percentage"
        Me.rdoLowest.UseVisualStyleBackColor = False
        '
        'frmDelinquencyFee
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(364, 292)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.rdoLowest)
        Me.Controls.Add(Me.chkSkip)
        Me.Controls.Add(Me.txtPercent)
        Me.Controls.Add(Me.rdoPercentage)
        Me.Controls.Add(Me.rdoDollarAmount)
        Me.Controls.Add(Me.btnConfigureTypes)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.cmbFeeType)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.pictureBoxIcon)
        Me.IconOptions.Icon = CType(resources.GetObject("frmDelinquencyFee.IconOptions.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(366, 322)
        Me.Name = "frmDelinquencyFee"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Delinquency Fee"
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFeeType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFeeType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnConfigureTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSkip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSkip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPercent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureBoxIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pictureBoxIcon As PictureBox
    Friend WithEvents tooltipIcon As ToolTip
    Friend WithEvents txtDescription As ControlsLib.DJTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbFeeType As ControlsLib.BMComboBox
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents txtAmount As ControlsLib.DJTextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnConfigureTypes As ControlsLib.DJButton
    Friend WithEvents chkSkip As ControlsLib.TGCheckBox
    Friend WithEvents rdoDollarAmount As RadioButton
    Friend WithEvents rdoPercentage As RadioButton
    Friend WithEvents txtPercent As ControlsLib.DJTextBox
    Friend WithEvents rdoLowest As RadioButton
    Friend WithEvents PictureBox1 As PictureBox
End Class
