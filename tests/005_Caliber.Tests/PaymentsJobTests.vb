Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The payments jobs of the program (deposits, lockbox, application of payments, ACH, delinquency,
' interest) through its own forms and classes, on the local database (db/setup.sh sample),
' started behind the edition check as the other tests of this project are.
Public Class PaymentsJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        ' The delinquency part keeps its own data object (Delinquency.Globals.DT).
        GetType(Delinquency.Delinquency).Assembly.GetType("Delinquency.Globals").GetField("_mDT", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, mDB.Data)
    End Sub

    Private Sub Exec(sql As String)
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL(sql, er), er)
    End Sub

    Private Function Scalar(sql As String) As Object
        Dim er As String = "", o As Object = Nothing
        Assert.True(mDB.Data.SelectScalarObject(sql, o, "o", er), er)
        Return o
    End Function

    Private Shared Sub Invoke(target As Object, name As String)
        target.GetType().GetMethod(name, Any).Invoke(target, If(target.GetType().GetMethod(name, Any).GetParameters().Length = 0, Nothing, New Object() {Nothing, EventArgs.Empty}))
    End Sub

    ' Deposits: a new register opened from the register picker (New) is listed, open, by the
    ' picker of the same client and bank account, with the bank account's name.
    <Fact>
    Public Sub DepositRegister_OpenedFromThePicker_IsListedOpenForItsClientAndBankAccount()
        Exec("DELETE FROM DepositItems; DELETE FROM Deposits")
        Dim newID As Integer = 0
        Sta.Run(Sub()
                    Using f As New Caliber.frmSelectOpenDepositRegister(1, 1, 0)
                        Invoke(f, "btnNew_Click")
                        Assert.Equal(DialogResult.OK, f.DialogResult)
                        newID = f.DepositID
                    End Using
                    Using f As New Caliber.frmSelectOpenDepositRegister(1, 1, 0)
                        Invoke(f, "LoadOpenDeposits")
                        Dim grid = CType(GetType(Caliber.frmSelectOpenDepositRegister).GetField("_dgMain", Any).GetValue(f), ControlsLib.DJDataGridView)
                        Dim dep = Assert.IsType(Of Common_Objects.Deposit)(Assert.Single(grid.AllRows).Tag)
                        Assert.Equal(newID, dep.DepositID)
                        Assert.True(dep.IsOpen)
                        Assert.Equal("Willow Creek HOA|Operating Cash", dep.ClientName & "|" & dep.AccountName)
                    End Using
                End Sub)
        Assert.True(newID > 0)
    End Sub

    ' Account delinquencies: a delinquency saved by the program's Delinquency class is read back
    ' by the load the delinquency form and viewer use, on its process's first stage.
    <Fact>
    Public Sub Delinquency_SavedByItsClass_IsReadBackByTheDelinquencyLoad()
        Exec("DELETE FROM Delinquencies; DELETE FROM DelinquencyStages WHERE ProcessID = 901; DELETE FROM DelinquencyProcesses WHERE ProcessID = 901; " &
             "INSERT INTO DelinquencyProcesses (ProcessID, ProcessName) VALUES (901, 'Standard Collections'); " &
             "INSERT INTO DelinquencyStages (StageID, ProcessID, StageName, DisplayOrder) VALUES (9012, 901, 'Demand Letter', 2), (9011, 901, 'Reminder', 1)")
        Dim del As New Delinquency.Delinquency(0, 0) With {.ClientID = 1, .UnitID = 2, .UnitAccountID = 2, .ProcessID = 901,
                                                           .DelinquencyDate = New Date(2026, 3, 1), .AsOfDate = New Date(2026, 3, 1), .Description = "Dues unpaid"}
        Dim er As String = ""
        Assert.True(del.Save(er), er)
        Assert.True(del.DelinquencyID > 0)

        Dim ds As New DataSet
        Assert.True(mDB.Data.SelectFill("EXEC LoadDelinquency " & del.DelinquencyID & ", 1", "D", ds, er), er)
        Dim back As New Delinquency.Delinquency(Assert.Single(ds.Tables("D").Rows.Cast(Of DataRow)))
        Assert.Equal("2|901|Standard Collections|2026-03-01|False", back.UnitAccountID & "|" & back.ProcessID & "|" & back.ProcessName & "|" & back.DelinquencyDate.ToString("yyyy-MM-dd") & "|" & back.Closed)
        Assert.Equal(9011, CInt(Scalar("SELECT StageID FROM Delinquencies WHERE DelinquencyID = " & del.DelinquencyID)))
    End Sub

    ' Collection policy (frmCollectionPolicy): the text saved by the form is what the form shows
    ' when it opens again for the client.
    <Fact>
    Public Sub CollectionPolicy_SavedByTheForm_IsShownWhenItOpensAgain()
        Exec("UPDATE Clients SET CollectionPolicy = NULL WHERE ClientID = 1")
        Sta.Run(Sub()
                    Using f As New Caliber.frmCollectionPolicy(1)
                        Dim box = CType(GetType(Caliber.frmCollectionPolicy).GetField("_TextBox1", Any).GetValue(f), Control)
                        Assert.Equal("", box.Text)
                        box.Text = "Accounts 30 days late receive a reminder."
                        Invoke(f, "btnSave_Click")
                        Assert.Equal(DialogResult.OK, f.DialogResult)
                    End Using
                    Using f As New Caliber.frmCollectionPolicy(1)
                        Assert.Equal("Accounts 30 days late receive a reminder.", CType(GetType(Caliber.frmCollectionPolicy).GetField("_TextBox1", Any).GetValue(f), Control).Text)
                    End Using
                End Sub)
    End Sub

    ' Interest: an interest process saved by its class and loaded again is run over the client's
    ' assessments: 18% a year on each unpaid assessment from its date, and on an assessment paid in
    ' part, on what stays owed after the payment's date.
    <Fact>
    Public Sub InterestProcess_SavedAndLoaded_ChargesInterestOnTheOpenAssessments()
        Exec("DELETE FROM AppliedPayments; DELETE FROM AppliedInterest; DELETE FROM InterestProcess_PostingCodes; DELETE FROM InterestProcesses; " &
             "INSERT INTO AppliedPayments (ARTransChargeID, ARTransPaymentID, Amount, PostingDate, ApplicationType) VALUES (2, 5, 100, '2026-01-15', 0)")
        Dim ip As New Delinquency.InterestProcess() With {.ClientID = 1, .Name = "Past-due interest", .Percentage = 18D, .Interval = AlmeVo.Enums.InterestIntervals.Annually,
                                                          .DaysLate = 30, .InterestPostingCodeID1 = 2, .AppliedPostingCodes = New ArrayList From {1}}
        Dim er As String = ""
        Assert.True(ip.Save(True, er), er)

        Dim loaded As New Delinquency.InterestProcess(ip.InterestProcessID)
        Assert.Equal({1}, loaded.AppliedPostingCodes.Cast(Of Integer)().ToArray())
        Dim ds As New DataSet
        Assert.True(New Caliber.DelinquencyProcessing(SharedObjects.Globals.gUsr).RunInterestProcess(New ArrayList From {loaded}, ds, New Date(2026, 3, 2), True, New Date(2000, 1, 1),
                                                                                                    True, False, Nothing, New List(Of Integer) From {1}, er), er)
        Assert.Equal({"WCH-0001|4.43|2", "WCH-0002|1.47|2", "WCH-0003|4.43|2"},
                     ds.Tables("Interest").Rows.Cast(Of DataRow).Select(Function(r) r("AccountNumber") & "|" & CDec(r("Amount")).ToString("0.00") & "|" & r("PostingCodeID")).OrderBy(Function(x) x).ToArray())
    End Sub

End Class
