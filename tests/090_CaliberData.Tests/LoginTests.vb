Imports AlmeVo
Imports Xunit

' The login and the main window's first load through the data layer, against the local database
' that db/setup.sh fills with the data host's tables, procedures and sample data.
Public Class LoginTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mData As CaliberData.Data

    Public Sub New(db As LocalDatabase)
        mData = db.Data
    End Sub

    ' frmLogin's calls: Data.Login (UserLogin2, LoadUserRoleProperties), then the divisions.
    <Theory>
    <InlineData("manager", "Welcome1", "")>
    <InlineData("MANAGER", "welcome1", "Username/password was incorrect")>
    <InlineData("nobody", "Welcome1", "Username/password was incorrect")>
    Public Sub Login_TakesTheSampleEmployee_AndRefusesAWrongPassword(user As String, password As String, expected As String)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, Enums.UserTypes.Employee, user, password)
        Dim er As String = ""
        Assert.Equal(expected = "", mData.Login(er))
        Assert.Equal(expected, er)
        If expected <> "" Then Return
        Dim u As SharedObjects.Usr = SharedObjects.Globals.gUsr
        Dim ds As New DataSet
        Assert.True(mData.SelectFill("EXEC LoadDivisionEmployeeAssignments " & u.RefID, "Divs", ds, er), er)
        u.LoadDivisionAssignments(ds)
        Assert.Equal(New Object() {1, 1, 1, True, False},
                     New Object() {u.RefID, u.RoleID, u.DivisionIDs(0), u.AllowedRoleProperties.Contains("Manage Vendors"), u.AllowedRoleProperties.Contains("Manage Unit Contacts (limited)")})
    End Sub

    ' The program's T-SQL as written (brackets, dbo., NOLOCK, TOP, ISNULL, bit as 0, + on text,
    ' CONVERT, GETDATE, N'', a bare procedure name) reads the sample rows.
    <Theory>
    <InlineData("SELECT TOP 1 [ClientName] FROM [dbo].[Clients] WITH (NOLOCK) WHERE ISNULL(IsDeleted, 0) = 0 AND InActive = 0 ORDER BY ClientID", "Willow Creek HOA")>
    <InlineData("SELECT FirstName + ' ' + LastName AS Name FROM Employees WHERE IsDeleted = 0", "Maria Lopez")>
    <InlineData("SELECT CONVERT(varchar(10), COUNT(*)) FROM UnitAccounts ua INNER JOIN Clients c ON c.ClientID = ua.ClientID WHERE ua.IsDeleted = 0", "5")>
    <InlineData("SELECT CASE WHEN GETDATE() > '2000-01-01' THEN N'now' END", "now")>
    <InlineData("EXEC LoadEmployee 1", "1")>
    <InlineData("GetSettingValue 'NoSuchSetting'", "")>
    Public Sub FirstLoadSql_ReadsTheSampleRows(sql As String, expected As String)
        Dim value As String = "unset", er As String = ""
        Assert.True(mData.SelectScalarString(sql, value, er), er)
        Assert.Equal(expected, value)
    End Sub

    ' The management company and the employee of the main window's first load.
    <Fact>
    Public Sub MainWindowLoads_ReadTheCompanyAndEmployee()
        Dim ds As New DataSet, er As String = ""
        Assert.True(mData.SelectFill("EXEC LoadMgmtCoSettings", "Set", ds, er), er)
        Assert.True(mData.SelectFill("EXEC LoadEmployee 1", "E", ds, er), er)
        Dim m As DataRow = ds.Tables("Set").Rows(0), e As DataRow = ds.Tables("E").Rows(0)
        Assert.Equal(New Object() {"Lakeside Property Management", False, "Maria", 1},
                     New Object() {m("Name"), m("StatementACH"), e("FirstName"), e("RoleID")})
    End Sub
End Class
