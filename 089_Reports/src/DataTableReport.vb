' Renders any DataTable handed in by the caller as a printable HTML page. The constructor stores
' the table, title and optional subtitle, and RunReport only delegates to RunHTMLReport, so no
' data is loaded here. The page has a title row spanning all columns, one header cell per column
' name, and one row per DataRow. A column named photo is shown as an inline image and every other
' value as HTML-encoded text. The result is stored in mHTML, failures come back as False with a
' message, and both methods log their timing.
Imports System.Text
Imports CaliberData.ConnectionParameters
Imports CommonClasses
Imports AlmeVo
Imports LoggingService
Imports System.Reflection
Imports System.Diagnostics

''' <summary>
''' Needs only a DataTable and titles, so any query result can be printed without a report
''' definition.
''' </summary>
Public Class DataTableReport
    Inherits ReportBase

    ''' <summary>
    ''' Read by RunHTMLReport for both the column headers and the rows.
    ''' </summary>
    Private mDT As DataTable

    ''' <summary>
    ''' The subtitle goes into ReportSubTitle, and an empty string suppresses the second heading
    ''' line.
    ''' </summary>
    Sub New(_cp As CaliberData.ConnectionParameters, ByVal dt As DataTable, sReportTitle As String, reportSecondLine As String)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.DataTableReport)
        mDT = dt
        ReportTitle = sReportTitle
        ReportSubTitle = reportSecondLine
    End Sub
    ' The 005 directory-listing reports give a title only: no second line.
    Sub New(_cp As CaliberData.ConnectionParameters, ByVal dt As DataTable, sReportTitle As String)
        Me.New(_cp, dt, sReportTitle, "")
    End Sub
    ''' <summary>
    ''' The file name comes from the title through FilterFilename, so reports with different titles
    ''' get different names.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return Functions.FilterFilename(ReportTitle)
        End Get
    End Property
    ''' <summary>
    ''' Builds the page in a single StringBuilder with a fixed style sheet. Its column layout
    ''' follows mDT exactly, with one th and one td per DataColumn.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Reports.Run Report Group", True)
        Dim watch = Stopwatch.StartNew()

        Try
            Try
                Dim sbHTML As StringBuilder
                sbHTML = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sbHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sbHTML.Append("<head><title>")
                sbHTML.Append(ReportTitle)
                sbHTML.Append("</title>")
                sbHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                sbHTML.Append("function fPrint()")
                sbHTML.Append("{")
                sbHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sbHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sbHTML.Append(" window.print();")
                sbHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sbHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
                sbHTML.Append("}")
                sbHTML.Append("</script> ")

                'Style Sheet.
                sbHTML.Append("</head><body>")
                ' The styles are fixed here, not taken from a report definition, so every
                ' DataTableReport looks the same.
                sbHTML.Append("<style type=""text/css"">")
                sbHTML.Append("table.bodyStyle {")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("background-color: white;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("cellpadding:0;cellspacing:0;")
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("table.bodyStyle th {")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sbHTML.Append("cellpadding:0;cellspacing:0;")
                sbHTML.Append("border-style:groove;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("border-bottom-width:2px;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("border-top-width:0px;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("border-right-width:0px;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("border-left-width:0px;}")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("table.bodyStyle td.header {")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("table.bodyStyle span.subheader {")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:center;")
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("table.bodyStyle td {")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("font-family:Arial;font-size:8pt;")
                ' mso-number-format with \@ makes Excel treat cell values as text when it opens
                ' this HTML, which keeps leading zeros and long digit strings as typed.
                sbHTML.Append("mso-number-format:\@;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("}")
                sbHTML.Append("table.bodyStyle td.total {")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("font-family:Arial;font-size:8pt;")
                sbHTML.Append("cellpadding:0;")
                sbHTML.Append("border-style:groove;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("border-bottom-width:0px;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("border-top-width:1px;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("border-right-width:0px;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("border-left-width:0px;}")
                ' table-header-group repeats the thead rows at the top of each printed page.
                sbHTML.Append("@media print {")
                sbHTML.Append("thead {display: table-header-group;}")
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sbHTML.Append("</style>")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("<table width = ""100%"" border = ""0"">")
                sbHTML.Append(vbCrLf)

                'Data Table
                sbHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                sbHTML.Append("<thead>")
                ' The title cell spans the table's column count, so for a five-column table it is
                ' written as colspan="5".
                sbHTML.Append("<tr><td class=""header"" colspan=""")
                sbHTML.Append(mDT.Columns.Count.ToString)
                sbHTML.Append(""">")
                sbHTML.Append(ReportTitle)
                ' The span and line break are added only when a subtitle was given. For example,
                ' the two-argument constructor passes an empty string, so no second line appears.
                sbHTML.Append(IIf(ReportSubTitle <> "", "<br /><span class=""subheader"">" & ReportSubTitle & "</span>", ""))
                sbHTML.Append("</td></tr>")
                sbHTML.Append("<tr>")
                ' Header cells show raw column names without encoding, in the table's column
                ' order.
                For Each dc As DataColumn In mDT.Columns
                    sbHTML.Append("<th align=""left"">")
                    sbHTML.Append(dc.ColumnName)
                    sbHTML.Append("</th>")
                    sbHTML.Append(vbCrLf)
                Next
                sbHTML.Append("</tr>")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("</thead>")
                sbHTML.Append(vbCrLf)

                'Add Rows
                For Each dr As DataRow In mDT.Rows
                    sbHTML.Append("<tr>")
                    For Each dc As DataColumn In mDT.Columns
                        ' The match ignores case, so Photo and PHOTO also take this branch.
                        If dc.ColumnName.ToLower = "photo" Then
                            ' A DBNull value and a value that sNull turns into an empty string
                            ' both give an empty cell.
                            If IsDBNull(dr(dc.ColumnName)) Then
                                sbHTML.Append("<td align=""left"">")
                                sbHTML.Append("</td>")
                                sbHTML.Append(vbCrLf)
                            ElseIf xNullFunctions.sNull(dr(dc.ColumnName), 0, True) = "" Then
                                sbHTML.Append("<td align=""left"">")
                                sbHTML.Append("</td>")
                                sbHTML.Append(vbCrLf)
                            Else
                                sbHTML.Append("<td align=""left"">")
                                sbHTML.Append("<img src=""data:image/jpg;base64, ")
                                ' The value must be a Byte array. Anything else makes DirectCast
                                ' throw, and the inner Catch turns that into a False return. The
                                ' bytes are embedded as base64 in a data URI and drawn 50 pixels
                                ' high.
                                sbHTML.Append(Convert.ToBase64String(DirectCast(dr(dc.ColumnName), Byte())))
                                sbHTML.Append("""")
                                sbHTML.Append(" height=""50""/>")
                                sbHTML.Append("</td>")
                                sbHTML.Append(vbCrLf)
                            End If
                        Else
                            sbHTML.Append("<td align=""left"">")
                            ' All non-photo values go through sNull and are HTML-encoded, so
                            ' characters such as < and & appear as text and are not parsed as
                            ' markup.
                            sbHTML.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr(dc.ColumnName), 0, True)))
                            sbHTML.Append("</td>")
                            sbHTML.Append(vbCrLf)
                        End If
                    Next
                    sbHTML.Append("</tr>")
                    sbHTML.Append(vbCrLf)
                Next

                sbHTML.Append("<tr>")
                sbHTML.Append("<td>")
                sbHTML.Append("&nbsp;")
                sbHTML.Append("</td>")
                sbHTML.Append("</td></tr></table>")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("</table>")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("</body></html>")
                ' Set only when the whole page was built, and callers read it after a True result.
                mHTML = sbHTML.ToString()

            Catch ex As Exception
                ' Any exception while building becomes a False result with its message in erMsg.
                erMsg = ex.Message
                Return False
            End Try
            Return True

        Catch exFault As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), exFault)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Function
    ''' <summary>
    ''' The DataTable was supplied to the constructor, so running the report only means building the
    ''' HTML, timed and logged under the same category as RunHTMLReport.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Reports.Run Report Group", True)
        Dim watch = Stopwatch.StartNew()

        Try
            Return RunHTMLReport(erMsg)
        Catch exFault As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), exFault)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Function

End Class
