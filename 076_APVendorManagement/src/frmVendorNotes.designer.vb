<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVendorNotes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVendorNotes))
        Dim OptionsSpelling1 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboCategories = New ControlsLib.BMComboBox()
        Me.imgStars = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.dpTime = New ControlsLib.DJTimePicker()
        Me.dpDate = New ControlsLib.BMDatePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkJobRating = New ControlsLib.TGCheckBox()
        Me.chkAdminRating = New ControlsLib.TGCheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAuthor = New ControlsLib.DJTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox1 = New DevExpress.XtraEditors.GroupControl()
        Me.btnHelpReminder = New ControlsLib.DJButton()
        Me.btnHelpNotify = New ControlsLib.DJButton()
        Me.btnSetReminder = New ControlsLib.DJButton()
        Me.btnSendAlert = New ControlsLib.DJButton()
        Me.chkBoardOK = New ControlsLib.TGCheckBox()
        Me.chkInternal = New ControlsLib.TGCheckBox()
        Me.txtDate = New ControlsLib.DJTextBox()
        Me.txtTime = New ControlsLib.DJTextBox()
        Me.txtCategory = New ControlsLib.DJTextBox()
        Me.spNote = New DevExpress.XtraSpellChecker.SpellChecker(Me.components)
        Me.txtNote = New DevExpress.XtraEditors.MemoEdit()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.uDocs = New CaliberDocuments.ucDXDocuments()
        Me.pbStarAdmin = New System.Windows.Forms.PictureBox()
        Me.pbStarJob = New System.Windows.Forms.PictureBox()
        Me.btnDEL = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        CType(Me.cboCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkJobRating, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkJobRating.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAdminRating, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAdminRating.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAuthor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.btnHelpReminder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnHelpNotify, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSetReminder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSendAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBoardOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBoardOK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInternal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInternal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCategory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.pbStarAdmin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbStarJob, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 89)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Category:"
        '
        'cboCategories
        '
        Me.cboCategories.AutoCompleteCustomSource = resources.GetObject("cboCategories.AutoCompleteCustomSource")
        Me.cboCategories.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCategories.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCategories.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategories.DropDownWidth = 0
        Me.cboCategories.DroppedDown = False
        Me.cboCategories.FormattingEnabled = False
        Me.cboCategories.Location = New System.Drawing.Point(6, 105)
        Me.cboCategories.MaxDropDownItems = 7
        Me.cboCategories.Name = "cboCategories"
        Me.cboCategories.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCategories.Size = New System.Drawing.Size(172, 20)
        Me.cboCategories.Sorted = False
        Me.cboCategories.TabIndex = 2
        '
        'imgStars
        '
        Me.imgStars.ImageStream = CType(resources.GetObject("imgStars.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgStars.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.imgStars.Images.SetKeyName(0, "00g.bmp")
        Me.imgStars.Images.SetKeyName(1, "05lg.bmp")
        Me.imgStars.Images.SetKeyName(2, "10lg.bmp")
        Me.imgStars.Images.SetKeyName(3, "15lg.bmp")
        Me.imgStars.Images.SetKeyName(4, "20lg.bmp")
        Me.imgStars.Images.SetKeyName(5, "25lg.bmp")
        Me.imgStars.Images.SetKeyName(6, "30lg.bmp")
        Me.imgStars.Images.SetKeyName(7, "35lg.bmp")
        Me.imgStars.Images.SetKeyName(8, "40lg.bmp")
        Me.imgStars.Images.SetKeyName(9, "45lg.bmp")
        Me.imgStars.Images.SetKeyName(10, "50lg.bmp")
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
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(504, 368)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 99
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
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
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(424, 368)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 98
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'dpTime
        '
        Me.dpTime.CustomFormat = "h:mm tt"
        Me.dpTime.EditValue = New Date(2016, 9, 28, 0, 0, 0, 0)
        Me.dpTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dpTime.Location = New System.Drawing.Point(101, 25)
        Me.dpTime.Name = "dpTime"
        Me.dpTime.Properties.DisplayFormat.FormatString = "h:mm tt"
        Me.dpTime.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.dpTime.Properties.EditFormat.FormatString = "h:mm tt"
        Me.dpTime.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.dpTime.ShowUpDown = True
        Me.dpTime.Size = New System.Drawing.Size(73, 20)
        Me.dpTime.TabIndex = 1
        Me.dpTime.Value = New Date(2016, 9, 28, 0, 0, 0, 0)
        '
        'dpDate
        '
        Me.dpDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpDate.Checked = False
        Me.dpDate.CustomFormat = "d"
        Me.dpDate.DisplayWhenDisabled = False
        Me.dpDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dpDate.Format = Nothing
        Me.dpDate.Location = New System.Drawing.Point(6, 25)
        Me.dpDate.Name = "dpDate"
        Me.dpDate.OverrideParentEnabledCheck = False
        Me.dpDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpDate.Properties.NullText = " "
        Me.dpDate.ShowCheckBox = False
        Me.dpDate.Size = New System.Drawing.Size(89, 20)
        Me.dpDate.TabIndex = 0
        Me.dpDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(98, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 81
        Me.Label4.Text = "Time:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(3, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 79
        Me.Label5.Text = "Date:"
        '
        'chkJobRating
        '
        Me.chkJobRating.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkJobRating.AutoCheck = False
        Me.chkJobRating.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkJobRating.Location = New System.Drawing.Point(178, 135)
        Me.chkJobRating.Name = "chkJobRating"
        Me.chkJobRating.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkJobRating.Properties.Appearance.Options.UseBackColor = True
        Me.chkJobRating.Properties.Appearance.Options.UseTextOptions = True
        Me.chkJobRating.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkJobRating.Properties.Caption = "Job Rating:"
        Me.chkJobRating.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkJobRating.Size = New System.Drawing.Size(84, 19)
        Me.chkJobRating.TabIndex = 10
        Me.chkJobRating.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkJobRating.UseVisualStyleBackColor = False
        '
        'chkAdminRating
        '
        Me.chkAdminRating.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAdminRating.AutoCheck = False
        Me.chkAdminRating.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAdminRating.Location = New System.Drawing.Point(382, 135)
        Me.chkAdminRating.Name = "chkAdminRating"
        Me.chkAdminRating.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAdminRating.Properties.Appearance.Options.UseBackColor = True
        Me.chkAdminRating.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAdminRating.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAdminRating.Properties.Caption = "Admin Rating:"
        Me.chkAdminRating.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAdminRating.Size = New System.Drawing.Size(99, 19)
        Me.chkAdminRating.TabIndex = 11
        Me.chkAdminRating.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAdminRating.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(3, 140)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Note:"
        '
        'txtAuthor
        '
        Me.txtAuthor.AcceptsReturn = False
        Me.txtAuthor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAuthor.AutoCompleteCustomSource = Nothing
        Me.txtAuthor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAuthor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAuthor.Location = New System.Drawing.Point(415, 286)
        Me.txtAuthor.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtAuthor.Name = "txtAuthor"
        Me.txtAuthor.PasswordChar = ""
        Me.txtAuthor.Properties.ReadOnly = True
        Me.txtAuthor.ShortCutsEnabled = False
        Me.txtAuthor.Size = New System.Drawing.Size(158, 20)
        Me.txtAuthor.TabIndex = 97
        Me.txtAuthor.TabStop = False
        Me.txtAuthor.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(412, 270)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(103, 13)
        Me.Label6.TabIndex = 96
        Me.Label6.Text = "Author of this Note:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Appearance.Options.UseBackColor = True
        Me.GroupBox1.Controls.Add(Me.btnHelpReminder)
        Me.GroupBox1.Controls.Add(Me.btnHelpNotify)
        Me.GroupBox1.Controls.Add(Me.btnSetReminder)
        Me.GroupBox1.Controls.Add(Me.btnSendAlert)
        Me.GroupBox1.Controls.Add(Me.chkBoardOK)
        Me.GroupBox1.Controls.Add(Me.chkInternal)
        Me.GroupBox1.Location = New System.Drawing.Point(234, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(339, 94)
        Me.GroupBox1.TabIndex = 98
        Me.GroupBox1.Text = "Options"
        '
        'btnHelpReminder
        '
        Me.btnHelpReminder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelpReminder.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelpReminder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelpReminder.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnHelpReminder.ImageKey = ""
        Me.btnHelpReminder.ImageOptions.Image = CType(resources.GetObject("btnHelpReminder.ImageOptions.Image"), System.Drawing.Image)
        Me.btnHelpReminder.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnHelpReminder.Location = New System.Drawing.Point(306, 54)
        Me.btnHelpReminder.Name = "btnHelpReminder"
        Me.btnHelpReminder.Size = New System.Drawing.Size(27, 26)
        Me.btnHelpReminder.TabIndex = 92
        Me.btnHelpReminder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelpReminder.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelpReminder.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnHelpReminder.UseVisualStyleBackColor = False
        '
        'btnHelpNotify
        '
        Me.btnHelpNotify.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelpNotify.Appearance.Options.UseTextOptions = True
        Me.btnHelpNotify.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.btnHelpNotify.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelpNotify.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelpNotify.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnHelpNotify.ImageKey = ""
        Me.btnHelpNotify.ImageOptions.Image = CType(resources.GetObject("btnHelpNotify.ImageOptions.Image"), System.Drawing.Image)
        Me.btnHelpNotify.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnHelpNotify.Location = New System.Drawing.Point(306, 25)
        Me.btnHelpNotify.Name = "btnHelpNotify"
        Me.btnHelpNotify.Size = New System.Drawing.Size(27, 26)
        Me.btnHelpNotify.TabIndex = 91
        Me.btnHelpNotify.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnHelpNotify.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnHelpNotify.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnHelpNotify.UseVisualStyleBackColor = False
        '
        'btnSetReminder
        '
        Me.btnSetReminder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSetReminder.Appearance.Options.UseTextOptions = True
        Me.btnSetReminder.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.btnSetReminder.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSetReminder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSetReminder.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSetReminder.ImageKey = ""
        Me.btnSetReminder.ImageOptions.Image = CType(resources.GetObject("btnSetReminder.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSetReminder.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSetReminder.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnSetReminder.Location = New System.Drawing.Point(167, 54)
        Me.btnSetReminder.Name = "btnSetReminder"
        Me.btnSetReminder.Size = New System.Drawing.Size(133, 26)
        Me.btnSetReminder.TabIndex = 90
        Me.btnSetReminder.Text = "Personal Reminder"
        Me.btnSetReminder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSetReminder.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSetReminder.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSetReminder.UseVisualStyleBackColor = False
        '
        'btnSendAlert
        '
        Me.btnSendAlert.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSendAlert.Appearance.Options.UseTextOptions = True
        Me.btnSendAlert.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.btnSendAlert.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSendAlert.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSendAlert.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSendAlert.ImageKey = ""
        Me.btnSendAlert.ImageOptions.Image = CType(resources.GetObject("btnSendAlert.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSendAlert.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSendAlert.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnSendAlert.Location = New System.Drawing.Point(167, 25)
        Me.btnSendAlert.Name = "btnSendAlert"
        Me.btnSendAlert.Size = New System.Drawing.Size(133, 26)
        Me.btnSendAlert.TabIndex = 89
        Me.btnSendAlert.Text = " Notify Users"
        Me.btnSendAlert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSendAlert.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSendAlert.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSendAlert.UseVisualStyleBackColor = False
        '
        'chkBoardOK
        '
        Me.chkBoardOK.AutoCheck = False
        Me.chkBoardOK.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBoardOK.Location = New System.Drawing.Point(30, 45)
        Me.chkBoardOK.Name = "chkBoardOK"
        Me.chkBoardOK.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBoardOK.Properties.Appearance.Options.UseBackColor = True
        Me.chkBoardOK.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBoardOK.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBoardOK.Properties.Caption = "Board Members OK"
        Me.chkBoardOK.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBoardOK.Size = New System.Drawing.Size(125, 19)
        Me.chkBoardOK.TabIndex = 6
        Me.chkBoardOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBoardOK.UseVisualStyleBackColor = False
        '
        'chkInternal
        '
        Me.chkInternal.AutoCheck = False
        Me.chkInternal.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkInternal.EditValue = True
        Me.chkInternal.Location = New System.Drawing.Point(12, 22)
        Me.chkInternal.Name = "chkInternal"
        Me.chkInternal.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkInternal.Properties.Appearance.Options.UseBackColor = True
        Me.chkInternal.Properties.Appearance.Options.UseTextOptions = True
        Me.chkInternal.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkInternal.Properties.Caption = "Internal View Only"
        Me.chkInternal.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkInternal.Size = New System.Drawing.Size(121, 19)
        Me.chkInternal.TabIndex = 5
        Me.chkInternal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkInternal.UseVisualStyleBackColor = False
        '
        'txtDate
        '
        Me.txtDate.AcceptsReturn = False
        Me.txtDate.AutoCompleteCustomSource = Nothing
        Me.txtDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDate.Location = New System.Drawing.Point(6, 25)
        Me.txtDate.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.PasswordChar = ""
        Me.txtDate.Properties.ReadOnly = True
        Me.txtDate.ShortCutsEnabled = False
        Me.txtDate.Size = New System.Drawing.Size(89, 20)
        Me.txtDate.TabIndex = 99
        Me.txtDate.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtDate.Visible = False
        '
        'txtTime
        '
        Me.txtTime.AcceptsReturn = False
        Me.txtTime.AutoCompleteCustomSource = Nothing
        Me.txtTime.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTime.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtTime.Location = New System.Drawing.Point(101, 25)
        Me.txtTime.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtTime.Name = "txtTime"
        Me.txtTime.PasswordChar = ""
        Me.txtTime.Properties.ReadOnly = True
        Me.txtTime.ShortCutsEnabled = False
        Me.txtTime.Size = New System.Drawing.Size(73, 20)
        Me.txtTime.TabIndex = 100
        Me.txtTime.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtTime.Visible = False
        '
        'txtCategory
        '
        Me.txtCategory.AcceptsReturn = False
        Me.txtCategory.AutoCompleteCustomSource = Nothing
        Me.txtCategory.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCategory.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCategory.Location = New System.Drawing.Point(6, 105)
        Me.txtCategory.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtCategory.Name = "txtCategory"
        Me.txtCategory.PasswordChar = ""
        Me.txtCategory.Properties.ReadOnly = True
        Me.txtCategory.ShortCutsEnabled = False
        Me.txtCategory.Size = New System.Drawing.Size(167, 20)
        Me.txtCategory.TabIndex = 101
        Me.txtCategory.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtCategory.Visible = False
        '
        'spNote
        '
        Me.spNote.Culture = New System.Globalization.CultureInfo("en-US")
        Me.spNote.ParentContainer = Nothing
        Me.spNote.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType
        '
        'txtNote
        '
        Me.txtNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNote.Location = New System.Drawing.Point(2, 2)
        Me.txtNote.Name = "txtNote"
        Me.spNote.SetShowSpellCheckMenu(Me.txtNote, True)
        Me.txtNote.Size = New System.Drawing.Size(563, 91)
        Me.spNote.SetSpellCheckerOptions(Me.txtNote, OptionsSpelling1)
        Me.txtNote.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.uDocs)
        Me.Panel1.Location = New System.Drawing.Point(8, 270)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel1.Size = New System.Drawing.Size(388, 125)
        Me.Panel1.TabIndex = 95
        '
        'uDocs
        '
        Me.uDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uDocs.Location = New System.Drawing.Point(3, 3)
        Me.uDocs.Name = "uDocs"
        Me.uDocs.Size = New System.Drawing.Size(382, 119)
        Me.uDocs.TabIndex = 1
        '
        'pbStarAdmin
        '
        Me.pbStarAdmin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbStarAdmin.BackColor = System.Drawing.Color.Transparent
        Me.pbStarAdmin.Enabled = False
        Me.pbStarAdmin.Image = CType(resources.GetObject("pbStarAdmin.Image"), System.Drawing.Image)
        Me.pbStarAdmin.Location = New System.Drawing.Point(479, 133)
        Me.pbStarAdmin.Name = "pbStarAdmin"
        Me.pbStarAdmin.Size = New System.Drawing.Size(100, 20)
        Me.pbStarAdmin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbStarAdmin.TabIndex = 54
        Me.pbStarAdmin.TabStop = False
        '
        'pbStarJob
        '
        Me.pbStarJob.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbStarJob.BackColor = System.Drawing.Color.Transparent
        Me.pbStarJob.Enabled = False
        Me.pbStarJob.Image = CType(resources.GetObject("pbStarJob.Image"), System.Drawing.Image)
        Me.pbStarJob.Location = New System.Drawing.Point(260, 133)
        Me.pbStarJob.Name = "pbStarJob"
        Me.pbStarJob.Size = New System.Drawing.Size(100, 20)
        Me.pbStarJob.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbStarJob.TabIndex = 52
        Me.pbStarJob.TabStop = False
        '
        'btnDEL
        '
        Me.btnDEL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDEL.Appearance.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.btnDEL.Appearance.Options.UseFont = True
        Me.btnDEL.Appearance.Options.UseTextOptions = True
        Me.btnDEL.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.btnDEL.Location = New System.Drawing.Point(184, 106)
        Me.btnDEL.Name = "btnDEL"
        Me.btnDEL.Size = New System.Drawing.Size(29, 17)
        Me.btnDEL.TabIndex = 104
        Me.btnDEL.Text = "DEL"
        '
        'PanelControl1
        '
        Me.PanelControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelControl1.Controls.Add(Me.txtNote)
        Me.PanelControl1.Location = New System.Drawing.Point(6, 156)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(567, 95)
        Me.PanelControl1.TabIndex = 105
        '
        'frmVendorNotes
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(585, 402)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.btnDEL)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtAuthor)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dpTime)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.pbStarAdmin)
        Me.Controls.Add(Me.pbStarJob)
        Me.Controls.Add(Me.cboCategories)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkJobRating)
        Me.Controls.Add(Me.chkAdminRating)
        Me.Controls.Add(Me.txtTime)
        Me.Controls.Add(Me.txtCategory)
        Me.Controls.Add(Me.dpDate)
        Me.Controls.Add(Me.txtDate)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmVendorNotes"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Vendor Note and Rating"
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkJobRating.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkJobRating, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAdminRating.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAdminRating, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAuthor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.btnHelpReminder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnHelpNotify, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSetReminder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSendAlert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBoardOK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBoardOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInternal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInternal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCategory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.pbStarAdmin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbStarJob, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboCategories As ControlsLib.BMComboBox
    Friend WithEvents pbStarAdmin As System.Windows.Forms.PictureBox
    Friend WithEvents pbStarJob As System.Windows.Forms.PictureBox
    Friend WithEvents imgStars As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents dpTime As ControlsLib.DJTimePicker
    Friend WithEvents dpDate As ControlsLib.BMDatePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkJobRating As ControlsLib.TGCheckBox
    Friend WithEvents chkAdminRating As ControlsLib.TGCheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtAuthor As ControlsLib.DJTextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ofd1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox1 As DevExpress.XtraEditors.GroupControl

    Private WithEvents chkBoardOK As ControlsLib.TGCheckBox
    Private WithEvents chkInternal As ControlsLib.TGCheckBox
    Private WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents txtDate As ControlsLib.DJTextBox
    Friend WithEvents txtTime As ControlsLib.DJTextBox
    Friend WithEvents txtCategory As ControlsLib.DJTextBox
    Friend WithEvents spNote As DevExpress.XtraSpellChecker.SpellChecker
    Friend WithEvents btnDEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtNote As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents uDocs As CaliberDocuments.ucDXDocuments
    Friend WithEvents btnHelpReminder As ControlsLib.DJButton
    Friend WithEvents btnHelpNotify As ControlsLib.DJButton
    Friend WithEvents btnSetReminder As ControlsLib.DJButton
    Friend WithEvents btnSendAlert As ControlsLib.DJButton
End Class
