' Sets up a task-editing form, either for a new task started from a clicked date or for an
' existing task passed in. The constructors only store their inputs. LoadForm then fills the fixed
' time pickers, the status and type lists, and finally copies the task into the controls. That
' last step reads the lists built before it. For a task spawned from a recurring template, the
' template is fetched from the database and its schedule drives the dates and recurrence controls.
' The field mEndDate carries the end time through that process, because the end picker may be left
' unchecked.
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports CaliberData
Imports AlmeVo
Imports LoggingService
Imports SharedObjects
Imports ThemeTools
Imports StaticObjects
Partial Public Class frmAlterTask
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Global Variables"
    ''' <summary>
    ''' Set only by the second and third constructors; the first leaves these defaults.
    ''' </summary>
    Private mBrandname As String = ""
    Private mUserID As Integer = 0
    ''' <summary>
    ''' Start time of the calendar slot the form was opened from; LoadTask uses it only when no task
    ''' was supplied.
    ''' </summary>
    Private mStartDateFromClick As Date = CDate(xNullFunctions.dNull(Nothing, 0, True, Nothing))
    ''' <summary>
    ''' True for the duration of LoadForm, so other code can tell programmatic control changes from
    ''' user edits.
    ''' </summary>
    Private bLoading As Boolean = False
    ''' <summary>
    ''' Whether the clicked slot was an all-day one; it seeds chkAllDay for a new task.
    ''' </summary>
    Private bAllDayFromClick As Boolean = False
    Private bAskChangeSeries As Boolean = False
    Private bAutoChangeSeries As Boolean = False
    Private bAlteredSeries As Boolean = False
    Private bManualDateChange As Boolean = False
    ''' <summary>
    ''' Working end time, kept apart from dtpEnd because LoadTask may rewrite it, or leave dtpEnd
    ''' unchecked, before SetEndDate shows it.
    ''' </summary>
    Private mEndDate As Date = CDate(xNullFunctions.dNull(Nothing, 0, True, Nothing))
#End Region
#Region "Class Methods"

#End Region
#Region "Form Methods"
    ''' <summary>
    ''' Fills both hour lists with "1" through "12", so index 11 is "12", which SetDefaultTimes
    ''' relies on.
    ''' </summary>
    Private Sub LoadHours()
        Dim i As Integer
        Me.cboStartHour.ClearItems()
        Me.cboEndHour.ClearItems()
        For i = 1 To 12
            Me.cboStartHour.AddItem(i.ToString)
            Me.cboEndHour.AddItem(i.ToString)
        Next
    End Sub
    ''' <summary>
    ''' The loop yields 0, 15, 30, 45, and zero is written as "00", giving quarter-hour indexes 0 to
    ''' 3.
    ''' </summary>
    Private Sub LoadMinutes()
        Dim j As Integer
        Me.cboStartMinutes.ClearItems()
        Me.cboEndMinutes.ClearItems()
        For j = 0 To 45 Step 15
            If j = 0 Then
                Me.cboStartMinutes.AddItem("00")
                Me.cboEndMinutes.AddItem("00")
            Else
                Me.cboStartMinutes.AddItem(j.ToString)
                Me.cboEndMinutes.AddItem(j.ToString)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Index 0 is AM and index 1 is PM in both lists.
    ''' </summary>
    Private Sub LoadAMPM()
        Me.cboStartAMPM.ClearItems()
        Me.cboEndAMPM.ClearItems()
        Me.cboStartAMPM.AddItem("AM")
        Me.cboStartAMPM.AddItem("PM")
        Me.cboEndAMPM.AddItem("AM")
        Me.cboEndAMPM.AddItem("PM")
    End Sub
    ''' <summary>
    ''' Builds the status list with a leading "None" entry of ID 0, then the statuses returned by
    ''' GetTaskStatuses, and selects the task's current status when there is one.
    ''' </summary>
    Private Function LoadStatuses(ByRef erMsg As String) As Boolean
        Dim iExist As Integer
        Dim st As TaskStatus
        Dim oDs As DataSet
        Dim dr As DataRow

        Try
            Me.cboStatuses.ClearItems()
            iExist = 0
            ' A nonzero TaskID marks an existing task; completing statuses are offered only for
            ' such tasks.
            If Not mTask Is Nothing Then iExist = mTask.TaskID
            st = New TaskStatus(0, "None")
            Me.cboStatuses.AddItem(st)
            Dim oData As New CaliberData.Data
            oDs = New DataSet
            If Not oData.ExecuteSPFill("[GetTaskStatuses]", "st", oDs, erMsg) Then Return False
            For Each dr In oDs.Tables("st").Rows
                st = New TaskStatus(dr)
                If st.IsCompleting = False Or iExist > 0 Then
                    Me.cboStatuses.AddItem(st)
                End If
            Next

            ' Defaults to "None"; that stays selected for a new task, a ghost task, or a task
            ' whose status ID is 0 or missing.
            If Me.cboStatuses.GetItems.Count > 0 Then Me.cboStatuses.SelectedIndex = 0
            If Not mTask Is Nothing Then
                If Not mTask.GhostTask Then
                    If Not mTask.Status Is Nothing Then
                        If mTask.Status.ID > 0 Then
                            For Each st In Me.cboStatuses.GetItems
                                If st.ID = mTask.Status.ID Then
                                    Me.cboStatuses.SelectedItem = st
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Order matters. The hour, minute and AM/PM lists must exist before LoadTask picks indexes in
    ''' them, and the status and type lists must be filled before LoadTask matches the task against
    ''' them.
    ''' </summary>
    Private Function LoadForm(ByRef erMsg As String) As Boolean
        bLoading = True
        Try
            LoadHours()
            LoadMinutes()
            LoadAMPM()
            If Not LoadStatuses(erMsg) Then Return False
            If Not LoadTypes(erMsg) Then Return False
            If Not LoadTask(erMsg) Then Return False
            ' Done after LoadTask, because LoadRepeating may have switched rdoBasic on for daily
            ' tasks.
            pnlBasic.Visible = rdoBasic.Checked
            pnlAdvanced.Visible = Not rdoBasic.Checked
            SetAutoChangeSeries(True)
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        bLoading = False
        Return True
    End Function
    ''' <summary>
    ''' Fetches the template task behind a generated occurrence through GetSingleTask, and keeps
    ''' only the first row returned in mTemplate.
    ''' </summary>
    Private Function LoadTemplate(ByRef erMsg As String) As Boolean
        Dim oDs As DataSet
        Dim oParamList As ArrayList
        Dim params() As OleDbParameter
        Dim dr As DataRow
        Try
            oDs = New DataSet
            oParamList = New ArrayList
            oParamList.Add(BuildParam.BuildParam(OleDbType.Integer, mTask.TemplateTaskID, "@TaskID", ParameterDirection.Input, 0))
            oParamList.Add(BuildParam.BuildParam(OleDbType.Integer, mUserID, "@ViewingAsID", ParameterDirection.Input, 0))
            params = CType(oParamList.ToArray(GetType(OleDbParameter)), OleDbParameter())
            Dim oData As New CaliberData.Data
            If Not oData.ExecuteSPFill("[GetSingleTask]", params, "task", oDs, erMsg) Then
                Return False
            End If
            For Each dr In oDs.Tables("task").Rows
                mTemplate = New Task(dr)
                Exit For
            Next
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Copies a recurring task's frequency and day rule into the recurrence controls and ticks
    ''' chkRecurring.
    ''' </summary>
    Private Function LoadRepeating(ByVal t As Task, ByRef erMsg As String) As Boolean
        Dim bDays As Boolean
        Try
            bDays = False
            Me.chkRecurring.Checked = True
            Select Case t.Frequency
                Case Enums.Frequency.Daily
                    Me.rdoBasic.Checked = True
                    ' ActiveDays holds one character per weekday. "0111110" maps to the weekdays
                    ' option, all ones to every day, and any other pattern to custom, which
                    ' SelectDays then ticks day by day.
                    If t.ActiveDays = "0111110" Then
                        Me.rdoWeekdays.Checked = True
                    ElseIf t.ActiveDays = "1111111" Then
                        Me.rdoEveryDay.Checked = True
                    Else
                        Me.rdoCustom.Checked = True
                    End If
                    If Not SelectDays(t.ActiveDays, erMsg) Then Return False
                    bDays = True

                Case Enums.Frequency.Monthly
                    Me.rdoMonthly.Checked = True
                Case Enums.Frequency.Quarterly
                    Me.rdoQuarterly.Checked = True
                Case Enums.Frequency.SemiAnnually
                    Me.rdoSemiAnnually.Checked = True
                Case Enums.Frequency.Annually
                    Me.rdoYearly.Checked = True
            End Select

            ' The day-selection radios (today, first or last day or weekday) apply only to the
            ' monthly-and-longer frequencies, not to daily ones.
            If Not bDays Then
                Select Case t.DaySelection
                    Case Enums.DaySelection.Today
                        Me.rdoToday.Checked = True
                    Case Enums.DaySelection.FirstDay
                        Me.rdoFirstDay.Checked = True
                    Case Enums.DaySelection.FirstWeekDay
                        Me.rdoFirstWeekday.Checked = True
                    Case Enums.DaySelection.LastDay
                        Me.rdoLastDay.Checked = True
                    Case Enums.DaySelection.LastWeekDay
                        Me.rdoLastWeekday.Checked = True
                End Select
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Using the lists' fixed order, this shows 12:00 PM to 12:15 PM.
    ''' </summary>
    Private Sub SetDefaultTimes()
        Me.cboStartHour.SelectedIndex = 11
        Me.cboStartMinutes.SelectedIndex = 0
        Me.cboStartAMPM.SelectedIndex = 1
        Me.cboEndHour.SelectedIndex = 11
        Me.cboEndMinutes.SelectedIndex = 1
        Me.cboEndAMPM.SelectedIndex = 1
    End Sub
    ''' <summary>
    ''' Copies the task, or the clicked slot for a new task, into the controls, then works out what
    ''' end time and end-checkbox state to show.
    ''' </summary>
    Private Function LoadTask(ByRef erMsg As String) As Boolean
        Dim bNew As Boolean = True
        Dim bRepeating As Boolean
        Dim bFromRepeating As Boolean
        Try
            If Not mTask Is Nothing Then
                bNew = mTask.TaskID <= 0
                Me.txtTitle.Text = mTask.TaskName
                Me.txtBody.Text = mTask.TaskDesc
                If Not mTask.TaskType Is Nothing Then
                    For Each t As TaskType In Me.cboTypes.GetItems
                        If t.TypeID = mTask.TaskType.TypeID Then
                            Me.cboTypes.SelectedItem = t
                            Exit For
                        End If
                    Next
                End If
                Me.chkAllDay.Checked = mTask.AllDay
                Me.chkUntilComplete.Checked = mTask.UntilCompleted
                bRepeating = False
                bFromRepeating = False
                Me.dtpStart.Value = mTask.StartDate
                mEndDate = mTask.EndDate
                If Not bNew Then Me.cboStatuses.Visible = True
                ' A non-recurring task with a TemplateTaskID is an occurrence of a series, so its
                ' dates and recurrence come from the template rather than from itself.
                If Not mTask.IsRecurring And mTask.TemplateTaskID > 0 Then
                    If Not LoadTemplate(erMsg) Then Return False
                    Me.dtpStart.Value = mTemplate.StartDate
                    mEndDate = mTemplate.EndDate
                    bFromRepeating = True
                ElseIf mTask.IsRecurring Then
                    Me.dtpStart.Value = mTask.StartDate
                    mEndDate = mTask.EndDate
                    bRepeating = True
                End If
                If bFromRepeating Then
                    If Not LoadRepeating(mTemplate, erMsg) Then Return False
                ElseIf bRepeating Then
                    If Not LoadRepeating(mTask, erMsg) Then Return False
                End If
            Else
                Me.chkAllDay.Checked = bAllDayFromClick
                Me.dtpStart.Value = mStartDateFromClick
                ' A new task defaults to a 15-minute span, for example a 9:00 click giving a 9:15
                ' end.
                mEndDate = mStartDateFromClick.AddMinutes(15)
            End If
            If Not Me.chkAllDay.Checked Then
                SetStartDate(dtpStart.Value)
            Else
                SetDefaultTimes()
            End If

            If Not Me.chkUntilComplete.Checked Then
                ' An end earlier than the start is read one of three ways, and each way leaves
                ' dtpEnd unchecked.
                If mEndDate < dtpStart.Value Then
                    ' An end strictly inside the first day of 2000 is treated as a time-only
                    ' value. Its hour and minute are moved onto the start's day, so a stored 3:30
                    ' PM on that day becomes 3:30 PM on the start date.
                    If mEndDate < #1/2/2000# And mEndDate > #1/1/2000# Then
                        mEndDate = New Date(dtpStart.Value.Year, dtpStart.Value.Month, dtpStart.Value.Day, mEndDate.Hour, mEndDate.Minute, 0) ' was messing it up because day did not match
                        dtpEnd.Checked = False
                    ElseIf mEndDate.Hour = 0 And mEndDate.Minute = 0 And Not bNew Then
                        dtpEnd.Checked = False
                        mEndDate = #1/1/2000#
                    Else
                        dtpEnd.Checked = False
                        ' Any other earlier end is replaced by start plus 15 minutes.
                        mEndDate = dtpStart.Value.AddMinutes(15)
                    End If
                Else
                    ' Since chkUntilComplete is known to be unchecked here, this always checks
                    ' dtpEnd.
                    dtpEnd.Checked = Not chkUntilComplete.Checked
                End If

                If Me.chkAllDay.Checked Then
                    SetDefaultTimes()
                Else
                    SetEndDate(mEndDate, True)
                End If
                ' Setting Checked to the opposite value and then back leaves the final state
                ' unchanged. It does, however, make the value change twice, so a checked-changed
                ' handler runs even if dtpEnd already held that state.
                If dtpEnd.Checked Then
                    dtpEnd.Checked = False
                    dtpEnd.Checked = True
                Else
                    dtpEnd.Checked = True
                    dtpEnd.Checked = False
                End If

            Else
                If Me.chkAllDay.Checked Then
                    SetDefaultTimes()
                Else
                    ' For until-completed tasks, a time-only end is snapped to the first day of
                    ' 2000 with its hour and minute and zero seconds, and dtpEnd is unchecked.
                    If mEndDate < #1/2/2000# And mEndDate > #1/1/2000# Then
                        mEndDate = New Date(2000, 1, 1, mEndDate.Hour, mEndDate.Minute, 0)
                        dtpEnd.Checked = False
                    End If
                    SetEndDate(mEndDate, True)
                End If

            End If

        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
#End Region
    ''' <summary>
    ''' Opens a new task at dStartDate, leaving the user ID, brand name and all-day flag at their
    ''' defaults.
    ''' </summary>
    Public Sub New(ByVal dStartDate As Date, oTaskSettings As TaskSettings)
        MyBase.New()
        '
        'Required for Windows Form Designer support
        '
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        '
        'Add any constructor code after InitializeComponent call
        '
        Me.Text = "New Task"
        Me.mStartDateFromClick = dStartDate
        Me.mTaskSettings = oTaskSettings
    End Sub
    ''' <summary>
    ''' Opens a new task from a calendar click, recording the user, brand name and whether the
    ''' clicked slot was all-day.
    ''' </summary>
    Public Sub New(ByVal iUserID As Integer, ByVal sBrandname As String, ByVal bAllDayClick As Boolean, ByVal dStartDate As Date, ByVal oTaskSettings As TaskSettings)
        MyBase.New()
        '
        'Required for Windows Form Designer support
        '
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        '
        'Add any constructor code after InitializeComponent call
        '
        Me.Text = "New Task"
        Me.mUserID = iUserID
        Me.mBrandname = sBrandname
        Me.bAllDayFromClick = bAllDayClick
        Me.mStartDateFromClick = dStartDate
        Me.mTaskSettings = oTaskSettings
    End Sub
    ''' <summary>
    ''' Opens the given task for editing; the click values are still stored but LoadTask ignores
    ''' them when oTask is not Nothing. The window title is not set here.
    ''' </summary>
    Public Sub New(ByVal oTask As Task, ByVal iUserID As Integer, ByVal sBrandname As String, ByVal bAllDayClick As Boolean, ByVal dStartDate As Date, oTaskSettings As TaskSettings)
        MyBase.New()
        '
        'Required for Windows Form Designer support
        '
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        '
        'Add any constructor code after InitializeComponent call
        '
        Me.mTask = oTask
        Me.mUserID = iUserID
        Me.mBrandname = sBrandname
        Me.bAllDayFromClick = bAllDayClick
        Me.mStartDateFromClick = dStartDate
        Me.mTaskSettings = oTaskSettings
    End Sub

End Class
