<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaskTypeList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTaskTypeList))
        Me.tsbAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsbEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.components = New System.ComponentModel.Container()
        Me.cmMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmMainAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmMainEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmMainDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmMainSetDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmColors = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmColorsCustomize = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbCustomize = New System.Windows.Forms.ToolStripButton()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl5 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl7 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl8 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl9 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl11 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl12 = New DevExpress.XtraBars.BarDockControl()
        Me.tsColors = New ControlsLib.DJToolStrip()
        Me.BarDockControl6 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl10 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl13 = New DevExpress.XtraBars.BarDockControl()
        Me.lbTaskTypes = New ControlsLib.TGListBox()
        Me.btnDone = New ControlsLib.DJButton()
        Me.tsMain = New ControlsLib.DJToolStrip()
        Me.BarDockControl15 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl14 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl16 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl17 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl18 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl19 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl20 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl21 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl22 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl23 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl24 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl25 = New DevExpress.XtraBars.BarDockControl()
        Me.cmMain.SuspendLayout()
        Me.cmColors.SuspendLayout()
        Me.tsColors.SuspendLayout()
        CType(Me.lbTaskTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDone, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsbAdd
        '
        Me.tsbAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAdd.Image = CType(resources.GetObject("tsbAdd.Image"), System.Drawing.Image)
        Me.tsbAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAdd.Name = "tsbAdd"
        Me.tsbAdd.Size = New System.Drawing.Size(23, 22)
        Me.tsbAdd.Text = "Add Task Type"
        '
        'tsbEdit
        '
        Me.tsbEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEdit.Enabled = False
        Me.tsbEdit.Image = CType(resources.GetObject("tsbEdit.Image"), System.Drawing.Image)
        Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.Size = New System.Drawing.Size(23, 22)
        Me.tsbEdit.Text = "Edit Task Type"
        '
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Enabled = False
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbDelete.Text = "Delete Task Type"
        '
        'cmMain
        '
        Me.cmMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmMainAdd, Me.cmMainEdit, Me.cmMainDelete, Me.ToolStripSeparator1, Me.cmMainSetDefault})
        Me.cmMain.Name = "cmMain"
        Me.cmMain.Size = New System.Drawing.Size(146, 98)
        '
        'cmMainAdd
        '
        Me.cmMainAdd.Name = "cmMainAdd"
        Me.cmMainAdd.Size = New System.Drawing.Size(145, 22)
        Me.cmMainAdd.Text = "Add"
        '
        'cmMainEdit
        '
        Me.cmMainEdit.Name = "cmMainEdit"
        Me.cmMainEdit.Size = New System.Drawing.Size(145, 22)
        Me.cmMainEdit.Text = "Edit"
        '
        'cmMainDelete
        '
        Me.cmMainDelete.Name = "cmMainDelete"
        Me.cmMainDelete.Size = New System.Drawing.Size(145, 22)
        Me.cmMainDelete.Text = "Delete"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(142, 6)
        '
        'cmMainSetDefault
        '
        Me.cmMainSetDefault.Name = "cmMainSetDefault"
        Me.cmMainSetDefault.Size = New System.Drawing.Size(145, 22)
        Me.cmMainSetDefault.Text = "Set as Default"
        '
        'cmColors
        '
        Me.cmColors.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmColorsCustomize})
        Me.cmColors.Name = "cmColors"
        Me.cmColors.Size = New System.Drawing.Size(131, 26)
        '
        'cmColorsCustomize
        '
        Me.cmColorsCustomize.Name = "cmColorsCustomize"
        Me.cmColorsCustomize.Size = New System.Drawing.Size(130, 22)
        Me.cmColorsCustomize.Text = "Customize"
        '
        'tsbCustomize
        '
        Me.tsbCustomize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCustomize.Image = CType(resources.GetObject("tsbCustomize.Image"), System.Drawing.Image)
        Me.tsbCustomize.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCustomize.Name = "tsbCustomize"
        Me.tsbCustomize.Size = New System.Drawing.Size(23, 22)
        Me.tsbCustomize.Text = "Customize Color"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(284, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 411)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(284, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 411)
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl1.Size = New System.Drawing.Size(284, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 411)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(284, 0)
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 411)
        '
        'BarDockControl5
        '
        Me.BarDockControl5.CausesValidation = False
        Me.BarDockControl5.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl5.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl5.Size = New System.Drawing.Size(284, 0)
        '
        'BarDockControl7
        '
        Me.BarDockControl7.CausesValidation = False
        Me.BarDockControl7.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl7.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl7.Size = New System.Drawing.Size(0, 411)
        '
        'BarDockControl8
        '
        Me.BarDockControl8.CausesValidation = False
        Me.BarDockControl8.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl8.Location = New System.Drawing.Point(284, 0)
        Me.BarDockControl8.Size = New System.Drawing.Size(0, 411)
        '
        'BarDockControl9
        '
        Me.BarDockControl9.CausesValidation = False
        Me.BarDockControl9.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl9.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl9.Size = New System.Drawing.Size(284, 0)
        '
        'BarDockControl11
        '
        Me.BarDockControl11.CausesValidation = False
        Me.BarDockControl11.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl11.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl11.Size = New System.Drawing.Size(0, 411)
        '
        'BarDockControl12
        '
        Me.BarDockControl12.CausesValidation = False
        Me.BarDockControl12.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl12.Location = New System.Drawing.Point(284, 0)
        Me.BarDockControl12.Size = New System.Drawing.Size(0, 411)
        '
        'tsColors
        '
        Me.tsColors.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tsColors.Controls.Add(Me.BarDockControl6)
        Me.tsColors.Controls.Add(Me.BarDockControl23)
        Me.tsColors.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.tsColors.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.tsColors.Items.Add(Me.tsbCustomize)
        Me.tsColors.Location = New System.Drawing.Point(0, 0)
        Me.tsColors.MinimumSize = New System.Drawing.Size(0, 32)
        Me.tsColors.Name = "tsColors"
        Me.tsColors.Size = New System.Drawing.Size(284, 32)
        Me.tsColors.TabIndex = 4
        Me.tsColors.Visible = False
        '
        'BarDockControl6
        '
        Me.BarDockControl6.CausesValidation = False
        Me.BarDockControl6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl6.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl6.Size = New System.Drawing.Size(284, 0)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl2.Size = New System.Drawing.Size(284, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 1)
        Me.barDockControlBottom.Size = New System.Drawing.Size(284, 0)
        '
        'BarDockControl10
        '
        Me.BarDockControl10.CausesValidation = False
        Me.BarDockControl10.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl10.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl10.Size = New System.Drawing.Size(284, 0)
        '
        'BarDockControl13
        '
        Me.BarDockControl13.CausesValidation = False
        Me.BarDockControl13.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl13.Location = New System.Drawing.Point(284, 0)
        Me.BarDockControl13.Size = New System.Drawing.Size(0, 411)
        '
        'lbTaskTypes
        '
        Me.lbTaskTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.lbTaskTypes.ContextMenuStrip = Me.cmMain
        Me.lbTaskTypes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbTaskTypes.FormattingEnabled = False
        Me.lbTaskTypes.Location = New System.Drawing.Point(12, 38)
        Me.lbTaskTypes.Name = "lbTaskTypes"
        Me.lbTaskTypes.Size = New System.Drawing.Size(260, 332)
        Me.lbTaskTypes.TabIndex = 2
        '
        'btnDone
        '
        Me.btnDone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDone.Appearance.Options.UseTextOptions = True
        Me.btnDone.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.btnDone.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDone.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDone.ImageKey = ""
        Me.btnDone.ImageLocation = CType(3, DevExpress.XtraEditors.ImageLocation)
        Me.btnDone.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnDone.Location = New System.Drawing.Point(197, 376)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(75, 27)
        Me.btnDone.TabIndex = 1
        Me.btnDone.Text = "Done"
        Me.btnDone.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnDone.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDone.UseVisualStyleBackColor = False
        '
        'tsMain
        '
        Me.tsMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tsMain.Controls.Add(Me.BarDockControl10)
        Me.tsMain.Controls.Add(Me.barDockControlBottom)
        Me.tsMain.Controls.Add(Me.BarDockControl2)
        Me.tsMain.Controls.Add(Me.BarDockControl15)
        Me.tsMain.Controls.Add(Me.BarDockControl19)
        Me.tsMain.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.tsMain.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.tsMain.Items.Add(Me.tsbAdd)
        Me.tsMain.Items.Add(Me.tsbEdit)
        Me.tsMain.Items.Add(Me.tsbDelete)
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.MinimumSize = New System.Drawing.Size(0, 32)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(284, 32)
        Me.tsMain.TabIndex = 0
        '
        'BarDockControl15
        '
        Me.BarDockControl15.CausesValidation = False
        Me.BarDockControl15.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl15.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl15.Size = New System.Drawing.Size(284, 0)
        '
        'BarDockControl14
        '
        Me.BarDockControl14.CausesValidation = False
        Me.BarDockControl14.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl14.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl14.Size = New System.Drawing.Size(284, 0)
        '
        'BarDockControl16
        '
        Me.BarDockControl16.CausesValidation = False
        Me.BarDockControl16.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl16.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl16.Size = New System.Drawing.Size(0, 411)
        '
        'BarDockControl17
        '
        Me.BarDockControl17.CausesValidation = False
        Me.BarDockControl17.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl17.Location = New System.Drawing.Point(284, 0)
        Me.BarDockControl17.Size = New System.Drawing.Size(0, 411)
        '
        'BarDockControl18
        '
        Me.BarDockControl18.CausesValidation = False
        Me.BarDockControl18.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl18.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl18.Size = New System.Drawing.Size(284, 0)
        '
        'BarDockControl19
        '
        Me.BarDockControl19.CausesValidation = False
        Me.BarDockControl19.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl19.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl19.Size = New System.Drawing.Size(284, 31)
        '
        'BarDockControl20
        '
        Me.BarDockControl20.CausesValidation = False
        Me.BarDockControl20.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl20.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl20.Size = New System.Drawing.Size(0, 411)
        '
        'BarDockControl21
        '
        Me.BarDockControl21.CausesValidation = False
        Me.BarDockControl21.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl21.Location = New System.Drawing.Point(284, 0)
        Me.BarDockControl21.Size = New System.Drawing.Size(0, 411)
        '
        'BarDockControl22
        '
        Me.BarDockControl22.CausesValidation = False
        Me.BarDockControl22.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl22.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl22.Size = New System.Drawing.Size(284, 0)
        '
        'BarDockControl23
        '
        Me.BarDockControl23.CausesValidation = False
        Me.BarDockControl23.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl23.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl23.Size = New System.Drawing.Size(284, 31)
        '
        'BarDockControl24
        '
        Me.BarDockControl24.CausesValidation = False
        Me.BarDockControl24.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl24.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl24.Size = New System.Drawing.Size(0, 411)
        '
        'BarDockControl25
        '
        Me.BarDockControl25.CausesValidation = False
        Me.BarDockControl25.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl25.Location = New System.Drawing.Point(284, 0)
        Me.BarDockControl25.Size = New System.Drawing.Size(0, 411)
        '
        'frmTaskTypeList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 411)
        Me.Controls.Add(Me.lbTaskTypes)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Controls.Add(Me.BarDockControl7)
        Me.Controls.Add(Me.BarDockControl8)
        Me.Controls.Add(Me.BarDockControl5)
        Me.Controls.Add(Me.BarDockControl11)
        Me.Controls.Add(Me.BarDockControl12)
        Me.Controls.Add(Me.BarDockControl9)
        Me.Controls.Add(Me.tsColors)
        Me.Controls.Add(Me.BarDockControl13)
        Me.Controls.Add(Me.BarDockControl16)
        Me.Controls.Add(Me.BarDockControl17)
        Me.Controls.Add(Me.BarDockControl14)
        Me.Controls.Add(Me.BarDockControl20)
        Me.Controls.Add(Me.BarDockControl21)
        Me.Controls.Add(Me.BarDockControl18)
        Me.Controls.Add(Me.BarDockControl24)
        Me.Controls.Add(Me.BarDockControl25)
        Me.Controls.Add(Me.BarDockControl22)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(300, 450)
        Me.Name = "frmTaskTypeList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Task Types"
        Me.cmMain.ResumeLayout(False)
        Me.cmColors.ResumeLayout(False)
        Me.tsColors.ResumeLayout(False)
        Me.tsColors.PerformLayout()
        CType(Me.lbTaskTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDone, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsMain As ControlsLib.DJToolStrip
    Friend WithEvents tsbAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDone As ControlsLib.DJButton
    Friend WithEvents lbTaskTypes As ControlsLib.TGListBox
    Friend WithEvents cmMain As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmMainAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmMainEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmMainDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmMainSetDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmColors As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmColorsCustomize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsColors As ControlsLib.DJToolStrip
    Friend WithEvents tsbCustomize As System.Windows.Forms.ToolStripButton
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl5 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl7 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl8 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl9 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl11 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl12 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl6 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl10 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl13 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl15 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl14 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl16 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl17 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl23 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl19 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl18 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl20 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl21 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl22 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl24 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl25 As DevExpress.XtraBars.BarDockControl
End Class
