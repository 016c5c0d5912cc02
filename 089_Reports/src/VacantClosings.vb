' Builds a printable HTML report of units whose vacancy changed between a start and an end date,
' followed by a per-client summary page. RunReport fills one DataSet with two tables, Closings and
' Counts, from stored procedures using the constructor's dates, then calls RunHTMLReport.
' RunHTMLReport writes every Closings row into a detail table, groups those rows into
' ClientClosingObj entries as it goes, and then writes one summary row per entry from that
' client's Counts row. The finished page is left in the inherited mHTML, and both methods signal
' failure by returning False with the reason in erMsg.
Imports System.Text
Imports CommonObjects
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Enums
Imports AlmeVo
Imports CommonClasses
Imports System.Web.Mail
Imports CaliberData
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Web
Imports System.Reflection


Public Class VacantClosings
Inherits ReportBase
	''' <summary>
	''' The date range comes from the constructor and is used both as the stored procedure arguments
	''' and as the range line under each table title.
	''' </summary>
	Dim mStartDate As Date
	Dim mEndDate As Date
	''' <summary>
	''' Holds the Closings and Counts tables filled by RunReport; RunHTMLReport reads both by name,
	''' so it can only run after both fills have succeeded.
	''' </summary>
	Dim mDS As DataSet

    ''' <summary>
    ''' Per-client accumulator built during the detail pass, with one instance per run of
    ''' consecutive Closings rows sharing a ClientID, kept in creation order for the summary pass.
    ''' </summary>
    Private Class ClientClosingObj
        Private mClientName As String = ""
        Private mClientID As Integer = 0
        Private mCount As Integer = 0

        Property ClientName() As String
            Get
                Return mClientName
            End Get
            Set(ByVal Value As String)
                mClientName = Value
            End Set
        End Property
        ''' <summary>
        ''' Exposed as String over an Integer field, so Visual Basic converts the value on every set
        ''' and get.
        ''' </summary>
        Property ClientID() As String
            Get
                Return mClientID
            End Get
            Set(ByVal Value As String)
                mClientID = Value
            End Set
        End Property

        ''' <summary>
        ''' Number of detail rows in this client's run, incremented once per Closings row by
        ''' RunHTMLReport.
        ''' </summary>
        Property Count() As Integer
            Get
                Return mCount
            End Get
            Set(ByVal value As Integer)
                mCount = value
            End Set
        End Property
    End Class

	''' <summary>
	''' Passes the report type to ReportBase and keeps the caller's title and date range; no data is
	''' queried until RunReport.
	''' </summary>
	Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal sReportName As String, ByVal dStart As Date, ByVal dEnd As Date)
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.VacantClosingReport)
        ReportTitle = sReportName
        mStartDate = dStart
        mEndDate = dEnd

    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "VacantClosings"
        End Get
    End Property

    ''' <summary>
    ''' Renders mDS into mHTML in two parts separated by a page break: a detail table with one row
    ''' per Closings row, then a summary table with one row per client entry. Any exception is
    ''' caught, its message goes to erMsg, and False is returned with mHTML left as it was.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' Using disposes the logger on every exit path, including the Return False inside the
        ' Catch block.
        Using luTimeLogger = LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), LoggingService.MethodTimeLogger.cSharedReportGroup)
            Try

                Dim sb As StringBuilder = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(ReportTitle)
                sb.Append("</title>")
                ' fPrint hides the elements with ids lPrint and lClose while window.print runs and
                ' then shows them again, so those controls stay out of the printout.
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
                sb.Append("table.bodyStyle td.headerSec {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle td {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt;")
                ' mso-number-format:\@ asks Excel to treat cell contents as text when this HTML is
                ' opened there, so unit numbers are not reinterpreted as numbers.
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
                sb.Append("border-left-width:0px;} ")
                sb.Append(vbNewLine)
                ' Used by the paragraph placed before the summary table, so the summary begins on
                ' a new printed page.
                sb.Append("p.break { page-break-before: always; }")
                sb.Append(vbNewLine)
                ' Displaying thead as a table header group makes the title, date range and column
                ' headings repeat at the top of each printed page.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbNewLine)
                sb.Append("</head><body>")
                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbNewLine)
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")
                Dim iColSpan As Integer

                ' Matches the four detail columns, so the title and date rows span the full table
                ' width.
                iColSpan = 4
                sb.Append("<thead>")
                sb.Append("<tr><td class=""header"" colspan=""" & iColSpan.ToString & """>")
                sb.Append(ReportTitle)
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""" & iColSpan.ToString & """>")
                sb.Append(mStartDate.ToShortDateString & " - " & mEndDate.ToShortDateString)
                sb.Append("</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")

                sb.Append("<tr>")
                sb.Append("<th align=""left"">Client</th>")
                sb.Append("<th align=""left"">Unit #</th>")
                sb.Append("<th align=""left"">Unit Address 1</th>")
                sb.Append("<th align=""center"">Vacancy Change Date</th>")
                sb.Append("</tr>")
                sb.Append("</thead>")

                Dim closings As ArrayList = New ArrayList
                Dim client As ClientClosingObj = Nothing
                ' Rows must arrive grouped by ClientID, because a new entry starts only when the
                ' ID differs from the previous row's. For IDs 5, 5, 7, 5 this yields three
                ' entries: 5 with Count 2, 7 with 1, and 5 with 1. The summary then lists client 5
                ' twice. With no rows, closings stays empty and the summary shows only its
                ' headings.
                For Each dr As DataRow In mDS.Tables("Closings").Rows
                    If client Is Nothing Then
                        client = New ClientClosingObj
                        client.ClientID = iNull(dr("ClientID"))
                        client.ClientName = sNull(dr("ClientName"))
                        closings.Add(client)

                    ElseIf client.ClientID <> iNull(dr("ClientID")) Then
                        client = New ClientClosingObj
                        client.ClientID = iNull(dr("ClientID"))
                        client.ClientName = sNull(dr("ClientName"))
                        closings.Add(client)
                    End If

                    sb.Append("<tr>")
                    sb.Append("<td>")
                    sb.Append(HttpUtility.HtmlEncode(sNull(dr("ClientName"))))
                    sb.Append("</td>")
                    sb.Append("<td>")
                    ' Shows LotNumber when it is non-empty and otherwise UnitNumber; a row with
                    ' LotNumber "A12" and UnitNumber "3" shows A12, while a row with an empty
                    ' LotNumber shows 3.
                    sb.Append(HttpUtility.HtmlEncode(CStr(IIf(sNull(dr("LotNumber")) <> "", sNull(dr("LotNumber")), sNull(dr("UnitNumber"))))))
                    sb.Append("</td>")
                    sb.Append("<td>")
                    sb.Append(HttpUtility.HtmlEncode(sNull(dr("Address1"))))
                    sb.Append("</td>")
                    sb.Append("<td align=""center"">")
                    ' The value from dNull is converted with CDate and printed in the current
                    ' culture's short date format.
                    sb.Append(CDate(dNull(dr("VacancyChangeDate"))).ToShortDateString)
                    sb.Append("</td>")

                    sb.Append("</tr>")

                    ' The count is incremented after the row is written and after any new entry is
                    ' created above, so a client's first row counts toward its own entry.
                    client.Count += 1

                Next

                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("</table></td></tr></table>")

                ' Starts the summary table on a new printed page through the p.break style.
                sb.Append("<p class=""break"">")

                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")


                ' Five summary columns: client, total units and three occupancy figures.
                iColSpan = 5
                sb.Append("<thead>")
                sb.Append("<tr><td class=""header"" colspan=""" & iColSpan.ToString & """>")
                sb.Append(ReportTitle)
                sb.Append(" - Summary</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""" & iColSpan.ToString & """>")
                sb.Append(mStartDate.ToShortDateString & " - " & mEndDate.ToShortDateString)
                sb.Append("</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")

                sb.Append("<tr>")
                sb.Append("<th align=""left"">Client</th>")
                sb.Append("<th align=""right"">Total Units</th>")
                sb.Append("<th align=""right"">Previous Occupied</th>")
                sb.Append("<th align=""right"">Occupied Changed</th>")
                sb.Append("<th align=""right"">Current Occupied</th>")
                sb.Append("</tr>")
                sb.Append("</thead>")

                ' Writes one summary row per client entry, in creation order; a client that has
                ' Counts data but no Closings rows never appears.
                For Each oClient As ClientClosingObj In closings
                    Dim pOccupied As Integer = 0
                    Dim occupiedChange As Integer = 0
                    Dim cOccupied As Integer = 0
                    Dim total As Integer = 0
                    ' Only the first Counts row matching the ClientID is used, and if none
                    ' matches, all four figures stay 0. Occupancy is derived from vacancy counts:
                    ' TotalCount 100 with PreviousVacantCount 8 and VacantCount 5 gives Previous
                    ' Occupied 92 and Current Occupied 95. Occupied Changed is VacantChangeCount
                    ' as stored.
                    For Each dirRow As DataRow In mDS.Tables("Counts").Select("ClientID = " & iNull(oClient.ClientID, 1, True))
                        total = iNull(dirRow("TotalCount"))

                        pOccupied = iNull(dirRow("TotalCount")) - iNull(dirRow("PreviousVacantCount"))
                        occupiedChange = iNull(dirRow("VacantChangeCount"))
                        cOccupied = iNull(dirRow("TotalCount")) - iNull(dirRow("VacantCount"))
                        Exit For
                    Next

                    Dim cnt As Integer = oClient.Count

                    sb.Append("<tr>")
                    sb.Append("<td>")
                    sb.Append(HttpUtility.HtmlEncode(oClient.ClientName))
                    sb.Append("</td>")
                    sb.Append("<td align=""right"">")
                    sb.Append(total)
                    sb.Append("</td>")
                    sb.Append("<td align=""right"">")
                    sb.Append(pOccupied)
                    sb.Append("</td>")
                    sb.Append("<td align=""right"">")
                    sb.Append(occupiedChange)
                    sb.Append("</td>")
                    sb.Append("<td align=""right"">")
                    sb.Append(cOccupied)
                    sb.Append("</td>")

                    sb.Append("</tr>")

                Next

                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("</table></td></tr>")

                sb.Append("</table>")
                sb.Append(vbNewLine)
                sb.Append("</body></html>")

                ' mHTML is assigned only after the whole document is built, so a failure part-way
                ' through keeps the previous value.
                mHTML = sb.ToString()
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        End Using
    End Function

    ''' <summary>
    ''' Loads both tables for the date range and then renders. If either fill returns False, the
    ''' method returns at once with erMsg as SelectFill left it, and rendering is never reached.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        Using luTimeLogger = LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), LoggingService.MethodTimeLogger.cSharedReportGroup)
            Try

                ' Each run starts from an empty DataSet, so Closings and Counts hold only this
                ' run's data.
                mDS = New DataSet


                ' Both dates are formatted by dNull and concatenated into the EXEC text as the
                ' procedure's start and end arguments.
                If Not Globals.DT.SelectFill("EXEC [GetVacantClosingsReportData] " & dNull(mStartDate, 1, True) & ", " & dNull(mEndDate, 1, True), "Closings", mDS, erMsg) Then
                    Return False
                End If

                If Not Globals.DT.SelectFill("EXEC [GetVacancyCounts] " & dNull(mStartDate, 1, True) & ", " & dNull(mEndDate, 1, True), "Counts", mDS, erMsg) Then
                    Return False
                End If


                ' Rendering reads both tables, so it runs only after both fills have succeeded.
                If Not RunHTMLReport(erMsg) Then
                    Return False
                End If

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        End Using
    End Function


End Class
