Imports System.Windows.Forms
Imports Xunit

' The signed-in user's Change Password: the job through the program's own form on the sample book.
Public Class ChangePasswordTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
    End Sub

    ' Change Password, the new password typed with a space at its end in both boxes: the next sign-in
    ' takes the password as it was typed.
    <Fact>
    Public Sub ChangePassword_EndingInASpace_SignsInAsTyped()
        Sta.Run(Sub()
                    Using f As New Caliber.frmChangePassword(), t = Answer(Sub(d) d.Close())
                        f.Show()
                        Field(Of Control)(f, "txtOldPassword").Text = "Welcome1"
                        Field(Of Control)(f, "txtNewPassword").Text = "Harbor 2026 "
                        Field(Of Control)(f, "txtReenter").Text = "Harbor 2026 "
                        Click(f, "btnSave")
                        Assert.Equal(DialogResult.OK, f.DialogResult)
                    End Using
                End Sub)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Harbor 2026 ")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
    End Sub
End Class

' The management company's Central Disbursing settings: the job through the program's own form on the sample book.
Public Class CentralDisbursingSettingsTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        GetType(APVBCentralDispersing.CDPayment).Assembly.GetType("APVBCentralDispersing.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
    End Sub

    ' Central Disbursing Settings, the official state typed as " NY ": the two letters are stored,
    ' as the two-character check on that box reads them.
    <Fact>
    Public Sub CentralDisbursingSettings_StateWithSpaces_StoresTheTwoLetters()
        Caliber.Globals.CentralDisbursingSettings = New APVBCentralDispersing.CDSettings()
        Sta.Run(Sub()
                    Using f As New Caliber.frmCentralDisbursingSettings(), t = Answer(Sub(d) d.Close())
                        f.Show()
                        Field(Of Control)(f, "txtOfficialState").Text = " NY "
                        Click(f, "btnSave")
                        Assert.Equal(DialogResult.OK, f.DialogResult)
                    End Using
                End Sub)
        Assert.Equal("NY", CStr(mDB.Read("SELECT State FROM CDSettings ORDER BY CDSettingID LIMIT 1").Rows(0)(0)))
    End Sub
End Class
