Imports System.Data
Imports AP___Invoice_Entry
Imports Xunit

''' <summary>The clients the invoice entry lookups list, one per LoadAllAssignedClients row.</summary>
Public Class InvoiceClientTests

    Private Shared Function Row(ParamArray columns() As Object) As DataRow
        Dim table As New DataTable()
        For i As Integer = 0 To columns.Length - 1 Step 2
            table.Columns.Add(CStr(columns(i)), columns(i + 1).GetType())
        Next
        Return table.Rows.Add(Enumerable.Range(0, columns.Length \ 2).Select(Function(i) columns(2 * i + 1)).ToArray())
    End Function

    <Theory>
    <InlineData(False, "Oak Hills")>
    <InlineData(True, "OAK")>
    Public Sub ListsTheNameOrTheCode(showCode As Boolean, shown As String)
        Assert.Equal(shown, New InvoiceClient(Row("ClientID", 7, "ClientName", "Oak Hills", "ClientCode", "OAK"), showCode).ToString())
    End Sub

    <Theory>
    <InlineData("LastPaymentGLAccountID1")>
    <InlineData("LastPaymentGLAccountID")>
    Public Sub LastPaymentAccountReadsEitherColumnAndMissingColumnsStayDefault(column As String)
        Dim client As New InvoiceClient(Row("ClientID", 7, column, 42), False)
        Assert.Equal(42, client.LastPaymentGLAccountID1)
        Assert.Equal(0, client.DefaultPaymentGLAccountID)
        Assert.False(client.CentralDisbursing)
    End Sub
End Class
