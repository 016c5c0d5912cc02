' Builds a two-section HTML verification page: one section lists current client billing records,
' the other lists units or owners that no current billing record covers. RunReport calls
' REPORT_BillingRunReport once, loads the results under "ClientBillings" and renames the second
' result table to "UnitExceptions". It then calls RunHTMLReport, which writes each table as a
' nested table whose header repeats when printed. The finished markup goes to mHTML, and both
' methods log entry, faults and elapsed time through MethodTimeLogger.
Imports System.Text
Imports System.Net
Imports System.Reflection
Imports AlmeVo.xNullFunctions
Imports CommonClasses
Imports LoggingService

Public Class BillingRunVerification
    Inherits ReportBase
    ''' <summary>
    ''' Shared between the two methods: RunReport creates and fills it, and RunHTMLReport only reads
    ''' it.
    ''' </summary>
    Private mDS As DataSet
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "BillingRunVerification"
        End Get
    End Property
    ''' <summary>
    ''' A ClientID of 0 gives the plain title, and any other value appends the client name. For
    ''' example, client 12 named "Client A" gets the title "Billing Run Verification - Client A".
    ''' </summary>
    Public Sub New(_cp As CaliberData.ConnectionParameters, iClientID As Integer, sClientName As String)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BillingRunVerificationReport)
        ClientID = iClientID
        ClientName = sClientName
        If ClientID = 0 Then
            ReportTitle = "Billing Run Verification"
        Else
            ReportTitle = "Billing Run Verification" & " - " & ClientName
        End If
    End Sub
    ''' <summary>
    ''' Produces the page from both the "ClientBillings" and "UnitExceptions" tables, so both must
    ''' be present in mDS. The inner catch turns any exception during the build into erMsg and a
    ''' False result, and the Finally block logs elapsed time on every path.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        RunHTMLReport = False

        Dim stw As Stopwatch = Stopwatch.StartNew
        MethodTimeLogger.Enter([MethodBase].GetCurrentMethod(), "Shared.Report Execution", True)
        Try
            Try
                Dim sb As New StringBuilder
                sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.AppendFormat("<head><title>{0}", WebUtility.HtmlEncode(ReportTitle))
                sb.Append("</title><script language=""javascript"" type=""text/javascript""> ")
                sb.Append("function fPrint(){")
                sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sb.Append(" window.print();")
                sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                sb.Append("}")
                sb.Append("</script> ")
                sb.Append("<style type=""text/css"">")
                ' AppendFormat treats braces as placeholders, so literal CSS braces are doubled:
                ' "{{{0}" writes "{" followed by the line break.
                sb.AppendFormat("table.bodyStyle {{{0}", vbCrLf)
                sb.AppendFormat("background-color: white;{0}", vbCrLf)
                sb.AppendFormat("cellpadding:0;cellspacing:0;}}{0}", vbCrLf)
                sb.AppendFormat("table.bodyStyle th {{{0}", vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;cellpadding:0;cellspacing:0;")
                sb.AppendFormat("border-style:groove;{0}", vbCrLf)
                sb.AppendFormat("border-bottom-width:2px;{0}", vbCrLf)
                sb.AppendFormat("border-top-width:0px;{0}", vbCrLf)
                sb.AppendFormat("border-right-width:0px;", vbCrLf)
                sb.AppendFormat("border-left-width:0px;}}{0}", vbCrLf)
                sb.AppendFormat("table.bodyStyle td.header {{{0}", vbCrLf)
                sb.AppendFormat("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;}}{0}", vbCrLf)
                sb.AppendFormat("table.bodyStyle td.headerSec {{{0}", vbCrLf)
                sb.AppendFormat("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;}}{0}", vbCrLf)
                sb.AppendFormat("table.bodyStyle td {{{0}font-family:Arial;font-size:8pt;", vbCrLf)
                sb.AppendFormat("mso-number-format:\@;{0}}}", vbCrLf)
                sb.AppendFormat("table.bodyStyle td.total {{{0}font-family:Arial;font-size:8pt;cellpadding:0;", vbCrLf)
                sb.AppendFormat("border-style:groove;{0}", vbCrLf)
                sb.AppendFormat("border-bottom-width:0px;{0}", vbCrLf)
                sb.AppendFormat("border-top-width:1px;{0}", vbCrLf)
                sb.AppendFormat("border-right-width:0px;{0}", vbCrLf)
                sb.Append("border-left-width:0px;}")
                ' For print media, thead rows display as a table header group, so each section's
                ' caption and column headings repeat on every printed page.
                sb.AppendFormat("@media print {{thead {{display: table-header-group;}}}}{0}", vbCrLf)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.AppendFormat("</style>{0}", vbCrLf)
                sb.Append("</head><body>")
                sb.AppendFormat("<table width = ""100%"" border = ""0"">{0}", vbCrLf)
                ' Title
                sb.AppendFormat("<tr><td style=""font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;"">{0}</td></tr>", WebUtility.HtmlEncode(ReportTitle))
                ' The second title line shows the date the page was generated, in the current
                ' culture's short date format, not a date taken from the data.
                sb.AppendFormat("<tr><td style=""font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;"">{0}</td></tr>", Today.ToShortDateString)
                sb.Append("<tr><td>&nbsp;</td></tr>")

                ' The billing-record section has eight columns, and its caption row spans all of
                ' them.
                Dim iCols = 8

                sb.Append("<tr><td>")
                sb.Append("<table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")
                ' The caption row sits inside thead together with the column headings, so it
                ' repeats with them when the page is printed.
                sb.Append("<thead>")
                sb.AppendFormat("<tr><td colspan=""{0}", iCols)
                sb.Append("""><span style=""font-family:Arial; font-size:10pt; font-weight:bold; color:blue;"">Current Client Billing Records:</span></td></tr>")
                sb.Append("<tr>")
                sb.Append("<th align=""left"">Client</th>")
                sb.Append("<th align=""left"">Billing Record</th>")
                sb.Append("<th align=""center"">Start Date</th>")
                sb.Append("<th align=""center"">End Date</th>")
                sb.Append("<th align=""center"">Frequency</th>")
                sb.Append("<th align=""center"">Last Run</th>")
                sb.Append("<th align=""center"">Should Have Run</th>")
                sb.Append("<th align=""center"">Status</th>")
                sb.Append("</tr>")
                sb.Append("</thead>")

                Dim sFreq As String
                For Each dr As DataRow In mDS.Tables("ClientBillings").Rows
                    sFreq = ""
                    ' Frequency codes 0 to 3 map to Month, Quarter, Semi-Annual and Annual, and
                    ' any other code leaves the cell empty. A row with Frequency 2 shows
                    ' Semi-Annual.
                    Select Case iNull(dr("Frequency"), 0, True)
                        Case 0
                            sFreq = "Month"
                        Case 1
                            sFreq = "Quarter"
                        Case 2
                            sFreq = "Semi-Annual"
                        Case 3
                            sFreq = "Annual"
                    End Select
                    sb.Append("<tr>")
                    sb.AppendFormat("<td>{0}</td>", WebUtility.HtmlEncode(sNull(dr("ClientName"), 0, True)))
                    sb.AppendFormat("<td>{0}</td>", WebUtility.HtmlEncode(sNull(dr("Name"), 0, True)))
                    ' Dates are written in the current culture's short date format and are not
                    ' encoded, while the text columns are HTML-encoded.
                    sb.AppendFormat("<td align=""center"">{0}</td>", CDate(dNull(dr("StartDate"), 0, True)).ToShortDateString)
                    sb.AppendFormat("<td align=""center"">{0}</td>", CDate(dNull(dr("EndDate"), 0, True)).ToShortDateString)
                    sb.AppendFormat("<td align=""center"">{0}</td>", sFreq)
                    sb.AppendFormat("<td align=""center"">{0}</td>", CDate(dNull(dr("LastRun"), 0, True)).ToShortDateString)
                    sb.AppendFormat("<td align=""center"">{0}</td>", CDate(dNull(dr("ShouldHaveRunLast"), 0, True)).ToShortDateString)
                    sb.AppendFormat("<td align=""center"">{0}</td>", WebUtility.HtmlEncode(sNull(dr("Status"), 0, True)))
                    sb.Append("</tr>")
                Next
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("</td></tr></table>")

                ' The unit section has seven columns, matching its seven headings, so the caption
                ' spans the full width.
                iCols = 7

                sb.Append("<tr><td>")
                sb.Append("<table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")
                sb.Append("<thead>")
                sb.AppendFormat("<tr><td colspan=""{0}", iCols)
                sb.Append("""><span style=""font-family:Arial; font-size:10pt; font-weight:bold; color:blue;"">Units/Owners not listed in any Current Billing Records:</span></td></tr>")
                sb.Append("<tr>")
                sb.Append("<th align=""left"">Client</th>")
                sb.Append("<th align=""left"">Current Owner</th>")
                sb.Append("<th align=""left"">Address</th>")
                sb.Append("<th align=""left"">Lot #</th>")
                sb.Append("<th align=""left"">Unit #</th>")
                sb.Append("<th align=""center"">Last Time Unit Billed</th>")
                sb.Append("<th align=""left"">Last Time Owner Charged</th>")
                sb.Append("</tr>")
                sb.Append("</thead>")

                Dim sLastBR As String
                Dim sLastChg As String
                For Each dr As DataRow In mDS.Tables("UnitExceptions").Rows
                    ' The defaults are reset for each row so one row's values never carry over to
                    ' the next; each default is replaced only when its column is not DBNull.
                    sLastBR = "No Billing Record"
                    sLastChg = "Never Charged"
                    If Not IsDBNull(dr("LastUnitBilling")) Then
                        sLastBR = CDate(dNull(dr("LastUnitBilling"), 0, True)).ToShortDateString
                    End If
                    If Not IsDBNull(dr("LastPostedCharge")) Then
                        ' LastPostedCharge is shown as its plain string form rather than as a
                        ' formatted date, and it is encoded because it comes from the data.
                        sLastChg = sNull(dr("LastPostedCharge"), 0, True)
                    End If
                    sb.Append("<tr>")
                    sb.AppendFormat("<td>{0}</td>", WebUtility.HtmlEncode(sNull(dr("ClientName"), 0, True)))
                    sb.AppendFormat("<td>{0}</td>", WebUtility.HtmlEncode(sNull(dr("DisplayName"), 0, True)))
                    sb.AppendFormat("<td>{0}</td>", WebUtility.HtmlEncode(sNull(dr("Address1"), 0, True)))
                    sb.AppendFormat("<td>{0}</td>", WebUtility.HtmlEncode(sNull(dr("LotNumber"), 0, True)))
                    sb.AppendFormat("<td>{0}</td>", WebUtility.HtmlEncode(sNull(dr("UnitNumber"), 0, True)))
                    sb.AppendFormat("<td align=""center"">{0}</td>", sLastBR)
                    sb.AppendFormat("<td>{0}</td>", WebUtility.HtmlEncode(sLastChg))
                    sb.Append("</tr>")
                Next

                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("</td></tr></table>")

                sb.AppendFormat("</table>{0}", vbCrLf)
                sb.Append("</body></html>")
                mHTML = sb.ToString()
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch exLog As Exception
            MethodTimeLogger.Fault([MethodBase].GetCurrentMethod(), exLog)
            Throw
        Finally
            stw.Stop()
            MethodTimeLogger.Log([MethodBase].GetCurrentMethod(), stw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Entry point: a single procedure call supplies both sections. A False from SelectFill ends
    ''' the run with erMsg as that call left it. The inner catch turns exceptions into erMsg and a
    ''' False result, so callers normally see False rather than an exception.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        RunReport = False
        Dim stw As Stopwatch = Stopwatch.StartNew
        MethodTimeLogger.Enter([MethodBase].GetCurrentMethod(), "Shared.Report Execution", True)
        Try
            Try
                mDS = New DataSet()
                ' ClientID passes through iNull with default 1 and is concatenated as the
                ' procedure's only argument.
                Dim sSQL As String = "EXEC [REPORT_BillingRunReport] " & iNull(ClientID, 1, True)
                If Not DT.SelectFill(sSQL, "ClientBillings", mDS, erMsg) Then
                    Return False
                End If
                ' The second result table sits at index 1 and is renamed here so RunHTMLReport can
                ' look it up by name. With only one result table there is no rename, the name
                ' lookup returns Nothing, and the HTML build then returns False with the
                ' exception's message.
                If mDS.Tables.Count > 1 Then
                    mDS.Tables(1).TableName = "UnitExceptions"
                    mDS.AcceptChanges()
                End If
                If Not RunHTMLReport(erMsg) Then Return False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch exLog As Exception
            MethodTimeLogger.Fault([MethodBase].GetCurrentMethod(), exLog)
            Throw
        Finally
            stw.Stop()
            MethodTimeLogger.Log([MethodBase].GetCurrentMethod(), stw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
End Class
