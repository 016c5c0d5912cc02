' Produces the time tracking report as an HTML page listing each client's time spent over a
' posting date range, optionally followed by that client's individual time entries. The
' constructor fixes the date range and the detail flag. RunReport then loads the stored
' procedure's results into _DSBalances and hands off to RunHTMLReport, which reads them back and
' writes the finished markup into the inherited mHTML. RunHTMLReport therefore depends on
' RunReport having filled the data set first. Both methods report failure by returning False with
' a message in their ByRef argument.
Imports System.Reflection
Imports AlmeVo
Imports LoggingService

Public Class TimeTrackingReport
    Inherits CommonClasses.ReportBase


    ''' <summary>
    ''' Filled by RunReport; table 0 holds one row per client and table 1 the time entries linked to
    ''' clients by ClientID, as RunHTMLReport reads them.
    ''' </summary>
    Private _DSBalances As DataSet

    Private _PostingStart As Date
    Private _PostingEnd As Date
    Private _ShowDetail As Boolean = False

    Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal ReportName As String, ByVal dPostingStart As Date, ByVal dPostingEnd As Date, ByVal bShowDetail As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.TimeTrackingReport)
        MyBase.ReportTitle = ReportName
        ' Start is moved to midnight and end to 23:59:59 so both boundary days are included whole;
        ' choosing the same day for both covers that day from 00:00:00 to 23:59:59, whatever times
        ' of day the caller passed.
        _PostingStart = New Date(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        _PostingEnd = New Date(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        _ShowDetail = bShowDetail
    End Sub

    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "Time Tracking Report"
        End Get
    End Property

    Public Overrides Function RunReport(ByRef emsg As String) As Boolean
        Using MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
            Dim functionTimer As Stopwatch = Stopwatch.StartNew()
            Try

                ' Each run starts from an empty data set rather than one still holding tables from
                ' a previous run.
                _DSBalances = New DataSet

                ' Start and end dates are passed in that order, already widened to whole-day
                ' boundaries, and the list is converted to a typed OleDbParameter array for the
                ' call.
                Dim params() As OleDb.OleDbParameter = (New ArrayList() From {
                    BuildParam.BuildParam(OleDb.OleDbType.Date, _PostingStart, "@StartDate"),
                    BuildParam.BuildParam(OleDb.OleDbType.Date, _PostingEnd, "@EndDate")
               }).ToArray(GetType(OleDb.OleDbParameter))

                ' On failure, emsg is left holding whatever message the fill call set, for the
                ' caller to show.
                If Not Globals.DT.ExecuteSPFill("[TT_GetTimeTrackingReport]", params, "TT", _DSBalances, emsg) Then
                    Return False
                End If

                ' Build the HTML Version of the report
                If Not RunHTMLReport(emsg) Then
                    Return False
                End If

            Catch ex As Exception
                ' Any exception from the fill or the HTML build is reported as False with its
                ' message instead of propagating to the caller.
                emsg = ex.Message
                Return False

            End Try


            Return True
            functionTimer.Stop()
        End Using
    End Function

    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Using MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
            Dim functionTimer As Stopwatch = Stopwatch.StartNew()
            Try
                ' The page is assembled as one string: doctype, head with a print script, inline
                ' styles, then an outer table that wraps the report table.
                Dim myReportBody As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                myReportBody.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                ' fPrint hides the elements named lPrint and lClose while the browser prints, then
                ' makes them visible again.
                myReportBody.Append("<head><title>Balance Sheet</title><script language=""javascript"" type=""text/javascript"">" &
                                " function fPrint(){ document.all.lPrint.style.visibility = ""hidden""; document.all.lClose.style.visibility = ""hidden"";" &
                                " window.print(); document.all.lPrint.style.visibility = ""visible""; document.all.lClose.style.visibility = ""visible"";}")
                myReportBody.Append("</script> </head><body>")
                myReportBody.Append("<style type=""text/css"">" & vbCrLf &
                        "table.headerStyle {" & vbCrLf &
                        "background-color: white;" & vbCrLf &
                        "}" & vbCrLf &
                        "table.headerStyle th {" & vbCrLf &
                        "font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;}" & vbCrLf &
                        "table.headerStyle td {" & vbCrLf &
                        "font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;}" & vbCrLf)

                myReportBody.Append("<style type=""text/css"">")

                ' The mso-number-format:\@ setting on td keeps cell values as text when the page
                ' is opened in Excel, so times and dates are not reformatted.
                myReportBody.Append("table.bodyStyle {" & vbCrLf &
                        "background-color: white;" & vbCrLf &
                        "cellpadding:0;cellspacing:0;border-spacing:0px;" & vbCrLf &
                        "cellpadding:0;" & vbCrLf &
                        "border-collapse:collapse;" & vbCrLf &
                        "}" & vbCrLf &
                        "table.bodyStyle th {" & vbCrLf &
                        "font-family:Arial;font-size:8pt; font-weight:bold;cellpadding:0;cellspacing:0;border-style:groove;" & vbCrLf &
                        "border-bottom-width:2px;" & vbCrLf &
                        "border-top-width:0px;" & vbCrLf &
                        "border-right-width:0px;" & vbCrLf &
                        "border-left-width:0px;" & vbCrLf &
                        "border-collapse:collapse;}" & vbCrLf &
                        "table.bodyStyle th.border {" & vbCrLf &
                        "font-family:Arial;font-size:8pt; font-weight:bold;cellpadding:0;cellspacing:0;border-style:groove;" & vbCrLf &
                        "border-bottom-width:2px;" & vbCrLf &
                        "border-top-width:2px;" & vbCrLf &
                        "border-right-width:2px;" & vbCrLf &
                        "border-left-width:2px;}" & vbCrLf &
                        "table.bodyStyle td.header {" & vbCrLf &
                        "font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;}" & vbCrLf &
                        "table.bodyStyle td {" & vbCrLf &
                        "font-family:Arial;font-size:8pt;mso-number-format:\@;" & vbCrLf &
                        "}" &
                        "table.bodyStyle td.total {" & vbCrLf &
                        "font-family:Arial;font-size:8pt;cellpadding:0;border-style:groove;" & vbCrLf &
                        "border-bottom-width:0px;" & vbCrLf &
                        "border-top-width:1px;" & vbCrLf &
                        "border-right-width:0px;" & vbCrLf &
                        "border-left-width:0px;}")

                ' Putting the title rows in a thead lets browsers repeat them at the top of each
                ' printed page.
                myReportBody.Append("@media print {thead {display: table-header-group;}}" & vbCrLf)

                myReportBody.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")

                myReportBody.Append("</style>" & vbCrLf)
                myReportBody.Append("<table width = ""100%"" border = ""0"">" & vbCrLf)
                myReportBody.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")
                myReportBody.Append("<thead>")
                myReportBody.Append("<tr><td colspan=""5"" class=""header"">" & ReportTitle & "</td></tr>")
                myReportBody.Append("<tr><td colspan=""5"" class=""header"">" & _PostingStart.ToShortDateString & "-" & _PostingEnd.ToShortDateString & "</td></tr>")
                myReportBody.Append("</thead>")

                myReportBody.Append("<tr>")
                myReportBody.Append("<th width=""2%"">&nbsp;</th>")
                myReportBody.Append("<th width=""40%"" style=""text-align:left;"">Client</th>")
                myReportBody.Append("<th width=""58%"" style=""text-align:right;"">Time Spent</th>")
                myReportBody.Append("</tr>")


                ' An empty filter selects every client row, and the sort argument orders them by
                ' ClientName.
                Dim xDRlist() As DataRow = _DSBalances.Tables(0).Select("", "ClientName")

                For i As Integer = 0 To xDRlist.Length - 1
                    Dim xDR = xDRlist(i)

                    myReportBody.Append("<tr>")
                    ' Values are HTML-encoded so characters such as < or & in client names show as
                    ' text instead of breaking the markup.
                    myReportBody.Append("<td style=""font-weight:bold;"" colspan=""2"">" & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(xDR("ClientName"))) & "</td>")
                    myReportBody.Append("<td style=""text-align:right;"">" & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(xDR("TimeSpent"))) & "</td>")
                    myReportBody.Append("</tr>")

                    If _ShowDetail Then

                        ' ClientID goes through iNull before being joined into the filter text, so
                        ' the expression compares against a number; matching entries are listed
                        ' oldest first.
                        Dim xDRlistTransactions() As DataRow = _DSBalances.Tables(1).Select("ClientID = " & xNullFunctions.iNull(xDR("ClientID")), "EntryDate ASC")

                        For t As Integer = 0 To xDRlistTransactions.Length - 1
                            Dim xDRt As DataRow = xDRlistTransactions(t)

                            Dim xGLNumber As String = ""
                            ' Each entry line reads as the short date, a dash, the user name, two
                            ' spaces and the time spent; the whole line is encoded only after
                            ' joining.
                            xGLNumber = CDate(xNullFunctions.dNull(xDRt("EntryDate"))).ToShortDateString & "-" &
                                            xNullFunctions.sNull(xDRt("WorkUserName")) & "  " & xNullFunctions.sNull(xDRt("TimeSpent"))
                            xGLNumber = System.Net.WebUtility.HtmlEncode(xGLNumber)

                            myReportBody.Append("<tr>")
                            myReportBody.Append("<td>&nbsp;</td>")
                            myReportBody.Append("<td colspan=""2"">" & xGLNumber & "</td>")
                            myReportBody.Append("</tr>")

                            ' A second row is written only when the entry has a non-empty
                            ' description.
                            If xNullFunctions.sNull(xDRt("Description")) <> "" Then
                                myReportBody.Append("<tr>")
                                myReportBody.Append("<td>&nbsp;</td>")
                                myReportBody.Append("<td colspan=""2"">" & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(xDRt("Description"))) & "</td>")
                                myReportBody.Append("</tr>")
                            End If

                        Next
                    End If

                Next

                myReportBody.Append("</td></tr></table>")

                myReportBody.Append("</table>" & vbCrLf)
                myReportBody.Append("</body></html>")
                ' The finished page is stored in the inherited mHTML rather than returned, so
                ' callers read it from there after a True result.
                mHTML = myReportBody.ToString

            Catch ex As Exception
                erMsg = ex.Message

                Return False
            End Try

            Return True
            functionTimer.Stop()
        End Using
    End Function

End Class
