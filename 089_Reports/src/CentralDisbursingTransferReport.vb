' The constructor keeps the transfer list and the page-break choice, and sets the title.
' RunHTMLReport writes a heading, then one table for each ParentTransferObject. Each table holds a
' row for each child payment and a total row. It adds each table's total into a grand total, which
' it writes in a final table. The page is stored in mHTML. Any exception, including an element of
' the list that is not a ParentTransferObject, returns False with its message.
Imports System.Text
Imports System.Net

''' <summary>
''' Lists the central-disbursing transfers chosen on the transfer preview: for each client and
''' payee, the invoices paid (number, payment date, amount) and their total, with a grand total.
''' With page breaks, each client starts on a new printed page.
''' </summary>
Public Class CentralDisbursingTransferReport
    Inherits CommonClasses.ReportBase

    Private ReadOnly mTransfers As ArrayList
    Private ReadOnly mPageBreak As Boolean

    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal transfers As ArrayList, ByVal sReportTitle As String, ByVal bPageBreak As Boolean)
        MyBase.New(_cp, Enums.ReportTypes.CentralDisbursingTransferReport)
        ' A Nothing list becomes empty, so the report still renders its heading and a grand total
        ' of zero.
        mTransfers = If(transfers, New ArrayList)
        mPageBreak = bPageBreak
        ReportTitle = sReportTitle
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return Functions.FilterFilename(ReportTitle)
        End Get
    End Property

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Return RunHTMLReport(erMsg)
    End Function

    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Try
            Dim sb As New StringBuilder("<html><head><title>" & WebUtility.HtmlEncode(ReportTitle) & "</title>")
            sb.Append("<style type=""text/css"">table{font-family:Arial;font-size:8pt;border-collapse:collapse;} th{text-align:left;border-bottom:2px groove;} td.total{border-top:1px groove;font-weight:bold;} h3{font-family:Arial;font-size:10pt;text-align:center;}</style>")
            sb.Append("</head><body><h3>").Append(WebUtility.HtmlEncode(ReportTitle)).Append("</h3>")
            Dim grandTotal As Decimal = 0
            Dim first As Boolean = True
            For Each pto As Common_Objects.ParentTransferObject In mTransfers
                ' The first table never breaks. With three transfers and page breaks on, only the
                ' second and third tables start a new page.
                Dim style As String = If(mPageBreak AndAlso Not first, " style=""page-break-before:always""", "")
                first = False
                sb.Append("<table width=""100%""").Append(style).Append(">")
                sb.Append("<tr><th colspan=""3"">").Append(WebUtility.HtmlEncode(pto.ClientName & " - " & pto.Payee)).Append("</th></tr>")
                sb.Append("<tr><th>Invoice</th><th>Payment date</th><th align=""right"">Amount</th></tr>")
                Dim total As Decimal = 0
                ' A transfer with no child rows still gets its table, with a total of zero.
                If pto.ChildRows IsNot Nothing Then
                    For Each cto As Common_Objects.ChildTransferObject In pto.ChildRows
                        sb.Append("<tr><td>").Append(WebUtility.HtmlEncode(cto.InvoiceNumber)).Append("</td><td>")
                        sb.Append(cto.PaymentDate.ToShortDateString).Append("</td><td align=""right"">")
                        ' The "C" format writes the amount in the current culture's currency
                        ' style.
                        sb.Append(cto.Amount.ToString("C")).Append("</td></tr>")
                        total += cto.Amount
                    Next
                End If
                sb.Append("<tr><td class=""total"" colspan=""2"">Total</td><td class=""total"" align=""right"">").Append(total.ToString("C")).Append("</td></tr></table><br />")
                ' The grand total is the sum of the per-transfer totals. For example, 100.00 and
                ' 250.50 give 350.50.
                grandTotal += total
            Next
            sb.Append("<table width=""100%""><tr><td class=""total"">Grand total</td><td class=""total"" align=""right"">").Append(grandTotal.ToString("C")).Append("</td></tr></table>")
            sb.Append("</body></html>")
            mHTML = sb.ToString()
            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function
End Class
