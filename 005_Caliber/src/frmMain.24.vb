' Adds to the main form a synchronous delinquency load and two nested helper classes for scheduled
' work. LoadDelinquencyChartData calls LoadAdminDelinquencies, which calls the delinquency
' viewer's background-worker handler directly on the calling thread. ScheduleTaskItem pairs a
' schedule definition with a Task and the date it last ran. Its TimeToRun derives the next due
' time from those and compares it with a supplied date. Task carries the settings one scheduled
' job needs, such as its type, ID, connection string, paths, client name and active flag, along
' with helpers for grouping auto reconciliation items and expanding file-name tokens.
Imports Caliber.Main.Functions
Imports Caliber.Data
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports EO.Pdf
Imports Caliber.Objects
Imports AlmeVo

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub LoadAdminDelinquencies()
        ' Calling the DoWork handler with a null sender and empty event arguments runs the load
        ' synchronously, so the caller blocks until the viewer's data is loaded. Any result the
        ' handler sets on the event arguments is discarded here.
        mAdmin.fDV.bwLoadDelinquencies_DoWork(Nothing, New System.ComponentModel.DoWorkEventArgs(Nothing))
    End Sub

    ''' <summary>
    ''' Loads the delinquency viewer's data for the dashboard charts; LoadDelinquencyForCharts runs
    ''' it on a worker thread when the viewer holds no data yet.
    ''' </summary>
    Private Sub LoadDelinquencyChartData()
        LoadAdminDelinquencies()
    End Sub

    Private Class ScheduleTaskItem
        Private mSchedItem As Common_Objects.ScheduleItem
        Private mTask As Task

        Private mLastRun As Date
        Private mProcessThisTask As Boolean = False
        ''' <summary>
        ''' Built from a schedule row: LastRun is read through dNull with the given fallback
        ''' arguments, and the item is flagged for processing. SchedItem must still be assigned
        ''' before TimeToRun is called, since TimeToRun reads it without a null check.
        ''' </summary>
        Public Sub New(ByVal dr As DataRow)
            mLastRun = xNullFunctions.dNull(dr.Item("LastRun"), 0, True)
            mProcessThisTask = True
        End Sub

        ''' <summary>
        ''' Leaves LastRunDate at the Date default (MinValue) and ProcessThisTask False until the
        ''' properties are set.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property SchedItem() As Common_Objects.ScheduleItem
            Get
                Return mSchedItem
            End Get
            Set(ByVal value As Common_Objects.ScheduleItem)
                mSchedItem = value
            End Set
        End Property
        Public Property ProcessThisTask() As Boolean
            Get
                Return mProcessThisTask
            End Get
            Set(ByVal value As Boolean)
                mProcessThisTask = value
            End Set
        End Property

        Public Property Task() As Task
            Get
                Return mTask
            End Get
            Set(ByVal value As Task)
                mTask = value
            End Set
        End Property
        Public Property LastRunDate() As Date
            Get
                Return mLastRun
            End Get
            Set(ByVal value As Date)
                mLastRun = value
            End Set
        End Property

        ''' <summary>
        ''' Works out the next due moment from LastRunDate and the schedule's interval, then returns
        ''' True when that moment is at or before curDate.
        ''' </summary>
        Public Function TimeToRun(ByVal curDate As Date) As Boolean
            Dim NextRunDate As Date
            With Me.mSchedItem
                Select Case .IntervalType
                    Case Is = Enums.ScheduleIntervals.Daily
                        NextRunDate = mLastRun.AddDays(1)
                        ' Daily keeps the date one day after the last run but replaces its time
                        ' with ScheduledTime. For example, a last run on the 10th at 09:15 with
                        ' ScheduledTime 06:30 gives the 11th at 06:30.
                        NextRunDate = New Date(NextRunDate.Year, NextRunDate.Month, NextRunDate.Day, .ScheduledTime.Hour, .ScheduledTime.Minute, 0)
                    Case Is = Enums.ScheduleIntervals.Days
                        ' Days, Hours, Minutes, Months and Weeks add Interval units to the last
                        ' run and keep its time of day unchanged.
                        NextRunDate = mLastRun.AddDays(.Interval)
                    Case Is = Enums.ScheduleIntervals.Hours
                        NextRunDate = mLastRun.AddHours(.Interval)
                    Case Is = Enums.ScheduleIntervals.Minutes
                        NextRunDate = mLastRun.AddMinutes(.Interval)
                    Case Is = Enums.ScheduleIntervals.Months
                        NextRunDate = mLastRun.AddMonths(.Interval)
                    Case Is = Enums.ScheduleIntervals.MonthsDayX
                        NextRunDate = mLastRun.AddMonths(1)
                        Dim doneFlag As Boolean
                        doneFlag = False
                        ' Interval holds the target day of month here. A day past the month's end
                        ' makes the Date constructor throw, and the catch steps back one day until
                        ' the date fits. So Interval 31 landing in April tries the 31st, then
                        ' settles on the 30th.
                        Dim curDayOfMonth As Integer = .Interval
                        While doneFlag = False
                            Try
                                NextRunDate = New Date(NextRunDate.Year, NextRunDate.Month, curDayOfMonth, .ScheduledTime.Hour, .ScheduledTime.Minute, 0)
                                doneFlag = True
                            Catch ex As System.Exception
                                curDayOfMonth -= 1
                            End Try
                        End While
                    Case Is = Enums.ScheduleIntervals.Weeks
                        NextRunDate = mLastRun.AddDays(.Interval * 7)
                    Case Is = Enums.ScheduleIntervals.WeeklyDayX
                        NextRunDate = mLastRun.AddDays(7)
                        ' WeeklyDayX moves one week on and, like Daily, takes ScheduledTime's hour
                        ' and minute with seconds set to zero.
                        NextRunDate = New Date(NextRunDate.Year, NextRunDate.Month, NextRunDate.Day, .ScheduledTime.Hour, .ScheduledTime.Minute, 0)
                End Select
            End With
            ' An IntervalType that matches no case leaves NextRunDate at the Date default, which
            ' is earlier than any curDate, so the result is True.
            If NextRunDate <= curDate Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class
    Private Class Task
        Private mTaskType As Enums.TaskTypes
        Private mTaskID As Integer = 0
        Private mUpgradePackagePath As String = ""
        Private mWSFileLocation As String = ""
        Private mConnString As String = ""
        Private mActive As Boolean = True
        Private mClientName As String = ""
        Private upgradeFilePath As String = ""
        Private upgradeFolderLocation As String = ""
        Private mDownloadComplete As Boolean = False
        Private mDownloadErr As Boolean = False
        Private mDownloadErMsg As String = ""

        ''' <summary>
        ''' Reads TaskID from the row; the other constructor leaves the ID at 0.
        ''' </summary>
        Public Sub New(ByVal dr As DataRow, ByVal tt As Enums.TaskTypes, ByVal upgPackagePath As String, ByVal WSFileLocation As String, ByVal cnString As String, ByVal bActive As Boolean, ByVal sClientName As String)
            mTaskType = tt
            mTaskID = xNullFunctions.iNull(dr.Item("TaskID"), 0, True)
            mActive = bActive
            mUpgradePackagePath = upgPackagePath
            mWSFileLocation = WSFileLocation
            mConnString = cnString
            mClientName = sClientName
        End Sub

        Public Sub New(ByVal tt As Enums.TaskTypes, ByVal upgPackagePath As String, ByVal WSFileLocation As String, ByVal cnString As String, ByVal bActive As Boolean, ByVal sClientName As String)
            mTaskType = tt
            mActive = bActive
            mUpgradePackagePath = upgPackagePath
            mWSFileLocation = WSFileLocation
            mConnString = cnString
            mClientName = sClientName
        End Sub

        Public Property Active() As Boolean
            Get
                Return mActive
            End Get
            Set(ByVal value As Boolean)
                mActive = value
            End Set
        End Property

        Public ReadOnly Property ConnString() As String
            Get
                Return mConnString
            End Get
        End Property

        Private Function ValidateCertCallback() As Object
            Return True
        End Function

        ''' <summary>
        ''' Returns the auto reconciliation import object
        ''' for the ParamValue2 specified, and creates one if one doesnt already exist.
        ''' </summary>
        Private Function GetARIItem(ByRef arItems As ArrayList, ByVal ParamValue2 As Integer) As AutoRecScheduleItemObject
            ' Matches on ParamValue2 by linear scan and returns the first hit. A miss appends a
            ' new item to the caller's list, so a later call with the same value returns that same
            ' object. This keeps one entry per ParamValue2 as long as items are added only here.
            For Each aobj As AutoRecScheduleItemObject In arItems
                If aobj.ParamValue2 = ParamValue2 Then
                    Return aobj
                End If
            Next
            Dim ario As New AutoRecScheduleItemObject
            ario.ParamValue2 = ParamValue2
            arItems.Add(ario)
            Return ario
        End Function

        Public Sub FileTransferCallback()

        End Sub

        Private Function BuildFileName(ByVal inputSTR As String) As String
            ' Now is read once, so every token reflects the same instant.
            Dim dDT As Date = Now
            ' Plain tokens such as [D], [M], [H] and [MIN] insert the number unpadded, so 9
            ' o'clock gives 9 for [H]. [DD], [MM], [HH], [M2] and [YY] go through the
            ' xNullFunctions formatting helpers instead. [MGMTCO] becomes the global management
            ' company name with spaces turned into underscores. No token is a substring of
            ' another, so the replacement order does not change the result.
            Return inputSTR.Replace("[MGMTCO]", Common_Objects.Globals.gMgmtCoName.Replace(" ", "_")).Replace("[D]", dDT.Day).Replace("[DD]", xNullFunctions.Ensure2Digits(dDT.Day)) _
                .Replace("[M]", dDT.Month).Replace("[MM]", xNullFunctions.Ensure2Digits(dDT.Month)).Replace("[YY]", xNullFunctions.Ensure2DigitYear(dDT.Year)) _
                .Replace("[YYYY]", dDT.Year).Replace("[H]", dDT.Hour).Replace("[HH]", xNullFunctions.Ensure2Digits(dDT.Hour)) _
                .Replace("[MIN]", dDT.Minute).Replace("[M2]", xNullFunctions.Ensure2Digits(dDT.Minute))
        End Function
    End Class

End Class
