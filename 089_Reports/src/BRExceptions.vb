' Builds an HTML exceptions report that lists units whose billing setup fails one of several
' checks against a run date. RunReport runs the BillingRecordEligibilityReport procedure for the
' current client into a DataSet table named "BRE" and then calls RunHTMLReport. RunHTMLReport
' walks those rows and writes one table row per failing unit, showing the first failure found,
' followed by totals of all units and of passing units. The finished markup is stored in mHTML.
' Both methods log their entry, faults and elapsed time through MethodTimeLogger.
Imports System.Text
Imports System.Net
Imports System.Reflection
Imports AlmeVo.xNullFunctions
Imports CommonClasses
Imports LoggingService

Public Class BRExceptions
    Inherits ReportBase
    ''' <summary>
    ''' Run date that each unit account's start and end dates are compared against; only the
    ''' constructor sets it.
    ''' </summary>
    Private mBRDate As DateTime
    ''' <summary>
    ''' Holds the "BRE" result table and stays Nothing until RunReport creates it, so RunHTMLReport
    ''' has to run after RunReport.
    ''' </summary>
    Private mDS As DataSet = Nothing
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "BRExceptions"
        End Get
    End Property
    ''' <summary>
    ''' The caller's report name becomes the displayed title, and the client id later selects which
    ''' client's rows the procedure returns.
    ''' </summary>
    Public Sub New(_cp As CaliberData.ConnectionParameters, dat As DateTime, sReportName As String, iClientID As Integer, sClientName As String)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BREXceptionsReport)
        mBRDate = dat
        ReportTitle = sReportName
        ClientID = iClientID
        ClientName = sClientName
    End Sub
    ''' <summary>
    ''' Turns the filled "BRE" table into a complete XHTML page in mHTML. The inner catch turns any
    ''' exception during the build, including the one raised while mDS is still Nothing, into erMsg
    ''' and a False result instead of throwing it. The Finally block logs elapsed time on every exit
    ''' path.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        RunHTMLReport = False
        Dim stw As Stopwatch = Stopwatch.StartNew
        MethodTimeLogger.Enter([MethodBase].GetCurrentMethod(), "Shared.Report Execution", True)
        Try
            Try
                Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(WebUtility.HtmlEncode(ReportTitle))
                sb.Append("</title>")
                ' fPrint hides the elements with ids lPrint and lClose while the print dialog runs
                ' and then shows them again, so those controls do not appear on paper.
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
                ' mso-number-format:\@ makes Excel treat cell contents as text when this HTML is
                ' opened there, so values such as unit numbers are not converted to numbers.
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
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbCrLf)
                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbCrLf)

                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                ' Matches the three th columns below, so the client name and title rows span the
                ' full table width.
                Dim iCols As Integer = 3
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(iCols.ToString)
                sb.Append(""">")
                sb.Append(WebUtility.HtmlEncode(ClientName))
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(iCols.ToString)
                sb.Append(""">")
                sb.Append(WebUtility.HtmlEncode(ReportTitle))
                sb.Append("</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("<tr>")
                sb.Append("<th align=""left"">Lot/Unit</th>")
                sb.Append("<th align=""left"">Address</th>")
                sb.Append("<th align=""left"">Exception</th>")
                sb.Append("</tr>")

                ' iUnitCount counts every returned row, and iUnitsOK counts the rows that pass all
                ' checks, so the difference is the number of exception rows printed. With 10 rows
                ' and 3 failures, the totals read 10 and 7.
                Dim iUnitCount As Integer = 0
                Dim iUnitsOK As Integer = 0

                iUnitCount = mDS.Tables("BRE").Rows.Count
                For Each dr As DataRow In mDS.Tables("BRE").Rows
                    Dim sError As String = ""
                    Dim bExeption As Boolean = False

                    ' The checks run in a fixed priority order, and each later check requires
                    ' bExeption to be False, so only the first failing check's message is shown. A
                    ' row with UnitAccountID 0 and ContactID 0 reports only the unit account
                    ' message.
                    If iNull(dr("UnitAccountID"), 0, True) = 0 Then
                        bExeption = True
                        sError = "No unit account is configured for this unit."
                    End If

                    ' A row is flagged when its IsPrimary value, read through bNull with these
                    ' arguments, is not True.
                    If Not bNull(dr("IsPrimary"), 0, True) And Not bExeption Then
                        bExeption = True
                        sError = "No primary contact is configured for this unit."
                    End If

                    If Not bNull(dr("IsCurrent"), 0, True) And Not bExeption Then
                        bExeption = True
                        sError = "No current unit account is configured for this unit."
                    End If

                    If iNull(dr("ContactID"), 0, True) = 0 And Not bExeption Then
                        bExeption = True
                        sError = "No contact is configured for this unit."
                    End If

                    ' Flags accounts that begin after the run date; a start date equal to the run
                    ' date passes.
                    If dNull(dr("StartDate"), 0, True) > mBRDate And Not bExeption Then
                        bExeption = True
                        sError = "The start date for this unit account is after to the run date."
                    End If

                    ' Flags ended accounts. The end date must differ from the fixed DateTime
                    ' constant, fall strictly before the run date, and come after the start date.
                    ' An account that starts in January and ends in March, checked against an
                    ' April run date, is flagged. An account whose end date does not come after
                    ' its start date is not reported by this check.
                    If Not dNull(dr("EndDate"), 0, True) = New DateTime(1776, 7, 4) AndAlso dNull(dr("EndDate"), 0, True) < mBRDate _
                        And dNull(dr("StartDate"), 0, True) < dNull(dr("EndDate"), 0, True) And Not bExeption Then
                        bExeption = True
                        sError = "The end date for this unit account is prior to the run date."
                    End If

                    If bExeption Then
                        Dim sUnit As String = ""
                        ' The unit label uses UnitNumber and falls back to LotNumber only when the
                        ' unit number is empty; if both are empty, the cell is left blank.
                        sUnit = sNull(dr("UnitNumber"), 0, True)
                        If sUnit = "" AndAlso sNull(dr("LotNumber"), 0, True) <> "" Then sUnit = sNull(dr("LotNUmber"), 0, True)
                        sb.Append("<tr>")
                        sb.Append(vbCrLf)
                        sb.Append("<td align=""left"">")
                        sb.Append(WebUtility.HtmlEncode(sUnit))
                        sb.Append("</td>")
                        sb.Append(vbCrLf)
                        sb.Append("<td align=""left"">")
                        sb.Append(WebUtility.HtmlEncode(sNull(dr("Address1"), 0, True)))
                        sb.Append("</td>")
                        sb.Append(vbCrLf)
                        sb.Append("<td align=""left"">")
                        ' sError is always one of the fixed literals above, so it is appended
                        ' without encoding, while text taken from the row is encoded.
                        sb.Append(sError)
                        sb.Append("</td>")
                        sb.Append(vbCrLf)
                        sb.Append("</tr>")
                        sb.Append(vbCrLf)
                    Else
                        iUnitsOK += 1
                    End If
                Next
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr>")
                sb.Append(vbCrLf)
                ' The label cells span the first two columns so the counts line up under the
                ' Exception column.
                sb.Append("<td align=""right"" colspan=""2""><b>Total units:&nbsp;</b></td>")
                sb.Append(vbCrLf)
                sb.Append("<td align=""left"">")
                sb.Append(iUnitCount.ToString)
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr>")
                sb.Append(vbCrLf)
                sb.Append("<td align=""right"" colspan=""2""><b>Total available units:&nbsp;</b></td>")
                sb.Append(vbCrLf)
                sb.Append("<td align=""left"">")
                sb.Append(iUnitsOK.ToString)
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")
                sb.Append(vbCrLf)
                sb.Append("</td></tr></table>")
                sb.Append("</table>")
                sb.Append(vbCrLf)
                sb.Append("</body></html>")
                ' mHTML is assigned only after the whole page is built, so a failure part way
                ' through leaves it unchanged.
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
    ''' Entry point: fills a new DataSet with this client's rows and then builds the HTML. When
    ''' SelectFill returns False, the run ends with erMsg as that call left it. Exceptions in this
    ''' method have no local handler, so they are logged as faults and rethrown to the caller.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        RunReport = False
        Dim stw As Stopwatch = Stopwatch.StartNew
        MethodTimeLogger.Enter([MethodBase].GetCurrentMethod(), "Shared.Report Execution", True)
        Try
            mDS = New DataSet()
            Dim sSQL As String = ""
            ' ClientID passes through iNull with default 1 and is concatenated as the procedure's
            ' only argument. The result is loaded under the table name "BRE", which RunHTMLReport
            ' reads by that name.
            sSQL = "EXEC [BillingRecordEligibilityReport] " & iNull(ClientID, 1, True)
            If Not DT.SelectFill(sSQL, "BRE", mDS, erMsg) Then
                Return False
            End If
            If Not RunHTMLReport(erMsg) Then Return False
        Catch exLog As Exception
            MethodTimeLogger.Fault([MethodBase].GetCurrentMethod(), exLog)
            Throw
        Finally
            stw.Stop()
            MethodTimeLogger.Log([MethodBase].GetCurrentMethod(), stw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
        Return True
    End Function

End Class
