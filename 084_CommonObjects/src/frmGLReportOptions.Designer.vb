<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGLReportOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGLReportOptions))
        Me.dtpFrom = New ControlsLib.BMDatePicker()
        Me.dtpTo = New ControlsLib.BMDatePicker()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.lblBottom = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnOK = New ControlsLib.DJButton()
        Me.clbGLAccounts = New ControlsLib.TGCheckedListBox()
        Me.lblAccounts = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.chkZeroBalances = New ControlsLib.TGCheckBox()
        Me.clbCostCenters = New ControlsLib.TGCheckedListBox()
        Me.lCCS = New System.Windows.Forms.Label()
        Me.chkRemoveVoids = New ControlsLib.TGCheckBox()
        Me.clbSources = New ControlsLib.TGCheckedListBox()
        Me.lblSources = New System.Windows.Forms.Label()
        Me.chkPageBreakbyCC = New ControlsLib.TGCheckBox()
        Me.chkIncludeZero = New ControlsLib.TGCheckBox()
        Me.chkAllGLAccounts = New ControlsLib.TGCheckBox()
        Me.chkUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkCheckAll = New ControlsLib.TGCheckBox()
        Me.chkCCUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkCCCheckAll = New ControlsLib.TGCheckBox()
        Me.cbShowGLIDs = New ControlsLib.TGCheckBox()
        Me.chkShowInactiveAccounts = New ControlsLib.TGCheckBox()
        CType(Me.dtpFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbGLAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkZeroBalances, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkZeroBalances.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbCostCenters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemoveVoids, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemoveVoids.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbSources, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPageBreakbyCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPageBreakbyCC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeZero, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeZero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllGLAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllGLAccounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbShowGLIDs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbShowGLIDs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowInactiveAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowInactiveAccounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dtpFrom
        '
        Me.dtpFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpFrom.Checked = False
        Me.dtpFrom.CustomFormat = "d"
        Me.dtpFrom.DisplayWhenDisabled = False
        Me.dtpFrom.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpFrom.Format = Nothing
        Me.dtpFrom.Location = New System.Drawing.Point(12, 21)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.OverrideParentEnabledCheck = False
        Me.dtpFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpFrom.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpFrom.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dtpFrom.Properties.NullText = " "
        Me.dtpFrom.ShowCheckBox = False
        Me.dtpFrom.Size = New System.Drawing.Size(152, 20)
        Me.dtpFrom.TabIndex = 0
        Me.dtpFrom.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'dtpTo
        '
        Me.dtpTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpTo.Checked = False
        Me.dtpTo.CustomFormat = "d"
        Me.dtpTo.DisplayWhenDisabled = False
        Me.dtpTo.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpTo.Format = Nothing
        Me.dtpTo.Location = New System.Drawing.Point(199, 21)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.OverrideParentEnabledCheck = False
        Me.dtpTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpTo.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpTo.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dtpTo.Properties.NullText = " "
        Me.dtpTo.ShowCheckBox = False
        Me.dtpTo.Size = New System.Drawing.Size(152, 20)
        Me.dtpTo.TabIndex = 1
        Me.dtpTo.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'lblTop
        '
        Me.lblTop.AutoSize = True
        Me.lblTop.BackColor = System.Drawing.Color.Transparent
        Me.lblTop.Location = New System.Drawing.Point(12, 4)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(90, 13)
        Me.lblTop.TabIndex = 2
        Me.lblTop.Text = "Period Start Date"
        '
        'lblBottom
        '
        Me.lblBottom.AutoSize = True
        Me.lblBottom.BackColor = System.Drawing.Color.Transparent
        Me.lblBottom.Location = New System.Drawing.Point(196, 4)
        Me.lblBottom.Name = "lblBottom"
        Me.lblBottom.Size = New System.Drawing.Size(84, 13)
        Me.lblBottom.TabIndex = 3
        Me.lblBottom.Text = "Period End Date"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(479, 601)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.ImageKey = ""
        Me.btnOK.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(430, 601)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(43, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'clbGLAccounts
        '
        Me.clbGLAccounts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbGLAccounts.CheckOnClick = True
        Me.clbGLAccounts.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbGLAccounts.FormattingEnabled = False
        Me.clbGLAccounts.IntegralHeight = False
        Me.clbGLAccounts.Location = New System.Drawing.Point(12, 63)
        Me.clbGLAccounts.Name = "clbGLAccounts"
        Me.clbGLAccounts.Size = New System.Drawing.Size(525, 148)
        Me.clbGLAccounts.Sorted = False
        Me.clbGLAccounts.TabIndex = 4
        Me.clbGLAccounts.ThreeDCheckBoxes = False
        '
        'lblAccounts
        '
        Me.lblAccounts.AutoSize = True
        Me.lblAccounts.BackColor = System.Drawing.Color.Transparent
        Me.lblAccounts.Location = New System.Drawing.Point(10, 46)
        Me.lblAccounts.Name = "lblAccounts"
        Me.lblAccounts.Size = New System.Drawing.Size(98, 13)
        Me.lblAccounts.TabIndex = 5
        Me.lblAccounts.Text = "Select GL Accounts"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        '
        'chkZeroBalances
        '
        Me.chkZeroBalances.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkZeroBalances.AutoCheck = False
        Me.chkZeroBalances.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkZeroBalances.Location = New System.Drawing.Point(12, 532)
        Me.chkZeroBalances.Name = "chkZeroBalances"
        Me.chkZeroBalances.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkZeroBalances.Properties.Appearance.Options.UseBackColor = True
        Me.chkZeroBalances.Properties.Appearance.Options.UseTextOptions = True
        Me.chkZeroBalances.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkZeroBalances.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkZeroBalances.Properties.AutoHeight = False
        Me.chkZeroBalances.Properties.Caption = "Set $0.00 balances at start of fiscal year for all income/expense accounts, and c" &
    "alculate retained earnings."
        Me.chkZeroBalances.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkZeroBalances.Size = New System.Drawing.Size(537, 19)
        Me.chkZeroBalances.TabIndex = 55
        Me.chkZeroBalances.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkZeroBalances.UseVisualStyleBackColor = False
        '
        'clbCostCenters
        '
        Me.clbCostCenters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbCostCenters.CheckOnClick = True
        Me.clbCostCenters.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbCostCenters.FormattingEnabled = False
        Me.clbCostCenters.IntegralHeight = False
        Me.clbCostCenters.Location = New System.Drawing.Point(12, 279)
        Me.clbCostCenters.Name = "clbCostCenters"
        Me.clbCostCenters.Size = New System.Drawing.Size(525, 68)
        Me.clbCostCenters.Sorted = False
        Me.clbCostCenters.TabIndex = 56
        Me.clbCostCenters.ThreeDCheckBoxes = False
        '
        'lCCS
        '
        Me.lCCS.AutoSize = True
        Me.lCCS.BackColor = System.Drawing.Color.Transparent
        Me.lCCS.Location = New System.Drawing.Point(9, 262)
        Me.lCCS.Name = "lCCS"
        Me.lCCS.Size = New System.Drawing.Size(114, 13)
        Me.lCCS.TabIndex = 57
        Me.lCCS.Text = "Selected Cost Centers"
        '
        'chkRemoveVoids
        '
        Me.chkRemoveVoids.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkRemoveVoids.AutoCheck = False
        Me.chkRemoveVoids.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkRemoveVoids.Location = New System.Drawing.Point(12, 557)
        Me.chkRemoveVoids.Name = "chkRemoveVoids"
        Me.chkRemoveVoids.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRemoveVoids.Properties.Appearance.Options.UseBackColor = True
        Me.chkRemoveVoids.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRemoveVoids.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRemoveVoids.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkRemoveVoids.Properties.AutoHeight = False
        Me.chkRemoveVoids.Properties.Caption = "Remove voided AP payments and respective void entries."
        Me.chkRemoveVoids.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRemoveVoids.Size = New System.Drawing.Size(325, 19)
        Me.chkRemoveVoids.TabIndex = 58
        Me.chkRemoveVoids.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRemoveVoids.UseVisualStyleBackColor = False
        '
        'clbSources
        '
        Me.clbSources.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbSources.CheckOnClick = True
        Me.clbSources.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbSources.FormattingEnabled = False
        Me.clbSources.IntegralHeight = False
        Me.clbSources.Items.Add("AR")
        Me.clbSources.Items.Add("AP")
        Me.clbSources.Items.Add("GL")
        Me.clbSources.Items.Add("Bank Reconciliation")
        Me.clbSources.Items.Add("Other Deposit")
        Me.clbSources.Items.Add("Deposit Entry")
        Me.clbSources.Location = New System.Drawing.Point(12, 411)
        Me.clbSources.Name = "clbSources"
        Me.clbSources.Size = New System.Drawing.Size(525, 115)
        Me.clbSources.Sorted = False
        Me.clbSources.TabIndex = 59
        Me.clbSources.ThreeDCheckBoxes = False
        '
        'lblSources
        '
        Me.lblSources.AutoSize = True
        Me.lblSources.BackColor = System.Drawing.Color.Transparent
        Me.lblSources.Location = New System.Drawing.Point(9, 395)
        Me.lblSources.Name = "lblSources"
        Me.lblSources.Size = New System.Drawing.Size(104, 13)
        Me.lblSources.TabIndex = 60
        Me.lblSources.Text = "Included GL Sources"
        '
        'chkPageBreakbyCC
        '
        Me.chkPageBreakbyCC.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPageBreakbyCC.AutoCheck = False
        Me.chkPageBreakbyCC.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPageBreakbyCC.Location = New System.Drawing.Point(376, 261)
        Me.chkPageBreakbyCC.Name = "chkPageBreakbyCC"
        Me.chkPageBreakbyCC.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPageBreakbyCC.Properties.Appearance.Options.UseBackColor = True
        Me.chkPageBreakbyCC.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPageBreakbyCC.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPageBreakbyCC.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkPageBreakbyCC.Properties.AutoHeight = False
        Me.chkPageBreakbyCC.Properties.Caption = "Page Break by Cost Center"
        Me.chkPageBreakbyCC.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPageBreakbyCC.Size = New System.Drawing.Size(161, 19)
        Me.chkPageBreakbyCC.TabIndex = 65
        Me.chkPageBreakbyCC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPageBreakbyCC.UseVisualStyleBackColor = False
        Me.chkPageBreakbyCC.Visible = False
        '
        'chkIncludeZero
        '
        Me.chkIncludeZero.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIncludeZero.AutoCheck = False
        Me.chkIncludeZero.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeZero.Location = New System.Drawing.Point(399, 355)
        Me.chkIncludeZero.Name = "chkIncludeZero"
        Me.chkIncludeZero.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeZero.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludeZero.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeZero.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeZero.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkIncludeZero.Properties.AutoHeight = False
        Me.chkIncludeZero.Properties.Caption = "Include Zero Balances"
        Me.chkIncludeZero.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeZero.Size = New System.Drawing.Size(138, 19)
        Me.chkIncludeZero.TabIndex = 66
        Me.chkIncludeZero.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeZero.UseVisualStyleBackColor = False
        '
        'chkAllGLAccounts
        '
        Me.chkAllGLAccounts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAllGLAccounts.AutoCheck = False
        Me.chkAllGLAccounts.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAllGLAccounts.Location = New System.Drawing.Point(401, 46)
        Me.chkAllGLAccounts.Name = "chkAllGLAccounts"
        Me.chkAllGLAccounts.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAllGLAccounts.Properties.Appearance.Options.UseBackColor = True
        Me.chkAllGLAccounts.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllGLAccounts.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllGLAccounts.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAllGLAccounts.Properties.AutoHeight = False
        Me.chkAllGLAccounts.Properties.Caption = "Include All GL Accounts"
        Me.chkAllGLAccounts.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllGLAccounts.Size = New System.Drawing.Size(133, 16)
        Me.chkAllGLAccounts.TabIndex = 67
        Me.chkAllGLAccounts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllGLAccounts.UseVisualStyleBackColor = False
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.AutoCheck = False
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(12, 240)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUncheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUncheckAll.Properties.AutoHeight = False
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkUncheckAll.TabIndex = 69
        Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.UseVisualStyleBackColor = False
        '
        'chkCheckAll
        '
        Me.chkCheckAll.AutoCheck = False
        Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.EditValue = True
        Me.chkCheckAll.Location = New System.Drawing.Point(12, 220)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCheckAll.Properties.AutoHeight = False
        Me.chkCheckAll.Properties.Caption = "Check All"
        Me.chkCheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkCheckAll.TabIndex = 68
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'chkCCUncheckAll
        '
        Me.chkCCUncheckAll.AutoCheck = False
        Me.chkCCUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCUncheckAll.Location = New System.Drawing.Point(12, 373)
        Me.chkCCUncheckAll.Name = "chkCCUncheckAll"
        Me.chkCCUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCCUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCCUncheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCCUncheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCUncheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCCUncheckAll.Properties.AutoHeight = False
        Me.chkCCUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkCCUncheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCUncheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkCCUncheckAll.TabIndex = 71
        Me.chkCCUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCUncheckAll.UseVisualStyleBackColor = False
        '
        'chkCCCheckAll
        '
        Me.chkCCCheckAll.AutoCheck = False
        Me.chkCCCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCCheckAll.EditValue = True
        Me.chkCCCheckAll.Location = New System.Drawing.Point(12, 355)
        Me.chkCCCheckAll.Name = "chkCCCheckAll"
        Me.chkCCCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCCCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCCCheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCCCheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCCheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCCCheckAll.Properties.AutoHeight = False
        Me.chkCCCheckAll.Properties.Caption = "Check All"
        Me.chkCCCheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCCheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkCCCheckAll.TabIndex = 70
        Me.chkCCCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCCheckAll.UseVisualStyleBackColor = False
        '
        'cbShowGLIDs
        '
        Me.cbShowGLIDs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbShowGLIDs.AutoCheck = False
        Me.cbShowGLIDs.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cbShowGLIDs.Location = New System.Drawing.Point(13, 582)
        Me.cbShowGLIDs.Name = "cbShowGLIDs"
        Me.cbShowGLIDs.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cbShowGLIDs.Properties.Appearance.Options.UseBackColor = True
        Me.cbShowGLIDs.Properties.Appearance.Options.UseTextOptions = True
        Me.cbShowGLIDs.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cbShowGLIDs.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cbShowGLIDs.Properties.AutoHeight = False
        Me.cbShowGLIDs.Properties.Caption = "Show GLID column (Doesn't Affect User Defined Reports)"
        Me.cbShowGLIDs.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cbShowGLIDs.Size = New System.Drawing.Size(297, 19)
        Me.cbShowGLIDs.TabIndex = 72
        Me.cbShowGLIDs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbShowGLIDs.UseVisualStyleBackColor = False
        '
        'chkShowInactiveAccounts
        '
        Me.chkShowInactiveAccounts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowInactiveAccounts.AutoCheck = False
        Me.chkShowInactiveAccounts.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkShowInactiveAccounts.Location = New System.Drawing.Point(243, 47)
        Me.chkShowInactiveAccounts.Name = "chkShowInactiveAccounts"
        Me.chkShowInactiveAccounts.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowInactiveAccounts.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowInactiveAccounts.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowInactiveAccounts.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowInactiveAccounts.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowInactiveAccounts.Properties.AutoHeight = False
        Me.chkShowInactiveAccounts.Properties.Caption = "Show Inactive GL Accounts"
        Me.chkShowInactiveAccounts.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowInactiveAccounts.Size = New System.Drawing.Size(153, 15)
        Me.chkShowInactiveAccounts.TabIndex = 73
        Me.chkShowInactiveAccounts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowInactiveAccounts.UseVisualStyleBackColor = False
        '
        'frmGLReportOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(549, 628)
        Me.Controls.Add(Me.chkShowInactiveAccounts)
        Me.Controls.Add(Me.cbShowGLIDs)
        Me.Controls.Add(Me.chkCCUncheckAll)
        Me.Controls.Add(Me.chkCCCheckAll)
        Me.Controls.Add(Me.chkUncheckAll)
        Me.Controls.Add(Me.chkCheckAll)
        Me.Controls.Add(Me.chkIncludeZero)
        Me.Controls.Add(Me.lblSources)
        Me.Controls.Add(Me.clbSources)
        Me.Controls.Add(Me.chkRemoveVoids)
        Me.Controls.Add(Me.lCCS)
        Me.Controls.Add(Me.clbCostCenters)
        Me.Controls.Add(Me.chkZeroBalances)
        Me.Controls.Add(Me.lblAccounts)
        Me.Controls.Add(Me.clbGLAccounts)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblBottom)
        Me.Controls.Add(Me.lblTop)
        Me.Controls.Add(Me.dtpTo)
        Me.Controls.Add(Me.dtpFrom)
        Me.Controls.Add(Me.chkPageBreakbyCC)
        Me.Controls.Add(Me.chkAllGLAccounts)
        Me.IconOptions.Icon = CType(resources.GetObject("frmGLReportOptions.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmGLReportOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Report Options"
        CType(Me.dtpFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbGLAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkZeroBalances.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkZeroBalances, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbCostCenters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRemoveVoids.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRemoveVoids, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbSources, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPageBreakbyCC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPageBreakbyCC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeZero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeZero, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllGLAccounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllGLAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbShowGLIDs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbShowGLIDs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowInactiveAccounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowInactiveAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dtpFrom As ControlsLib.BMDatePicker
    Friend WithEvents dtpTo As ControlsLib.BMDatePicker
    Friend WithEvents lblTop As System.Windows.Forms.Label
    Friend WithEvents lblBottom As System.Windows.Forms.Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnOK As ControlsLib.DJButton
    Friend WithEvents clbGLAccounts As ControlsLib.TGCheckedListBox
    Friend WithEvents lblAccounts As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents chkZeroBalances As ControlsLib.TGCheckBox
    Friend WithEvents clbCostCenters As ControlsLib.TGCheckedListBox
    Friend WithEvents lCCS As System.Windows.Forms.Label
    Friend WithEvents chkRemoveVoids As ControlsLib.TGCheckBox
    Friend WithEvents clbSources As ControlsLib.TGCheckedListBox
    Friend WithEvents lblSources As System.Windows.Forms.Label
    Friend WithEvents chkPageBreakbyCC As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludeZero As ControlsLib.TGCheckBox
    Friend WithEvents chkAllGLAccounts As ControlsLib.TGCheckBox
    Friend WithEvents chkUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCCUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCCCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents cbShowGLIDs As ControlsLib.TGCheckBox
    Friend WithEvents chkShowInactiveAccounts As ControlsLib.TGCheckBox
End Class
