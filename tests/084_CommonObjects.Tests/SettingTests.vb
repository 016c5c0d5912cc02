Imports Common_Objects
Imports Xunit

' CommonFunctions.GetSetting reads a setting that the data layer's save (Data.SetSetting) stored.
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
        Globals.DT = mDB.Data
        Assert.Equal("True", CommonFunctions.GetSetting("email_bounce_report"))
    End Sub
End Class
