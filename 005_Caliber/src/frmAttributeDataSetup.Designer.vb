<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAttributeDataSetup
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAttributeDataSetup))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnClose = New ControlsLib.DJButton()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.tvMain = New ControlsLib.DJTreeView()
        Me.TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.dgMain = New ControlsLib.BMDataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.CategoryContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuAddNewCategory = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuEditCategory = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuDeleteCategory = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuMoveUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuMoveDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Panel1.SuspendLayout()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CategoryContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 426)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(693, 42)
        Me.Panel1.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = My.Resources.Resources.delete
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(613, 9)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(68, 24)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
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
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.dgMain)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(693, 426)
        Me.SplitContainerControl1.SplitterPosition = 248
        Me.SplitContainerControl1.TabIndex = 3
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'tvMain
        '
        Me.tvMain.AllowDragDrop = False
        Me.tvMain.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn1})
        Me.tvMain.ContextMenuStrip = Me.CategoryContextMenu
        Me.tvMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvMain.Location = New System.Drawing.Point(0, 0)
        Me.tvMain.Name = "tvMain"
        Me.tvMain.OptionsBehavior.Editable = False
        Me.tvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvMain.OptionsSelection.SelectNodesOnRightClick = True
        Me.tvMain.OptionsView.EnableAppearanceOddRow = True
        Me.tvMain.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.tvMain.OptionsView.ShowColumns = False
        Me.tvMain.OptionsView.ShowIndicator = False
        Me.tvMain.RowHeight = 22
        Me.tvMain.SelectedNode = Nothing
        Me.tvMain.SelectedNodes = Nothing
        Me.tvMain.Size = New System.Drawing.Size(248, 426)
        Me.tvMain.TabIndex = 0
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
        'dgMain
        '
        Me.dgMain.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMain.ExtraViewSettingsString = ""
        Me.dgMain.Location = New System.Drawing.Point(0, 0)
        Me.dgMain.MainView = Me.gvMain
        Me.dgMain.ManualLoading = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.Size = New System.Drawing.Size(440, 426)
        Me.dgMain.TabIndex = 0
        Me.dgMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        Me.dgMain.ViewSettingsFolderName = "Caliber"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteRowToolStripMenuItem, Me.ToolStripSeparator1, Me.MoveUpToolStripMenuItem, Me.MoveDownToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(139, 76)
        '
        'DeleteRowToolStripMenuItem
        '
        Me.DeleteRowToolStripMenuItem.Name = "DeleteRowToolStripMenuItem"
        Me.DeleteRowToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.DeleteRowToolStripMenuItem.Text = "Delete Row"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(135, 6)
        '
        'MoveUpToolStripMenuItem
        '
        Me.MoveUpToolStripMenuItem.Name = "MoveUpToolStripMenuItem"
        Me.MoveUpToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.MoveUpToolStripMenuItem.Text = "Move Up"
        '
        'MoveDownToolStripMenuItem
        '
        Me.MoveDownToolStripMenuItem.Name = "MoveDownToolStripMenuItem"
        Me.MoveDownToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.MoveDownToolStripMenuItem.Text = "Move Down"
        '
        'gvMain
        '
        Me.gvMain.GridControl = Me.dgMain
        Me.gvMain.Name = "gvMain"
        '
        'CategoryContextMenu
        '
        Me.CategoryContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuAddNewCategory, Me.cmnuEditCategory, Me.cmnuDeleteCategory, Me.ToolStripSeparator2, Me.cmnuMoveUp, Me.cmnuMoveDown})
        Me.CategoryContextMenu.Name = "CategoryContextMenu"
        Me.CategoryContextMenu.Size = New System.Drawing.Size(175, 142)
        '
        'cmnuAddNewCategory
        '
        Me.cmnuAddNewCategory.Name = "cmnuAddNewCategory"
        Me.cmnuAddNewCategory.Size = New System.Drawing.Size(174, 22)
        Me.cmnuAddNewCategory.Text = "Add New Category"
        '
        'cmnuEditCategory
        '
        Me.cmnuEditCategory.Name = "cmnuEditCategory"
        Me.cmnuEditCategory.Size = New System.Drawing.Size(174, 22)
        Me.cmnuEditCategory.Text = "Edit Category"
        '
        'cmnuDeleteCategory
        '
        Me.cmnuDeleteCategory.Name = "cmnuDeleteCategory"
        Me.cmnuDeleteCategory.Size = New System.Drawing.Size(174, 22)
        Me.cmnuDeleteCategory.Text = "Delete Category"
        '
        'cmnuMoveUp
        '
        Me.cmnuMoveUp.Name = "cmnuMoveUp"
        Me.cmnuMoveUp.Size = New System.Drawing.Size(174, 22)
        Me.cmnuMoveUp.Text = "Move Up"
        '
        'cmnuMoveDown
        '
        Me.cmnuMoveDown.Name = "cmnuMoveDown"
        Me.cmnuMoveDown.Size = New System.Drawing.Size(174, 22)
        Me.cmnuMoveDown.Text = "Move Down"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(171, 6)
        '
        'frmAttributeDataSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(693, 468)
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Controls.Add(Me.Panel1)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAttributeDataSetup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Attribute Data Setup"
        Me.Panel1.ResumeLayout(False)
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CategoryContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents tvMain As ControlsLib.DJTreeView
    Private WithEvents TreeListColumn1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents dgMain As ControlsLib.BMDataGridView
    Friend WithEvents btnClose As ControlsLib.DJButton
	Friend WithEvents CategoryContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuAddNewCategory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuDeleteCategory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuMoveUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuMoveDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuEditCategory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeleteRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MoveUpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
End Class
