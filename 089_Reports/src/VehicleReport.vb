' Builds a printable HTML vehicle roster for one client, with one table row per contact record
' showing unit, address, occupant, owner flag, primary user, parking space, vehicle, license and
' sticker. RunReport fills the Contacts table of mDS from a stored procedure keyed by the client
' ID given to the constructor, then calls RunHTMLReport, which writes the page into the inherited
' mHTML. Both methods return False with a message in erMsg when they fail.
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

Public Class VehicleReport
    Inherits ReportBase
    ''' <summary>
    ''' Filled by RunReport with the Contacts table, which RunHTMLReport reads by name.
    ''' </summary>
    Dim mDS As DataSet
    ''' <summary>
    ''' Stores the title, client name and client ID in inherited properties; the name heads the page
    ''' and the ID selects the data in RunReport.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal sReportName As String, sClientName As String, iClientID As Integer)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.VehicleRosterReport)
        ReportTitle = sReportName
        ClientName = sClientName
        ClientID = iClientID
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "VehicleReport"
        End Get
    End Property

    ''' <summary>
    ''' Renders every Contacts row in table order, with no grouping or totals. An exception is
    ''' caught, its message goes to erMsg, and False is returned with mHTML left as it was.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Using luTimeLogger = LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), LoggingService.MethodTimeLogger.cSharedReportGroup)
            Try

                Dim sb As StringBuilder = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(ReportTitle)
                sb.Append("</title>")
                ' fPrint hides the elements with ids lPrint and lClose while window.print runs and
                ' restores them afterwards, so those controls are left off the printout.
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
                ' Asks Excel to keep cell contents as text when this HTML is opened there, so
                ' values such as unit, license and sticker numbers are not reinterpreted as
                ' numbers.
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
                ' Repeating thead as a header group prints the client name, title and column
                ' headings at the top of each page.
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
                ' Nine columns in the heading row, so both title rows span the full table width.
                iColSpan = 9
                sb.Append("<thead>")
                sb.Append("<tr><td class=""header"" colspan=""" & iColSpan.ToString & """>")
                ' The client name is HTML-encoded and shown first, with the report title as a
                ' second centred line beneath it.
                sb.Append(HttpUtility.HtmlEncode(ClientName))
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""" & iColSpan.ToString & """>")
                sb.Append(ReportTitle)
                sb.Append("</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("<tr>")
                sb.Append("<th align=""left"">Unit #</th>")
                sb.Append("<th align=""left"">Unit Address 1</th>")
                sb.Append("<th align=""left"">Occupant</th>")
                sb.Append("<th align=""left"">Is Owner</th>")
                sb.Append("<th align=""left"">Primary User</th>")
                sb.Append("<th align=""left"">Parking Space#</th>")
                sb.Append("<th align=""left"">Vehicle</th>")
                sb.Append("<th align=""left"">License #</th>")
                sb.Append("<th align=""left"">Sticker</th>")
                sb.Append("</tr>")
                sb.Append("</thead>")

                Dim lClients As ArrayList = New ArrayList
                ' A DataTable rejects a second column with the same name, so RunHTMLReport needs a
                ' freshly filled mDS each time it runs, which RunReport provides by creating a new
                ' DataSet before rendering.
                mDS.Tables("Contacts").Columns.Add("Used", GetType(String))


                ' Each of the nine fields passes through sNull and then HtmlEncode, so markup
                ' characters in contact data show as text rather than being interpreted by the
                ' browser.
                For Each dr As DataRow In mDS.Tables("Contacts").Rows
                    sb.Append("<tr>")
                    sb.Append("<td align=""left"">")
                    sb.Append(HttpUtility.HtmlEncode(sNull(dr("UnitNumber"))))
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">")
                    sb.Append(HttpUtility.HtmlEncode(sNull(dr("Address1"))))
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">")
                    sb.Append(HttpUtility.HtmlEncode(sNull(dr("DisplayName"))))
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">")
                    ' IsOwner is written as its string form, not translated into a label.
                    sb.Append(HttpUtility.HtmlEncode(sNull(dr("IsOwner"))))
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">")
                    sb.Append(HttpUtility.HtmlEncode(sNull(dr("PrimaryUserName"))))
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">")
                    sb.Append(HttpUtility.HtmlEncode(sNull(dr("ParkingSpace"))))
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">")
                    sb.Append(HttpUtility.HtmlEncode(sNull(dr("Vehicle"))))
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">")
                    sb.Append(HttpUtility.HtmlEncode(sNull(dr("License"))))
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">")
                    sb.Append(HttpUtility.HtmlEncode(sNull(dr("Sticker"))))
                    sb.Append("</td>")
                    sb.Append("</tr>")
                Next

                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("</td></tr></table>")

                sb.Append("</table>")
                sb.Append(vbNewLine)
                sb.Append("</body></html>")

                ' mHTML is set only once the full document is built, so an exception mid-render
                ' keeps the previous value.
                mHTML = sb.ToString()
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        End Using
    End Function

    ''' <summary>
    ''' Loads the client's contacts and renders them, returning True only when both steps succeed.
    ''' When the fill fails, erMsg holds whatever SelectFill left there, and rendering is never
    ''' reached.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Using luTimeLogger = LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), LoggingService.MethodTimeLogger.cSharedReportGroup)
            Try

                ' A new DataSet per run gives RunHTMLReport a Contacts table without the column it
                ' adds during rendering.
                mDS = New DataSet


                ' The client ID is formatted by iNull and concatenated into the EXEC text as the
                ' procedure's only argument.
                If Not Globals.DT.SelectFill("EXEC [GetVehicleReportData] " & iNull(ClientID, 1, True), "Contacts", mDS, erMsg) Then
                    Return False
                End If

                If Not RunHTMLReport(erMsg) Then
                    Return False
                End If

                Return True

            Catch ex As Exception
                ' After the message is recorded, the function ends without an explicit Return, so
                ' Visual Basic returns the Boolean default, False.
                erMsg = ex.Message
            End Try
        End Using
    End Function
End Class
