<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRoles
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRoles))
        Me.lstRoles = New ControlsLib.TGListBox()
        Me.pnlProperties = New DevExpress.XtraEditors.PanelControl()
        Me.tvProps = New ControlsLib.DJTreeView()
        Me.TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.clstRoleProperties = New ControlsLib.TGCheckedListBox()
        Me.tsMainContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.pbRoleHelp = New System.Windows.Forms.PictureBox()
        Me.txtRoleName = New ControlsLib.DJTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnClose = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnHelp = New ControlsLib.DJButton()
        Me.splitMain = New DevExpress.XtraEditors.SplitContainerControl()
        Me.tsRolesContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.grpDef = New DevExpress.XtraEditors.GroupControl()
        Me.pnlBottom = New DevExpress.XtraEditors.PanelControl()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsMain = New DevExpress.XtraBars.Bar()
        Me.tsbViewAsList = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbViewAsTree = New DevExpress.XtraBars.BarCheckItem()
        Me.tsRoles = New DevExpress.XtraBars.Bar()
        Me.tsRolesAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.tsRolesEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsRolesDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tsCopy = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.lstRoles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProperties.SuspendLayout()
        CType(Me.tvProps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstRoleProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbRoleHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRoleName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitMain.SuspendLayout()
        CType(Me.grpDef, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDef.SuspendLayout()
        CType(Me.pnlBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstRoles
        '
        Me.lstRoles.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstRoles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRoles.FormattingEnabled = False
        Me.lstRoles.Location = New System.Drawing.Point(0, 30)
        Me.lstRoles.Name = "lstRoles"
        Me.lstRoles.Size = New System.Drawing.Size(219, 492)
        Me.lstRoles.Sorted = False
        Me.lstRoles.TabIndex = 1
        '
        'pnlProperties
        '
        Me.pnlProperties.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlProperties.Controls.Add(Me.tvProps)
        Me.pnlProperties.Controls.Add(Me.clstRoleProperties)
        Me.pnlProperties.Controls.Add(Me.tsMainContainer)
        Me.pnlProperties.Location = New System.Drawing.Point(1, 54)
        Me.pnlProperties.Name = "pnlProperties"
        Me.pnlProperties.Size = New System.Drawing.Size(559, 468)
        Me.pnlProperties.TabIndex = 126
        '
        'tvProps
        '
        Me.tvProps.AllowDragDrop = False
        Me.tvProps.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn1})
        Me.tvProps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvProps.Location = New System.Drawing.Point(2, 32)
        Me.tvProps.Name = "tvProps"
        Me.tvProps.OptionsBehavior.Editable = False
        Me.tvProps.OptionsBehavior.ReadOnly = True
        Me.tvProps.OptionsCustomization.AllowBandMoving = False
        Me.tvProps.OptionsCustomization.AllowBandResizing = False
        Me.tvProps.OptionsCustomization.AllowColumnMoving = False
        Me.tvProps.OptionsCustomization.AllowColumnResizing = False
        Me.tvProps.OptionsCustomization.AllowQuickHideColumns = False
        Me.tvProps.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvProps.OptionsSelection.KeepSelectedOnClick = False
        Me.tvProps.OptionsSelection.SelectNodesOnRightClick = True
        Me.tvProps.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.tvProps.OptionsView.ShowCheckBoxes = True
        Me.tvProps.OptionsView.ShowColumns = False
        Me.tvProps.OptionsView.ShowIndicator = False
        Me.tvProps.RowHeight = 22
        Me.tvProps.SelectedNode = Nothing
        Me.tvProps.SelectedNodes = Nothing
        Me.tvProps.Size = New System.Drawing.Size(555, 434)
        Me.tvProps.TabIndex = 4
        Me.tvProps.ToolTipController = Me.ToolTipController1
        '
        'TreeListColumn1
        '
        Me.TreeListColumn1.Caption = " "
        Me.TreeListColumn1.FieldName = "TreeListColumn1"
        Me.TreeListColumn1.MinWidth = 34
        Me.TreeListColumn1.Name = "TreeListColumn1"
        Me.TreeListColumn1.Visible = True
        Me.TreeListColumn1.VisibleIndex = 0
        '
        'clstRoleProperties
        '
        Me.clstRoleProperties.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstRoleProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clstRoleProperties.FormattingEnabled = False
        Me.clstRoleProperties.IntegralHeight = False
        Me.clstRoleProperties.Location = New System.Drawing.Point(2, 32)
        Me.clstRoleProperties.Name = "clstRoleProperties"
        Me.clstRoleProperties.Size = New System.Drawing.Size(555, 434)
        Me.clstRoleProperties.Sorted = False
        Me.clstRoleProperties.TabIndex = 2
        Me.clstRoleProperties.ThreeDCheckBoxes = False
        '
        'tsMainContainer
        '
        Me.tsMainContainer.CausesValidation = False
        Me.tsMainContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsMainContainer.Location = New System.Drawing.Point(2, 2)
        Me.tsMainContainer.Manager = Me.barMain
        Me.tsMainContainer.Name = "tsMainContainer"
        Me.tsMainContainer.Size = New System.Drawing.Size(555, 30)
        Me.tsMainContainer.Text = "StandaloneBarDockControl1"
        '
        'pbRoleHelp
        '
        Me.pbRoleHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbRoleHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbRoleHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbRoleHelp.Image = CType(resources.GetObject("pbRoleHelp.Image"), System.Drawing.Image)
        Me.pbRoleHelp.Location = New System.Drawing.Point(532, 28)
        Me.pbRoleHelp.Name = "pbRoleHelp"
        Me.pbRoleHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbRoleHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbRoleHelp.TabIndex = 125
        Me.pbRoleHelp.TabStop = False
        Me.pbRoleHelp.Tag = "77"
        '
        'txtRoleName
        '
        Me.txtRoleName.AcceptsReturn = False
        Me.txtRoleName.AutoCompleteCustomSource = Nothing
        Me.txtRoleName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRoleName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRoleName.Location = New System.Drawing.Point(68, 28)
        Me.txtRoleName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRoleName.Name = "txtRoleName"
        Me.txtRoleName.PasswordChar = ""
        Me.txtRoleName.ShortCutsEnabled = False
        Me.txtRoleName.Size = New System.Drawing.Size(188, 20)
        Me.txtRoleName.TabIndex = 1
        Me.txtRoleName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Role Name:"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageUri.Uri = "Close;Size16x16"
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.Location = New System.Drawing.Point(711, 7)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(68, 27)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Enabled = False
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageUri.Uri = "Cancel;Size16x16"
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.Location = New System.Drawing.Point(637, 7)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(68, 27)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageUri.Uri = "Save;Size16x16"
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.Location = New System.Drawing.Point(563, 7)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(68, 27)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.ImageKey = ""
        Me.btnHelp.ImageOptions.ImageUri.Uri = "Apply;Size16x16"
        Me.btnHelp.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnHelp.Location = New System.Drawing.Point(5, 7)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(68, 27)
        Me.btnHelp.TabIndex = 8
        Me.btnHelp.Text = "Help"
        Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnHelp.UseVisualStyleBackColor = False
        Me.btnHelp.Visible = False
        '
        'splitMain
        '
        Me.splitMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitMain.Location = New System.Drawing.Point(0, 0)
        Me.splitMain.Name = "splitMain"
        '
        'splitMain.Panel1
        '
        Me.splitMain.Panel1.Controls.Add(Me.lstRoles)
        Me.splitMain.Panel1.Controls.Add(Me.tsRolesContainer)
        Me.splitMain.Panel1.Text = "Panel1"
        '
        'splitMain.Panel2
        '
        Me.splitMain.Panel2.Controls.Add(Me.grpDef)
        Me.splitMain.Panel2.Text = "Panel2"
        Me.splitMain.Size = New System.Drawing.Size(784, 522)
        Me.splitMain.SplitterPosition = 219
        Me.splitMain.TabIndex = 9
        Me.splitMain.Text = "SplitContainerControl1"
        '
        'tsRolesContainer
        '
        Me.tsRolesContainer.CausesValidation = False
        Me.tsRolesContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsRolesContainer.Location = New System.Drawing.Point(0, 0)
        Me.tsRolesContainer.Manager = Me.barMain
        Me.tsRolesContainer.Name = "tsRolesContainer"
        Me.tsRolesContainer.Size = New System.Drawing.Size(219, 30)
        Me.tsRolesContainer.Text = "StandaloneBarDockControl1"
        '
        'grpDef
        '
        Me.grpDef.Controls.Add(Me.pnlProperties)
        Me.grpDef.Controls.Add(Me.Label2)
        Me.grpDef.Controls.Add(Me.pbRoleHelp)
        Me.grpDef.Controls.Add(Me.txtRoleName)
        Me.grpDef.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpDef.Location = New System.Drawing.Point(0, 0)
        Me.grpDef.Name = "grpDef"
        Me.grpDef.Size = New System.Drawing.Size(560, 522)
        Me.grpDef.TabIndex = 2
        Me.grpDef.Text = "Role Definition"
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.btnClose)
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Controls.Add(Me.btnHelp)
        Me.pnlBottom.Controls.Add(Me.btnSave)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 522)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(784, 39)
        Me.pnlBottom.TabIndex = 10
        '
        'barMain
        '
        Me.barMain.AllowShowToolbarsPopup = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsMain, Me.tsRoles})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.DockControls.Add(Me.tsMainContainer)
        Me.barMain.DockControls.Add(Me.tsRolesContainer)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbViewAsList, Me.tsbViewAsTree, Me.tsRolesAdd, Me.tsRolesEdit, Me.tsRolesDelete, Me.tsCopy})
        Me.barMain.MaxItemId = 10
        '
        'tsMain
        '
        Me.tsMain.BarName = "Tools"
        Me.tsMain.DockCol = 0
        Me.tsMain.DockRow = 0
        Me.tsMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbViewAsList), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbViewAsTree)})
        Me.tsMain.OptionsBar.AllowQuickCustomization = False
        Me.tsMain.OptionsBar.DisableCustomization = True
        Me.tsMain.OptionsBar.DrawDragBorder = False
        Me.tsMain.OptionsBar.UseWholeRow = True
        Me.tsMain.StandaloneBarDockControl = Me.tsMainContainer
        Me.tsMain.Text = "Tools"
        '
        'tsbViewAsList
        '
        Me.tsbViewAsList.Caption = "View as List"
        Me.tsbViewAsList.Id = 4
        Me.tsbViewAsList.ImageOptions.ImageUri.Uri = "ListBullets"
        Me.tsbViewAsList.Name = "tsbViewAsList"
        '
        'tsbViewAsTree
        '
        Me.tsbViewAsTree.BindableChecked = True
        Me.tsbViewAsTree.Caption = "View as Tree"
        Me.tsbViewAsTree.Checked = True
        Me.tsbViewAsTree.Id = 5
        Me.tsbViewAsTree.ImageOptions.ImageUri.Uri = "ListMultilevel"
        Me.tsbViewAsTree.Name = "tsbViewAsTree"
        '
        'tsRoles
        '
        Me.tsRoles.BarName = "Roles"
        Me.tsRoles.DockCol = 0
        Me.tsRoles.DockRow = 0
        Me.tsRoles.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsRoles.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsRolesAdd), New DevExpress.XtraBars.LinkPersistInfo(Me.tsRolesEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsRolesDelete)})
        Me.tsRoles.OptionsBar.AllowQuickCustomization = False
        Me.tsRoles.OptionsBar.DisableCustomization = True
        Me.tsRoles.OptionsBar.DrawDragBorder = False
        Me.tsRoles.OptionsBar.UseWholeRow = True
        Me.tsRoles.StandaloneBarDockControl = Me.tsRolesContainer
        Me.tsRoles.Text = "Roles"
        '
        'tsRolesAdd
        '
        Me.tsRolesAdd.Caption = "Add Role"
        Me.tsRolesAdd.Id = 6
        Me.tsRolesAdd.ImageOptions.ImageUri.Uri = "AddItem"
        Me.tsRolesAdd.Name = "tsRolesAdd"
        '
        'tsRolesEdit
        '
        Me.tsRolesEdit.Caption = "Edit Role"
        Me.tsRolesEdit.Id = 7
        Me.tsRolesEdit.ImageOptions.ImageUri.Uri = "Edit"
        Me.tsRolesEdit.Name = "tsRolesEdit"
        '
        'tsRolesDelete
        '
        Me.tsRolesDelete.Caption = "Delete Role"
        Me.tsRolesDelete.Id = 8
        Me.tsRolesDelete.ImageOptions.ImageUri.Uri = "Delete"
        Me.tsRolesDelete.Name = "tsRolesDelete"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.barMain
        Me.barDockControlTop.Size = New System.Drawing.Size(784, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 561)
        Me.barDockControlBottom.Manager = Me.barMain
        Me.barDockControlBottom.Size = New System.Drawing.Size(784, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.barMain
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 561)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(784, 0)
        Me.barDockControlRight.Manager = Me.barMain
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 561)
        '
        'tsCopy
        '
        Me.tsCopy.Id = 9
        Me.tsCopy.ImageOptions.ImageUri.Uri = "Copy"
        Me.tsCopy.Name = "tsCopy"
        '
        'frmRoles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.splitMain)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(480, 330)
        Me.Name = "frmRoles"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Manage Roles for System Users"
        Me.TransparencyKey = System.Drawing.Color.Magenta
        CType(Me.lstRoles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProperties.ResumeLayout(False)
        CType(Me.tvProps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstRoleProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbRoleHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRoleName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitMain.ResumeLayout(False)
        CType(Me.grpDef, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDef.ResumeLayout(False)
        Me.grpDef.PerformLayout()
        CType(Me.pnlBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents lstRoles As ControlsLib.TGListBox
    Private WithEvents clstRoleProperties As ControlsLib.TGCheckedListBox
    Private WithEvents txtRoleName As ControlsLib.DJTextBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents btnClose As ControlsLib.DJButton
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents btnSave As ControlsLib.DJButton
    Private WithEvents btnHelp As ControlsLib.DJButton
    Private WithEvents tvProps As ControlsLib.DJTreeView
    Private WithEvents pbRoleHelp As System.Windows.Forms.PictureBox
    Private WithEvents pnlProperties As DevExpress.XtraEditors.PanelControl
    Private WithEvents splitMain As DevExpress.XtraEditors.SplitContainerControl
    Private WithEvents pnlBottom As DevExpress.XtraEditors.PanelControl
    Private WithEvents tsMainContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Private WithEvents barMain As DevExpress.XtraBars.BarManager
    Private WithEvents tsMain As DevExpress.XtraBars.Bar
    Private WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Private WithEvents TreeListColumn1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents grpDef As DevExpress.XtraEditors.GroupControl
    Friend WithEvents tsbViewAsList As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsbViewAsTree As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tsRolesContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tsRoles As DevExpress.XtraBars.Bar
    Friend WithEvents tsRolesAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsRolesEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsRolesDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents tsCopy As DevExpress.XtraBars.BarButtonItem
End Class
