' Holds the payment items for one client's general ledger account and exposes that account's
' details, loading them on demand from the database through a CaliberData.Data object built in the
' constructor. Each lazy property runs a stored procedure on its first read, takes only the first
' returned row and caches the value in a private field. ClientID and AccountID1 must therefore be
' set before those properties are read. Amount totals the items, and Dispose releases and clears
' the data object.
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Enums
Imports CaliberData
Imports Common_Objects

Partial Public Class AccountPaymentCollection
    Implements IDisposable
#Region "Private Members"
    Private mClientID As Integer
    Private mAccountID1 As Integer
    Private mPaymentCCID As Integer = 0
    Private mAccountName As String
    Private mAccountBalance As Decimal
    ''' <summary>
    ''' Amount casts every element to PaymentItem, so this list must hold only PaymentItem objects.
    ''' </summary>
    Private mPaymentItems As New ArrayList
    Private mBank As Bank
    Private mBankAccountNumber As String
    ''' <summary>
    ''' Defaults to 1 January 2000 until a caller sets MinimumPaymentDate.
    ''' </summary>
    Private mMinimumPaymentDate As New Date(2000, 1, 1)
    Private mAccount As Account = Nothing
    ''' <summary>
    ''' Shared by every lazy getter. It is created in the constructor and set to Nothing by Dispose.
    ''' </summary>
    Private lDT As CaliberData.Data
    Private mUserID As Integer


#End Region

#Region "Public Properties"
    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property


    Public Property AccountID1() As Integer
        Get
            Return mAccountID1
        End Get
        Set(ByVal Value As Integer)
            mAccountID1 = Value
        End Set
    End Property

    Public Property PaymentCCID() As Integer
        Get
            Return mPaymentCCID
        End Get
        Set(ByVal value As Integer)
            mPaymentCCID = value
        End Set
    End Property


    Public Property MinimumPaymentDate() As Date
        Get
            Return mMinimumPaymentDate
        End Get
        Set(ByVal Value As Date)
            mMinimumPaymentDate = Value
        End Set
    End Property

    Public Property PaymentItems() As ArrayList
        Get
            Return mPaymentItems
        End Get
        Set(ByVal value As ArrayList)
            mPaymentItems = value
        End Set
    End Property
    Public ReadOnly Property Account() As Account
        Get
            ' Nothing means not yet loaded. If SelectFill fails or returns no rows, mAccount stays
            ' Nothing, so the next read queries again and Nothing is returned.
            If mAccount Is Nothing Then
                Dim dsAccounts As New DataSet
                Dim strError As String = ""
                Dim strSQL As String = ""
                strSQL = "EXEC LoadGLAccount " & xNullFunctions.iNull(mAccountID1)
                If lDT.SelectFill(strSQL, "Accounts", dsAccounts, strError) Then
                    For Each dr As DataRow In dsAccounts.Tables("Accounts").Rows
                        mAccount = New Account(dr, lDT.ConnectionString, lDT.URL, lDT.ConnectionType)
                        Exit For
                    Next
                End If
            End If
            Return mAccount
        End Get
    End Property

    Public ReadOnly Property AccountName() As String
        Get
            ' An unset String is Nothing, which equals "" in VB, so the first read runs the query.
            ' The same row also fills mAccountBalance, so reading AccountName first caches the
            ' balance too.
            If mAccountName = "" Then
                Dim dsAI As New DataSet
                Dim strError As String = ""
                Dim strSQL As String = ""
                strSQL = "EXEC " & "GetAccountInfoWithBalance " & xNullFunctions.iNull(mClientID) & ", " & xNullFunctions.iNull(mAccountID1)
                If lDT.SelectFill(strSQL, "AI", dsAI, strError) Then
                    For Each drAI As DataRow In dsAI.Tables("AI").Rows
                        mAccountName = xNullFunctions.sNull(drAI.Item("AccountName"))
                        mAccountBalance = xNullFunctions.decNull(drAI.Item("AccountBalance"))
                        Exit For
                    Next
                End If
            End If
            Return mAccountName
        End Get
    End Property
    Public ReadOnly Property AccountBalance() As Decimal
        Get
            ' A zero balance counts as not loaded. An account whose real balance is 0 therefore
            ' re-runs GetAccountInfoWithBalance on every read, and each run also overwrites
            ' mAccountName.
            If mAccountBalance = 0 Then
                Dim dsAI As New DataSet
                Dim strError As String = ""
                Dim strSQL As String = ""
                strSQL = "EXEC " & "GetAccountInfoWithBalance " & xNullFunctions.iNull(mClientID) & ", " & xNullFunctions.iNull(mAccountID1)
                If lDT.SelectFill(strSQL, "AI", dsAI, strError) Then
                    For Each drAI As DataRow In dsAI.Tables("AI").Rows
                        mAccountName = xNullFunctions.sNull(drAI.Item("AccountName"))
                        mAccountBalance = xNullFunctions.decNull(drAI.Item("AccountBalance"))
                        Exit For
                    Next
                End If
            End If
            Return mAccountBalance
        End Get
    End Property
    Public ReadOnly Property Bank() As Bank
        Get
            ' A failed or empty LoadBankFromAccountID result leaves mBank as Nothing, so the
            ' lookup is repeated on the next read.
            If mBank Is Nothing Then
                Dim dsB As New DataSet
                Dim strError As String = ""
                Dim strSQL As String = ""
                strSQL = "EXEC LoadBankFromAccountID " & xNullFunctions.iNull(mAccountID1)
                If lDT.SelectFill(strSQL, "B", dsB, strError) Then
                    For Each dr As DataRow In dsB.Tables("B").Rows
                        mBank = New Common_Objects.Bank(dr)
                        Exit For
                    Next
                End If
            End If
            Return mBank
        End Get
    End Property
    Public ReadOnly Property BankAccountNumber() As String
        Get
            ' Nothing equals "" here, so the first read calls GetBankAccountNumber. The value is
            ' only cached if the call leaves a non-empty string in the field.
            If mBankAccountNumber = "" Then
                Dim strError As String = ""
                Dim strSQL As String = "EXEC GetBankAccountNumber " & xNullFunctions.iNull(mAccountID1)
                lDT.SelectScalarString(strSQL, mBankAccountNumber, strError)
            End If
            Return mBankAccountNumber
        End Get
    End Property

    Public ReadOnly Property Amount() As Decimal
        Get
            ' Recomputed on every read rather than cached. For example, items returning 10.50 and
            ' 4.25 from Amount(True) give 14.75, and an empty list gives 0.
            Dim mAmount As Decimal = 0
            For Each pi As PaymentItem In mPaymentItems
                mAmount += pi.Amount(True)
            Next
            Return mAmount
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Builds the shared data object from the connection string, web service URL and connection
    ''' type, and keeps UserID in mUserID.
    ''' </summary>
    Public Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As Enums.ConnectionTypes, ByVal UserID As Integer)

        Me.lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        Me.mUserID = UserID
    End Sub


#Region " IDisposable Support "

    Private disposedValue As Boolean  ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Logs entry with the disposing flag and starts a timer. Any fault is logged and rethrown,
        ' and the elapsed time is logged in Finally.
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "AP.Classes", New Object() {disposing}, False)
        Dim lException As Exception
        Dim lTimer As Stopwatch = Stopwatch.StartNew
        Try
            If Not Me.disposedValue Then
                If disposing Then
                    ' Errors from lDT.Dispose are swallowed here, so disposedValue is still set
                    ' and the timing log is still written.
                    Try
                        If Not Me.lDT Is Nothing Then
                            Me.lDT.Dispose()
                            Me.lDT = Nothing
                        End If
                    Catch lException

                    End Try
                End If
            End If
            ' This is set even when disposing is False, so any later call skips the cleanup.
            disposedValue = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            lTimer.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), lTimer.ElapsedMilliseconds, "AP.Classes")
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Dispose(True) has already done the cleanup, so the garbage collector is told not to run
        ' a finalizer for this object.
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
