' Builds a printable HTML listing of the payments in one pending outgoing ACH batch. RunReport
' executes GetPendingOutgoingACHBatchReport for the stored batch ID, loads the rows into the ACH
' table of mDS, and then calls RunHTMLReport. RunHTMLReport writes the page by hand: a print
' script, CSS, a header that repeats on each page, one row per payment, and per-client item-count
' and amount subtotals with a page break between clients. The finished markup is left in mHTML.
' The loop compares each row only with the one before it, so rows must already arrive grouped by
' ClientID for the subtotals to be right.
Imports System.Text
Imports CommonClasses
Imports CaliberData
Imports AlmeVo.BuildParam
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Enums
Imports LoggingService

Public Class OutgoingACHPendingPaymentReport
    Inherits ReportBase

    ''' <summary>
    ''' Batch whose payments are reported. It is set once in the constructor and used by RunReport
    ''' to build the procedure call.
    ''' </summary>
    Dim mACHPendingBatchID As Integer = 0
    Dim mDS As DataSet
    Dim mViewAcctNumbers As Boolean = False
    Public Sub New(ByVal _cp As ConnectionParameters,
                ByVal iAchPendingBatchID As Integer,
                ByVal sReportTitle As String,
                ByVal bViewAccountNumbers As Boolean)
        MyBase.New(_cp, ReportTypes.PENDINGOUTGOINGACHPAYMENTREPORT)

        mACHPendingBatchID = iAchPendingBatchID
        MyBase.ReportTitle = sReportTitle
        MyBase.Landscape = True
        mViewAcctNumbers = bViewAccountNumbers
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "ACHPendingPaymentReport"
        End Get
    End Property

    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(GetType(OutgoingACHPendingPaymentReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "ACH.Pending Batches", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' Client and payee names are HTML-encoded before they are appended, while dates
                ' and amounts are appended as formatted values.
                Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(MyBase.ReportTitle)
                sb.Append("</title>")
                sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                ' fPrint hides the elements with ids lPrint and lClose, prints the window, then
                ' shows them again, so those controls stay off the printed page.
                sb.Append("function fPrint()")
                sb.Append("{")
                sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sb.Append(" window.print();")
                sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                sb.Append("}")
                sb.Append("</script> </head><body>")
                sb.Append("<style type=""text/css"">")

                sb.Append("table.bodyStyle {")
                sb.Append(vbCrLf)
                sb.Append("page-break-after:auto; ")
                sb.Append(vbCrLf)
                sb.Append("background-color: white;")
                sb.Append(vbCrLf)
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("}")
                sb.Append(vbCrLf)

                sb.Append("table.bodyStyle th {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:2px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;}")
                sb.Append(vbCrLf)

                sb.Append("table.bodyStyle td.header {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sb.Append("}")
                sb.Append(vbCrLf)

                sb.Append("table.bodyStyle td {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt;")
                ' The Office mso-number-format value @ marks cells as text when the HTML is opened
                ' in Excel, so values such as dates keep the form shown.
                sb.Append("mso-number-format:\@;")
                sb.Append(vbCrLf)
                sb.Append("}")


                sb.Append("table.bodyStyle td.total {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt;")
                sb.Append("cellpadding:0;")
                sb.Append("border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:1px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;}")

                ' When printing, the thead section repeats at the top of each page, so the title,
                ' date and column headings appear on every page.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(vbCrLf)

                ' Paragraphs of class break are what start each client's block on a new printed
                ' page.
                sb.Append("p.break { page-break-before: always; }")
                sb.Append(vbCrLf)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbCrLf)
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""10"" border=""0"">")

                ' There are eight columns: four data columns (Client, Payee, Run Date, Amount),
                ' each followed by a spacer. Header cells span all 8, and subtotal labels span
                ' iCols - 2 = 6, so the label, the value cell and one spacer add up to 8.
                Dim iCols As Integer = 8

                sb.Append("<thead>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(iCols.ToString())
                sb.Append(""">")
                sb.Append(MyBase.ReportTitle)
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(iCols.ToString())
                sb.Append(""">")
                sb.Append(Date.Today.ToShortDateString)
                sb.Append("</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("<tr>")
                sb.Append("<th align=""left"">Client</th>")
                sb.Append("<th align=""left"">&nbsp;</th>")
                sb.Append("<th align=""left"">Payee</th>")
                sb.Append("<th align=""left"">&nbsp;</th>")
                sb.Append("<th align=""center"">Run Date</th>")
                sb.Append("<th align=""left"">&nbsp;</th>")
                sb.Append("<th align=""right"">Amount</th>")
                sb.Append("<th align=""left"">&nbsp;</th>")

                sb.Append("</tr>")
                sb.Append("</thead>")

                ' The per-client counters are reset at each change of client, while the batch-wide
                ' counters below keep accumulating over every row.
                Dim iClientItemCount As Integer = 0
                Dim dClientAmountTotal As Decimal = 0

                Dim iItemsTotal As Integer = 0
                Dim dAmountTotal As Decimal = 0

                ' iLocation holds the previous row's ClientID, which is 0 before the first row.
                ' sLocation holds that client's encoded name for the subtotal labels.
                Dim iLocation As Integer = 0
                Dim sLocation As String = ""
                For Each dr As DataRow In mDS.Tables("ACH").Rows
                    ' A subtotal block is written when the ClientID changes, but not before the
                    ' first row, because iLocation is still 0 then. Example: rows for client 5 of
                    ' $10 and $20, then a row for client 7 of $5. At the third row, 5 differs from
                    ' 7, so the block shows an item total of 2 and an amount total of $30.00, ends
                    ' with a page break, and the counters restart for client 7.
                    If iLocation <> iNull(dr("ClientID")) And iLocation > 0 Then
                        sb.Append("<tr>")
                        sb.Append("<td align=""right"" colspan=""")
                        sb.Append((iCols - 2).ToString)
                        sb.Append(""">")
                        sb.Append(sLocation)
                        sb.Append(" Item Total:</td>")
                        sb.Append("<td align=""right"">")
                        sb.Append(iClientItemCount)
                        sb.Append("</td>")
                        sb.Append("<td align=""left"">&nbsp;</td>")
                        sb.Append("</tr>")

                        sb.Append("<tr>")
                        sb.Append("<td align=""right"" colspan=""")
                        sb.Append((iCols - 2).ToString)
                        sb.Append(""">")
                        sb.Append(sLocation)
                        sb.Append(" Amount Total:</td>")
                        sb.Append("<td align=""right"">")
                        sb.Append(FormatCurrency(dClientAmountTotal, 2))
                        sb.Append("</td>")
                        sb.Append("<td align=""left"">&nbsp;</td>")
                        sb.Append("</tr>")
                        sb.Append("<tr>")
                        sb.Append("<td>")
                        sb.Append("<p class=""break"">&nbsp;</p>")
                        sb.Append("</td>")
                        sb.Append("</tr>")

                        dClientAmountTotal = 0
                        iClientItemCount = 0
                    End If

                    ' The tracked client is updated before this row is counted, so the next row's
                    ' comparison and the trailing totals refer to this client.
                    iLocation = iNull(dr("ClientID"))
                    sLocation = System.Net.WebUtility.HtmlEncode(sNull(dr("ClientName")))
                    iClientItemCount += 1
                    dClientAmountTotal += decNull(dr("Amount"))
                    iItemsTotal += 1
                    dAmountTotal += decNull(dr("Amount"))

                    sb.Append("<tr>")
                    sb.Append("<td align=""left"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("ClientName"))))
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">&nbsp;</td>")
                    sb.Append("<td align=""left"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("PayeeName"))))
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">&nbsp;</td>")
                    sb.Append("<td align=""center"">")
                    ' Only the date part is shown; the Run Date column is taken from the
                    ' PostingDate field.
                    sb.Append(CDate(dNull(dr("PostingDate"))).ToShortDateString)
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">&nbsp;</td>")
                    sb.Append("<td align=""right"">")
                    sb.Append(FormatCurrency(decNull(dr("Amount")), 2))
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">&nbsp;</td>")
                    sb.Append("</tr>")
                Next

                ' The last client's totals are written after the loop because no later row
                ' triggers them; in the example above, that is an item total of 1 and $5.00 for
                ' client 7. With no rows at all, both lines are still written, with an empty name,
                ' a count of 0 and a zero amount.
                sb.Append("<tr>")
                sb.Append("<td align=""right"" colspan=""")
                sb.Append((iCols - 2).ToString)
                sb.Append(""">")
                sb.Append(sLocation)
                sb.Append(" Item Total:</td>")
                sb.Append("<td align=""right"">")
                sb.Append(iClientItemCount)
                sb.Append("</td>")
                sb.Append("<td align=""left"">&nbsp;</td>")
                sb.Append("</tr>")

                sb.Append("<tr>")
                sb.Append("<td align=""right"" colspan=""")
                sb.Append((iCols - 2).ToString)
                sb.Append(""">")
                sb.Append(sLocation)
                sb.Append(" Amount Total:</td>")
                sb.Append("<td align=""right"">")
                sb.Append(FormatCurrency(dClientAmountTotal, 2))
                sb.Append("</td>")
                sb.Append("<td align=""left"">&nbsp;</td>")
                sb.Append("</tr>")

                sb.Append("</table>")
                sb.Append(vbCrLf)
                sb.Append("</body></html>")
                mHTML = sb.ToString
            Catch ex As Exception
                ' Any exception while building, such as a missing ACH table or a missing column,
                ' returns False with the message and leaves mHTML unchanged.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(OutgoingACHPendingPaymentReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(OutgoingACHPendingPaymentReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "ACH.Pending Batches")
        End Try
    End Function

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(GetType(OutgoingACHPendingPaymentReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "ACH.Pending Batches", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The procedure call is built as text from the batch ID passed through iNull.
            ' SelectFill then loads it into the ACH table, which is the name RunHTMLReport reads.
            Dim sFrom As String = ""
            Dim lParams = New ArrayList From {
                            BuildParam(OleDb.OleDbType.Integer, "@ClientID", CStr(mACHPendingBatchID), ParameterDirection.Input, 0)
                        }

            Dim prmAry() As OleDb.OleDbParameter = CType(lParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
            mDS = New DataSet

            sFrom = "EXEC [GetPendingOutgoingACHBatchReport] " & iNull(mACHPendingBatchID, 1, True)
            If Not DT.SelectFill(sFrom, "ACH", mDS, erMsg) Then
                Return False
            End If
            ' HTML is built only after a successful fill, and its result becomes this method's
            ' result.
            Return RunHTMLReport(erMsg)

        Catch ex As Exception
            ' There is no inner handler here, so exceptions from building or running the query are
            ' not turned into erMsg. They are logged as a fault and rethrown.
            MethodTimeLogger.Fault(GetType(OutgoingACHPendingPaymentReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(OutgoingACHPendingPaymentReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "ACH.Pending Batches")
        End Try
    End Function

End Class
