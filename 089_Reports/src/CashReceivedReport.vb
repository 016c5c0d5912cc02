' Builds an HTML cash-received report for one account over a date range, showing for each unit the
' payments applied to current charges and to past-due charges, plus grand totals. RunReport must
' run first: it fills a shared DataSet with a "Data" table of applied payments and a "Units" table
' of units, then calls RunHTMLReport. RunHTMLReport walks the units, matches payment rows to each
' unit by UnitAccountID, and stores the finished page in mHTML. When a UserReportDefinition is
' supplied, RunHTMLReport returns success without building any HTML.
Imports AlmeVo
Imports CommonClasses
Imports System.Data.OleDb
Imports DataCore
Imports Newtonsoft
Imports System.Text
Imports System.Reflection
Imports System.Web.HttpUtility
Imports CaliberData

Public Class CashReceivedReport
    Inherits ReportBase
    ''' <summary>
    ''' Report window bounds. The constructors widen them to whole days.
    ''' </summary>
    Private mStartDate As Date = Today
    Private mEndDate As Date = Today
    Private mAccountID As Integer = 0
    Private mAccountName As String = ""
    ''' <summary>
    ''' Optional definition. When it is set, the HTML step is skipped entirely.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing

    Public Overloads Overrides ReadOnly Property ReportName() As String
        Get
            Return "CashReceivedReport"
        End Get
    End Property

    ''' <summary>
    ''' Filled by RunReport and read by RunHTMLReport, so the HTML step depends on RunReport having
    ''' run first.
    ''' </summary>
    Private mDS As DataSet

    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal iAccountID As Integer, ByVal sAccountName As String, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal sReportName As String, ByVal sClientName As String)
        MyBase.New(_cp, Enums.ReportTypes.CashReceivedReport)
        ClientID = iClientID
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        ' Start is pinned to midnight and end to 23:59:59, so every moment of both days falls
        ' inside the window. For example, an end date of 10 Mar at 14:30 becomes 10 Mar at
        ' 23:59:59, which keeps a payment applied at 18:00 that day.
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
        mAccountID = iAccountID
        mAccountName = sAccountName
    End Sub

    ''' <summary>
    ''' Same as the first constructor, but also stores the definition that makes RunHTMLReport
    ''' return early.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal iAccountID As Integer, ByVal sAccountName As String, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal sReportName As String, ByVal sClientName As String, ByVal urd As UserReportDefinition)
        MyBase.New(_cp, Enums.ReportTypes.CashReceivedReport)
        mURD = urd
        ClientID = iClientID
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
        mAccountID = iAccountID
        mAccountName = sAccountName
    End Sub

    ''' <summary>
    ''' Returns True with erMsg untouched on success. Exceptions raised while building the page are
    ''' turned into erMsg and False. Timing is logged in Finally on every path.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' With a definition present, no HTML is produced and mHTML is left as it was.
            If (Not mURD Is Nothing) Then
                Return True
            End If

            Try
                Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(HtmlEncode(Me.ReportTitle))
                sb.Append("</title>")

                ' The print script hides the lPrint and lClose elements while the browser prints,
                ' then shows them again.
                sb.Append("<script language=""javascript"" type=""text/javascript""> ")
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
                sb.Append(vbNewLine)
                sb.Append("background-color: white;")
                sb.Append(vbNewLine)
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle th {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("border-style:groove;")
                sb.Append(vbNewLine)
                sb.Append("border-bottom-width:2px;")
                sb.Append(vbNewLine)
                sb.Append("border-top-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-right-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-left-width:0px;}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle td.header {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle td {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt;")
                ' Tells Excel to treat cells as text when the page is opened there, so values such
                ' as account numbers keep leading zeros.
                sb.Append("mso-number-format:\@;")
                sb.Append(vbNewLine)
                sb.Append("}")

                sb.Append("table.bodyStyle td.total {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt;font-weight:bold;")
                sb.Append("cellpadding:0;")
                sb.Append("border-style:groove;")
                sb.Append(vbNewLine)
                sb.Append("border-bottom-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-top-width:1px;")
                sb.Append(vbNewLine)
                sb.Append("border-right-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-left-width:0px;}")

                ' Repeats the thead block (titles and column headings) at the top of every printed
                ' page.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")


                sb.Append(vbNewLine)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbNewLine)

                'below are the report headers
                Dim iNumCols As Integer = 5

                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbNewLine)
                sb.Append("<tr><td>" & _
                  "<table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">" & _
                          "<thead>" & _
                          "<tr><td class=""header"" colspan=""" & iNumCols.ToString & """>" & _
                  HtmlEncode(Me.ClientName) & _
                            "</td></tr>")

                sb.Append("<tr><td class=""header"" colspan=""" & iNumCols.ToString & """>" & HtmlEncode(Me.ReportTitle) & "</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""" & iNumCols.ToString & """>" & HtmlEncode(mAccountName) & "</td></tr>")

                sb.Append("<tr><td class=""header"" colspan=""" & iNumCols.ToString & """>" & mStartDate.ToShortDateString & " - " & mEndDate.ToShortDateString & "</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")

                sb.Append("<tr>")
                sb.Append("<th align=""left"">Account Number</th>")
                sb.Append("<th align=""left"">Owner</th>")
                sb.Append("<th align=""left"">Address</th>")
                sb.Append("<th align=""right"">Received Current</th>")
                sb.Append("<th align=""right"">Received Past Due</th>")
                sb.Append("</tr>")
                sb.Append("</thead>")

                Dim dCurrent As Decimal = 0
                Dim dPastDue As Decimal = 0

                Dim row As DataRow
                ' Every unit row is listed, including units with no matching payments, which show
                ' zero in both columns.
                For Each row In mDS.Tables("Units").Rows
                    sb.Append("<tr>")
                    sb.Append("<td>" & HtmlEncode(xNullFunctions.sNull(row.Item("AccountNumber"))) & " </td>")
                    sb.Append("<td>" & HtmlEncode(xNullFunctions.sNull(row.Item("DisplayName"))) & " </td>")
                    Dim sProp As String = ""
                    ' Lot number wins over unit number. "12 Oak St" with lot "7" gives "12 Oak St
                    ' # 7". With no lot and unit "B" it gives "12 Oak St # B". With neither, it
                    ' stays "12 Oak St".
                    sProp = xNullFunctions.sNull(row.Item("Address1"))
                    If xNullFunctions.sNull(row.Item("LotNumber")) = "" Then
                        If xNullFunctions.sNull(row.Item("UnitNumber")) <> "" Then
                            sProp &= " # " & xNullFunctions.sNull(row.Item("UnitNumber"))
                        End If
                    Else
                        sProp &= " # " & xNullFunctions.sNull(row.Item("LotNumber"))
                    End If
                    sb.Append("<td>" & HtmlEncode(sProp) & " </td>")
                    Dim PastDue As Decimal = 0
                    Dim Current As Decimal = 0
                    ' Picks this unit's payment applications out of the Data table. If none match,
                    ' the loop below adds nothing.
                    Dim rws() As DataRow = mDS.Tables("Data").Select("UnitAccountID = " & xNullFunctions.iNull(row.Item("UnitAccountID")))
                    Dim r As DataRow
                    For Each r In rws
                        ' Only the upper bound is checked here. Applications dated after the end
                        ' of the window are dropped, while earlier ones are still counted.
                        If xNullFunctions.dNull(r.Item("ApplicationDate")) <= mEndDate Then
                            ' With a start of 1 Mar, a payment applied on 5 Mar to a charge posted
                            ' on 15 Feb counts as past due. Applied to a charge posted on 2 Mar,
                            ' it counts as current.
                            If xNullFunctions.dNull(r.Item("ChargePostingDate")) < mStartDate Then 'if the date the charge being paid was created earlier than the :cutoff date then it is past due
                                PastDue += xNullFunctions.decNull(r.Item("AppliedAmount"))
                            Else
                                Current += xNullFunctions.decNull(r.Item("AppliedAmount"))
                            End If
                        End If
                    Next
                    sb.Append("<td align=""right"">" & FormatCurrency(Current, 2) & " </td>")
                    sb.Append("<td align=""right"">" & FormatCurrency(PastDue, 2) & " </td>")

                    ' Running totals across all units, used for the Totals row.
                    dCurrent = dCurrent + (Current)
                    dPastDue = dPastDue + (PastDue)
                    sb.Append("</tr>")
                Next

                sb.Append("<tr>")
                ' Spans the first three text columns so that the two amount totals line up under
                ' their headings.
                sb.Append("<td align=""right"" class=""total"" colspan=""3"">Totals:&nbsp;</td>")
                sb.Append("<td align=""right"" class=""total"">" & FormatCurrency(dCurrent, 2) & "</td>")
                sb.Append("<td align=""right"" class=""total"">" & FormatCurrency(dPastDue, 2) & "</td>")
                sb.Append("</tr>")

                sb.Append("</td></tr></table>")
                sb.Append("</table>")

                sb.Append(vbNewLine)
                sb.Append("</body></html>")
                ' The finished page is kept in the inherited mHTML field for the caller to read.
                mHTML = sb.ToString()
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exFault)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Loads both tables and then renders the report. Returns False with erMsg set if either fill
    ''' fails or rendering fails, and stops at the first failure.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                ' A fresh DataSet on each run, so tables from an earlier run do not carry over.
                mDS = New DataSet()
                Dim prmArray() As OleDbParameter
                ' Parameters for the payments query: the account and the whole-day date window set
                ' in the constructor.
                prmArray = New ArrayList( _
                 New OleDbParameter() { _
                  BuildParam(OleDbType.Integer, mAccountID, "@AccountID"), _
                  BuildParam(OleDbType.Date, mStartDate, "@StartDate"), _
                  BuildParam(OleDbType.Date, mEndDate, "@EndDate") _
                   }).ToArray(GetType(OleDbParameter))
                ' Fills the "Data" table that RunHTMLReport reads for the applied amounts.
                If Not DT.ExecuteSPFill("[REPORT_CashReceivedReport]", prmArray, "Data", mDS, erMsg) Then
                    Return False
                End If

                ' The units query is filtered by client only, not by account or date.
                prmArray = New ArrayList( _
                    New OleDbParameter() { _
                     BuildParam(OleDbType.Integer, ClientID, "@ClientID") _
                      }).ToArray(GetType(OleDbParameter))
                ' Fills the "Units" table that drives the rows of the report.
                If Not DT.ExecuteSPFill("[REPORT_CashReceivedReportUnits]", prmArray, "Units", mDS, erMsg) Then
                    Return False
                End If


                ' Rendering runs only after both tables are loaded, since it reads both by name.
                If Not RunHTMLReport(erMsg) Then Return False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exFault)
            Throw
        Finally
            ' Elapsed time is logged whether the run succeeded, failed, or threw.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
End Class
