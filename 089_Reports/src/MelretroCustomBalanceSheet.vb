' Defines the data holders for a balance sheet report, plus the report class that loads its
' balances. ObjectAccount nodes hold their own totals, a child list and per-period amounts, and
' ObjectAccountType instances sort by account number through CompareTo. MelretroCustomBalanceSheet
' works out the fiscal year start date in its constructor from the posting cutoff and a fiscal
' start month. RunReport then passes the client, the cutoff and that start date to a stored
' procedure and fills a DataSet, which callers read through CustomReportDataSet. RunHTMLReport
' only logs its timing and returns True.
Imports CaliberData
Imports Common_Objects
Imports CommonClasses
Imports AlmeVo
Imports SharedObjects

#Region " Objects "


''' <summary>
''' An account node that carries its own actual, budget and year-to-date figures, a list of child
''' accounts and a list of per-period amounts.
''' </summary>
Public Class ObjectAccount
    Private mAccountID As Int32 = 0
    Private mAccountName As String = ""
    Private mAccountNumber As String = ""
    Private mTotal As Decimal = 0
    Private mYTDTotal As Decimal = 0
    Private mBudgeted As Decimal = 0
    Private mYTDBudgeted As Decimal = 0
    Private mChildren As ArrayList
    Private mCostCenterID As Integer = 0
    Private mShowAccountNumber As Boolean = False
    Private mARPeriodAmounts As ArrayList

    Public Sub New(ByVal bShowAccountNumber As Boolean)
        mShowAccountNumber = bShowAccountNumber
    End Sub
    Public Property PeriodAmounts() As ArrayList
        Get
            ' Creating the list on first read means this getter never returns Nothing, even after
            ' the setter has been given Nothing.
            If mARPeriodAmounts Is Nothing Then mARPeriodAmounts = New ArrayList
            Return mARPeriodAmounts
        End Get
        Set(ByVal Val As ArrayList)
            mARPeriodAmounts = Val
        End Set
    End Property
    ''' <summary>
    ''' Does a linear scan and returns the first entry whose PeriodIndex matches, or Nothing when
    ''' none does; any entry in the list that is not an ObjectPeriodAmounts makes the loop throw.
    ''' </summary>
    Public Function GetPeriodAmount(ByVal PeriodIndex As Integer) As ObjectPeriodAmounts
        For Each ob As ObjectPeriodAmounts In PeriodAmounts
            If ob.PeriodIndex = PeriodIndex Then
                Return ob
            End If
        Next
        Return Nothing
    End Function
    Public Property AccountID() As Integer
        Get
            Return mAccountID
        End Get
        Set(ByVal Val As Integer)
            mAccountID = Val
        End Set
    End Property
    Public Property AccountName() As String
        Get
            Return mAccountName
        End Get
        Set(ByVal val As String)
            mAccountName = val
        End Set
    End Property
    Public Property AccountNumber() As String
        Get
            Return mAccountNumber
        End Get
        Set(ByVal Val As String)
            mAccountNumber = Val
        End Set
    End Property

    Public Property ChildAccounts() As ArrayList
        Get
            ' Lazy creation lets callers add children without checking for Nothing first.
            If mChildren Is Nothing Then
                mChildren = New ArrayList
            End If
            Return mChildren
        End Get
        Set(ByVal Val As ArrayList)
            mChildren = Val
        End Set
    End Property

    Public Property Total() As Decimal
        Get
            Return mTotal
        End Get
        Set(ByVal Val As Decimal)
            mTotal = Val
        End Set
    End Property

    Public Property YTDTotal() As Decimal
        Get
            Return mYTDTotal
        End Get
        Set(ByVal Val As Decimal)
            mYTDTotal = Val
        End Set
    End Property

    Public Property Budgeted() As Decimal
        Get
            Return mBudgeted
        End Get
        Set(ByVal Val As Decimal)
            mBudgeted = Val
        End Set
    End Property

    Public Property YTDBudgeted() As Decimal
        Get
            Return mYTDBudgeted
        End Get
        Set(ByVal Val As Decimal)
            mYTDBudgeted = Val
        End Set
    End Property
    ''' <summary>
    ''' Adds this node's own mTotal to the CalculatedTotal of each child, so the figure rolls up a
    ''' whole subtree. Each child must be a ReportAccount or the loop throws; a node with no
    ''' children returns just mTotal.
    ''' </summary>
    Public ReadOnly Property CalculatedTotal() As Decimal
        Get
            Dim ret As Decimal = 0
            For Each Account As ReportAccount In ChildAccounts
                ret += Account.CalculatedTotal
            Next
            ret += mTotal
            Return ret
        End Get
    End Property
    Public Property CostCenterID() As Integer
        Get
            Return mCostCenterID
        End Get
        Set(ByVal Val As Integer)
            mCostCenterID = Val
        End Set
    End Property
    ''' <summary>
    ''' The account number prefix appears only when the object was built with bShowAccountNumber set
    ''' to True.
    ''' </summary>
    Public Overrides Function ToString() As String
        If mShowAccountNumber = True Then
            Return mAccountNumber & " - " & mAccountName
        Else
            Return mAccountName
        End If
    End Function
End Class

''' <summary>
''' One period's actual and budget totals, keyed by PeriodIndex so that
''' ObjectAccount.GetPeriodAmount can find them.
''' </summary>
Public Class ObjectPeriodAmounts
    Private mTotal As Decimal = 0
    Private mBudgetTotal As Decimal = 0
    Private mPeriodIndex As Integer = 0

    Public Property Total() As Decimal
        Get
            Return mTotal
        End Get
        Set(ByVal Val As Decimal)
            mTotal = Val
        End Set
    End Property

    Public Property BudgetTotal() As Decimal
        Get
            Return mBudgetTotal
        End Get
        Set(ByVal Val As Decimal)
            mBudgetTotal = Val
        End Set
    End Property

    Public Property PeriodIndex() As Integer
        Get
            Return mPeriodIndex
        End Get
        Set(ByVal Val As Integer)
            mPeriodIndex = Val
        End Set
    End Property
End Class

''' <summary>
''' An account-type node whose ordering comes from its account number, so lists of these can be
''' sorted with ArrayList.Sort.
''' </summary>
Public Class ObjectAccountType
    Implements IComparable
    Private mAccountID As Int32 = 0
    Private mAccountName As String = ""
    Private mAccountNumber As String = ""
    Private mChildren As ArrayList
    Private mShowAccountNumber As Boolean = False
    Public Sub New(ByVal bShowAccountNumber As Boolean)
        mShowAccountNumber = bShowAccountNumber
    End Sub
    Public Property AccountID() As Integer
        Get
            Return mAccountID
        End Get
        Set(ByVal Val As Integer)
            mAccountID = Val
        End Set
    End Property

    Public Property AccountName1() As String
        Get
            Return mAccountName
        End Get
        Set(ByVal val As String)
            mAccountName = val
        End Set
    End Property

    Public Property AccountNumber1() As String
        Get
            Return mAccountNumber
        End Get
        Set(ByVal Val As String)
            mAccountNumber = Val
        End Set
    End Property
    Public Property ChildAccounts() As ArrayList
        Get
            If mChildren Is Nothing Then
                mChildren = New ArrayList
            End If
            Return mChildren
        End Get
        Set(ByVal Val As ArrayList)
            mChildren = Val
        End Set
    End Property
    Public Overrides Function ToString() As String
        If mShowAccountNumber = True Then
            Return mAccountNumber + " - " + mAccountName
        Else
            Return mAccountName
        End If
    End Function
    ''' <summary>
    ''' Shorter account numbers sort first: "900" comes before "1000" whatever the digits. Numbers
    ''' of equal length are compared digit by digit. At the first position where either character is
    ''' not a digit, the whole strings go to String.Compare instead, so "12A" against "12B" is
    ''' decided there.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Try
            ' A non-ObjectAccountType argument fails the cast, and a Nothing argument fails on its
            ' AccountNumber1. The Catch turns either case into 0, so such items count as equal
            ' rather than raising an error.
            Dim c As ObjectAccountType = CType(obj, ObjectAccountType)
            Dim s1 As String = Me.AccountNumber1
            Dim s2 As String = c.AccountNumber1
            If s1.Length > s2.Length Then Return 1
            If s1.Length < s2.Length Then Return -1

For i As Integer = 0 To s1.Length - 1
	Dim l1 As String = s1.Chars(i)
	Dim l2 As String = s2.Chars(i)
	' And evaluates both sides; a digit paired with a non-digit also falls to String.Compare.
	If IsNumeric(l1) And IsNumeric(l2) Then
		Dim i1 As Int32 = CInt(l1)
		Dim i2 As Int32 = CInt(l2)
		If i1 > i2 Then Return 1
		If i1 < i2 Then Return -1
	Else
		Return String.Compare(s1, s2)
	End If
Next
' Reaching this point means the strings have the same length and the same digit at every position.
Return 0
Catch
Return 0
End Try
End Function
End Class

''' <summary>
''' Pairs an integer ID with a decimal total.
''' </summary>
Public Class ObjectTotal
    Private mID As Int32
    Private mTot As Decimal
    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal Val As Integer)
            mID = Val
        End Set
    End Property
    Public Property Total() As Decimal
        Get
            Return mTot
        End Get
        Set(ByVal Val As Decimal)
            mTot = Val
        End Set
    End Property
End Class


#End Region

#Region " LocalCaliber Budget vs Actual Report "

''' <summary>
''' Report built on ReportBase whose data is the balances DataSet filled by RunReport.
''' </summary>
Public Class MelretroCustomBalanceSheet
    Inherits ReportBase
    Private mDSBalances As DataSet
    Private mAssets As PrimaryType
    Private mLiabilities As PrimaryType
    Private mdPeriodEnd As Date
    Private mbShowAccountNumber As Boolean = False
    Private mNetIncomeLabel As String = ""
    Private mNetIncome As Decimal = 0
    Private mRENetIncome As Decimal = 0
    Private mREGLAccountID As Integer = 0
    ''Rev 7.3 Start
    Private mFiscalYearStartDate As Date
    Private mTotalUpSubAccounts As Boolean = True
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters,
                   ByVal iClientID As Integer, ByVal sClientName As String,
                   ByVal sReportName As String, ByVal dPostingCutoff As Date,
                   ByVal bShowAccountNumber As Boolean, ByVal sNetIncomeLabel As String,
                   ByVal RetainedEarningsGLAccount As Integer, ByVal FYSTartMonth As Integer)
        ' The base constructor receives the connection parameters and the report type before the
        ' client and title properties are assigned.
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.MelretroCustomBalanceSheet)
        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        mdPeriodEnd = dPostingCutoff
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mREGLAccountID = RetainedEarningsGLAccount
        ' mdPeriodEnd must already be assigned here, because SetFYSTartDate reads its month and
        ' year.
        SetFYSTartDate(FYSTartMonth)
        mNetIncomeLabel = "Net Income (Loss)"
    End Sub
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return ReportTitle
        End Get
    End Property
    ''' <summary>
    ''' Picks the first day of the most recent fiscal start month on or before the cutoff's month.
    ''' With a cutoff in March of year Y, start month 3 gives March 1 of Y, month 2 gives February 1
    ''' of Y, and month 7 gives July 1 of Y-1.
    ''' </summary>
    Private Sub SetFYSTartDate(ByVal FYSTartMonth As Integer)
        ' Zero is treated as January; any other month outside 1 to 12 makes the DateTime
        ' constructor throw.
        If FYSTartMonth = 0 Then FYSTartMonth = 1
        Dim PostingCutOffMonth As Integer = mdPeriodEnd.Month
        If PostingCutOffMonth = FYSTartMonth Then
            mFiscalYearStartDate = New DateTime(mdPeriodEnd.Year, PostingCutOffMonth, 1)
        Else
            If FYSTartMonth < PostingCutOffMonth Then
                mFiscalYearStartDate = New DateTime(mdPeriodEnd.Year, FYSTartMonth, 1)
            ElseIf FYSTartMonth > PostingCutOffMonth Then
                mFiscalYearStartDate = New DateTime(mdPeriodEnd.Year - 1, FYSTartMonth, 1)
            End If
        End If
    End Sub
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), Caliber.Global.LoggingContext.ReportExecution, True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim returnValue As Boolean = False
            Dim ssql As String = ""

            ' Each run replaces the DataSet, so CustomReportDataSet returns only the latest
            ' results.
            mDSBalances = New DataSet
            ' The procedure arguments are ordered client ID, posting cutoff, fiscal year start,
            ' and the results land in a table named Balances.
            ssql = "EXEC [LoadReportingAccountBalances] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.dNull(
                        mdPeriodEnd, 1, True) & "," & xNullFunctions.dNull(mFiscalYearStartDate, 1, True)
            ' A failed fill returns False, and erMsg goes back to the caller by reference.
            If Not DT.SelectFill(ssql, "Balances", mDSBalances, erMsg) Then
                Return False
            End If
            returnValue = True
            Return returnValue
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(),
                    sw.ElapsedMilliseconds, Caliber.Global.LoggingContext.ReportExecution)
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing until RunReport has run at least once.
    ''' </summary>
    Public ReadOnly Property CustomReportDataSet() As DataSet
        Get
            Return mDSBalances
        End Get
    End Property
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), Caliber.Global.LoggingContext.ReportExecution, True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Apart from the timing and fault logging around it, this method does no work.
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds,
                    Caliber.Global.LoggingContext.ReportExecution)
        End Try
    End Function
End Class

#End Region
