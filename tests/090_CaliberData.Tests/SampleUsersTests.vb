Imports AlmeVo
Imports Xunit

' The sample book's two sign-ins: the management company's administrator, whose role opens every
' item the program checks, and a community manager with a limited role.
Public Class SampleUsersTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mData As CaliberData.Data

    Public Sub New(db As LocalDatabase)
        mData = db.Data
    End Sub

    <Theory>
    <InlineData("manager", 1, True, False)>
    <InlineData("assistant", 2, False, True)>
    Public Sub Login_GivesEachSampleUserTheRoleOfTheBook(user As String, roleID As Integer, manageVendors As Boolean, limitedContacts As Boolean)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, Enums.UserTypes.Employee, user, "Welcome1")
        Dim er As String = ""
        Assert.True(mData.Login(er), er)
        Dim u As SharedObjects.Usr = SharedObjects.Globals.gUsr
        Assert.Equal(New Object() {roleID, manageVendors, True, limitedContacts},
                     New Object() {u.RoleID, u.CheckRoleProperty("Manage Vendors"), u.CheckRoleProperty("Client Info"),
                                   u.AllowedRoleProperties.Contains("Manage Unit Contacts (limited)")})
    End Sub
End Class
