' Builds a printable HTML page of CalPay transactions for one client between two dates, optionally
' limited to exceptions. RunReport fills a new DataSet table named "Data" from a stored procedure,
' using the values saved by the constructor, and then calls RunHTMLReport. RunHTMLReport reads
' that table and writes the finished page into the inherited mHTML field. Both methods signal
' failure by returning False with a message in erMsg, so callers must check the result before
' reading mHTML. RunHTMLReport needs mDS to be filled first.
Imports System.Text
Imports System.Reflection
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports CommonObjects

Public Class CalPayReport
    Inherits ReportBase

    ''' <summary>
    ''' Holds the query result. RunReport replaces it on every run, and RunHTMLReport only reads it;
    ''' if it is still Nothing, rendering throws, the Catch handles it, and the method returns
    ''' False.
    ''' </summary>
    Private mDS As DataSet
    Private mClientID As Integer
    ''' <summary>
    ''' Sent to the procedure as its second argument; any filtering to exceptions happens inside the
    ''' procedure, not in this class.
    ''' </summary>
    Private mExceptionsOnly As Boolean
    Private mStartDate As Date
    Private mEndDate As Date

    ''' <summary>
    ''' Only stores the arguments and runs no query, so RunReport must be called before the page
    ''' exists. The client ID goes both to the inherited ClientID and to mClientID, which is the
    ''' copy used to build the procedure call.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ReportName As String, iClientID As Integer, bExceptionsOnly As Boolean, StartDate As Date, EndDate As Date)
        MyBase.New(_cp, Enums.ReportTypes.dOutInvMatrix)
        ReportTitle = ReportName
        ClientID = iClientID
        mClientID = iClientID
        mExceptionsOnly = bExceptionsOnly
        mStartDate = StartDate
        mEndDate = EndDate
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            ' A fixed identifier, independent of the title text passed to the constructor, which
            ' becomes ReportTitle.
            Return "CalPayReport"
        End Get
    End Property

    ''' <summary>
    ''' Renders mDS.Tables("Data") into mHTML. It returns True on success and False with the
    ''' exception text in erMsg if anything throws, such as an absent table or column.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Using _timer = LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution")
            Try
                Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(ReportTitle)
                sb.Append("</title>")
                ' fPrint hides the elements with ids lPrint and lClose, prints the window, and
                ' then shows them again, so those controls do not appear on paper.
                sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                sb.Append("function fPrint()")
                sb.Append("{")
                sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sb.Append(" window.print();")
                sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                sb.Append("}")
                sb.Append("</script> ")
                sb.Append("<style type=""text/css"">")
                sb.Append("table.bodyStyle {")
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
                sb.Append("table.bodyStyle td.headerSec {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt;")
                ' Asks spreadsheet programs that honour this property to treat cell contents as
                ' text, so values such as account numbers keep their leading zeros.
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
                sb.Append("table.bodyStyle a {")
                sb.Append(vbCrLf)
                sb.Append("text-decoration: none;")
                sb.Append(vbCrLf)
                sb.Append("color: black;}")
                sb.Append("table.bodyStyle a:hover {")
                sb.Append(vbCrLf)
                sb.Append("text-decoration: underline;}")
                ' Repeats the thead block at the top of every printed page.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbCrLf)
                sb.Append("</head><body>")
                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbCrLf)
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")
                ' Base count of header columns; the title cell spans all of them so it centres
                ' over the whole table.
                Dim colSpan As Integer = 15
                sb.Append("<thead>")
                sb.Append("<tr><td class=""header"" colspan=""")
                ' Adds one column when the table has AccountNumberOnly, because the Delinquency
                ' Status column appears then. That gives 15 + 1 = 16, matching the 16 th cells
                ' written below; without that column it stays at 15.
                sb.Append((colSpan + IIf(mDS.Tables("Data").Columns.Contains("AccountNumberOnly"), 1, 0)).ToString())
                sb.Append(""">")
                sb.Append(ReportTitle)
                sb.Append("</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("<tr>")
                sb.Append("<th align=""left"" nowrap=""true"">Transaction ID</th>")
                sb.Append("<th align=""center"" nowrap=""true"">Date</th>")
                sb.Append("<th align=""center"" nowrap=""true"">Type</th>")
                sb.Append("<th align=""right"" nowrap=""true"">Amount</th>")
                sb.Append("<th align=""right"" nowrap=""true"">Fee</th>")
                sb.Append("<th align=""right"" nowrap=""true"">Total</th>")
                sb.Append("<th align=""center"" nowrap=""true"">Account Number</th>")
                ' Must test the same column as the per-row check inside the loop, or the header
                ' and data cells fall out of alignment.
                If mDS.Tables("Data").Columns.Contains("AccountNumberOnly") Then
                    sb.Append("<th align=""center"" nowrap=""true"">Delinquency Status</th>")
                End If
                sb.Append("<th align=""center"" nowrap=""true"">Lockbox Code</th>")
                sb.Append("<th align=""left"" nowrap=""true"">Client</th>")
                sb.Append("<th align=""left"" nowrap=""true"">Unit</th>")
                sb.Append("<th align=""left"" nowrap=""true"">Payment By</th>")
                sb.Append("<th align=""center"" nowrap=""true"">CalPay Status</th>")
                sb.Append("<th align=""center"" nowrap=""true"">Posted</th>")
                sb.Append("<th align=""center"" nowrap=""true"">Reversed</th>")
                sb.Append("<th align=""left"" nowrap=""true"">Exception</th>")
                sb.Append("</tr>")
                sb.Append("</thead>")
                ' One table row per data row in query order, with no totals or grouping; an empty
                ' table yields just the header and a blank spacer row.
                For Each r As DataRow In mDS.Tables("Data").Rows
                    sb.Append("<tr>")
                    sb.Append("   <td align=""left"">")
                    ' Text fields go through sNull and then HtmlEncode, so characters such as < or
                    ' & in the data show literally instead of being read as markup.
                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("TransactionID"))))
                    sb.Append("</td>")
                    sb.Append("   <td align=""center"" nowrap=""true"">")
                    ' Formats with a one-letter AM/PM marker and lowercases the result, so a time
                    ' of 2:07 PM is shown as 2:07p.
                    sb.Append(Format(dNull(r("TransactionDate")), "M/d/yy h:mmt").ToLower)
                    sb.Append("</td>")
                    sb.Append("   <td align=""center"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("TransactionType"))))
                    sb.Append("</td>")
                    sb.Append("   <td align=""right"">")
                    ' FormatCurrency uses the current culture's currency symbol and decimal rules.
                    sb.Append(FormatCurrency(decNull(r("Amount"))))
                    sb.Append("</td>")
                    sb.Append("   <td align=""right"">")
                    sb.Append(FormatCurrency(decNull(r("Fee"))))
                    sb.Append("</td>")
                    sb.Append("   <td align=""right"">")
                    sb.Append(FormatCurrency(decNull(r("TotalAmount"))))
                    sb.Append("</td>")
                    ' When AccountNumberOnly exists, two cells (account number and delinquency
                    ' status) replace the single AccountNumber cell; the DelinquencyStatus column
                    ' is assumed to come with it.
                    If r.Table.Columns.Contains("AccountNumberOnly") Then
                        sb.Append("   <td align=""center"">")
                        sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("AccountNumberOnly"))))
                        sb.Append("</td>")

                        sb.Append("   <td align=""center"">")
                        sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("DelinquencyStatus"))))
                        sb.Append("</td>")
                    Else
                        sb.Append("   <td align=""center"">")
                        sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("AccountNumber"))))
                        sb.Append("</td>")
                    End If
                    sb.Append("   <td align=""center"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("LockboxCode"))))
                    sb.Append("</td>")
                    sb.Append("   <td align=""left"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("ClientName"))))
                    sb.Append("</td>")
                    sb.Append("   <td align=""left"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("UnitAddress"))))
                    sb.Append("</td>")
                    sb.Append("   <td align=""left"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("Name"))))
                    sb.Append("</td>")
                    sb.Append("   <td align=""center"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("ProviderStatus"))))
                    sb.Append("</td>")
                    sb.Append("   <td align=""center"">")
                    ' True shows a plain YES and False shows a bold NO, so unposted rows stand
                    ' out. The same pattern is used for Reversed.
                    sb.Append(IIf(bNull(r("Posted")), "YES", "<b>NO</b>"))
                    sb.Append("</td>")
                    sb.Append("   <td align=""center"">")
                    sb.Append(IIf(bNull(r("Reversed")), "YES", "<b>NO</b>"))
                    sb.Append("</td>")
                    sb.Append("   <td align=""left"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("Exception"))))
                    sb.Append("</td>")
                    sb.Append("</tr>")
                Next
                sb.Append("<tr><td>&nbsp;</td></tr>")
                ' Closes the inner table and its enclosing cell and row; the next line closes the
                ' outer layout table.
                sb.Append("</td></tr></table>")
                sb.Append("</table>")
                sb.Append(vbCrLf)
                sb.Append("</body></html>")
                ' The page is kept in the inherited mHTML rather than returned; the Boolean result
                ' only tells the caller whether it is valid.
                mHTML = sb.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Using
    End Function

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Using _timer = LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution")
            Try
                mDS = New DataSet
                ' Builds the procedure call by string concatenation in the order client,
                ' exceptions flag, start date, end date, which must match the procedure's
                ' parameter order. If the fill fails, the method returns at once and nothing is
                ' rendered.
                If Not DT.SelectFill("EXEC CPG_CalPayReport " & iNull(mClientID, 1) & ", " & bNull(mExceptionsOnly, 1) & ", " & dNull(mStartDate, 1) & ", " & dNull(mEndDate, 1), "Data", mDS, erMsg) Then Return False

                ' Rendering runs only after a successful fill, so mDS is ready when RunHTMLReport
                ' reads it.
                If Not RunHTMLReport(erMsg) Then Return False

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Using
    End Function

End Class
