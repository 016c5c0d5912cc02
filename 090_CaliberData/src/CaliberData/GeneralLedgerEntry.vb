' Holds one general ledger line (account, debit or credit side, amount, cost center, descriptions,
' reconciliation state and source) and moves it between a database row and the
' WriteGeneralLedgerEntry stored procedure. An entry is built in one of three ways: empty, from a
' DataRow, or from account, amount and side. Save turns the fields into OleDb parameters through
' LoadDBParameters, runs the procedure through the caller's Data object and takes the generated
' key from the last, output parameter. Delete marks the stored row with IsDeleted rather than
' removing it. Each method reports entry, faults and elapsed milliseconds to MethodTimeLogger
' under the GL.Posting category.
Imports System.Math
Imports System.Reflection
Imports AlmeVo.xNullFunctions
Imports SharedObjects
Imports LoggingService

Namespace CaliberData
Public Class GeneralLedgerEntry

    ''' <summary>
    ''' Most names are aliases that share the value of one of the six base sources (AR 0, AP 1, GL
    ''' 2, BankRec 3, OtherDep 4, DepositEntry 5), so only those six integers end up in Source.
    ''' Comparing Source against an alias matches every entry of its base: Source = Voids is true
    ''' for any AP entry (1).
    ''' </summary>
    Public Enum GLSources
        AR
        AP
        GL
        BankRec
        OtherDep
        DepositEntry
        Voids = AP ' the reversing entries of a voided payment (053)
        Expenses = AP ' the expense credits central disbursing (022) posts when it reverses a disbursement
        ' The name the AP classes (035) post invoices under.
        APInvoice = AP
        ' Names the invoice entry part (024) uses: the payables source, and the payments posted against it.
        Accounts_Payable = AP
        ACPayments = AP
        ' Sources the BelteLin (070) files post under: the lockbox payment batches and the automated AR process.
        APCheck = AR
        ARProcess = AR
    ' Names the 005 (Caliber) files use.
    ARReversal = BankRec ' the reversal of a reconciliation's entries
    GLReconciliation = BankRec
    ManualGLEntry = GL
    System = AR
        ' Names the 005 (Caliber) files use.
        AccountsReceivable = AR
        ARPayment = DepositEntry ' the Deposit Entry form's rows (DepositBucket)
        ARSystem = AR
        Architectural = AR
        BankTransfer = GL ' the chart of accounts' transfer between two bank accounts: a GL entry
        Manual = AR
        None = AR
        PostFlags = AR
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        APPayments = APCheck
        BasicEntry = GL
        Standard = GL
        ' Names the 005 (Caliber) files use.
        CentralDisbursing = AP
        ' The names the 005 journal entry, deposit and billing forms use.
        Accounting = GL
        JournalEntry = ManualGLEntry
        Misc = GL
        OtherDeposit = OtherDep
        ' Names the GL viewer (005) shows sources under.
        DepEntry = DepositEntry
        Reversal = GL
        cdAR = AR ' central disbursing's AR entries
    End Enum

    ''' <summary>
    ''' Key of the stored row; it stays 0 until the DataRow constructor reads it or Save copies in
    ''' the ID the procedure generates.
    ''' </summary>
    Private mGLID As Integer

    Property GLID As Integer
        Get
            Return mGLID
        End Get
        Set(value As Integer)
            mGLID = value
        End Set
    End Property

    Private mClientID As Integer
    Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property

    Private mTransactionID As Integer
    Public Property TransactionID As Integer
        Get
            Return mTransactionID
        End Get
        Set(value As Integer)
            mTransactionID = value
        End Set
    End Property


    Private mPostingDate As Date
    Public Property PostingDate As Date
        Get
            Return mPostingDate
        End Get
        Set(value As Date)
            mPostingDate = value
        End Set
    End Property

    Private mSource As GLSources
    Public Property Source As GLSources
        Get
            Return mSource
        End Get
        Set(value As GLSources)
            mSource = value
        End Set
    End Property

    Private mAccountID As Integer
    Public Property AccountID As Integer
        Get
            Return mAccountID
        End Get
        Set(value As Integer)
            mAccountID = value
        End Set
    End Property
    ''' <summary>
    ''' True posts Amount to the debit side and False to the credit side; this class does not check
    ''' Amount's sign.
    ''' </summary>
    Private mDebit As Boolean
    Public Property Debit As Boolean
        Get
            Return mDebit
        End Get
        Set(value As Boolean)
            mDebit = value
        End Set
    End Property

    Private mAmount As Decimal
    ''' <summary>
    ''' Both getter and setter round to two places with Math.Round's default banker's rounding, so
    ''' 2.345 becomes 2.34 and 2.355 becomes 2.36. Values the constructors write straight to mAmount
    ''' are rounded again on read and when parameters are built.
    ''' </summary>
    Public Property Amount As Decimal
        Get
            Return Round(mAmount, 2)
        End Get
        Set(value As Decimal)
            mAmount = Round(value, 2)
        End Set
    End Property
    Private mCostCenterID As Integer
    Public Property CostCenterID As Integer
        Get
            Return mCostCenterID
        End Get
        Set(value As Integer)
            mCostCenterID = value
        End Set
    End Property

    Private mShortDescription As String = ""
    Public Property Description As String
        Get
            Return mShortDescription
        End Get
        Set(value As String)
            mShortDescription = value
        End Set
    End Property

    Private mLongDescription As String = ""
    Public Property LongDescription As String
        Get
            Return mLongDescription
        End Get
        Set(value As String)
            mLongDescription = value
        End Set
    End Property

    Private mReconciled As Boolean
    Public Property Reconciled As Boolean
        Get
            Return mReconciled
        End Get
        Set(value As Boolean)
            mReconciled = value
        End Set
    End Property

    ''' <summary>
    ''' The DataRow constructor does not read this, so entries loaded from the database send 0
    ''' unless a caller sets it.
    ''' </summary>
    Private mReconciledID As Integer = 0
    Public Property ReconciledID As Integer
        Get
            Return mReconciledID
        End Get
        Set(value As Integer)
            mReconciledID = value
        End Set
    End Property


    Private mTCID As Integer


    ''' <summary>
    ''' Save sets this to the Data object it was given; no member of this class reads it.
    ''' </summary>
    Private mDT As Data

    ''' <summary>
    ''' Neither constructor fills this, and it is not among the parameters sent to the database.
    ''' </summary>
    Private mSourceID As Integer
    Public Property SourceID As Integer
        Get
            Return mSourceID
        End Get
        Set(ByVal Value As Integer)
            mSourceID = Value
        End Set
    End Property

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Every column except LongDescription is read by name, so a row lacking any of them makes
    ''' DataRow.Item throw ArgumentException; LongDescription is read only when the table has it and
    ''' otherwise stays empty. The Source integer is cast to GLSources without a range check, so a
    ''' stored 7 becomes an unnamed GLSources value.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mGLID = iNull(dr.Item("GLID"))
        mClientID = iNull(dr.Item("ClientID"))
        mTransactionID = iNull(dr.Item("TransactionID"))
        mPostingDate = dNull(dr.Item("PostingDate"))
        mSource = CType(iNull(dr.Item("Source")), GLSources)
        mAccountID = iNull(dr.Item("AccountID"))
        mDebit = bNull(dr.Item("Debit"))
        mAmount = decNull(dr.Item("Amount"))
        mCostCenterID = iNull(dr.Item("CostCenterID"))
        mShortDescription = sNull(dr.Item("Description"))
        mReconciled = bNull(dr.Item("Reconciled"))
        If dr.Table.Columns.Contains("LongDescription") Then
            mLongDescription = sNull(dr.Item("LongDescription"))
        End If
    End Sub
    ''' <summary>
    ''' Every other field keeps its default: PostingDate is Date.MinValue, Source is AR (0) and GLID
    ''' is 0 until the caller sets them. Amt is stored unrounded but rounds on read.
    ''' </summary>
    Public Sub New(ByVal AcctID As Integer, ByVal Amt As Decimal, ByVal IsDebit As Boolean)
        mAccountID = AcctID
        mAmount = Amt
        mDebit = IsDebit
    End Sub
    Public Function GetTransactionConfirmationID(ByRef eMsg As String) As Integer
        ' GetMethod needs the exact parameter list, with ByRef String written as MakeByRefType, to
        ' resolve this method; if the signature changes, the lookup returns Nothing.
        Dim mb As MethodBase = GetType(GeneralLedgerEntry).GetMethod("GetTransactionConfirmationID", New Type() {GetType(String).MakeByRefType()})
        MethodTimeLogger.Enter(mb, "GL.Posting", New Object() {eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Return Nothing
        Catch logEx As Exception
            MethodTimeLogger.Fault(mb, logEx)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "GL.Posting")
        End Try
    End Function


    Public Function Commit(Optional ByRef eMsg As String = "") As Boolean
        Dim mb As MethodBase = GetType(GeneralLedgerEntry).GetMethod("Commit", New Type() {GetType(String).MakeByRefType()})
        MethodTimeLogger.Enter(mb, "GL.Posting", New Object() {eMsg}, True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Return Nothing
        Catch logEx As Exception
            MethodTimeLogger.Fault(mb, logEx)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "GL.Posting")
        End Try
    End Function

    Private Function Validate(ByRef eMsg As String) As Boolean
        ' The name-and-types overload of GetMethod finds only public members, so private methods
        ' like this one need the NonPublic and Instance binding flags.
        Dim mb As MethodBase = GetType(GeneralLedgerEntry).GetMethod("Validate", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType()}, Nothing)
        MethodTimeLogger.Enter(mb, "GL.Posting", New Object() {eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Return Nothing
        Catch logEx As Exception
            MethodTimeLogger.Fault(mb, logEx)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "GL.Posting")
        End Try
    End Function

    ''' <summary>
    ''' As the class's default property, entry(userID) returns the OleDb parameter array; the
    ''' SqlClient array has to be requested by name through GetSQLDBParams.
    ''' </summary>
    Default Public ReadOnly Property GetOleDBParams(ByVal UserID As Integer) As OleDb.OleDbParameter()
        Get
            Return LoadDBParameters(UserID)
        End Get
    End Property
    ''' <summary>
    ''' Builds the DB Parameters
    ''' </summary>
    Private Function LoadDBParameters(ByVal UserID As Integer) As OleDb.OleDbParameter()
        Dim mb As MethodBase = GetType(GeneralLedgerEntry).GetMethod("LoadDBParameters", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing)
        MethodTimeLogger.Enter(mb, "GL.Posting", New Object() {UserID}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The OleDb provider binds stored procedure parameters by position, not name, so this
            ' order must match WriteGeneralLedgerEntry's parameter list. Save reads the generated
            ' ID from the last element, so @NewID has to stay last. GLID is not sent.
            Dim aParams As New ArrayList From {
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mTransactionID, "@TransactionID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mAccountID, "@AccountID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mDebit, "@Debit", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Decimal, Round(mAmount, 2), "@Amount", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mCostCenterID, "@CostCenterID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mShortDescription, "@Description", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mLongDescription, "@LongDescription", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mReconciled, "@Reconciled", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mReconciledID, "@ReconciledID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mPostingDate, "@PostingDate", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mSource, "@Source", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, UserID, "@UserID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
            }
            ' ToArray with an element type yields the typed OleDbParameter array the return type
            ' needs.
            Return aParams.ToArray(GetType(OleDb.OleDbParameter))
        Catch logEx As Exception
            MethodTimeLogger.Fault(mb, logEx)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "GL.Posting")
        End Try
    End Function

    ''' <summary>
    ''' Builds the DB Parameters
    ''' </summary>
    Public ReadOnly Property GetSQLDBParams(ByVal UserID As Integer) As SqlClient.SqlParameter()
        Get
            Return LoadSQLDBParameters(UserID)
        End Get
    End Property
    Private Function LoadSQLDBParameters(ByVal UserID As Integer) As SqlClient.SqlParameter()
        Dim mb As MethodBase = GetType(GeneralLedgerEntry).GetMethod("LoadSQLDBParameters", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing)
        MethodTimeLogger.Enter(mb, "GL.Posting", New Object() {UserID}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The same fields go in the same order as the OleDb list, with SQL Server types: Bit
            ' for the flags, VarChar for both descriptions, and Date for PostingDate, which
            ' carries only the date part.
            Dim aParams As New ArrayList From {
                AlmeVo.BuildParam.BuildSQLParam(SqlDbType.Int, mClientID, "@ClientID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildSQLParam(SqlDbType.Int, mTransactionID, "@TransactionID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildSQLParam(SqlDbType.Int, mAccountID, "@AccountID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildSQLParam(SqlDbType.Bit, mDebit, "@Debit", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildSQLParam(SqlDbType.Decimal, Round(mAmount, 2), "@Amount", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildSQLParam(SqlDbType.Int, mCostCenterID, "@CostCenterID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildSQLParam(SqlDbType.VarChar, mShortDescription, "@Description", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildSQLParam(SqlDbType.VarChar, mLongDescription, "@LongDescription", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildSQLParam(SqlDbType.Bit, mReconciled, "@Reconciled", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildSQLParam(SqlDbType.Int, mReconciledID, "@ReconciledID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildSQLParam(SqlDbType.Date, mPostingDate, "@PostingDate", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildSQLParam(SqlDbType.Int, mSource, "@Source", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildSQLParam(SqlDbType.Int, UserID, "@UserID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildSQLParam(SqlDbType.Int, 0, "@NewID", ParameterDirection.Output, 0)
            }
            Return aParams.ToArray(GetType(SqlClient.SqlParameter))
        Catch logEx As Exception
            MethodTimeLogger.Fault(mb, logEx)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "GL.Posting")
        End Try
    End Function


    ''' <summary>
    ''' Returns True once the procedure succeeds. It returns False, with eMsg filled, when the
    ''' procedure fails or anything in the inner Try throws; those exceptions stop there, so the
    ''' outer Catch logs no fault for them.
    ''' </summary>
    Public Function Save(ByRef DT As Data, ByRef eMsg As String) As Boolean
        Dim mb As MethodBase = GetType(GeneralLedgerEntry).GetMethod("Save", New Type() {GetType(Data).MakeByRefType(), GetType(String).MakeByRefType()})
        MethodTimeLogger.Enter(mb, "GL.Posting", New Object() {DT, eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                eMsg = ""
                mDT = DT
                ' The posting user comes from the shared global user's RefID, not from a
                ' parameter; if gUsr is Nothing, the resulting exception's message lands in eMsg.
                Dim Params() As OleDb.OleDbParameter = LoadDBParameters(SharedObjects.Globals.gUsr.RefID)
                If Not DT.ExecuteSP("WriteGeneralLedgerEntry", Params, eMsg) Then
                    ' A failure is shown to the user as well as returned in eMsg.
                    MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                    Return False
                End If
                ' The procedure always writes a new row; callers post entries with GLID 0 (a
                ' reversal resets it), and only an entry with no ID yet takes the generated ID.
                If mGLID <= 0 Then
                    ' This is the @NewID output that LoadDBParameters builds last. If the
                    ' procedure sets it to 512, GLID becomes 512, and a later Delete targets that
                    ' row.
                    mGLID = iNull(Params(Params.Length - 1).Value)
                End If
                Return True
            Catch ex As Exception
                eMsg = ex.Message
                Return False
            End Try
        Catch logEx As Exception
            MethodTimeLogger.Fault(mb, logEx)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "GL.Posting")
        End Try
    End Function

    ''' <summary>
    ''' A soft delete: it sets IsDeleted to 1 on the row matching this entry's GLID, and the row
    ''' stays in GeneralLedger. Errors appear only in a message box, and the Sub returns nothing, so
    ''' callers cannot tell a failure happened.
    ''' </summary>
    Public Sub Delete(ByRef DT As Data)
        Dim mb As MethodBase = GetType(GeneralLedgerEntry).GetMethod("Delete", New Type() {GetType(Data).MakeByRefType()})
        MethodTimeLogger.Enter(mb, "GL.Posting", New Object() {DT}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim eMsg As String = ""
            Dim SQL As String = ""
            SQL = "UPDATE GeneralLedger SET IsDeleted = 1 WHERE GLID = " & iNull(mGLID, 1)
            DT.Delete(SQL, eMsg, 0)
            ' DT.Delete reports errors through eMsg, which starts empty, so any non-empty text
            ' counts as failure.
            If eMsg <> "" Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Delete Error")
            End If
        Catch logEx As Exception
            MethodTimeLogger.Fault(mb, logEx)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "GL.Posting")
        End Try
    End Sub

End Class
End Namespace
