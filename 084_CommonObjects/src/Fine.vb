''' <summary>
''' Holds one fine, tied to a violation and an AR transaction, and writes it to or removes it from
''' the database. A DataRow fills the fields. Save rebuilds the parameter array from the current
''' field values through LoadDBParams and runs the SaveFine procedure on the data object the caller
''' passes. For a record without an ID yet, Save then takes the ID from the trailing output
''' parameter. Delete instead sends DeleteObject as SQL text through the shared DT object, passing
''' the fine object type, the ID and the current user's RefID.
''' </summary>
Public Class Fine

    Private mFineID As Integer
    Private mViolationID As Integer
    Private mAmount As Decimal
    Private mFineDate As Date
    Private mAuthor As String
    Private mARTransID As Integer

    Private mParams() As OleDb.OleDbParameter

    Public Property FineID As Integer
        Get
            Return mFineID
        End Get
        Set(value As Integer)
            mFineID = value
        End Set
    End Property

    Public Property ViolationID As Integer
        Get
            Return mViolationID
        End Get
        Set(value As Integer)
            mViolationID = value
        End Set
    End Property

    Public Property Amount As Decimal
        Get
            Return mAmount
        End Get
        Set(value As Decimal)
            mAmount = value
        End Set
    End Property

    Public Property FineDate As Date
        Get
            Return mFineDate
        End Get
        Set(value As Date)
            mFineDate = value
        End Set
    End Property

    Public Property Author As String
        Get
            Return mAuthor
        End Get
        Set(value As String)
            mAuthor = value
        End Set
    End Property

    Public Property ARTransID As Integer
        Get
            Return mARTransID
        End Get
        Set(value As Integer)
            mARTransID = value
        End Set
    End Property

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Every listed column must exist in the row's table, because DataRow.Item throws for an
    ''' unknown column name.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)

        mFineID = AlmeVo.xNullFunctions.iNull(dr.Item("FineID"))
        mViolationID = AlmeVo.xNullFunctions.iNull(dr.Item("ViolationID"))
        mAmount = AlmeVo.xNullFunctions.decNull(dr.Item("Amount"))
        mFineDate = AlmeVo.xNullFunctions.dNull(dr.Item("FineDate"))
        mAuthor = AlmeVo.xNullFunctions.sNull(dr.Item("Author"))
        mARTransID = AlmeVo.xNullFunctions.iNull(dr.Item("ARTransID"))

    End Sub

    Private Sub LoadDBParams()

        Dim plist As New ArrayList

        plist.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mFineID, "@FineID"))
        plist.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mViolationID, "@ViolationID"))
        plist.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Currency, mAmount, "@Amount"))
        plist.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mFineDate, "@FineDate"))
        plist.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAuthor, "@Author", ParameterDirection.Input, 100))
        plist.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mARTransID, "@ARTransID"))
        plist.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID"))
        plist.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        mParams = plist.ToArray(GetType(OleDb.OleDbParameter))

    End Sub

    ''' <summary>
    ''' When ExecuteSP returns False, Save shows a message box and returns False with the call's
    ''' error left in eMsg.
    ''' </summary>
    Public Function Save(ByVal localDT As CaliberData.Data, ByRef eMsg As String) As Boolean

        LoadDBParams()

        If localDT.ExecuteSP("SaveFine", mParams, eMsg) = False Then

            MsgBox(eMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Save Error")
            Return False
        End If

        ' Only a new record takes the output ID: with mFineID 0 and SaveFine returning 57, the ID
        ' becomes 57, while an existing ID of 12 is left as is.
        If mFineID <= 0 Then
            mFineID = AlmeVo.xNullFunctions.iNull(mParams(mParams.Length - 1).Value)
        End If

        Return True

    End Function

    Public Function Delete(ByRef eMsg As String) As Boolean

        Dim SQL As String = ""

        SQL = "EXEC DeleteObject " & AlmeVo.xNullFunctions.iNull(AlmeVo.Enums.ObjectTypes.Fine) & ", " & AlmeVo.xNullFunctions.iNull(mFineID) & ", " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID)
        If DT.ExecuteSQL(SQL, eMsg) = False Then
            ' The caller's error text is kept but prefixed with a fixed heading and a newline.
            eMsg = "Error deleting meter status: " & ControlChars.NewLine & eMsg
            Return False
        Else
            Return True
        End If

    End Function

End Class
