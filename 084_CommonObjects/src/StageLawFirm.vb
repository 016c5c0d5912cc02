''' <summary>
''' Maps one client, firm, stage and matter-type setting with its title and long description, and
''' saves it. Save passes every field except ID to SaveiColligoFirmStageSetting as positional ?
''' parameters through DT. It judges success only by whether eMsg is still empty afterward, because
''' the ExecuteSQL result is not checked.
''' </summary>
Public Class StageLawFirm
    Public Property ID As Integer
    Public Property ClientID As Integer
    Public Property FirmID As Integer
    Public Property StageID As Integer
    Public Property MatterTypeID As Integer
    Public Property Title As String
    Public Property LongDescription As String

    Public Sub New()

    End Sub

    Public Sub New(ByVal dr As DataRow)

        ID = AlmeVo.xNullFunctions.iNull(dr("ID"))
        ClientID = AlmeVo.xNullFunctions.iNull(dr("ClientID"))
        FirmID = AlmeVo.xNullFunctions.iNull(dr("FirmID"))
        StageID = AlmeVo.xNullFunctions.iNull(dr("StageID"))
        MatterTypeID = AlmeVo.xNullFunctions.iNull(dr("MatterTypeID"))
        Title = AlmeVo.xNullFunctions.sNull(dr("Title"))
        LongDescription = AlmeVo.xNullFunctions.sNull(dr("LongDescription"))

    End Sub

    Public Function Save(ByRef eMsg As String) As Boolean

        Dim SQL As String = ""
        ' These six parameters fill the six ? placeholders in order, so their order must match the
        ' EXEC text; ID is not sent.
        Dim params As New List(Of OleDb.OleDbParameter) From {
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, AlmeVo.xNullFunctions.iNull(ClientID), "@ClientID"),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, AlmeVo.xNullFunctions.iNull(FirmID), "@FirmID"),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, AlmeVo.xNullFunctions.iNull(StageID), "@StageID"),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, AlmeVo.xNullFunctions.iNull(MatterTypeID), "@MatterTypeID"),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, AlmeVo.xNullFunctions.sNull(Title), "@Title"),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, AlmeVo.xNullFunctions.sNull(LongDescription), "@LongDescription")}

        SQL = "EXEC SaveiColligoFirmStageSetting ?, ?, ?, ?, ?, ?"

        ' Cleared first so a message left over from the caller cannot make a good save look
        ' failed.
        eMsg = ""
        DT.ExecuteSQL(SQL, eMsg, params)

        Return String.IsNullOrEmpty(eMsg)

    End Function

End Class
