Imports Xunit

' A new violation recorded as Monitored with a reason (the violation form's status Monitored and its
' reason list, frmViolation.SaveViolation), saved through its class on the local database
' (db/setup.sh sample), on Willow Creek HOA's home 2.
Public Class MonitoredViolationTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' The new violation takes the ID its row was stored under, so saving it again changes that row and
    ' leaves the sample's violations as they were.
    <Fact>
    Public Sub MonitoredViolation_SavedNew_KeepsItsOwnRow()
        Dim reason = CInt(mDB.Read("INSERT INTO ViolationMonitoredReasons (Reason) VALUES ('Owner is away') RETURNING ViolationMonitoredReasonID").Rows(0)(0))
        Dim v As New Common_Objects.Violation() With {.ViolationNumber = "V-26-0401", .ClientID = 1, .GroupID = 1, .UnitID = 2, .UnitAccountID = 2,
                                                      .KBCatID = 1, .KBItemID = 2, .InspectorID = 1, .ViolationDate = New Date(2026, 3, 2),
                                                      .Description = "Dead limb over the sidewalk", .Status = AlmeVo.Enums.ViolationStatuses.Monitored, .MonitoredReasonID = reason}
        Dim er As String = ""
        Assert.True(v.Save(er), er)
        v.Description = "Dead limb over the sidewalk, owner notified"
        Assert.True(v.Save(er), er)

        Dim row = Assert.Single(mDB.Read("SELECT ViolationID, Description, MonitoredReasonID FROM Violations WHERE ViolationNumber = 'V-26-0401'").Rows.Cast(Of DataRow))
        Assert.Equal({CInt(row(0)), reason}, {v.ViolationID, CInt(row(2))})
        Assert.Equal("Dead limb over the sidewalk, owner notified", CStr(row(1)))
        Assert.Equal({"Grass over six inches", "Dead tree in the front yard", "Grass over six inches"},
                     mDB.Read("SELECT Description FROM Violations WHERE ViolationNumber IN ('V-2001', 'V-2002', 'V-2003') ORDER BY ViolationNumber").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
    End Sub
End Class
