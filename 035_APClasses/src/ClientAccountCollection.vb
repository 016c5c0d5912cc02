' Holds one client's account payments and a client record that is loaded on demand, with both
' loads going through a data access object built from the constructor's connection details. The
' client is fetched with the LoadClient procedure either when ClientID is set to a positive value
' or when Client is first read, and only the first returned row is kept. Amount totals the Amount
' of every entry in Accounts. Dispose releases the data access object that Client and LoadClient
' both query through.
#Region "Imports"
Imports System.Reflection
Imports CommonClasses
Imports CaliberData
Imports AlmeVo

#End Region

Public Class ClientAccountCollection
    Implements IDisposable

#Region "Declarations"
    Private mClientID As Integer
    Private mClient As Common_Objects.Client
    ''' <summary>
    ''' Expected to hold AccountPaymentCollection entries; Amount casts each element to that type,
    ''' so any other item raises an InvalidCastException there.
    ''' </summary>
    Private mAccounts As New ArrayList
    Private mAPBasis As Enums.AccountingBasis
    Private mPaymentTypeID As Enums.PaymentTypes
    Private mCDInvoiceID As Integer = 0
    ''' <summary>
    ''' Data access object created in the constructor, shared by Client and LoadClient, and released
    ''' by Dispose.
    ''' </summary>
    Private lDT As CaliberData.Data
    Private mUserID As Integer
    Private disposedValue As Boolean
#End Region

#Region "Properties"
    Public Property ClientID() As Integer
        Get
            ' Falls back to the loaded client's ID only while no ID has been set, so an explicit
            ' nonzero ID is never overwritten here.
            If Not mClient Is Nothing And mClientID = 0 Then
                mClientID = mClient.ClientID
            End If
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
            ' Loads only when no client is held yet; once a client is loaded, setting a different
            ' ID changes the stored number but keeps the earlier client.
            If mClientID > 0 And mClient Is Nothing Then
                LoadClient()
            End If
        End Set
    End Property

    Public Property CDInvoiceID() As Integer
        Get
            Return mCDInvoiceID
        End Get
        Set(value As Integer)
            mCDInvoiceID = value
        End Set
    End Property

    Public Property Client() As Common_Objects.Client
        Get
            ' Loads on first read with the same query as LoadClient, but without its timing log or
            ' fault logging. When the query fails or returns no rows, Nothing is returned and the
            ' next read queries again.
            If mClient Is Nothing Then
                Dim ds As New DataSet
                Dim strErrorMessage As String = ""
                Dim strSQL As String = ""
                strSQL = "EXEC LoadClient " & xNullFunctions.iNull(mClientID, 1, True)

                If lDT.SelectFill(strSQL, "C", ds, strErrorMessage) Then
                    For Each dr As DataRow In ds.Tables("C").Rows
                        mClient = New Common_Objects.Client(dr, lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID, False)
                        Exit For
                    Next
                End If
            End If
            Return mClient
        End Get
        Set(ByVal Value As Common_Objects.Client)
            mClient = Value
        End Set
    End Property

    Public Property Accounts() As ArrayList
        Get
            Return mAccounts
        End Get
        Set(ByVal Value As ArrayList)
            mAccounts = Value
        End Set
    End Property

    Public Property APBasis() As Enums.AccountingBasis
        Get
            Return mAPBasis
        End Get
        Set(ByVal value As Enums.AccountingBasis)
            mAPBasis = value
        End Set
    End Property

    Public ReadOnly Property Amount() As Decimal
        Get
            Dim deReturnAmount As Decimal
            deReturnAmount = 0

            ' Sums each account's own Amount; an empty list gives 0.
            For Each lItem As AccountPaymentCollection In mAccounts
                deReturnAmount += lItem.Amount
            Next
            Return deReturnAmount
        End Get
    End Property

    Public Property PaymentTypeID As Enums.PaymentTypes
        Get
            Return mPaymentTypeID
        End Get
        Set(ByVal intID As Enums.PaymentTypes)
            mPaymentTypeID = intID
        End Set
    End Property
#End Region

    Public Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As enums.ConnectionTypes, ByVal UserID As Integer)
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        mUserID = UserID
    End Sub

    ''' <summary>
    ''' Fills mClient from the first row of the LoadClient procedure. Errors are logged as faults
    ''' and rethrown, so the ClientID setter passes them on. The elapsed time is logged whether or
    ''' not the load fails.
    ''' </summary>
    Private Sub LoadClient()
        LoggingService.MethodTimeLogger.Enter(GetType(ClientAccountCollection).GetMethod("LoadClient", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AP.Classes", False)
        Dim s As Stopwatch = Stopwatch.StartNew()
        Try

            Dim ds As New DataSet
            Dim strErrorMessage As String = ""
            Dim strSQL As String = ""
            strSQL = "EXEC LoadClient " & xNullFunctions.iNull(mClientID, 1, True)

            If lDT.SelectFill(strSQL, "C", ds, strErrorMessage) Then
                For Each dr As DataRow In ds.Tables("C").Rows
                    mClient = New Common_Objects.Client(dr, lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID, False)
                    Exit For
                Next
            End If

        Catch oException As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ClientAccountCollection).GetMethod("LoadClient", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), oException)
            Throw

        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(ClientAccountCollection).GetMethod("LoadClient", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), s.ElapsedMilliseconds, "AP.Classes")

        End Try
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        LoggingService.MethodTimeLogger.Enter(GetType(ClientAccountCollection).GetMethod("Dispose", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), "AP.Classes", New Object() {disposing}, False)
        Dim s As Stopwatch = Stopwatch.StartNew()
        Try
            ' This guard makes every later call do nothing. The flag is set even when disposing is
            ' False, and in that case lDT is never released by this object.
            If Not Me.disposedValue Then
                If disposing Then
                    ' dispose managed state (managed objects).
                    Try
                        ' Errors from releasing the data object are swallowed, so disposal still
                        ' completes and the flag is set.
                        If Not lDT Is Nothing Then lDT.Dispose()
                    Catch ex As Exception

                    End Try
                End If
            End If
            Me.disposedValue = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ClientAccountCollection).GetMethod("Dispose", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(ClientAccountCollection).GetMethod("Dispose", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), s.ElapsedMilliseconds, "AP.Classes")
        End Try
    End Sub

#Region " IDisposable Support "
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
