<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBilling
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBilling))
        Me.dgMain = New ControlsLib.BMDataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemoveEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.gvmain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.btnPost = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkAutoApply = New ControlsLib.TGCheckBox()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.bbiSOrt = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiSaveSession = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiRestoreSession = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPrintList = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiSettings = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.bbiPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.lblBatchCount = New DevExpress.XtraEditors.LabelControl()
        Me.lblBatchTotal = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.bwPostEntries = New System.ComponentModel.BackgroundWorker()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.gvmain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoApply, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoApply.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgMain
        '
        Me.dgMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgMain.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dgMain.ExtraViewSettingsString = ""
        Me.dgMain.Location = New System.Drawing.Point(0, 29)
        Me.dgMain.MainView = Me.gvmain
        Me.dgMain.ManualLoading = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.Size = New System.Drawing.Size(1184, 504)
        Me.dgMain.TabIndex = 0
        Me.dgMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvmain})
        Me.dgMain.ViewSettingsFolderName = "Caliber"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveEntryToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(148, 26)
        '
        'RemoveEntryToolStripMenuItem
        '
        Me.RemoveEntryToolStripMenuItem.Name = "RemoveEntryToolStripMenuItem"
        Me.RemoveEntryToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.RemoveEntryToolStripMenuItem.Text = "Remove Entry"
        '
        'gvmain
        '
        Me.gvmain.GridControl = Me.dgMain
        Me.gvmain.Name = "gvmain"
        Me.gvmain.OptionsBehavior.AlignGroupSummaryInGroupRow = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvmain.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvmain.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvmain.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvmain.OptionsEditForm.ActionOnModifiedRowChange = CType(1, DevExpress.XtraGrid.Views.Grid.EditFormModifiedAction)
        Me.gvmain.OptionsFilter.AllowFilterEditor = False
        Me.gvmain.OptionsFind.AllowFindPanel = False
        Me.gvmain.OptionsFind.ShowClearButton = False
        Me.gvmain.OptionsFind.ShowCloseButton = False
        Me.gvmain.OptionsFind.ShowFindButton = False
        Me.gvmain.OptionsNavigation.AutoFocusNewRow = True
        Me.gvmain.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvmain.OptionsView.EnableAppearanceOddRow = True
        Me.gvmain.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.gvmain.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.gvmain.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.gvmain.OptionsView.ShowGroupPanel = False
        Me.gvmain.RowHeight = 22
        '
        'btnPost
        '
        Me.btnPost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPost.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPost.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.ImageKey = ""
        Me.btnPost.ImageOptions.ImageIndex = 3
        Me.btnPost.ImageOptions.ImageList = Me.ImageList1
        Me.btnPost.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPost.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnPost.Location = New System.Drawing.Point(1022, 539)
        Me.btnPost.Name = "btnPost"
        Me.btnPost.Size = New System.Drawing.Size(74, 27)
        Me.btnPost.TabIndex = 14
        Me.btnPost.Text = " Post"
        Me.btnPost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPost.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "Properties.bmp")
        Me.ImageList1.Images.SetKeyName(5, "SortUp.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnCancel.Location = New System.Drawing.Point(1102, 539)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkAutoApply
        '
        Me.chkAutoApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAutoApply.AutoCheck = False
        Me.chkAutoApply.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoApply.Location = New System.Drawing.Point(12, 547)
        Me.chkAutoApply.Name = "chkAutoApply"
        Me.chkAutoApply.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoApply.Properties.Appearance.Options.UseBackColor = True
        Me.chkAutoApply.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAutoApply.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoApply.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAutoApply.Properties.AutoHeight = False
        Me.chkAutoApply.Properties.Caption = "Run Payment Applications After Posting Payments"
        Me.chkAutoApply.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoApply.Size = New System.Drawing.Size(281, 19)
        Me.chkAutoApply.TabIndex = 69
        Me.chkAutoApply.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoApply.UseVisualStyleBackColor = False
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiSOrt, Me.bbiSaveSession, Me.bbiRestoreSession, Me.bbiPrint, Me.bbiPrintList, Me.bbiSettings})
        Me.BarManager1.MaxItemId = 6
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiSOrt), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiSaveSession), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiRestoreSession), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPrintList), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiSettings)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'bbiSOrt
        '
        Me.bbiSOrt.Caption = "Adjust Sort Order"
        Me.bbiSOrt.Id = 0
        Me.bbiSOrt.ImageOptions.ImageUri.Uri = "SortAsc"
        Me.bbiSOrt.Name = "bbiSOrt"
        '
        'bbiSaveSession
        '
        Me.bbiSaveSession.Caption = "Save Session"
        Me.bbiSaveSession.Id = 1
        Me.bbiSaveSession.ImageOptions.ImageUri.Uri = "SaveAndNew"
        Me.bbiSaveSession.Name = "bbiSaveSession"
        '
        'bbiRestoreSession
        '
        Me.bbiRestoreSession.Caption = "Reopen Session"
        Me.bbiRestoreSession.Id = 2
        Me.bbiRestoreSession.ImageOptions.ImageUri.Uri = "Up"
        Me.bbiRestoreSession.Name = "bbiRestoreSession"
        '
        'bbiPrintList
        '
        Me.bbiPrintList.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiPrintList.Caption = "Print"
        Me.bbiPrintList.Id = 4
        Me.bbiPrintList.ImageOptions.ImageUri.Uri = "Print"
        Me.bbiPrintList.Name = "bbiPrintList"
        '
        'bbiSettings
        '
        Me.bbiSettings.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiSettings.Caption = "Settings"
        Me.bbiSettings.Id = 5
        Me.bbiSettings.ImageOptions.Image = CType(resources.GetObject("bbiSettings.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiSettings.ImageOptions.LargeImage = CType(resources.GetObject("bbiSettings.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiSettings.Name = "bbiSettings"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1184, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 573)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1184, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 542)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1184, 31)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 542)
        '
        'bbiPrint
        '
        Me.bbiPrint.Caption = "BarButtonItem4"
        Me.bbiPrint.Id = 3
        Me.bbiPrint.ImageOptions.ImageUri.Uri = "Print"
        Me.bbiPrint.Name = "bbiPrint"
        '
        'lblBatchCount
        '
        Me.lblBatchCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBatchCount.Location = New System.Drawing.Point(927, 537)
        Me.lblBatchCount.Name = "lblBatchCount"
        Me.lblBatchCount.Size = New System.Drawing.Size(6, 13)
        Me.lblBatchCount.TabIndex = 74
        Me.lblBatchCount.Text = "0"
        '
        'lblBatchTotal
        '
        Me.lblBatchTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBatchTotal.Location = New System.Drawing.Point(927, 556)
        Me.lblBatchTotal.Name = "lblBatchTotal"
        Me.lblBatchTotal.Size = New System.Drawing.Size(28, 13)
        Me.lblBatchTotal.TabIndex = 75
        Me.lblBatchTotal.Text = "$0.00"
        '
        'LabelControl3
        '
        Me.LabelControl3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl3.Location = New System.Drawing.Point(855, 556)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(58, 13)
        Me.LabelControl3.TabIndex = 77
        Me.LabelControl3.Text = "Batch Total:"
        '
        'LabelControl4
        '
        Me.LabelControl4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl4.Location = New System.Drawing.Point(855, 537)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(63, 13)
        Me.LabelControl4.TabIndex = 76
        Me.LabelControl4.Text = "Batch Count:"
        '
        'frmBilling
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1184, 573)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.lblBatchTotal)
        Me.Controls.Add(Me.lblBatchCount)
        Me.Controls.Add(Me.chkAutoApply)
        Me.Controls.Add(Me.btnPost)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBilling"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Billing Entry"
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.gvmain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoApply.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoApply, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgMain As ControlsLib.BMDataGridView
    Friend WithEvents gvmain As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnPost As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents chkAutoApply As ControlsLib.TGCheckBox
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents bbiSOrt As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiSaveSession As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiRestoreSession As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiPrintList As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblBatchTotal As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblBatchCount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents RemoveEntryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents bbiSettings As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bwPostEntries As System.ComponentModel.BackgroundWorker
End Class
