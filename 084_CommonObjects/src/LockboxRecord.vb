' Represents one lockbox payment line, built in one of three ways: from a database DataRow, from
' an existing ARTransaction, or from a DataVault AttributeData item tied to a bank batch. Save
' turns the fields into an ordered OleDb parameter array through LoadDBParameters and runs the
' SaveLockboxRecord stored procedure. For a new record, Save then copies the procedure's @NewID
' output back into RecordID. LoadDBParameters and Save are each wrapped in MethodTimeLogger Enter,
' Fault and Log calls under the "AR.Import Lockbox File" category, so every call is timed and any
' exception is recorded before it is rethrown.
Imports System.Data.OleDb
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects.Globals
Partial Public Class LockboxRecord
    Private mRecordID As Integer = 0
    Private mLockboxID As Int64 = 0
    Private mUnitAccountID As Integer = 0
    Private mItemAmount As Decimal = 0
    ''' <summary>
    ''' Date.Today is taken when the object is created, so a record built with the parameterless
    ''' constructor carries that day unless PostingDate is set.
    ''' </summary>
    Private mPostingDate As Date = Date.Today
    Private mDescription As String = ""
    Private mRefNumber As String = ""
    Private mPostingCodeID As Integer = 0
    Private mARTransactionID As Integer = 0
    Private mMatched As Boolean = False
    ''' <summary>
    ''' UnitAccountNumber, GroupID, ClientID, ClientName, TAcctID and DisplayName are not filled by
    ''' any constructor here, and LoadDBParameters does not send them to the database.
    ''' </summary>
    Private mUnitAccountNumber As String = ""
    Private mPosted As Boolean = False
    Private mDoNotProcess As Boolean = False
    ''' <summary>
    ''' BankFile is only the default; the DataRow constructor reads Source from the row, and the
    ''' other two constructors set it explicitly.
    ''' </summary>
    Private mSource As LockboxSources = LockboxSources.BankFile
    Private mExtraData As String = ""
    Private mBatchID As Integer = 0
    Private mBankBatchID As Integer = 0
    ''' <summary>
    ''' In the DataVault constructor this, ExternalID and RefNumber all come from the same
    ''' AttributeDataID.
    ''' </summary>
    Private mBankPrimaryKey As Long = 0
    Private mBankDataType As Integer = 0
    Private mBankDataSource As String = ""
    Private mMatchType As String = ""
    Private mExternalID As Long = 0
    Private mGroupID As Integer = 0
    Private mClientID As Integer = 0
    Private mClientName As String = ""
    Private mTAcctID As Integer = 0
    Private mDisplayName As String = ""
    Private mBankAccountNumber As Long = 0
    Private mErrorMessage As String = ""
    Public Property RecordID As Integer
        Get
            Return mRecordID
        End Get
        Set(value As Integer)
            mRecordID = value
        End Set
    End Property
    Public Property LockboxID As Int64
        Get
            Return mLockboxID
        End Get
        Set(value As Int64)
            mLockboxID = value
        End Set
    End Property
    Public Property UnitAccountID As Integer
        Get
            Return mUnitAccountID
        End Get
        Set(value As Integer)
            mUnitAccountID = value
        End Set
    End Property
    Public Property ItemAmount As Decimal
        Get
            Return mItemAmount
        End Get
        Set(value As Decimal)
            mItemAmount = value
        End Set
    End Property
    Public Property PostingDate As Date
        Get
            Return mPostingDate
        End Get
        Set(value As Date)
            mPostingDate = value
        End Set
    End Property
    Public Property Description As String
        Get
            Return mDescription
        End Get
        Set(value As String)
            mDescription = value
        End Set
    End Property
    Public Property RefNumber As String
        Get
            Return mRefNumber
        End Get
        Set(value As String)
            mRefNumber = value
        End Set
    End Property
    Public Property PostingCodeID As Integer
        Get
            Return mPostingCodeID
        End Get
        Set(value As Integer)
            mPostingCodeID = value
        End Set
    End Property
    Public Property ARTransactionID As Integer
        Get
            Return mARTransactionID
        End Get
        Set(value As Integer)
            mARTransactionID = value
        End Set
    End Property
    Public Property Matched As Boolean
        Get
            Return mMatched
        End Get
        Set(value As Boolean)
            mMatched = value
        End Set
    End Property
    Public Property UnitAccountNumber As String
        Get
            Return mUnitAccountNumber
        End Get
        Set(value As String)
            mUnitAccountNumber = value
        End Set
    End Property
    Public Property Posted As Boolean
        Get
            Return mPosted
        End Get
        Set(value As Boolean)
            mPosted = value
        End Set
    End Property
    Public Property DoNotProcess As Boolean
        Get
            Return mDoNotProcess
        End Get
        Set(value As Boolean)
            mDoNotProcess = value
        End Set
    End Property
    Public Property Source As LockboxSources
        Get
            Return mSource
        End Get
        Set(value As LockboxSources)
            mSource = value
        End Set
    End Property
    Public Property ExtraData As String
        Get
            Return mExtraData
        End Get
        Set(value As String)
            mExtraData = value
        End Set
    End Property
    Public Property BatchID As Integer
        Get
            Return mBatchID
        End Get
        Set(value As Integer)
            mBatchID = value
        End Set
    End Property
    Public Property BankBatchID As Integer
        Get
            Return mBankBatchID
        End Get
        Set(value As Integer)
            mBankBatchID = value
        End Set
    End Property
    Public Property BankPrimaryKey As Long
        Get
            Return mBankPrimaryKey
        End Get
        Set(value As Long)
            mBankPrimaryKey = value
        End Set
    End Property
    Public Property BankDataType As Integer
        Get
            Return mBankDataType
        End Get
        Set(value As Integer)
            mBankDataType = value
        End Set
    End Property
    Public Property BankDataSource As String
        Get
            Return mBankDataSource
        End Get
        Set(value As String)
            mBankDataSource = value
        End Set
    End Property
    Public Property MatchType As String
        Get
            Return mMatchType
        End Get
        Set(value As String)
            mMatchType = value
        End Set
    End Property
    Public Property ExternalID As Long
        Get
            Return mExternalID
        End Get
        Set(value As Long)
            mExternalID = value
        End Set
    End Property
    Public Property GroupID As Integer
        Get
            Return mGroupID
        End Get
        Set(value As Integer)
            mGroupID = value
        End Set
    End Property
    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property
    Public Property ClientName As String
        Get
            Return mClientName
        End Get
        Set(value As String)
            mClientName = value
        End Set
    End Property
    Public Property TAcctID As Integer
        Get
            Return mTAcctID
        End Get
        Set(value As Integer)
            mTAcctID = value
        End Set
    End Property
    Public Property DisplayName As String
        Get
            Return mDisplayName
        End Get
        Set(value As String)
            mDisplayName = value
        End Set
    End Property
    Public Property BankAccountNumber As Long
        Get
            Return mBankAccountNumber
        End Get
        Set(value As Long)
            mBankAccountNumber = value
        End Set
    End Property
    Public Property ErrorMessage As String
        Get
            Return mErrorMessage
        End Get
        Set(value As String)
            mErrorMessage = value
        End Set
    End Property
    ''' <summary>
    ''' Leaves every field at its initializer, so RecordID is 0 and Save will treat the record as
    ''' new.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Every column read with dr("...") must exist in the row's table, or DataRow indexing throws
    ''' an ArgumentException. Only ExtraData and ErrorMessage are guarded with Columns.Contains, so
    ''' they may be absent.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mRecordID = xNullFunctions.iNull(dr("RecordID"), 0, True)
        mBatchID = xNullFunctions.iNull(dr("BatchID"), 0, True)
        mBankBatchID = xNullFunctions.iNull(dr("BankBatchID"), 0, True)
        ' The database column is ParentID, but it lands in the LockboxID property.
        mLockboxID = xNullFunctions.lNull(dr("ParentID"), 0, True, Nothing)
        mUnitAccountID = xNullFunctions.iNull(dr("UnitAccountID"), 0, True)
        mItemAmount = xNullFunctions.decNull(dr("ItemAmount"), 0, True, Nothing)
        mPostingDate = xNullFunctions.dNull(dr("PostingDate"), 0, True)
        mDescription = xNullFunctions.sNull(dr("Description"), 0, True)
        mRefNumber = xNullFunctions.sNull(dr("RefNumber"), 0, True)
        mPostingCodeID = xNullFunctions.iNull(dr("PostingCodeID"), 0, True)
        mARTransactionID = xNullFunctions.iNull(dr("ARTransactionID"), 0, True)
        mMatched = xNullFunctions.bNull(dr("Matched"), 0, True)
        mPosted = xNullFunctions.bNull(dr("Posted"), 0, True)
        mDoNotProcess = xNullFunctions.bNull(dr("DoNotProcess"), 0, True)
        ' The integer result is assigned straight into the LockboxSources enum, so a stored number
        ' with no enum member is still kept as that number.
        mSource = xNullFunctions.iNull(dr("Source"), 0, True)
        If dr.Table.Columns.Contains("ExtraData") Then mExtraData = xNullFunctions.sNull(dr("ExtraData"), 0, True)
        mExternalID = xNullFunctions.lNull(dr("ExternalID"), 0, True, Nothing)
        mBankPrimaryKey = xNullFunctions.lNull(dr("BankPrimaryKey"), 0, True, Nothing)
        mBankDataType = xNullFunctions.iNull(dr("BankDataType"), 0, True)
        mBankDataSource = xNullFunctions.sNull(dr("BankDataSource"), 0, True)
        mMatchType = xNullFunctions.sNull(dr("MatchType"), 0, True)
        mBankAccountNumber = xNullFunctions.lNull(dr("BankAccountNumber"), 0, True, Nothing)
        If dr.Table.Columns.Contains("ErrorMessage") Then mErrorMessage = xNullFunctions.sNull(dr("ErrorMessage"), 0, True)
    End Sub
    ''' <summary>
    ''' Creates a record for a transaction that already exists in AR. It starts matched and posted
    ''' and is linked through ARTransactionID, while bank-side fields (BankPrimaryKey, BankDataType,
    ''' BankDataSource, MatchType, BankAccountNumber) keep their defaults.
    ''' </summary>
    Public Sub New(art As ARTransaction, LockboxFileID As Integer, src As LockboxSources)
        mRecordID = 0
        mBatchID = 0
        mBankBatchID = 0
        mLockboxID = LockboxFileID
        mUnitAccountID = art.UnitAccountID
        mItemAmount = art.Amount
        mPostingDate = art.PostingDate
        mDescription = art.Description
        mRefNumber = art.RefNumber
        mPostingCodeID = art.PostingCodeID
        ' Goes through the property rather than the field; the setter only assigns, so the effect
        ' is the same.
        ARTransactionID = art.ID
        mMatched = True
        mPosted = True
        mDoNotProcess = False
        mSource = src
        mExtraData = xNullFunctions.sNull(art.ExtraData, 0, True)
        mExternalID = 0
    End Sub
    ''' <summary>
    ''' Maps a DataVault item into an unmatched, unposted record with no unit account yet. Example:
    ''' AttributeDataID 12345 gives RefNumber "12345", ExternalID 12345 and BankPrimaryKey 12345.
    ''' </summary>
    Public Sub New(bankBatchID As Integer, ad As TALBERO.DataVault.Sdk.AttributeData)
        mRecordID = 0
        mBatchID = 0
        mBankBatchID = bankBatchID
        ' The item's ParentID becomes the lockbox ID, as with the ParentID column in the DataRow
        ' constructor.
        mLockboxID = xNullFunctions.lNull(ad.ParentID, 0, True, Nothing)
        mUnitAccountID = 0
        mItemAmount = xNullFunctions.decNull(ad.ItemAmount, 0, True, Nothing)
        mPostingDate = xNullFunctions.dNull(ad.ProcessedDate, 0, True)
        mDescription = ""
        mRefNumber = xNullFunctions.lNull(ad.AttributeDataID, 0, True, Nothing).ToString
        mPostingCodeID = 0
        mARTransactionID = 0
        mMatched = False
        mPosted = False
        mDoNotProcess = False
        mSource = LockboxSources.DataVault
        mExtraData = xNullFunctions.sNull(ad.Data, 0, True)
        mExternalID = xNullFunctions.lNull(ad.AttributeDataID, 0, True, Nothing)
        mBankPrimaryKey = xNullFunctions.lNull(ad.AttributeDataID, 0, True, Nothing)
        mBankDataType = xNullFunctions.iNull(ad.AttributeDataType, 0, True)
        mBankDataSource = xNullFunctions.sNull(ad.AttributeDataSource, 0, True)
        mMatchType = xNullFunctions.sNull(ad.MatchType, 0, True)
        ' Unlike the other fields, AccountNumber is not passed through an xNullFunctions helper; a
        ' value Convert.ToInt64 cannot convert throws out of the constructor.
        mBankAccountNumber = Convert.ToInt64(ad.AccountNumber)
    End Sub
    Private Function LoadDBParameters() As OleDbParameter()
        ' The GetMethod lookup with NonPublic|Instance and an empty Type array finds this
        ' parameterless private method, so the logger receives its MethodInfo.
        LoggingService.MethodTimeLogger.Enter(GetType(LockboxRecord).GetMethod("LoadDBParameters", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AR.Import Lockbox File", False)
        Dim sw1 As Stopwatch = Stopwatch.StartNew
        Try
            ' OleDb binds parameters by position, so this order must match SaveLockboxRecord's
            ' parameter list. Inserting a parameter anywhere other than before @NewID would shift
            ' every later value.
            Dim alParms As New ArrayList
            alParms.Add(BuildParam(OleDbType.Integer, mRecordID, "@RecordID", ParameterDirection.Input, 0))
            alParms.Add(BuildParam(OleDbType.Integer, mBatchID, "@BatchID", ParameterDirection.Input, 0))
            alParms.Add(BuildParam(OleDbType.Integer, mBankBatchID, "@BankBatchID", ParameterDirection.Input, 0))
            ' LockboxID is sent under the name @ParentID, mirroring the ParentID column the
            ' DataRow constructor reads.
            alParms.Add(BuildParam(OleDbType.BigInt, mLockboxID, "@ParentID", ParameterDirection.Input, 0))
            alParms.Add(BuildParam(OleDbType.Integer, mUnitAccountID, "@UnitAccountID", ParameterDirection.Input, 0))
            alParms.Add(BuildParam(OleDbType.Decimal, mItemAmount, "@ItemAmount", ParameterDirection.Input, 0))
            alParms.Add(BuildParam(OleDbType.Date, mPostingDate, "@PostingDate", ParameterDirection.Input, 0))
            alParms.Add(BuildParam(OleDbType.LongVarChar, mDescription, "@Description", ParameterDirection.Input, 0))
            ' RefNumber, BankDataSource and MatchType are declared with size 50; the description,
            ' extra data and error text use LongVarChar with no size.
            alParms.Add(BuildParam(OleDbType.VarChar, mRefNumber, "@RefNumber", ParameterDirection.Input, 50))
            alParms.Add(BuildParam(OleDbType.Integer, mPostingCodeID, "@PostingCodeID", ParameterDirection.Input, 0))
            alParms.Add(BuildParam(OleDbType.Integer, mARTransactionID, "@ARTransactionID", ParameterDirection.Input, 0))
            alParms.Add(BuildParam(OleDbType.Boolean, mMatched, "@Matched", ParameterDirection.Input, 0))
            alParms.Add(BuildParam(OleDbType.Boolean, mPosted, "@Posted", ParameterDirection.Input, 0))
            alParms.Add(BuildParam(OleDbType.Boolean, mDoNotProcess, "@DoNotProcess", ParameterDirection.Input, 0))
            alParms.Add(BuildParam(OleDbType.Integer, mSource, "@Source", ParameterDirection.Input, 0))
            alParms.Add(BuildParam(OleDbType.LongVarChar, mExtraData, "@ExtraData", ParameterDirection.Input, 0))
            alParms.Add(BuildParam(OleDbType.BigInt, mExternalID, "@ExternalID", ParameterDirection.Input, 0))
            alParms.Add(BuildParam(OleDbType.BigInt, mBankPrimaryKey, "@BankPrimaryKey", ParameterDirection.Input, 0))
            alParms.Add(BuildParam(OleDbType.Integer, xNullFunctions.iNull(mBankDataType, 0, True), "@BankDataType", ParameterDirection.Input, 0))
            alParms.Add(BuildParam(OleDbType.VarChar, mBankDataSource, "@BankDataSource", ParameterDirection.Input, 50))
            alParms.Add(BuildParam(OleDbType.VarChar, mMatchType, "@MatchType", ParameterDirection.Input, 50))
            alParms.Add(BuildParam(OleDbType.BigInt, mBankAccountNumber, "@BankAccountNumber", ParameterDirection.Input, 0))
            alParms.Add(BuildParam(OleDbType.LongVarChar, mErrorMessage, "@ErrorMessage", ParameterDirection.Input, 0))
            ' With no current user, -1 is sent as @UserID; otherwise gUsr.RefID is sent.
            If gUsr Is Nothing Then
                alParms.Add(BuildParam(OleDbType.Integer, -1, "@UserID", ParameterDirection.Input, 0))
            Else
                alParms.Add(BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
            End If
            ' @NewID must stay the final element, because Save reads the generated ID from
            ' params(params.Length - 1).
            alParms.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
            ' ArrayList.ToArray(Type) returns a typed Array, which is returned here as
            ' OleDbParameter().
            Return alParms.ToArray(GetType(OleDbParameter))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(LockboxRecord).GetMethod("LoadDBParameters", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            ' Rethrows after the fault is logged, so the caller sees the original exception.
            Throw
        Finally
            ' The Finally block logs the elapsed time on both the success and the exception path.
            sw1.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(LockboxRecord).GetMethod("LoadDBParameters", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw1.ElapsedMilliseconds, "AR.Import Lockbox File")
        End Try
    End Function
    ''' <summary>
    ''' Returns False and shows a message box if the procedure fails, and True otherwise. eMsg is
    ''' ByRef, so the caller also receives the failure text.
    ''' </summary>
    Public Function Save(ByRef lDT As CaliberData.Data, ByRef eMsg As String) As Boolean
        ' The parameters are ByRef, so GetMethod needs MakeByRefType on both types to find Save.
        ' The current lDT and eMsg values are passed along to the logger.
        LoggingService.MethodTimeLogger.Enter(GetType(LockboxRecord).GetMethod("Save", New Type() {GetType(CaliberData.Data).MakeByRefType, GetType(String).MakeByRefType}), "AR.Import Lockbox File", New Object() {lDT, eMsg}, False)
        Dim sw1 As Stopwatch = Stopwatch.StartNew
        Try
            ' The array is kept in a local variable so the output value can be read back after
            ' ExecuteSP runs.
            Dim params As OleDbParameter() = LoadDBParameters()
            If Not lDT.ExecuteSP("SaveLockboxRecord", params, eMsg) Then
                ' Failure is reported with a modal MsgBox, so this path needs an interactive
                ' session.
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                Return False
            Else
                ' Only a record that has no ID takes the generated one. For example, a new record
                ' whose procedure returns NewID 57 gets RecordID 57, and a later Save sends
                ' @RecordID 57 and leaves the ID unchanged.
                If mRecordID = 0 Then
                    mRecordID = params(params.Length - 1).Value
                End If
                Return True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(LockboxRecord).GetMethod("Save", New Type() {GetType(CaliberData.Data).MakeByRefType, GetType(String).MakeByRefType}), ex)
            Throw
        Finally
            sw1.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(LockboxRecord).GetMethod("Save", New Type() {GetType(CaliberData.Data).MakeByRefType, GetType(String).MakeByRefType}), sw1.ElapsedMilliseconds, "AR.Import Lockbox File")
        End Try
    End Function
End Class
