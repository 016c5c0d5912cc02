''' <summary>
''' Holds a bank statement header (account number, account and client IDs, statement date) plus,
''' optionally, the statement file's bytes. Rows are read from a DataRow without the bytes and
''' written through the SaveBankStatement procedure. On a first save, the generated ID is read back
''' and used as the key to upload the bytes into the StatementBLOB column of BankStatements.
''' ToString shows only the date, so lists of statements display by date.
''' </summary>
Public Class BankStatement

    Private mID As Integer
    Private mBankAccountNumber As String
    Private mAccountID As Integer
    Private mClientID As Integer
    Private mStatementDate As Date
    ''' <summary>
    ''' Raw statement file contents: the DataRow constructor does not fill them and they are not
    ''' among the save parameters; only Save uploads them, after the row exists.
    ''' </summary>
    Private mBin As Byte()

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property

    Public Property BankAccountNumber() As String
        Get
            Return mBankAccountNumber
        End Get
        Set(ByVal value As String)
            mBankAccountNumber = value
        End Set
    End Property

    Public Property AccountID() As Integer
        Get
            Return mAccountID
        End Get
        Set(ByVal value As Integer)
            mAccountID = value
        End Set
    End Property

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property

    Public Property StatementDate() As Date
        Get
            Return mStatementDate
        End Get
        Set(ByVal value As Date)
            mStatementDate = value
        End Set
    End Property

    Public Property Bin As Byte()
        Get
            Return mBin
        End Get
        Set(value As Byte())
            mBin = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' Short date in the current culture, so two statements on the same date display
        ' identically.
        Return mStatementDate.ToShortDateString
    End Function

    Public Sub New()

    End Sub

    Public Sub New(ByVal dr As System.Data.DataRow)
        mID = AlmeVo.xNullFunctions.iNull(dr.Item("ID"))
        mBankAccountNumber = AlmeVo.xNullFunctions.sNull(dr.Item("BankAccountNumber"))
        mAccountID = AlmeVo.xNullFunctions.iNull(dr.Item("AccountID"))
        mClientID = AlmeVo.xNullFunctions.iNull(dr.Item("ClientID"))
        mStatementDate = AlmeVo.xNullFunctions.dNull(dr.Item("StatementDate"))
    End Sub

    Private Function LoadDBParams() As System.Data.OleDb.OleDbParameter()
        Dim alParams2 As New ArrayList
        alParams2.Add(AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, mID, "@ID", ParameterDirection.Input))
        ' Sent with a declared size of 50.
        alParams2.Add(AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.VarChar, mBankAccountNumber, "@BankAccountNumber", ParameterDirection.Input, 50))
        alParams2.Add(AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, mAccountID, "@AccountID", ParameterDirection.Input))
        alParams2.Add(AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input))
        alParams2.Add(AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Date, mStatementDate, "@StatementDate", ParameterDirection.Input))
        ' Must stay last, because Save reads the new key from params(params.Length - 1).
        alParams2.Add(AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Return alParams2.ToArray(GetType(System.Data.OleDb.OleDbParameter))
    End Function

    Public Function Save(ByVal localdt As CaliberData.Data, ByRef eMsg As String) As Boolean
        Dim params() As System.Data.OleDb.OleDbParameter
        params = Me.LoadDBParams()
        If Not localdt.ExecuteSP("SaveBankStatement", params, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Save Error")
            Return False
        End If
        ' The upload happens only on the first save. A statement that already has an ID, say 12,
        ' is saved again without re-sending mBin, even if Bin was replaced.
        If mID <= 0 Then
            mID = AlmeVo.xNullFunctions.iNull(params(params.Length - 1).Value)
            ' A Nothing or empty array skips the upload. If the upload fails, Save returns False
            ' with eMsg and no dialog, although the row is already saved and mID is set.
            If mBin IsNot Nothing AndAlso mBin.Length > 0 Then
                'upload statement file
                If Not localdt.UploadObject(mBin, "BankStatements", "ID", "StatementBLOB", mID, eMsg) Then
                    Return False
                End If
            End If
        End If
        Return True
    End Function
End Class
