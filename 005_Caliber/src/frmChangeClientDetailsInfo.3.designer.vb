Partial Class frmChangeClientDetailsInfo
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangeClientDetailsInfo))
        Me.nudLateDays.DecimalPlaces = 0
        CType(Me.nudLateDays, DevExpress.XtraEditors.SpinEdit).EditValue = 90D
        Me.nudLateDays.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLateDays.Location = New System.Drawing.Point(6, 20)
        Me.nudLateDays.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudLateDays.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudLateDays.Name = "nudLateDays"
        CType(Me.nudLateDays.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        CType(Me.nudLateDays.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.EditMask = "N00"
        CType(Me.nudLateDays.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaskSettings.Set("mask", "N00")
        Me.nudLateDays.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudLateDays.Size = New System.Drawing.Size(58, 20)
        Me.nudLateDays.TabIndex = 2
        Me.nudLateDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudLateDays.ThousandsSeparator = ","
        Me.Label77.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label77.Appearance.Options.UseBackColor = True
        Me.Label77.Location = New System.Drawing.Point(3, 4)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(52, 13)
        Me.Label77.TabIndex = 6
        Me.Label77.Text = "# of Days:"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.clstPostingCodes.CheckOnClick = True
        Me.clstPostingCodes.FormattingEnabled = False
        Me.clstPostingCodes.IntegralHeight = False
        Me.clstPostingCodes.Location = New System.Drawing.Point(372, 20)
        Me.clstPostingCodes.Name = "clstPostingCodes"
        Me.clstPostingCodes.Size = New System.Drawing.Size(251, 84)
        Me.clstPostingCodes.Sorted = False
        Me.clstPostingCodes.TabIndex = 5
        Me.clstPostingCodes.ThreeDCheckBoxes = False
        Me.Label78.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label78.Appearance.Options.UseBackColor = True
        Me.Label78.Location = New System.Drawing.Point(369, 4)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(118, 13)
        Me.Label78.TabIndex = 4
        Me.Label78.Text = "Charge Posting Code(s):"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.clstTransactionAccounts.CheckOnClick = True
        Me.clstTransactionAccounts.FormattingEnabled = False
        Me.clstTransactionAccounts.IntegralHeight = False
        Me.clstTransactionAccounts.Location = New System.Drawing.Point(101, 20)
        Me.clstTransactionAccounts.Name = "clstTransactionAccounts"
        Me.clstTransactionAccounts.Size = New System.Drawing.Size(251, 84)
        Me.clstTransactionAccounts.Sorted = False
        Me.clstTransactionAccounts.TabIndex = 4
        Me.clstTransactionAccounts.ThreeDCheckBoxes = False
        Me.Label79.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label79.Appearance.Options.UseBackColor = True
        Me.Label79.Location = New System.Drawing.Point(98, 4)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(115, 13)
        Me.Label79.TabIndex = 2
        Me.Label79.Text = "Transaction Account(s):"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLatePayment.AutoCheck = False
        Me.chkLatePayment.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLatePayment.Location = New System.Drawing.Point(22, 33)
        Me.chkLatePayment.Name = "chkLatePayment"
        CType(Me.chkLatePayment.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.Transparent
        CType(Me.chkLatePayment.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.chkLatePayment.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.chkLatePayment.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        CType(Me.chkLatePayment.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        CType(Me.chkLatePayment.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.chkLatePayment.Properties.Caption = "Payment is late:"
        Me.chkLatePayment.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLatePayment.Size = New System.Drawing.Size(103, 19)
        Me.chkLatePayment.TabIndex = 10
        Me.chkLatePayment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLatePayment.UseVisualStyleBackColor = False
        Me.Label80.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label80.Appearance.Options.UseBackColor = True
        Me.Label80.Location = New System.Drawing.Point(7, 8)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(325, 13)
        Me.Label80.TabIndex = 9
        Me.Label80.Text = "Owners lose their rights to vote when the following criteria are met:"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tpCaliberMobile.Controls.Add(Me.Panel15)
        Me.tpCaliberMobile.Name = "tpCaliberMobile"
        Me.tpCaliberMobile.Size = New System.Drawing.Size(866, 389)
        Me.tpCaliberMobile.Text = "Caliber Mobile"
        Me.Panel15.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Panel15.Appearance.Options.UseBackColor = True
        Me.Panel15.Controls.Add(Me.TabControl3)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel15.Location = New System.Drawing.Point(0, 0)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(866, 389)
        Me.Panel15.TabIndex = 4
        Me.TabControl3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl3.Location = New System.Drawing.Point(8, 9)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedTabPage = Me.TabPage3
        Me.TabControl3.Size = New System.Drawing.Size(853, 369)
        Me.TabControl3.TabIndex = 3
        Me.TabControl3.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TabPage3, Me.TabPage4})
        Me.TabPage3.AutoScroll = True
        Me.TabPage3.Controls.Add(Me.pnlPic)
        Me.TabPage3.Controls.Add(Me.pnlRec)
        Me.TabPage3.Controls.Add(Me.chkAllowPics)
        Me.TabPage3.Controls.Add(Me.chkAllowRecs)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(851, 344)
        Me.TabPage3.Text = "Pictures and Voice Recordings"
        Me.pnlPic.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlPic.Appearance.Options.UseBackColor = True
        Me.pnlPic.Controls.Add(Me.chkDeletePic)
        Me.pnlPic.Controls.Add(Me.rNoPicDownload)
        Me.pnlPic.Controls.Add(Me.rPicDownload)
        Me.pnlPic.Controls.Add(Me.cboPicTypes)
        Me.pnlPic.Controls.Add(Me.nudPic)
        Me.pnlPic.Controls.Add(Me.chkPicDateLimit)
        Me.pnlPic.Controls.Add(Me.cboPicDateRanges)
        Me.pnlPic.Location = New System.Drawing.Point(21, 24)
        Me.pnlPic.Name = "pnlPic"
        Me.pnlPic.Size = New System.Drawing.Size(517, 107)
        Me.pnlPic.TabIndex = 21
        Me.chkDeletePic.AutoCheck = False
        Me.chkDeletePic.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDeletePic.Location = New System.Drawing.Point(27, 30)
        Me.chkDeletePic.Name = "chkDeletePic"
        CType(Me.chkDeletePic.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.chkDeletePic.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        CType(Me.chkDeletePic.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        CType(Me.chkDeletePic.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.chkDeletePic.Properties.Caption = "Delete pictures from mobile device upon successful upload to server"
        Me.chkDeletePic.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDeletePic.Size = New System.Drawing.Size(351, 19)
        Me.chkDeletePic.TabIndex = 18
        Me.chkDeletePic.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDeletePic.UseVisualStyleBackColor = False
        Me.rNoPicDownload.AutoSize = True
        Me.rNoPicDownload.Checked = True
        Me.rNoPicDownload.Location = New System.Drawing.Point(6, 7)
        Me.rNoPicDownload.Name = "rNoPicDownload"
        Me.rNoPicDownload.Size = New System.Drawing.Size(237, 17)
        Me.rNoPicDownload.TabIndex = 2
        Me.rNoPicDownload.TabStop = True
        Me.rNoPicDownload.Text = "Do NOT download pictures to mobile devices"
        Me.rNoPicDownload.UseVisualStyleBackColor = False
        Me.rPicDownload.AutoSize = True
        Me.rPicDownload.Location = New System.Drawing.Point(6, 57)
        Me.rPicDownload.Name = "rPicDownload"
        Me.rPicDownload.Size = New System.Drawing.Size(134, 17)
        Me.rPicDownload.TabIndex = 3
        Me.rPicDownload.TabStop = True
        Me.rPicDownload.Text = "Download pictures for:"
        Me.rPicDownload.UseVisualStyleBackColor = False
        Me.cboPicTypes.AutoCompleteCustomSource = resources.GetObject("cboPicTypes.AutoCompleteCustomSource")
        Me.cboPicTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPicTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboPicTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPicTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPicTypes.DropDownWidth = 0
        Me.cboPicTypes.DroppedDown = False
        Me.cboPicTypes.Enabled = False
        Me.cboPicTypes.FormattingEnabled = False
        CType(Me.cboPicTypes.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Open Issues Only")
        CType(Me.cboPicTypes.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Open and Closed Issues")
        Me.cboPicTypes.Location = New System.Drawing.Point(146, 56)
        Me.cboPicTypes.MaxDropDownItems = 7
        Me.cboPicTypes.Name = "cboPicTypes"
        CType(Me.cboPicTypes.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPicTypes.Size = New System.Drawing.Size(147, 20)
        Me.cboPicTypes.Sorted = False
        Me.cboPicTypes.TabIndex = 6
        Me.nudPic.DecimalPlaces = 0
        CType(Me.nudPic, DevExpress.XtraEditors.SpinEdit).EditValue = 0D
        Me.nudPic.Enabled = False
        Me.nudPic.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPic.Location = New System.Drawing.Point(190, 83)
        Me.nudPic.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudPic.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudPic.Name = "nudPic"
        CType(Me.nudPic.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        CType(Me.nudPic.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.EditMask = "N00"
        CType(Me.nudPic.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaskSettings.Set("mask", "N00")
        Me.nudPic.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudPic.Size = New System.Drawing.Size(50, 20)
        Me.nudPic.TabIndex = 9
        Me.nudPic.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudPic.ThousandsSeparator = ","
        Me.chkPicDateLimit.AutoCheck = False
        Me.chkPicDateLimit.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPicDateLimit.Enabled = False
        Me.chkPicDateLimit.Location = New System.Drawing.Point(27, 84)
        Me.chkPicDateLimit.Name = "chkPicDateLimit"
        CType(Me.chkPicDateLimit.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.chkPicDateLimit.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        CType(Me.chkPicDateLimit.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        CType(Me.chkPicDateLimit.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.chkPicDateLimit.Properties.Caption = "Date Limit (no older than):"
        Me.chkPicDateLimit.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPicDateLimit.Size = New System.Drawing.Size(152, 19)
        Me.chkPicDateLimit.TabIndex = 7
        Me.chkPicDateLimit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPicDateLimit.UseVisualStyleBackColor = False
        Me.cboPicDateRanges.AutoCompleteCustomSource = resources.GetObject("cboPicDateRanges.AutoCompleteCustomSource")
        Me.cboPicDateRanges.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPicDateRanges.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboPicDateRanges.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPicDateRanges.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPicDateRanges.DropDownWidth = 0
        Me.cboPicDateRanges.DroppedDown = False
        Me.cboPicDateRanges.Enabled = False
        Me.cboPicDateRanges.FormattingEnabled = False
        CType(Me.cboPicDateRanges.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Day(s)")
        CType(Me.cboPicDateRanges.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Week(s)")
        CType(Me.cboPicDateRanges.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Month(s)")
        CType(Me.cboPicDateRanges.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Year(s)")
        Me.cboPicDateRanges.Location = New System.Drawing.Point(245, 82)
        Me.cboPicDateRanges.MaxDropDownItems = 7
        Me.cboPicDateRanges.Name = "cboPicDateRanges"
        CType(Me.cboPicDateRanges.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPicDateRanges.Size = New System.Drawing.Size(121, 20)
        Me.cboPicDateRanges.Sorted = False
        Me.cboPicDateRanges.TabIndex = 8
        Me.pnlRec.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlRec.Appearance.Options.UseBackColor = True
        Me.pnlRec.Controls.Add(Me.chkDeleteRec)
        Me.pnlRec.Controls.Add(Me.nudRec)
        Me.pnlRec.Controls.Add(Me.cboRecDateRanges)
        Me.pnlRec.Controls.Add(Me.chkRecDateLimit)
        Me.pnlRec.Controls.Add(Me.cboRecTypes)
        Me.pnlRec.Controls.Add(Me.rRecDownload)
        Me.pnlRec.Controls.Add(Me.rNoRecDownload)
        Me.pnlRec.Location = New System.Drawing.Point(17, 155)
        Me.pnlRec.Name = "pnlRec"
        Me.pnlRec.Size = New System.Drawing.Size(521, 111)
        Me.pnlRec.TabIndex = 20
        Me.chkDeleteRec.AutoCheck = False
        Me.chkDeleteRec.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDeleteRec.Location = New System.Drawing.Point(31, 28)
        Me.chkDeleteRec.Name = "chkDeleteRec"
        CType(Me.chkDeleteRec.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.chkDeleteRec.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        CType(Me.chkDeleteRec.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        CType(Me.chkDeleteRec.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.chkDeleteRec.Properties.Caption = "Delete voice recordings from mobile device upon successful upload to server"
        Me.chkDeleteRec.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDeleteRec.Size = New System.Drawing.Size(391, 19)
        Me.chkDeleteRec.TabIndex = 19
        Me.chkDeleteRec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDeleteRec.UseVisualStyleBackColor = False
        Me.nudRec.DecimalPlaces = 0
        CType(Me.nudRec, DevExpress.XtraEditors.SpinEdit).EditValue = 0D
        Me.nudRec.Enabled = False
        Me.nudRec.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRec.Location = New System.Drawing.Point(194, 86)
        Me.nudRec.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudRec.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudRec.Name = "nudRec"
        CType(Me.nudRec.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        CType(Me.nudRec.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.EditMask = "N00"
        CType(Me.nudRec.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaskSettings.Set("mask", "N00")
        Me.nudRec.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudRec.Size = New System.Drawing.Size(50, 20)
        Me.nudRec.TabIndex = 17
        Me.nudRec.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudRec.ThousandsSeparator = ","
        Me.cboRecDateRanges.AutoCompleteCustomSource = resources.GetObject("cboRecDateRanges.AutoCompleteCustomSource")
        Me.cboRecDateRanges.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRecDateRanges.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboRecDateRanges.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboRecDateRanges.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRecDateRanges.DropDownWidth = 0
        Me.cboRecDateRanges.DroppedDown = False
        Me.cboRecDateRanges.Enabled = False
        Me.cboRecDateRanges.FormattingEnabled = False
        CType(Me.cboRecDateRanges.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Day(s)")
        CType(Me.cboRecDateRanges.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Week(s)")
        CType(Me.cboRecDateRanges.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Month(s)")
        CType(Me.cboRecDateRanges.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Year(s)")
        Me.cboRecDateRanges.Location = New System.Drawing.Point(249, 85)
        Me.cboRecDateRanges.MaxDropDownItems = 7
        Me.cboRecDateRanges.Name = "cboRecDateRanges"
        CType(Me.cboRecDateRanges.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboRecDateRanges.Size = New System.Drawing.Size(121, 20)
        Me.cboRecDateRanges.Sorted = False
        Me.cboRecDateRanges.TabIndex = 16
        Me.chkRecDateLimit.AutoCheck = False
        Me.chkRecDateLimit.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRecDateLimit.Enabled = False
        Me.chkRecDateLimit.Location = New System.Drawing.Point(31, 87)
        Me.chkRecDateLimit.Name = "chkRecDateLimit"
        CType(Me.chkRecDateLimit.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.chkRecDateLimit.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        CType(Me.chkRecDateLimit.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        CType(Me.chkRecDateLimit.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.chkRecDateLimit.Properties.Caption = "Date Limit (no older than):"
        Me.chkRecDateLimit.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRecDateLimit.Size = New System.Drawing.Size(152, 19)
        Me.chkRecDateLimit.TabIndex = 15
        Me.chkRecDateLimit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRecDateLimit.UseVisualStyleBackColor = False
        Me.cboRecTypes.AutoCompleteCustomSource = resources.GetObject("cboRecTypes.AutoCompleteCustomSource")
        Me.cboRecTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRecTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboRecTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboRecTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRecTypes.DropDownWidth = 0
        Me.cboRecTypes.DroppedDown = False
        Me.cboRecTypes.Enabled = False
        Me.cboRecTypes.FormattingEnabled = False
        CType(Me.cboRecTypes.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Open Issues Only")
        CType(Me.cboRecTypes.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Open and Closed Issues")
        Me.cboRecTypes.Location = New System.Drawing.Point(162, 59)
        Me.cboRecTypes.MaxDropDownItems = 7
        Me.cboRecTypes.Name = "cboRecTypes"
        CType(Me.cboRecTypes.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboRecTypes.Size = New System.Drawing.Size(147, 20)
        Me.cboRecTypes.Sorted = False
        Me.cboRecTypes.TabIndex = 14
        Me.rRecDownload.AutoSize = True
        Me.rRecDownload.Location = New System.Drawing.Point(10, 60)
        Me.rRecDownload.Name = "rRecDownload"
        Me.rRecDownload.Size = New System.Drawing.Size(146, 17)
        Me.rRecDownload.TabIndex = 11
        Me.rRecDownload.TabStop = True
        Me.rRecDownload.Text = "Download recordings for:"
        Me.rRecDownload.UseVisualStyleBackColor = False
        Me.rNoRecDownload.AutoSize = True
        Me.rNoRecDownload.Checked = True
        Me.rNoRecDownload.Location = New System.Drawing.Point(10, 5)
        Me.rNoRecDownload.Name = "rNoRecDownload"
        Me.rNoRecDownload.Size = New System.Drawing.Size(277, 17)
        Me.rNoRecDownload.TabIndex = 10
        Me.rNoRecDownload.TabStop = True
        Me.rNoRecDownload.Text = "Do NOT download voice recordings to mobile devices"
        Me.rNoRecDownload.UseVisualStyleBackColor = False
        Me.chkAllowPics.AutoCheck = False
        Me.chkAllowPics.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        CType(Me.chkAllowPics, DevExpress.XtraEditors.CheckEdit).EditValue = True
        Me.chkAllowPics.Location = New System.Drawing.Point(8, 8)
        Me.chkAllowPics.Name = "chkAllowPics"
        CType(Me.chkAllowPics.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.Transparent
        CType(Me.chkAllowPics.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.chkAllowPics.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.chkAllowPics.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        CType(Me.chkAllowPics.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        CType(Me.chkAllowPics.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.chkAllowPics.Properties.Caption = "Allow Pictures"
        Me.chkAllowPics.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllowPics.Size = New System.Drawing.Size(92, 19)
        Me.chkAllowPics.TabIndex = 0
        Me.chkAllowPics.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowPics.UseVisualStyleBackColor = False
        Me.chkAllowRecs.AutoCheck = False
        Me.chkAllowRecs.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        CType(Me.chkAllowRecs, DevExpress.XtraEditors.CheckEdit).EditValue = True
        Me.chkAllowRecs.Location = New System.Drawing.Point(8, 137)
        Me.chkAllowRecs.Name = "chkAllowRecs"
        CType(Me.chkAllowRecs.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.BackColor = System.Drawing.Color.Transparent
        CType(Me.chkAllowRecs.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseBackColor = True
        CType(Me.chkAllowRecs.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.chkAllowRecs.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        CType(Me.chkAllowRecs.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        CType(Me.chkAllowRecs.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.chkAllowRecs.Properties.Caption = "Allow Voice Recordings"
        Me.chkAllowRecs.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllowRecs.Size = New System.Drawing.Size(135, 19)
        Me.chkAllowRecs.TabIndex = 1
        Me.chkAllowRecs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowRecs.UseVisualStyleBackColor = False
        Me.TabPage4.AutoScroll = True
        Me.TabPage4.Controls.Add(Me.Panel5)
        Me.TabPage4.Controls.Add(Me.Panel6)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(851, 344)
        Me.TabPage4.Text = "Historical Data"
        Me.Panel5.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Appearance.Options.UseBackColor = True
        Me.Panel5.Controls.Add(Me.cboVDeviceTypes)
        Me.Panel5.Controls.Add(Me.rNoVDownload)
        Me.Panel5.Controls.Add(Me.rVDownload)
        Me.Panel5.Controls.Add(Me.nudV)
        Me.Panel5.Controls.Add(Me.chkVDateLimit)
        Me.Panel5.Controls.Add(Me.cboVDateRanges)
        Me.Panel5.Location = New System.Drawing.Point(3, 5)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(376, 84)
        Me.Panel5.TabIndex = 34
        Me.cboVDeviceTypes.AutoCompleteCustomSource = resources.GetObject("cboVDeviceTypes.AutoCompleteCustomSource")
        Me.cboVDeviceTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboVDeviceTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboVDeviceTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboVDeviceTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVDeviceTypes.DropDownWidth = 0
        Me.cboVDeviceTypes.DroppedDown = False
        Me.cboVDeviceTypes.Enabled = False
        Me.cboVDeviceTypes.FormattingEnabled = False
        CType(Me.cboVDeviceTypes.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Pocket PC Only")
        CType(Me.cboVDeviceTypes.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Tablet PC Only")
        CType(Me.cboVDeviceTypes.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Pocket PC and Tablet PC")
        Me.cboVDeviceTypes.Location = New System.Drawing.Point(192, 25)
        Me.cboVDeviceTypes.MaxDropDownItems = 7
        Me.cboVDeviceTypes.Name = "cboVDeviceTypes"
        CType(Me.cboVDeviceTypes.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboVDeviceTypes.Size = New System.Drawing.Size(181, 20)
        Me.cboVDeviceTypes.Sorted = False
        Me.cboVDeviceTypes.TabIndex = 21
        Me.rNoVDownload.AutoSize = True
        Me.rNoVDownload.Checked = True
        Me.rNoVDownload.Location = New System.Drawing.Point(5, 3)
        Me.rNoVDownload.Name = "rNoVDownload"
        Me.rNoVDownload.Size = New System.Drawing.Size(275, 17)
        Me.rNoVDownload.TabIndex = 19
        Me.rNoVDownload.TabStop = True
        Me.rNoVDownload.Text = "Do NOT download violation history to mobile devices"
        Me.rNoVDownload.UseVisualStyleBackColor = False
        Me.rVDownload.AutoSize = True
        Me.rVDownload.Location = New System.Drawing.Point(5, 26)
        Me.rVDownload.Name = "rVDownload"
        Me.rVDownload.Size = New System.Drawing.Size(168, 17)
        Me.rVDownload.TabIndex = 20
        Me.rVDownload.TabStop = True
        Me.rVDownload.Text = "Download violation history to:"
        Me.rVDownload.UseVisualStyleBackColor = False
        Me.nudV.DecimalPlaces = 0
        CType(Me.nudV, DevExpress.XtraEditors.SpinEdit).EditValue = 0D
        Me.nudV.Enabled = False
        Me.nudV.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudV.Location = New System.Drawing.Point(197, 52)
        Me.nudV.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudV.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudV.Name = "nudV"
        CType(Me.nudV.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        CType(Me.nudV.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).DisplayFormat.FormatString = "N0"
        CType(Me.nudV.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).EditFormat.FormatString = "N0"
        Me.nudV.Properties.IsFloatValue = False
        CType(Me.nudV.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.EditMask = "N0"
        Me.nudV.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudV.Size = New System.Drawing.Size(50, 20)
        Me.nudV.TabIndex = 26
        Me.nudV.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudV.ThousandsSeparator = ","
        Me.chkVDateLimit.AutoCheck = False
        Me.chkVDateLimit.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkVDateLimit.Enabled = False
        Me.chkVDateLimit.Location = New System.Drawing.Point(26, 53)
        Me.chkVDateLimit.Name = "chkVDateLimit"
        CType(Me.chkVDateLimit.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.chkVDateLimit.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        CType(Me.chkVDateLimit.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        CType(Me.chkVDateLimit.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.chkVDateLimit.Properties.Caption = "Date Limit (no older than):"
        Me.chkVDateLimit.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkVDateLimit.Size = New System.Drawing.Size(152, 19)
        Me.chkVDateLimit.TabIndex = 24
        Me.chkVDateLimit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkVDateLimit.UseVisualStyleBackColor = False
        Me.cboVDateRanges.AutoCompleteCustomSource = resources.GetObject("cboVDateRanges.AutoCompleteCustomSource")
        Me.cboVDateRanges.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboVDateRanges.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboVDateRanges.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboVDateRanges.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVDateRanges.DropDownWidth = 0
        Me.cboVDateRanges.DroppedDown = False
        Me.cboVDateRanges.Enabled = False
        Me.cboVDateRanges.FormattingEnabled = False
        CType(Me.cboVDateRanges.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Day(s)")
        CType(Me.cboVDateRanges.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Week(s)")
        CType(Me.cboVDateRanges.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Month(s)")
        CType(Me.cboVDateRanges.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Year(s)")
        Me.cboVDateRanges.Location = New System.Drawing.Point(252, 51)
        Me.cboVDateRanges.MaxDropDownItems = 7
        Me.cboVDateRanges.Name = "cboVDateRanges"
        CType(Me.cboVDateRanges.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboVDateRanges.Size = New System.Drawing.Size(121, 20)
        Me.cboVDateRanges.Sorted = False
        Me.cboVDateRanges.TabIndex = 25
        Me.Panel6.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Panel6.Appearance.Options.UseBackColor = True
        Me.Panel6.Controls.Add(Me.cboMDeviceTypes)
        Me.Panel6.Controls.Add(Me.rNoMDownload)
        Me.Panel6.Controls.Add(Me.rMDownload)
        Me.Panel6.Controls.Add(Me.nudM)
        Me.Panel6.Controls.Add(Me.chkMDateLimit)
        Me.Panel6.Controls.Add(Me.cboMDateRanges)
        Me.Panel6.Location = New System.Drawing.Point(5, 103)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(374, 86)
        Me.Panel6.TabIndex = 33
        Me.cboMDeviceTypes.AutoCompleteCustomSource = resources.GetObject("cboMDeviceTypes.AutoCompleteCustomSource")
        Me.cboMDeviceTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboMDeviceTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboMDeviceTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboMDeviceTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMDeviceTypes.DropDownWidth = 0
        Me.cboMDeviceTypes.DroppedDown = False
        Me.cboMDeviceTypes.Enabled = False
        Me.cboMDeviceTypes.FormattingEnabled = False
        CType(Me.cboMDeviceTypes.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Pocket PC Only")
        CType(Me.cboMDeviceTypes.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Tablet PC Only")
        CType(Me.cboMDeviceTypes.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Pocket PC and Tablet PC")
        Me.cboMDeviceTypes.Location = New System.Drawing.Point(209, 24)
        Me.cboMDeviceTypes.MaxDropDownItems = 7
        Me.cboMDeviceTypes.Name = "cboMDeviceTypes"
        CType(Me.cboMDeviceTypes.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboMDeviceTypes.Size = New System.Drawing.Size(162, 20)
        Me.cboMDeviceTypes.Sorted = False
        Me.cboMDeviceTypes.TabIndex = 29
        Me.rNoMDownload.AutoSize = True
        Me.rNoMDownload.Checked = True
        Me.rNoMDownload.Location = New System.Drawing.Point(3, 2)
        Me.rNoMDownload.Name = "rNoMDownload"
        Me.rNoMDownload.Size = New System.Drawing.Size(296, 17)
        Me.rNoMDownload.TabIndex = 27
        Me.rNoMDownload.TabStop = True
        Me.rNoMDownload.Text = "Do NOT download maintenance history to mobile devices"
        Me.rNoMDownload.UseVisualStyleBackColor = False
        Me.rMDownload.AutoSize = True
        Me.rMDownload.Location = New System.Drawing.Point(3, 25)
        Me.rMDownload.Name = "rMDownload"
        Me.rMDownload.Size = New System.Drawing.Size(189, 17)
        Me.rMDownload.TabIndex = 28
        Me.rMDownload.TabStop = True
        Me.rMDownload.Text = "Download maintenance history to:"
        Me.rMDownload.UseVisualStyleBackColor = False
        Me.nudM.DecimalPlaces = 0
        CType(Me.nudM, DevExpress.XtraEditors.SpinEdit).EditValue = 0D
        Me.nudM.Enabled = False
        Me.nudM.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudM.Location = New System.Drawing.Point(195, 51)
        Me.nudM.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudM.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudM.Name = "nudM"
        CType(Me.nudM.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        CType(Me.nudM.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).DisplayFormat.FormatString = "N0"
        CType(Me.nudM.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).EditFormat.FormatString = "N0"
        Me.nudM.Properties.IsFloatValue = False
        CType(Me.nudM.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.EditMask = "N0"
        Me.nudM.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudM.Size = New System.Drawing.Size(50, 20)
        Me.nudM.TabIndex = 32
        Me.nudM.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudM.ThousandsSeparator = ","
        Me.chkMDateLimit.AutoCheck = False
        Me.chkMDateLimit.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMDateLimit.Enabled = False
        Me.chkMDateLimit.Location = New System.Drawing.Point(24, 52)
        Me.chkMDateLimit.Name = "chkMDateLimit"
        CType(Me.chkMDateLimit.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.Options.UseTextOptions = True
        CType(Me.chkMDateLimit.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        CType(Me.chkMDateLimit.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        CType(Me.chkMDateLimit.Properties, DevExpress.XtraEditors.Repository.RepositoryItem).AutoHeight = False
        Me.chkMDateLimit.Properties.Caption = "Date Limit (no older than):"
        Me.chkMDateLimit.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMDateLimit.Size = New System.Drawing.Size(152, 19)
        Me.chkMDateLimit.TabIndex = 30
        Me.chkMDateLimit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMDateLimit.UseVisualStyleBackColor = False
        Me.cboMDateRanges.AutoCompleteCustomSource = resources.GetObject("cboMDateRanges.AutoCompleteCustomSource")
        Me.cboMDateRanges.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboMDateRanges.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboMDateRanges.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboMDateRanges.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMDateRanges.DropDownWidth = 0
        Me.cboMDateRanges.DroppedDown = False
        Me.cboMDateRanges.Enabled = False
        Me.cboMDateRanges.FormattingEnabled = False
        CType(Me.cboMDateRanges.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Day(s)")
        CType(Me.cboMDateRanges.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Week(s)")
        CType(Me.cboMDateRanges.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Month(s)")
        CType(Me.cboMDateRanges.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Year(s)")
        Me.cboMDateRanges.Location = New System.Drawing.Point(250, 50)
        Me.cboMDateRanges.MaxDropDownItems = 7
        Me.cboMDateRanges.Name = "cboMDateRanges"
        CType(Me.cboMDateRanges.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboMDateRanges.Size = New System.Drawing.Size(121, 20)
        Me.cboMDateRanges.Sorted = False
        Me.cboMDateRanges.TabIndex = 31
        Me.pbHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelp.Image = CType(resources.GetObject("pbHelp.Image"), System.Drawing.Image)
        Me.pbHelp.Location = New System.Drawing.Point(859, 3)
        Me.pbHelp.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelp.TabIndex = 162
        Me.pbHelp.TabStop = False
        Me.pbHelp.Tag = "77"
        Me.pbHelp.Visible = False
        Me.GroupControl1.Controls.Add(Me.LabelControl2)
        Me.GroupControl1.Location = New System.Drawing.Point(8, 116)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(366, 64)
        Me.GroupControl1.TabIndex = 21
        Me.GroupControl1.Text = "Service Request Notifications"
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl2.Location = New System.Drawing.Point(5, 29)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(356, 26)
        Me.LabelControl2.TabIndex = 0
        Me.LabelControl2.Text = "For Caliber Portal Users, this setting can be found in the Caliber Portal configur" & _
    "ation for the client"
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(889, 525)
        Me.Controls.Add(Me.pbHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.txtLegalName)
        Me.Controls.Add(Me.Label24)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimumSize = New System.Drawing.Size(797, 366)
        Me.Name = "frmChangeClientDetailsInfo"

    End Sub

End Class
