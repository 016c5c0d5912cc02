Imports Xunit

' The violation viewer's Mass Advance (frmDXViolationViewer, frmMassAdvanceViolations) on the local database
' (db/setup.sh sample): each open violation is built from its viewer row, and advanced to its next stage with
' its association's compliance settings (NPSettings), as the form's Advance runs it.
Public Class ViolationMassAdvanceTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        SharedObjects.Globals.CCSettings = New SharedObjects.ClientClosingSettings
    End Sub

    ' Willow Creek HOA charges fines with its LATE posting code to the Fees account; a trailer left in
    ' Ana Silva's driveway (home 2) follows a process whose first stage fines 25.00 and sends a letter.
    ' Mass Advance posts the fine to her account, the fine names that charge, and the letter is queued.
    <Fact>
    Public Sub MassAdvance_PostsTheStagesFineToTheOwnersAccount()
        Dim process = mDB.Read("INSERT INTO NotificationProcesses (ProcessName, ProcessType, IsDefaultProcess) VALUES ('Parking fines', 0, false) RETURNING ProcessID").Rows(0)(0)
        mDB.Read("INSERT INTO NotificationStages (ProcessID, SendLetter, TemplateID, AssessFine, FineAmount, FollowUpDays, DisplayOrder) " &
                 "SELECT ?, true, TemplateID, true, '25.00', 14, 1 FROM Templates WHERE Name = 'Fence Violation Notice'", process)
        Dim item = mDB.Read("INSERT INTO KBItems (KBCatID, ItemName, KBItemType, RequiredAction, Score, QuickPicker, ViolationType, Inactive, IsDeleted) " &
                            "VALUES (1, 'Trailer in the driveway', 0, 'Move the trailer.', 1, false, 0, false, false) RETURNING KBItemID").Rows(0)(0)
        mDB.Read("INSERT INTO KBItemOverrides (ClientID, KBItemID, ProcessID) VALUES (1, ?, ?)", item, process)
        mDB.Read("UPDATE Clients SET CompliancePostingCodeID = (SELECT PostingCodeID FROM PostingCodes WHERE ClientID = 1 AND PostingCode = 'LATE'), " &
                 "ComplianceTransactionAccountID = (SELECT TAcctID FROM TransactionAccounts WHERE SystemTAcctID = 'FEES') WHERE ClientID = 1")
        Dim v As New Common_Objects.Violation() With {.ViolationNumber = "V-26-0301", .ClientID = 1, .GroupID = 1, .UnitID = 2, .UnitAccountID = 2,
                                                      .KBCatID = 1, .KBItemID = CInt(item), .InspectorID = 1, .ViolationDate = Today, .Description = "Trailer parked for a week"}
        Dim er As String = ""
        Assert.True(v.Save(er), er)

        Dim listed As New Common_Objects.Violation(mDB.Read("EXEC LoadViolation ?", v.ViolationID).Rows(0))
        Dim ns As New Caliber.NPSettings(listed.ClientID, listed.GroupID, listed.KBItemID)
        listed.AdvanceToNextStage(Today, Now, ns.ClientCompliancePostingCode, ns.ClientComplianceCostCenterID, ns.GroupComplianceCostCenterID, ns.ClientComplianceTransactionAccountID)

        Dim fine = Assert.Single(mDB.Read("SELECT f.Amount, a.Amount, a.UnitAccountID, t.SystemTAcctID FROM Fines f LEFT JOIN ARTransactions a ON a.ARTransactionID = f.ARTransID " &
                                          "LEFT JOIN TransactionAccounts t ON t.TAcctID = a.TAcctID WHERE f.ViolationID = ?", v.ViolationID).Rows.Cast(Of DataRow))
        Assert.Equal("25.00|25.00|2|FEES", String.Join("|", fine.ItemArray.Select(Function(x) If(TypeOf x Is Decimal, CDec(x).ToString("0.00"), CStr(If(IsDBNull(x), "", x))))))
        Assert.Equal(1, CInt(mDB.Read("SELECT count(*) FROM ViolationActions WHERE ViolationID = ? AND ActionType = ?", v.ViolationID, CInt(AlmeVo.Enums.ViolationActions.PrintedLetter)).Rows(0)(0)))
    End Sub
End Class
