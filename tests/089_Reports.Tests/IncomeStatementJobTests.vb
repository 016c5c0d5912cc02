' Checks that a March income statement counts a sub-account's February-only activity once, on its
' parent account. The test makes account 9 a child of account 8, posts two balanced February
' entries, runs the report for March and compares its whitespace-stripped HTML. A Finally block
' deletes the entries and resets the parent, so the shared fixture database is left as it was for
' other tests.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Xunit

' The income statement of the report runner (frmReports_WinForms: Income Statement) on the sample book
' of Willow Creek HOA, with Utilities (5100) made a sub-account of Landscaping (5000).
Public Class IncomeStatementJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mCP As CaliberData.ConnectionParameters

    Public Sub New(db As LocalDatabase)
        mDB = db
        ' The en-US culture fixes the "$380.00" and "3/1/2026" formats that the assertions match
        ' exactly.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Reports.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        mCP = New CaliberData.ConnectionParameters(db.Data.ConnectionString, db.Data.URL, db.Data.ConnectionType, SharedObjects.Globals.gUsr)
    End Sub

    ' February's mowing (300) and water bill (80), and nothing in March: March's statement shows them in
    ' the year-to-date column once, on the parent account, and the expense total is 380.
    <Fact>
    Public Sub ASubAccountWithYearToDateActivityOnly_IsCountedOnceInItsParent()
        Dim er As String = ""
        ' Account 8 becomes the parent of account 9, and the Finally block sets the parent back to
        ' 0.
        Assert.True(mDB.Data.ExecuteSQL("UPDATE Accounts SET ParentID = 8 WHERE AccountID = 9", er), er)
        Try
            ' Each transaction debits an expense account and credits account 1 for the same
            ' amount, so the entries balance: 300 + 80 gives the expected 380.
            Assert.True(mDB.Data.ExecuteSQL("INSERT INTO GeneralLedger (ClientID, TransactionID, AccountID, PostingDate, Source, Debit, Amount, CostCenterID, Description, CreatedBy) VALUES " &
                                            "(1, 9001, 8, '2026-02-05', 2, true, 300, 1, 'Mowing', 1), (1, 9001, 1, '2026-02-05', 2, false, 300, 1, 'Mowing', 1), " &
                                            "(1, 9002, 9, '2026-02-06', 2, true, 80, 1, 'Water', 1), (1, 9002, 1, '2026-02-06', 2, false, 80, 1, 'Water', 1)", er), er)
            ' March has no postings, so the period columns show $0.00 and only the year-to-date
            ' column carries February's amounts.
            Dim report As New Reports.IncomeStatement(mCP, 1, "Willow Creek HOA", "Income Statement", #3/1/2026#, #3/31/2026#, "Net Income", True, Nothing)
            Assert.True(report.RunReport(er), er)
            ' Taking out the white space between tags lets the assertions match exact runs of
            ' cells.
            Dim html = Regex.Replace(report.mHTML, ">\s+<", "><")
            Assert.Contains("<td>5000 - Landscaping</td><td align=""right"">$0.00</td><td align=""right""></td><td align=""right"">$0.00</td><td>&nbsp</td><td align=""right"">$380.00</td>", html)
            Assert.DoesNotContain("Utilities", html)
            Assert.Contains("<td style=""font-style:italic;"">Total Expense</td><td align=""right"">$0.00<td align=""right""></td><td align=""right"">$0.00</td><td></td><td align=""right"">$380.00", html)
        Finally
            ' The cleanup runs even when an assertion fails, and its errors are not checked.
            mDB.Data.ExecuteSQL("DELETE FROM GeneralLedger WHERE TransactionID IN (9001, 9002)", er)
            mDB.Data.ExecuteSQL("UPDATE Accounts SET ParentID = 0 WHERE AccountID = 9", er)
        End Try
    End Sub
End Class
