' Each test points Globals.DT at the fixture's shared database before the CommonFunctions calls,
' which read and write settings through it.
Imports Common_Objects
Imports Xunit

' CommonFunctions.GetSetting reads a setting that the data layer's save (Data.SetSetting) stored, and one
' that CommonFunctions.SetSetting saved.
Public Class SettingTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
    End Sub

    <Fact>
    Public Sub GetSetting_ReadsTheStoredValue()
        Dim er As String = ""
        Assert.True(mDB.Data.SetSetting("email_bounce_report", "True", er), er)
        ' Set after the data-layer write, which goes through mDB.Data directly, and before
        ' GetSetting, which uses Globals.DT.
        Globals.DT = mDB.Data
        Assert.Equal("True", CommonFunctions.GetSetting("email_bounce_report"))
    End Sub

    <Fact>
    Public Sub SetSetting_SavesAValueThatGetSettingReadsBack()
        Globals.DT = mDB.Data
        Assert.True(CommonFunctions.SetSetting("report_viewer_max_mb", "25"))
        Assert.Equal("25", CommonFunctions.GetSetting("report_viewer_max_mb"))
    End Sub
End Class
