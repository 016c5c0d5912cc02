' Represents one fee attached to a stage, process and client, with an amount, a refundable-deposit
' flag, a posting code and a TAcctID. Submission types are kept as a single pipe-separated string,
' which is what the database reads and writes, and listSubmissionTypes turns that string into
' integers on demand. Both constructors mark the fee NEW_, including one loaded from a DataRow,
' and only a successful Save sets it to UNCHANGED. Save passes the fields and gUsr.RefID to a
' stored procedure and takes the generated FeeID when the fee has none. Delete flags the stored
' row.
Imports AlmeVo
Imports SharedObjects

Public Class Fee
  Private mFeeID As Integer
  Private mStageID As Integer
  Private mProcessID As Integer
  Private mClientID As Integer
  Private mFeeType As Integer
  Private mFeeTypeString As String
  Private mDescription As String
  Private mAmount As Decimal
  Private mRefundableDeposit As Boolean
  Private mPostingCodeID As Integer
  Private mTAcctID As Integer
  ''' <summary>
  ''' Pipe-separated submission type IDs, for example "3|7|12", saved as is as a LongVarChar
  ''' parameter.
  ''' </summary>
  Private mSubmissionTypes As String
  ''' <summary>
  ''' Property setters other than State never change this flag, so callers mark edits themselves;
  ''' Save sets UNCHANGED on success.
  ''' </summary>
  Private mState As Enums.ObjectStates

  Public Property FeeID As Integer
    Get
      Return mFeeID
    End Get
    Set(ByVal value As Integer)
      mFeeID = value
    End Set
  End Property

  Public Property StageID As Integer
    Get
      Return mStageID
    End Get
    Set(ByVal value As Integer)
      mStageID = value
    End Set
  End Property

  Public Property ProcessID As Integer
    Get
      Return mProcessID
    End Get
    Set(ByVal value As Integer)
      mProcessID = value
    End Set
  End Property

  Public Property ClientID As Integer
    Get
      Return mClientID
    End Get
    Set(ByVal value As Integer)
      mClientID = value
    End Set
  End Property

  Public Property FeeType As Integer
    Get
      Return mFeeType
    End Get
    Set(ByVal value As Integer)
      mFeeType = value
    End Set
  End Property

  Public Property FeeTypeString As String
    Get
      Return mFeeTypeString
    End Get
    Set(ByVal value As String)
      mFeeTypeString = value
    End Set
  End Property

  Public Property Description As String
    Get
      Return mDescription
    End Get
    Set(ByVal value As String)
      mDescription = value
    End Set
  End Property

  Public Property Amount As Decimal
    Get
      Return mAmount
    End Get
    Set(ByVal value As Decimal)
      mAmount = value
    End Set
  End Property

  Public Property RefundableDeposit As Boolean
    Get
      Return mRefundableDeposit
    End Get
    Set(ByVal value As Boolean)
      mRefundableDeposit = value
    End Set
  End Property

  Public Property PostingCodeID As Integer
    Get
      Return mPostingCodeID
    End Get
    Set(ByVal value As Integer)
      mPostingCodeID = value
    End Set
  End Property

  Public Property TAcctID As Integer
    Get
      Return mTAcctID
    End Get
    Set(ByVal value As Integer)
      mTAcctID = value
    End Set
  End Property

  Public Property SubmissionTypes As String
    Get
      Return mSubmissionTypes
    End Get
    Set(ByVal value As String)
      mSubmissionTypes = value
    End Set
  End Property

  Public Property State As Enums.ObjectStates
    Get
      Return mState
    End Get
    Set(ByVal value As Enums.ObjectStates)
      mState = value
    End Set
  End Property

  ''' <summary>
  ''' Builds a new list on every call, so adding to the result does not change mSubmissionTypes.
  ''' Example: "3|7|12" splits into three pieces and returns 3, 7 and 12. An empty string gives an
  ''' empty list, and so does Nothing, which VB compares as equal to "".
  ''' </summary>
  Public ReadOnly Property listSubmissionTypes As List(Of Integer)
    Get
      Dim paths As String() = Nothing
      Dim list As New List(Of Integer)

      If mSubmissionTypes <> "" Then
        paths = mSubmissionTypes.Split("|"c)

        For i As Integer = 0 To paths.Length - 1
          list.Add(xNullFunctions.iNull(paths(i), 0, True))
        Next
      End If

      Return list
    End Get
  End Property

  Public Sub New()
    mState = Enums.ObjectStates.NEW_
  End Sub

  Public Sub New(dr As DataRow)
    ' A fee read from the database is also marked NEW_, so State alone does not tell a loaded fee
    ' from one built in code.
    mState = Enums.ObjectStates.NEW_
    mFeeID = xNullFunctions.iNull(dr("FeeID"), 0, True)
    mStageID = xNullFunctions.iNull(dr("StageID"), 0, True)
    mProcessID = xNullFunctions.iNull(dr("ProcessID"), 0, True)
    mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
    mFeeType = xNullFunctions.iNull(dr("FeeType"), 0, True)
    mFeeTypeString = xNullFunctions.sNull(dr("FeeTypeString"), 0, True)
    mDescription = xNullFunctions.sNull(dr("Description"), 0, True)
    mAmount = xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)
    mRefundableDeposit = xNullFunctions.bNull(dr("RefundableDeposit"), 0, True)
    mPostingCodeID = xNullFunctions.iNull(dr("PostingCodeID"), 0, True)
    mTAcctID = xNullFunctions.iNull(dr("TAcctID"), 0, True)
    mSubmissionTypes = xNullFunctions.sNull(dr("SubmissionTypes"), 0, True)
  End Sub

  Private Function LoadDBParams() As OleDb.OleDbParameter()
    Dim list As ArrayList = New ArrayList From {
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mFeeID, "@FeeID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mStageID, "@StageID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mProcessID, "@ProcessID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mFeeType, "@FeeType", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mDescription, "@Description", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Decimal, mAmount, "@Amount", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Boolean, mRefundableDeposit, "@RefundableDeposit", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mPostingCodeID, "@PostingCodeID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mTAcctID, "@TAcctID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mSubmissionTypes, "@SubmissionTypes", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
    }
    Return list.ToArray(GetType(OleDb.OleDbParameter))
  End Function

  Public Function Save(ByRef eMsg As String) As Boolean
    Dim sp As OleDb.OleDbParameter() = LoadDBParams()

    If Not DT.ExecuteSP("ARC_SaveFee", sp, eMsg) Then
      MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
      Save = False
    Else
      ' Only a fee with a FeeID of 0 or less takes the generated ID. Example: a new fee with FeeID
      ' 0 and @NewID 15 ends with FeeID 15, while a fee loaded with FeeID 9 keeps 9.
      If mFeeID <= 0 Then mFeeID = xNullFunctions.iNull(sp(sp.Length - 1).Value, 0, True)
      ' When the call fails, State is left as it was, so the fee can be saved again later.
      mState = Enums.ObjectStates.UNCHANGED

      Save = True
    End If
  End Function

  ''' <summary>
  ''' Needs FeeID to be set, either from the row or from an earlier Save, since the update picks the
  ''' row by that ID.
  ''' </summary>
  Public Sub Delete()
    Dim eMsg, sql As String

    eMsg = ""
    sql = ""

    ' Sets IsDeleted instead of deleting the row. The object's State is unchanged, and the error
    ' text from DT.Update is shown in a message box.
    sql = "UPDATE ARC_Fees SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE FeeID = " & xNullFunctions.iNull(mFeeID, 1, True)
    DT.Update(sql, eMsg)
    If eMsg <> "" Then MsgBox(eMsg, MsgBoxStyle.Exclamation, "Delete Error")
  End Sub

End Class
