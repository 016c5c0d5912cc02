' Turns a list of pipe-delimited text lines into a single HTML table of vendors. The line at index
' 1 supplies the column headings, and every line from index 2 onward becomes either a five-cell
' data row or a horizontal separator row. The finished page is built in a StringBuilder and stored
' in mHTML, and RunReport simply delegates to RunHTMLReport.
Imports System.Reflection
Imports System.Text
Imports CommonClasses

Public Class VendorListReport
    Inherits ReportBase

    ''' <summary>
    ''' Lines in pipe-delimited form; index 0 is not read, index 1 is the header line, and indexes 2
    ''' and up are the body rows.
    ''' </summary>
    Private mARLines As ArrayList

    ''' <summary>
    ''' The title is set here rather than in RunReport, so RunHTMLReport can use it in the page
    ''' title and header.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal arLines As ArrayList)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.VendorList)
        mARLines = arLines
        ReportTitle = "Vendor List - All"
    End Sub

    Public Overrides ReadOnly Property ReportName() As String

        Get
            Return "VendorListReport"
        End Get

    End Property

    ''' <summary>
    ''' Builds the page in one pass, writing the style block, the headings row, then the body rows.
    ''' The result is assigned to mHTML only when the whole build succeeds.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Dim currentMethod As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(currentMethod, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Try

                Dim sbHTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sbHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sbHTML.Append("<head><title>")
                sbHTML.Append(ReportTitle)
                sbHTML.Append("</title>")
                sbHTML.Append("</head><body>")
                sbHTML.Append("<style type=""text/css"">")

                sbHTML.Append("table.bodyStyle {")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("background-color: white;")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("cellpadding:0;cellspacing:0;")
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("table.bodyStyle th {")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sbHTML.Append("cellpadding:0;cellspacing:0;")
                sbHTML.Append("border-style:groove;")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("border-bottom-width:2px;")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("border-top-width:0px;")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("border-right-width:0px;")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("border-left-width:0px;}")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("table.bodyStyle td.header {")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("table.bodyStyle td.headerSec {")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("table.bodyStyle td {")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("font-family:Arial;font-size:8pt;")
                sbHTML.Append("mso-number-format:\@;")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("}")
                sbHTML.Append("table.bodyStyle td.total {")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("font-family:Arial;font-size:8pt;")
                sbHTML.Append("cellpadding:0;")
                sbHTML.Append("border-style:groove;")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("border-bottom-width:0px;")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("border-top-width:1px;")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("border-right-width:0px;")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("border-left-width:0px;}")
                sbHTML.Append("@media print {")
                sbHTML.Append("thead {display: table-header-group;}")
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sbHTML.Append("</style>")
                sbHTML.Append(vbCrLf)       'cr
                '**********************END STYLING****************************
                '************************TABLE 1*******************************
                Dim arHeaders As String() = CStr(mARLines.Item(1)).Split(CChar("|"))

                sbHTML.Append("<tr><td><table width=" & """100%" & """ class=" & """bodyStyle""" & " cellspacing=" & """0""" & " cellpadding=" & """0""" & " border=" & """0" & """>")
                sbHTML.Append("<thead>")
                ' Sizing the title and date rows with the header count lets them span the full
                ' table; for example, a header line "A|B|C" gives colspan 3.
                Dim ncount As Integer = arHeaders.Length
                sbHTML.Append("<tr><td colspan=" & """" & ncount.ToString & """ class=""header"">" & ReportTitle & "</td></tr>")
                ' ToShortDateString follows the current culture's short date format.
                sbHTML.Append("<tr><td colspan=" & """" & ncount.ToString & """ class=""header"">" & Date.Today.ToShortDateString & "</td></tr>")
                sbHTML.Append("<tr><td>&nbsp;</td></tr>")
                sbHTML.Append(vbCrLf)       'cr
                sbHTML.Append("<tr>")

                For i = 0 To (arHeaders.Length - 1)
                    sbHTML.Append("<th align=""left"">" & arHeaders(i).ToString & "</th>")
                Next

                sbHTML.Append("</tr>")
                sbHTML.Append("</thead>")

                Dim colTotals As New ArrayList()

                ' Starting at 2 skips the unused first line and the header line; with exactly two
                ' lines, the table holds only its heading rows.
                For k = 2 To (mARLines.Count - 1)
                    Dim lineValues As String() = mARLines.Item(k).ToString.Split(CChar("|"))
                    ' Only lines that split into exactly five fields become data rows; "a|b|c|d|e"
                    ' gives five cells, while an empty line splits into one field and becomes a
                    ' separator.
                    If lineValues.Length = 5 Then
                        sbHTML.Append("<tr>")
                        sbHTML.Append(vbCrLf)       'cr
                        For i = 0 To (lineValues.Length - 1)
                            sbHTML.Append("<td align=" & """left" & """ valign=" & """top" & """>")
                            ' Field text is HTML-encoded, so characters such as < or & in vendor
                            ' data display literally instead of being read as markup.
                            sbHTML.Append(System.Net.WebUtility.HtmlEncode(lineValues(i)))
                            sbHTML.Append("</td>")
                            sbHTML.Append(vbCrLf)       'cr
                        Next
                        sbHTML.Append("</tr>")
                        sbHTML.Append(vbCrLf)       'cr
                    Else
                        ' A line with any field count other than five becomes a horizontal rule
                        ' spanning five columns, which separates groups of rows.
                        sbHTML.Append("<tr>")
                        sbHTML.Append(vbCrLf)
                        sbHTML.Append("<td colspan=""5""><hr></td>")
                        sbHTML.Append("</tr>")
                        sbHTML.Append(vbCrLf)       'cr
                    End If

                Next
                sbHTML.Append("</table>")
                sbHTML.Append(vbCrLf)       'cr

                sbHTML.Append("</body></html>")

                ' mHTML is assigned only after the whole page has been built, so a failure partway
                ' through leaves it as it was before the call.
                mHTML = sbHTML.ToString

            Catch ex As Exception
                ' Only the exception message is returned to the caller, not the stack trace.
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(currentMethod, logEx)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(currentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Adds the method-level timing and fault logging around RunHTMLReport and returns its result
    ''' unchanged.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Dim currentMethod As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(currentMethod, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Return RunHTMLReport(erMsg)
        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(currentMethod, logEx)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(currentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class
