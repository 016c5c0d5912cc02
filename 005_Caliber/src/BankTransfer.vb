' Stores one bank transfer's general-ledger transaction ID and two bank-posting flags, then writes
' them, with the constructing user's ID, through the WriteBankTransfer stored procedure. Set the
' properties before calling Save, which reports failure through its return value and message
' instead of throwing.
Imports System.Data.OleDb
Imports AlmeVo
Public Class BankTransfer
    Private mTransferID As Integer = 0
    Private mGLTransactionID As Integer = 0
    Private mPostToBank As Boolean = False
    Private mPostedToBank As Boolean = False
    Private mUserID As Integer = 0
    ''' <summary>
    ''' The user ID is fixed here: no property exposes it, so every Save sends this value.
    ''' </summary>
    Public Sub New(ByVal usrid As Integer)
        mUserID = usrid
    End Sub
    Public Property GLTransactionID As Integer
        Get
            Return mGLTransactionID
        End Get
        Set(value As Integer)
            mGLTransactionID = value
        End Set
    End Property
    Public Property PostToBank As Boolean
        Get
            Return mPostToBank
        End Get
        Set(value As Boolean)
            mPostToBank = value
        End Set
    End Property
    Public Property PostedToBank As Boolean
        Get
            Return mPostedToBank
        End Get
        Set(value As Boolean)
            mPostedToBank = value
        End Set
    End Property

    Public Function Save(ByRef ermsg As String) As Boolean
        Dim prm As OleDbParameter()
        Try
            ' The ArrayList is converted to a typed OleDbParameter array so it can be passed to
            ' DT.ExecuteSP.
            prm = New ArrayList From {
                BuildParam.BuildParam(OleDbType.Integer, mGLTransactionID, "@GLTransactionID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Boolean, mPostToBank, "@PostToBank", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Boolean, mPostedToBank, "@PostedToBank", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input, 0)
            }.ToArray(GetType(OleDbParameter))
            ' On a False result, ermsg is left as ExecuteSP set it.
            If Not DT.ExecuteSP("[WriteBankTransfer]", prm, ermsg) Then Return False
        Catch ex As Exception
            ' Exceptions become a False return, with the exception's message in ermsg.
            ermsg = ex.Message
            Return False
        End Try
        Return True
    End Function

End Class
