<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucPostingCodes
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucPostingCodes))
        Me.components = New System.ComponentModel.Container()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbImport = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbUp = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDown = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbSetApplicationPrecedence = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbClose = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.gcMain = New DevExpress.XtraGrid.GridControl()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblProgress = New ControlsLib.DJProgressLabel()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbImport, Me.tsbNew, Me.tsbEdit, Me.tsbDelete, Me.tsbUp, Me.tsbDown, Me.tsbSetApplicationPrecedence, Me.tsbClose})
        Me.BarManager1.MaxItemId = 7
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbImport), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNew), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbUp), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDown), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbSetApplicationPrecedence), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbClose)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbImport
        '
        Me.tsbImport.Caption = "Import Posting Codes"
        Me.tsbImport.Id = 0
        Me.tsbImport.ImageOptions.ImageUri.Uri = "CustomizeGrid;Size16x16"
        Me.tsbImport.Name = "tsbImport"
        '
        'tsbNew
        '
        Me.tsbNew.Caption = "Add New Posting Code"
        Me.tsbNew.Id = 1
        Me.tsbNew.ImageOptions.Image = CType(resources.GetObject("tsbNew.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbNew.ImageOptions.LargeImage = CType(resources.GetObject("tsbNew.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbNew.Name = "tsbNew"
        '
        'tsbEdit
        '
        Me.tsbEdit.Caption = "Edit Posting Code"
        Me.tsbEdit.Id = 2
        Me.tsbEdit.ImageOptions.Image = CType(resources.GetObject("tsbEdit.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbEdit.ImageOptions.LargeImage = CType(resources.GetObject("tsbEdit.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbEdit.Name = "tsbEdit"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete Posting Code"
        Me.tsbDelete.Id = 3
        Me.tsbDelete.ImageOptions.Image = CType(resources.GetObject("tsbDelete.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageOptions.LargeImage = CType(resources.GetObject("tsbDelete.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbDelete.Name = "tsbDelete"
        '
        'tsbUp
        '
        Me.tsbUp.Caption = "Move Up"
        Me.tsbUp.Id = 4
        Me.tsbUp.ImageOptions.Image = CType(resources.GetObject("tsbUp.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbUp.ImageOptions.LargeImage = CType(resources.GetObject("tsbUp.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbUp.Name = "tsbUp"
        '
        'tsbDown
        '
        Me.tsbDown.Caption = "Move Down"
        Me.tsbDown.Id = 5
        Me.tsbDown.ImageOptions.Image = CType(resources.GetObject("tsbDown.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbDown.ImageOptions.LargeImage = CType(resources.GetObject("tsbDown.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbDown.Name = "tsbDown"
        '
        'tsbSetApplicationPrecedence
        '
        Me.tsbSetApplicationPrecedence.Caption = "Set Payment Application Precedence"
        Me.tsbSetApplicationPrecedence.Id = 6
        Me.tsbSetApplicationPrecedence.ImageOptions.Image = CType(resources.GetObject("tsbSetApplicationPrecedence.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbSetApplicationPrecedence.ImageOptions.LargeImage = CType(resources.GetObject("tsbSetApplicationPrecedence.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbSetApplicationPrecedence.Name = "tsbSetApplicationPrecedence"
        '
        'tsbClose
        '
        Me.tsbClose.Caption = "Close"
        Me.tsbClose.Id = 7
        Me.tsbClose.ImageOptions.Image = CType(resources.GetObject("tsbClose.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbClose.ImageOptions.LargeImage = CType(resources.GetObject("tsbClose.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(543, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 346)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(543, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 315)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(543, 31)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 315)
        '
        'gcMain
        '
        Me.gcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMain.Location = New System.Drawing.Point(0, 31)
        Me.gcMain.MainView = Me.gvMain
        Me.gcMain.MenuManager = Me.BarManager1
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(543, 315)
        Me.gcMain.TabIndex = 96
        Me.gcMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        '
        'gvMain
        '
        Me.gvMain.GridControl = Me.gcMain
        Me.gvMain.Name = "gvMain"
        Me.gvMain.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
        Me.gvMain.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
        Me.gvMain.OptionsBehavior.Editable = False
        Me.gvMain.OptionsBehavior.ReadOnly = True
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvMain.OptionsView.EnableAppearanceOddRow = True
        Me.gvMain.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.OptionsView.ShowIndicator = False
        Me.gvMain.RowHeight = 22
        '
        'lblProgress
        '
        Me.lblProgress.Appearance.BackColor = System.Drawing.Color.White
        Me.lblProgress.Appearance.Options.UseBackColor = True
        Me.lblProgress.Location = New System.Drawing.Point(183, 152)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(177, 42)
        Me.lblProgress.TabIndex = 102
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblProgress.Visible = False
        '
        'ucPostingCodes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.gcMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "ucPostingCodes"
        Me.Size = New System.Drawing.Size(543, 346)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbImport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbUp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDown As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbSetApplicationPrecedence As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents gcMain As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents lblProgress As ControlsLib.DJProgressLabel

End Class
