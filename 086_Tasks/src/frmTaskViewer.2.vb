' Builds and drives the daily task viewer's data side: LoadForm loads settings, draws the panels,
' optionally fills the admin employee picker, starts the refresh timer and then moves the view to
' the selected date. GenerateDailyTasks reads today's tasks through the GetTasks procedure and
' turns each due recurring template into a one-off task, using IsTodayTheDay for weekday rules.
' Every method except the constructor is wrapped in MethodTimeLogger enter, fault and elapsed-time
' logging. In the Boolean loaders an inner catch turns exceptions into erMsg and False, and an
' outer catch logs and rethrows.
Imports System.Data.OleDb
Imports System.Reflection
Imports CaliberData
Imports ControlsLib
Imports AlmeVo.BuildParam
Imports LoggingService
Imports SharedObjects
Imports StaticObjects.Classes
Imports ThemeTools

Partial Public Class frmTaskViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Variables "
    ''' <summary>
    ''' Logged-in user; sent as both EmployeeID and ViewingAsID when generating, and always as
    ''' ViewingAsID when loading tasks.
    ''' </summary>
    Private mUserID As Integer = 0
    Private mUserIsAdmin As Boolean = False
    ''' <summary>
    ''' Starts at the dNull sentinel; LoadForm replaces it with today only while it still equals
    ''' that sentinel.
    ''' </summary>
    Private mStartDate As Date = dNull(Nothing, 0, True, Nothing)
    Private mBrandName As String = ""
    Private mTimerCount As Integer = 0
    Private bLoading = False
    Private mSelectedDate As Date = GetTodayDate()
    Private bScroll As Boolean = False
    Private bAllDayClick As Boolean = False
    Private WithEvents pnlLeft As PlannerPanel = Nothing
    Private mRowsCount As Integer = 97
    ''' <summary>
    ''' Ends with the directory separator so a file name can be appended directly.
    ''' </summary>
    Private mSavePath As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Tasks" & IO.Path.DirectorySeparatorChar
    ''' <summary>
    ''' When True, LoadForm fills cboAdminView with employees and preselects the logged-in user.
    ''' </summary>
    Private bShowAdminView As Boolean = False
    Private mViewUserID As Integer = 0
    ''' <summary>
    ''' Copied from the constructor's bActive; only when True does LoadForm enable and start
    ''' tRefresh.
    ''' </summary>
    Private mStartTimer As Boolean = True
    Private bCalendarOpen As Boolean = False
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Only stores the arguments after InitializeComponent; nothing is loaded until LoadForm runs.
    ''' </summary>
    Public Sub New(iUserID As Integer, bUserIsAdmin As Boolean, sBrandName As String, bActive As Boolean)
        MyBase.New()
        InitializeComponent()
        mUserID = iUserID
        mUserIsAdmin = bUserIsAdmin
        mBrandName = sBrandName
        mStartTimer = bActive
    End Sub
#End Region

#Region " Load Form "
    ''' <summary>
    ''' Steps run in a fixed order: settings first, then both panels, the admin picker, the timer,
    ''' and finally ChangeViewToSelectedDate and TimeScroll. Any step that returns False stops the
    ''' load, leaving its message in erMsg.
    ''' </summary>
    Private Function LoadForm(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Daily Tasks", New Object() {erMsg}, False)
        Dim timer As New Stopwatch
        timer.Start()
        Try
            Try
                'Load settings first.
                If Not LoadTaskSettings(erMsg) Then Return False
                pnlScheduled.AutoScroll = True
                If mUserIsAdmin = False Then
                    tsbEditTaskTypes.Visible = False
                End If

                mTaskList = New List(Of Task)
                ' The time part is dropped on the next line so the date picker holds midnight of
                ' the start day.
                If mStartDate = dNull(Nothing, 0, True, Nothing) Then mStartDate = GetTodayDate()
                dtpViewDate.Value = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day)
                pnlAllDay.Size = New Size(pnlAllDay.Width, 80)
                pnlAllDay.BackColor = Color.White

                If DrawLeftPanel(erMsg) = False Then Return False
                If DrawRightPanel(erMsg) = False Then Return False

                ' Reset to the user's own ID before the admin picker is filled, so the preselected
                ' combo item and the viewed user agree.
                mViewUserID = mUserID
                If bShowAdminView = True Then
                    If LoadEmployees(erMsg) = False Then Return False
                    If cboAdminView.GetItems.Count > 0 Then
                        ' Picks the first combo item whose ID matches the logged-in user; if none
                        ' matches, the selection is left as it was.
                        For Each o As ComboObj In cboAdminView.GetItems
                            If o.ID = mUserID Then
                                cboAdminView.SelectedItem = o
                                Exit For
                            End If
                        Next
                    End If
                End If

                If mStartTimer Then
                    tRefresh.Enabled = True
                    tRefresh.Start()
                End If

                If ChangeViewToSelectedDate(erMsg) = False Then Return False
                TimeScroll()
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Unlike GetParamsForLoadTasks, this always uses the logged-in user for both IDs and today
    ''' rather than the selected date, so generation only covers the user's own tasks for today.
    ''' </summary>
    Private Function GetParamsForGenerateDaily() As OleDbParameter()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Daily Tasks", False)
        Dim timer As New Stopwatch
        timer.Start()
        Try
            Dim alParams As New ArrayList
            alParams.Add(BuildParam(OleDbType.Integer, xNullFunctions.iNull(mUserID, 0, True, Nothing), "@EmployeeID", ParameterDirection.Input, 0))
            alParams.Add(BuildParam(OleDbType.Integer, xNullFunctions.iNull(mUserID, 0, True, Nothing), "@ViewingAsID", ParameterDirection.Input, 0))
            alParams.Add(BuildParam(OleDbType.Date, xNullFunctions.dNull(GetTodayDate(), 0, True, Nothing), "@StartDate", ParameterDirection.Input, 0))
            Return DirectCast(alParams.ToArray(GetType(OleDbParameter)), OleDbParameter())
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Function

#Region " Generate Daily Tasks "
    ''' <summary>
    ''' Creates today's instances of recurring templates. Each qualifying template is saved twice:
    ''' first with LastGenerated stamped, then again as a non-recurring copy pointing back through
    ''' TemplateTaskID. Returns False with erMsg at the first failed save, so templates earlier in
    ''' the loop may already be updated.
    ''' </summary>
    Private Function GenerateDailyTasks(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Daily Tasks", New Object() {erMsg}, False)
        Dim timer As New Stopwatch
        timer.Start()
        Try
            Try
                Dim d As New CaliberData.Data
                Dim tList As New List(Of Task)
                Dim sDate As Date = GetTodayDate()

                Dim params As OleDbParameter() = GetParamsForGenerateDaily()

                Dim ds As New DataSet
                If d.ExecuteSPFill("[GetTasks]", params, "t", ds, erMsg) = False Then Return False

                If Not ds.Tables("t") Is Nothing Then
                    For Each dr As DataRow In ds.Tables("t").Rows
                        Dim t As New Task(dr)
                        tList.Add(t)
                    Next
                End If

                ' Only recurring templates that are not completed can generate copies.
                Dim tSearchList As List(Of Task) = tList.FindAll(Function(c) c.IsRecurring = True And c.IsCompleted = False)

                If Not tSearchList Is Nothing Then
                    For Each t As Task In tSearchList
                        ' Templates marked UntilCompleted never generate copies here.
                        If t.UntilCompleted = False Then
                            If t.Frequency = Enums.Frequency.Daily Then
                                If IsTodayTheDay(t, sDate) = True Then
                                    Dim bGenerate As Boolean = False
                                    ' An EndDate past the null sentinel with HasEndDate set limits
                                    ' generation to JustStartDate through EndDate inclusive.
                                    ' Example: start 3 Mar, end 10 Mar, sDate 11 Mar gives no
                                    ' copy; otherwise only the start date is checked.
                                    If Not t.EndDate <= dNull(Nothing, 0, True, Nothing) Then
                                        If t.HasEndDate = True Then
                                            If sDate >= t.JustStartDate And sDate <= t.EndDate Then
                                                bGenerate = True
                                            End If
                                        Else
                                            If sDate >= t.JustStartDate Then
                                                bGenerate = True
                                            End If
                                        End If
                                    Else
                                        If sDate >= t.JustStartDate Then bGenerate = True
                                    End If
                                    If bGenerate = True Then
                                        ' LastGenerated guards against duplicates. If it was 4 Mar
                                        ' and sDate is 5 Mar, a copy is made and it becomes 5 Mar,
                                        ' so a second run on 5 Mar skips the template.
                                        If t.LastGenerated < sDate Then
                                            t.LastGenerated = sDate
                                            ' The template must be saved before its ID is cleared
                                            ' below, because after that the same object is reused
                                            ' as the new task.
                                            If t.Save(erMsg) = False Then Return False
                                            Dim iID As Integer = t.TaskID
                                            ' The ID is zeroed and recurrence cleared so the
                                            ' second Save stores a separate one-off task, with the
                                            ' template's ID kept in TemplateTaskID.
                                            t.TaskID = 0
                                            t.IsRecurring = False
                                            ' Keeps the template's time of day on today's date
                                            ' with seconds at zero. Example: a template at 8:30
                                            ' gives 5 Mar 8:30 when sDate is 5 Mar.
                                            t.StartDate = New Date(sDate.Year, sDate.Month, sDate.Day, t.StartDate.Hour, t.StartDate.Minute, 0)
                                            t.TemplateTaskID = iID
                                            If t.Save(erMsg) = False Then Return False
                                        End If
                                    End If
                                End If
                            Else
                                ' Non-daily templates use the date part of NextDisplayDate. Once
                                ' that is on or before sDate, a copy is made at midnight of that
                                ' date. Example: NextDisplayDate 4 Mar 14:00 with sDate 5 Mar
                                ' gives a copy dated 4 Mar 00:00.
                                Dim tDate As New Date(t.NextDisplayDate.Year, t.NextDisplayDate.Month, t.NextDisplayDate.Day)
                                If tDate <= sDate And t.LastGenerated < sDate Then
                                    t.LastGenerated = sDate
                                    If t.Save(erMsg) = False Then Return False
                                    Dim iID As Integer = t.TaskID
                                    t.TaskID = 0
                                    t.IsRecurring = False
                                    t.StartDate = tDate
                                    t.TemplateTaskID = iID
                                    If t.Save(erMsg) = False Then Return False
                                End If
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Function

#Region " Check if Today Is Day "
    ''' <summary>
    ''' ActiveDays is read by position, 0 for Sunday through 6 for Saturday, matching DayOfWeek
    ''' order, and the character "1" marks an active day. Example: "0111110" is true Monday to
    ''' Friday only. A value shorter than the needed position throws, which is logged and rethrown.
    ''' </summary>
    Private Function IsTodayTheDay(t As Task, sDate As Date) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Daily Tasks", New Object() {t, sDate}, False)
        Dim timer As New Stopwatch
        timer.Start()
        Try
            Select Case sDate.DayOfWeek
                Case DayOfWeek.Sunday
                    If CStr(t.ActiveDays(0)) = "1" Then Return True
                Case DayOfWeek.Monday
                    If CStr(t.ActiveDays(1)) = "1" Then Return True
                Case DayOfWeek.Tuesday
                    If CStr(t.ActiveDays(2)) = "1" Then Return True
                Case DayOfWeek.Wednesday
                    If CStr(t.ActiveDays(3)) = "1" Then Return True
                Case DayOfWeek.Thursday
                    If CStr(t.ActiveDays(4)) = "1" Then Return True
                Case DayOfWeek.Friday
                    If CStr(t.ActiveDays(5)) = "1" Then Return True
                Case DayOfWeek.Saturday
                    If CStr(t.ActiveDays(6)) = "1" Then Return True
            End Select
            Return False
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Function
#End Region
#End Region

#Region " Load Employees "
    ''' <summary>
    ''' Rebuilds cboAdminView from the LoadEmployees procedure, keeping only rows whose Active flag
    ''' is true and labelling each "FirstName LastName" with EmployeeID as its ID. If the emp table
    ''' is missing, the resulting exception becomes erMsg and False.
    ''' </summary>
    Private Function LoadEmployees(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Daily Tasks", New Object() {erMsg}, False)
        Dim timer As New Stopwatch
        timer.Start()
        Try
            Try
                cboAdminView.ClearItems()
                Dim ds As New DataSet
                Dim d As New CaliberData.Data
                If d.ExecuteSPFill("[LoadEmployees]", "emp", ds, erMsg) = False Then Return False
                For Each dr As DataRow In ds.Tables("emp").Rows
                    If bNull(dr("Active"), 0, True, Nothing) Then
                        Dim c As New SharedObjects.ComboObj(iNull(dr("EmployeeID"), 0, True, Nothing), sNull(dr("FirstName"), 0, True, Nothing) & " " & sNull(dr("LastName"), 0, True, Nothing))
                        cboAdminView.GetItems.Add(c)
                    End If
                Next
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Function
#End Region

#Region " Load Tasks "
    ''' <summary>
    ''' EmployeeID is the user whose tasks are shown, which may differ from the logged-in user in
    ''' the admin view. ViewingAsID is always the logged-in user, and the date follows
    ''' GetSelectedDate rather than today.
    ''' </summary>
    Private Function GetParamsForLoadTasks(iUserID As Integer) As OleDbParameter()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Daily Tasks", New Object() {iUserID}, False)
        Dim timer As New Stopwatch
        timer.Start()
        Try
            Dim alParams As New ArrayList
            alParams.Add(BuildParam(OleDbType.Integer, xNullFunctions.iNull(iUserID, 0, True, Nothing), "@EmployeeID", ParameterDirection.Input, 0))
            alParams.Add(BuildParam(OleDbType.Integer, xNullFunctions.iNull(mUserID, 0, True, Nothing), "@ViewingAsID", ParameterDirection.Input, 0))
            alParams.Add(BuildParam(OleDbType.Date, xNullFunctions.dNull(GetSelectedDate(), 0, True, Nothing), "@StartDate", ParameterDirection.Input, 0))
            Return DirectCast(alParams.ToArray(GetType(OleDbParameter)), OleDbParameter())
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Function
#End Region

End Class
