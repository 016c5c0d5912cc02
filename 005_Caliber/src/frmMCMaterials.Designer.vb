<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMCMaterials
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMCMaterials))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtQuantity = New ControlsLib.DJTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCost = New ControlsLib.DJTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnNew = New ControlsLib.DJButton()
        Me.chkSalesTax = New ControlsLib.TGCheckBox()
        Me.cboCategories = New ControlsLib.BMComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dpDate = New ControlsLib.BMDatePicker()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtUnitPrice = New ControlsLib.DJTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboDescriptions = New SharedObjects.kwCombobox()
        Me.cboPartNumbers = New SharedObjects.kwCombobox()
        Me.cboLocations = New ControlsLib.BMComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        CType(Me.txtQuantity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCost.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnNew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSalesTax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSalesTax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnitPrice.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDescriptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDescriptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPartNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPartNumbers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLocations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLocations.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Part Number:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(109, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Description:"
        '
        'txtQuantity
        '
        Me.txtQuantity.AcceptsReturn = False
        Me.txtQuantity.AutoCompleteCustomSource = Nothing
        Me.txtQuantity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtQuantity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtQuantity.Location = New System.Drawing.Point(7, 71)
        Me.txtQuantity.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtQuantity.Name = "txtQuantity"
        Me.txtQuantity.PasswordChar = ""
        Me.txtQuantity.ShortCutsEnabled = False
        Me.txtQuantity.Size = New System.Drawing.Size(60, 20)
        Me.txtQuantity.TabIndex = 3
        Me.txtQuantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(4, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Quantity:"
        '
        'txtCost
        '
        Me.txtCost.AcceptsReturn = False
        Me.txtCost.AutoCompleteCustomSource = Nothing
        Me.txtCost.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCost.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCost.Location = New System.Drawing.Point(139, 71)
        Me.txtCost.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCost.Name = "txtCost"
        Me.txtCost.PasswordChar = ""
        Me.txtCost.ShortCutsEnabled = False
        Me.txtCost.Size = New System.Drawing.Size(60, 20)
        Me.txtCost.TabIndex = 5
        Me.txtCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(136, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Cost:"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = "saveHS.png"
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(310, 126)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 21
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList1.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(4, "RightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(5, "NewDocumentHS.png")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 3
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(390, 126)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 22
        Me.btnCancel.Text = " Close"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnNew
        '
        Me.btnNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNew.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNew.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNew.ImageKey = "NewDocumentHS.png"
        Me.btnNew.ImageList = Me.ImageList1
        Me.btnNew.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnNew.Location = New System.Drawing.Point(230, 126)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(74, 27)
        Me.btnNew.TabIndex = 20
        Me.btnNew.Text = " New"
        Me.btnNew.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNew.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNew.UseVisualStyleBackColor = False
        '
        'chkSalesTax
        '
        Me.chkSalesTax.AutoCheck = False
        Me.chkSalesTax.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSalesTax.Location = New System.Drawing.Point(7, 107)
        Me.chkSalesTax.Name = "chkSalesTax"
        Me.chkSalesTax.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSalesTax.Properties.Appearance.Options.UseBackColor = True
        Me.chkSalesTax.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSalesTax.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkSalesTax.Properties.AutoHeight = False
        Me.chkSalesTax.Properties.Caption = "Sales Tax"
        Me.chkSalesTax.Size = New System.Drawing.Size(73, 17)
        Me.chkSalesTax.TabIndex = 8
        Me.chkSalesTax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSalesTax.UseVisualStyleBackColor = False
        '
        'cboCategories
        '
        Me.cboCategories.AutoCompleteCustomSource = CType(resources.GetObject("cboCategories.AutoCompleteCustomSource"), Object)
        Me.cboCategories.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCategories.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCategories.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategories.DropDownWidth = 0
        Me.cboCategories.DroppedDown = False
        Me.cboCategories.FormattingEnabled = False
        Me.cboCategories.Location = New System.Drawing.Point(310, 71)
        Me.cboCategories.MaxDropDownItems = 7
        Me.cboCategories.Name = "cboCategories"
        Me.cboCategories.Size = New System.Drawing.Size(154, 20)
        Me.cboCategories.Sorted = False
        Me.cboCategories.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(307, 55)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Category of Work:"
        '
        'dpDate
        '
        Me.dpDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpDate.Checked = False
        Me.dpDate.CustomFormat = "d"
        Me.dpDate.DisplayWhenDisabled = False
        Me.dpDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dpDate.Format = Nothing
        Me.dpDate.Location = New System.Drawing.Point(205, 71)
        Me.dpDate.Name = "dpDate"
        Me.dpDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpDate.Properties.NullText = " "
        Me.dpDate.ShowCheckBox = False
        Me.dpDate.Size = New System.Drawing.Size(99, 20)
        Me.dpDate.TabIndex = 6
        Me.dpDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(202, 55)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Date:"
        '
        'txtUnitPrice
        '
        Me.txtUnitPrice.AcceptsReturn = False
        Me.txtUnitPrice.AutoCompleteCustomSource = Nothing
        Me.txtUnitPrice.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUnitPrice.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtUnitPrice.Location = New System.Drawing.Point(73, 71)
        Me.txtUnitPrice.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUnitPrice.Name = "txtUnitPrice"
        Me.txtUnitPrice.PasswordChar = ""
        Me.txtUnitPrice.ShortCutsEnabled = False
        Me.txtUnitPrice.Size = New System.Drawing.Size(60, 20)
        Me.txtUnitPrice.TabIndex = 4
        Me.txtUnitPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(70, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Unit Price:"
        '
        'cboDescriptions
        '
        Me.cboDescriptions.AutoCompleteCustomSource = CType(resources.GetObject("cboDescriptions.AutoCompleteCustomSource"), Object)
        Me.cboDescriptions.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDescriptions.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboDescriptions.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboDescriptions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboDescriptions.DropDownWidth = 0
        Me.cboDescriptions.DroppedDown = False
        Me.cboDescriptions.FormattingEnabled = False
        Me.cboDescriptions.Location = New System.Drawing.Point(112, 22)
        Me.cboDescriptions.MaxDropDownItems = 7
        Me.cboDescriptions.MustMatch = True
        Me.cboDescriptions.Name = "cboDescriptions"
        Me.cboDescriptions.Size = New System.Drawing.Size(352, 20)
        Me.cboDescriptions.Sorted = False
        Me.cboDescriptions.TabIndex = 2
        '
        'cboPartNumbers
        '
        Me.cboPartNumbers.AutoCompleteCustomSource = CType(resources.GetObject("cboPartNumbers.AutoCompleteCustomSource"), Object)
        Me.cboPartNumbers.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPartNumbers.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboPartNumbers.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPartNumbers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboPartNumbers.DropDownWidth = 0
        Me.cboPartNumbers.DroppedDown = False
        Me.cboPartNumbers.FormattingEnabled = False
        Me.cboPartNumbers.Location = New System.Drawing.Point(7, 22)
        Me.cboPartNumbers.MaxDropDownItems = 7
        Me.cboPartNumbers.MustMatch = True
        Me.cboPartNumbers.Name = "cboPartNumbers"
        Me.cboPartNumbers.Size = New System.Drawing.Size(96, 20)
        Me.cboPartNumbers.Sorted = False
        Me.cboPartNumbers.TabIndex = 1
        '
        'cboLocations
        '
        Me.cboLocations.AutoCompleteCustomSource = CType(resources.GetObject("cboLocations.AutoCompleteCustomSource"), Object)
        Me.cboLocations.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboLocations.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboLocations.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboLocations.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLocations.DropDownWidth = 0
        Me.cboLocations.DroppedDown = False
        Me.cboLocations.FormattingEnabled = False
        Me.cboLocations.Location = New System.Drawing.Point(70, 130)
        Me.cboLocations.MaxDropDownItems = 7
        Me.cboLocations.Name = "cboLocations"
        Me.cboLocations.Size = New System.Drawing.Size(154, 20)
        Me.cboLocations.Sorted = False
        Me.cboLocations.TabIndex = 23
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(11, 134)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Tax Type:"
        '
        'frmMCMaterials
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(472, 161)
        Me.Controls.Add(Me.cboLocations)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.dpDate)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cboCategories)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.chkSalesTax)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtCost)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtQuantity)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cboDescriptions)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboPartNumbers)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtUnitPrice)
        Me.Controls.Add(Me.Label4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMCMaterials"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Maintenance Co. Materials"
        CType(Me.txtQuantity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCost.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnNew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSalesTax.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSalesTax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnitPrice.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDescriptions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDescriptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPartNumbers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPartNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLocations.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLocations, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboPartNumbers As SharedObjects.kwCombobox
    Friend WithEvents cboDescriptions As SharedObjects.kwCombobox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtQuantity As ControlsLib.DJTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCost As ControlsLib.DJTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnNew As ControlsLib.DJButton
    Friend WithEvents chkSalesTax As ControlsLib.TGCheckBox
    Friend WithEvents cboCategories As ControlsLib.BMComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents dpDate As ControlsLib.BMDatePicker
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtUnitPrice As ControlsLib.DJTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboLocations As ControlsLib.BMComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
