<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSimpleLabelOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSimpleLabelOptions))
        Me.btnNext = New ControlsLib.DJButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFormat = New ControlsLib.BMMultiLineTextBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AccountNumberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Address1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Address2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CountryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LotNumberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParcelNumberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnitNumberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZipCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboCountryOptions = New ControlsLib.BMComboBox()
        Me.cboCases = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nudFontSize = New ControlsLib.DJNumericUpDown()
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.cboCountryOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCountryOptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCases, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCases.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFontSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.ImageIndex = 3
        Me.btnNext.ImageKey = ""
        Me.btnNext.ImageList = Me.ImageList2
        Me.btnNext.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnNext.Location = New System.Drawing.Point(320, 155)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(96, 27)
        Me.btnNext.TabIndex = 0
        Me.btnNext.Text = "Continue"
        Me.btnNext.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNext.UseVisualStyleBackColor = False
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
        Me.ImageList2.Images.SetKeyName(9, "PrintHS.bmp")
        Me.ImageList2.Images.SetKeyName(10, "EnvelopeHS.png")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 125
        Me.Label1.Text = "Format:"
        '
        'txtFormat
        '
        Me.txtFormat.AcceptsReturn = True
        Me.txtFormat.AcceptsTab = False
        Me.txtFormat.EditValue = "[DisplayName]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[Address1], [UnitNumber]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[Address2]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[City], [State]  " & _
    "[ZipCode]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[Country]"
        Me.txtFormat.Location = New System.Drawing.Point(12, 29)
        Me.txtFormat.MultiLine = True
        Me.txtFormat.Name = "txtFormat"
        Me.txtFormat.Properties.ContextMenuStrip = Me.ContextMenuStrip1
        Me.txtFormat.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtFormat.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtFormat.Size = New System.Drawing.Size(230, 106)
        Me.txtFormat.TabIndex = 1
        Me.txtFormat.WordWrap = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AccountNumberToolStripMenuItem, Me.Address1ToolStripMenuItem, Me.Address2ToolStripMenuItem, Me.CityToolStripMenuItem, Me.ClientCodeToolStripMenuItem, Me.CountryToolStripMenuItem, Me.DisplayNameToolStripMenuItem, Me.LotNumberToolStripMenuItem, Me.ParcelNumberToolStripMenuItem, Me.StateToolStripMenuItem, Me.UnitNumberToolStripMenuItem, Me.ZipCodeToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(172, 268)
        '
        'AccountNumberToolStripMenuItem
        '
        Me.AccountNumberToolStripMenuItem.Name = "AccountNumberToolStripMenuItem"
        Me.AccountNumberToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.AccountNumberToolStripMenuItem.Text = "[AccountNumber]"
        '
        'Address1ToolStripMenuItem
        '
        Me.Address1ToolStripMenuItem.Name = "Address1ToolStripMenuItem"
        Me.Address1ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.Address1ToolStripMenuItem.Text = "[Address1]"
        '
        'Address2ToolStripMenuItem
        '
        Me.Address2ToolStripMenuItem.Name = "Address2ToolStripMenuItem"
        Me.Address2ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.Address2ToolStripMenuItem.Text = "[Address2]"
        '
        'CityToolStripMenuItem
        '
        Me.CityToolStripMenuItem.Name = "CityToolStripMenuItem"
        Me.CityToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.CityToolStripMenuItem.Text = "[City]"
        '
        'ClientCodeToolStripMenuItem
        '
        Me.ClientCodeToolStripMenuItem.Name = "ClientCodeToolStripMenuItem"
        Me.ClientCodeToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.ClientCodeToolStripMenuItem.Text = "[ClientCode]"
        '
        'CountryToolStripMenuItem
        '
        Me.CountryToolStripMenuItem.Name = "CountryToolStripMenuItem"
        Me.CountryToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.CountryToolStripMenuItem.Text = "[Country]"
        '
        'DisplayNameToolStripMenuItem
        '
        Me.DisplayNameToolStripMenuItem.Name = "DisplayNameToolStripMenuItem"
        Me.DisplayNameToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.DisplayNameToolStripMenuItem.Text = "[DisplayName]"
        '
        'LotNumberToolStripMenuItem
        '
        Me.LotNumberToolStripMenuItem.Name = "LotNumberToolStripMenuItem"
        Me.LotNumberToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.LotNumberToolStripMenuItem.Text = "[LotNumber]"
        '
        'ParcelNumberToolStripMenuItem
        '
        Me.ParcelNumberToolStripMenuItem.Name = "ParcelNumberToolStripMenuItem"
        Me.ParcelNumberToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.ParcelNumberToolStripMenuItem.Text = "[ParcelNumber]"
        '
        'StateToolStripMenuItem
        '
        Me.StateToolStripMenuItem.Name = "StateToolStripMenuItem"
        Me.StateToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.StateToolStripMenuItem.Text = "[State]"
        '
        'UnitNumberToolStripMenuItem
        '
        Me.UnitNumberToolStripMenuItem.Name = "UnitNumberToolStripMenuItem"
        Me.UnitNumberToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.UnitNumberToolStripMenuItem.Text = "[UnitNumber]"
        '
        'ZipCodeToolStripMenuItem
        '
        Me.ZipCodeToolStripMenuItem.Name = "ZipCodeToolStripMenuItem"
        Me.ZipCodeToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.ZipCodeToolStripMenuItem.Text = "[ZipCode]"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(260, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 127
        Me.Label2.Text = "Country Option:"
        '
        'cboCountryOptions
        '
        Me.cboCountryOptions.AutoCompleteCustomSource = CType(resources.GetObject("cboCountryOptions.AutoCompleteCustomSource"), Object)
        Me.cboCountryOptions.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCountryOptions.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCountryOptions.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCountryOptions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCountryOptions.DropDownWidth = 0
        Me.cboCountryOptions.DroppedDown = False
        Me.cboCountryOptions.FormattingEnabled = False
        Me.cboCountryOptions.Items.Add("Don't show")
        Me.cboCountryOptions.Items.Add("Show if not 'USA'")
        Me.cboCountryOptions.Items.Add("Show always")
        Me.cboCountryOptions.Location = New System.Drawing.Point(263, 29)
        Me.cboCountryOptions.MaxDropDownItems = 7
        Me.cboCountryOptions.Name = "cboCountryOptions"
        Me.cboCountryOptions.Size = New System.Drawing.Size(154, 20)
        Me.cboCountryOptions.Sorted = False
        Me.cboCountryOptions.TabIndex = 2
        '
        'cboCases
        '
        Me.cboCases.AutoCompleteCustomSource = CType(resources.GetObject("cboCases.AutoCompleteCustomSource"), Object)
        Me.cboCases.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCases.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCases.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCases.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCases.DropDownWidth = 0
        Me.cboCases.DroppedDown = False
        Me.cboCases.FormattingEnabled = False
        Me.cboCases.Items.Add("Proper")
        Me.cboCases.Items.Add("Upper")
        Me.cboCases.Items.Add("Lower")
        Me.cboCases.Location = New System.Drawing.Point(263, 78)
        Me.cboCases.MaxDropDownItems = 7
        Me.cboCases.Name = "cboCases"
        Me.cboCases.Size = New System.Drawing.Size(154, 20)
        Me.cboCases.Sorted = False
        Me.cboCases.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(260, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 133
        Me.Label3.Text = "Text Case:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(260, 117)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 134
        Me.Label4.Text = "Font Size:"
        '
        'nudFontSize
        '
        Me.nudFontSize.DecimalPlaces = 0
        Me.nudFontSize.EditValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudFontSize.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudFontSize.Location = New System.Drawing.Point(320, 115)
        Me.nudFontSize.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudFontSize.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.nudFontSize.Name = "nudFontSize"
        Me.nudFontSize.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudFontSize.Properties.MinValue = New Decimal(New Integer() {6, 0, 0, 0})
        Me.nudFontSize.Size = New System.Drawing.Size(43, 20)
        Me.nudFontSize.TabIndex = 4
        Me.nudFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudFontSize.ThousandsSeparator = ","
        '
        'frmSimpleLabelOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(425, 189)
        Me.Controls.Add(Me.txtFormat)
        Me.Controls.Add(Me.nudFontSize)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.cboCases)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboCountryOptions)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSimpleLabelOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Address Label Options"
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.cboCountryOptions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCountryOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCases.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCases, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFontSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnNext As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFormat As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboCountryOptions As ControlsLib.BMComboBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Address1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Address2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CountryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisplayNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LotNumberToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParcelNumberToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnitNumberToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZipCodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AccountNumberToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboCases As ControlsLib.BMComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nudFontSize As ControlsLib.DJNumericUpDown
    Friend WithEvents ClientCodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
End Class
