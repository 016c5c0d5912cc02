' Produces a printable HTML emergency contact list for one client. RunReport fills a new DataSet
' with a "Contacts" table from a stored procedure, then calls RunHTMLReport, which turns those
' rows into an eight-column page and stores it in the inherited mHTML. Both methods report failure
' by returning False with erMsg set, and catch any exception into erMsg. RunHTMLReport reads mDS
' directly, so it needs RunReport to have filled it first; otherwise the table lookup throws and
' the method returns False with that message.
Imports System.Net
Imports System.Text
Imports CaliberData
Imports AlmeVo
Public Class EmergencyContactReport
    Inherits CommonClasses.ReportBase
    ''' <summary>
    ''' Holds the data for the latest run; RunReport replaces it with a new DataSet each time before
    ''' filling it.
    ''' </summary>
    Dim mDS As DataSet

    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "EmergencyContactReport"
        End Get
    End Property

    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal sReportName As String, ByVal sClientName As String, iClientID As Integer)
        ' The base class gets the connection and the report type; title, client name and client id
        ' are then set on inherited properties that the HTML and the data query read later.
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.EmergencyContactReport)
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        Me.ClientID = iClientID
    End Sub

    ''' <summary>
    ''' Builds the whole page into one StringBuilder and assigns mHTML only after the last tag is
    ''' appended, so an exception part way leaves mHTML unchanged.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Dim sb As StringBuilder
        Dim ColumnCount As Integer

        Try
            sb = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")

            sb.Append("<head><title>")
            sb.Append(WebUtility.HtmlEncode(ReportTitle))
            sb.Append("</title>")
            ' fPrint hides the elements with ids lPrint and lClose while window.print runs, then
            ' makes them visible again.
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
            sb.Append("table.bodyStyle td.headerSec {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
            sb.Append("}")
            sb.Append(vbCrLf)
            sb.Append("table.bodyStyle td {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            ' This Office style marks each cell as text, so values such as account numbers or
            ' phones with leading zeros stay as typed when the page is opened in a spreadsheet.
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

            ' When printed, the thead block (client name, title and column headings) repeats at
            ' the top of every page.
            sb.Append("@media print {")
            sb.Append("thead {display: table-header-group;}")
            sb.Append("}")
            sb.Append(vbCrLf)
            sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
            sb.Append("</style>")
            sb.Append(vbCrLf)
            sb.Append("</head><body>")
            sb.Append("<table width = ""100%"" border = ""0"">")
            sb.Append(vbCrLf)
            sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")
            ' Must equal the number of th cells below so the client name and title rows span the
            ' full width; adding a column means changing both.
            ColumnCount = 8
            sb.Append("<thead>")
            sb.Append("<tr><td class=""header"" colspan=""")
            sb.Append(ColumnCount.ToString)
            sb.Append(""">")
            ' Client name and title are HTML-encoded, so a name like "A & B" is written as "A
            ' &amp; B".
            sb.Append(WebUtility.HtmlEncode(ClientName))
            sb.Append("</td></tr>")
            sb.Append("<tr><td class=""header"" colspan=""")
            sb.Append(ColumnCount.ToString)
            sb.Append(""">")
            sb.Append(WebUtility.HtmlEncode(ReportTitle))
            sb.Append("</td></tr>")
            ' Single-cell spacer row between the titles and the column headings.
            sb.Append("<tr><td>&nbsp;</td></tr>")
            sb.Append("<tr>")
            sb.Append("<th align=""left"">Account #</th>")
            sb.Append("<th align=""left"">Address</th>")
            sb.Append("<th align=""left"">Unit #</th>")
            sb.Append("<th align=""left"">Name</th>")
            sb.Append("<th align=""left"">Relationship</th>")
            sb.Append("<th align=""left"">Primary Phone</th>")
            sb.Append("<th align=""left"">Secondary Phone</th>")
            sb.Append("<th align=""left"">Email</th>")
            sb.Append("</tr>")
            sb.Append("</thead>")

            ' An empty filter returns every row of the Contacts table; with no rows only the
            ' header is written. Each column name read below must exist in the result, or the
            ' lookup throws and the method returns False.
            For Each dr As DataRow In mDS.Tables("Contacts").Select("")
                sb.Append("<tr>")
                sb.Append("<td>")
                ' Every value goes through xNullFunctions.sNull and then HtmlEncode, so a stored
                ' "<" appears as "&lt;" and cannot change the page markup.
                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("AccountNumber"))))
                sb.Append("</td>")

                sb.Append("<td>")
                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Address1"))))
                sb.Append("</td>")

                sb.Append("<td>")
                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("UnitNumber"))))
                sb.Append("</td>")

                sb.Append("<td>")
                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Name"))))
                sb.Append("</td>")

                sb.Append("<td>")
                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Relationship"))))
                sb.Append("</td>")

                sb.Append("<td>")
                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("PrimaryPhone"))))
                sb.Append("</td>")

                sb.Append("<td>")
                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("SecondaryPhone"))))
                sb.Append("</td>")

                sb.Append("<td>")
                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Email"))))
                sb.Append("</td>")

                sb.Append("</tr>")
            Next
            ' Trailing spacer row, then the inner and outer tables are closed in reverse order of
            ' opening.
            sb.Append("<tr><td>&nbsp;</td></tr>")
            sb.Append("</table></td></tr>")
            sb.Append("</table>")
            sb.Append(vbCrLf)
            sb.Append("</body></html>")
            mHTML = sb.ToString
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Entry point: load data first, then render; stops at the first step that returns False.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        Try
            mDS = New DataSet
            ' The client id is written into the EXEC text, e.g. ClientID 42 gives "EXEC
            ' [LoadEmergencyContactReportData] 42"; the rows land in the "Contacts" table that
            ' RunHTMLReport reads. On False, erMsg keeps whatever SelectFill set.
            If DT.SelectFill("EXEC [LoadEmergencyContactReportData] " & xNullFunctions.iNull(ClientID), "Contacts", mDS, erMsg) = False Then Return False
            ' Rendering runs only after a successful fill, so mDS holds the current client's rows
            ' here.
            If RunHTMLReport(erMsg) = False Then Return False
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
End Class
