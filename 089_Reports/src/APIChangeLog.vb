' Builds a printable HTML report of recorded field changes for one client or more within a date
' range, grouped into one section per client. RunReport loads rows from the GetAPIChangeLogData
' stored procedure into the table "API" of mDS, then calls RunHTMLReport. RunHTMLReport walks
' those rows in order and writes a client header, a column header and a change-count footer around
' each run of rows for the same client. It leaves the finished page in mHTML. RunHTMLReport reads
' mDS without loading it, so RunReport, or some other fill of mDS, must run first. Both methods
' log their entry, any fault and their elapsed time through LoggingService.MethodTimeLogger.
Imports System.Text
Imports AlmeVo

Public Class APIChangeLog
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Bounds of the change-date filter. GetDateRange treats a value at or below
    ''' xNullFunctions.dNull(Nothing) as unset.
    ''' </summary>
    Private mStartDate As Date
    Private mEndDate As Date

    ''' <summary>
    ''' Filled by RunReport and read by RunHTMLReport through the table name "API". Each RunReport
    ''' call replaces it with a new DataSet.
    ''' </summary>
    Private mDS As DataSet

    ''' <summary>
    ''' Only stores the parameters; no data is read until RunReport.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, _
                   ByVal StartDate As Date, ByVal EndDate As Date, ByVal sReportTitle As String)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.APIChangeLog)

        Me.ClientID = iClientID

        mStartDate = StartDate
        mEndDate = EndDate
        Me.ReportTitle = sReportTitle
        ' Both bounds are widened to whole days (the end only when it is set), so a change made
        ' any time on the end date is included; an end of 3/5 14:30 becomes 3/5 23:59:59.
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        If mEndDate > xNullFunctions.dNull(Nothing) Then
            mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
        End If
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "APIChangeLog"
        End Get
    End Property

    ''' <summary>
    ''' Renders mDS into HTML. The inner Catch turns any build error into a False result, with the
    ''' exception text in erMsg. The outer Catch logs and rethrows, and the Finally logs the elapsed
    ''' time on every path.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' The ByRef String type is passed so that GetMethod matches the signature with the ByRef
        ' erMsg parameter.
        LoggingService.MethodTimeLogger.Enter(GetType(APIChangeLog).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            Try

                Dim sb As StringBuilder

                sb = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(ReportTitle)
                sb.Append("</title>")
                ' fPrint hides the elements with ids lPrint and lClose while window.print runs, so
                ' they stay off paper, then shows them again.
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
                sb.Append("page-break-after:auto; ")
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
                ' Asks Microsoft Office, when it opens this HTML, to treat cell text as text, so
                ' values such as account numbers are not turned into numbers or dates.
                sb.Append("mso-number-format:\@;")
                sb.Append(vbNewLine)
                sb.Append("}")
                sb.Append("table.bodyStyle td.total {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt;")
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
                ' Makes the title and date-range rows in thead repeat at the top of each printed
                ' page.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(vbNewLine)
                ' Used between client sections so each client starts on a new printed page.
                sb.Append("p.break { page-break-before: always; }")
                sb.Append(vbNewLine)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbNewLine)
                ' An outer table wraps the bodyStyle table. Each client break closes both tables
                ' and opens them again, so the markup stays balanced.
                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbNewLine)
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                ' Equals the nine column headers written below and sets every colspan, so both
                ' must change together.
                Dim iCols As Integer = 9
                sb.Append("<thead>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(iCols.ToString)
                sb.Append(""">")
                ' Each " - " in the title becomes a line break, so "X - Y" shows as X over Y.
                sb.Append(ReportTitle.Replace(" - ", "<br />"))
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(iCols.ToString)
                sb.Append(""">")
                sb.Append(GetDateRange())
                sb.Append("</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("</thead>")

                ' PrevClientID 0 means no section is open yet. Rows are grouped only while they
                ' arrive contiguous by ClientID, so a client whose rows are split shows up as
                ' several sections. Rows at the start whose ClientID reads as 0 get no header and
                ' no footer.
                Dim PrevClientID As Integer = 0
                Dim PrevClientName As String = ""

                ' RowCount counts the rows of the current client and is reset at each new client.
                ' TotalCount runs across the whole report.
                Dim RowCount As Integer = 0
                Dim TotalCount As Integer = 0

                For Each dr As DataRow In mDS.Tables("API").Rows
                    ' A change of ClientID ends the current section and starts a new one.
                    If xNullFunctions.iNull(dr("ClientID")) <> PrevClientID Then

                        ' Skipped for the first client. Otherwise it writes the previous client's
                        ' footer, closes both tables, inserts the page-break paragraph and reopens
                        ' the tables with a blank spacer row.
                        If PrevClientID <> 0 Then
                            sb.Append("<tr>")
                            sb.Append("<td align=""left"" colspan=""")
                            sb.Append(iCols.ToString)
                            sb.Append(""" height=""22"">")
                            sb.Append(System.Net.WebUtility.HtmlEncode(PrevClientName))
                            sb.Append(":&nbsp;&nbsp;")
                            sb.Append(RowCount.ToString)
                            sb.Append(" change")
                            ' Singular only for exactly one, so the footer reads "1 change" but "0
                            ' changes" or "3 changes".
                            sb.Append(IIf(RowCount = 1, "", "s"))
                            sb.Append("</td>")
                            sb.Append("</tr>")
                            sb.Append("</td></tr></table>")
                            sb.Append("</table>")
                            sb.Append(vbNewLine)
                            sb.Append("<p class=""break"">&nbsp;</p>")
                            sb.Append("<table width = ""100%"" border = ""0"">")
                            sb.Append(vbNewLine)
                            sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                            sb.Append("<tr><td colspan=""")
                            sb.Append(iCols.ToString)
                            sb.Append(""">&nbsp;</td></tr>")
                        End If
                        sb.Append("<tr>")
                        sb.Append("<th colspan=""")
                        sb.Append(iCols.ToString)
                        sb.Append(""" align=""left"">")

                        sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("ClientName"))))
                        sb.Append("</th>")
                        sb.Append("</tr>")

                        sb.Append("<tr>")
                        sb.Append("<th align=""left"">Name</th>")
                        sb.Append("<th align=""left"">Table</th>")
                        sb.Append("<th align=""left"">Field</th>")
                        sb.Append("<th align=""left"">Old Value</th>")
                        sb.Append("<th align=""left"">New Value</th>")
                        sb.Append("<th align=""left"">Change Date</th>")
                        sb.Append("<th align=""left"">Account #</th>")
                        sb.Append("<th align=""left"">Unit Address</th>")
                        sb.Append("<th align=""left"">Unit #</th>")
                        sb.Append("</tr>")

                        ' Kept for the footer, which is written only after the next client's first
                        ' row or after the loop.
                        PrevClientID = xNullFunctions.iNull(dr("ClientID"))
                        PrevClientName = xNullFunctions.sNull(dr("ClientName"))
                        RowCount = 0
                    End If

                    sb.Append("<tr>")
                    sb.Append("<td align=""left"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Name"))))
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("TableName"))))
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("FieldName"))))
                    sb.Append("</td>")

                    ' If either value is a word from true, false, yes or no, both sides are
                    ' normalized to Yes or No. "1" and "0" are converted only in that case. So Old
                    ' "0" with New "True" shows No and Yes, while Old "0" with New "1" stays 0 and
                    ' 1.
                    Dim bIsBoolean As Boolean = False
                    Dim OldValue As String = xNullFunctions.sNull(dr("OldValue"))
                    Dim NewValue As String = xNullFunctions.sNull(dr("NewValue"))
                    If OldValue.Trim.ToLower = "true" Or OldValue.Trim.ToLower = "false" Or OldValue.Trim.ToLower = "yes" Or OldValue.Trim.ToLower = "no" Or NewValue.Trim.ToLower = "true" Or NewValue.Trim.ToLower = "false" Or NewValue.Trim.ToLower = "yes" Or NewValue.Trim.ToLower = "no" Then
                        bIsBoolean = True
                    End If

                    If bIsBoolean Then
                        ' A value matching none of the forms, such as an empty Old value beside
                        ' New "yes", is shown unchanged.
                        If OldValue.Trim.ToLower = "true" Or OldValue.Trim = "1" Or OldValue.Trim.ToLower = "yes" Then
                            OldValue = "Yes"
                        ElseIf OldValue.Trim.ToLower = "no" Or OldValue.Trim.ToLower = "false" Or OldValue.Trim.ToLower = "0" Then
                            OldValue = "No"
                        End If
                    End If
                    sb.Append("<td align=""left"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(OldValue))
                    sb.Append("</td>")
                    If bIsBoolean Then
                        If NewValue.Trim.ToLower = "true" Or NewValue.Trim = "1" Or NewValue.Trim.ToLower = "yes" Then
                            NewValue = "Yes"
                        ElseIf NewValue.Trim.ToLower = "no" Or NewValue.Trim.ToLower = "false" Or NewValue.Trim.ToLower = "0" Then
                            NewValue = "No"
                        End If
                    End If
                    sb.Append("<td align=""left"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(NewValue))
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">")
                    ' Only the date part is shown, in the current culture's short format; the time
                    ' of the change is dropped.
                    sb.Append(CDate(xNullFunctions.dNull(dr("ChangeDate"))).ToShortDateString)
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("AccountNumber"))))
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Address1"))))
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("UnitNumber"))))
                    sb.Append("</td>")
                    sb.Append("</tr>")

                    ' Counted after the row is written, so the footer count matches the rows shown
                    ' for that client.
                    RowCount += 1
                    TotalCount += 1
                Next

                ' The last section's footer, written here because no client change follows it.
                ' With no rows, the page has only the title and date-range header, and the method
                ' still returns True.
                If PrevClientID <> 0 Then
                    sb.Append("<tr>")
                    sb.Append("<td align=""left"" colspan=""")
                    sb.Append(iCols.ToString)
                    sb.Append(""" height=""22"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(PrevClientName))
                    sb.Append(":&nbsp;&nbsp;")
                    sb.Append(RowCount.ToString)
                    sb.Append(" change")
                    sb.Append(IIf(RowCount = 1, "", "s"))
                    sb.Append("</td>")
                    sb.Append("</tr>")
                End If

                ' Closes whichever pair of tables is open at this point, either the first pair or
                ' the pair last reopened at a client break.
                sb.Append("</td></tr></table>")
                sb.Append("</table>")
                sb.Append(vbNewLine)
                sb.Append("</body></html>")

                ' The HTML is handed over through mHTML; the return value only reports success.
                mHTML = sb.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(APIChangeLog).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(APIChangeLog).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Loads the data, then renders it. If the query fails, it returns False and leaves erMsg as
    ''' SelectFill set it, without rendering.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(APIChangeLog).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try

            Dim sSql As String = ""

            mDS = New DataSet

            ' Client, start and end are passed as positional arguments to the stored procedure in
            ' that order. Each is formatted by xNullFunctions with the argument 1.
            sSql = "EXEC GetAPIChangeLogData " & xNullFunctions.iNull(ClientID, 1) & ", " & xNullFunctions.dNull(mStartDate, 1) & ", " & xNullFunctions.dNull(mEndDate, 1)

            ' The result goes into the table "API", the name RunHTMLReport reads, so the two names
            ' must stay the same.
            If Globals.DT.SelectFill(sSql,
                              "API",
                              mDS,
                              erMsg) = True Then

                ' The overall result is the rendering result, so a build error still comes back as
                ' False with erMsg filled in.
                Return RunHTMLReport(erMsg)
            Else
                Return False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(APIChangeLog).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(APIChangeLog).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Builds the second header line from the bounds. Both unset gives "All Dates", only the end
    ''' set gives "Before &lt;end&gt;", only the start set gives "After &lt;start&gt;", and both set
    ''' gives "&lt;start&gt; - &lt;end&gt;".
    ''' </summary>
    Private Function GetDateRange() As String
        If mStartDate <= xNullFunctions.dNull(Nothing) Then
            ' With the start unset, an end that is not later than it is treated as unset too,
            ' which gives "All Dates".
            If mEndDate <= mStartDate Then

                Return "All Dates"
            Else
                Return "Before " & mEndDate.ToShortDateString
            End If
        ElseIf mEndDate <= xNullFunctions.dNull(Nothing) Then
            Return "After " & mStartDate.ToShortDateString
        Else
            Return mStartDate.ToShortDateString & " - " & mEndDate.ToShortDateString
        End If
    End Function

End Class
