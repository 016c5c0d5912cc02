Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The data host procedures session 10 wrote for calls of the program that had none, through the program's own code.
Public Class MissingProcsS10Tests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        GetType(CaliberPrinting.PrintEngine).Assembly.GetType("CaliberPrinting.Globals").GetProperty("DT").SetValue(Nothing, db.Data)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gCore = New DataCore.Core(db.Data)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    ' Owner Accounts > Send Letter to the second home of Willow Creek HOA, then the Corporate Accounting Letters Report
    ' for today (the ReportDataGen its menu case reads): the letter sent counts as a miscellaneous letter of Willow Creek
    ' HOA, and no other client has a letter.
    <Fact>
    Public Sub LettersReport_CountsTheLetterSentUnderItsClient()
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, 1) With {.ClientID = 1, .Name = "Willow Creek HOA"})
        Caliber.Globals.gCore.CurrentUnit = New Common_Objects.Unit(2)
        Sta.Run(Sub()
                    Using closer As New Timer With {.Interval = 200, .Enabled = True}, f As New frmOwnerAccounts()
                        AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal AndAlso Not TypeOf d Is Common_Objects.frmStatus).ToList().ForEach(Sub(d) d.Close())
                        f.GetType().GetMethod("LoadUnitAccounts", Any).Invoke(f, {})
                        f.GetType().GetMethod("bbiSendLetter_ItemClick", Any).Invoke(f, {Nothing, Nothing})
                        Using letter = Application.OpenForms.OfType(Of frmSendLetter2)().Single()
                            letter.GetType().GetProperty("cboTemplates", Any).GetValue(letter).Text = "Welcome Letter"
                            letter.GetType().GetMethod("btnSend_Click", Any).Invoke(letter, {Nothing, EventArgs.Empty})
                        End Using
                    End Using
                End Sub)
        Dim counts = New MCBClasses.ReportDataGen(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, SharedObjects.Globals.gUsr).GetLetterCounts(Today, Today)
        Dim willow = counts.Single()
        Assert.Equal("Willow Creek HOA", willow.ClientName)
        Assert.Equal(1, willow.MiscellaneousLetterCount)
        Assert.Equal(0, willow.ViolationLetterCount + willow.ProblemLetterCount + willow.DelinquencyLetterCount + willow.ArchitecturalLetterCount)
    End Sub
    ' Alert engine, an entry's reversal made (an ARCreatedReversed alert of a reversal request): the employees' links to be
    ' told of the entry's reversal are done with and go, while its link for a refund stays.
    <Fact>
    Public Sub ReversalAlert_DeletesTheEntrysReversalLinks()
        Dim er As String = "", entry As Integer
        Assert.True(Caliber.Globals.DT.SelectScalarInteger("SELECT min(ARTransactionID) FROM ARTransactions", entry, er), er)
        Assert.True(Caliber.Globals.DT.ExecuteSQL("INSERT INTO RefundReversalNotificationLinks (ARTransactionID, EmployeeID, Type) VALUES (" & entry & ", 1, 0), (" & entry & ", 1, 2)", er), er)
        Dim alt As New Alerts.Alert With {.AlertEventType = AlmeVo.Enums.AlertEventTypes.ARCreatedReversed, .AlertText = "Entry reversed", .AlertDate = Now,
            .ClientID = 1, .ARTransactionID = entry, .RequestType = AlmeVo.Enums.AccountingRequestTypes.Reversal}
        Assert.True(New Alerts.AlertEngine(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType).ProcessAlertNonThreaded(alt, False))
        Dim types = mDB.Read("SELECT Type FROM RefundReversalNotificationLinks WHERE ARTransactionID = ?", entry).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("Type")))
        Assert.Equal({2}, types)
    End Sub
End Class
