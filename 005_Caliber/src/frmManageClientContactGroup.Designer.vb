<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManageClientContactGroup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManageClientContactGroup))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.cboClients = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.lstGroups = New DevExpress.XtraEditors.ListBoxControl()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.components = New System.ComponentModel.Container()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPropOptions = New DevExpress.XtraBars.BarCheckItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.gOptions = New DevExpress.XtraEditors.GroupControl()
        Me.btnPropagate = New DevExpress.XtraEditors.SimpleButton()
        Me.clstClients = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.rgOptions = New DevExpress.XtraEditors.RadioGroup()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.lstGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gOptions.SuspendLayout()
        CType(Me.clstClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgOptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(12, 12)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(31, 13)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Client:"
        '
        'cboClients
        '
        Me.cboClients.Location = New System.Drawing.Point(12, 27)
        Me.cboClients.Name = "cboClients"
        Me.cboClients.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboClients.Size = New System.Drawing.Size(629, 20)
        Me.cboClients.TabIndex = 1
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(12, 54)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(109, 13)
        Me.LabelControl2.TabIndex = 2
        Me.LabelControl2.Text = "Client Contact Groups:"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.lstGroups)
        Me.PanelControl1.Controls.Add(Me.StandaloneBarDockControl1)
        Me.PanelControl1.Location = New System.Drawing.Point(12, 73)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(306, 338)
        Me.PanelControl1.TabIndex = 3
        '
        'lstGroups
        '
        Me.lstGroups.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstGroups.Location = New System.Drawing.Point(2, 30)
        Me.lstGroups.Name = "lstGroups"
        Me.lstGroups.Size = New System.Drawing.Size(302, 306)
        Me.lstGroups.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lstGroups.TabIndex = 1
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(2, 2)
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(302, 28)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbNew, Me.tsbEdit, Me.tsbDelete, Me.tsbPropOptions})
        Me.BarManager1.MaxItemId = 4
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNew), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPropOptions, True)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar1.Text = "Tools"
        '
        'tsbNew
        '
        Me.tsbNew.Caption = "Add New Client Contact Group"
        Me.tsbNew.Glyph = CType(resources.GetObject("tsbNew.Glyph"), System.Drawing.Image)
        Me.tsbNew.Id = 0
        Me.tsbNew.LargeGlyph = CType(resources.GetObject("tsbNew.LargeGlyph"), System.Drawing.Image)
        Me.tsbNew.Name = "tsbNew"
        '
        'tsbEdit
        '
        Me.tsbEdit.Caption = "Edit Client Contact Group"
        Me.tsbEdit.Enabled = False
        Me.tsbEdit.Glyph = CType(resources.GetObject("tsbEdit.Glyph"), System.Drawing.Image)
        Me.tsbEdit.Id = 1
        Me.tsbEdit.LargeGlyph = CType(resources.GetObject("tsbEdit.LargeGlyph"), System.Drawing.Image)
        Me.tsbEdit.Name = "tsbEdit"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete Client Contact Group"
        Me.tsbDelete.Enabled = False
        Me.tsbDelete.Glyph = CType(resources.GetObject("tsbDelete.Glyph"), System.Drawing.Image)
        Me.tsbDelete.Id = 2
        Me.tsbDelete.LargeGlyph = CType(resources.GetObject("tsbDelete.LargeGlyph"), System.Drawing.Image)
        Me.tsbDelete.Name = "tsbDelete"
        '
        'tsbPropOptions
        '
        Me.tsbPropOptions.Caption = "Enable Propagation Options"
        Me.tsbPropOptions.Enabled = False
        Me.tsbPropOptions.Glyph = CType(resources.GetObject("tsbPropOptions.Glyph"), System.Drawing.Image)
        Me.tsbPropOptions.Id = 3
        Me.tsbPropOptions.LargeGlyph = CType(resources.GetObject("tsbPropOptions.LargeGlyph"), System.Drawing.Image)
        Me.tsbPropOptions.Name = "tsbPropOptions"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(653, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 457)
        Me.barDockControlBottom.Size = New System.Drawing.Size(653, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 457)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(653, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 457)
        '
        'gOptions
        '
        Me.gOptions.Controls.Add(Me.btnPropagate)
        Me.gOptions.Controls.Add(Me.clstClients)
        Me.gOptions.Controls.Add(Me.rgOptions)
        Me.gOptions.Enabled = False
        Me.gOptions.Location = New System.Drawing.Point(337, 75)
        Me.gOptions.Name = "gOptions"
        Me.gOptions.Size = New System.Drawing.Size(304, 336)
        Me.gOptions.TabIndex = 8
        Me.gOptions.Text = "Propagation Options"
        '
        'btnPropagate
        '
        Me.btnPropagate.Location = New System.Drawing.Point(212, 289)
        Me.btnPropagate.Name = "btnPropagate"
        Me.btnPropagate.Size = New System.Drawing.Size(75, 23)
        Me.btnPropagate.TabIndex = 2
        Me.btnPropagate.Text = "Propagate"
        '
        'clstClients
        '
        Me.clstClients.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstClients.Enabled = False
        Me.clstClients.Location = New System.Drawing.Point(25, 67)
        Me.clstClients.Name = "clstClients"
        Me.clstClients.Size = New System.Drawing.Size(262, 216)
        Me.clstClients.TabIndex = 1
        '
        'rgOptions
        '
        Me.rgOptions.Location = New System.Drawing.Point(5, 23)
        Me.rgOptions.MenuManager = Me.BarManager1
        Me.rgOptions.Name = "rgOptions"
        Me.rgOptions.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgOptions.Properties.Appearance.Options.UseBackColor = True
        Me.rgOptions.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgOptions.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "to all clients"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "to selected clients")})
        Me.rgOptions.Size = New System.Drawing.Size(250, 44)
        Me.rgOptions.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.Location = New System.Drawing.Point(566, 421)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 28)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = "Close"
        '
        'frmManageClientContactGroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(653, 457)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.gOptions)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.cboClients)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmManageClientContactGroup"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Manage Client Contact Groups"
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.lstGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gOptions.ResumeLayout(False)
        CType(Me.clstClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgOptions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboClients As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lstGroups As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPropOptions As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnPropagate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents clstClients As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents rgOptions As DevExpress.XtraEditors.RadioGroup
End Class
