' Builds two printable XHTML reports on a shared report base: a two-column fact sheet from a list
' of items the caller passes in, and a list of fines grouped by client, loaded from a stored
' procedure. Each report writes its whole document into mHTML: a title, a print script, an inline
' stylesheet, a header that repeats on printed pages, and the rows. For the fine report, RunReport
' must run first, because it fills the "Fines" table of mDS and then calls RunHTMLReport; until
' then mDS is Nothing and rendering fails into the inner catch. Both reports time and log each
' call. Errors while building the HTML return False with the message in the ByRef argument, while
' errors outside that block are logged and rethrown. The fine report reuses the shared EncodeText
' and TitleHtml helpers of FactSheetReport.
Imports System.Drawing
Imports System.Reflection

Public Class FactSheetReport

    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Its Name is read in the constructor to form the report title.
    ''' </summary>
    Private curClient As Common_Objects.Client
    ''' <summary>
    ''' Holds the caller's list itself, since the constructor assigns the reference and does not
    ''' copy it. Each element must be a FactSheetItem, or the typed For Each cast fails while
    ''' rendering.
    ''' </summary>
    Private arFSI As New ArrayList

    ''' <summary>
    ''' Turns Nothing into an empty string so callers can always concatenate the result. Any other
    ''' text is HTML-encoded, so "A &amp; B" becomes "A &amp;amp; B".
    ''' </summary>
    Public Shared Function EncodeText(s As String) As String
        If s Is Nothing Then
            Return ""
        Else
            Return System.Net.WebUtility.HtmlEncode(s)
        End If
    End Function

    ''' <summary>
    ''' Encodes first and only then swaps each " - " for a line break, which still matches because
    ''' encoding leaves spaces and hyphens alone; "Oak Villas - Fact Sheet" renders on two lines.
    ''' </summary>
    Public Shared Function TitleHtml(title As String) As String
        Return EncodeText(title).Replace(" - ", "<br />")
    End Function

    ''' <summary>
    ''' The latest document built by RunHTMLReport, exposed through HTML. It is overwritten from
    ''' scratch at the start of every run.
    ''' </summary>
    Private h As String = ""

    Public ReadOnly Property HTML() As String
        Get
            Return h
        End Get
    End Property

    ''' <summary>
    ''' c must not be Nothing, because its Name is read here to build the title, for example "Oak
    ''' Villas - Fact Sheet".
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal ar As ArrayList, ByVal c As Common_Objects.Client)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.FactSheet)
        curClient = c
        arFSI = ar
        Me.ReportTitle = curClient.Name & " - Fact Sheet"
    End Sub

    ''' <summary>
    ''' Needs no data fetch: rows come straight from the list given to the constructor, so this can
    ''' be called right after construction.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef eMsg As String) As Boolean
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' Plain assignment, not &=, so a second run discards the previous document instead
                ' of appending to it.
                h = "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">"
                h &= "<html xmlns=""http://www.w3.org/1999/xhtml"">"

                ' fPrint hides the elements with ids lPrint and lClose, prints the window, then
                ' shows them again, so those controls stay off the printout.
                h &= "<head><title>" & EncodeText(Me.ReportTitle) & "</title><script language=""javascript"" type=""text/javascript"">" & _
                    " function fPrint()" & _
                    "{ document.all.lPrint.style.visibility = ""hidden""; document.all.lClose.style.visibility = ""hidden"";" & _
                    " window.print();" & _
                    " document.all.lPrint.style.visibility = ""visible""; document.all.lClose.style.visibility = ""visible"";" & _
                    "}" & _
                    "</script> </head><body>"


                'css
                h &= "<style type=""text/css"">" & _
                     "table.bodyStyle {" & _
                     vbCrLf & _
                     "page-break-after:auto; " & _
                     vbCrLf & _
                     "background-color: white;" & _
                     vbCrLf & _
                     "cellpadding:0;cellspacing:0;" & _
                     "}" & _
                     vbCrLf & _
                     "table.bodyStyle th {" & _
                     vbCrLf & _
                     "font-family:Arial;font-size:8pt; font-weight:bold;" & _
                     "cellpadding:0;cellspacing:0;" & _
                     "border-style:groove;" & _
                     vbCrLf & _
                     "border-bottom-width:2px;" & _
                     vbCrLf & _
                     "border-top-width:0px;" & _
                     vbCrLf & _
                     "border-right-width:0px;" & _
                     vbCrLf & _
                     "border-left-width:0px;}" & _
                     vbCrLf & _
                     "table.bodyStyle td.header {" & _
                     vbCrLf & _
                     "font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;" & "}" & _
                     vbCrLf & _
                     "table.bodyStyle td {" & _
                     vbCrLf & _
                     "font-family:Arial;font-size:8pt;" & _
                     "mso-number-format:\@;" & _
                     vbCrLf & _
                     "}" & _
                     "table.bodyStyle td.total {" & _
                     vbCrLf & _
                     "font-family:Arial;font-size:8pt;" & _
                     "cellpadding:0;" & _
                     "border-style:groove;" & _
                     vbCrLf & _
                     "border-bottom-width:0px;" & _
                     vbCrLf & _
                     "border-top-width:1px;" & _
                     vbCrLf & _
                     "border-right-width:0px;" & _
                     vbCrLf & _
                     "border-left-width:0px;}"

                ' Only the title, date and spacer rows sit in thead, so these are what repeat at
                ' the top of each printed page.
                h &= "@media print {thead {display: table-header-group;}}" & vbCrLf

                h &= "p.break { page-break-before: always; }" & vbCrLf
                h &= "p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}"
                h &= "</style>" & vbCrLf

                h &= "<table width = ""100%"" border = ""0"">" & vbCrLf
                ' The outer full-width table has a single cell that wraps the styled bodyStyle
                ' table holding all rows.
                h &= "<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">"


                ' Matches the two columns, Item and Value, so the title and date cells span the
                ' full width.
                Dim iCol As Integer = 2

                ' Starting at 1 makes the first data row AliceBlue and the second White,
                ' alternating after that.
                Dim iRow As Integer = 1

                h &= "<thead>"
                h &= "<tr><td class=""header"" colspan=""" & iCol.ToString & """>" & _
                    TitleHtml(Me.ReportTitle) & "</td></tr>"
                ' The run date uses the current culture's short date format.
                h &= "<tr><td class=""header"" colspan=""" & iCol.ToString & """>" & Today.ToShortDateString & "</td></tr>"
                h &= "<tr><td>&nbsp;</td></tr>"
                h &= "</thead>"


                h &= "<tr>"
                h &= "<th align=""left"">Item</th>"
                h &= "<th align=""left"">Value</th>"
                h &= "</tr>"

                For Each fsi As Common_Objects.FactSheetItem In arFSI

                    Dim bgColor As Color = Color.AliceBlue
                    If iRow Mod 2 = 0 Then bgColor = Color.White
                    iRow += 1

                    ' Hex of ToArgb gives eight digits with the alpha byte first; Right keeps the
                    ' last six, so White "FFFFFFFF" becomes "FFFFFF" and AliceBlue becomes
                    ' "F0F8FF".
                    h &= "<tr style=""background-color:#" & Right(Hex(bgColor.ToArgb()).ToString, 6) & """>"

                    h &= "<td align=""left"" nowrap=""nowrap"">" & EncodeText(fsi.Field) & "</td>"

                    h &= "<td align=""left"" nowrap=""nowrap"">" & EncodeText(fsi.Value) & "</td>"

                    h &= "</tr>"

                Next

                ' Closes the inner table and the wrapping cell and row, then the outer table.
                h &= "</td></tr></table>"
                h &= "</table>" & vbCrLf
                h &= "</body></html>"
                ' The finished text goes into mHTML as well as staying in h behind the HTML
                ' property.
                mHTML = h

            Catch ex As Exception
                ' Any exception while building ends here as False plus its message, so the outer
                ' catch and fault log never see rendering errors.
                eMsg = ex.Message
                Return False
            End Try
            Return True
        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(method, logEx)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Always returns False and builds nothing for this report type; the fact sheet is produced
    ''' only through RunHTMLReport.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Return False
        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(method, logEx)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "FactSheetReport"
        End Get

    End Property


End Class

Public Class FineReport

    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Date bounds passed to the stored procedure and shown in the header through GetDateRange.
    ''' </summary>
    Private mStartDate As Date
    Private mEndDate As Date
    ''' <summary>
    ''' Created and filled by RunReport; RunHTMLReport reads its "Fines" table.
    ''' </summary>
    Private mDS As DataSet


    ''' <summary>
    ''' An iClientID of 0 makes RunHTMLReport add a grand-total line across all clients.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal StartDate As Date, ByVal EndDate As Date, ByVal sReportTitle As String)

        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.Fines)
        Me.ClientID = iClientID
        mStartDate = StartDate
        mEndDate = EndDate
        Me.ReportTitle = sReportTitle
    End Sub

    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            Try

                Dim sb As New System.Text.StringBuilder

                sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")

                sb.Append("<head><title>")
                sb.Append(FactSheetReport.EncodeText(Me.ReportTitle))
                sb.Append("</title>")
                sb.Append("<script language=""javascript"" type=""text/javascript"">" & _
                    " function fPrint()")
                sb.Append("{")
                sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sb.Append(" window.print();")
                sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                sb.Append("}")
                sb.Append("</script> ")

                sb.Append("</head><body>")

                'css
                sb.Append("<style type=""text/css"">")
                sb.Append("table.bodyStyle {")
                sb.Append(vbCrLf)
                sb.Append("page-break-after:auto; ")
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

                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")

                sb.Append(vbCrLf)

                sb.Append("p.break { page-break-before: always; }")
                sb.Append(vbCrLf)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbCrLf)

                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbCrLf)
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                ' Matches the ten column headings written for each client group, so spanning cells
                ' cover the full row.
                Dim iCol As Integer = 10

                sb.Append("<thead>")
                sb.Append("<tr><td class=""header"" colspan=""" & iCol.ToString & """>" & _
                    FactSheetReport.TitleHtml(Me.ReportTitle) & "</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""" & iCol.ToString & """>" & _
                    GetDateRange() & "</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("</thead>")


                ' 0 means no group is open yet, so the first row starts a group without closing
                ' one first.
                Dim iClientID As Integer = 0
                Dim sClientName As String = ""
                ' iTotalFines counts rows for the current client and is reset for each group;
                ' iGrandSubUnits counts every row in the table.
                Dim iTotalFines As Integer = 0
                Dim iGrandSubUnits As Integer = 0

                ' Groups are found only by a change in ClientID between neighbouring rows, so rows
                ' must arrive ordered by client; otherwise one client shows up in several groups.
                For Each dr As DataRow In mDS.Tables("Fines").Rows

                    If iClientID <> AlmeVo.xNullFunctions.iNull(dr("ClientID"), 0, True) Then
                        ' Closes the previous client's group: it writes that client's subtotal,
                        ' ends its table, and opens a new nested table with a blank spacer row, so
                        ' each client gets its own table.
                        If iClientID <> 0 Then
                            sb.Append("<tr>")
                            ' Adds the plural s unless the count is exactly 1: 1 gives "1 fine"
                            ' and 3 gives "3 fines".
                            sb.Append("<td align=""left"" colspan=""" & iCol.ToString & """ height=""22"">" & sClientName & ":&nbsp;&nbsp;" & iTotalFines.ToString & " fine" & IIf(iTotalFines = 1, "", "s") & "</td>")
                            sb.Append("</tr>")
                            sb.Append("</td></tr></table>")
                            sb.Append("</table>" & vbCrLf)
                            sb.Append("<table width = ""100%"" border = ""0"">")
                            sb.Append(vbCrLf)
                            sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                            sb.Append("<tr><td colspan=""")
                            sb.Append(iCol.ToString & """>&nbsp;</td></tr>")
                        End If
                        sb.Append("<tr>")
                        ' A full-width client name row, followed by the ten column headings
                        ' repeated for every client group.
                        sb.Append("<th colspan=""" & iCol.ToString & """ align=""left"">" & FactSheetReport.EncodeText(AlmeVo.xNullFunctions.sNull(dr("ClientName"), 0, True)) & "</th>")
                        sb.Append("</tr>")
                        sb.Append("<tr>")
                        sb.Append("<th align=""left"">Group</th>")
                        sb.Append("<th align=""left"">Lot #</th>")
                        sb.Append("<th align=""left"">Address</th>")
                        sb.Append("<th align=""left"">Unit #</th>")
                        sb.Append("<th align=""left"">Owner</th>")
                        sb.Append("<th align=""left"">Fine Date</th>")
                        sb.Append("<th align=""left"">Amount</th>")
                        sb.Append("<th align=""left"">Violation #</th>")
                        sb.Append("<th align=""left"">Category</th>")
                        sb.Append("<th align=""left"">Violation</th>")
                        sb.Append("</tr>")
                        iClientID = AlmeVo.xNullFunctions.iNull(dr("ClientID"), 0, True)
                        ' Kept already encoded, so the subtotal lines can insert it directly
                        ' without encoding it again.
                        sClientName = FactSheetReport.EncodeText(AlmeVo.xNullFunctions.sNull(dr("ClientName"), 0, True))
                        iTotalFines = 0
                    End If

                    sb.Append("<tr>")

                    sb.Append("<td align=""left"">" & FactSheetReport.EncodeText(AlmeVo.xNullFunctions.sNull(dr("GroupName"), 0, True)) & "</td>")

                    sb.Append("<td align=""left"">" & IIf(AlmeVo.xNullFunctions.sNull(dr("LotNumber"), 0, True) = "", "", FactSheetReport.EncodeText(AlmeVo.xNullFunctions.sNull(dr("LotNumber"), 0, True))) & "</td>")

                    sb.Append("<td align=""left"">" & FactSheetReport.EncodeText(AlmeVo.xNullFunctions.sNull(dr("Address1"), 0, True)) & "</td>")

                    sb.Append("<td align=""left"">" & FactSheetReport.EncodeText(AlmeVo.xNullFunctions.sNull(dr("UnitNumber"), 0, True)) & "</td>")

                    sb.Append("<td align=""left"">" & FactSheetReport.EncodeText(AlmeVo.xNullFunctions.sNull(dr("DisplayName"), 0, True)) & "</td>")

                    sb.Append("<td align=""left"">")
                    ' The date is formatted in the current culture's short date form.
                    sb.Append(CType(AlmeVo.xNullFunctions.dNull(dr("FineDate"), 0, True), Date).ToShortDateString)
                    sb.Append("</td>")
                    ' FormatCurrency follows the current culture, so 25 shows as "$25.00" under
                    ' en-US.
                    sb.Append("<td align=""left"">" & FormatCurrency(AlmeVo.xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)) & "</td>")

                    sb.Append("<td align=""left"">" & FactSheetReport.EncodeText(AlmeVo.xNullFunctions.sNull(dr("ViolationNumber"), 0, True)) & "</td>")

                    sb.Append("<td align=""left"">" & FactSheetReport.EncodeText(AlmeVo.xNullFunctions.sNull(dr("CategoryName"), 0, True)) & "</td>")

                    sb.Append("<td align=""left"">" & FactSheetReport.EncodeText(AlmeVo.xNullFunctions.sNull(dr("ItemName"), 0, True)) & "</td>")

                    sb.Append("</tr>")

                    iTotalFines += 1
                    iGrandSubUnits += 1
                Next

                ' Subtotal for the last client, which the loop never closes. With no rows at all,
                ' this still prints ":  0 fines" with an empty name.
                sb.Append("<tr>")
                sb.Append("<td align=""left"" colspan=""" & iCol.ToString & """ height=""22"">" & sClientName & ":&nbsp;&nbsp;" & iTotalFines.ToString & " fine" & IIf(iTotalFines = 1, "", "s") & "</td>")
                sb.Append("</tr>")

                ' Shown only when the report is not limited to one client. With 3 fines for one
                ' client and 1 for another, the lines read 3 fines, 1 fine, then Grand Total: 4
                ' fines.
                If Me.ClientID = 0 Then
                    sb.Append("<tr>")
                    sb.Append("<td align=""left"" colspan=""" & iCol.ToString & """ height=""22"">Grand Total:&nbsp;&nbsp;" & iGrandSubUnits.ToString & " fine" & IIf(iGrandSubUnits = 1, "", "s") & "</td>")
                    sb.Append("</tr>")
                End If

                ' Ends the last group's nested table and then the outer table.
                sb.Append("</td></tr></table>")
                sb.Append("</table>" & vbCrLf)

                sb.Append("</body></html>")
                mHTML = sb.ToString

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(method, logEx)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

    ''' <summary>
    ''' Loads the data, then renders it. Its result is the result of RunHTMLReport, or False if the
    ''' fill fails.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            Dim sSQL As String

            ' A new DataSet for each run, so rows from an earlier run are never mixed in.
            mDS = New DataSet


            sSQL = ""
            ' The arguments go in this order: client id, start date, end date, then the RefID of
            ' the current global user. Each one is formatted by the shared null helpers and joined
            ' into the statement text.
            sSQL = "EXEC GetFineReportData " & AlmeVo.xNullFunctions.iNull(Me.ClientID, 1, True) & ", " & _
                    AlmeVo.xNullFunctions.dNull(mStartDate, 1, True) & ", " & _
                    AlmeVo.xNullFunctions.dNull(mEndDate, 1, True) & ", " & _
                    AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)

            ' The fill target is the table "Fines", the name RunHTMLReport reads. erMsg is passed
            ' along so a fill failure can report its message.
            If Globals.DT.SelectFill(sSQL, "Fines", mDS, erMsg) Then
                Return RunHTMLReport(erMsg)
            Else
                Return False
            End If

        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(method, logEx)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Treats any date at or before the value dNull returns for Nothing as unset. No start and an
    ''' end not after the start gives "All Dates". No start with a later end gives "Before" plus the
    ''' end date. A start with no end gives "After" plus the start date. Otherwise both dates are
    ''' joined with " - ".
    ''' </summary>
    Private Function GetDateRange() As String

        If mStartDate <= AlmeVo.xNullFunctions.dNull(Nothing, 0, True) Then
            If mEndDate <= mStartDate Then
                Return "All Dates"
            Else
                Return "Before " & mEndDate.ToShortDateString
            End If
        ElseIf mEndDate <= AlmeVo.xNullFunctions.dNull(Nothing, 0, True) Then
            Return "After " & mStartDate.ToShortDateString
        Else
            Return mStartDate.ToShortDateString & " - " & mEndDate.ToShortDateString
        End If

    End Function

    ''' <summary>
    ''' A fixed name that identifies this report type.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "FineReport"
        End Get
    End Property

End Class
