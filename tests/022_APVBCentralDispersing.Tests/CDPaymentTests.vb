Imports System.Data
Imports Xunit

Public Class CDPaymentTests
    ' The pending-payment rows come under either column name; the first present is read, nulls read as 0/"".
    <Theory>
    <InlineData("CDInvoiceID", "PayeeName")>
    <InlineData("ID", "CheckPayeeName")>
    Public Sub ReadsRowUnderEitherColumnName(idCol As String, nameCol As String)
        Dim t As New DataTable()
        t.Columns.Add(idCol, GetType(Integer))
        t.Columns.Add(nameCol, GetType(String))
        t.Columns.Add("Amount", GetType(Decimal))
        t.Columns.Add("PayeeType", GetType(Integer))
        t.Rows.Add(7, "Acme", DBNull.Value, 2)
        Dim p As New APVBCentralDispersing.CDPayment(t.Rows(0))
        Assert.Equal(7, p.ID)
        Assert.Equal("Acme", p.CheckPayeeName)
        Assert.Equal(0D, p.Amount)
        Assert.Equal(0, p.AccountID)
        Assert.True(p.Selected)
    End Sub

    <Fact>
    Public Sub ItemReadsInvoiceIDAsPaymentID()
        Dim t As New DataTable()
        t.Columns.Add("InvoiceID", GetType(Integer))
        t.Columns.Add("InvoiceNumber", GetType(String))
        t.Rows.Add(12, "INV-1")
        Dim i As New APVBCentralDispersing.CDPaymentItem(t.Rows(0))
        Assert.Equal(12, i.PaymentID)
        Assert.Equal("INV-1", i.InvoiceNumber)
    End Sub
End Class
