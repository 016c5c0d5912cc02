' Produces an HTML mailing matrix for one client. RunReport fills a fresh DataSet from a stored
' procedure and then calls RunHTMLReport, which writes every row of the "MailMatrix" table as one
' line of a 17-column table and stores the finished page in mHTML. The constructor only records
' the title, client name and client id that both methods read later. mDS is the state the two
' methods share, so RunHTMLReport must follow a successful fill. If it runs first, it reaches a
' null DataSet, and the caught exception makes it return False with the message in erMsg.
Imports CommonClasses
Imports CaliberData
Imports ControlsLib
Imports Newtonsoft.Json
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports LoggingService

Public Class MailingMatrixReport
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Holds the result of the last RunReport call. It is Nothing until then and is replaced by a
    ''' new DataSet on every run, so rows never carry over from one run to the next.
    ''' </summary>
    Dim mDS As DataSet

    ''' <summary>
    ''' Passes the connection and the MailingMatrix report type to the base class, then stores the
    ''' caller's display values; no data is loaded here.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal sReportName As String, ByVal sClientName As String, ByVal iClientID As Integer)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.MailingMatrix)
        ReportTitle = sReportName
        ClientName = sClientName
        ClientID = iClientID
    End Sub

    ''' <summary>
    ''' A fixed identifier for this report that does not depend on the title passed to the
    ''' constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "MailingMatrixReport"
        End Get
    End Property

    ''' <summary>
    ''' Builds the whole page in one StringBuilder and assigns it to mHTML only at the end. A
    ''' failure anywhere therefore leaves mHTML as it was and returns False with the exception
    ''' message instead of throwing.
    ''' </summary>
    <TimeLogged("Shared.Report Execution")>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Try
            Dim sb As New Text.StringBuilder
            sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sb.Append("<head><title>")
            ' Encoding keeps characters such as < or & in the title shown as text rather than read
            ' as markup; the client name and every cell value are encoded the same way.
            sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
            sb.Append("</title>")

            '*****PRINT FUNCTIONALITY*****
            sb.Append("<script language=""javascript"" type=""text/javascript""> ")
            ' Hides the elements with ids lPrint and lClose, prints, then shows them again, so
            ' those controls stay out of the printed copy.
            sb.Append("function fPrint()")
            sb.Append("{")
            sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
            sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
            sb.Append(" window.print();")
            sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
            sb.Append(" document.all.lClose.style.visibility = ""visible"";")
            sb.Append("}")
            sb.Append("</script> ")

            ''CSS STYLING SECTION
            sb.Append("<style type=""text/css"">")
            sb.Append("table.bodyStyle {")
            sb.Append(ControlChars.NewLine)
            sb.Append("background-color: white;")
            sb.Append(ControlChars.NewLine)
            sb.Append("cellpadding:0;cellspacing:0;")
            sb.Append("}")
            sb.Append(ControlChars.NewLine)


            sb.Append("table.bodyStyle th {")
            sb.Append(ControlChars.NewLine)
            sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
            sb.Append("cellpadding:0;cellspacing:0;")
            sb.Append("border-style:groove;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-bottom-width:2px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-top-width:0px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-right-width:0px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-left-width:0px;}")
            sb.Append(ControlChars.NewLine)

            sb.Append("table.bodyStyle td.header {")
            sb.Append(ControlChars.NewLine)
            sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
            sb.Append("}")
            sb.Append(ControlChars.NewLine)

            sb.Append("table.bodyStyle td.headerSec {")
            sb.Append(ControlChars.NewLine)
            sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
            sb.Append("}")
            sb.Append(ControlChars.NewLine)

            sb.Append("table.bodyStyle td {")
            sb.Append(ControlChars.NewLine)
            sb.Append("font-family:Arial;font-size:8pt;")
            ' This format tells Excel to read each cell as text when the page is opened there, so
            ' an account number like 00123 keeps its leading zeros instead of becoming 123.
            sb.Append("mso-number-format:\@;")
            sb.Append(ControlChars.NewLine)
            sb.Append("}")

            sb.Append("table.bodyStyle td.total {")
            sb.Append(ControlChars.NewLine)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("border-style:groove;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-bottom-width:0px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-top-width:1px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-right-width:0px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-left-width:0px;}")

            ' Showing the thead as a table header group makes the client name, title, date and
            ' column headings print again at the top of every page.
            sb.Append("@media print {")
            sb.Append("thead {display: table-header-group;}")
            sb.Append("}")

            sb.Append(ControlChars.NewLine)
            sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")

            sb.Append("</style>")
            '/CSS STYLING SECTION
            sb.Append(ControlChars.NewLine)

            sb.Append("</head><body>")
            sb.Append("<table width = ""100%"" border = ""0"">")
            sb.Append(ControlChars.NewLine)

            sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")
            ' Must equal the count of th cells below and of td cells per row (17), because it sets
            ' the colspan of the title rows and the footnote; adding a column means changing all
            ' three places.
            Dim numCols As Integer = 17

            sb.Append("<thead>")
            sb.Append("<tr><td class=""header"" colspan=""" & numCols.ToString & """>")
            sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
            sb.Append("</td></tr>")
            sb.Append("<tr><td class=""header"" colspan=""" & numCols.ToString & """>")
            sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
            sb.Append("</td></tr>")
            sb.Append("<tr><td class=""header"" colspan=""" & numCols.ToString & """>")
            sb.Append("As of: ")
            ' Uses the current culture's short date format and the day the page is built, not any
            ' date from the data.
            sb.Append(Date.Today.ToShortDateString)
            sb.Append("</td></tr>")
            sb.Append("<tr><td>&nbsp;</td></tr>")
            sb.Append("<tr>")

            sb.Append("<th align=""left"">Display Name</th>")
            sb.Append("<th align=""center"">Is Owner</th>")
            sb.Append("<th align=""center"">Is Occupant</th>")
            sb.Append("<th align=""center"">Is Renter</th>")
            sb.Append("<th align=""left"">First Name 1</th>")
            sb.Append("<th align=""left"">Last Name 1</th>")
            sb.Append("<th align=""left"">Account #</th>")
            sb.Append("<th align=""left"">Address 1</th>")
            sb.Append("<th align=""left"">Address 2</th>")
            sb.Append("<th align=""center"">Unit #</th>")
            sb.Append("<th align=""center"">Lot #</th>")
            sb.Append("<th align=""center"">Statements</th>")
            sb.Append("<th align=""center"">Compliance Letters</th>")
            sb.Append("<th align=""center"">Delinquency Letters</th>")
            sb.Append("<th align=""center"">Architectural Letters</th>")
            sb.Append("<th align=""center"">Miscellaneous Letters</th>")
            sb.Append("<th align=""center"">Coupons</th>")

            sb.Append("</tr>")
            sb.Append("</thead>")

            Dim dr As DataRow
            ' An empty filter makes Select return every row of the table; with no rows, only the
            ' headings and the footnote are written. Each value goes through sNull before
            ' HtmlEncode, and the cells must stay in the same order as the headings above.
            For Each dr In mDS.Tables("MailMatrix").Select("")
                sb.Append("<tr>")

                sb.Append("<td>")
                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("DisplayName"))))
                sb.Append("</td>")

                sb.Append("<td align=""center"">")
                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("IsOwner"))))
                sb.Append("</td>")

                sb.Append("<td align=""center"">")
                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("IsOccupant"))))
                sb.Append("</td>")

                sb.Append("<td align=""center"">")
                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("IsRenter"))))
                sb.Append("</td>")

                sb.Append("<td>")
                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("FirstName1"))))
                sb.Append("</td>")

                sb.Append("<td>")
                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("LastName1"))))
                sb.Append("</td>")

                sb.Append("<td>")
                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("AccountNumber"))))
                sb.Append("</td>")

                sb.Append("<td>")
                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("Address1"))))
                sb.Append("</td>")

                sb.Append("<td>")
                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("Address2"))))
                sb.Append("</td>")

                sb.Append("<td align=""center"">")
                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("UnitNumber"))))
                sb.Append("</td>")

                sb.Append("<td align=""center"">")
                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("LotNumber"))))
                sb.Append("</td>")

                sb.Append("<td align=""center"">")
                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("Statements"))))
                sb.Append("</td>")

                sb.Append("<td align=""center"">")
                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("Compliance"))))
                sb.Append("</td>")

                sb.Append("<td align=""center"">")
                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("Delinquency"))))
                sb.Append("</td>")

                sb.Append("<td align=""center"">")
                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("Architectural"))))
                sb.Append("</td>")

                sb.Append("<td align=""center"">")
                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("Miscellaneous"))))
                sb.Append("</td>")

                sb.Append("<td align=""center"">")
                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("Coupons"))))
                sb.Append("</td>")

                sb.Append("</tr>")
            Next

            sb.Append("<tr><td>&nbsp;</td></tr>")
            ' This method adds no asterisk itself, so any marker the footnote describes has to
            ' arrive inside the row values.
            sb.Append("<tr><td colspan=""" & numCols.ToString & """>* denotes mailing matrix item is using the default setting</td></tr>")

            sb.Append("</td></tr></table>")

            sb.Append("</table>")
            sb.Append(ControlChars.NewLine)
            sb.Append("</body></html>")

            mHTML = sb.ToString
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Fetches the data and then renders it. The result is True only when both the fill and the
    ''' HTML step succeed, and any exception is turned into False with its message in erMsg.
    ''' </summary>
    <TimeLogged("Shared.Report Execution")>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Try
            ' A new DataSet per call means a second run starts empty rather than adding to the
            ' previous rows.
            mDS = New DataSet
            ' ClientID passes through iNull and is appended as the procedure's only argument. The
            ' table name "MailMatrix" must match the one RunHTMLReport reads. When SelectFill
            ' returns False, the method returns at once without setting erMsg itself and skips the
            ' HTML step.
            If Not DT.SelectFill("EXEC [RPT_GetMailingMatrixReportDataForClientID] " & xNullFunctions.iNull(ClientID), "MailMatrix", mDS, erMsg) Then
                Return False
            End If
            If Not RunHTMLReport(erMsg) Then Return False
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

End Class
