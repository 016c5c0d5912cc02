''' <summary>
''' Shows a dialog where the user picks a report date range and, for each of the maintenance,
''' violations and architectural groups, whether dates count from the created date or the last
''' status date. The constructor can hide the date range group, then sets the defaults through the
''' same properties callers use. The option properties read and write the radio buttons directly, so
''' the controls are the only stored state. Callers read the properties after the dialog returns OK.
''' The OK handler rejects a range whose end is before its start.
''' </summary>
Public Class frmBoardPacketReportOptions
    Public Sub New(Optional showDateRange As Boolean = True)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        Me.grpDateRange.Visible = showDateRange

        'Adjust form when Date Range is not visible
        If Not showDateRange Then
            ' With the date group hidden, the remaining groups are restacked from the top with
            ' 8-pixel gaps, and the buttons are placed 16 pixels below the last group. The form
            ' height is then cut to end 12 pixels below the buttons.
            Me.grpMaintenance.Top = 12
            Me.grpViolations.Top = Me.grpMaintenance.Bottom + 8
            Me.grpArchitectural.Top = Me.grpViolations.Bottom + 8
            Me.btnOK.Top = Me.grpArchitectural.Bottom + 16
            Me.btnCancel.Top = Me.btnOK.Top
            Me.ClientSize = New Size(Me.ClientSize.Width, Me.btnOK.Bottom + 12)
        End If

        'Default date range - start of previous month, through end of previous month
        Me.dtpFrom.Value = New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1, 0, 0, 0).AddMonths(-1)
        Me.dtpTo.Value = New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1, 0, 0, 0).AddMinutes(-1)

        'Default to Created Date for all date options
        Me.MaintenanceDateFromOption = ViewerSettings.DateFromOptions.CreatedDate
        Me.ViolationsDateFromOption = ViewerSettings.DateFromOptions.CreatedDate
        Me.ArchitecturalDateFromOption = ViewerSettings.DateFromOptions.CreatedDate

    End Sub

    Public ReadOnly Property StartDate As DateTime
        Get
            Return Me.dtpFrom.Value
        End Get
    End Property

    Public ReadOnly Property EndDate As DateTime
        Get
            Return Me.dtpTo.Value
        End Get
    End Property

    Public Property MaintenanceDateFromOption As ViewerSettings.DateFromOptions
        Get
            ' Only a checked Latest button yields LastStatusDate; any other state of the buttons
            ' reads back as CreatedDate.
            If Me.rbMaintenanceLatest.Checked Then Return ViewerSettings.DateFromOptions.LastStatusDate
            Return ViewerSettings.DateFromOptions.CreatedDate
        End Get
        Set(value As ViewerSettings.DateFromOptions)
            ' Both buttons are set explicitly so that exactly one ends up checked. Any value other
            ' than LastStatusDate selects Created.
            Me.rbMaintenanceLatest.Checked = value = ViewerSettings.DateFromOptions.LastStatusDate
            Me.rbMaintenanceCreated.Checked = Not Me.rbMaintenanceLatest.Checked
        End Set
    End Property

    Public Property ViolationsDateFromOption As ViewerSettings.DateFromOptions
        Get
            If Me.rbViolationsLatest.Checked Then Return ViewerSettings.DateFromOptions.LastStatusDate
            Return ViewerSettings.DateFromOptions.CreatedDate
        End Get
        Set(value As ViewerSettings.DateFromOptions)
            Me.rbViolationsLatest.Checked = value = ViewerSettings.DateFromOptions.LastStatusDate
            Me.rbViolationsCreated.Checked = Not Me.rbViolationsLatest.Checked
        End Set
    End Property

    Public Property ArchitecturalDateFromOption As ViewerSettings.DateFromOptions
        Get
            If Me.rbArchitecturalLatest.Checked Then Return ViewerSettings.DateFromOptions.LastStatusDate
            Return ViewerSettings.DateFromOptions.CreatedDate
        End Get
        Set(value As ViewerSettings.DateFromOptions)
            Me.rbArchitecturalLatest.Checked = value = ViewerSettings.DateFromOptions.LastStatusDate
            Me.rbArchitecturalCreated.Checked = Not Me.rbArchitecturalLatest.Checked
        End Set
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' This check runs even when the date group is hidden. The hidden pickers keep their
        ' previous-month defaults, which always pass it. Only the passing branch sets DialogResult
        ' to OK.
        If Me.EndDate < Me.StartDate Then
            MsgBox("The end date selected is prior to the begin date selected. Please adjust and try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmBoardPacketReportOptions_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' The gradient fills the whole client area on every repaint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
