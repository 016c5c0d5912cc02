' Holds one posting code record in memory, loads it from a DataRow, clones it and writes it back
' to the database. The DataRow constructor fills the private fields, reading some columns only
' when the row's table has them, and the properties expose those fields, with bg and PostingCode
' reading and writing the same code text. Save asks LoadDBParams for a positional parameter array
' ending in an output @NewID and runs SavePostingCode. It then adopts the new ID for an unsaved
' record and sends the PaymentGateway flag in a second statement. Cost center lookups fall back to
' a per-group lookup when the stored cost center ID is -1. ToString, Copy, Save and LoadDBParams
' each report entry, faults and elapsed time to MethodTimeLogger.
Imports System.Data.OleDb
Imports AlmeVo.xNullFunctions
Imports SharedObjects.Globals
Imports AlmeVo.BuildParam
Imports AlmeVo.Enums
Imports LoggingService
Namespace CaliberData
<Serializable()> Public Class PostingCode

    ''' <summary>
    ''' Database key; Save treats any value of 0 or less as a record not yet stored and replaces it
    ''' with the ID the save reports.
    ''' </summary>
    Private mID As Integer
    Public Property ID() As Integer
        Get
            ID = mID
        End Get
        Set(ByVal Value As Integer)
            mID = Value
        End Set
    End Property

    Private mPostingCode As String = String.Empty
    ''' <summary>
    ''' Reads and writes mPostingCode, the same field as PostingCode, so setting either changes
    ''' both; Copy sets the code text through this property.
    ''' </summary>
    Public Property bg() As String
        Get
            bg = mPostingCode
        End Get
        Set(ByVal Value As String)
            mPostingCode = Value
        End Set
    End Property

    ''' <summary>The code text (bg) under the name the delinquency part (002) and the program read it by.</summary>
    Public Property PostingCode() As String
        Get
            Return mPostingCode
        End Get
        Set(ByVal Value As String)
            mPostingCode = Value
        End Set
    End Property

    Private mLineItemDescription As String = String.Empty
    Public Property LineItemDescription() As String
        Get
            LineItemDescription = mLineItemDescription
        End Get
        Set(ByVal Value As String)
            mLineItemDescription = Value
        End Set
    End Property

    Private mDescriptionOfUse As String = String.Empty
    Public Property DescriptionOfUse() As String
        Get
            DescriptionOfUse = mDescriptionOfUse
        End Get
        Set(ByVal Value As String)
            mDescriptionOfUse = Value
        End Set
    End Property

    Private mIsACH As Boolean
    Public Property IsACH() As Boolean
        Get
            IsACH = mIsACH
        End Get
        Set(ByVal Value As Boolean)
            mIsACH = Value
        End Set
    End Property
    Private mApplicationPrecedence As Integer = 0

    Public Property ApplicationPrecedence As Integer
        Get
            Return mApplicationPrecedence
        End Get
        Set(value As Integer)
            mApplicationPrecedence = value
        End Set
    End Property
    Private mAutoApplyPayment As Boolean = False
    Public Property AutoApplyPayment() As Boolean
        Get
            AutoApplyPayment = mAutoApplyPayment
        End Get
        Set(ByVal Value As Boolean)
            mAutoApplyPayment = Value
        End Set
    End Property

    Private mDebitGLAcctID As Integer
    Public Property DebitGLAcctID() As Integer
        Get
            DebitGLAcctID = mDebitGLAcctID
        End Get
        Set(ByVal Value As Integer)
            mDebitGLAcctID = Value
        End Set
    End Property
    Private mCreditGLAcctID As Integer
    Public Property CreditGLAcctID() As Integer
        Get
            CreditGLAcctID = mCreditGLAcctID
        End Get
        Set(ByVal Value As Integer)
            mCreditGLAcctID = Value
        End Set
    End Property

    ''' <summary>
    ''' Optional column in the source row; stays False when the table lacks it.
    ''' </summary>
    Private mRentsReceivedType As Boolean = False
    Public Property RentsReceivedType() As Boolean
        Get
            RentsReceivedType = mRentsReceivedType
        End Get
        Set(ByVal Value As Boolean)
            mRentsReceivedType = Value
        End Set
    End Property
    Private mRentalMgmtFeeCalculation As Boolean = False
    Public Property RentalMgmtFeeCalculation() As Boolean
        Get
            RentalMgmtFeeCalculation = mRentalMgmtFeeCalculation
        End Get
        Set(ByVal Value As Boolean)
            mRentalMgmtFeeCalculation = Value
        End Set
    End Property

    Private mType As PostingCodeTypes
    Public Property Type() As PostingCodeTypes
        Get
            Type = mType
        End Get
        Set(ByVal Value As PostingCodeTypes)
            mType = Value
        End Set
    End Property

    ''' <summary>
    ''' A value of -1 means the cost center is not fixed on the code and must be resolved per group
    ''' through the ByGroup properties below.
    ''' </summary>
    Private mCostCenterID As Integer
    ''' <summary>
    ''' Default property, so an instance can be indexed by group ID. Example: with mCostCenterID 12
    ''' any GroupID returns 12; with -1, GroupID 4 returns whatever GetGroupCostCenter(4) gives.
    ''' </summary>
    Default Public ReadOnly Property CostCenterIDByGroup(ByVal GroupID As Integer) As Integer
        Get
            If mCostCenterID = -1 Then CostCenterIDByGroup = GetGroupCostCenter(GroupID) Else CostCenterIDByGroup = mCostCenterID
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the one-argument overload, but hands the supplied Data object on to
    ''' GetGroupCostCenter for the lookup.
    ''' </summary>
    Default Public ReadOnly Property CostCenterIDByGroup(ByVal GroupID As Integer, ByVal localDT As Data) As Integer
        Get
            If mCostCenterID = -1 Then CostCenterIDByGroup = GetGroupCostCenter(GroupID, localDT) Else CostCenterIDByGroup = mCostCenterID
        End Get
    End Property
    Private mCostCenterName As String = String.Empty
    ''' <summary>
    ''' Tests mCostCenterID, not the name, so a code whose ID is -1 ignores any stored
    ''' CostCenterName and asks GetGroupCostCenterName for the group's name.
    ''' </summary>
    Public ReadOnly Property CostCenterNameByGroup(ByVal GroupID As Integer) As String
        Get
            If mCostCenterID = -1 Then CostCenterNameByGroup = GetGroupCostCenterName(GroupID) Else CostCenterNameByGroup = mCostCenterName
        End Get
    End Property
    Public Property CostCenterName() As String
        Get
            CostCenterName = mCostCenterName
        End Get
        Set(ByVal Value As String)
            mCostCenterName = Value
        End Set
    End Property
    Public Property CostCenterID() As Integer
        Get
            CostCenterID = mCostCenterID
        End Get
        Set(ByVal Value As Integer)
            mCostCenterID = Value
        End Set
    End Property

    Private mClientID As Integer
    Public Property ClientID() As Integer
        Get
            ClientID = mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts at -1 for instances built with the empty constructor; the DataRow constructor always
    ''' overwrites it from the Precedence column.
    ''' </summary>
    Private mPrecedence As Integer = -1
    Public Property Precedence() As Integer
        Get
            Precedence = mPrecedence
        End Get
        Set(ByVal Value As Integer)
            mPrecedence = Value
        End Set
    End Property
    Private mDebitGLAcctName As String = String.Empty
    Public Property DebitGLAcctName() As String
        Get
            DebitGLAcctName = mDebitGLAcctName
        End Get
        Set(ByVal Value As String)
            mDebitGLAcctName = Value
        End Set
    End Property
    Private mCreditGLAcctName As String = String.Empty
    Public Property CreditGLAcctName() As String
        Get
            CreditGLAcctName = mCreditGLAcctName
        End Get
        Set(ByVal Value As String)
            mCreditGLAcctName = Value
        End Set
    End Property
    Private mLockboxEligible As Boolean = False
    Public Property LockboxEligible() As Boolean
        Get
            LockboxEligible = mLockboxEligible
        End Get
        Set(ByVal Value As Boolean)
            mLockboxEligible = Value
        End Set
    End Property
    ''' <summary>
    ''' Read from the LockboxCode column without a Contains check; Save sends it trimmed.
    ''' </summary>
    Private mLockboxCode As String = String.Empty
    Public Property LockboxCode() As String
        Get
            LockboxCode = mLockboxCode
        End Get
        Set(ByVal Value As String)
            mLockboxCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the code text inside the timing pattern shared by the other methods: a fault is
    ''' reported and the exception rethrown, while Finally logs the elapsed milliseconds on both
    ''' paths.
    ''' </summary>
    Public Overrides Function ToString() As String
        MethodTimeLogger.Enter(GetType(PostingCode).GetMethod("ToString", {}), "Data.Posting Codes", False)

        Dim timer = Stopwatch.StartNew()

        Try

            ToString = mPostingCode

        Catch ex As Exception

            MethodTimeLogger.Fault(GetType(PostingCode).GetMethod("ToString", {}), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(GetType(PostingCode).GetMethod("ToString", {}), timer.ElapsedMilliseconds, "Data.Posting Codes")

        End Try
    End Function
    Private mSystemHidden As Boolean = False

    ''' <summary>
    ''' Leaves each field at its initializer, so mCostCenterID is 0 and mPrecedence is -1 until they
    ''' are set.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Columns read without a Contains check must exist in the row's table, because indexing a
    ''' DataRow by an unknown column name throws. The guarded columns may be absent and then keep
    ''' their field initializers.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mID = AlmeVo.xNullFunctions.iNull(dr("PostingCodeID"), 0, True)
        mPostingCode = AlmeVo.xNullFunctions.sNull(dr("PostingCode"), 0, True)
        mLineItemDescription = AlmeVo.xNullFunctions.sNull(dr("LineItemDescription"), 0, True)
        mDescriptionOfUse = AlmeVo.xNullFunctions.sNull(dr("DescriptionOfUse"), 0, True)
        mIsACH = AlmeVo.xNullFunctions.bNull(dr("ACHFlag"), 0, True)
        mDebitGLAcctID = AlmeVo.xNullFunctions.iNull(dr("DebitGLAcctID"), 0, True)
        mCreditGLAcctID = AlmeVo.xNullFunctions.iNull(dr("CreditGLAcctID"), 0, True)
        ' The integer returned is stored straight into the PostingCodeTypes field.
        mType = AlmeVo.xNullFunctions.iNull(dr("Type"), 0, True)
        mCostCenterID = AlmeVo.xNullFunctions.iNull(dr("CostCenterID"), 0, True)
        mClientID = AlmeVo.xNullFunctions.iNull(dr("ClientID"), 0, True)
        mPrecedence = AlmeVo.xNullFunctions.iNull(dr("Precedence"), 0, True)
        ' The display names are optional columns; when the table lacks them the fields keep
        ' String.Empty.
        If dr.Table.Columns.Contains("DebitGLAcctName") Then mDebitGLAcctName = AlmeVo.xNullFunctions.sNull(dr("DebitGLAcctName"), 0, True)
        If dr.Table.Columns.Contains("CreditGLAcctName") Then mCreditGLAcctName = AlmeVo.xNullFunctions.sNull(dr("CreditGLAcctName"), 0, True)
        If dr.Table.Columns.Contains("CostCenterName") Then mCostCenterName = AlmeVo.xNullFunctions.sNull(dr("CostCenterName"), 0, True)
        mLockboxEligible = AlmeVo.xNullFunctions.bNull(dr("LockBoxFlag"), 0, True)
        If dr.Table.Columns.Contains("RentsReceivedType") Then mRentsReceivedType = AlmeVo.xNullFunctions.bNull(dr("RentsReceivedType"), 0, True)
        If dr.Table.Columns.Contains("RentalMgmtFeeCalculation") Then mRentalMgmtFeeCalculation = AlmeVo.xNullFunctions.bNull(dr("RentalMgmtFeeCalculation"), 0, True)
        mLockboxCode = AlmeVo.xNullFunctions.sNull(dr("LockboxCode"), 0, True)
        mAutoApplyPayment = AlmeVo.xNullFunctions.bNull(dr("AutoApplyFlag"), 0, True)
        If dr.Table.Columns.Contains("ApplicationPrecedence") Then
            mApplicationPrecedence = AlmeVo.xNullFunctions.iNull(dr("ApplicationPrecedence"), 0, True)
        End If
        ' An exception here is swallowed. Each of these optional columns is read only when present,
        ' so a missing SystemHidden column does not keep PaymentPostingCodeID from being read.
        Try
            If dr.Table.Columns.Contains("SystemHidden") Then mSystemHidden = AlmeVo.xNullFunctions.bNull(dr("SystemHidden"), 0, True)
            If dr.Table.Columns.Contains("PaymentPostingCodeID") Then mPaymentPostingCodeID = AlmeVo.xNullFunctions.iNull(dr("PaymentPostingCodeID"), 0, True)
        Catch ex As Exception

        End Try
        ' These two reads sit outside the Try, so an error while reading them reaches the caller.
        If dr.Table.Columns.Contains("PaymentGateway") Then mPaymentGateway = AlmeVo.xNullFunctions.bNull(dr("PaymentGateway"), 0, True)
        If dr.Table.Columns.Contains("AvoidApTransactions") Then mAvoidApTransactions = AlmeVo.xNullFunctions.bNull(dr("AvoidApTransactions"), 0, True)


    End Sub


    ''' <summary>
    ''' Builds a new instance through the property setters. Every copied member is an Integer,
    ''' Boolean, enum or immutable String, so changing the copy leaves the original untouched.
    ''' </summary>
    Public Function Copy() As PostingCode

        MethodTimeLogger.Enter(GetType(PostingCode).GetMethod("Copy", {}), "Data.Posting Codes", False)

        Dim timer = Stopwatch.StartNew()

        Try

            ' bg carries the code text, which also fills PostingCode because both share
            ' mPostingCode.
            Copy = New PostingCode With {.ID = ID, .bg = bg, .LineItemDescription = LineItemDescription, .DescriptionOfUse = DescriptionOfUse, .IsACH = IsACH, .AutoApplyPayment = AutoApplyPayment, .DebitGLAcctID = DebitGLAcctID, .CreditGLAcctID = CreditGLAcctID, .Type = Type, .CostCenterID = CostCenterID, .ClientID = ClientID, .Precedence = Precedence, .DebitGLAcctName = DebitGLAcctName, .CreditGLAcctName = CreditGLAcctName, .CostCenterName = CostCenterName, .LockboxEligible = LockboxEligible, .LockboxCode = LockboxCode, .SystemHidden = SystemHidden, .PaymentPostingCodeID = PaymentPostingCodeID, .ApplicationPrecedence = ApplicationPrecedence, .RentsReceivedType = RentsReceivedType, .RentalMgmtFeeCalculation = RentalMgmtFeeCalculation, .PaymentGateway = PaymentGateway, .AvoidApTransactions = AvoidApTransactions}


        Catch ex As Exception

            MethodTimeLogger.Fault(GetType(PostingCode).GetMethod("Copy", {}), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(GetType(PostingCode).GetMethod("Copy", {}), timer.ElapsedMilliseconds, "Data.Posting Codes")

        End Try
    End Function

    ''' <summary>
    ''' Returns False when SavePostingCode fails, with the error text left in eMsg and shown in a
    ''' message box; otherwise it returns True. Exceptions are logged and rethrown rather than
    ''' turned into False.
    ''' </summary>
    Public Function Save(ByRef DT As Data, ByRef eMsg As String) As Boolean

        MethodTimeLogger.Enter(GetType(PostingCode).GetMethod("Save", {GetType(Data).MakeByRefType(), GetType(String).MakeByRefType()}), "Data.Posting Codes", {DT, eMsg}, False)

        Dim timer = Stopwatch.StartNew()

        Try


            Dim params As OleDbParameter() = LoadDBParams()
            ' Exit Function below still runs the Finally block, so the timing log is written on
            ' this failure path too.
            If Not DT.ExecuteSP("SavePostingCode", params, eMsg) Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                Save = False
                Exit Function
            End If

            ' The last parameter is the @NewID output that LoadDBParams appends, so it has to stay
            ' last. Example: an unsaved code with mID 0 whose save reports @NewID 57 now has mID
            ' 57, while a code already at 57 keeps its ID.
            If mID <= 0 Then mID = AlmeVo.xNullFunctions.iNull(params(params.Length - 1).Value, 0, True)


            Dim SQL As String = ""
            ' PaymentGateway is not among the SavePostingCode parameters. It is written by this
            ' separate statement, which needs the ID resolved above so that a new code gets its
            ' flag under its new ID.
            SQL = "EXEC CPG_SetPostingCode " & iNull(mID, 1, True) & ", " & bNull(mPaymentGateway, 1, True)
            DT.ExecuteSQL(SQL, eMsg, Nothing)
            Return True


        Catch ex As Exception

            MethodTimeLogger.Fault(GetType(PostingCode).GetMethod("Save", {GetType(Data).MakeByRefType(), GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(GetType(PostingCode).GetMethod("Save", {GetType(Data).MakeByRefType(), GetType(String).MakeByRefType()}), timer.ElapsedMilliseconds, "Data.Posting Codes")

        End Try

    End Function
    Public Property SystemHidden() As Boolean
        Get
            SystemHidden = mSystemHidden
        End Get
        Set(ByVal Value As Boolean)
            mSystemHidden = Value
        End Set
    End Property

    Private mPaymentPostingCodeID As Integer = 0

    Public Property PaymentPostingCodeID As Integer
        Get
            Return mPaymentPostingCodeID
        End Get
        Set(value As Integer)
            mPaymentPostingCodeID = value
        End Set
    End Property



    Private Function LoadDBParams() As OleDbParameter()
        MethodTimeLogger.Enter(GetType(PostingCode).GetMethod("LoadDBParams", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), "Data.Posting Codes", False)

        Dim timer = Stopwatch.StartNew()

        Try


            ' ToArray(GetType(OleDbParameter)) turns the ArrayList into a typed OleDbParameter
            ' array. Lengths 30 and 200 are passed for the code and the line item description.
            ' LockboxCode is trimmed first, so " B12 " is sent as "B12", and the user ID comes
            ' from gUsr.RefID.
            LoadDBParams = New ArrayList() From {
                BuildParam(OleDbType.Integer, mID, "@PostingCodeID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, mPostingCode, "@PostingCode", ParameterDirection.Input, 30),
                BuildParam(OleDbType.VarChar, mLineItemDescription, "@LineItemDescription", ParameterDirection.Input, 200),
                BuildParam(OleDbType.LongVarChar, mDescriptionOfUse, "@DescriptionOfUse", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, mIsACH, "@ACHFlag", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, mDebitGLAcctID, "@DebitGLAcctID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, mCreditGLAcctID, "@CreditGLAcctID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, mType, "@Type", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, mCostCenterID, "@CostCenterID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, mPrecedence, "@Precedence", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, mLockboxEligible, "@LockboxFlag", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, mRentsReceivedType, "@RentsReceivedType", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, mRentalMgmtFeeCalculation, "@RentalMgmtFeeCalculation", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, mLockboxCode.Trim, "@LockboxCode", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, mAutoApplyPayment, "@AutoApplyFlag", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, mSystemHidden, "@SystemHidden", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, mPaymentPostingCodeID, "@PaymentPostingCodeID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, mApplicationPrecedence, "@ApplicationPrecedence", ParameterDirection.Input, 0),
                 BuildParam(OleDbType.Integer, mAvoidApTransactions, "@AvoidApTransactions", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
                 BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
            }.ToArray(GetType(OleDbParameter))


        Catch ex As Exception

            MethodTimeLogger.Fault(GetType(PostingCode).GetMethod("LoadDBParams", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(GetType(PostingCode).GetMethod("LoadDBParams", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), timer.ElapsedMilliseconds, "Data.Posting Codes")

        End Try
    End Function
    ''' <summary>
    ''' Not part of the SavePostingCode parameters; Save sends it through CPG_SetPostingCode after
    ''' the main save.
    ''' </summary>
    Private mPaymentGateway As Boolean

    Public Property PaymentGateway As Boolean
        Get
            Return mPaymentGateway
        End Get
        Set(value As Boolean)
            mPaymentGateway = value
        End Set
    End Property
    Private mAvoidApTransactions As Boolean = False

    Public Property AvoidApTransactions As Boolean
        Get
            Return mAvoidApTransactions
        End Get
        Set(value As Boolean)
            mAvoidApTransactions = value
        End Set
    End Property
    Private mApBillinggItemId As Integer

    Public Property ApBillinggItemId As Integer
        Get
            Return mApBillinggItemId
        End Get
        Set(value As Integer)
            mApBillinggItemId = value
        End Set
    End Property
End Class
End Namespace
