<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPDFReportViewer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPDFReportViewer))
        Me.components = New System.ComponentModel.Container()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEmail = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPostToWeb = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrevious = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbNext = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.SplitContainerControl1 = New System.Windows.Forms.SplitContainer()
        Me.tvMain = New kwExplorerTreeview.ExpTreeview()
        Me.wbMain = New Microsoft.Web.WebView2.WinForms.WebView2()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.Panel1.SuspendLayout()
        Me.SplitContainerControl1.Panel2.SuspendLayout()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.wbMain, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbPrint, Me.tsbEmail, Me.tsbPostToWeb, Me.tsbDelete, Me.tsbPrevious, Me.tsbNext})
        Me.BarManager1.MaxItemId = 12
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEmail), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPostToWeb), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrevious), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNext)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbPrint
        '
        Me.tsbPrint.Caption = "Print"
        Me.tsbPrint.Glyph = CType(resources.GetObject("tsbPrint.Glyph"), System.Drawing.Image)
        Me.tsbPrint.Id = 1
        Me.tsbPrint.LargeGlyph = CType(resources.GetObject("tsbPrint.LargeGlyph"), System.Drawing.Image)
        Me.tsbPrint.Name = "tsbPrint"
        '
        'tsbEmail
        '
        Me.tsbEmail.Caption = "Send Email"
        Me.tsbEmail.Glyph = CType(resources.GetObject("tsbEmail.Glyph"), System.Drawing.Image)
        Me.tsbEmail.Id = 2
        Me.tsbEmail.LargeGlyph = CType(resources.GetObject("tsbEmail.LargeGlyph"), System.Drawing.Image)
        Me.tsbEmail.Name = "tsbEmail"
        '
        'tsbPostToWeb
        '
        Me.tsbPostToWeb.Caption = "Post to Web"
        Me.tsbPostToWeb.Enabled = False
        Me.tsbPostToWeb.Glyph = CType(resources.GetObject("tsbPostToWeb.Glyph"), System.Drawing.Image)
        Me.tsbPostToWeb.Id = 3
        Me.tsbPostToWeb.LargeGlyph = CType(resources.GetObject("tsbPostToWeb.LargeGlyph"), System.Drawing.Image)
        Me.tsbPostToWeb.Name = "tsbPostToWeb"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete"
        Me.tsbDelete.Glyph = CType(resources.GetObject("tsbDelete.Glyph"), System.Drawing.Image)
        Me.tsbDelete.Id = 4
        Me.tsbDelete.LargeGlyph = CType(resources.GetObject("tsbDelete.LargeGlyph"), System.Drawing.Image)
        Me.tsbDelete.Name = "tsbDelete"
        '
        'tsbPrevious
        '
        Me.tsbPrevious.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbPrevious.Caption = "Previous"
        Me.tsbPrevious.Glyph = CType(resources.GetObject("tsbPrevious.Glyph"), System.Drawing.Image)
        Me.tsbPrevious.Id = 5
        Me.tsbPrevious.LargeGlyph = CType(resources.GetObject("tsbPrevious.LargeGlyph"), System.Drawing.Image)
        Me.tsbPrevious.Name = "tsbPrevious"
        '
        'tsbNext
        '
        Me.tsbNext.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbNext.Caption = "Next"
        Me.tsbNext.Glyph = CType(resources.GetObject("tsbNext.Glyph"), System.Drawing.Image)
        Me.tsbNext.Id = 6
        Me.tsbNext.LargeGlyph = CType(resources.GetObject("tsbNext.LargeGlyph"), System.Drawing.Image)
        Me.tsbNext.Name = "tsbNext"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(871, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 662)
        Me.barDockControlBottom.Size = New System.Drawing.Size(871, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 631)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(871, 31)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 631)
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 31)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.tvMain)
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.wbMain)
        Me.SplitContainerControl1.Size = New System.Drawing.Size(871, 631)
        Me.SplitContainerControl1.SplitterDistance = 281
        Me.SplitContainerControl1.TabIndex = 7
        '
        'tvMain
        '
        Me.tvMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvMain.HideSelection = False
        Me.tvMain.Location = New System.Drawing.Point(0, 0)
        Me.tvMain.Name = "tvMain"
        Me.tvMain.Size = New System.Drawing.Size(281, 631)
        Me.tvMain.TabIndex = 1
        '
        'lblTestFallback
        '
        Me.lblTestFallback = New System.Windows.Forms.Label()
        Me.lblTestFallback.Text = "WINFORMS IS ALIVE"
        Me.lblTestFallback.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTestFallback.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTestFallback.Font = New System.Drawing.Font("Arial", 48, System.Drawing.FontStyle.Bold)
        Me.lblTestFallback.BackColor = System.Drawing.Color.Red
        Me.lblTestFallback.ForeColor = System.Drawing.Color.White
        '
        'wbMain
        '
        Me.wbMain.CreationProperties = Nothing
        Me.wbMain.DefaultBackgroundColor = System.Drawing.Color.White
        Me.wbMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbMain.Location = New System.Drawing.Point(0, 0)
        Me.wbMain.Name = "wbMain"
        Me.wbMain.Size = New System.Drawing.Size(871, 631)
        Me.wbMain.TabIndex = 8
        Me.wbMain.ZoomFactor = 1.0R
        '
        'frmPDFReportViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(871, 662)
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPDFReportViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PDF Report Viewer"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.Panel1.ResumeLayout(False)
        Me.SplitContainerControl1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.wbMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEmail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPostToWeb As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrevious As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbNext As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents SplitContainerControl1 As System.Windows.Forms.SplitContainer
    Public WithEvents tvMain As kwExplorerTreeview.ExpTreeview
    Friend WithEvents lblTestFallback As System.Windows.Forms.Label
    Friend WithEvents wbMain As Microsoft.Web.WebView2.WinForms.WebView2
End Class
