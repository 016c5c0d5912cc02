' Builds an HTML report of maintenance-company invoices for a date range, grouped by client with a
' subtotal per client and a grand total. The constructor stores the title and date range.
' RunReport then fills mDS from a stored procedure using those two dates and calls RunHTMLReport,
' which walks the first table of that dataset and leaves the finished markup in mHTML.
' RunHTMLReport must run after the fill: with mDS still Nothing it hits its catch block and
' returns False. Both methods signal failure by returning False with the message in erMsg.
Imports CaliberData
Imports CommonClasses
Imports CommonObjects
Imports ControlsLib
Imports DataCore
Imports AlmeVo
Imports LoggingService
Imports SharedObjects
Imports StaticObjects
Imports System.Data.OleDb
Imports System.Text

Public Class MaintenanceCompanyInvoiceReport

   Inherits ReportBase

   ''' <summary>
   ''' Holds the stored procedure's result. Only Tables(0) is read, and its rows are expected to
   ''' arrive ordered by ClientID for the grouping to work.
   ''' </summary>
   Private mDS As DataSet
   Private mStartDate As Date
   Private mEndDate As Date

   ''' <summary>
   ''' sReportName becomes ReportTitle, which is used both for the HTML title element and for the
   ''' first header row of the table.
   ''' </summary>
   Public Sub New(_cp As ConnectionParameters, ByVal sReportName As String, ByVal dStartDate As Date, ByVal dEndDate As Date)
      MyBase.New(_cp, Enums.ReportTypes.MaintenanceCompanyInvoiceReport)
      ReportTitle = sReportName
      mStartDate = dStartDate
      mEndDate = dEndDate

   End Sub

   ''' <summary>
   ''' Fixed name, independent of the title passed to the constructor.
   ''' </summary>
   Public Overrides ReadOnly Property ReportName() As String
      Get
         Return "MaintenaneCompanyInvoiceReport"
      End Get
   End Property

   ''' <summary>
   ''' Runs the data fill and then the HTML build; returns True only when both succeed.
   ''' </summary>
   Public Overloads Overrides Function RunReport(ByRef erMsg As String) As Boolean
      Using MethodTimer As New TimeLogger(method:=System.Reflection.MethodBase.GetCurrentMethod(), sessionID:="Shared.Report Execution")
         Try
            ' A fresh DataSet on every run, so Tables(0) always holds this run's "Invoices" result
            ' and never a table left over from an earlier call.
            mDS = New DataSet
            ' The ArrayList is turned into a typed OleDbParameter array through ToArray(Type),
            ' giving the two date parameters in start, end order.
            Dim sp As OleDbParameter() = New ArrayList From
                   {
                      BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate"),
                      BuildParam.BuildParam(OleDbType.Date, mEndDate, "@EndDate")
                   }.ToArray(GetType(OleDbParameter))



            ' On a False result no HTML is built, and erMsg keeps whatever the fill put there.
            If Not DT.ExecuteSPFill("[LoadMaintenanceCoInvoiceReportData]", sp, "Invoices", mDS, erMsg) Then
               Return False
            End If

            ' now run the HTML Report as an HTML String
            If Not RunHTMLReport(erMsg) Then Return False

         Catch ex As Exception
            ' Any exception from the parameter build, the fill or the HTML step becomes a False
            ' return with the exception text.
            erMsg = ex.Message
            Return False
         End Try

         Return True
      End Using
   End Function

   ''' <summary>
   ''' Writes the whole page into one StringBuilder: doctype, style rules, title and range rows,
   ''' column headings, one row per invoice, then subtotal and grand total rows, all inside a table
   ''' nested in an outer full-width table.
   ''' </summary>
   Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

      Using MethodTimer As New TimeLogger(method:=System.Reflection.MethodBase.GetCurrentMethod(), sessionID:="Shared.Report Execution")
         Try

            Dim sb As New StringBuilder
            sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">") ' Standard for valid XHTML

            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sb.Append("<head><title>")
            sb.Append(ReportTitle)
            sb.Append("</title>")
            sb.Append("</head><body>")

            ' The style block is written inside the body, after the head has been closed; the
            ' classes it defines (header, total, NoLine and others) are referenced by the rows
            ' below.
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
            sb.Append("table.bodyStyle th.NoLine {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
            sb.Append("cellpadding:0;cellspacing:0;")
            sb.Append("border-style:groove;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:0px;")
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
            sb.Append("mso-number-format:\@;") ' added this so Excel would see a number like 123-45-6789 as text not a date
            sb.Append(vbCrLf)
            sb.Append("}")
            sb.Append(vbCrLf)
            sb.Append("table.bodyStyle td.bold {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
            sb.Append("}")
            sb.Append(vbCrLf)
            sb.Append("table.bodyStyle td.total {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("border-style:groove;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:2px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:0px;}")
            sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
            sb.Append("</style>")
            sb.Append(vbCrLf)

            sb.Append("<table width = ""100%"" border = ""0"">")
            sb.Append(vbCrLf)
            ' Every later row goes into this inner table with class bodyStyle, so the td and th
            ' rules above apply to them.
            sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")           ' start of header area

            ' Six matches the six heading cells below. Title rows span all six, and each total row
            ' spans columns - 1 = 5 cells for its label, leaving the sixth for the amount.
            Dim columns As Integer = 6

            sb.Append("<tr><td colspan=""")
            sb.Append(columns.ToString)
            sb.Append(""" class=""header"">")
            sb.Append(ReportTitle)
            sb.Append("</td></tr>")
            sb.Append("<tr><td colspan=""")
            sb.Append(columns.ToString)
            sb.Append(""" class=""header"">")
            sb.Append(mStartDate.ToShortDateString)
            sb.Append(" - ")
            sb.Append(mEndDate.ToShortDateString)
            sb.Append("</td></tr>")

            sb.Append("<tr><td>&nbsp;</td></tr>")
            sb.Append(vbCrLf)

            sb.Append("<tr>")
            sb.Append(vbCrLf)
            sb.Append("<th align=""left"">Client</th>")
            sb.Append(vbCrLf)
            sb.Append("<th align=""left"">Payee</th>")
            sb.Append(vbCrLf)
            sb.Append("<th align=""left"">Owner Billable </th>")
            sb.Append(vbCrLf)
            sb.Append("<th align=""left"">Invoice #</th>")
            sb.Append(vbCrLf)
            sb.Append("<th align=""left"">Invoice Date</th>")
            sb.Append(vbCrLf)
            sb.Append("<th align=""right"">Amount</th>")
            sb.Append(vbCrLf)
            sb.Append("</tr>")
            sb.Append(vbCrLf)


            ' curID starts at 0 as a "no client yet" marker. A change in ClientID between rows
            ' closes the previous group, so a client whose rows are not contiguous would get more
            ' than one subtotal row.
            Dim curID As Integer = 0
            Dim dClientSubTotal As Decimal = 0
            Dim dGrandTotal As Decimal = 0
            Dim sClientName = ""
            For Each row As DataRow In mDS.Tables(0).Rows
               If curID <> iNull(row("ClientID")) Then
                  'start of new Client - print totals from previous section (if they exist)
                  If curID > 0 Then
                     sb.Append("<tr>")
                     sb.Append(vbCrLf)
                     sb.Append("<td class=""total"" align=""right"" colspan=""")
                     sb.Append(columns - 1)
                     sb.Append(""">" + "<b>" + sClientName + " Total:</b></td>")
                     sb.Append(vbCrLf)
                     sb.Append("<td class=""total"" align=""right"">" + "<b>" + FormatCurrency(dClientSubTotal) + "</b></td>")
                     sb.Append(vbCrLf)
                     sb.Append("</tr>")
                     sb.Append(vbCrLf)
                     sb.Append("<tr><td>&nbsp;</td></tr>")
                     sb.Append(vbCrLf)
                  End If
                  ' Reset here, before the current row's amount is added at the bottom of the
                  ' loop, so the new client's subtotal starts from this row.
                  dClientSubTotal = 0
               End If

               sb.Append("<tr>")
               sb.Append(vbCrLf)
               sb.Append("<td align=""left"">")
               ' Text columns are HTML-encoded so characters such as & or < in names and invoice
               ' numbers don't break the markup.
               sb.Append(System.Net.WebUtility.HtmlEncode(sNull(row("ClientName"))))
               sb.Append("</td>")
               sb.Append(vbCrLf)
               sb.Append("<td align=""left"">")
               sb.Append(System.Net.WebUtility.HtmlEncode(sNull(row("PayeeName"))))
               sb.Append("</td>")
               sb.Append(vbCrLf)

               sb.Append("<td align=""left"">")
               ' Shows Yes or No according to the value bNull returns for the flag.
               sb.Append(IIf(bNull(row("HomeownerBillable")), "Yes", "No"))
               sb.Append("</td>")
               sb.Append(vbCrLf)

               sb.Append("<td align=""left"">")
               sb.Append(System.Net.WebUtility.HtmlEncode(sNull(row("InvoiceNumber"))))
               sb.Append("</td>")
               sb.Append(vbCrLf)

               sb.Append("<td align=""center"">")
               ' Printed as a short date in the current culture, the same format used for the
               ' range in the header.
               sb.Append(CDate(dNull(row("InvoiceDate"))).ToShortDateString())
               sb.Append("</td>")
               sb.Append(vbCrLf)

               sb.Append("<td align=""right"">")
               sb.Append(FormatCurrency(decNull(row("Amount"))))
               sb.Append("</td>")
               sb.Append(vbCrLf)
               sb.Append("</tr>")
               sb.Append(vbCrLf)

               ' These updates happen after the row is written, so at the next change of client
               ' sClientName and dClientSubTotal still describe the previous client. Example:
               ' client 5 rows of 100 and 50, then client 7 with 25. The 7 row prints a client 5
               ' subtotal of 150, the subtotal restarts at 25, and the grand total ends at 175.
               curID = iNull(row("ClientID"))
               ' Kept already encoded, because it is concatenated straight into the total row's
               ' markup.
               sClientName = System.Net.WebUtility.HtmlEncode(sNull(row("ClientName")))
               dClientSubTotal += decNull(row("Amount"))
               dGrandTotal += decNull(row("Amount"))

            Next

            ' The loop only prints a subtotal when the client changes, so the last client's
            ' subtotal is written here after the loop ends.
            If curID > 0 Then
               sb.Append("<tr>")
               sb.Append(vbCrLf)
               sb.Append("<td class=""total"" align=""right"" colspan=""")
               sb.Append(columns - 1)
               sb.Append(""">" + "<b>" + sClientName + " Total:</b></td>")
               sb.Append(vbCrLf)
               sb.Append("<td class=""total"" align=""right"">" + "<b>" + FormatCurrency(dClientSubTotal) + "</b></td>")
               sb.Append(vbCrLf)
               sb.Append("</tr>")
               sb.Append(vbCrLf)
               sb.Append("<tr><td>&nbsp;</td></tr>")
               sb.Append(vbCrLf)
            End If

            ' add final Grand Total Row...
            If curID > 0 Then
               sb.Append("<tr>")
               sb.Append(vbCrLf)
               sb.Append("<td class=""total"" align=""right"" colspan=""")
               sb.Append(columns - 1)
               sb.Append(""">" + "<b>" + "Grand Total:</b></td>")
               sb.Append(vbCrLf)
               sb.Append("<td class=""total"" align=""right"">" + "<b>" + FormatCurrency(dGrandTotal) + "</b></td>")
               sb.Append(vbCrLf)
               sb.Append("</tr>")
               sb.Append(vbCrLf)
               sb.Append("<tr><td>&nbsp;</td></tr>")
               sb.Append(vbCrLf)
            End If

            sb.Append("</table></td></tr>")
            sb.Append(vbCrLf)
            sb.Append("</table>")
            sb.Append(vbCrLf)
            sb.Append("</body></html>")
            ' The finished page is kept in mHTML rather than returned; the Boolean only reports
            ' success.
            mHTML = sb.ToString
         Catch ex As Exception
            ' A failure here leaves mHTML unchanged from before the call.
            erMsg = ex.Message
            Return False
         End Try

         Return True
      End Using
   End Function

End Class
