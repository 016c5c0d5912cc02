''' <summary>
''' Keeps one bank batch record: the bank's batch number and date, item counts by type, success
''' flags and the source that produced it. A batch is built from a saved DataRow, from a DataVault
''' SDK Batch, or from explicit values. It is saved through the SaveBankBatch procedure, which hands
''' back the new key on a first save, or deleted through DeleteBankBatch. The user reference that
''' every constructor takes goes with each save and delete. Only a change to Success raises the
''' Updated flag.
''' </summary>
Public Class BankBatch
    Private mID As Integer
    Private mUserRefID As Integer = 0
    ''' <summary>
    ''' Raised only by the Success setter when the value actually changes; nothing in this class
    ''' lowers it again, not even a successful Save.
    ''' </summary>
    Private mUpdated As Boolean = False
    Private mBankBatchID As Integer
    Private mBatchDate As Date
    Private mBankID As Integer
    Private mSuccess As Boolean = False
    Private mAttributeDataCount As Integer
    Private mTransactionCount As Integer
    Private mLockboxCheckCount As Integer
    Private mCheckCount As Integer
    Private mPaymentCount As Integer
    Private mStatementCount As Integer
    Private mLockboxSuccess As Boolean = False
    Private mTransactionSuccess As Boolean = False
    ''' <summary>
    ''' Held in memory only: the DataRow constructor does not read it and LoadDBParams does not send
    ''' it, so it starts at 0 on every load.
    ''' </summary>
    Private mRecordsPosted As Integer = 0
    Private mStatementAlertSent As Boolean
    Private mSource As BankBatchSources

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property

    Public Property BankBatchID() As Integer
        Get
            Return mBankBatchID
        End Get
        Set(ByVal value As Integer)
            mBankBatchID = value
        End Set
    End Property

    Public Property BatchDate() As Date
        Get
            Return mBatchDate
        End Get
        Set(ByVal value As Date)
            mBatchDate = value
        End Set
    End Property

    Public Property BankID() As Integer
        Get
            Return mBankID
        End Get
        Set(ByVal value As Integer)
            mBankID = value
        End Set
    End Property

    Public Property Success() As Boolean
        Get
            Return mSuccess
        End Get
        Set(ByVal value As Boolean)
            ' Comparing before assigning means only a real change counts. For example, Success
            ' False set to True raises Updated; setting True again, or back to False, leaves
            ' Updated True.
            If Not mSuccess = value Then
                mUpdated = True
            End If
            mSuccess = value
        End Set
    End Property

    Public Property AttributeDataCount() As Integer
        Get
            Return mAttributeDataCount
        End Get
        Set(ByVal value As Integer)
            mAttributeDataCount = value
        End Set
    End Property

    Public Property TransactionCount() As Integer
        Get
            Return mTransactionCount
        End Get
        Set(ByVal value As Integer)
            mTransactionCount = value
        End Set
    End Property

    Public ReadOnly Property Updated() As Boolean
        Get
            Return mUpdated
        End Get
    End Property

    Public Property LockboxCheckCount() As Integer
        Get
            Return mLockboxCheckCount
        End Get
        Set(ByVal value As Integer)
            mLockboxCheckCount = value
        End Set
    End Property

    Public Property CheckCount() As Integer
        Get
            Return mCheckCount
        End Get
        Set(ByVal value As Integer)
            mCheckCount = value
        End Set
    End Property

    Public Property PaymentCount() As Integer
        Get
            Return mPaymentCount
        End Get
        Set(ByVal value As Integer)
            mPaymentCount = value
        End Set
    End Property

    Public Property StatementCount() As Integer
        Get
            Return mStatementCount
        End Get
        Set(ByVal value As Integer)
            mStatementCount = value
        End Set
    End Property

    Public Property LockboxSuccess() As Boolean
        Get
            Return mLockboxSuccess
        End Get
        Set(ByVal value As Boolean)
            mLockboxSuccess = value
        End Set
    End Property

    Public Property TransactionSuccess() As Boolean
        Get
            Return mTransactionSuccess
        End Get
        Set(ByVal value As Boolean)
            mTransactionSuccess = value
        End Set
    End Property

    Public Property RecordsPosted() As Integer
        Get
            Return mRecordsPosted
        End Get
        Set(ByVal value As Integer)
            mRecordsPosted = value
        End Set
    End Property

    Public Property StatementAlertSent() As Boolean
        Get
            Return mStatementAlertSent
        End Get
        Set(ByVal value As Boolean)
            mStatementAlertSent = value
        End Set
    End Property

    Public Property Source() As BankBatchSources
        Get
            Return mSource
        End Get
        Set(ByVal value As BankBatchSources)
            mSource = value
        End Set
    End Property

    ''' <summary>
    ''' Sources are stored as their integer values, with DataVault as 0, ELMENIA as 1 and
    ''' UnionBankAutoLockbox as 2. Reordering or inserting members changes the meaning of rows
    ''' already saved.
    ''' </summary>
    Public Enum BankBatchSources
        DataVault
        ELMENIA
        UnionBankAutoLockbox
        ' Sources the BelteLin (070) files give batches.
        ManualEntry
        AR_Automator
    End Enum


    ''' <summary>
    ''' Blank batch carrying only the user: ID 0, all counts 0 and Source DataVault, the enum's
    ''' first member, so a first Save reads back a generated ID.
    ''' </summary>
    Public Sub New(iUserRefID As Integer)
        mUserRefID = iUserRefID
    End Sub

    ''' <summary>
    ''' Loads a stored row, passing each column through the null helpers; the integer Source column
    ''' is assigned straight to the enum, and RecordsPosted is not read.
    ''' </summary>
    Public Sub New(dr As DataRow, iUserRefID As Integer)
        mUserRefID = iUserRefID
        mID = AlmeVo.xNullFunctions.iNull(dr.Item("ID"))
        mBankBatchID = AlmeVo.xNullFunctions.iNull(dr.Item("BankBatchID"))
        mBatchDate = AlmeVo.xNullFunctions.dNull(dr.Item("BatchDate"))
        mBankID = AlmeVo.xNullFunctions.iNull(dr.Item("BankID"))
        mSuccess = AlmeVo.xNullFunctions.bNull(dr.Item("Success"))
        mAttributeDataCount = AlmeVo.xNullFunctions.iNull(dr.Item("AttributeDataCount"))
        mTransactionCount = AlmeVo.xNullFunctions.iNull(dr.Item("TransactionCount"))
        mLockboxCheckCount = AlmeVo.xNullFunctions.iNull(dr.Item("LockboxCheckCount"))
        mCheckCount = AlmeVo.xNullFunctions.iNull(dr.Item("CheckCount"))
        mPaymentCount = AlmeVo.xNullFunctions.iNull(dr.Item("PaymentCount"))
        mStatementCount = AlmeVo.xNullFunctions.iNull(dr.Item("StatementCount"))
        mLockboxSuccess = AlmeVo.xNullFunctions.bNull(dr.Item("LockboxSuccess"))
        mTransactionSuccess = AlmeVo.xNullFunctions.bNull(dr.Item("TransactionSuccess"))
        mStatementAlertSent = AlmeVo.xNullFunctions.bNull(dr.Item("StatementAlertSent"))
        mSource = AlmeVo.xNullFunctions.iNull(dr.Item("Source"))
        ' Fields were set directly, not through the Success setter, so the flag was never raised;
        ' this keeps a freshly loaded batch marked unchanged.
        mUpdated = False
    End Sub

    ''' <summary>
    ''' Copies the bank's batch number, data date and item counts from the DataVault SDK batch; ID
    ''' and all success flags keep their defaults, so the first Save creates the row. b must not be
    ''' Nothing.
    ''' </summary>
    Public Sub New(b As TALBERO.DataVault.Sdk.Batch, src As BankBatchSources, bID As Integer, iUserRefID As Integer)
        mUserRefID = iUserRefID
        mBankID = bID
        mSource = src
        mBankBatchID = b.BatchID
        mBatchDate = b.BatchDataDate
        mAttributeDataCount = b.AttributeDataCount
        mTransactionCount = b.TransactionCount
        mLockboxCheckCount = b.LockboxCheckCount
        mCheckCount = b.CheckCount
        mPaymentCount = b.PaymentCount
        mStatementCount = b.StatementCount
        mUpdated = False
    End Sub

    ''' <summary>
    ''' Explicit-value form for sources without an SDK batch: attribute and lockbox check counts are
    ''' required, the other counts default to 0, and ID stays 0 until Save.
    ''' </summary>
    Public Sub New(src As BankBatchSources, bID As Integer, iUserRefID As Integer, BatchID As Integer, BatchDataDate As Date, AttributeDataCount As Integer, LockboxCheckCount As Integer, Optional TransactionCount As Integer = 0, Optional CheckCount As Integer = 0, Optional PaymentCount As Integer = 0, Optional StatementCount As Integer = 0)
        mUserRefID = iUserRefID
        mBankID = bID
        mSource = src
        mBankBatchID = BatchID
        mBatchDate = BatchDataDate
        mAttributeDataCount = AttributeDataCount
        mTransactionCount = TransactionCount
        mLockboxCheckCount = LockboxCheckCount
        mCheckCount = CheckCount
        mPaymentCount = PaymentCount
        mStatementCount = StatementCount
    End Sub

    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Dim alParams2 As New ArrayList
        alParams2.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mID, "@ID", ParameterDirection.Input))
        alParams2.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mBankBatchID, "@BankBatchID", ParameterDirection.Input))
        alParams2.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mBatchDate, "@BatchDate", ParameterDirection.Input))
        alParams2.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mBankID, "@BankID", ParameterDirection.Input))
        alParams2.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mSuccess, "@Success", ParameterDirection.Input))
        alParams2.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mAttributeDataCount, "@AttributeDataCount", ParameterDirection.Input))
        alParams2.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mTransactionCount, "@TransactionCount", ParameterDirection.Input))
        alParams2.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mLockboxCheckCount, "@LockboxCheckCount", ParameterDirection.Input))
        alParams2.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mCheckCount, "@CheckCount", ParameterDirection.Input))
        alParams2.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mPaymentCount, "@PaymentCount", ParameterDirection.Input))
        alParams2.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mStatementCount, "@StatementCount", ParameterDirection.Input))
        alParams2.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mLockboxSuccess, "@LockboxSuccess", ParameterDirection.Input))
        alParams2.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mTransactionSuccess, "@TransactionSuccess", ParameterDirection.Input))
        alParams2.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mStatementAlertSent, "@StatementAlertSent", ParameterDirection.Input))
        ' The enum goes out as its underlying integer, the same value the DataRow constructor
        ' reads back.
        alParams2.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mSource, "@Source", ParameterDirection.Input))
        alParams2.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mUserRefID, "@UserID", ParameterDirection.Input))
        ' Output slot that the procedure fills with the generated key; the 0 is only its initial
        ' value.
        alParams2.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Return alParams2.ToArray(GetType(OleDb.OleDbParameter))
    End Function

    Public Function Save(ByRef ldt As CaliberData.Data, ByRef eMsg As String) As Boolean
        Dim params() As OleDb.OleDbParameter
        params = LoadDBParams()
        If Not ldt.ExecuteSP("SaveBankBatch", params, eMsg) Then
            ' The dialog blocks until dismissed; eMsg still carries the same text back to the
            ' caller.
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If
        ' A batch that already has an ID keeps it, whatever the output parameter returns.
        If mID <= 0 Then
            mID = AlmeVo.xNullFunctions.iNull(params(params.Length - 1).Value)
        End If
        Return True
    End Function

    Public Function Delete(lDT As CaliberData.Data, ByRef eMsg As String) As Boolean
        Dim s As String = ""
        ' Builds a literal EXEC statement from the row ID and user ID instead of parameters.
        ' Unlike Save, it shows no dialog; the result and eMsg go straight back to the caller.
        s = "EXEC DeleteBankBatch " & AlmeVo.xNullFunctions.iNull(mID, 1) & ", " & AlmeVo.xNullFunctions.iNull(mUserRefID, 1)
        Return lDT.ExecuteSQL(s, eMsg)
    End Function
End Class
