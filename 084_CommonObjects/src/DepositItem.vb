' Represents one line of a deposit and moves it to and from the database. The row constructor
' reads the stored columns, and LoadDBParams turns the fields into SaveDepositItem parameters
' ending with a @NewID output. Save runs that procedure, adopts the generated ID for new items,
' and records timing and faults through MethodTimeLogger. Delete removes the item through
' DeleteObject by its ID.
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports System.Data.OleDb
Imports System.Reflection
Imports LoggingService
Imports SharedObjects

Public Class DepositItem
    Private mDepositItemID As Integer
    Private mDepositID As Integer
    Private mGLTransactionID As Integer
    Private mAmount As Decimal
    Private mPayer As String
    Private mCheckNumber As String
    Private mDateCreated As Date
    Private mParams() As OleDb.OleDbParameter

    Public Property DepositItemID() As Integer
        Get
            Return mDepositItemID
        End Get
        Set(ByVal Value As Integer)
            mDepositItemID = Value
        End Set
    End Property

    Public Property DepositID() As Integer
        Get
            Return mDepositID
        End Get
        Set(ByVal Value As Integer)
            mDepositID = Value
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

    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal Value As Decimal)
            mAmount = Value
        End Set
    End Property

    Public Property Payer() As String
        Get
            Return mPayer
        End Get
        Set(ByVal Value As String)
            mPayer = Value
        End Set
    End Property

    Public Property CheckNumber() As String
        Get
            Return mCheckNumber
        End Get
        Set(ByVal Value As String)
            mCheckNumber = Value
        End Set
    End Property

    Public Property DateCreated() As Date
        Get
            Return mDateCreated
        End Get
        Set(ByVal Value As Date)
            mDateCreated = Value
        End Set
    End Property

    Public Sub New()
        ' Only this constructor stamps DateCreated, with today's date and no time part; the value
        ' is not among the parameters Save sends.
        DateCreated = Today()
    End Sub

    Public Sub New(ByVal dr As DataRow)
        mDepositItemID = iNull(dr("DepositItemID"), 0, True)
        mDepositID = iNull(dr("DepositID"), 0, True)
        mGLTransactionID = iNull(dr("GLTransactionID"), 0, True)
        mAmount = decNull(dr("Amount"), 0, True, Nothing)
        mPayer = sNull(dr("Payer"), 0, True)
        mCheckNumber = sNull(dr("CheckNumber"), 0, True)
        mDateCreated = dNull(dr("DateCreated"), 0, True)
    End Sub

    Public Function LoadDBParams() As OleDb.OleDbParameter()
        Dim params As New ArrayList
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mDepositItemID, "@DepositItemID", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mDepositID, "@DepositID", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mGLTransactionID, "@GLTransactionID", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Currency, mAmount, "@Amount", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mPayer, "@Payer", ParameterDirection.Input, 100))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mCheckNumber, "@CheckNumber", ParameterDirection.Input, 20))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
        Return params.ToArray(GetType(OleDb.OleDbParameter))
    End Function

    Public Function Save(ByRef eMsg As String) As Boolean
        ' eMsg is handed to Enter as the argument list, so the incoming message text reaches the
        ' logger.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AR.Posting", New Object() {eMsg}, False)
        Dim start As Stopwatch = Stopwatch.StartNew
        Try
            mParams = LoadDBParams()
            If DT.ExecuteSP("SaveDepositItem", mParams, eMsg) Then
                ' A new item (ID 0 or less) adopts the @NewID value; an item that already has an
                ' ID keeps it.
                If mDepositItemID <= 0 Then
                    mDepositItemID = iNull(mParams(mParams.Length - 1).Value, 0, True)
                End If
                Return True
            Else
                ' Fault is not called for a False result; only the timing entry in Finally is
                ' written.
                Return False
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            ' Throw without an argument rethrows the same exception with its stack trace after
            ' Fault has recorded it.
            Throw
        Finally
            ' Finally runs on success, on False and on an exception, so every call produces a
            ' duration entry.
            start.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, start.ElapsedMilliseconds, "AR.Posting")
        End Try
    End Function

    Public Function Delete() As Boolean
        Dim eMsg As String = ""
        Dim sSQL As String = ""

        ' Values go into the command text in the order object type 71, item ID, user ID; the error
        ' text is discarded.
        sSQL = "EXEC DeleteObject " & iNull(CType(71, AlmeVo.Enums.ObjectTypes), 1, True) & ", " & iNull(mDepositItemID, 1, True) & ", " & iNull(gUsr.RefID, 1, True)

        If DT.ExecuteSQL(sSQL, eMsg, Nothing) Then
            Return True
        Else
            Return False
        End If
    End Function


End Class
