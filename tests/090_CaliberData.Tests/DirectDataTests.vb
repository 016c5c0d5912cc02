Imports System.Data.OleDb
Imports AlmeVo
Imports AlmeVo.Enums
Imports Xunit

' The data layer's direct calls, each opening an OleDbConnection on the local database.
Public Class DirectDataTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mData As CaliberData.Data

    Public Sub New(db As LocalDatabase)
        mData = db.Data
    End Sub

    <Fact>
    Public Sub ParameterisedInsert_IsReadBackByScalarAndFill()
        Dim er As String = ""
        Dim pars As New List(Of OleDbParameter) From {BuildParam.BuildParam(OleDbType.Integer, 7, "@id"), BuildParam.BuildParam(OleDbType.VarChar, "Lot 7", "@name")}
        Assert.True(mData.ExecuteSQL("INSERT INTO test_units (id, name) VALUES (?, ?)", er, pars), er)

        Dim id As Long
        Assert.True(mData.SelectScalarInteger("SELECT id FROM test_units WHERE name = 'Lot 7'", id, er), er)
        Assert.Equal(7L, id)
        Dim ds As New DataSet
        Assert.True(mData.SelectFill("SELECT id, name FROM test_units WHERE id = 7", "Units", ds, er), er)
        Assert.Equal("Lot 7", ds.Tables("Units").Rows.Cast(Of DataRow).Single()("Name"))
    End Sub

    <Fact>
    Public Sub FaultySql_ComesBackAsDataException()
        Dim er As String = ""
        Assert.False(mData.ExecuteSQL("INSERT INTO no_such_table VALUES (1)", er))
        Assert.StartsWith("Data Exception: ", er)
    End Sub

    ' The desktop upgrade check matches each installed file to the server's row of the same whole
    ' name: a config file beside the program is not taken for the program itself.
    <Fact>
    Public Sub DesktopVersionCheck_MatchesAFileNameWithTwoDots_ToItsOwnRow()
        Dim er As String = ""
        Assert.True(mData.ExecuteSQL("DELETE FROM UpgradeFiles", er), er)
        Assert.True(mData.ExecuteSQL("INSERT INTO UpgradeFiles (FileName, RelativePath, FileDate, FileVersion, FileType) VALUES ('Caliber.exe', '', '2020-01-01', '2.0.0.0', 0), ('Caliber.exe.config', '', '2020-01-01', '1.0.0.0', 0)", er), er)
        Dim ids() As Integer = Nothing, newFiles() As String = Nothing, upgrades As Boolean
        Assert.True(mData.CheckDesktopVersion({"C:\Caliber\Caliber.exe", "C:\Caliber\Caliber.exe.config"}, {"2.0.0.0|2020-01-01", "1.0.0.0|2020-01-01"}, ids, newFiles, upgrades, er), er)
        Assert.False(upgrades)
        Assert.Null(newFiles)
    End Sub

    ' A procedure that the database refuses: the table-input and the XML calls come back failed with the reason.
    <Fact>
    Public Sub FailingProcedure_ComesBackAsFailure()
        Dim er As String = "", ds As New DataSet, xml As Xml.XmlDocument = Nothing
        Dim ids As New DataTable("IDs") : ids.Columns.Add("ID", GetType(Integer)) : ids.Rows.Add(7)
        Assert.False(mData.ExecuteQueryWithTableInput(ids, "@IDs", "[NoSuchProcedure]", "Result", 1, ds, er))
        Assert.Contains("nosuchprocedure", er.ToLower())
        er = ""
        Assert.False(mData.ExecuteSPXMLScalarObject("[NoSuchProcedure]", {BuildParam.BuildParam(OleDbType.Integer, 7, "@ID")}, xml, er))
        Assert.Contains("nosuchprocedure", er.ToLower())
    End Sub

    ' Connection settings that name no database: the table-input procedure call fails saying so, and runs nothing.
    <Fact>
    Public Sub TableInputProcedure_OnAConnectionThatCannotOpen_Fails()
        Dim noDatabase As New CaliberData.Data("Provider=SQLOLEDB;Server=sqlhost.example;UID=caliber;PWD=pw", "http:////wsCaliber.asmx", ConnectionTypes.DirectOnly)
        Dim er As String = "", pars() As OleDbParameter = {}
        Assert.False(noDatabase.ExecuteSPWithTableInputs(New Dictionary(Of String, DataTable), pars, "[SaveUserSetting]", er))
        Assert.StartsWith("Direct connection failed", er)
    End Sub

    ' A procedure read as XML whose reply is not XML (the SMTP host setting): the call fails with the reason.
    <Fact>
    Public Sub XmlCall_OnAReplyThatIsNotXml_Fails()
        Dim er As String = "", doc As Xml.XmlDocument = Nothing
        Assert.False(mData.ExecuteSPXMLScalarObject("GetEmailSMTPHost", New OleDbParameter() {}, doc, er))
        Assert.Contains("Xml", er)
    End Sub
End Class
