' Designer-generated part of a user control that lists alerts in a grid, with a standalone toolbar
' docked below it, a row context menu, a tray icon with its own menu, a popup alerter and three
' timers. Dispose frees every component that InitializeComponent registered in the components
' container. Within InitializeComponent, BeginInit/EndInit and SuspendLayout/ResumeLayout bracket
' the property settings so the grid, the bar manager and the layout apply them in one pass. The
' class also declares the events it exposes to subscribers and the fields for loaded alerts, popup
' settings, an icon, a history form and new rows.
Imports CommonObjects.Alerts
Imports DevExpress.XtraBars.Alerter
Imports CaliberData.caRow
Imports DevExpress.Utils
Imports System.ComponentModel
Imports CaliberData.LegacyInvoice
Imports ControlsLib
Imports Caliber.Common

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmAlerts
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl1 overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from finalization, where other managed
            ' objects must not be touched. The components field is Nothing if InitializeComponent
            ' never ran.
            If disposing AndAlso components IsNot Nothing Then
                ' The container owns both menus, the image list, the tray icon, the alerter, the
                ' bar manager and all three timers, since each was created with Me.components.
                components.Dispose()
            End If
        Finally
            ' This runs in Finally so the base control is still disposed and its handle released
            ' even if disposing the components throws.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAlerts))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.updateAlerts = New System.Windows.Forms.Timer(Me.components)
        Me.dgAlerts = New ControlsLib.DJDataGridView()
        Me.colConfirmed = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colAlertDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAlertText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mniViewReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniReminder = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrNewRow = New System.Windows.Forms.Timer(Me.components)
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.imglLocks = New System.Windows.Forms.ImageList(Me.components)
        Me.alertNotify = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.notifyMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.notifyTimer = New System.Windows.Forms.Timer(Me.components)
        Me.AlertControl1 = New DevExpress.XtraBars.Alerter.AlertControl(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsMain = New DevExpress.XtraBars.Bar()
        Me.tsbHandleSelectedDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbRefreshDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbAlertHistoryDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrintDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsMainContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        CType(Me.dgAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'updateAlerts
        '
        '
        'dgAlerts
        '
        Me.dgAlerts.AllowGridPopupMenu = True
        Me.dgAlerts.AllowUserToAddRows = False
        Me.dgAlerts.AllowUserToDeleteRows = False
        Me.dgAlerts.AllowUserToEditRows = False
        Me.dgAlerts.AllowUserToOrderColumns = False
        Me.dgAlerts.AllowUserToResizeColumns = False
        Me.dgAlerts.AllowUserToResizeRows = False
        Me.dgAlerts.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgAlerts.AutoSelectFirstRow = True
        Me.dgAlerts.AutoSizeColumnsMode = Nothing
        Me.dgAlerts.BackGroundColor = System.Drawing.Color.Empty
        Me.dgAlerts.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgAlerts.Cells = Nothing
        Me.dgAlerts.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgAlerts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgAlerts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colConfirmed, Me.colAlertDate, Me.colTime, Me.colAlertText, Me.colFill})
        Me.dgAlerts.CurrentCell = Nothing
        Me.dgAlerts.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgAlerts.CustomDraw = False
        Me.dgAlerts.CustomSort = False
        Me.dgAlerts.DisableColumnChanging = False
        Me.dgAlerts.DisableReorder = False
        Me.dgAlerts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAlerts.ExtraViewSettingsString = ""
        Me.dgAlerts.Location = New System.Drawing.Point(0, 0)
        Me.dgAlerts.MultiSelect = False
        Me.dgAlerts.Name = "dgAlerts"
        Me.dgAlerts.ReadOnly = False
        Me.dgAlerts.RowHeadersVisible = False
        Me.dgAlerts.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgAlerts.Rows = CType(resources.GetObject("dgAlerts.Rows"), System.Collections.ArrayList)
        Me.dgAlerts.RowsDefaultCellStyle = Nothing
        Me.dgAlerts.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgAlerts.SelectionMode = True
        Me.dgAlerts.ShowEditingIcon = False
        Me.dgAlerts.Size = New System.Drawing.Size(545, 144)
        Me.dgAlerts.TabIndex = 1
        Me.dgAlerts.ViewSettingsFolderName = "Caliber"
        '
        'colConfirmed
        '
        Me.colConfirmed.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colConfirmed.HeaderText = "Check"
        Me.colConfirmed.MinimumWidth = 22
        Me.colConfirmed.Name = "colConfirmed"
        Me.colConfirmed.Width = 22
        '
        'colAlertDate
        '
        Me.colAlertDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Format = "d"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.colAlertDate.DefaultCellStyle = DataGridViewCellStyle1
        Me.colAlertDate.HeaderText = "Alert Date"
        Me.colAlertDate.Name = "colAlertDate"
        Me.colAlertDate.ReadOnly = True
        '
        'colTime
        '
        Me.colTime.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Format = "t"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.colTime.DefaultCellStyle = DataGridViewCellStyle2
        Me.colTime.HeaderText = "Alert Time"
        Me.colTime.Name = "colTime"
        Me.colTime.ReadOnly = True
        '
        'colAlertText
        '
        Me.colAlertText.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAlertText.HeaderText = "Alert"
        Me.colAlertText.Name = "colAlertText"
        Me.colAlertText.ReadOnly = True
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniViewReport, Me.mniReminder})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(165, 48)
        '
        'mniViewReport
        '
        Me.mniViewReport.Name = "mniViewReport"
        Me.mniViewReport.Size = New System.Drawing.Size(164, 22)
        Me.mniViewReport.Text = "View Report"
        '
        'mniReminder
        '
        Me.mniReminder.Name = "mniReminder"
        Me.mniReminder.Size = New System.Drawing.Size(164, 22)
        Me.mniReminder.Text = "Remind Me Later"
        '
        'tmrNewRow
        '
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 1)
        Me.barDockControlBottom.Manager = Nothing
        Me.barDockControlBottom.Size = New System.Drawing.Size(545, 0)
        '
        'imglLocks
        '
        Me.imglLocks.ImageStream = CType(resources.GetObject("imglLocks.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglLocks.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.imglLocks.Images.SetKeyName(0, "Unlock.bmp")
        Me.imglLocks.Images.SetKeyName(1, "Lock.bmp")
        '
        'alertNotify
        '
        Me.alertNotify.ContextMenuStrip = Me.notifyMenu
        Me.alertNotify.Icon = CType(resources.GetObject("alertNotify.Icon"), System.Drawing.Icon)
        Me.alertNotify.Text = "Caliber Alerts"
        '
        'notifyMenu
        '
        Me.notifyMenu.Name = "notifyMenu"
        Me.notifyMenu.Size = New System.Drawing.Size(61, 4)
        '
        'notifyTimer
        '
        Me.notifyTimer.Enabled = True
        Me.notifyTimer.Interval = 20000
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Nothing
        Me.barDockControlTop.Size = New System.Drawing.Size(545, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Nothing
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 174)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(545, 0)
        Me.barDockControlRight.Manager = Nothing
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 174)
        '
        'barMain
        '
        Me.barMain.AllowShowToolbarsPopup = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsMain})
        Me.barMain.DockControls.Add(Me.tsMainContainer)
        Me.barMain.DockControls.Add(Me.BarDockControl1)
        Me.barMain.DockControls.Add(Me.BarDockControl2)
        Me.barMain.DockControls.Add(Me.BarDockControl3)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbHandleSelectedDX, Me.tsbRefreshDX, Me.tsbAlertHistoryDX, Me.tsbPrintDX})
        Me.barMain.MaxItemId = 5
        '
        'tsMain
        '
        Me.tsMain.BarName = "Tools"
        Me.tsMain.DockCol = 0
        Me.tsMain.DockRow = 0
        Me.tsMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbHandleSelectedDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbRefreshDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbAlertHistoryDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrintDX)})
        Me.tsMain.OptionsBar.AllowQuickCustomization = False
        Me.tsMain.OptionsBar.DisableClose = True
        Me.tsMain.OptionsBar.DisableCustomization = True
        Me.tsMain.OptionsBar.DrawDragBorder = False
        Me.tsMain.OptionsBar.UseWholeRow = True
        Me.tsMain.StandaloneBarDockControl = Me.tsMainContainer
        Me.tsMain.Text = "Tools"
        '
        'tsbHandleSelectedDX
        '
        Me.tsbHandleSelectedDX.Caption = "Clear Selected"
        Me.tsbHandleSelectedDX.Id = 0
        Me.tsbHandleSelectedDX.ImageOptions.ImageUri.Uri = "Undo"
        Me.tsbHandleSelectedDX.Name = "tsbHandleSelectedDX"
        '
        'tsbRefreshDX
        '
        Me.tsbRefreshDX.Caption = "Refresh Alerts"
        Me.tsbRefreshDX.Id = 1
        Me.tsbRefreshDX.ImageOptions.ImageUri.Uri = "Refresh"
        Me.tsbRefreshDX.Name = "tsbRefreshDX"
        '
        'tsbAlertHistoryDX
        '
        Me.tsbAlertHistoryDX.Caption = "Alert History"
        Me.tsbAlertHistoryDX.Id = 2
        Me.tsbAlertHistoryDX.ImageOptions.ImageUri.Uri = "Today"
        Me.tsbAlertHistoryDX.Name = "tsbAlertHistoryDX"
        '
        'tsbPrintDX
        '
        Me.tsbPrintDX.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbPrintDX.Caption = "Print"
        Me.tsbPrintDX.Id = 4
        Me.tsbPrintDX.ImageOptions.ImageUri.Uri = "Print"
        Me.tsbPrintDX.Name = "tsbPrintDX"
        '
        'tsMainContainer
        '
        Me.tsMainContainer.CausesValidation = False
        Me.tsMainContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsMainContainer.Location = New System.Drawing.Point(0, 144)
        Me.tsMainContainer.Manager = Me.barMain
        Me.tsMainContainer.Name = "tsMainContainer"
        Me.tsMainContainer.Size = New System.Drawing.Size(545, 30)
        Me.tsMainContainer.Text = "StandaloneBarDockControl1"
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 174)
        Me.BarDockControl1.Manager = Me.barMain
        Me.BarDockControl1.Size = New System.Drawing.Size(545, 0)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl2.Manager = Me.barMain
        Me.BarDockControl2.Size = New System.Drawing.Size(0, 174)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl3.Location = New System.Drawing.Point(545, 0)
        Me.BarDockControl3.Manager = Me.barMain
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 174)
        '
        'frmAlerts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.Controls.Add(Me.dgAlerts)
        Me.Controls.Add(Me.tsMainContainer)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Controls.Add(Me.BarDockControl2)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Name = "frmAlerts"
        Me.Size = New System.Drawing.Size(545, 174)
        CType(Me.dgAlerts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these fields. Assigning a new object to a field
    ''' moves its handlers to that object and detaches them from the old one.
    ''' </summary>
    Private WithEvents imglLocks As System.Windows.Forms.ImageList
    ''' <summary>
    ''' No Interval or Enabled is set, so this timer starts disabled with the default 100 ms
    ''' interval.
    ''' </summary>
    Friend WithEvents updateAlerts As System.Windows.Forms.Timer
    ''' <summary>
    ''' The grid is added to Controls before the toolbar container, so docking lays it out last. Its
    ''' Fill then takes the 545x144 area left above the 30-pixel toolbar.
    ''' </summary>
    Friend WithEvents dgAlerts As ControlsLib.DJDataGridView
    ''' <summary>
    ''' This timer also keeps its defaults: disabled, with a 100 ms interval.
    ''' </summary>
    Friend WithEvents tmrNewRow As System.Windows.Forms.Timer
    ''' <summary>
    ''' At 22 pixels wide, this is the only grid column not marked ReadOnly, so it is the one cell
    ''' users can toggle.
    ''' </summary>
    Friend WithEvents colConfirmed As System.Windows.Forms.DataGridViewCheckBoxColumn
    ''' <summary>
    ''' Format "d" shows the short date pattern of the current culture.
    ''' </summary>
    Friend WithEvents colAlertDate As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Format "t" shows the short time pattern of the current culture.
    ''' </summary>
    Friend WithEvents colTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAlertText As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' This empty column fills the leftover width so the other columns can size to their contents.
    ''' </summary>
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mniViewReport As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Visible is never set here, so the tray icon stays hidden until something enables it.
    ''' </summary>
    Friend WithEvents alertNotify As System.Windows.Forms.NotifyIcon
    Friend WithEvents notifyMenu As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' Enabled with a 20000 ms interval, this timer ticks every 20 seconds from initialization.
    ''' </summary>
    Friend WithEvents notifyTimer As System.Windows.Forms.Timer
    Friend WithEvents mniReminder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlertControl1 As DevExpress.XtraBars.Alerter.AlertControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    ''' <summary>
    ''' The manager holds item Ids 0, 1, 2 and 4. MaxItemId is 5, above the highest of these, so a
    ''' new item gets an Id that doesn't collide.
    ''' </summary>
    Friend WithEvents barMain As DevExpress.XtraBars.BarManager
    Friend WithEvents tsMain As DevExpress.XtraBars.Bar
    ''' <summary>
    ''' This control hosts the standalone Tools bar and is docked to the bottom at 30 pixels high.
    ''' </summary>
    Friend WithEvents tsMainContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tsbHandleSelectedDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbRefreshDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbAlertHistoryDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrintDX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl

#Region "Members"
    ''' <summary>
    ''' There is no initializer, so this stays Nothing until it is assigned.
    ''' </summary>
    Private mLoadedAlerts As List(Of Alert)
    Private mPopupSettings As PopupSettings

    Private mIcon As System.Drawing.Icon

    ''' <summary>
    ''' This stays Nothing until a history form is created.
    ''' </summary>
    Private frmHistory As frmAltHistory

#End Region

#Region "Events"

    ''' <summary>
    ''' Each of these events goes to whatever has subscribed. If nothing has subscribed, RaiseEvent
    ''' does nothing.
    ''' </summary>
    Public Event OpenReminder As OpenReminderEventHandler
    Public Event OpenARReturnedItemWizard As OpenARReturnedItemWizardEventHandler
    Public Event OpenClientContact As OpenClientContactEventHandler
    Public Event OpenChangeOfOwnerWizard As OpenChangeOfOwnerWizardEventHandler
    Public Event AutoLockboxMismatch As AutoLockboxMismatchEventHandler
    Public Event AutoLockboxFailed As AutoLockboxFailedEventHandler
    Public Event AutoLockboxZeroAmount As AutoLockboxZeroAmountEventHandler
    Public Event AutoLockboxMissingLockboxCode As AutoLockboxMissingLockboxCodeEventHandler
    Public Event OpenARTransaction As OpenARTransactionEventHandler
    Public Event RemovePaymentGatewayProperty As RemovePaymentGatewayPropertyEventHandler
    Public Event OpenUnit As OpenUnitEventHandler
    Public Event OpenArchitecturalItem As OpenArchitecturalItemEventHandler
    Public Event OpenViolation As OpenViolationEventHandler

#End Region

    ''' <summary>
    ''' This stays Nothing until it is assigned.
    ''' </summary>
    Private mNewRows As ArrayList

End Class
