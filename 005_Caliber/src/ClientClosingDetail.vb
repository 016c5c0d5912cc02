' Holds one client's last AR, AP and GL closing dates, read from a data row, and works out
' candidate and next closing dates from the client's closing day of the month. The date
' calculations clamp that day to the length of the target month, so a day above 28 falls on the
' month's last day when the month is shorter. Callers choose closings through the NewXXClose flags
' and NewXXCloseDate properties, then call SaveNewClosingDates, which passes each flagged closing
' through BuildParams to the SaveClientClosing stored procedure. A manual next date, once set,
' replaces the calculated next date for that ledger.
Imports System.Reflection

Public Class ClientClosingDetail
    Private mClientName As String = ""
    Private mClientID As Integer = 0
    Private mARClosingDate As Date
    Private mAPClosingDate As Date
    Private mGLClosingDate As Date
    Private mClientDefaultClosingDay As Integer = 0

    ''' <summary>
    ''' Set by the caller to choose which closings SaveNewClosingDates writes; each flag pairs with
    ''' the matching mNew...CloseDate field below.
    ''' </summary>
    Private mNewARClose As Boolean = False
    Private mNewAPClose As Boolean = False
    Private mNewGLClose As Boolean = False
    Private mNewARCloseDate As Date
    Private mNewAPCloseDate As Date
    Private mNewGLCloseDate As Date

    Private mLastARCloseID As Integer = 0
    Private mLastAPCloseID As Integer = 0
    Private mLastGLCloseID As Integer = 0

    Private mErrorText As String = ""

    ''' <summary>
    ''' Each manual date has a flag that its property setter raises; once raised, the matching
    ''' NextCalc property returns the manual date instead of calculating one. No member of the class
    ''' lowers the flag again.
    ''' </summary>
    Private mManualARDate As Date
    Private mSetManualARDate As Boolean = False
    Private mManualAPDate As Date
    Private mSetManualAPDate As Boolean = False
    Private mManualGLDate As Date
    Private mSetManualGLDate As Boolean = False

    ''' <summary>
    ''' Reads ClientID, ClientName, the three closing dates and ClientClosingDay from the row, so
    ''' the row must contain all six columns.
    ''' </summary>
    Sub New(ByVal dr As DataRow)

        mClientID = AlmeVo.xNullFunctions.iNull(dr.Item("ClientID"), 0, True)
        mClientName = AlmeVo.xNullFunctions.sNull(dr.Item("ClientName"), 0, True)
        mARClosingDate = AlmeVo.xNullFunctions.dNull(dr.Item("ARClosingDate"), 0, True)
        mAPClosingDate = AlmeVo.xNullFunctions.dNull(dr.Item("APClosingDate"), 0, True)
        mGLClosingDate = AlmeVo.xNullFunctions.dNull(dr.Item("GLClosingDate"), 0, True)
        mClientDefaultClosingDay = AlmeVo.xNullFunctions.iNull(dr.Item("ClientClosingDay"), 0, True)
        ' A closing day of 0 becomes 31, which the clamping below turns into the last day of each
        ' month.
        If mClientDefaultClosingDay = 0 Then
            mClientDefaultClosingDay = 31
        End If

    End Sub

    ''' <summary>
    ''' Builds an ArrayList of ListItem entries, each with CStr of a date as text and the date as
    ''' value, starting at the chosen ledger's last closing month and running monthly until past
    ''' today. The function declares no return type, so callers receive it as Object.
    ''' </summary>
    Public Function GetMonthArray(ctClosingType As AlmeVo.Enums.ClosingTypes)

        ' Timing pattern shared by the methods here: Enter is logged only when enabled, the
        ' stopwatch always runs, faults are logged and rethrown, and the elapsed time is logged in
        ' Finally.
        If LoggingService.EnableTimeLogging Then
            LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), GLCategories.GLClosingPeriods, ctClosingType)
        End If
        Dim sw = Stopwatch.StartNew()

        Try

            Dim dtStart As Date

            ' Only the year and month of the last closing are kept; the day is replaced by the
            ' client's closing day below. A closing type not listed here leaves dtStart at its
            ' default value.
            Select Case ctClosingType
                Case AlmeVo.Enums.ClosingTypes.acARClosing
                    dtStart = New Date(mARClosingDate.Year, mARClosingDate.Month, 1)
                Case AlmeVo.Enums.ClosingTypes.acAPClosing
                    dtStart = New Date(mAPClosingDate.Year, mAPClosingDate.Month, 1)
                Case AlmeVo.Enums.ClosingTypes.acGLClosing
                    dtStart = New Date(mGLClosingDate.Year, mGLClosingDate.Month, 1)
            End Select

            ' Closing day 31 with a last closing in a 30-day month gives day 30; closing day 15
            ' gives day 15 in any month. Days up to 28 exist in every month, so they need no
            ' check.
            If mClientDefaultClosingDay > 28 Then
                If Date.DaysInMonth(dtStart.Year, dtStart.Month) < mClientDefaultClosingDay Then
                    dtStart = New Date(dtStart.Year, dtStart.Month, Date.DaysInMonth(dtStart.Year, dtStart.Month))
                Else
                    dtStart = New Date(dtStart.Year, dtStart.Month, mClientDefaultClosingDay)
                End If
            Else
                dtStart = New Date(dtStart.Year, dtStart.Month, mClientDefaultClosingDay)
            End If
            ' A last closing in year 2000, the year of the literal that the LastXXClosingDate
            ' properties report as <NA>, is treated as no closing: the start moves to the client's
            ' closing day in the month before today's month, reached by stepping one day back from
            ' the first of this month.
            If dtStart.Year = 2000 Then
                dtStart = Date.Today
                dtStart = New Date(dtStart.Year, dtStart.Month, 1)
                dtStart = dtStart.AddDays(-1)
                If mClientDefaultClosingDay > 28 Then
                    If Date.DaysInMonth(dtStart.Year, dtStart.Month) < mClientDefaultClosingDay Then
                        dtStart = New Date(dtStart.Year, dtStart.Month, Date.DaysInMonth(dtStart.Year, dtStart.Month))
                    Else
                        dtStart = New Date(dtStart.Year, dtStart.Month, mClientDefaultClosingDay)
                    End If
                Else
                    dtStart = New Date(dtStart.Year, dtStart.Month, mClientDefaultClosingDay)
                End If


            End If
            Dim thisItem As Common_Objects.ListItem

            Dim alMnths As New ArrayList

            Dim dtStartDate As Date = dtStart

            Dim BollKeep As Boolean = True

            Dim IntDateInt As Integer = 0
            Dim dtAddMonth As Date
            ' Each pass offsets from the original start rather than from the previous entry, so
            ' AddMonths is always applied to dtStartDate.
            While BollKeep
                dtAddMonth = dtStartDate.AddMonths(IntDateInt)
                ' AddMonths keeps the start's day when it fits, so a start clamped to day 28 in a
                ' 28-day month would stay on 28 in later months; this raises it back to the
                ' closing day, capped at the month's length. Example: closing day 31, start on day
                ' 28, one month on gives day 28 in a 31-day month, corrected to 31.
                If dtAddMonth.Day < mClientDefaultClosingDay Then
                    If Date.DaysInMonth(dtAddMonth.Year, dtAddMonth.Month) > dtAddMonth.Day Then
                        dtAddMonth = New Date(dtAddMonth.Year, dtAddMonth.Month, Math.Min(mClientDefaultClosingDay, Date.DaysInMonth(dtAddMonth.Year, dtAddMonth.Month)))
                    End If
                End If
                thisItem = New Common_Objects.ListItem(CStr(dtAddMonth), dtAddMonth)
                alMnths.Add(thisItem)
                ' Stops only after at least four entries (offsets 0 to 3) and once the unclamped
                ' date for this offset is after today, so that first entry past today is still in
                ' the list. Example: a start five months back gives six entries if this month's
                ' closing day is after today, otherwise seven.
                If IntDateInt >= 3 And dtStartDate.AddMonths(IntDateInt) > Today() Then
                    BollKeep = False
                End If
                IntDateInt += 1
            End While

            Return alMnths
        Catch ex As Exception
            If LoggingService.EnableTimeLogging Then
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            End If
            Throw
        Finally
            sw.Stop()
            If LoggingService.EnableTimeLogging Then
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, GLCategories.GLClosingPeriods)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Maps 1 to 12 to English month names and any other number to an empty string, inside the same
    ''' timing pattern.
    ''' </summary>
    Private Function GetMonth(ByVal mnth As Integer) As String
        If LoggingService.EnableTimeLogging Then
            LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), GLCategories.GLClosingPeriods, mnth)
        End If
        Dim sw = Stopwatch.StartNew()

        Try

            Select Case mnth
                Case 1
                    Return "January"
                Case 2
                    Return "February"
                Case 3
                    Return "March"
                Case 4
                    Return "April"
                Case 5
                    Return "May"
                Case 6
                    Return "June"
                Case 7
                    Return "July"
                Case 8
                    Return "August"
                Case 9
                    Return "September"
                Case 10
                    Return "October"
                Case 11
                    Return "November"
                Case 12
                    Return "December"
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            If LoggingService.EnableTimeLogging Then
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            End If
            Throw
        Finally
            sw.Stop()
            If LoggingService.EnableTimeLogging Then
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, GLCategories.GLClosingPeriods)
            End If
        End Try
    End Function

    Public Property ClientName() As String
        Get
            Return mClientName
        End Get
        Set(ByVal value As String)
            mClientName = value
        End Set
    End Property

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property

    Public Property ClientDefaultClosingDay As Integer
        Get
            Return mClientDefaultClosingDay
        End Get
        Set(value As Integer)
            mClientDefaultClosingDay = value
        End Set
    End Property

    ''' <summary>
    ''' Returns &lt;NA&gt; when the stored date equals the literal below, otherwise the date in the
    ''' current culture's short date format.
    ''' </summary>
    Public ReadOnly Property LastARClosingDate() As String
        Get
            If mARClosingDate = #1/1/2000# Then
                Return "<NA>"
            Else
                Return mARClosingDate.ToShortDateString
            End If
        End Get
    End Property

    Public ReadOnly Property LastAPClosingDate() As String
        Get
            If mAPClosingDate = #1/1/2000# Then
                Return "<NA>"
            Else
                Return mAPClosingDate.ToShortDateString
            End If
        End Get
    End Property

    Public ReadOnly Property LastGLClosingDate() As String
        Get
            If mGLClosingDate = #1/1/2000# Then
                Return "<NA>"
            Else
                Return mGLClosingDate.ToShortDateString
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the last closing day at 23:59:59, the same time of day the NewXXCloseDate setters
    ''' store; if construction throws, it returns Nothing, which for Date is its minimum value.
    ''' </summary>
    Public ReadOnly Property DateOFLastARClosingDate() As Date
        Get
            Try
                Return New Date(mARClosingDate.Year, mARClosingDate.Month, mARClosingDate.Day, 23, 59, 59)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public ReadOnly Property DateOFLastAPClosingDate() As Date
        Get
            Try
                Return New Date(mAPClosingDate.Year, mAPClosingDate.Month, mAPClosingDate.Day, 23, 59, 59)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public ReadOnly Property DateOFLastGLClosingDate() As Date
        Get
            Try
                Return New Date(mGLClosingDate.Year, mGLClosingDate.Month, mGLClosingDate.Day, 23, 59, 59)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    Public ReadOnly Property ManualSetNextARDate As Boolean
        Get
            Return mSetManualARDate
        End Get
    End Property
    ''' <summary>
    ''' Setting a value also marks the date as manual; it is stored as given, without the end-of-day
    ''' time the NewXXCloseDate setters apply.
    ''' </summary>
    Public Property ManualNextARDate As Date
        Get
            Return mManualARDate
        End Get
        Set(value As Date)
            mManualARDate = value
            mSetManualARDate = True
        End Set
    End Property

    ''' <summary>
    ''' Without a manual date, starts at the client's closing day in the month before today's month
    ''' and moves forward a month at a time until the date is past the last AR closing. It only
    ''' moves forward, so with an old last closing the result is last month's closing day. Example:
    ''' closing day 15 and last closing on last month's 15th: the start equals it, the loop runs
    ''' once, giving this month's 15th.
    ''' </summary>
    Public ReadOnly Property NextCalcARClosingDate() As Date
        Get
            If mSetManualARDate Then
                Return mManualARDate
            Else
                Dim dt = New Date(Date.Today.Year, Date.Today.Month, 1)
                dt = dt.AddDays(-1)
                If mClientDefaultClosingDay > 28 Then
                    If Date.DaysInMonth(dt.Year, dt.Month) < mClientDefaultClosingDay Then
                        dt = New Date(dt.Year, dt.Month, Date.DaysInMonth(dt.Year, dt.Month))
                    Else
                        dt = New Date(dt.Year, dt.Month, mClientDefaultClosingDay)
                    End If
                Else
                    dt = New Date(dt.Year, dt.Month, mClientDefaultClosingDay)
                End If
                ' Comparing against the day after the last closing makes a candidate equal to the
                ' last closing day advance as well.
                Do While dt < mARClosingDate.AddDays(1)
                    dt = dt.AddMonths(1)
                    ' Re-clamping after AddMonths restores the closing day when a shorter month
                    ' had lowered it, for example day 30 becomes 31 in a 31-day month when the
                    ' closing day is 31.
                    dt = New Date(dt.Year, dt.Month, Math.Min(mClientDefaultClosingDay, Date.DaysInMonth(dt.Year, dt.Month)))
                Loop
                Return dt
            End If
        End Get
    End Property
    Public ReadOnly Property ManualSetNextAPDate As Boolean
        Get
            Return mSetManualAPDate
        End Get
    End Property
    Public Property ManualNextAPDate As Date
        Get
            Return mManualAPDate
        End Get
        Set(value As Date)
            mManualAPDate = value
            mSetManualAPDate = True
        End Set
    End Property

    ''' <summary>
    ''' Same calculation as NextCalcARClosingDate, driven by the AP closing date and the manual AP
    ''' date.
    ''' </summary>
    Public ReadOnly Property NextCalcAPClosingDate() As Date
        Get
            If mSetManualAPDate Then
                Return mManualAPDate
            Else
                Dim dt = New Date(Date.Today.Year, Date.Today.Month, 1)
                dt = dt.AddDays(-1)
                If mClientDefaultClosingDay > 28 Then
                    If Date.DaysInMonth(dt.Year, dt.Month) < mClientDefaultClosingDay Then
                        dt = New Date(dt.Year, dt.Month, Date.DaysInMonth(dt.Year, dt.Month))
                    Else
                        dt = New Date(dt.Year, dt.Month, mClientDefaultClosingDay)
                    End If
                Else
                    dt = New Date(dt.Year, dt.Month, mClientDefaultClosingDay)
                End If
                Do While dt < mAPClosingDate.AddDays(1)
                    dt = dt.AddMonths(1)
                    dt = New Date(dt.Year, dt.Month, Math.Min(mClientDefaultClosingDay, Date.DaysInMonth(dt.Year, dt.Month)))
                Loop
                Return dt
            End If
        End Get
    End Property
    Public ReadOnly Property ManualSetNextGLDate As Boolean
        Get
            Return mSetManualGLDate
        End Get
    End Property
    Public Property ManualNextGLDate As Date
        Get
            Return mManualGLDate
        End Get
        Set(value As Date)
            mManualGLDate = value
            mSetManualGLDate = True
        End Set
    End Property
    ''' <summary>
    ''' Same calculation as NextCalcARClosingDate, driven by the GL closing date and the manual GL
    ''' date.
    ''' </summary>
    Public ReadOnly Property NextCalcGLClosingDate() As Date
        Get
            If mSetManualGLDate Then
                Return mManualGLDate
            Else
                Dim dt = New Date(Date.Today.Year, Date.Today.Month, 1)
                dt = dt.AddDays(-1)
                If mClientDefaultClosingDay > 28 Then
                    If Date.DaysInMonth(dt.Year, dt.Month) < mClientDefaultClosingDay Then
                        dt = New Date(dt.Year, dt.Month, Date.DaysInMonth(dt.Year, dt.Month))
                    Else
                        dt = New Date(dt.Year, dt.Month, mClientDefaultClosingDay)
                    End If
                Else
                    dt = New Date(dt.Year, dt.Month, mClientDefaultClosingDay)
                End If
                Do While dt < mGLClosingDate.AddDays(1)
                    dt = dt.AddMonths(1)
                    dt = New Date(dt.Year, dt.Month, Math.Min(mClientDefaultClosingDay, Date.DaysInMonth(dt.Year, dt.Month)))
                Loop
                Return dt
            End If
        End Get
    End Property
    Public Property NewARClose() As Boolean
        Get
            Return mNewARClose
        End Get
        Set(ByVal value As Boolean)
            mNewARClose = value
        End Set
    End Property

    Public Property NewARCloseDate() As Date
        Get
            Return mNewARCloseDate
        End Get
        Set(ByVal value As Date)
            ' Keeps only the calendar day and stores it at 23:59:59, dropping any time the caller
            ' passed; this is the value SaveNewClosingDates sends.
            mNewARCloseDate = New Date(value.Year, value.Month, value.Day, 23, 59, 59)

        End Set
    End Property

    Public Property NewAPClose() As Boolean
        Get
            Return mNewAPClose
        End Get
        Set(ByVal value As Boolean)
            mNewAPClose = value
        End Set
    End Property

    Public Property NewAPCloseDate() As Date
        Get
            Return mNewAPCloseDate
        End Get
        Set(ByVal value As Date)
            ' Stored as the end of the chosen day, like the AR and GL close dates.
            mNewAPCloseDate = New Date(value.Year, value.Month, value.Day, 23, 59, 59)
        End Set
    End Property

    Public Property NewGLClose() As Boolean
        Get
            Return mNewGLClose
        End Get
        Set(ByVal value As Boolean)
            mNewGLClose = value
        End Set
    End Property

    Public Property NewGLCloseDate() As Date
        Get
            Return mNewGLCloseDate
        End Get
        Set(ByVal value As Date)
            mNewGLCloseDate = New Date(value.Year, value.Month, value.Day, 23, 59, 59)
        End Set
    End Property

    Public Property ErrorText() As String
        Get
            Return mErrorText
        End Get
        Set(ByVal value As String)
            mErrorText = value
        End Set
    End Property

    ''' <summary>
    ''' Writes each flagged closing in the order AR, AP, GL through the same stored procedure,
    ''' passing erMsg by reference to each ExecuteSP call. The first failure returns False at once,
    ''' leaving later closings unsent while earlier ones have already executed and are not undone
    ''' here. With no flags set it returns True without calling the database.
    ''' </summary>
    Public Function SaveNewClosingDates(ByRef erMsg As String) As Boolean

        If LoggingService.EnableTimeLogging Then
            LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), UICategories.GLClosingPeriodsSave)
        End If
        Dim sw = Stopwatch.StartNew()

        Try

            Dim prms As System.Data.OleDb.OleDbParameter()

            If mNewARClose Then
                prms = BuildParams(AlmeVo.Enums.ClosingTypes.acARClosing, mNewARCloseDate)
                If Not DT.ExecuteSP("[SaveClientClosing]", prms, erMsg) Then
                    Return False
                End If
            End If

            If mNewAPClose Then
                prms = BuildParams(AlmeVo.Enums.ClosingTypes.acAPClosing, mNewAPCloseDate)
                If Not DT.ExecuteSP("[SaveClientClosing]", prms, erMsg) Then
                    Return False
                End If
            End If

            If mNewGLClose Then
                prms = BuildParams(AlmeVo.Enums.ClosingTypes.acGLClosing, mNewGLCloseDate)
                If Not DT.ExecuteSP("[SaveClientClosing]", prms, erMsg) Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            If LoggingService.EnableTimeLogging Then
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            End If
            Throw
        Finally
            sw.Stop()
            If LoggingService.EnableTimeLogging Then
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, UICategories.GLClosingPeriodsSave)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds the four input parameters in the order ClientID, ClosingType, ClosingDate, UserID,
    ''' with the user taken from the global current user's RefID and the closing type enum sent as
    ''' an Integer. The ArrayList is converted to a typed OleDbParameter array to match the declared
    ''' return type.
    ''' </summary>
    Private Function BuildParams(ByVal CloseType As AlmeVo.Enums.ClosingTypes, ByVal CloseDate As Date) As System.Data.OleDb.OleDbParameter()
        If LoggingService.EnableTimeLogging Then
            LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), GLCategories.GLClosingPeriods, CloseType, CloseDate)
        End If
        Dim sw = Stopwatch.StartNew()

        Try

            Return New ArrayList({
              AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, mClientID, "@ClientID", System.Data.ParameterDirection.Input, 0),
             AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, CloseType, "@ClosingType", System.Data.ParameterDirection.Input, 0),
             AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Date, CloseDate, "@ClosingDate", System.Data.ParameterDirection.Input, 0),
             AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", System.Data.ParameterDirection.Input, 0)
             }).ToArray(GetType(System.Data.OleDb.OleDbParameter))

        Catch ex As Exception
            If LoggingService.EnableTimeLogging Then
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            End If
            Throw
        Finally
            sw.Stop()
            If LoggingService.EnableTimeLogging Then
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, GLCategories.GLClosingPeriods)
            End If
        End Try
    End Function

End Class
