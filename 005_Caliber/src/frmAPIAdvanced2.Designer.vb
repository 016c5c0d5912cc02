<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAPIAdvanced2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAPIAdvanced2))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkReadOnly = New ControlsLib.TGCheckBox()
        Me.btnPreview = New ControlsLib.DJButton()
        Me.btnUncheckAll = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCheckAll = New DevExpress.XtraEditors.SimpleButton()
        Me.BottomPanel = New DevExpress.XtraEditors.PanelControl()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.tvMain = New DevExpress.XtraTreeList.TreeList()
        Me.TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.TreeListColumn2 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.rgAPI = New DevExpress.XtraEditors.RadioGroup()
        Me.clstMain = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.rgClients = New DevExpress.XtraEditors.RadioGroup()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReadOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReadOnly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BottomPanel.SuspendLayout()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgAPI.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(494, 5)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 96
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 8
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(574, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 95
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkReadOnly
        '
        Me.chkReadOnly.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkReadOnly.AutoCheck = False
        Me.chkReadOnly.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkReadOnly.Location = New System.Drawing.Point(9, 5)
        Me.chkReadOnly.Name = "chkReadOnly"
        Me.chkReadOnly.Properties.Appearance.Options.UseTextOptions = True
        Me.chkReadOnly.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReadOnly.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkReadOnly.Properties.AutoHeight = False
        Me.chkReadOnly.Properties.Caption = "This API user can only read data from Caliber (no writes into database)"
        Me.chkReadOnly.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReadOnly.Size = New System.Drawing.Size(388, 19)
        Me.chkReadOnly.TabIndex = 105
        Me.chkReadOnly.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkReadOnly.UseVisualStyleBackColor = False
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreview.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPreview.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPreview.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPreview.ImageKey = ""
        Me.btnPreview.ImageOptions.ImageIndex = 2
        Me.btnPreview.ImageOptions.ImageList = Me.ImageList1
        Me.btnPreview.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPreview.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnPreview.Location = New System.Drawing.Point(414, 5)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(74, 27)
        Me.btnPreview.TabIndex = 106
        Me.btnPreview.Text = "Preview"
        Me.btnPreview.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPreview.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPreview.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPreview.UseVisualStyleBackColor = False
        Me.btnPreview.Visible = False
        '
        'btnUncheckAll
        '
        Me.btnUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUncheckAll.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnUncheckAll.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.btnUncheckAll.Appearance.Options.UseBackColor = True
        Me.btnUncheckAll.AppearanceDisabled.BackColor = System.Drawing.Color.Transparent
        Me.btnUncheckAll.AppearanceDisabled.BackColor2 = System.Drawing.Color.Transparent
        Me.btnUncheckAll.AppearanceDisabled.Options.UseBackColor = True
        Me.btnUncheckAll.AppearanceHovered.BackColor = System.Drawing.Color.Transparent
        Me.btnUncheckAll.AppearanceHovered.BackColor2 = System.Drawing.Color.Transparent
        Me.btnUncheckAll.AppearanceHovered.Options.UseBackColor = True
        Me.btnUncheckAll.AppearancePressed.BackColor = System.Drawing.Color.Transparent
        Me.btnUncheckAll.AppearancePressed.BackColor2 = System.Drawing.Color.Transparent
        Me.btnUncheckAll.AppearancePressed.Options.UseBackColor = True
        Me.btnUncheckAll.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnUncheckAll.Enabled = False
        Me.btnUncheckAll.ImageOptions.Image = My.Resources.Resources.CheckBoxHS_Unchecked
        Me.btnUncheckAll.Location = New System.Drawing.Point(338, 22)
        Me.btnUncheckAll.Name = "btnUncheckAll"
        Me.btnUncheckAll.Size = New System.Drawing.Size(20, 20)
        Me.btnUncheckAll.TabIndex = 111
        Me.btnUncheckAll.ToolTip = "Uncheck All Clients"
        '
        'btnCheckAll
        '
        Me.btnCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCheckAll.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnCheckAll.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.btnCheckAll.Appearance.Options.UseBackColor = True
        Me.btnCheckAll.AppearanceDisabled.BackColor = System.Drawing.Color.Transparent
        Me.btnCheckAll.AppearanceDisabled.BackColor2 = System.Drawing.Color.Transparent
        Me.btnCheckAll.AppearanceDisabled.Options.UseBackColor = True
        Me.btnCheckAll.AppearanceHovered.BackColor = System.Drawing.Color.Transparent
        Me.btnCheckAll.AppearanceHovered.BackColor2 = System.Drawing.Color.Transparent
        Me.btnCheckAll.AppearanceHovered.Options.UseBackColor = True
        Me.btnCheckAll.AppearancePressed.BackColor = System.Drawing.Color.Transparent
        Me.btnCheckAll.AppearancePressed.BackColor2 = System.Drawing.Color.Transparent
        Me.btnCheckAll.AppearancePressed.Options.UseBackColor = True
        Me.btnCheckAll.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnCheckAll.Enabled = False
        Me.btnCheckAll.ImageOptions.Image = My.Resources.Resources.CheckBoxHS
        Me.btnCheckAll.Location = New System.Drawing.Point(318, 22)
        Me.btnCheckAll.Name = "btnCheckAll"
        Me.btnCheckAll.Size = New System.Drawing.Size(20, 20)
        Me.btnCheckAll.TabIndex = 110
        Me.btnCheckAll.ToolTip = "Check All Clients"
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.btnPreview)
        Me.BottomPanel.Controls.Add(Me.chkReadOnly)
        Me.BottomPanel.Controls.Add(Me.btnSave)
        Me.BottomPanel.Controls.Add(Me.btnCancel)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 400)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(654, 44)
        Me.BottomPanel.TabIndex = 107
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.tvMain)
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.rgAPI)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.clstMain)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.btnCheckAll)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.btnUncheckAll)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.rgClients)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(654, 400)
        Me.SplitContainerControl1.SplitterPosition = 286
        Me.SplitContainerControl1.TabIndex = 108
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'tvMain
        '
        Me.tvMain.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn1, Me.TreeListColumn2})
        Me.tvMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvMain.Enabled = False
        Me.tvMain.Location = New System.Drawing.Point(0, 44)
        Me.tvMain.Name = "tvMain"
        Me.tvMain.OptionsBehavior.Editable = False
        Me.tvMain.OptionsBehavior.ReadOnly = True
        Me.tvMain.OptionsMenu.ShowExpandCollapseItems = False
        Me.tvMain.OptionsView.EnableAppearanceOddRow = True
        Me.tvMain.OptionsView.ShowCheckBoxes = True
        Me.tvMain.OptionsView.ShowIndicator = False
        Me.tvMain.Size = New System.Drawing.Size(286, 356)
        Me.tvMain.TabIndex = 1
        '
        'TreeListColumn1
        '
        Me.TreeListColumn1.Caption = "API Areas"
        Me.TreeListColumn1.FieldName = "TreeListColumn1"
        Me.TreeListColumn1.MinWidth = 34
        Me.TreeListColumn1.Name = "TreeListColumn1"
        Me.TreeListColumn1.Visible = True
        Me.TreeListColumn1.VisibleIndex = 0
        '
        'TreeListColumn2
        '
        Me.TreeListColumn2.Caption = "APIAreaID"
        Me.TreeListColumn2.FieldName = "APIAreaID"
        Me.TreeListColumn2.Name = "TreeListColumn2"
        '
        'rgAPI
        '
        Me.rgAPI.Dock = System.Windows.Forms.DockStyle.Top
        Me.rgAPI.Location = New System.Drawing.Point(0, 0)
        Me.rgAPI.Name = "rgAPI"
        Me.rgAPI.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgAPI.Properties.Appearance.Options.UseBackColor = True
        Me.rgAPI.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgAPI.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "All API areas"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Only selected API areas")})
        Me.rgAPI.Size = New System.Drawing.Size(286, 44)
        Me.rgAPI.TabIndex = 0
        '
        'clstMain
        '
        Me.clstMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clstMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstMain.Enabled = False
        Me.clstMain.Location = New System.Drawing.Point(0, 44)
        Me.clstMain.Name = "clstMain"
        Me.clstMain.Size = New System.Drawing.Size(363, 356)
        Me.clstMain.TabIndex = 112
        '
        'rgClients
        '
        Me.rgClients.Location = New System.Drawing.Point(0, 0)
        Me.rgClients.Name = "rgClients"
        Me.rgClients.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgClients.Properties.Appearance.Options.UseBackColor = True
        Me.rgClients.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgClients.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "All clients"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Only selected clients")})
        Me.rgClients.Size = New System.Drawing.Size(312, 44)
        Me.rgClients.TabIndex = 1
        '
        'frmAPIAdvanced2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(654, 444)
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Controls.Add(Me.BottomPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAPIAdvanced2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "API Access - Advanced Security"
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReadOnly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReadOnly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BottomPanel.ResumeLayout(False)
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgAPI.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents chkReadOnly As ControlsLib.TGCheckBox
    Friend WithEvents btnPreview As ControlsLib.DJButton
    Friend WithEvents BottomPanel As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnCheckAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnUncheckAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents tvMain As DevExpress.XtraTreeList.TreeList
    Friend WithEvents rgAPI As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents clstMain As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents rgClients As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents TreeListColumn1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents TreeListColumn2 As DevExpress.XtraTreeList.Columns.TreeListColumn
End Class
