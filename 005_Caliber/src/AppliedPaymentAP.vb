Public Class AppliedPaymentAP
    Private mID As Integer
    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property

    Private mPaymentID As Integer
    Public Property PaymentID() As Integer
        Get
            Return mPaymentID
        End Get
        Set(ByVal value As Integer)
            mPaymentID = value
        End Set
    End Property

    Private mInvoiceID As Integer
    Public Property InvoiceID() As Integer
        Get
            Return mInvoiceID
        End Get
        Set(ByVal value As Integer)
            mInvoiceID = value
        End Set
    End Property

    Private mLineItemID As Integer
    Public Property LineItemID() As Integer
        Get
            Return mLineItemID
        End Get
        Set(ByVal value As Integer)
            mLineItemID = value
        End Set
    End Property

    Private mPaymentGLAccount As Integer
    Public Property PaymentGLAccount() As Integer
        Get
            Return mPaymentGLAccount
        End Get
        Set(ByVal value As Integer)
            mPaymentGLAccount = value
        End Set
    End Property

    Private mCostCenterID As Integer
    Public Property CostCenterID() As Integer
        Get
            Return mCostCenterID
        End Get
        Set(ByVal value As Integer)
            mCostCenterID = value
        End Set
    End Property

    Private mAmount As Decimal
    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal value As Decimal)
            mAmount = value
        End Set
    End Property

    Private mGLTransactionID As Integer
    Public Property GLTransactionID() As Integer
        Get
            Return mGLTransactionID
        End Get
        Set(ByVal value As Integer)
            mGLTransactionID = value
        End Set
    End Property

    Public Sub New()

    End Sub

    Public Sub New(ByVal dr As DataRow)
        mID = AlmeVo.xNullFunctions.iNull(dr.Item("ID"), 0, True)
        mPaymentID = AlmeVo.xNullFunctions.iNull(dr.Item("PaymentID"), 0, True)
        mInvoiceID = AlmeVo.xNullFunctions.iNull(dr.Item("InvoiceID"), 0, True)
        mLineItemID = AlmeVo.xNullFunctions.iNull(dr.Item("LineItemID"), 0, True)
        mPaymentGLAccount = AlmeVo.xNullFunctions.iNull(dr.Item("PaymentGLAccount"), 0, True)
        mCostCenterID = AlmeVo.xNullFunctions.iNull(dr.Item("CostCenterID"), 0, True)
        mAmount = AlmeVo.xNullFunctions.decNull(dr.Item("Amount"), 0, True, Nothing)
        mGLTransactionID = AlmeVo.xNullFunctions.iNull(dr.Item("GLTransactionID"), 0, True)
    End Sub

    Private Function LoadDBParameters() As OleDb.OleDbParameter()
        Dim Params As OleDb.OleDbParameter() = New ArrayList() From {
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mID, "@ID", ParameterDirection.Input, 0),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mPaymentID, "@PaymentID", ParameterDirection.Input, 0),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mInvoiceID, "@InvoiceID", ParameterDirection.Input, 0),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mLineItemID, "@LineItemID", ParameterDirection.Input, 0),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mPaymentGLAccount, "@PaymentGLAccount", ParameterDirection.Input, 0),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mCostCenterID, "@CostCenterID", ParameterDirection.Input, 0),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Currency, mAmount, "@Amount", ParameterDirection.Input, 0),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mGLTransactionID, "@GLTransactionID", ParameterDirection.Input, 0),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
        }.ToArray(GetType(OleDb.OleDbParameter))

        Return Params
    End Function

    Public Function Save(ByRef eMsg As String) As Boolean
        Dim Params As OleDb.OleDbParameter() = LoadDBParameters()
        ' Cleared first so the message reflects only this save.
        eMsg = ""

        If Not Caliber.Globals.DT.ExecuteSP("SaveAppliedPaymentAP", Params, eMsg) Then
            ' On this failure path the message is shown to the user and also returned in eMsg.
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If

        mID = AlmeVo.xNullFunctions.iNull(Params(Params.Length - 1).Value, 0, True)

        ' mID has already been overwritten by this point, so a zero result replaces the old ID.
        ' For example, saving a record whose ID was 15 and reading 0 back leaves mID at 0 and
        ' returns False with this message, even though ExecuteSP returned True.
        If mID = 0 Then
            eMsg = "Transaction failed for an unknown reason."
            Return False
        End If

        Return True
    End Function

End Class
