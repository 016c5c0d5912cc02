' Builds a printable landscape HTML report of one pending ACH batch, grouped by client with
' per-client item and amount subtotals. RunReport is the entry point: it fills the shared DataSet
' field from the GetPendingACHBatchReport stored procedure and optionally masks the bank columns.
' It then calls RunHTMLReport, which walks that DataSet and writes the finished page into the
' inherited mHTML field. RunHTMLReport depends on RunReport having filled mDS first. Both methods
' log their entry, any fault, and their elapsed time under the same "ACH.Pending Batches" label.
Imports CommonClasses.Globals
Imports System.Data.OleDb
Imports AlmeVo
Imports LoggingService

''' <summary>
''' One report per pending batch: the constructor fixes the batch, title and masking choice, and
''' later runs read only these fields.
''' </summary>
Public Class ACHPendingPaymentReport

    Inherits CommonClasses.ReportBase
    Dim mACHPendingBatchID As Integer = 0
    ''' <summary>
    ''' Filled by RunReport and read by RunHTMLReport; it stays Nothing until RunReport has run.
    ''' </summary>
    Dim mDS As DataSet
    ''' <summary>
    ''' When False, RunReport overwrites routing and bank account numbers before any HTML is built.
    ''' </summary>
    Dim mViewAcctNumbers As Boolean = False

    Sub New(ByVal _cp As CaliberData.ConnectionParameters, _
            iAchPendingBatchID As Integer, _
            sReportTitle As String, _
            bViewAccountNumbers As Boolean)

        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ACHPendingPaymentReport)

        mACHPendingBatchID = iAchPendingBatchID
        ReportTitle = sReportTitle
        ' Landscape fits the 22-column table (11 data columns, each followed by a spacer column).
        Landscape = True
        mViewAcctNumbers = bViewAccountNumbers

    End Sub

    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "ACHPendingPaymentReport"
        End Get
    End Property

    ''' <summary>
    ''' Streams the whole page into one StringBuilder and assigns it to mHTML only at the end, so a
    ''' failure partway leaves mHTML unchanged.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "ACH.Pending Batches", True)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' The inner Try turns any error while building, including a Nothing mDS when RunReport
            ' has not run, into a False result with the message in erMsg. Such errors therefore
            ' never reach the outer Fault-and-rethrow path.
            Try
                'Startup the HTML String
                Dim strHTML As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                strHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                strHTML.Append("<head><title>" & ReportTitle & "</title>")
                ' fPrint hides the elements with ids lPrint and lClose while window.print runs,
                ' then shows them again, so those controls stay off the printed page.
                strHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                strHTML.Append("function fPrint()")
                strHTML.Append("{")
                strHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                strHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
                strHTML.Append(" window.print();")
                strHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
                strHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
                strHTML.Append("}")
                strHTML.Append("</script> </head><body>")
                strHTML.Append("<style type=""text/css"">")
                strHTML.Append("table.bodyStyle {")
                strHTML.Append(vbCrLf)
                strHTML.Append("page-break-after:auto; ")
                strHTML.Append(vbCrLf)
                strHTML.Append("background-color: white;")
                strHTML.Append(vbCrLf)
                strHTML.Append("cellpadding:0;cellspacing:0;")
                strHTML.Append("}")
                strHTML.Append(vbCrLf)
                strHTML.Append("table.bodyStyle th {")
                strHTML.Append(vbCrLf)
                strHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                strHTML.Append("cellpadding:0;cellspacing:0;")
                strHTML.Append("border-style:groove;")
                strHTML.Append(vbCrLf)
                strHTML.Append("border-bottom-width:2px;")
                strHTML.Append(vbCrLf)
                strHTML.Append("border-top-width:0px;")
                strHTML.Append(vbCrLf)
                strHTML.Append("border-right-width:0px;")
                strHTML.Append(vbCrLf)
                strHTML.Append("border-left-width:0px;}")
                strHTML.Append(vbCrLf)
                strHTML.Append("table.bodyStyle td.header {")
                strHTML.Append(vbCrLf)
                strHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                strHTML.Append("}")
                strHTML.Append(vbCrLf)
                strHTML.Append("table.bodyStyle td {")
                strHTML.Append(vbCrLf)
                strHTML.Append("font-family:Arial;font-size:8pt;")
                ' Excel's text format keeps numbers such as account and routing numbers from being
                ' converted, for example losing leading zeros, when the page is opened in Excel.
                strHTML.Append("mso-number-format:\@;")
                strHTML.Append(vbCrLf)
                strHTML.Append("}")
                strHTML.Append("table.bodyStyle td.total {")
                strHTML.Append(vbCrLf)
                strHTML.Append("font-family:Arial;font-size:8pt;")
                strHTML.Append("cellpadding:0;")
                strHTML.Append("border-style:groove;")
                strHTML.Append(vbCrLf)
                strHTML.Append("border-bottom-width:0px;")
                strHTML.Append(vbCrLf)
                strHTML.Append("border-top-width:1px;")
                strHTML.Append(vbCrLf)
                strHTML.Append("border-right-width:0px;")
                strHTML.Append(vbCrLf)
                strHTML.Append("border-left-width:0px;}")

                ' Under print, the thead rows (title, date and column headings) repeat at the top
                ' of every printed page.
                strHTML.Append("@media print {")
                strHTML.Append("thead {display: table-header-group;}")
                strHTML.Append("}")

                strHTML.Append(vbCrLf)
                ' Used after each client's subtotals, so every client after the first starts on a
                ' new printed page.
                strHTML.Append("p.break { page-break-before: always; }")
                strHTML.Append(vbCrLf)
                strHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                strHTML.Append("</style>")
                strHTML.Append(vbCrLf)
                strHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""10"" border=""0"">")
                ' Must match the header cells emitted below: 11 headings plus 11 spacers give 22.
                ' Subtotal rows rely on it as colspan 20, plus an amount cell and a spacer, which
                ' also makes 22.
                Dim iColCount As Integer = 22
                strHTML.Append("<thead>")
                strHTML.Append("<tr><td class=""header"" colspan=""" & iColCount.ToString & """>" & ReportTitle & "</td></tr>")
                ' The date shown is the day the report is built, not a date taken from the batch.
                strHTML.Append("<tr><td class=""header"" colspan=""" & iColCount.ToString & """>" & Date.Today.ToShortDateString & "</td></tr>")
                strHTML.Append("<tr><td>&nbsp;</td></tr>")
                strHTML.Append("<tr>")
                strHTML.Append("<th align=""left"">Client</th>")
                strHTML.Append("<th align=""left"">&nbsp;</th>")
                strHTML.Append("<th align=""left"">Account #</th>")
                strHTML.Append("<th align=""left"">&nbsp;</th>")
                strHTML.Append("<th align=""left"">Prior Account #</th>")
                strHTML.Append("<th align=""left"">&nbsp;</th>")
                strHTML.Append("<th align=""left"">Lot #</th>")
                strHTML.Append("<th align=""left"">&nbsp;</th>")
                strHTML.Append("<th align=""left"">Unit #</th>")
                strHTML.Append("<th align=""left"">&nbsp;</th>")
                strHTML.Append("<th align=""left"">Owner</th>")
                strHTML.Append("<th align=""left"">&nbsp;</th>")
                strHTML.Append("<th align=""left"">Unit Address</th>")
                strHTML.Append("<th align=""left"">&nbsp;</th>")
                strHTML.Append("<th align=""left"">Routing #</th>")
                strHTML.Append("<th align=""left"">&nbsp;</th>")
                strHTML.Append("<th align=""left"">Bank Account #</th>")
                strHTML.Append("<th align=""left"">&nbsp;</th>")
                strHTML.Append("<th align=""center"">Run Date</th>")
                strHTML.Append("<th align=""left"">&nbsp;</th>")
                strHTML.Append("<th align=""right"">Amount</th>")
                strHTML.Append("<th align=""left"">&nbsp;</th>")
                strHTML.Append("</tr>")
                strHTML.Append("</thead>")

                ' itemsCnt and totalAmount hold the current client's subtotal and are reset at
                ' each client change. The gt counters keep accumulating across all rows.
                Dim itemsCnt As Integer = 0
                Dim totalAmount As Decimal = 0
                Dim gtItemsCnt As Integer = 0
                Dim gtTotalAmount As Decimal = 0
                Dim previousClientID As Integer = 0
                Dim previousClientName As String = ""

                'loop through data from the GetPendingACHBatchReport stored procedure
                For Each row As DataRow In mDS.Tables("ACH").Rows

                    ' Prints the previous client's subtotals when the ClientID changes. The > 0
                    ' test skips this on the first row, because previousClientID starts at 0.
                    ' Example: rows A(5) 10.00, A(5) 20.00, B(7) 5.00. The third row prints "A
                    ' Item Total: 2" and "A Amount Total: $30.00", then a page break, then resets
                    ' both counters. The last client's totals are printed after the loop.
                    If previousClientID <> xNullFunctions.iNull(row.Item("ClientID"), 0, True) And previousClientID > 0 Then

                        'print the client's item total
                        strHTML.Append("<tr>")
                        strHTML.Append("<td align=""right"" colspan=""" & (iColCount - 2).ToString & """>" & System.Net.WebUtility.HtmlEncode(previousClientName) & " Item Total:</td>")
                        strHTML.Append("<td align=""right"">" & itemsCnt.ToString & "</td>")
                        strHTML.Append("<td align=""left"">&nbsp;</td>")
                        strHTML.Append("</tr>")
                        'print the client's amount total
                        strHTML.Append("<tr>")
                        strHTML.Append("<td align=""right"" colspan=""" & (iColCount - 2).ToString & """>" & System.Net.WebUtility.HtmlEncode(previousClientName) & " Amount Total:</td>")
                        strHTML.Append("<td align=""right"">" & FormatCurrency(totalAmount, 2) & "</td>")
                        strHTML.Append("<td align=""left"">&nbsp;</td>")
                        strHTML.Append("</tr>")
                        strHTML.Append("<tr>")
                        strHTML.Append("<td>")
                        strHTML.Append("<p class=""break"">&nbsp;</p>")
                        strHTML.Append("</td>")
                        strHTML.Append("</tr>")
                        totalAmount = 0
                        itemsCnt = 0
                    End If

                    ' Recorded after the break check, so the check above always compares against
                    ' the client of the row before.
                    previousClientID = xNullFunctions.iNull(row.Item("ClientID"), 0, True)
                    previousClientName = xNullFunctions.sNull(row.Item("ClientName"), 0, True)

                    itemsCnt = itemsCnt + 1
                    ' The amount is read again here, for the grand total and for the displayed
                    ' cell, rather than stored once.
                    totalAmount += xNullFunctions.decNull(row.Item("Amount"), 0, True, Nothing)

                    gtItemsCnt = gtItemsCnt + 1
                    gtTotalAmount += xNullFunctions.decNull(row.Item("Amount"), 0, True, Nothing)

                    strHTML.Append("<tr>")
                    strHTML.Append("<td align=""left"">" & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row.Item("ClientName"), 0, True)) & "</td>")
                    strHTML.Append("<td align=""left"">&nbsp;</td>")
                    strHTML.Append("<td align=""left"">" & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row.Item("AccountNumber"), 0, True)) & "</td>")
                    strHTML.Append("<td align=""left"">&nbsp;</td>")
                    strHTML.Append("<td align=""left"">" & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row.Item("PriorAccountNumber"), 0, True)) & "</td>")
                    strHTML.Append("<td align=""left"">&nbsp;</td>")
                    strHTML.Append("<td align=""left"">" & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row.Item("LotNumber"), 0, True)) & "</td>")
                    strHTML.Append("<td align=""left"">&nbsp;</td>")
                    strHTML.Append("<td align=""left"">" & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row.Item("UnitNumber"), 0, True)) & "</td>")
                    strHTML.Append("<td align=""left"">&nbsp;</td>")
                    strHTML.Append("<td align=""left"">" & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row.Item("DisplayName"), 0, True)) & "</td>")
                    strHTML.Append("<td align=""left"">&nbsp;</td>")
                    strHTML.Append("<td align=""left"">" & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row.Item("Address1"), 0, True)) & "</td>")
                    strHTML.Append("<td align=""left"">&nbsp;</td>")
                    ' Routing and bank account numbers are always passed through DECRYPT64 before
                    ' display. This is why RunReport stores its mask through ENCRYPT64 and does
                    ' not write plain asterisks.
                    strHTML.Append("<td align=""left"">" & System.Net.WebUtility.HtmlEncode(SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(row.Item("RoutingNumber"), 0, True))) & "</td>")
                    strHTML.Append("<td align=""left"">&nbsp;</td>")
                    strHTML.Append("<td align=""left"">" & System.Net.WebUtility.HtmlEncode(SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(row.Item("BankAccountNumber"), 0, True))) & "</td>")
                    strHTML.Append("<td align=""left"">&nbsp;</td>")
                    ' Dates and, below, currency are formatted with the current culture's short
                    ' date and currency settings.
                    strHTML.Append("<td align=""center"">" & CDate(xNullFunctions.dNull(row.Item("PostingDate"), 0, True)).ToShortDateString & "</td>")
                    strHTML.Append("<td align=""left"">&nbsp;</td>")
                    strHTML.Append("<td align=""right"">" & FormatCurrency(xNullFunctions.decNull(row.Item("Amount"), 0, True, Nothing), 2) & "</td>")
                    strHTML.Append("<td align=""left"">&nbsp;</td>")
                    strHTML.Append("</tr>")


                Next
                'print the client's item total
                strHTML.Append("<tr>")
                strHTML.Append("<td align=""right"" colspan=""" & (iColCount - 2).ToString & """>" & System.Net.WebUtility.HtmlEncode(previousClientName) & " Item Total:</td>")
                strHTML.Append("<td align=""right"">" & itemsCnt.ToString & "</td>")
                strHTML.Append("<td align=""left"">&nbsp;</td>")
                strHTML.Append("</tr>")
                'print the client's amount total
                strHTML.Append("<tr>")
                strHTML.Append("<td align=""right"" colspan=""" & (iColCount - 2).ToString & """>" & System.Net.WebUtility.HtmlEncode(previousClientName) & " Amount Total:</td>")
                strHTML.Append("<td align=""right"">" & FormatCurrency(totalAmount, 2) & "</td>")
                strHTML.Append("<td align=""left"">&nbsp;</td>")
                strHTML.Append("</tr>")

                strHTML.Append("</table>")
                strHTML.Append(vbCrLf)
                strHTML.Append("</body></html>")
                ' The page is only published to mHTML after the whole document has been built
                ' without error.
                mHTML = strHTML.ToString

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            ' Reached only when the inner Try completed, so True means mHTML now holds the full
            ' page.
            Return True
        Catch faultEx As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), faultEx)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "ACH.Pending Batches")
        End Try
    End Function


    ''' <summary>
    ''' Fetches the batch, applies masking, then hands off to RunHTMLReport. The result is False if
    ''' the fill fails, with erMsg set by SelectFill, or if the HTML build fails.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "ACH.Pending Batches", True)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            Dim prmArray As New ArrayList
            Dim sSQL As String = ""
            prmArray.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, "@ClientID", CStr(mACHPendingBatchID), ParameterDirection.Input, 0))
            Dim iprmArray() As OleDbParameter = prmArray.ToArray(GetType(OleDbParameter))
            ' A fresh DataSet on each run, so repeated runs do not pile rows into the ACH table.
            mDS = New DataSet
            ' The batch ID is written into the EXEC text, and this string is what SelectFill runs
            ' to load the ACH table.
            sSQL = "EXEC [GetPendingACHBatchReport] " & xNullFunctions.iNull(mACHPendingBatchID, 1, True)

            'Fill the dataset with the pending ACH batch
            If Not DT.SelectFill(sSQL, "ACH", mDS, erMsg) Then
                Return False
            End If

            ' Masking changes the rows in mDS itself before RunHTMLReport reads them, so both the
            ' HTML and the DataSet hold the masked values afterward.
            If Not mViewAcctNumbers Then
                ' Encrypted once and reused for every row, so each masked cell holds the same
                ' value and goes through the same DECRYPT64 call in RunHTMLReport as a real number
                ' would.
                Dim encDots As String = SharedObjects.Functions.ENCRYPT64("***")
                'Mask the bank account and routing numbers
                For Each row As DataRow In mDS.Tables("ACH").Rows
                    row.Item("BankAccountNumber") = encDots
                    row.Item("RoutingNumber") = encDots
                Next
            End If

            ' The HTML build's own True/False and erMsg become this method's result.
            Return RunHTMLReport(erMsg)
        Catch faultEx As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), faultEx)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "ACH.Pending Batches")
        End Try
    End Function

End Class
