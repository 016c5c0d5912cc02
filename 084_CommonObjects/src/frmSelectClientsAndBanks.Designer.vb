<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectClientsAndBanks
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectClientsAndBanks))
        Me.lblCount = New System.Windows.Forms.Label()
        Me.chkShowTraining = New ControlsLib.TGCheckBox()
        Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout = New DevExpress.XtraLayout.LayoutControl()
        Me.gcBanks = New DevExpress.XtraGrid.GridControl()
        Me.gvBanks = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.btnClose = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.chkShowInactive = New ControlsLib.TGCheckBox()
        Me.gcMain = New DevExpress.XtraGrid.GridControl()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.cbUseAll = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.groupBanks = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.groupClients = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.chkShowTraining, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowTraining.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout.SuspendLayout()
        CType(Me.gcBanks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvBanks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowInactive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowInactive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbUseAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.groupBanks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.groupClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCount
        '
        Me.lblCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCount.Location = New System.Drawing.Point(791, 213)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(99, 21)
        Me.lblCount.TabIndex = 10
        Me.lblCount.Text = "Count:  0"
        '
        'chkShowTraining
        '
        Me.chkShowTraining.AutoCheck = False
        Me.chkShowTraining.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowTraining.Location = New System.Drawing.Point(24, 238)
        Me.chkShowTraining.Name = "chkShowTraining"
        Me.chkShowTraining.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowTraining.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkShowTraining.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkShowTraining.Properties.AutoHeight = False
        Me.chkShowTraining.Properties.Caption = "Show Training Client"
        Me.chkShowTraining.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowTraining.Size = New System.Drawing.Size(866, 19)
        Me.chkShowTraining.StyleController = Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout
        Me.chkShowTraining.TabIndex = 9
        Me.chkShowTraining.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowTraining.UseVisualStyleBackColor = False
        '
        'frmSelectClientsAndBanksLayoutControl1ConvertedLayout
        '
        Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout.Controls.Add(Me.gcBanks)
        Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout.Controls.Add(Me.btnClose)
        Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout.Controls.Add(Me.lblCount)
        Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout.Controls.Add(Me.btnSave)
        Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout.Controls.Add(Me.chkShowTraining)
        Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout.Controls.Add(Me.chkShowInactive)
        Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout.Controls.Add(Me.gcMain)
        Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout.Controls.Add(Me.cbUseAll)
        Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout.Location = New System.Drawing.Point(0, 0)
        Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout.Name = "frmSelectClientsAndBanksLayoutControl1ConvertedLayout"
        Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout.Root = Me.LayoutControlGroup1
        Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout.Size = New System.Drawing.Size(914, 622)
        Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout.TabIndex = 20
        '
        'gcBanks
        '
        Me.gcBanks.Location = New System.Drawing.Point(24, 303)
        Me.gcBanks.MainView = Me.gvBanks
        Me.gcBanks.Name = "gcBanks"
        Me.gcBanks.Size = New System.Drawing.Size(866, 269)
        Me.gcBanks.TabIndex = 20
        Me.gcBanks.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvBanks})
        '
        'gvBanks
        '
        Me.gvBanks.GridControl = Me.gcBanks
        Me.gvBanks.Name = "gvBanks"
        Me.gvBanks.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvBanks.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvBanks.OptionsBehavior.Editable = False
        Me.gvBanks.OptionsBehavior.ReadOnly = True
        Me.gvBanks.OptionsDetail.EnableMasterViewMode = False
        Me.gvBanks.OptionsSelection.CheckBoxSelectorColumnWidth = 30
        Me.gvBanks.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvBanks.OptionsSelection.MultiSelect = True
        Me.gvBanks.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.gvBanks.OptionsView.EnableAppearanceOddRow = True
        Me.gvBanks.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvBanks.OptionsView.ShowGroupPanel = False
        Me.gvBanks.OptionsView.ShowIndicator = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.Image = My.Resources.Resources.delete
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(709, 588)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(193, 22)
        Me.btnClose.StyleController = Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout
        Me.btnClose.TabIndex = 6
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
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.Image = My.Resources.Resources.accept
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(543, 588)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(162, 22)
        Me.btnSave.StyleController = Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "Select"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'chkShowInactive
        '
        Me.chkShowInactive.AutoCheck = False
        Me.chkShowInactive.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowInactive.Location = New System.Drawing.Point(24, 213)
        Me.chkShowInactive.Name = "chkShowInactive"
        Me.chkShowInactive.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowInactive.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkShowInactive.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkShowInactive.Properties.AutoHeight = False
        Me.chkShowInactive.Properties.Caption = "Show Inactive Clients"
        Me.chkShowInactive.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowInactive.Size = New System.Drawing.Size(763, 21)
        Me.chkShowInactive.StyleController = Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout
        Me.chkShowInactive.TabIndex = 8
        Me.chkShowInactive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowInactive.UseVisualStyleBackColor = False
        '
        'gcMain
        '
        Me.gcMain.Location = New System.Drawing.Point(24, 65)
        Me.gcMain.MainView = Me.gvMain
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(866, 144)
        Me.gcMain.TabIndex = 19
        Me.gcMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        '
        'gvMain
        '
        Me.gvMain.GridControl = Me.gcMain
        Me.gvMain.Name = "gvMain"
        Me.gvMain.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsBehavior.Editable = False
        Me.gvMain.OptionsBehavior.ReadOnly = True
        Me.gvMain.OptionsDetail.EnableMasterViewMode = False
        Me.gvMain.OptionsSelection.CheckBoxSelectorColumnWidth = 30
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvMain.OptionsSelection.MultiSelect = True
        Me.gvMain.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.gvMain.OptionsView.EnableAppearanceOddRow = True
        Me.gvMain.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.OptionsView.ShowIndicator = False
        '
        'cbUseAll
        '
        Me.cbUseAll.Location = New System.Drawing.Point(12, 12)
        Me.cbUseAll.Name = "cbUseAll"
        Me.cbUseAll.Properties.Caption = "Use All Clients and All Banks"
        Me.cbUseAll.Size = New System.Drawing.Size(890, 19)
        Me.cbUseAll.StyleController = Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout
        Me.cbUseAll.TabIndex = 21
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem5, Me.LayoutControlItem7, Me.EmptySpaceItem1, Me.groupBanks, Me.groupClients, Me.LayoutControlItem8})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(914, 622)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.btnSave
        Me.LayoutControlItem5.Location = New System.Drawing.Point(531, 576)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(166, 26)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.btnClose
        Me.LayoutControlItem7.Location = New System.Drawing.Point(697, 576)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(197, 26)
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 576)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(531, 26)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'groupBanks
        '
        Me.groupBanks.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2})
        Me.groupBanks.Location = New System.Drawing.Point(0, 261)
        Me.groupBanks.Name = "groupBanks"
        Me.groupBanks.Size = New System.Drawing.Size(894, 315)
        Me.groupBanks.Text = "Banks:"
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.gcBanks
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(870, 273)
        Me.LayoutControlItem2.Text = "Banks:"
        Me.LayoutControlItem2.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'groupClients
        '
        Me.groupClients.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem6})
        Me.groupClients.Location = New System.Drawing.Point(0, 23)
        Me.groupClients.Name = "groupClients"
        Me.groupClients.Size = New System.Drawing.Size(894, 238)
        Me.groupClients.Text = "Clients:"
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.gcMain
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "gcMainitem"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(870, 148)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.chkShowInactive
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 148)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(767, 25)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.chkShowTraining
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 173)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(870, 23)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.lblCount
        Me.LayoutControlItem6.Location = New System.Drawing.Point(767, 148)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(103, 25)
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.cbUseAll
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(894, 23)
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'frmSelectClientsAndBanks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(914, 622)
        Me.Controls.Add(Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectClientsAndBanks"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Client Selection"
        CType(Me.chkShowTraining.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowTraining, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmSelectClientsAndBanksLayoutControl1ConvertedLayout.ResumeLayout(False)
        CType(Me.gcBanks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvBanks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowInactive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowInactive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbUseAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.groupBanks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.groupClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents chkShowTraining As ControlsLib.TGCheckBox
    Friend WithEvents chkShowInactive As ControlsLib.TGCheckBox
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents gcMain As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents frmSelectClientsAndBanksLayoutControl1ConvertedLayout As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents gcBanks As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvBanks As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents groupBanks As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents groupClients As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cbUseAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
End Class
