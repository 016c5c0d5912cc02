<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNote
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNote))
        Dim OptionsSpelling1 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboCategories = New ControlsLib.BMComboBox()
        Me.dpDate = New ControlsLib.BMDatePicker()
        Me.dpTime = New ControlsLib.DJTimePicker()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.chkInternal = New ControlsLib.TGCheckBox()
        Me.chkEmailReviewers = New ControlsLib.TGCheckBox()
        Me.GroupBox1 = New DevExpress.XtraEditors.GroupControl()
        Me.cboVisibleTo = New ControlsLib.BMComboBox()
        Me.lblVisibleTo = New System.Windows.Forms.Label()
        Me.btnHelpReminder = New ControlsLib.DJButton()
        Me.btnHelpNotify = New ControlsLib.DJButton()
        Me.btnSetReminder = New ControlsLib.DJButton()
        Me.btnSendAlert = New ControlsLib.DJButton()
        Me.chkRecurring = New ControlsLib.TGCheckBox()
        Me.chkBoardOK = New ControlsLib.TGCheckBox()
        Me.chkEmailHomeowners = New ControlsLib.TGCheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.uDocs = New CaliberDocuments.ucDXDocuments()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtAuthor = New ControlsLib.DJTextBox()
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.txtDate = New ControlsLib.DJTextBox()
        Me.txtTime = New ControlsLib.DJTextBox()
        Me.txtCategory = New ControlsLib.DJTextBox()
        Me.txtModifiedBy = New ControlsLib.DJTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnOpenSource = New ControlsLib.DJButton()
        Me.spMain = New DevExpress.XtraSpellChecker.SpellChecker(Me.components)
        Me.txtNote = New DevExpress.XtraEditors.MemoEdit()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.btnDEL = New DevExpress.XtraEditors.SimpleButton()
        Me.SharedDictionaryStorage1 = New DevExpress.XtraSpellChecker.SharedDictionaryStorage(Me.components)
        CType(Me.cboCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInternal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInternal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEmailReviewers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEmailReviewers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.cboVisibleTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboVisibleTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnHelpReminder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnHelpNotify, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSetReminder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSendAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRecurring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRecurring.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBoardOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBoardOK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEmailHomeowners, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEmailHomeowners.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.txtAuthor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCategory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtModifiedBy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOpenSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(3, 140)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Note:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(3, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Date:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(98, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Time:"
        '
        'cboCategories
        '
        Me.cboCategories.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCategories.AutoCompleteCustomSource = CType(resources.GetObject("cboCategories.AutoCompleteCustomSource"), Object)
        Me.cboCategories.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboCategories.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCategories.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboCategories.DropDownWidth = 0
        Me.cboCategories.DroppedDown = False
        Me.cboCategories.FormattingEnabled = False
        Me.cboCategories.Location = New System.Drawing.Point(6, 105)
        Me.cboCategories.MaxDropDownItems = 10
        Me.cboCategories.Name = "cboCategories"
        Me.cboCategories.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCategories.Properties.DropDownRows = 10
        Me.cboCategories.Size = New System.Drawing.Size(172, 20)
        Me.cboCategories.Sorted = False
        Me.cboCategories.TabIndex = 4
        '
        'dpDate
        '
        Me.dpDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpDate.Checked = False
        Me.dpDate.CustomFormat = "d"
        Me.dpDate.DisplayWhenDisabled = True
        Me.dpDate.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dpDate.Enabled = False
        Me.dpDate.Format = Nothing
        Me.dpDate.Location = New System.Drawing.Point(6, 25)
        Me.dpDate.Name = "dpDate"
        Me.dpDate.OverrideParentEnabledCheck = False
        Me.dpDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpDate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dpDate.Properties.NullText = " "
        Me.dpDate.ShowCheckBox = False
        Me.dpDate.Size = New System.Drawing.Size(89, 20)
        Me.dpDate.TabIndex = 2
        Me.dpDate.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'dpTime
        '
        Me.dpTime.CustomFormat = "h:mm tt"
        Me.dpTime.EditValue = New Date(2016, 10, 26, 0, 0, 0, 0)
        Me.dpTime.Enabled = False
        Me.dpTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dpTime.Location = New System.Drawing.Point(101, 25)
        Me.dpTime.Name = "dpTime"
        Me.dpTime.Properties.DisplayFormat.FormatString = "h:mm tt"
        Me.dpTime.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.dpTime.Properties.EditFormat.FormatString = "h:mm tt"
        Me.dpTime.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.dpTime.ShowUpDown = True
        Me.dpTime.Size = New System.Drawing.Size(73, 20)
        Me.dpTime.TabIndex = 3
        Me.dpTime.Value = New Date(2016, 10, 26, 0, 0, 0, 0)
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = "delete.bmp"
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(499, 368)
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
        Me.btnSave.ImageKey = "Save.bmp"
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(419, 368)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 98
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Location = New System.Drawing.Point(44, 9)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(0, 13)
        Me.lblDate.TabIndex = 12
        Me.lblDate.Visible = False
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.Location = New System.Drawing.Point(209, 8)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(0, 13)
        Me.lblTime.TabIndex = 13
        Me.lblTime.Visible = False
        '
        'chkEmailReviewers
        '
        Me.chkEmailReviewers.AutoCheck = False
        Me.chkEmailReviewers.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEmailReviewers.Location = New System.Drawing.Point(12, 96)
        Me.chkEmailReviewers.Name = "chkEmailReviewers"
        Me.chkEmailReviewers.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkEmailReviewers.Properties.Appearance.Options.UseBackColor = True
        Me.chkEmailReviewers.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEmailReviewers.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEmailReviewers.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkEmailReviewers.Properties.AutoHeight = False
        Me.chkEmailReviewers.Properties.Caption = "Email Reviewers"
        Me.chkEmailReviewers.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEmailReviewers.Size = New System.Drawing.Size(114, 19)
        Me.chkEmailReviewers.TabIndex = 5
        Me.chkEmailReviewers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEmailReviewers.UseVisualStyleBackColor = False
        '
        'chkInternal
        '
        Me.chkInternal.AutoCheck = False
        Me.chkInternal.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkInternal.EditValue = CType(True, Object)
        Me.chkInternal.Location = New System.Drawing.Point(12, 22)
        Me.chkInternal.Name = "chkInternal"
        Me.chkInternal.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkInternal.Properties.Appearance.Options.UseBackColor = True
        Me.chkInternal.Properties.Appearance.Options.UseTextOptions = True
        Me.chkInternal.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkInternal.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkInternal.Properties.AutoHeight = False
        Me.chkInternal.Properties.Caption = "Internal View Only"
        Me.chkInternal.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkInternal.Size = New System.Drawing.Size(114, 19)
        Me.chkInternal.TabIndex = 5
        Me.chkInternal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkInternal.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Appearance.Options.UseBackColor = True
        Me.GroupBox1.Controls.Add(Me.cboVisibleTo)
        Me.GroupBox1.Controls.Add(Me.lblVisibleTo)
        Me.GroupBox1.Controls.Add(Me.btnHelpReminder)
        Me.GroupBox1.Controls.Add(Me.btnHelpNotify)
        Me.GroupBox1.Controls.Add(Me.btnSetReminder)
        Me.GroupBox1.Controls.Add(Me.btnSendAlert)
        Me.GroupBox1.Controls.Add(Me.chkRecurring)
        Me.GroupBox1.Controls.Add(Me.chkBoardOK)
        Me.GroupBox1.Controls.Add(Me.chkInternal)
        Me.GroupBox1.Controls.Add(Me.chkEmailHomeowners)
        Me.GroupBox1.Controls.Add(Me.chkEmailReviewers)
        Me.GroupBox1.Location = New System.Drawing.Point(234, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(339, 117)
        Me.GroupBox1.TabIndex = 81
        Me.GroupBox1.Text = "Options"
        '
        'cboVisibleTo
        '
        Me.cboVisibleTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboVisibleTo.AutoCompleteCustomSource = CType(resources.GetObject("cboVisibleTo.AutoCompleteCustomSource"), Object)
        Me.cboVisibleTo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboVisibleTo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboVisibleTo.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboVisibleTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboVisibleTo.DropDownWidth = 0
        Me.cboVisibleTo.DroppedDown = False
        Me.cboVisibleTo.FormattingEnabled = False
        Me.cboVisibleTo.Location = New System.Drawing.Point(12, 40)
        Me.cboVisibleTo.MaxDropDownItems = 10
        Me.cboVisibleTo.Name = "cboVisibleTo"
        Me.cboVisibleTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboVisibleTo.Properties.DropDownRows = 10
        Me.cboVisibleTo.Size = New System.Drawing.Size(136, 20)
        Me.cboVisibleTo.Sorted = False
        Me.cboVisibleTo.TabIndex = 90
        '
        'lblVisibleTo
        '
        Me.lblVisibleTo.AutoSize = True
        Me.lblVisibleTo.BackColor = System.Drawing.Color.Transparent
        Me.lblVisibleTo.Location = New System.Drawing.Point(9, 25)
        Me.lblVisibleTo.Name = "Label5"
        Me.lblVisibleTo.Size = New System.Drawing.Size(53, 13)
        Me.lblVisibleTo.TabIndex = 89
        Me.lblVisibleTo.Text = "Visible to:"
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
        Me.btnHelpReminder.TabIndex = 88
        Me.btnHelpReminder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelpReminder.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelpReminder.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.tip.SetToolTip(Me.btnHelpReminder, "This will allow you to set a reminder for yourself" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "so that you will remember to come bac" &
                "k and view" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "this item again at a specified time.")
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
        Me.btnHelpNotify.TabIndex = 87
        Me.btnHelpNotify.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnHelpNotify.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnHelpNotify.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.tip.SetToolTip(Me.btnHelpNotify, "Send an alert to notify other users that this note" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "has been placed on an item. An al" &
                "ert will only be" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "displayed to the other user if they have permis" &
                "sion" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to view the client this note is regarding.")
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
        Me.btnSetReminder.TabIndex = 86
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
        Me.btnSendAlert.TabIndex = 85
        Me.btnSendAlert.Text = " Notify Caliber Users"
        Me.btnSendAlert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSendAlert.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSendAlert.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSendAlert.UseVisualStyleBackColor = False
        '
        'chkBoardOK
        '
        Me.chkBoardOK.AutoCheck = False
        Me.chkBoardOK.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBoardOK.EditValue = CType(True, Object)
        Me.chkBoardOK.Location = New System.Drawing.Point(30, 45)
        Me.chkBoardOK.Name = "chkBoardOK"
        Me.chkBoardOK.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBoardOK.Properties.Appearance.Options.UseBackColor = True
        Me.chkBoardOK.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBoardOK.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBoardOK.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkBoardOK.Properties.AutoHeight = False
        Me.chkBoardOK.Properties.Caption = "Board Members OK"
        Me.chkBoardOK.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBoardOK.Size = New System.Drawing.Size(117, 19)
        Me.chkBoardOK.TabIndex = 6
        Me.chkBoardOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBoardOK.UseVisualStyleBackColor = False
        '
        'chkRecurring
        '
        Me.chkRecurring.AutoCheck = False
        Me.chkRecurring.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRecurring.Location = New System.Drawing.Point(12, 72)
        Me.chkRecurring.Name = "chkRecurring"
        Me.chkRecurring.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRecurring.Properties.Appearance.Options.UseBackColor = True
        Me.chkRecurring.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRecurring.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRecurring.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkRecurring.Properties.AutoHeight = False
        Me.chkRecurring.Properties.Caption = "Include in Memorized"
        Me.chkRecurring.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRecurring.Size = New System.Drawing.Size(121, 19)
        Me.chkRecurring.TabIndex = 7
        Me.chkRecurring.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRecurring.UseVisualStyleBackColor = False
        '
        'chkEmailHomeowners
        '
        Me.chkEmailHomeowners.AutoCheck = False
        Me.chkEmailHomeowners.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEmailHomeowners.Location = New System.Drawing.Point(167, 96)
        Me.chkEmailHomeowners.Name = "chkEmailHomeowners"
        Me.chkEmailHomeowners.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkEmailHomeowners.Properties.Appearance.Options.UseBackColor = True
        Me.chkEmailHomeowners.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEmailHomeowners.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEmailHomeowners.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkEmailHomeowners.Properties.AutoHeight = False
        Me.chkEmailHomeowners.Properties.Caption = "Email Homeowners"
        Me.chkEmailHomeowners.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEmailHomeowners.Size = New System.Drawing.Size(117, 19)
        Me.chkEmailHomeowners.TabIndex = 6
        Me.chkEmailHomeowners.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEmailHomeowners.UseVisualStyleBackColor = False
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
        Me.Panel1.TabIndex = 82
        '
        'uDocs
        '
        Me.uDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uDocs.Location = New System.Drawing.Point(3, 3)
        Me.uDocs.Name = "uDocs"
        Me.uDocs.Size = New System.Drawing.Size(382, 119)
        Me.uDocs.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(412, 270)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(103, 13)
        Me.Label6.TabIndex = 83
        Me.Label6.Text = "Author of this Note:"
        '
        'txtAuthor
        '
        Me.txtAuthor.AcceptsReturn = False
        Me.txtAuthor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAuthor.AutoCompleteCustomSource = Nothing
        Me.txtAuthor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAuthor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAuthor.Location = New System.Drawing.Point(415, 286)
        Me.txtAuthor.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAuthor.Name = "txtAuthor"
        Me.txtAuthor.PasswordChar = ""
        Me.txtAuthor.Properties.ReadOnly = True
        Me.txtAuthor.ShortCutsEnabled = False
        Me.txtAuthor.Size = New System.Drawing.Size(158, 20)
        Me.txtAuthor.TabIndex = 84
        Me.txtAuthor.TabStop = False
        Me.txtAuthor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDate
        '
        Me.txtDate.AcceptsReturn = False
        Me.txtDate.AutoCompleteCustomSource = Nothing
        Me.txtDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDate.Location = New System.Drawing.Point(6, 25)
        Me.txtDate.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDate.Name = "txtDate"
        Me.txtDate.PasswordChar = ""
        Me.txtDate.Properties.ReadOnly = True
        Me.txtDate.ShortCutsEnabled = False
        Me.txtDate.Size = New System.Drawing.Size(89, 20)
        Me.txtDate.TabIndex = 85
        Me.txtDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDate.Visible = False
        '
        'txtTime
        '
        Me.txtTime.AcceptsReturn = False
        Me.txtTime.AutoCompleteCustomSource = Nothing
        Me.txtTime.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTime.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtTime.Location = New System.Drawing.Point(101, 25)
        Me.txtTime.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTime.Name = "txtTime"
        Me.txtTime.PasswordChar = ""
        Me.txtTime.Properties.ReadOnly = True
        Me.txtTime.ShortCutsEnabled = False
        Me.txtTime.Size = New System.Drawing.Size(73, 20)
        Me.txtTime.TabIndex = 86
        Me.txtTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTime.Visible = False
        '
        'txtCategory
        '
        Me.txtCategory.AcceptsReturn = False
        Me.txtCategory.AutoCompleteCustomSource = Nothing
        Me.txtCategory.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCategory.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCategory.Location = New System.Drawing.Point(6, 105)
        Me.txtCategory.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCategory.Name = "txtCategory"
        Me.txtCategory.PasswordChar = ""
        Me.txtCategory.Properties.ReadOnly = True
        Me.txtCategory.ShortCutsEnabled = False
        Me.txtCategory.Size = New System.Drawing.Size(167, 20)
        Me.txtCategory.TabIndex = 87
        Me.txtCategory.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCategory.Visible = False
        '
        'txtModifiedBy
        '
        Me.txtModifiedBy.AcceptsReturn = False
        Me.txtModifiedBy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtModifiedBy.AutoCompleteCustomSource = Nothing
        Me.txtModifiedBy.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtModifiedBy.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtModifiedBy.Location = New System.Drawing.Point(415, 330)
        Me.txtModifiedBy.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtModifiedBy.Name = "txtModifiedBy"
        Me.txtModifiedBy.PasswordChar = ""
        Me.txtModifiedBy.Properties.ReadOnly = True
        Me.txtModifiedBy.ShortCutsEnabled = False
        Me.txtModifiedBy.Size = New System.Drawing.Size(158, 20)
        Me.txtModifiedBy.TabIndex = 89
        Me.txtModifiedBy.TabStop = False
        Me.txtModifiedBy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(412, 314)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 88
        Me.Label7.Text = "Last Updated By:"
        '
        'btnOpenSource
        '
        Me.btnOpenSource.Appearance.Options.UseTextOptions = True
        Me.btnOpenSource.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.btnOpenSource.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenSource.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOpenSource.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOpenSource.ImageKey = ""
        Me.btnOpenSource.ImageOptions.Image = CType(resources.GetObject("btnOpenSource.ImageOptions.Image"), System.Drawing.Image)
        Me.btnOpenSource.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnOpenSource.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnOpenSource.Location = New System.Drawing.Point(6, 51)
        Me.btnOpenSource.Name = "btnOpenSource"
        Me.btnOpenSource.Size = New System.Drawing.Size(168, 26)
        Me.btnOpenSource.TabIndex = 89
        Me.btnOpenSource.Text = " Note Source"
        Me.btnOpenSource.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOpenSource.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOpenSource.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOpenSource.UseVisualStyleBackColor = False
        Me.btnOpenSource.Visible = False
        '
        'spMain
        '
        Me.spMain.CheckAsYouTypeOptions.CheckControlsInParentContainer = True
        Me.spMain.Culture = New System.Globalization.CultureInfo("en-US")
        Me.spMain.ParentContainer = Me
        Me.spMain.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType
        '
        'txtNote
        '
        Me.txtNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNote.Location = New System.Drawing.Point(2, 2)
        Me.txtNote.Name = "txtNote"
        Me.spMain.SetShowSpellCheckMenu(Me.txtNote, True)
        Me.txtNote.Size = New System.Drawing.Size(563, 91)
        Me.spMain.SetSpellCheckerOptions(Me.txtNote, OptionsSpelling1)
        Me.txtNote.TabIndex = 0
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
        Me.PanelControl1.TabIndex = 102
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
        Me.btnDEL.TabIndex = 103
        Me.btnDEL.Text = "DEL"
        '
        'frmNote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(585, 402)
        Me.Controls.Add(Me.btnDEL)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.btnOpenSource)
        Me.Controls.Add(Me.txtModifiedBy)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtAuthor)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.dpDate)
        Me.Controls.Add(Me.cboCategories)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.dpTime)
        Me.Controls.Add(Me.txtTime)
        Me.Controls.Add(Me.txtCategory)
        Me.IconOptions.Icon = CType(resources.GetObject("frmNote.IconOptions.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(576, 432)
        Me.Name = "frmNote"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Note"
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEmailReviewers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEmailReviewers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInternal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInternal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.cboVisibleTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboVisibleTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnHelpReminder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnHelpNotify, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSetReminder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSendAlert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRecurring.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRecurring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBoardOK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBoardOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEmailHomeowners.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEmailHomeowners, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.txtAuthor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCategory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtModifiedBy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOpenSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents cboCategories As ControlsLib.BMComboBox
    Private WithEvents dpDate As ControlsLib.BMDatePicker
    Private WithEvents dpTime As ControlsLib.DJTimePicker
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents btnSave As ControlsLib.DJButton
    Private WithEvents lblDate As System.Windows.Forms.Label
    Private WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As DevExpress.XtraEditors.GroupControl
    Public WithEvents chkBoardOK As ControlsLib.TGCheckBox
    Public WithEvents chkEmailHomeowners As ControlsLib.TGCheckBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtAuthor As ControlsLib.DJTextBox
    Friend WithEvents ofd1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtDate As ControlsLib.DJTextBox
    Friend WithEvents txtTime As ControlsLib.DJTextBox
    Friend WithEvents txtCategory As ControlsLib.DJTextBox
    Friend WithEvents txtModifiedBy As ControlsLib.DJTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents chkInternal As ControlsLib.TGCheckBox
    Public WithEvents chkEmailReviewers As ControlsLib.TGCheckBox
    Public WithEvents chkRecurring As ControlsLib.TGCheckBox
    Friend WithEvents btnSendAlert As ControlsLib.DJButton
    Friend WithEvents btnSetReminder As ControlsLib.DJButton
    Friend WithEvents btnHelpReminder As ControlsLib.DJButton
    Friend WithEvents tip As System.Windows.Forms.ToolTip
    Friend WithEvents btnHelpNotify As ControlsLib.DJButton
    Friend WithEvents btnOpenSource As ControlsLib.DJButton
    Friend WithEvents spMain As DevExpress.XtraSpellChecker.SpellChecker
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents uDocs As CaliberDocuments.ucDXDocuments
    Friend WithEvents btnDEL As DevExpress.XtraEditors.SimpleButton
    Private WithEvents txtNote As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents SharedDictionaryStorage1 As DevExpress.XtraSpellChecker.SharedDictionaryStorage
    Private WithEvents cboVisibleTo As ControlsLib.BMComboBox
    Private WithEvents lblVisibleTo As Label
End Class
