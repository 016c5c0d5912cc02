Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The delinquency run's fees and interest and Enter Account Delinquencies' lists, through the program's own
' classes on the sample book behind the edition check: association 1 'Willow Creek HOA' (homes WCH-0001..0003,
' accounts 1-3; WCH-0002's January assessment of 150.00 is paid 100.00 on 15 January; WCH-0003 owes its 150.00).
Public Class DelinquencyRunFeesAndInterestTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Reports.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        SharedObjects.Globals.CCSettings = New SharedObjects.ClientClosingSettings
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        ' The delinquency part keeps its own data object (Delinquency.Globals.DT).
        GetType(Delinquency.Delinquency).Assembly.GetType("Delinquency.Globals").GetField("_mDT", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, mDB.Data)
    End Sub

    Private Sub Exec(sql As String)
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL(sql, er), er)
    End Sub

    ' Interest (Run Interest Process, 18% a year from the charge's date): on WCH-0002's assessment the days
    ' before its payment accrue on the 150.00 owed then, the days after on the 50.00 left:
    ' 150 x 0.18 / 365 x 14 + 50 x 0.18 / 365 x 46 = 2.16 on 2 March.
    <Fact>
    Public Sub Interest_PartlyPaidCharge_AccruesOnWhatWasOwedBeforeThePayment()
        Exec("DELETE FROM AppliedPayments; DELETE FROM AppliedInterest; " &
             "INSERT INTO AppliedPayments (ARTransChargeID, ARTransPaymentID, Amount, PostingDate, ApplicationType) VALUES (2, 5, 100, '2026-01-15', 0)")
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill("SELECT ProcessID FROM InterestProcesses WHERE ClientID = 1", "P", ds, er), er)
        Dim processes As New ArrayList From {New Delinquency.InterestProcess(CInt(ds.Tables("P").Rows(0)(0)))}
        Dim interest As New DataSet
        Assert.True(New Caliber.DelinquencyProcessing(SharedObjects.Globals.gUsr).RunInterestProcess(processes, interest, New Date(2026, 3, 2), True, New Date(2000, 1, 1),
                                                                                                    True, False, Nothing, New List(Of Integer) From {1}, er), er)
        Dim row = interest.Tables("Interest").Rows.Cast(Of DataRow)().Single(Function(r) CStr(r("AccountNumber")) = "WCH-0002")
        Assert.Equal(2.16D, CDec(row("Amount")))
    End Sub

    ' Delinquency run (Run Delinquency Process, grouped process 'Standard Collections' whose first stage's fee is
    ' 8% of what the account owes): WCH-0003 with two open assessments (150.00 and 100.00) is charged one fee of
    ' 8% of their 250.00, 20.00.
    <Fact>
    Public Sub DelinquencyRun_PercentageFeeOnTwoCharges_ChargesOneFeeOnTheirTotal()
        Exec("UPDATE DelinquencyStageFees SET Percentage = true, Amount = 8 WHERE Description = 'Reminder fee'; " &
             "INSERT INTO ARTransactions (ClientID, UnitAccountID, TAcctID, PostingCodeID, PostingDate, Amount, Description, CCID, CreatedBy) " &
             "VALUES (1, 3, 1, 1, '2026-01-15', 100, 'Special Assessment', 1, 1)")
        Dim ds As New DataSet, er As String = "", stages As New ArrayList, list As New ArrayList
        Assert.True(mDB.Data.SelectFill("SELECT StageID FROM DelinquencyStages", "S", ds, er), er)
        For Each r As DataRow In ds.Tables("S").Rows : stages.Add(CInt(r(0))) : Next
        Assert.True(New Caliber.DelinquencyProcessing(SharedObjects.Globals.gUsr).RunDelinquencyProcess(New ArrayList From {1}, stages, ds, New Date(2026, 3, 2), New Date(2026, 3, 2), list, False,
                                                                                                        AlmeVo.Enums.DelinquencyListSortTypes.accountnumber, True, False, New List(Of Integer) From {1, 2}, False, er), er)
        Dim home = list.Cast(Of Delinquency.ClientDelinquencyUnits)().SelectMany(Function(c) c.Cast(Of Delinquency.DelinquencyUnitItems)()).Single(Function(u) u.UnitAccountID = 3)
        Dim fees = home.NewDelinquencyItems.Cast(Of Delinquency.DelinquencyUnit)().SelectMany(Function(d) d.GetDelinquencyFees.Cast(Of Delinquency.PostableDelinquencyFee)())
        Assert.Equal({20D}, fees.Select(Function(f) f.FeeAmount).ToArray())
    End Sub

    ' Enter Account Delinquencies: sorting the list twice (each sort reloads the association's accounts)
    ' leaves the association's delinquency process once in the row's process list.
    <Fact>
    Public Sub EnterDelinquencies_SortedTwice_ListsEachProcessOnce()
        Sta.Run(Sub()
                    Using answerer As New Timer With {.Interval = 200, .Enabled = True}
                        AddHandler answerer.Tick, Sub()
                                                      For Each d In Application.OpenForms.OfType(Of Caliber.frmBESort)().Where(Function(x) x.Visible AndAlso x.Tag Is Nothing).ToArray()
                                                          d.Tag = "answered"
                                                          Click(d, "btnPost")
                                                      Next
                                                  End Sub
                        Dim first As Integer
                        Using probe As New Caliber.FrmDelinquencyEntry
                            probe.Show()
                            first = CType(CType(Member(probe, "arClients"), ArrayList)(0), Common_Objects.Client).ClientID
                        End Using
                        Exec("UPDATE DelinquencyProcesses SET ClientID = " & first & " WHERE ProcessName = 'Standard Collections'")
                        Using f As New Caliber.FrmDelinquencyEntry
                            f.Show()
                            Invoke(f, "pbSort_Click")
                            Invoke(f, "pbSort_Click")
                            Dim grid = CType(Member(f, "dgMain"), DataGridView)
                            Dim processes = CType(grid.Rows(0).Cells(CType(Member(f, "colDelProcess"), DataGridViewColumn).Index), DataGridViewComboBoxCell).Items
                            Assert.Equal({"Standard Collections"}, processes.Cast(Of String)().ToArray())
                        End Using
                    End Using
                End Sub)
    End Sub
End Class
