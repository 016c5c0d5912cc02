Imports Xunit

' The main window's menus and flags set from the system settings at sign-in, on the sample book.
Public Class MainWindowSettingsTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
    End Sub

    ' A cloud-hosted setting of False marks the install as not cloud hosted.
    <Fact>
    Public Sub CloudHostedSettingFalse_MarksTheInstallNotCloudHosted()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO Settings (SettingName, SettingValue) VALUES ('isCloudHosted', 'False')", er), er)
        Sta.Run(Sub()
                    Using fm As New Caliber.frmMain()
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(fm, New Caliber.ucAdmin())
                        Invoke(fm, "SetMenusBasedOnRoles")
                        Assert.False(Caliber.Globals.gisCloudHosted)
                    End Using
                End Sub)
    End Sub
End Class
