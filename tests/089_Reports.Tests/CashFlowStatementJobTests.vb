' Runs the cash flow statement (for the whole period, by month and by cost center) and the cash
' statement with a saved report definition passed in. Each test checks that the resulting page
' holds its expected figures. Every report goes through Run, which asserts that RunReport
' succeeded and returns the built HTML. The constructor sets the culture, the shared data objects
' and the user that the reports read.
Imports System.Globalization
Imports System.Threading
Imports SharedObjects
Imports Xunit

' The cash flow and cash statements as a saved report definition of the client's report list runs them (frmReports_WinForms
' passes the definition): the definition doesn't change their layout, so each builds its page, on the sample book.
Public Class CashFlowStatementJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mCP As CaliberData.ConnectionParameters
    ''' <summary>
    ''' The definition has a name and the cash flow base type but no columns. The cash statement
    ''' test below receives the same definition.
    ''' </summary>
    Private ReadOnly mDef As New Reports.UserReportDefinition() With {.ReportName = "Cash Flow", .BaseType = AlmeVo.Enums.ReportTypes.CashFlowStatement}

    Public Sub New(db As LocalDatabase)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Reports.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        mCP = New CaliberData.ConnectionParameters(db.Data.ConnectionString, db.Data.URL, db.Data.ConnectionType, SharedObjects.Globals.gUsr)
    End Sub

    ''' <summary>
    ''' Run takes the common ReportBase, so any report type can go through it, and RunReport's error
    ''' text becomes the failure message.
    ''' </summary>
    Private Shared Function Run(report As CommonClasses.ReportBase) As String
        Dim er As String = ""
        Assert.True(report.RunReport(er), er)
        Return report.mHTML
    End Function

    <Fact>
    Public Sub CashFlowStatementByDefinition_ShowsCashOnHand()
        Assert.Contains("Total Cash on Hand", Run(New Reports.CashFlowStatement(mCP, 1, New ArrayList From {1}, #1/1/2026#, #3/31/2026#, "Cash Flow", "Willow Creek HOA", mDef)))
    End Sub

    <Fact>
    Public Sub CashFlowStatementByMonthByDefinition_ShowsCashOnHand()
        Assert.Contains("Total Cash on Hand", Run(New Reports.CashFlowReportByMonth(mCP, 1, New ArrayList From {1}, #1/1/2026#, #3/31/2026#, "Cash Flow", "Willow Creek HOA", mDef)))
    End Sub

    <Fact>
    Public Sub CashFlowStatementByCostCenterByDefinition_ShowsCashOnHand()
        ' The cost center variant takes its cost centers as a typed List of ComboObj here (only
        ' cost center 1, Operating), where the other reports take ArrayLists.
        Assert.Contains("Total Cash on Hand", Run(New Reports.CashFlowStatementCC(mCP, 1, New ArrayList From {1}, #1/1/2026#, #3/31/2026#, "Cash Flow", "Willow Creek HOA", mDef,
                                                                                   New List(Of ComboObj) From {New ComboObj(1, "Operating")}, True)))
    End Sub

    ' The operating account's January receipts (the payments of 150 and 100).
    <Fact>
    Public Sub CashStatementByDefinition_ShowsTheAccountsReceipts()
        ' The cash statement takes both the account ID list and a matching list of account names.
        Dim html = Run(New Reports.CashStatement(mCP, 1, New ArrayList From {1}, New ArrayList From {"Operating Cash"}, #1/1/2026#, #3/31/2026#, "Cash Statement", "Willow Creek HOA", mDef))
        Assert.Contains("$150.00", html)
        Assert.Contains("$100.00", html)
    End Sub
End Class
