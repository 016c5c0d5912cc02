' Builds a printable HTML preview of a billing record's transaction items, one row per item with
' lot, account number, address, owner, description and amount, followed by a grand total.
' RunReport first has the BillingRecord load its transaction items and then calls RunHTMLReport.
' RunHTMLReport reads mBR.TransactionItems directly and writes the page into the base class field
' mHTML. The header shows the client name, the report title and the next post date given to the
' constructor. Rendering errors come back as False with the message in erMsg, while loading errors
' are logged and rethrown.
Imports CommonClasses
Imports Common_Objects
Imports AlmeVo
Imports System.Text
Imports LoggingService

Public Class BRPreviewReport
    Inherits ReportBase

    ''' <summary>
    ''' Source of the transaction items. RunReport must load them before RunHTMLReport walks them.
    ''' </summary>
    Private mBR As BillingRecord
    ''' <summary>
    ''' Shown in the third header row as a short date.
    ''' </summary>
    Private mNextPostDate As Date

    ''' <summary>
    ''' Registers the preview report type with ReportBase. It also stores the title and client name
    ''' used for the page title and the header rows.
    ''' </summary>
    Sub New(ByVal _cp As CaliberData.ConnectionParameters, br As BillingRecord, ByVal sReportName As String, sClientName As String,
            dNextPostDate As Date)
        MyBase.New(_cp, Enums.ReportTypes.miscBRPreviewReport)
        Me.mBR = br
        MyBase.ReportTitle = sReportName
        MyBase.ClientName = sClientName
        mNextPostDate = dNextPostDate
    End Sub

    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "BRPreviewReport"
        End Get
    End Property

    ''' <summary>
    ''' Writes the six-column preview plus a total row into mHTML. Any exception raised while
    ''' building the page is caught by the inner handler and reported as erMsg with a False result.
    ''' The Finally logs the elapsed time on every path.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try
                Dim sHTML As StringBuilder
                sHTML = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" " & _
                        """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sHTML.Append("<head><title>")
                sHTML.Append(System.Net.WebUtility.HtmlEncode(MyBase.ReportTitle))
                sHTML.Append("</title>")
                ' Uses the same print helper as the items report: lPrint and lClose are hidden
                ' while window.print runs and shown again afterwards.
                sHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                sHTML.Append("function fPrint()")
                sHTML.Append("{")
                sHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sHTML.Append(" window.print();")
                sHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
                sHTML.Append("}")
                sHTML.Append("</script> </head><body>")
                sHTML.Append("<style type=""text/css"">")
                sHTML.Append("table.bodyStyle {")
                sHTML.Append(vbCrLf)
                sHTML.Append("background-color: white;")
                sHTML.Append(vbCrLf)
                sHTML.Append("cellpadding:0;cellspacing:0;")
                sHTML.Append("}")
                sHTML.Append(vbCrLf)
                sHTML.Append("table.bodyStyle th {")
                sHTML.Append(vbCrLf)
                sHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sHTML.Append("cellpadding:0;cellspacing:0;")
                sHTML.Append("border-style:groove;")
                sHTML.Append(vbCrLf)
                sHTML.Append("border-bottom-width:2px;")
                sHTML.Append(vbCrLf)
                sHTML.Append("border-top-width:0px;")
                sHTML.Append(vbCrLf)
                sHTML.Append("border-right-width:0px;")
                sHTML.Append(vbCrLf)
                sHTML.Append("border-left-width:0px;}")
                sHTML.Append(vbCrLf)
                sHTML.Append("table.bodyStyle td.header {")
                sHTML.Append(vbCrLf)
                sHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sHTML.Append("}")
                sHTML.Append(vbCrLf)
                sHTML.Append("table.bodyStyle td {")
                sHTML.Append(vbCrLf)
                sHTML.Append("font-family:Arial;font-size:8pt;")
                sHTML.Append("mso-number-format:\@;")
                sHTML.Append(vbCrLf)
                sHTML.Append("}")
                sHTML.Append("table.bodyStyle td.total {")
                sHTML.Append(vbCrLf)
                sHTML.Append("font-family:Arial;font-size:8pt;")
                sHTML.Append("cellpadding:0;")
                sHTML.Append("border-style:groove;")
                sHTML.Append(vbCrLf)
                sHTML.Append("border-bottom-width:0px;")
                sHTML.Append(vbCrLf)
                sHTML.Append("border-top-width:1px;")
                sHTML.Append(vbCrLf)
                sHTML.Append("border-right-width:0px;")
                sHTML.Append(vbCrLf)
                sHTML.Append("border-left-width:0px;}")
                sHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sHTML.Append("</style>")
                sHTML.Append(vbCrLf)

                sHTML.Append("<table width = ""100%"" border = ""0"">")
                sHTML.Append(vbCrLf)
                sHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                ' This is the colspan used for the title rows and the total label. Every CalcType
                ' gives 6, one per table column. For example, CalcType 0 or -2 makes the Total
                ' label span 5 columns.
                Dim iHeadersCount As Integer = 6

                sHTML.Append("<tr><td class=""header"" colspan=""" & iHeadersCount.ToString & """>" & System.Net.WebUtility.HtmlEncode(MyBase.ClientName) & "</td></tr>")
                sHTML.Append("<tr><td class=""header"" colspan=""" & iHeadersCount.ToString & """>" & System.Net.WebUtility.HtmlEncode(MyBase.ReportTitle) & "</td></tr>")
                ' ToShortDateString uses the current culture's short date pattern, so the format
                ' of this row depends on the machine running the report.
                sHTML.Append("<tr><td class=""header"" colspan=""" & iHeadersCount.ToString & """>Next Post Date: " & mNextPostDate.ToShortDateString & "</td></tr>")

                'spacer
                sHTML.Append("<tr><td>&nbsp;</td></tr>")

                sHTML.Append("<tr>")
                sHTML.Append("<th align=""left"">Lot/Unit</th>")
                sHTML.Append("<th align=""left"">Account Number</th>")
                sHTML.Append("<th align=""left"">Address</th>")
                sHTML.Append("<th align=""left"">Owner</th>")
                sHTML.Append("<th align=""left"">Description</th>")
                sHTML.Append("<th align=""right"">Amount</th>")
                sHTML.Append("</tr>")

                ' Accumulates the amounts as a Decimal. For example, items of 100.00 and 25.50 end
                ' at 125.50.
                Dim dTotal As Decimal = New Decimal(0)

                ' Iterates the items loaded by RunReport. With no items, only the headers and a
                ' Total of zero are written.
                For Each btr As BillingTransactionRecord In mBR.TransactionItems

                    sHTML.Append("<tr>")
                    sHTML.Append("<td align=""left"">")
                    ' Convert.ToString turns a Nothing value into an empty string, so a missing
                    ' field gives an empty cell. Encoding keeps characters such as < or & from
                    ' breaking the markup.
                    sHTML.Append(System.Net.WebUtility.HtmlEncode(Convert.ToString(btr.LotNumber)))
                    sHTML.Append("</td>")
                    sHTML.Append("<td align=""left"">")
                    sHTML.Append(System.Net.WebUtility.HtmlEncode(Convert.ToString(btr.UnitAccountNumber)))
                    sHTML.Append("</td>")
                    sHTML.Append("<td align=""left"">")
                    sHTML.Append(System.Net.WebUtility.HtmlEncode(Convert.ToString(btr.UnitAddress)))
                    sHTML.Append("</td>")
                    sHTML.Append("<td align=""left"">")
                    sHTML.Append(System.Net.WebUtility.HtmlEncode(Convert.ToString(btr.OwnerName)))
                    sHTML.Append("</td>")
                    sHTML.Append("<td align=""left"">")
                    sHTML.Append(System.Net.WebUtility.HtmlEncode(Convert.ToString(btr.Description)))
                    sHTML.Append("</td>")
                    sHTML.Append("<td align=""right"">")
                    ' FormatCurrency follows the current regional settings for symbol and
                    ' separators, for example showing 25.5 as 25.50 with the local currency sign.
                    ' Unlike the text columns, it is not HTML-encoded.
                    sHTML.Append(FormatCurrency(btr.Amount))
                    sHTML.Append("</td>")

                    ' The total is the plain sum of the amounts in the rows above it.
                    dTotal = dTotal + btr.Amount
                    sHTML.Append("</tr>")

                Next

                sHTML.Append("<tr>")
                ' Subtracting one leaves a single cell after the label, which places the total
                ' under the Amount column. If columns are added or removed, iHeadersCount must
                ' change with them.
                sHTML.Append("<td colspan=""" & iHeadersCount - 1 & """ align=""right""><b>Total:</b></td>")
                sHTML.Append("<td align=""right""><b>" & FormatCurrency(dTotal) & "</b></td>")
                sHTML.Append("</tr>")

                sHTML.Append("</td></tr></table>")


                sHTML.Append("</table>")
                sHTML.Append(vbCrLf)
                sHTML.Append("</body></html>")

                ' mHTML is assigned only on success. On failure it keeps its earlier value.
                MyBase.mHTML = sHTML.ToString()
                Return True
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Catch exLog As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), exLog)
            Throw
        Finally
            stopwatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Loads the record's transaction items and renders them. Unlike in RunHTMLReport, exceptions
    ''' here, such as one from LoadTransactionItems, are logged as faults and rethrown rather than
    ''' returned as False.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)

        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()


        Try

            ' Must run before RunHTMLReport, which reads mBR.TransactionItems without loading them
            ' itself.
            mBR.LoadTransactionItems(True)

            Return Me.RunHTMLReport(erMsg)

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class
