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
End Class
