' Describes one named deposit slip setting with IsDefault and MICRAmount flags, and saves or
' deletes it through stored procedures. Instances are built with a CaliberData.Data object, either
' empty or from a DataRow. Save and Delete each take their own DT argument, whose name hides the
' field, so those calls use the object passed to the method. Save reads a generated ID back from
' the @NewID output for new records.
Imports AlmeVo
Imports SharedObjects

Public Class DepositSlipSetting
    Private mDepositSlipSettingID As Integer
    Private mName As String = ""
    Private mIsDefault As Boolean
    Private mMICRAmount As Boolean
    Private DT As CaliberData.Data

    Public Property DepositSlipSettingID() As Integer
        Get
            Return mDepositSlipSettingID
        End Get
        Set(ByVal Value As Integer)
            mDepositSlipSettingID = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property

    Public Property IsDefault() As Boolean
        Get
            Return mIsDefault
        End Get
        Set(ByVal Value As Boolean)
            mIsDefault = Value
        End Set
    End Property

    Public Property MICRAmount() As Boolean
        Get
            Return mMICRAmount
        End Get
        Set(ByVal Value As Boolean)
            mMICRAmount = Value
        End Set
    End Property

    ''' <summary>
    ''' Anything that formats the object as text shows its Name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mName
    End Function

    Public Sub New(ByRef mdt As CaliberData.Data)
        DT = mdt
    End Sub

    ''' <summary>
    ''' Reads the ID, Name, IsDefault and MICRAmount from the row.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByRef mdt As CaliberData.Data)
        DT = mdt
        mDepositSlipSettingID = xNullFunctions.iNull(dr("DepositSlipSettingID"), 0, True)
        mName = xNullFunctions.sNull(dr("Name"), 0, True)
        mIsDefault = xNullFunctions.bNull(dr("IsDefault"), 0, True)
        mMICRAmount = xNullFunctions.bNull(dr("MICRAmount"), 0, True)
    End Sub

    Private Function LoadDBParameters() As OleDb.OleDbParameter()
        Dim params As ArrayList = New ArrayList From {
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mDepositSlipSettingID, "@ID", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.VarChar, mName, "@Name", ParameterDirection.Input, 100),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDefault, "@IsDefault", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, mMICRAmount, "@MICRAmount", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
        }

        Return params.ToArray(GetType(OleDb.OleDbParameter))
    End Function

    Public Function Save(ByRef DT As CaliberData.Data, ByRef eMsg As String) As Boolean
        Dim params As OleDb.OleDbParameter() = LoadDBParameters()
        If Not DT.ExecuteSP("SaveDepositSlipSetting", params, eMsg) Then
            ' On failure a message box shows eMsg before False is returned, and eMsg also goes
            ' back to the caller.
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            ' An ID of 0 or less marks a new record, which adopts the @NewID value; an existing ID
            ' is kept.
            If mDepositSlipSettingID <= 0 Then mDepositSlipSettingID = xNullFunctions.iNull(params(params.Length - 1).Value, 0, True)
            Return True
        End If
    End Function

    Public Function Delete(ByRef DT As CaliberData.Data, ByRef eMsg As String) As Boolean
        ' The object type comes from the DepositSlipSetting enum member, followed by this record's
        ' ID and the current user's ID.
        Dim sql As String = "EXEC DeleteObject " & CInt(AlmeVo.Enums.ObjectTypes.DepositSlipSetting) & ", " & xNullFunctions.iNull(mDepositSlipSettingID, 1, True) & ", " & xNullFunctions.iNull(gUsr.RefID, 1, True)
        Return DT.ExecuteSQL(sql, eMsg, Nothing)
    End Function

End Class
