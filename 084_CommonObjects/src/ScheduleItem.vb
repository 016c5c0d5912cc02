' Holds one scheduled task's settings, loads them from a database row, and turns them into display
' text and a due-check. The DataRow constructor fills the fields, and the properties expose them
' for editing. FrequencyString and TimeToRun both read the interval type and interval, and the
' interval is used differently per type. Save writes the item through LoadDBParameters, reads the
' new ID from the last output parameter, then stamps that ID onto each child parameter before
' saving it. LoadDBParameters must keep @NewID last, because Save reads it by position.
Imports AlmeVo

Public Class ScheduleItem
    Private mItemID As Integer = 0
    Private mItemName As String = ""
    Private mTaskType As Enums.TaskTypes
    Private mIntervalType As Enums.ScheduleIntervals
    Private mInterval As Integer = 0
    Private mTaskID As Integer = 0
    Private mLastRun As Date
    Private mProcessThisTask As Boolean = False
    Private mSchedTime As Date
    ''' <summary>
    ''' Child parameters of this item; created on first read of Parameters, so callers never get
    ''' Nothing from the getter.
    ''' </summary>
    Private mParams As ArrayList
    Private mHasSSHDocument As Boolean = False

    ''' <summary>
    ''' SchedTime, InActive and HasDocument are optional columns, so rows from queries that omit
    ''' them still load. A missing InActive column means the task is processed, since the row is
    ''' taken as active.
    ''' </summary>
    Sub New(dr As DataRow)
        mItemID = xNullFunctions.iNull(dr("ItemID"), 0, True)
        mItemName = xNullFunctions.sNull(dr("ItemName"), 0, True)
        mTaskType = xNullFunctions.iNull(dr("TaskType"), 0, True)
        mIntervalType = xNullFunctions.iNull(dr("IntervalType"), 0, True)
        mInterval = xNullFunctions.iNull(dr("Interval"), 0, True)
        mLastRun = xNullFunctions.dNull(dr("LastRun"), 0, True)
        mTaskID = xNullFunctions.iNull(dr("TaskID"), 0, True)
        If dr.Table.Columns.Contains("SchedTime") Then
            mSchedTime = xNullFunctions.dNull(dr("SchedTime"), 0, True)
        End If
        If dr.Table.Columns.Contains("InActive") Then
            mProcessThisTask = Not xNullFunctions.bNull(dr("InActive"), 0, True)
        Else
            mProcessThisTask = True
        End If
        If dr.Table.Columns.Contains("HasDocument") Then
            ' Any nonzero HasDocument value counts as True; for example, 0 gives False and 1 or 2
            ' gives True.
            mHasSSHDocument = IIf(xNullFunctions.iNull(dr("HasDocument"), 0, True) = 0, False, True)
        End If
    End Sub

    ''' <summary>
    ''' Leaves every field at its default, so ProcessThisTask starts False and Parameters starts
    ''' empty until first read.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' True as soon as one parameter is not deleted and has the Document type; deleted document
    ''' parameters do not count, and an empty list gives False.
    ''' </summary>
    Public ReadOnly Property Configured As Boolean
        Get
            For Each param As SchedulerItemParameter In Me.Parameters
                If Not param.IsDeleted AndAlso param.ParamType = Enums.SchedulerParamTypes.Document Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property

    Public Property Parameters As ArrayList
        Get
            If mParams Is Nothing Then
                mParams = New ArrayList
            End If
            Return mParams
        End Get
        Set(value As ArrayList)
            mParams = value
        End Set
    End Property

    Public Property HasSSHKeyDocument As Boolean
        Get
            Return mHasSSHDocument
        End Get
        Set(value As Boolean)
            mHasSSHDocument = value
        End Set
    End Property

    Public Property ItemID As Integer
        Get
            Return mItemID
        End Get
        Set(ByVal value As Integer)
            mItemID = value
        End Set
    End Property

    Public Property ItemName As String
        Get
            Return mItemName
        End Get
        Set(ByVal value As String)
            mItemName = value
        End Set
    End Property

    Public Property ScheduledTime As Date
        Get
            Return mSchedTime
        End Get
        Set(value As Date)
            mSchedTime = value
        End Set
    End Property

    Public Property ProcessThisTask As Boolean
        Get
            Return mProcessThisTask
        End Get
        Set(value As Boolean)
            mProcessThisTask = value
        End Set
    End Property

    ''' <summary>
    ''' Values not listed, including an unset TaskType, give an empty string.
    ''' </summary>
    Public Function TaskTypeString() As String
        Select Case Me.TaskType
            Case Enums.TaskTypes.GenerateValidationFiles
                Return "Generate Validation Files"
            Case Enums.TaskTypes.GenerateACHFiles
                Return "Generate ACH Files"
            Case Enums.TaskTypes.AutoApplicationOfPayments
                Return "Application of Payments Process"
            Case Enums.TaskTypes.GeneratePositivePayOutput
                Return "Generate Positive Pay Output"
            Case Enums.TaskTypes.AutoReconciliationFile
                Return "Download Auto Reconciliation File"
            Case Enums.TaskTypes.GenerateCouponQueueFiles
                Return "Generate and Upload Coupon Queue Files"
            Case Enums.TaskTypes.RetrieveBankStatements
                Return "Retrieve Bank Statements"
            Case Enums.TaskTypes.AutomatedBankingIntegration
                Return "Automated Banking Integration"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Interval types ending in "At" reuse mInterval for a different meaning: MonthlyAt takes it as
    ''' a day of the month and WeeklyAt as a weekday 0 to 6. DailyAt ignores it and uses only the
    ''' time part of mSchedTime. For example, MonthlyAt with interval 3 gives "Monthly on the 3rd
    ''' at" followed by the short time. Other types pick the singular word only when the interval is
    ''' exactly 1.
    ''' </summary>
    Public Function FrequencyString() As String
        Select Case mIntervalType
            Case Enums.ScheduleIntervals.DailyAt
                Return "Daily at " & mSchedTime.ToShortTimeString & "."
            Case Enums.ScheduleIntervals.Day
                Return "Every " & mInterval.ToString & " " & IIf(mInterval = 1, "day.", "days.")
            Case Enums.ScheduleIntervals.Hour
                Return "Every " & mInterval.ToString & " " & IIf(mInterval = 1, "hour.", "hours.")
            Case Enums.ScheduleIntervals.Minute
                Return "Every " & mInterval.ToString & " " & IIf(mInterval = 1, "minute.", "minutes.")
            Case Enums.ScheduleIntervals.Month
                Return "Every " & mInterval.ToString & " " & IIf(mInterval = 1, "month.", "months.")
            Case Enums.ScheduleIntervals.MonthlyAt
                Return "Monthly on the " & GetMonthDayString(mInterval) & " at " & mSchedTime.ToShortTimeString & "."
            Case enums.ScheduleIntervals.Week
                Return "Every " & mInterval.ToString & " " & IIf(mInterval = 1, "week.", "weeks.")
            Case Enums.ScheduleIntervals.WeeklyAt
                Return "Weekly on " & GetDayOfWeekString(mInterval) & " at " & mSchedTime.ToShortTimeString & "."
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Only 1, 2, 3, 21, 22, 23 and 31 take a special suffix, so 11, 12 and 13 fall through to
    ''' "th", as in "12th". Any other number, including 0, also gets "th".
    ''' </summary>
    Public Function GetMonthDayString(day As Integer) As String
        Select Case day
            Case 1, 21, 31
                Return day & "st"
            Case 2, 22
                Return day & "nd"
            Case 3, 23
                Return day & "rd"
            Case Else
                Return day & "th"
        End Select
    End Function

    ''' <summary>
    ''' Numbering follows .NET's DayOfWeek, with 0 as Sunday; values outside 0 to 6 give an empty
    ''' string, which leaves a gap in FrequencyString's text.
    ''' </summary>
    Public Function GetDayOfWeekString(day As Integer) As String
        Select Case day
            Case 0
                Return "Sunday"
            Case 1
                Return "Monday"
            Case 2
                Return "Tuesday"
            Case 3
                Return "Wednesday"
            Case 4
                Return "Thursday"
            Case 5
                Return "Friday"
            Case 6
                Return "Saturday"
            Case Else
                Return ""
        End Select
    End Function

    Public Property TaskType As Enums.TaskTypes
        Get
            Return mTaskType
        End Get
        Set(ByVal value As Enums.TaskTypes)
            mTaskType = value
        End Set
    End Property

    Public Property IntervalType As Enums.ScheduleIntervals
        Get
            Return mIntervalType
        End Get
        Set(ByVal value As Enums.ScheduleIntervals)
            mIntervalType = value
        End Set
    End Property

    Public Property Interval As Integer
        Get
            Return mInterval
        End Get
        Set(ByVal value As Integer)
            mInterval = value
        End Set
    End Property

    Public Property LastRunDate As Date
        Get
            Return mLastRun
        End Get
        Set(ByVal value As Date)
            mLastRun = value
        End Set
    End Property

    Public Property TaskID As Integer
        Get
            Return mTaskID
        End Get
        Set(ByVal value As Integer)
            mTaskID = value
        End Set
    End Property

    ''' <summary>
    ''' Adds the interval to the last run time in the unit chosen by the interval type and reports
    ''' whether that moment has been reached. For example, Week with interval 2 adds 14 days, so the
    ''' item is due once curDate is at or past that point. An equal time counts as due.
    ''' </summary>
    Public Function TimeToRun(curDate As Date) As Boolean
        Dim nextRun As Date
        With mLastRun
            Select Case mIntervalType
                Case Enums.ScheduleIntervals.Day
                    nextRun = .AddDays(mInterval)
                Case Enums.ScheduleIntervals.Hour
                    nextRun = .AddHours(mInterval)
                Case Enums.ScheduleIntervals.Minute
                    nextRun = .AddMinutes(mInterval)
                Case Enums.ScheduleIntervals.Month
                    nextRun = .AddMonths(mInterval)
                Case Enums.ScheduleIntervals.Week
                    nextRun = .AddDays(mInterval * 7)
            End Select
        End With
        If nextRun <= curDate Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns False with erMsg filled on the first failure, and exceptions are caught into erMsg.
    ''' Child parameters saved before a failing one are not rolled back here.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim params As OleDb.OleDbParameter() = LoadDBParameters()
            If Not DT.ExecuteSP("[SaveScheduleItem]", params, erMsg) Then Return False
            ' The last parameter is @NewID, the output added last by LoadDBParameters, so this
            ' picks up the ID assigned to a new item. If that order changes, the wrong value is
            ' read.
            mItemID = xNullFunctions.iNull(params(params.Length - 1).Value, 0, True)
            For Each param As SchedulerItemParameter In Me.Parameters
                ' Each child takes the item's current ID before it saves, so parameters of a newly
                ' created item are linked to the ID just returned.
                param.ParentID = Me.mItemID
                If Not param.Save(erMsg) Then Return False
            Next
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    Public Function Delete(ByRef erMsg As String) As Boolean
        Try
            ' The item ID is built into the command text rather than passed as a parameter.
            If Not DT.ExecuteSQL("EXEC [DeleteScheduleItem] " & xNullFunctions.iNull(mItemID, 1, True),
                                  erMsg, Nothing) Then Return False
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    Public Function LoadDBParameters() As OleDb.OleDbParameter()
        Dim params As New ArrayList
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mItemID, "@ItemID", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mItemName, "@ItemName", ParameterDirection.Input, 255))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mTaskType, "@TaskType", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mIntervalType, "@IntervalType", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mInterval, "@Interval", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mTaskID, "@TaskID", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mProcessThisTask, "@ProcessThisTask", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, mSchedTime, "@SchedTime", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
        ' Passing the element type makes ToArray return an OleDbParameter array rather than an
        ' Object array.
        Return params.ToArray(GetType(OleDb.OleDbParameter))
    End Function
End Class
