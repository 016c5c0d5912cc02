<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInvoiceViewerConfig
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInvoiceViewerConfig))
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboFilters = New ControlsLib.BMComboBox()
        Me.rAll = New ControlsLib.BMRadioButton()
        Me.rSince = New ControlsLib.BMRadioButton()
        Me.dpSince = New ControlsLib.BMDatePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkAutoLoad = New ControlsLib.TGCheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboSecondarySort = New ControlsLib.BMComboBox()
        Me.clstAssignTypes = New ControlsLib.TGCheckedListBox()
        Me.chkFilterByAssignTypes = New ControlsLib.TGCheckBox()
        Me.chkDontLoadhome = New ControlsLib.TGCheckBox()
        Me.rSinceDays = New ControlsLib.BMRadioButton()
        Me.txtSinceDays = New ControlsLib.IntegerTextBox()
        Me.lblTextPastDays = New System.Windows.Forms.Label()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFilters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFilters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpSince, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpSince.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpSince.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoLoad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoLoad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.cboSecondarySort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSecondarySort.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstAssignTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFilterByAssignTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFilterByAssignTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDontLoadhome, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDontLoadhome.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(255, 525)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 50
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
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(335, 525)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 49
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "Default Filter:"
        '
        'cboFilters
        '
        Me.cboFilters.AutoCompleteCustomSource = resources.GetObject("cboFilters.AutoCompleteCustomSource")
        Me.cboFilters.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboFilters.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboFilters.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboFilters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilters.DropDownWidth = 0
        Me.cboFilters.DroppedDown = False
        Me.cboFilters.FormattingEnabled = False
        Me.cboFilters.Items.Add("<Show All Unpaid>")
        Me.cboFilters.Items.Add("Created")
        Me.cboFilters.Items.Add("Received")
        Me.cboFilters.Items.Add("Validated")
        Me.cboFilters.Items.Add("On Hold")
        Me.cboFilters.Items.Add("Posted to GL")
        Me.cboFilters.Items.Add("AP Approved")
        Me.cboFilters.Items.Add("Manager Approved")
        Me.cboFilters.Items.Add("Board Approved")
        Me.cboFilters.Items.Add("Ready to Pay")
        Me.cboFilters.Items.Add("Rejected")
        Me.cboFilters.Items.Add("Voided")
        Me.cboFilters.Items.Add("Partially Paid")
        Me.cboFilters.Items.Add("Fully Paid")
        Me.cboFilters.Items.Add("Overpaid")
        Me.cboFilters.Items.Add("Awaiting AP Approval")
        Me.cboFilters.Items.Add("Awaiting Mgr Approval")
        Me.cboFilters.Items.Add("Awaiting Board Approval")
        Me.cboFilters.Items.Add("<Show ALL>")
        Me.cboFilters.Location = New System.Drawing.Point(79, 8)
        Me.cboFilters.MaxDropDownItems = 7
        Me.cboFilters.Name = "cboFilters"
        Me.cboFilters.Size = New System.Drawing.Size(160, 20)
        Me.cboFilters.Sorted = False
        Me.cboFilters.TabIndex = 52
        '
        'rAll
        '
        Me.rAll.AutoSize = True
        Me.rAll.Checked = True
        Me.rAll.Location = New System.Drawing.Point(13, 19)
        Me.rAll.Name = "rAll"
        Me.rAll.Size = New System.Drawing.Size(65, 17)
        Me.rAll.TabIndex = 54
        Me.rAll.TabStop = True
        Me.rAll.Text = "Show All"
        Me.rAll.UseVisualStyleBackColor = False
        '
        'rSince
        '
        Me.rSince.AutoSize = True
        Me.rSince.Location = New System.Drawing.Point(13, 42)
        Me.rSince.Name = "rSince"
        Me.rSince.Size = New System.Drawing.Size(105, 17)
        Me.rSince.TabIndex = 55
        Me.rSince.Text = "Show only since:"
        Me.rSince.UseVisualStyleBackColor = False
        '
        'dpSince
        '
        Me.dpSince.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpSince.Checked = False
        Me.dpSince.CustomFormat = "d"
        Me.dpSince.DisplayWhenDisabled = False
        Me.dpSince.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dpSince.Format = Nothing
        Me.dpSince.Location = New System.Drawing.Point(121, 42)
        Me.dpSince.Name = "dpSince"
        Me.dpSince.OverrideParentEnabledCheck = False
        Me.dpSince.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpSince.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dpSince.ShowCheckBox = False
        Me.dpSince.Size = New System.Drawing.Size(112, 20)
        Me.dpSince.TabIndex = 56
        Me.dpSince.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.DarkRed
        Me.Label3.Location = New System.Drawing.Point(6, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(301, 13)
        Me.Label3.TabIndex = 57
        Me.Label3.Text = "Applies to: '<Show ALL>', 'Fully Paid', 'Rejected', and 'Voided'"
        '
        'chkAutoLoad
        '
        Me.chkAutoLoad.AutoCheck = False
        Me.chkAutoLoad.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoLoad.Location = New System.Drawing.Point(6, 207)
        Me.chkAutoLoad.Name = "chkAutoLoad"
        Me.chkAutoLoad.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoLoad.Properties.Appearance.Options.UseBackColor = True
        Me.chkAutoLoad.Properties.Caption = "Auto Load Invoices"
        Me.chkAutoLoad.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoLoad.Size = New System.Drawing.Size(118, 20)
        Me.chkAutoLoad.TabIndex = 58
        Me.chkAutoLoad.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAutoLoad.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.lblTextPastDays)
        Me.GroupBox1.Controls.Add(Me.txtSinceDays)
        Me.GroupBox1.Controls.Add(Me.rSinceDays)
        Me.GroupBox1.Controls.Add(Me.rAll)
        Me.GroupBox1.Controls.Add(Me.rSince)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.dpSince)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 45)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(310, 156)
        Me.GroupBox1.TabIndex = 59
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "History Settings"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(4, 266)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(203, 13)
        Me.Label2.TabIndex = 60
        Me.Label2.Text = "Secondary Sort (when sorting by Client):"
        '
        'cboSecondarySort
        '
        Me.cboSecondarySort.AutoCompleteCustomSource = resources.GetObject("cboSecondarySort.AutoCompleteCustomSource")
        Me.cboSecondarySort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSecondarySort.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboSecondarySort.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboSecondarySort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSecondarySort.DropDownWidth = 0
        Me.cboSecondarySort.DroppedDown = False
        Me.cboSecondarySort.FormattingEnabled = False
        Me.cboSecondarySort.Items.Add("[ none ]")
        Me.cboSecondarySort.Items.Add("Payee")
        Me.cboSecondarySort.Items.Add("Invoice Number")
        Me.cboSecondarySort.Items.Add("Invoice Date")
        Me.cboSecondarySort.Items.Add("Due Date")
        Me.cboSecondarySort.Items.Add("Status")
        Me.cboSecondarySort.Items.Add("Amount")
        Me.cboSecondarySort.Location = New System.Drawing.Point(7, 282)
        Me.cboSecondarySort.MaxDropDownItems = 7
        Me.cboSecondarySort.Name = "cboSecondarySort"
        Me.cboSecondarySort.Size = New System.Drawing.Size(189, 20)
        Me.cboSecondarySort.Sorted = False
        Me.cboSecondarySort.TabIndex = 61
        '
        'clstAssignTypes
        '
        Me.clstAssignTypes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clstAssignTypes.Enabled = False
        Me.clstAssignTypes.FormattingEnabled = False
        Me.clstAssignTypes.IntegralHeight = False
        Me.clstAssignTypes.Location = New System.Drawing.Point(7, 333)
        Me.clstAssignTypes.Name = "clstAssignTypes"
        Me.clstAssignTypes.Size = New System.Drawing.Size(402, 163)
        Me.clstAssignTypes.Sorted = False
        Me.clstAssignTypes.TabIndex = 62
        Me.clstAssignTypes.ThreeDCheckBoxes = False
        '
        'chkFilterByAssignTypes
        '
        Me.chkFilterByAssignTypes.AutoCheck = False
        Me.chkFilterByAssignTypes.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkFilterByAssignTypes.Location = New System.Drawing.Point(8, 312)
        Me.chkFilterByAssignTypes.Name = "chkFilterByAssignTypes"
        Me.chkFilterByAssignTypes.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkFilterByAssignTypes.Properties.Appearance.Options.UseBackColor = True
        Me.chkFilterByAssignTypes.Properties.Caption = "Only show invoices where I am assigned as the following:"
        Me.chkFilterByAssignTypes.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkFilterByAssignTypes.Size = New System.Drawing.Size(296, 20)
        Me.chkFilterByAssignTypes.TabIndex = 63
        Me.chkFilterByAssignTypes.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkFilterByAssignTypes.UseVisualStyleBackColor = False
        '
        'chkDontLoadhome
        '
        Me.chkDontLoadhome.AutoCheck = False
        Me.chkDontLoadhome.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDontLoadhome.Location = New System.Drawing.Point(19, 230)
        Me.chkDontLoadhome.Name = "chkDontLoadhome"
        Me.chkDontLoadhome.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDontLoadhome.Properties.Appearance.Options.UseBackColor = True
        Me.chkDontLoadhome.Properties.Caption = "Exclude Home Dashboard From Auto Loading"
        Me.chkDontLoadhome.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDontLoadhome.Size = New System.Drawing.Size(242, 20)
        Me.chkDontLoadhome.TabIndex = 64
        Me.chkDontLoadhome.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkDontLoadhome.UseVisualStyleBackColor = False
        '
        'rSinceDays
        '
        Me.rSinceDays.AutoSize = True
        Me.rSinceDays.Location = New System.Drawing.Point(13, 102)
        Me.rSinceDays.Name = "rSinceDays"
        Me.rSinceDays.Size = New System.Drawing.Size(105, 17)
        Me.rSinceDays.TabIndex = 58
        Me.rSinceDays.Text = "Show past days:"
        Me.rSinceDays.UseVisualStyleBackColor = False
        '
        'txtSinceDays
        '
        Me.txtSinceDays.Location = New System.Drawing.Point(121, 102)
        Me.txtSinceDays.Name = "txtSinceDays"
        Me.txtSinceDays.Size = New System.Drawing.Size(112, 21)
        Me.txtSinceDays.TabIndex = 59
        Me.txtSinceDays.Text = "90"
        '
        'lblTextPastDays
        '
        Me.lblTextPastDays.AutoSize = True
        Me.lblTextPastDays.BackColor = System.Drawing.Color.Transparent
        Me.lblTextPastDays.ForeColor = System.Drawing.Color.DarkRed
        Me.lblTextPastDays.Location = New System.Drawing.Point(6, 126)
        Me.lblTextPastDays.Name = "lblTextPastDays"
        Me.lblTextPastDays.Size = New System.Drawing.Size(147, 13)
        Me.lblTextPastDays.TabIndex = 60
        Me.lblTextPastDays.Text = "Applies to all invoice statuses"
        '
        'frmInvoiceViewerConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(415, 558)
        Me.Controls.Add(Me.chkDontLoadhome)
        Me.Controls.Add(Me.chkFilterByAssignTypes)
        Me.Controls.Add(Me.clstAssignTypes)
        Me.Controls.Add(Me.cboSecondarySort)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkAutoLoad)
        Me.Controls.Add(Me.cboFilters)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.IconOptions.Icon = CType(resources.GetObject("frmInvoiceViewerConfig.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmInvoiceViewerConfig"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Invoice Viewer Configuration"
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFilters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFilters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpSince.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpSince.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpSince, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoLoad.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoLoad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.cboSecondarySort.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSecondarySort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstAssignTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFilterByAssignTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFilterByAssignTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDontLoadhome.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDontLoadhome, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents btnSave As ControlsLib.DJButton
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents cboFilters As ControlsLib.BMComboBox
    Private WithEvents rAll As ControlsLib.BMRadioButton
    Private WithEvents rSince As ControlsLib.BMRadioButton
    Private WithEvents dpSince As ControlsLib.BMDatePicker
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents chkAutoLoad As ControlsLib.TGCheckBox
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents cboSecondarySort As ControlsLib.BMComboBox
    Private WithEvents clstAssignTypes As ControlsLib.TGCheckedListBox
    Private WithEvents chkFilterByAssignTypes As ControlsLib.TGCheckBox
    Private WithEvents chkDontLoadhome As ControlsLib.TGCheckBox
    Private WithEvents rSinceDays As ControlsLib.BMRadioButton
    Friend WithEvents txtSinceDays As ControlsLib.IntegerTextBox
    Private WithEvents lblTextPastDays As System.Windows.Forms.Label
End Class
