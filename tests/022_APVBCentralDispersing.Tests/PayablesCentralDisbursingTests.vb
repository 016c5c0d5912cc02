Imports Xunit

' Central disbursing's settings (the central disbursing forms): the disbursing company's check name,
' address and signers saved through the program's CDSettings and read back by a new CDSettings.
Public Class PayablesCentralDisbursingTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        ' The part's Globals module is Friend; its DT is the connection CDSettings uses.
        GetType(APVBCentralDispersing.CDSettings).Assembly.GetType("APVBCentralDispersing.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    <Fact>
    Public Sub SavedSettings_AreWhatTheNextLoadReads()
        Dim s As New APVBCentralDispersing.CDSettings()
        s.CheckName = "Springfield Property Services"
        s.Address1 = "500 Main St"
        s.City = "Springfield"
        s.State = "OR"
        s.TaxIDNumber = "93-1234567"
        s.FirstSignerID = 1
        s.SecondSignerID = 2
        Dim er As String = ""
        Assert.True(s.Save(er), er)

        Dim back As New APVBCentralDispersing.CDSettings()
        Assert.Equal("Springfield Property Services|500 Main St|Springfield|OR|93-1234567|1|2",
                     String.Join("|", back.CheckName, back.Address1, back.City, back.State, back.TaxIDNumber, back.FirstSignerID, back.SecondSignerID))
    End Sub
End Class
