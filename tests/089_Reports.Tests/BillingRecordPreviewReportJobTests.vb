Imports System.Globalization
Imports System.Threading
Imports Xunit

' Billing > billing record > Preview Report on the local database's sample book: the record loaded
' from its row, run through the report's own item load (RunReport) as frmBillingRecord runs it.
Public Class BillingRecordPreviewReportJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mCP As CaliberData.ConnectionParameters

    Public Sub New(db As LocalDatabase)
        mDB = db
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Reports.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        mCP = New CaliberData.ConnectionParameters(db.Data.ConnectionString, db.Data.URL, db.Data.ConnectionType, SharedObjects.Globals.gUsr)
    End Sub

    ' Willow Creek's assessment record billed by square feet: its preview lists the three homes in
    ' six columns, and the Total label spans the five before Amount, so the total stands under Amount.
    <Fact>
    Public Sub SquareFootRecordPreview_PutsTheTotalUnderAmount()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("UPDATE BillingRecords SET CalcType = -2, Amount = 300 WHERE BillingRecordID = 1", er), er)
        Dim ds As New DataSet
        Assert.True(mDB.Data.SelectFill("SELECT * FROM BillingRecords WHERE BillingRecordID = 1", "BR", ds, er), er)
        Dim record As New Common_Objects.BillingRecord(ds.Tables("BR").Rows(0)) With {.NextPostingDate = #2/1/2026#}

        Dim report As New Reports.BRPreviewReport(mCP, record, "Quarterly Assessment Preview Report", "Willow Creek HOA", record.NextPostingDate)
        Assert.True(report.RunReport(er), er)

        Assert.Contains("<th align=""right"">Amount</th></tr>", report.mHTML)
        Assert.Contains("<td colspan=""5"" align=""right""><b>Total:</b></td><td align=""right""><b>$0.00</b></td>", report.mHTML)
        Assert.Contains("<td class=""header"" colspan=""6"">Willow Creek HOA</td>", report.mHTML)
    End Sub
End Class
