Imports System.Globalization
Imports System.Threading
Imports Xunit

' The general ledger reports run for the sample book as frmReports_WinForms creates them, with a layout
' of the user's or with zero balances, from the point behind the edition check.
Public Class GLReportJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mCP As CaliberData.ConnectionParameters
    Private Shared ReadOnly AllSources As New ArrayList From {0, 1, 2}

    Public Sub New(db As LocalDatabase)
        mDB = db
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Reports.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        mCP = New CaliberData.ConnectionParameters(db.Data.ConnectionString, db.Data.URL, db.Data.ConnectionType, SharedObjects.Globals.gUsr)
    End Sub

    Private Shared Function Run(report As CommonClasses.ReportBase) As String
        Dim er As String = ""
        Assert.True(report.RunReport(er), er)
        Return IO.File.ReadAllText(report.LocalFilePath).Replace(vbCr, "").Replace(vbLf, "")
    End Function

    ' Zero balances over both of Harbor View's cost centers, reserve first, with a July transfer of
    ' retained earnings between them: the operating cost center still opens with the 180 repair bill
    ' of the year before July.
    <Fact>
    Public Sub GLReportByCC_ZeroBalances_EachCostCenterOpensWithItsRetainedEarnings()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO GeneralLedger (ClientID, TransactionID, AccountID, PostingDate, Source, Debit, Amount, CostCenterID, Description, CreatedBy) " &
                                        "VALUES (2, 9001, 14, '2026-07-10', 2, false, 50, 4, 'Transfer', 1), (2, 9001, 14, '2026-07-10', 2, true, 50, 3, 'Transfer', 1)", er), er)
        Try
            Dim html = Run(New Reports.GLReportByCC(mCP, 2, New ArrayList From {14}, #7/1/2026#, #7/31/2026#, "General Ledger Report", "Harbor View Rentals", True,
                                                    New ArrayList From {New SharedObjects.ComboObj(4, "2 - Reserve"), New SharedObjects.ComboObj(3, "1 - Operating")},
                                                    False, AllSources, False, False))
            Assert.Contains("Beginning Balance</b></td><td align=""right"">$180.00</td>", html)
        Finally
            mDB.Data.ExecuteSQL("DELETE FROM GeneralLedger WHERE TransactionID = 9001", er)
        End Try
    End Sub

    ' A layout with a blank column after the posting date: the beginning balance spans up to the balance
    ' cell, which follows it directly.
    <Fact>
    Public Sub GLReportRefined_ALayoutWithABlankColumn_WritesTheBeginningBalanceRowWhole()
        Dim urd As New Reports.UserReportDefinition()
        For Each t In {Reports.UserReportDefinition.ColumnTypes.GLPostingDate, Reports.UserReportDefinition.ColumnTypes.Blank,
                       Reports.UserReportDefinition.ColumnTypes.GLDescription, Reports.UserReportDefinition.ColumnTypes.GLBalance}
            urd.URDColumns1.Add(New Reports.UserReportDefinition.URDCol(t.ToString(), t.ToString(), urd.URDColumns1.Count, True, t))
        Next
        Dim html = Run(New Reports.GLReportRefined(mCP, 1, New ArrayList From {1}, #1/15/2026#, #1/31/2026#, "General Ledger Report", "Willow Creek HOA", urd, False, False, AllSources, False))
        Assert.Contains("<b>Beginning Balance</b></td><td class=""GLBalance"">$150.00</td></tr>", html)
    End Sub
End Class
