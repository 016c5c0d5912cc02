''' <summary>
''' Lets the user pick a date range and the record date it applies to, then exposes the choice as a
''' DateOption, a DateFromOption and concrete StartDate and EndDate bounds. The constructor stores
''' an optional ViewerSettings, and its viewer type sets mMode. Load uses mMode to word and show the
''' date-source radios, restores the saved selections from those settings, and only then clears
''' bIsLoading. After loading, any option or picker change enables Save, and Save or Cancel only set
''' DialogResult. Each read of StartDate or EndDate recomputes the bounds from whichever radio is
''' checked at that moment.
''' </summary>
Public Class frmDateFilter
    Public Sub New(ByVal vset As Common_Objects.ViewerSettings)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        vs = vset
        ' With no settings, mMode keeps its Violations default, so Load labels the form for
        ' violations and Paint uses the violations gradient.
        If IsNothing(vs) = False Then mMode = vs.ViewerType

    End Sub

    ''' <summary>
    ''' Viewer type that chooses the wording of the Created option, whether the last-action option
    ''' is shown, and the background gradient.
    ''' </summary>
    Dim mMode As Common_Objects.ViewerSettings.ViewerTypes = Common_Objects.ViewerSettings.ViewerTypes.Violations
    ''' <summary>
    ''' Computed range bounds start as today and change only in ComputeDates, which leaves them as
    ''' they were when All is selected.
    ''' </summary>
    Private dt_Start As Date = Date.Today
    Private dt_End As Date = Date.Today
    ''' <summary>
    ''' Stays True until Load has restored the saved selections, so the CheckedChanged events those
    ''' assignments raise do not enable Save.
    ''' </summary>
    Private bIsLoading As Boolean = True

    ''' <summary>
    ''' Exposes mMode, the same field that Load and Paint switch on; setting it after Load has run
    ''' affects only later painting.
    ''' </summary>
    Property FilterMode() As AlmeVo.Enums.PlatMapModes
        Get
            Return mMode
        End Get
        Set(ByVal Value As AlmeVo.Enums.PlatMapModes)
            mMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Tests the period radios in a fixed order and returns the first checked one; if none is
    ''' checked, the getter falls through and yields the enumeration's default value.
    ''' </summary>
    ReadOnly Property DateOption() As Common_Objects.ViewerSettings.DateOptions
        Get
            If rdAll.Checked Then
                Return Common_Objects.ViewerSettings.DateOptions.All
            ElseIf rdToday.Checked Then
                Return Common_Objects.ViewerSettings.DateOptions.Today
            ElseIf rdThisWeek.Checked Then
                Return Common_Objects.ViewerSettings.DateOptions.ThisWeek
            ElseIf rdThisMonth.Checked Then
                Return Common_Objects.ViewerSettings.DateOptions.ThisMonth
            ElseIf rdThisQuarter.Checked Then
                Return Common_Objects.ViewerSettings.DateOptions.ThisQuarter
            ElseIf rdThisYear.Checked Then
                Return Common_Objects.ViewerSettings.DateOptions.thisYear
            ElseIf rdYesterday.Checked Then
                Return Common_Objects.ViewerSettings.DateOptions.Yesterday
            ElseIf rdLastWeek.Checked Then
                Return Common_Objects.ViewerSettings.DateOptions.LastWeek
            ElseIf rdLastMonth.Checked Then
                Return Common_Objects.ViewerSettings.DateOptions.LastMonth
            ElseIf rdLastQuarter.Checked Then
                Return Common_Objects.ViewerSettings.DateOptions.LastQuarter
            ElseIf rdLastYear.Checked Then
                Return Common_Objects.ViewerSettings.DateOptions.LastYear
            ElseIf rdSince.Checked Then
                Return Common_Objects.ViewerSettings.DateOptions.Since
            ElseIf rdBetween.Checked Then
                Return Common_Objects.ViewerSettings.DateOptions.Between
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same pattern for the date-source radios, again yielding the enumeration's default when none
    ''' is checked.
    ''' </summary>
    ReadOnly Property DateFromOption() As Common_Objects.ViewerSettings.DateFromOptions
        Get
            If rStatus.Checked Then
                Return Common_Objects.ViewerSettings.DateFromOptions.Status
            ElseIf rCreated.Checked Then
                Return Common_Objects.ViewerSettings.DateFromOptions.Created
            ElseIf rLastActionDate.Checked Then
                Return Common_Objects.ViewerSettings.DateFromOptions.LastActionDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Recomputed on each read, so StartDate and EndDate read on either side of midnight can come
    ''' from different days.
    ''' </summary>
    ReadOnly Property StartDate() As Date
        Get
            ComputeDates()
            Return dt_Start
        End Get
    End Property
    ReadOnly Property EndDate() As Date
        Get
            ComputeDates()
            Return dt_End
        End Get
    End Property

    ''' <summary>
    ''' Each range runs from midnight of its first day to 11:59:59 PM of its last day, inclusive.
    ''' </summary>
    Private Sub ComputeDates()
        ' The Date fields are assigned strings. A short date parses to midnight, and appending "
        ' 11:59:59 PM" to a Date turns it into text and parses the end-of-day moment, all under
        ' the current culture. All has no case here.
        Select Case DateOption
            Case Common_Objects.ViewerSettings.DateOptions.Today
                dt_Start = Now.ToShortDateString
                dt_End = dt_Start & " 11:59:59 PM"

            Case Common_Objects.ViewerSettings.DateOptions.Yesterday
                dt_Start = DateAdd(DateInterval.Day, -1, Now).ToShortDateString
                dt_End = dt_Start & " 11:59:59 PM"

            Case Common_Objects.ViewerSettings.DateOptions.ThisWeek
                ' Weekday with Sunday first gives 1 for Sunday through 7 for Saturday. On a
                ' Wednesday it is 4, so the start is 3 days back on Sunday, and the end is that
                ' Sunday plus 6 days, Saturday at 11:59:59 PM.
                dt_Start = DateAdd(DateInterval.Day, -(Weekday(Now, FirstDayOfWeek.Sunday) - 1), Now).ToShortDateString()
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Day, 7, dt_Start)) & " 11:59:59 PM"

            Case Common_Objects.ViewerSettings.DateOptions.LastWeek
                ' The same Sunday as ThisWeek, moved 7 days earlier; the end is again 6 days after
                ' the start, giving the previous Sunday-to-Saturday week.
                dt_Start = DateAdd(DateInterval.Day, -7, DateAdd(DateInterval.Day, -(Weekday(Now, FirstDayOfWeek.Sunday) - 1), Now)).ToShortDateString
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Day, 7, dt_Start)) & " 11:59:59 PM"

            Case Common_Objects.ViewerSettings.DateOptions.ThisMonth
                ' Calendar months, quarters and years come from
                ' SharedObjects.Functions.GetDateRangeFromNow, which is handed both fields to set.
                SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.ThisMonth, dt_Start, dt_End)

            Case Common_Objects.ViewerSettings.DateOptions.LastMonth
                SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.LastMonth, dt_Start, dt_End)

            Case Common_Objects.ViewerSettings.DateOptions.ThisQuarter
                SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.ThisQuarter, dt_Start, dt_End)

            Case Common_Objects.ViewerSettings.DateOptions.LastQuarter
                SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.LastQuarter, dt_Start, dt_End)

            Case Common_Objects.ViewerSettings.DateOptions.thisYear
                SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.ThisYear, dt_Start, dt_End)

            Case Common_Objects.ViewerSettings.DateOptions.LastYear
                SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.LastYear, dt_Start, dt_End)

            Case Common_Objects.ViewerSettings.DateOptions.Since
                dt_Start = dpSince.Value.ToShortDateString
                ' Since runs from the picked day's midnight to the end of today; a picked date
                ' after today gives an end earlier than the start.
                dt_End = Now.ToShortDateString & " 11:59:59 PM"

            Case Common_Objects.ViewerSettings.DateOptions.Between
                dt_Start = dpBetween1.Value.ToShortDateString
                ' Only the date parts of both pickers are used, so any time in dpBetween2 becomes
                ' 11:59:59 PM; the two dates are taken as given, without reordering.
                dt_End = dpBetween2.Value.ToShortDateString & " 11:59:59 PM"
        End Select
    End Sub

    Private Sub rdSince_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdSince.CheckedChanged
        ' The picker can be edited only while its radio is checked, and unchecking Since disables
        ' it again.
        dpSince.Enabled = rdSince.Checked
    End Sub

    Private Sub rdBetween_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdBetween.CheckedChanged
        dpBetween1.Enabled = rdBetween.Checked
        dpBetween2.Enabled = rdBetween.Checked
    End Sub

    ''' <summary>
    ''' Shared handler for the option radios and the pickers' CloseUp events; it only enables Save,
    ''' and only after Load has finished its own selections.
    ''' </summary>
    Private Sub rdAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    rCreated.CheckedChanged, rStatus.CheckedChanged, rdAll.CheckedChanged,
rdThisWeek.CheckedChanged, rdThisMonth.CheckedChanged, rdThisQuarter.CheckedChanged, rdThisYear.CheckedChanged,
rdLastWeek.CheckedChanged, rdLastMonth.CheckedChanged, rdLastQuarter.CheckedChanged, rdLastYear.CheckedChanged,
rdYesterday.CheckedChanged, dpSince.CloseUp, dpBetween1.CloseUp, dpBetween2.CloseUp, rdToday.CheckedChanged, rLastActionDate.CheckedChanged
        If bIsLoading = False Then btnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Settings passed to the constructor; Load reads them to restore earlier choices, and this
    ''' form never writes back to them.
    ''' </summary>
    Private vs As Common_Objects.ViewerSettings

    Private Sub frmDateFilter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Pickers default to today, with the Between end at today's last second, so a newly chosen
        ' Since or Between starts as a one-day range.
        dpSince.Value = Today
        dpBetween1.Value = Today
        dpBetween2.Value = Today.ToShortDateString & " 11:59:59 PM"
        ' Only Violations makes the last-action option visible; for other viewer types its
        ' visibility is left unchanged here.
        Select Case mMode
            Case Common_Objects.ViewerSettings.ViewerTypes.Violations
                rCreated.Text = "Date violation was created"
                rLastActionDate.Visible = True
            Case Common_Objects.ViewerSettings.ViewerTypes.MaintenanceProblems
                rCreated.Text = "Date maintenance problem was created"
            Case Common_Objects.ViewerSettings.ViewerTypes.ArchitecturalRequests
                rCreated.Text = "Date architectural request was created"
            Case Common_Objects.ViewerSettings.ViewerTypes.Delinquencies
                rCreated.Text = "Date delinquency was created"
        End Select

        If IsNothing(vs) = False Then
            ' Saved Since and Between dates replace the today defaults set above.
            Select Case vs.DateOption
                Case Common_Objects.ViewerSettings.DateOptions.All
                    rdAll.Checked = True
                Case Common_Objects.ViewerSettings.DateOptions.Today
                    rdToday.Checked = True
                Case Common_Objects.ViewerSettings.DateOptions.ThisWeek
                    rdThisWeek.Checked = True
                Case Common_Objects.ViewerSettings.DateOptions.ThisMonth
                    rdThisMonth.Checked = True
                Case Common_Objects.ViewerSettings.DateOptions.ThisQuarter
                    rdThisQuarter.Checked = True
                Case Common_Objects.ViewerSettings.DateOptions.thisYear
                    rdThisYear.Checked = True
                Case Common_Objects.ViewerSettings.DateOptions.Yesterday
                    rdYesterday.Checked = True
                Case Common_Objects.ViewerSettings.DateOptions.LastWeek
                    rdLastWeek.Checked = True
                Case Common_Objects.ViewerSettings.DateOptions.LastMonth
                    rdLastMonth.Checked = True
                Case Common_Objects.ViewerSettings.DateOptions.LastQuarter
                    rdLastQuarter.Checked = True
                Case Common_Objects.ViewerSettings.DateOptions.LastYear
                    rdLastYear.Checked = True
                Case Common_Objects.ViewerSettings.DateOptions.Since
                    rdSince.Checked = True
                    dpSince.Value = vs.DateStart
                Case Common_Objects.ViewerSettings.DateOptions.Between
                    rdBetween.Checked = True
                    dpBetween1.Value = vs.DateStart
                    dpBetween2.Value = vs.DateEnd
            End Select
            Select Case vs.DateFromOption
                Case Common_Objects.ViewerSettings.DateFromOptions.Created
                    rCreated.Checked = True
                Case Common_Objects.ViewerSettings.DateFromOptions.Status
                    rStatus.Checked = True
                Case Common_Objects.ViewerSettings.DateFromOptions.LastActionDate
                    rLastActionDate.Checked = True
            End Select
        Else
            ' Without settings, the dialog opens on all dates, measured from the created date.
            rdAll.Checked = True
            rCreated.Checked = True
        End If
        ' Cleared last, so the changes raised while restoring are ignored and Save is enabled only
        ' by the user's own edits.
        bIsLoading = False
    End Sub

    Private Sub frmDateFilter_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The gradient style differs by viewer type, and any type not listed keeps
        ' DiagonalRightUp.
        Dim gType As ThemeTools.Functions.GradientTypes = ThemeTools.Functions.GradientTypes.DiagonalRightUp
        Select Case mMode
            Case Common_Objects.ViewerSettings.ViewerTypes.ArchitecturalRequests
                gType = ThemeTools.Functions.GradientTypes.Central
            Case Common_Objects.ViewerSettings.ViewerTypes.Violations
                gType = ThemeTools.Functions.GradientTypes.DiagonalRightUp
            Case Common_Objects.ViewerSettings.ViewerTypes.Delinquencies
                gType = ThemeTools.Functions.GradientTypes.ForwardDiagonal
            Case Common_Objects.ViewerSettings.ViewerTypes.MaintenanceProblems
                gType = ThemeTools.Functions.GradientTypes.Horizontal
        End Select
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, gType)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Setting DialogResult on a form shown with ShowDialog closes it and returns OK; the
        ' properties can still be read afterwards.
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel closes the dialog the same way, and nothing here resets the selections.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

End Class
