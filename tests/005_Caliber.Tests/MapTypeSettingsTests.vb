Imports Xunit

' The associations' map settings (frmMappingTypes) on the local database: each association's
' stored map type is shown and saved back with Save.
Public Class MapTypeSettingsTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' Willow Creek HOA gets its maps by FTP; saved with nothing changed, it keeps that map type.
    <Fact>
    Public Sub SavedUnchanged_AnAssociationOnFtpMaps_KeepsItsMapType()
        Dim before As Integer = CInt(mDB.Read("SELECT MapType FROM Clients WHERE ClientID = 1").Rows(0)(0))
        mDB.Read("UPDATE Clients SET MapType = ? WHERE ClientID = 1", CInt(AlmeVo.Enums.MVCMappingTypes.FTP))
        Try
            Sta.Run(Sub()
                        Using f As New Caliber.frmMappingTypes()
                            f.Show()
                            Click(f, "btnSave")
                        End Using
                    End Sub)
            Assert.Equal(CInt(AlmeVo.Enums.MVCMappingTypes.FTP), CInt(mDB.Read("SELECT MapType FROM Clients WHERE ClientID = 1").Rows(0)(0)))
        Finally
            mDB.Read("UPDATE Clients SET MapType = ? WHERE ClientID = 1", before)
        End Try
    End Sub
End Class
