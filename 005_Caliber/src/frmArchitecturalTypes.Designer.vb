<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArchitecturalTypes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArchitecturalTypes))
        Me.lstFeeTypes = New ControlsLib.TGListBox()
        Me.cmTypes = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddFeeTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditFeeTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteFeeTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnClose = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlFeeTypes = New DevExpress.XtraEditors.PanelControl()
        Me.tsMainContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsMain = New DevExpress.XtraBars.Bar()
        Me.tsbAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        CType(Me.lstFeeTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmTypes.SuspendLayout()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlFeeTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFeeTypes.SuspendLayout()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstFeeTypes
        '
        Me.lstFeeTypes.ContextMenuStrip = Me.cmTypes
        Me.lstFeeTypes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstFeeTypes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFeeTypes.FormattingEnabled = False
        Me.lstFeeTypes.Location = New System.Drawing.Point(2, 2)
        Me.lstFeeTypes.Name = "lstFeeTypes"
        Me.lstFeeTypes.Size = New System.Drawing.Size(437, 232)
        Me.lstFeeTypes.Sorted = False
        Me.lstFeeTypes.TabIndex = 0
        '
        'cmTypes
        '
        Me.cmTypes.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmTypes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddFeeTypeToolStripMenuItem, Me.EditFeeTypeToolStripMenuItem, Me.DeleteFeeTypeToolStripMenuItem})
        Me.cmTypes.Name = "cmTypes"
        Me.cmTypes.Size = New System.Drawing.Size(136, 70)
        '
        'AddFeeTypeToolStripMenuItem
        '
        Me.AddFeeTypeToolStripMenuItem.Name = "AddFeeTypeToolStripMenuItem"
        Me.AddFeeTypeToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.AddFeeTypeToolStripMenuItem.Text = "Add Type"
        '
        'EditFeeTypeToolStripMenuItem
        '
        Me.EditFeeTypeToolStripMenuItem.Name = "EditFeeTypeToolStripMenuItem"
        Me.EditFeeTypeToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.EditFeeTypeToolStripMenuItem.Text = "Edit Type"
        '
        'DeleteFeeTypeToolStripMenuItem
        '
        Me.DeleteFeeTypeToolStripMenuItem.Name = "DeleteFeeTypeToolStripMenuItem"
        Me.DeleteFeeTypeToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.DeleteFeeTypeToolStripMenuItem.Text = "Delete Type"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(9, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Architectural Types"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageIndex = 3
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(379, 299)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 43
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList1.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(4, "OptionsHS.bmp")
        '
        'pnlFeeTypes
        '
        Me.pnlFeeTypes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlFeeTypes.Controls.Add(Me.lstFeeTypes)
        Me.pnlFeeTypes.Controls.Add(Me.tsMainContainer)
        Me.pnlFeeTypes.Location = New System.Drawing.Point(12, 27)
        Me.pnlFeeTypes.Name = "pnlFeeTypes"
        Me.pnlFeeTypes.Size = New System.Drawing.Size(441, 266)
        Me.pnlFeeTypes.TabIndex = 47
        '
        'tsMainContainer
        '
        Me.tsMainContainer.CausesValidation = False
        Me.tsMainContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsMainContainer.Location = New System.Drawing.Point(2, 234)
        Me.tsMainContainer.Name = "tsMainContainer"
        Me.tsMainContainer.Size = New System.Drawing.Size(437, 30)
        Me.tsMainContainer.Text = "StandaloneBarDockControl1"
        '
        'barMain
        '
        Me.barMain.AllowShowToolbarsPopup = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsMain})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.DockControls.Add(Me.tsMainContainer)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbAdd, Me.tsbEdit, Me.tsbDelete})
        Me.barMain.MaxItemId = 3
        '
        'tsMain
        '
        Me.tsMain.BarName = "Tools"
        Me.tsMain.DockCol = 0
        Me.tsMain.DockRow = 0
        Me.tsMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbAdd), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete)})
        Me.tsMain.OptionsBar.AllowQuickCustomization = False
        Me.tsMain.OptionsBar.DisableClose = True
        Me.tsMain.OptionsBar.DisableCustomization = True
        Me.tsMain.OptionsBar.DrawDragBorder = False
        Me.tsMain.OptionsBar.UseWholeRow = True
        Me.tsMain.StandaloneBarDockControl = Me.tsMainContainer
        Me.tsMain.Text = "Tools"
        '
        'tsbAdd
        '
        Me.tsbAdd.Caption = "Add"
        Me.tsbAdd.Id = 0
        Me.tsbAdd.ImageUri.Uri = "AddItem"
        Me.tsbAdd.Name = "tsbAdd"
        '
        'tsbEdit
        '
        Me.tsbEdit.Caption = "Edit"
        Me.tsbEdit.Id = 1
        Me.tsbEdit.ImageUri.Uri = "Edit"
        Me.tsbEdit.Name = "tsbEdit"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete"
        Me.tsbDelete.Id = 2
        Me.tsbDelete.ImageUri.Uri = "Delete"
        Me.tsbDelete.Name = "tsbDelete"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(465, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 338)
        Me.barDockControlBottom.Size = New System.Drawing.Size(465, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 338)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(465, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 338)
        '
        'frmArchitecturalTypes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(465, 338)
        Me.Controls.Add(Me.pnlFeeTypes)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmArchitecturalTypes"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Architectural Types"
        CType(Me.lstFeeTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmTypes.ResumeLayout(False)
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlFeeTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFeeTypes.ResumeLayout(False)
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents lstFeeTypes As ControlsLib.TGListBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents btnClose As ControlsLib.DJButton
    Private WithEvents cmTypes As System.Windows.Forms.ContextMenuStrip
    Private WithEvents AddFeeTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents EditFeeTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents DeleteFeeTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents pnlFeeTypes As DevExpress.XtraEditors.PanelControl
    Private WithEvents tsMainContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Private WithEvents barMain As DevExpress.XtraBars.BarManager
    Private WithEvents tsMain As DevExpress.XtraBars.Bar
    Private WithEvents tsbAdd As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbEdit As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    Private WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
End Class
