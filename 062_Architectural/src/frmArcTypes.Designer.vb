<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmArcTypes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArcTypes))
        Me.lstStatusTypes = New ControlsLib.TGListBox()
        Me.cmTypes = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mniAddType = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniEditType = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniDeleteType = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnClose = New ControlsLib.DJButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsMain = New DevExpress.XtraBars.Bar()
        Me.tsbAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsMainContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.pnlStatusTypes = New DevExpress.XtraEditors.PanelControl()
        CType(Me.lstStatusTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmTypes.SuspendLayout()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlStatusTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlStatusTypes.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstStatusTypes
        '
        Me.lstStatusTypes.ContextMenuStrip = Me.cmTypes
        Me.lstStatusTypes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstStatusTypes.FormattingEnabled = False
        Me.lstStatusTypes.Location = New System.Drawing.Point(2, 2)
        Me.lstStatusTypes.Name = "lstStatusTypes"
        Me.lstStatusTypes.Size = New System.Drawing.Size(376, 288)
        Me.lstStatusTypes.Sorted = True
        Me.lstStatusTypes.TabIndex = 0
        '
        'cmTypes
        '
        Me.cmTypes.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmTypes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniAddType, Me.mniEditType, Me.mniDeleteType})
        Me.cmTypes.Name = "cmTypes"
        Me.cmTypes.Size = New System.Drawing.Size(171, 70)
        '
        'mniAddType
        '
        Me.mniAddType.Name = "mniAddType"
        Me.mniAddType.Size = New System.Drawing.Size(170, 22)
        Me.mniAddType.Text = "Add Status Type"
        '
        'mniEditType
        '
        Me.mniEditType.Name = "mniEditType"
        Me.mniEditType.Size = New System.Drawing.Size(170, 22)
        Me.mniEditType.Text = "Edit Status Type"
        '
        'mniDeleteType
        '
        Me.mniDeleteType.Name = "mniDeleteType"
        Me.mniDeleteType.Size = New System.Drawing.Size(170, 22)
        Me.mniDeleteType.Text = "Delete Status Type"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageIndex = 3
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageList = Me.ImageList2
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(300, 5)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 43
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList2.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 322)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(380, 39)
        Me.Panel1.TabIndex = 47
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
        'tsMainContainer
        '
        Me.tsMainContainer.CausesValidation = False
        Me.tsMainContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsMainContainer.Location = New System.Drawing.Point(2, 290)
        Me.tsMainContainer.Name = "tsMainContainer"
        Me.tsMainContainer.Size = New System.Drawing.Size(376, 30)
        Me.tsMainContainer.Text = "StandaloneBarDockControl1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(380, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 361)
        Me.barDockControlBottom.Size = New System.Drawing.Size(380, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 361)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(380, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 361)
        '
        'pnlStatusTypes
        '
        Me.pnlStatusTypes.Controls.Add(Me.lstStatusTypes)
        Me.pnlStatusTypes.Controls.Add(Me.tsMainContainer)
        Me.pnlStatusTypes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlStatusTypes.Location = New System.Drawing.Point(0, 0)
        Me.pnlStatusTypes.Name = "pnlStatusTypes"
        Me.pnlStatusTypes.Size = New System.Drawing.Size(380, 322)
        Me.pnlStatusTypes.TabIndex = 52
        '
        'frmArcTypes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(380, 361)
        Me.Controls.Add(Me.pnlStatusTypes)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmArcTypes"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Architectural Statuses"
        CType(Me.lstStatusTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmTypes.ResumeLayout(False)
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlStatusTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlStatusTypes.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lstStatusTypes As ControlsLib.TGListBox
    Private WithEvents btnClose As ControlsLib.DJButton
    Private WithEvents cmTypes As System.Windows.Forms.ContextMenuStrip
    Private WithEvents mniAddType As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mniEditType As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mniDeleteType As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ImageList2 As System.Windows.Forms.ImageList
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents barMain As DevExpress.XtraBars.BarManager
    Private WithEvents tsMain As DevExpress.XtraBars.Bar
    Private WithEvents tsbAdd As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbEdit As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsMainContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Private WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Private WithEvents pnlStatusTypes As DevExpress.XtraEditors.PanelControl
End Class
