' Represents one vendor credit memo in accounts payable, holding its payee, amount, GL accounts
' and posting state in private fields that are exposed through plain properties. An instance is
' built either empty or from a DataRow, and every database call goes through one CaliberData.Data
' object that the constructor creates and Dispose releases. Save sends all fields to the
' SaveVendorCreditMemo procedure and reads back the resulting ID. PostToGL writes a balanced
' debit/credit pair to the ledger under one confirmation token, and VoidCredit writes the
' mirror-image pair before marking the memo deleted and saving it. Each method records entry,
' elapsed time and faults through MethodTimeLogger.
Imports System.Data.OleDb
Imports System.Reflection
Imports CaliberData
Imports AlmeVo.Enums
Imports AlmeVo
Imports CommonObjects
Imports LoggingService

''' <summary>
''' Implements IDisposable because each instance owns the data-access object in lDT, which must be
''' disposed along with the memo.
''' </summary>
Public Class VendorCreditMemo
    Implements IDisposable

#Region "Memebers"
    Private mID As Integer = 0
    Private mClientID As Integer = 0
    Private mClientName As String = ""
    Private mPayeeType As AlmeVo.Enums.ObjectTypes
    Private mPayeeID As Integer = 0
    Private mRefNumber As String = ""
    Private mPayeeName As String = ""
    ''' <summary>
    ''' The same amount is used for both sides of every ledger pair this class writes, so each pair
    ''' balances by construction.
    ''' </summary>
    Private mAmount As Decimal = 0D
    Private mAppliedAmount As Decimal = 0D
    Private mDescription As String = ""
    Private mCostCenterID As Integer = 0

    Private m1099Item As Boolean = False
    Private mPostToGLDate As Date
    Private mPostToGL As Boolean = False
    Private mEntryDate As Date
    Private mGLTransactionID As Integer = 0
    Private mIsDeleted As Boolean = False
    Private mAPBasis As AccountingBasis
    ''' <summary>
    ''' PostToGL debits this account and VoidCredit credits it, so the void exactly reverses the
    ''' original posting.
    ''' </summary>
    Private mDebitGLAccountID As Integer = 0
    ''' <summary>
    ''' The counterpart of mDebitGLAccountID: it is credited when posting and debited when voiding.
    ''' </summary>
    Private mCreditGLAccountID As Integer = 0
    Private mExpenseGLAccount As String = ""
    Private mVoidGLTransactionID As Integer = 0

    ''' <summary>
    ''' The single data-access object shared by Save, PostToGL and VoidCredit; it is created in each
    ''' constructor and released in Dispose.
    ''' </summary>
    Dim lDT As CaliberData.Data

    Private mUserID As Integer
#End Region


#Region "Props"

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal Value As Integer)
            mID = Value
        End Set
    End Property
    Public Property CostCenterID() As Integer
        Get
            Return mCostCenterID
        End Get
        Set(ByVal Value As Integer)
            mCostCenterID = Value
        End Set
    End Property
    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal Value As Decimal)
            mAmount = Value
        End Set
    End Property
    Public Property AppliedAmount() As Decimal
        Get
            Return mAppliedAmount
        End Get
        Set(ByVal Value As Decimal)
            mAppliedAmount = Value
        End Set
    End Property



    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            mDescription = Value
        End Set
    End Property

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property
     Public Property ClientName() As String
        Get
            Return mClientName
        End Get
        Set(ByVal Value As String)
            mClientName = Value
        End Set
    End Property

    Public Property Is1099Item() As Boolean
        Get
            Return m1099Item
        End Get
        Set(ByVal Value As Boolean)
            m1099Item = Value
        End Set
    End Property
    Public Property RefNumber() As String
        Get
            Return mRefNumber
        End Get
        Set(ByVal Value As String)
            mRefNumber = Value
        End Set
    End Property
    Public Property APBasis() As AlmeVo.Enums.AccountingBasis
        Get
            Return mAPBasis
        End Get
        Set(ByVal Value As AlmeVo.Enums.AccountingBasis)
            mAPBasis = Value
        End Set
    End Property
    Public Property DebitGLAccountID() As Integer
        Get
            Return mDebitGLAccountID
        End Get
        Set(ByVal Value As Integer)
            mDebitGLAccountID = Value
        End Set
    End Property
    Public Property CreditGLAccountID() As Integer
        Get
            Return mCreditGLAccountID
        End Get
        Set(ByVal Value As Integer)
            mCreditGLAccountID = Value
        End Set
    End Property
    Public Property ExpenseGLAccount() As String
        Get
            Return mExpenseGLAccount
        End Get
        Set(ByVal Value As String)
            mExpenseGLAccount = Value
        End Set
    End Property

    Public Property PostToGLDate() As Date
        Get
            Return mPostToGLDate
        End Get
        Set(ByVal Value As Date)
            mPostToGLDate = Value
        End Set
    End Property
    Public Property PostedToGL() As Boolean
        Get
            Return mPostToGL
        End Get
        Set(ByVal Value As Boolean)
            mPostToGL = Value
        End Set
    End Property
    Public Property EntryDate() As Date
        Get
            Return mEntryDate
        End Get
        Set(ByVal Value As Date)
            mEntryDate = Value
        End Set
    End Property
    Public Property GLTransactionID() As Integer
        Get
            Return mGLTransactionID
        End Get
        Set(ByVal Value As Integer)
            mGLTransactionID = Value
        End Set
    End Property
    Public Property VoidGLTransactionID() As Integer
        Get
            Return mVoidGLTransactionID
        End Get
        Set(ByVal Value As Integer)
            mVoidGLTransactionID = Value
        End Set
    End Property
    Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            mIsDeleted = Value
        End Set
    End Property
    Public Property PayeeType() As AlmeVo.Enums.ObjectTypes
        Get
            Return mPayeeType
        End Get
        Set(ByVal Value As AlmeVo.Enums.ObjectTypes)
            mPayeeType = Value
        End Set
    End Property

    Public Property PayeeID() As Integer
        Get
            Return mPayeeID
        End Get
        Set(ByVal Value As Integer)
            mPayeeID = Value
        End Set
    End Property
    Public Property PayeeName() As String
        Get
            Return mPayeeName
        End Get
        Set(ByVal Value As String)
            mPayeeName = Value
        End Set
    End Property

#End Region
#Region "Constructors"
    ''' <summary>
    ''' Creates an empty memo; callers fill it through the properties before calling Save or
    ''' PostToGL.
    ''' </summary>
    Public Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As ConnectionTypes, ByVal UserID As Integer)
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        mUserID = UserID
    End Sub
    ''' <summary>
    ''' Builds a memo from a query row, using the same connection arguments as the empty
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As ConnectionTypes, ByVal UserID As Integer)

        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        mUserID = UserID

        ' Each column is read through an xNullFunctions helper, with 0 passed as the fallback
        ' value for that column.
        mID = xNullFunctions.iNull(dr("VendorCreditID"), 0, True)
        mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
        mClientName = xNullFunctions.sNull(dr("ClientName"), 0, True)
        mPayeeType = xNullFunctions.iNull(dr("PayeeType"), 0, True)
        mPayeeID = xNullFunctions.iNull(dr("PayeeID"), 0, True)
        mRefNumber = xNullFunctions.sNull(dr("RefNumber"), 0, True)
        mPayeeName = xNullFunctions.sNull(dr("PayeeName"), 0, True)
        mAmount = xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)
        mAppliedAmount = xNullFunctions.decNull(dr("AppliedAmount"), 0, True, Nothing)
        mDescription = xNullFunctions.sNull(dr("Description"), 0, True)
        mCostCenterID = xNullFunctions.iNull(dr("CostCenterID"), 0, True)
        m1099Item = xNullFunctions.bNull(dr("Is1099Item"), 0, True)
        mPostToGLDate = xNullFunctions.dNull(dr("PostToGLDate"), 0, True)
        mPostToGL = xNullFunctions.bNull(dr("PostToGL"), 0, True)
        mEntryDate = xNullFunctions.dNull(dr("EntryDate"), 0, True)
        mGLTransactionID = xNullFunctions.iNull(dr("GlTransactionID"), 0, True)
        mAPBasis = xNullFunctions.iNull(dr("APBasis"), 0, True)
        mDebitGLAccountID = xNullFunctions.iNull(dr("DebitGLAccountID"), 0, True)
        mCreditGLAccountID = xNullFunctions.iNull(dr("CreditGLACcountID"), 0, True)

    End Sub

#End Region
#Region "Methods"
    Public Function PostToGL(ByRef erMsg As String) As Boolean
        ' erMsg is passed ByRef, so on any False result the caller reads the reason from it.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Classes", New Object() {erMsg}, False)
        Dim tl As Stopwatch = Stopwatch.StartNew()

        Try
            Try


                Dim glEntries As New ArrayList
                Dim sql As String = ""
                Dim TransID As Integer = 0

                ' The integer returned here is both the transaction ID stamped on each entry and
                ' the token that ValidateAndConfirmToken later confirms, so it must be fetched
                ' before any entry is built.
                sql = "EXEC GetTransactionConfirmationToken"
                If lDT.SelectScalarInteger(sql, TransID, erMsg) = False Then
                    Return False
                End If

                Dim g As GeneralLedgerEntry

                'Expense Account会计科目借:Debit 与Accounts Payable会计科Credit目贷

                'add AP Account creditgl
                ' add Expense Accounts debit GLS

                '1. Debit Expesne Account........
                g = New GeneralLedgerEntry
                ' Example: with Amount 250.00, DebitGLAccountID 12 and CreditGLAccountID 34, this
                ' entry is a 250.00 debit to account 12 and the next is a 250.00 credit to account
                ' 34, both carrying the same token.
                g.AccountID = mDebitGLAccountID
                g.Amount = mAmount
                g.ClientID = mClientID
                g.CostCenterID = mCostCenterID
                g.Debit = True
                g.Description = mDescription

                g.PostingDate = mPostToGLDate
                g.Source = GeneralLedgerEntry.GLSources.AP
                g.TransactionID = TransID
                glEntries.Add(g)

                'Credit AP Account ......
                g = New GeneralLedgerEntry
                ' The credit side carries the same amount, client, cost center, date and token as
                ' the debit entry, which is what makes the pair balance.
                g.AccountID = mCreditGLAccountID
                g.Amount = mAmount
                g.ClientID = mClientID
                g.CostCenterID = mCostCenterID
                g.Debit = False
                g.Description = mDescription
                g.PostingDate = mPostToGLDate
                g.Source = GeneralLedgerEntry.GLSources.AP
                g.TransactionID = TransID
                glEntries.Add(g)


                ' The field is assigned before posting, so it holds the token even if posting or
                ' confirmation then fails; PostToGL does not call Save, so persisting this value
                ' is left to the caller.
                mGLTransactionID = TransID

                'post the gls
                If lDT.PostGLEntries(glEntries, erMsg) = False Then
                    Return False
                End If


                ' Confirmation runs only after PostGLEntries succeeds; if posting returns False,
                ' the method exits first and the token is never confirmed.
                If lDT.ValidateAndConfirmToken(TransID, False, erMsg) = False Then
                    Return False
                End If
            Catch ex As Exception
                ' The inner Catch turns any error in the posting steps into a False result with
                ' erMsg set, so callers get a Boolean rather than an exception.
                erMsg = ex.Message
                Return False
            End Try
            Return True

        Catch exFault As Exception
            ' Reached only by exceptions raised outside the inner Try; these are logged and
            ' rethrown unchanged.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exFault)
            Throw
        Finally
            tl.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), tl.ElapsedMilliseconds, "AP.Classes")
        End Try
    End Function
    Public Function Save(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Classes", New Object() {erMsg}, False)
        Dim tl As Stopwatch = Stopwatch.StartNew()

        Try
            Try

                ' The parameter order built by LoadDBParams matters here, because the new ID is
                ' read from the last element.
                Dim params() As OleDbParameter = LoadDBParams()

                ' On a False result, mID keeps its previous value and erMsg carries the reason.
                If lDT.ExecuteSP("[SaveVendorCreditMemo]", params, erMsg) = False Then
                    Return False
                End If

                ' Reads the @NewID output parameter, which LoadDBParams always adds last.
                Me.mID = xNullFunctions.iNull(params(params.Length - 1).Value, 0, True)
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch exFault As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exFault)
            Throw
        Finally
            tl.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), tl.ElapsedMilliseconds, "AP.Classes")
        End Try
    End Function
    Private Function LoadDBParams() As OleDbParameter()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Classes", False)
        Dim tl As Stopwatch = Stopwatch.StartNew()

        Try


            ' Collects parameters in the order shown in the procedure comment below and converts
            ' them to a typed array at the end.
            Dim arParams As New ArrayList

            'CREATE SPROC. SP_SAVEVENDORCREDITMEMO
            '@VendorCreditID as int = 0,
            '@ClientID as int = 0,
            '@PayeeType as int = 0,
            '@PayeeID as int = 0,
            '@Description as VarChar(50) = '',
            '@RefNumber as VarChar(50) = '',
            '@Amount as Decimal(18,2) = 0,
            '@PostToGLDate as DateTime = NULL,
            '@PostToGL as Bit = 0,
            '@EntryDate as DateTime = NULL,
            '@GLExpenseAccount as Int  = 0,
            '@GLDebitAccount as Int = 0,
            '@GLTransactionID as Int = 0,
            '@CostCenterID as Int = 0,
            '@Is1099Item as Bit = 0,
            '@VoidGLTransactionID as int = 0,
            '@IsDeleted as Bit = 0,
            '@UserID as int,
            '@NewID as Int = 0 OUTPUT

            arParams.Add(BuildParam.BuildParam(OleDbType.Integer, mID, "@VendorCreditID", ParameterDirection.Input, 0))
            arParams.Add(BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
            arParams.Add(BuildParam.BuildParam(OleDbType.Integer, mPayeeType, "@PayeeType", ParameterDirection.Input, 0))
            arParams.Add(BuildParam.BuildParam(OleDbType.Integer, mPayeeID, "@PayeeID", ParameterDirection.Input, 0))
            arParams.Add(BuildParam.BuildParam(OleDbType.LongVarChar, mDescription, "@Description", ParameterDirection.Input, 0))

            arParams.Add(BuildParam.BuildParam(OleDbType.LongVarChar, mRefNumber, "@RefNumber", ParameterDirection.Input, 0))
            arParams.Add(BuildParam.BuildParam(OleDbType.Decimal, mAmount, "@Amount", ParameterDirection.Input, 0))
            arParams.Add(BuildParam.BuildParam(OleDbType.Date, mPostToGLDate, "@PostToGLDate", ParameterDirection.Input, 0))
            arParams.Add(BuildParam.BuildParam(OleDbType.Boolean, mPostToGL, "@PostToGL", ParameterDirection.Input, 0))
            arParams.Add(BuildParam.BuildParam(OleDbType.Date, mEntryDate, "@EntryDate", ParameterDirection.Input, 0))
            arParams.Add(BuildParam.BuildParam(OleDbType.Integer, mCreditGLAccountID, "@GLExpenseAccount", ParameterDirection.Input, 0))
            arParams.Add(BuildParam.BuildParam(OleDbType.Integer, mDebitGLAccountID, "@GLDebitAccount", ParameterDirection.Input, 0))

            arParams.Add(BuildParam.BuildParam(OleDbType.Integer, mGLTransactionID, "@GLTransactionID", ParameterDirection.Input, 0))
            arParams.Add(BuildParam.BuildParam(OleDbType.Integer, mCostCenterID, "@CostCenterID", ParameterDirection.Input, 0))
            arParams.Add(BuildParam.BuildParam(OleDbType.Boolean, m1099Item, "@Is1099Item", ParameterDirection.Input, 0))
            arParams.Add(BuildParam.BuildParam(OleDbType.Integer, mVoidGLTransactionID, "@VoidGLTransactionID", ParameterDirection.Input, 0))

            arParams.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0))
            arParams.Add(BuildParam.BuildParam(OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input, 0))
            ' The output parameter must stay last, because Save reads the new ID from
            ' params(params.Length - 1).
            arParams.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))


            ' ArrayList.ToArray with the element type yields an array of OleDbParameter that
            ' ExecuteSP can use directly.
            Return arParams.ToArray(GetType(OleDbParameter))

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            tl.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), tl.ElapsedMilliseconds, "AP.Classes")
        End Try
    End Function
    Public Function VoidCredit(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Classes", New Object() {erMsg}, False)
        Dim tl As Stopwatch = Stopwatch.StartNew()

        Try

            Dim sql As String = ""



            ' The ledger is reversed only when the memo is flagged as posted; an unposted memo
            ' skips straight to being marked deleted and saved.
            If Me.mPostToGL = True Then
                Dim glEntries As New ArrayList
                Dim TransID As Integer = 0

                sql = "EXEC GetTransactionConfirmationToken"
                If lDT.SelectScalarInteger(sql, TransID, erMsg) = False Then
                    Return False
                End If

                Dim g As GeneralLedgerEntry

                'reverse post.. post it as a debit to GL Account and credit to PDS Account
                'debit ap account

                g = New GeneralLedgerEntry
                ' The reversal swaps the accounts: with the example amounts, account 34 is debited
                ' 250.00 and account 12 is credited 250.00, which cancels the original pair.
                g.AccountID = Me.mCreditGLAccountID
                g.Amount = Me.mAmount
                g.ClientID = Me.mClientID
                g.CostCenterID = Me.mCostCenterID
                g.Debit = True
                ' Example: a description of Rent credit becomes VOID - [Rent credit] on both
                ' reversal entries.
                g.Description = "VOID - [" + Me.mDescription + "]"
                ' The reversal reuses the original posting date rather than the current date.
                g.PostingDate = Me.mPostToGLDate
                g.Source = GeneralLedgerEntry.GLSources.AP
                g.TransactionID = TransID
                glEntries.Add(g)

                ' credit expense
                g = New GeneralLedgerEntry
                g.AccountID = Me.mDebitGLAccountID
                g.Amount = Me.mAmount
                g.ClientID = Me.mClientID
                g.CostCenterID = Me.mCostCenterID
                g.Debit = False
                g.Description = "VOID - [" + Me.mDescription + "]"
                g.PostingDate = Me.mPostToGLDate
                g.Source = GeneralLedgerEntry.GLSources.AP
                g.TransactionID = TransID
                glEntries.Add(g)

                ' Like mGLTransactionID in PostToGL, this is set before posting, so it holds the
                ' token even if the reversal later fails.
                mVoidGLTransactionID = TransID

                'post the gls
                If lDT.PostGLEntries(glEntries, erMsg) = False Then
                    ' A failed reversal returns before the posted and deleted flags change, so the
                    ' memo stays marked as posted and is not saved.
                    Return False
                End If

                If lDT.ValidateAndConfirmToken(TransID, False, erMsg) = False Then
                    Return False
                End If
            End If

            ' The flags are changed only after any reversal has been posted and confirmed, and
            ' they reach the database through the Save call that follows.
            mPostToGL = False

            Me.mIsDeleted = True
            ' Save's erMsg and its Boolean result are passed straight back to the caller.
            If Me.Save(erMsg) = False Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            ' Unlike PostToGL, this method has no inner Catch, so any exception, including one
            ' raised inside Save, is logged here and rethrown to the caller.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            tl.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), tl.ElapsedMilliseconds, "AP.Classes")
        End Try
    End Function

#End Region

#Region " IDisposable Support "
    ''' <summary>
    ''' Makes repeated Dispose calls harmless: after the first call, the disposal block is skipped.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Classes", New Object() {disposing}, False)
        Dim tl As Stopwatch = Stopwatch.StartNew()

        Try
            If Not Me.disposedValue Then
                ' lDT is released only on an explicit Dispose call; when disposing is False, only
                ' the flag is set.
                If disposing Then
                    Try
                        ' Errors from lDT.Dispose are caught and ignored so that disposedValue is
                        ' still set on the following line.
                        If Not lDT Is Nothing Then
                            lDT.Dispose()
                        End If

                    Catch ex As Exception

                    End Try

                End If

            End If
            ' Set even when disposing is False, so later calls do nothing in either case.
            Me.disposedValue = True

        Catch exFault As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exFault)
            Throw
        Finally
            tl.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), tl.ElapsedMilliseconds, "AP.Classes")
        End Try
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Dispose(True) has already released lDT, so the finalizer call is suppressed.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

End Class
