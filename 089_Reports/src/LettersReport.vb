' Builds an HTML letters report for one client, or for all clients when ClientID is -1, over a
' date range. RunReport first runs a stored procedure into the "Letters" table of mDS and then
' calls RunHTMLReport. RunHTMLReport reads that table, groups rows by client, keeps only the
' letter types whose Show flags are set, and writes the finished page into mHTML. Each client
' group gets per-type subtotals, and a separate table at the end shows grand totals. Both methods
' report failure by returning False and passing an exception or fill message back through their
' ByRef string.
#Region " Imports "

Imports CommonClasses
Imports AlmeVo
Imports SharedObjects

#End Region

Public Class LettersReport
    Inherits ReportBase

#Region " Private Member Declarations "

    ''' <summary>
    ''' Each of these six flags does two jobs: it decides whether rows of its letter type are
    ''' rendered and counted, and whether that type's subtotal and total lines appear.
    ''' </summary>
    Private ShowViolation As Boolean
    Private ShowMaintenance As Boolean
    Private ShowArchitectural As Boolean
    Private ShowDelinquency As Boolean
    Private ShowMiscellaneous As Boolean
    Private ShowStatements As Boolean
    ''' <summary>
    ''' Each optional-column flag that is set adds one header cell, one cell per row and one to the
    ''' column span used by the heading rows.
    ''' </summary>
    Private ShowUnitNumber As Boolean
    Private ShowLotNumber As Boolean
    Private ShowAddress2 As Boolean
    ''' <summary>
    ''' The date range is sent unchanged to the stored procedure in RunReport; RunHTMLReport never
    ''' filters on it.
    ''' </summary>
    Private StartDate As Date
    Private EndDate As Date
    ''' <summary>
    ''' Filled only by RunReport. If RunHTMLReport runs before it, mDS is Nothing, so the first
    ''' table access throws and the Catch turns that into False with the exception message.
    ''' </summary>
    Private mDS As DataSet

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Only stores settings; no data is fetched until RunReport is called.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal bViolation As Boolean, ByVal bMaintenance As Boolean, ByVal bArchitectural As Boolean, ByVal bDelinquency As Boolean, ByVal bMiscellaneous As Boolean, ByVal bStatements As Boolean, ByVal bUnitNumber As Boolean, ByVal bLotNumber As Boolean, ByVal bAddress2 As Boolean, ByVal dtStartDate As Date, ByVal dtEndDate As Date)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.LettersReport)

        ReportTitle = "Letters Report"
        ClientID = iClientID
        ClientName = sClientName
        ShowViolation = bViolation
        ShowMaintenance = bMaintenance
        ShowArchitectural = bArchitectural
        ShowDelinquency = bDelinquency
        ShowMiscellaneous = bMiscellaneous
        ShowStatements = bStatements
        ShowUnitNumber = bUnitNumber
        ShowLotNumber = bLotNumber
        ShowAddress2 = bAddress2
        StartDate = dtStartDate
        EndDate = dtEndDate
    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Fixed identifier for the report, separate from the ReportTitle text shown on the page.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "LettersReport"
        End Get
    End Property

    ''' <summary>
    ''' Builds the whole page in one StringBuilder and assigns it to mHTML only at the end, so a
    ''' failure part-way leaves mHTML as it was.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Try
            Dim RptString As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            RptString.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            RptString.AppendFormat("<head><title>{0}</title>", ReportTitle)
            ' The print script hides the elements with ids lPrint and lClose while window.print
            ' runs, then shows them again, so they stay off the printout.
            RptString.Append("<script language=""javascript"" type=""text/javascript""> function fPrint(){")
            RptString.Append(" document.all.lPrint.style.visibility = ""hidden""; document.all.lClose.style.visibility = ""hidden"";")
            RptString.Append(" window.print();")
            RptString.Append(" document.all.lPrint.style.visibility = ""visible""; document.all.lClose.style.visibility = ""visible"";}")
            RptString.Append("</script> ")
            RptString.Append("<style type=""text/css"">")
            ' In AppendFormat a doubled brace prints one literal brace, and {0} is the line break;
            ' the CSS rules depend on that escaping to stay balanced.
            RptString.AppendFormat("table.bodyStyle {{{0}", vbCrLf)
            RptString.AppendFormat("background-color: white;{0}", vbCrLf)
            RptString.AppendFormat("cellpadding:0;cellspacing:0;}}{0}", vbCrLf)
            RptString.AppendFormat("table.bodyStyle th {{{0}", vbCrLf)
            RptString.Append("font-family:Arial;font-size:8pt; font-weight:bold;cellpadding:0;cellspacing:0;")
            RptString.AppendFormat("border-style:groove;{0}", vbCrLf)
            RptString.AppendFormat("border-bottom-width:2px;{0}", vbCrLf)
            RptString.AppendFormat("border-top-width:0px;{0}", vbCrLf)
            RptString.AppendFormat("border-right-width:0px;{0}", vbCrLf)
            RptString.AppendFormat("border-left-width:0px;}}{0}", vbCrLf)
            RptString.AppendFormat("table.bodyStyle td.header {{{0}", vbCrLf)
            RptString.AppendFormat("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;}}{0}", vbCrLf)
            RptString.AppendFormat("table.bodyStyle td.headerSec {{{0}", vbCrLf)
            RptString.AppendFormat("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;}}{0}", vbCrLf)
            RptString.AppendFormat("table.bodyStyle td {{{0}", vbCrLf)
            ' mso-number-format:\@ makes Excel treat each cell as text when this HTML is opened
            ' there. In this rule the line break comes before the closing brace.
            RptString.AppendFormat("font-family:Arial;font-size:8pt;mso-number-format:\@;{0}}}", vbCrLf)
            RptString.AppendFormat("table.bodyStyle td.total {{{0}", vbCrLf)
            RptString.Append("font-family:Arial;font-size:8pt;cellpadding:0;")
            RptString.AppendFormat("border-style:groove;{0}", vbCrLf)
            RptString.AppendFormat("border-bottom-width:0px;{0}", vbCrLf)
            RptString.AppendFormat("border-top-width:1px;{0}", vbCrLf)
            RptString.AppendFormat("border-right-width:0px;{0}", vbCrLf)
            RptString.Append("border-left-width:0px;}")
            ' Displaying thead as a table-header-group repeats the title and column headings on
            ' every printed page.
            RptString.AppendFormat("@media print {{thead {{display: table-header-group;}}}}{0}", vbCrLf)
            RptString.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
            RptString.AppendFormat("</style>{0}", vbCrLf)
            RptString.Append("</head><body>")
            RptString.AppendFormat("<table width = ""100%"" border = ""0"">{0}", vbCrLf)
            RptString.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")

            ' In VB, CInt(True) is -1, so Abs turns each set flag into 1. The 8 counts the fixed
            ' columns. Example: unit and lot shown, Address 2 hidden gives 8 + 1 + 1 + 0 = 10.
            Dim iColSpan As Integer = 8 + System.Math.Abs(CInt(ShowUnitNumber)) + System.Math.Abs(CInt(ShowLotNumber)) + System.Math.Abs(CInt(ShowAddress2))

            ' Total counters run across all clients and feed the summary table. Cur counters hold
            ' one client's counts and are reset after that client's subtotal rows.
            Dim TotalVios As Integer = 0
            Dim TotalWos As Integer = 0
            Dim TotalArch As Integer = 0
            Dim TotalDelq As Integer = 0
            Dim TotalMisc As Integer = 0
            Dim TotalState As Integer = 0
            Dim CurVios As Integer = 0
            Dim CurWos As Integer = 0
            Dim CurArch As Integer = 0
            Dim CurDelq As Integer = 0
            Dim CurMisc As Integer = 0
            Dim CurState As Integer = 0
            RptString.Append("<thead>")
            ' In all-clients mode the title comes first, followed by "All Clients". Otherwise the
            ' HTML-encoded client name comes first and the title second.
            If ClientID = -1 Then
                RptString.AppendFormat("<tr><td class=""header"" colspan=""{0}"">{1}</td></tr>", iColSpan.ToString, ReportTitle)
                RptString.AppendFormat("<tr><td class=""header"" colspan=""{0}"">All Clients</td></tr>", iColSpan.ToString)
            Else
                RptString.AppendFormat("<tr><td class=""header"" colspan=""{0}"">{1}</td></tr>", iColSpan.ToString, System.Net.WebUtility.HtmlEncode(ClientName))
                RptString.AppendFormat("<tr><td class=""header"" colspan=""{0}"">{1}</td></tr>", iColSpan.ToString, ReportTitle)
            End If
            RptString.Append("<tr><td>&nbsp;</td></tr>")
            RptString.Append("<tr>")
            RptString.Append("<th align=""left"">Letter Type</th>")
            RptString.Append("<th align=""left"">Letter Date</th>")
            RptString.Append("<th align=""left"">Letter</th>")
            RptString.Append("<th align=""left"">Recipient</th>")
            RptString.Append("<th align=""left"">Additional Info</th>")
            RptString.Append("<th align=""left"">Owner</th>")
            RptString.Append("<th align=""left"">Account Number</th>")
            RptString.Append("<th align=""left"">Unit Address</th>")
            If ShowUnitNumber Then
                RptString.Append("<th align=""left"">Unit #</th>")
            End If
            If ShowLotNumber Then
                RptString.Append("<th align=""left"">Lot #</th>")
            End If
            If ShowAddress2 Then
                RptString.Append("<th align=""left"">Address 2</th>")
            End If
            RptString.Append("</tr>")
            RptString.Append("</thead>")

            ' First pass: collects each ClientID once, in the order of the rows sorted by
            ' ClientName, pairing it with its name in al. aClientIDs exists only for the Contains
            ' check that skips duplicates.
            Dim aClientIDs As New ArrayList
            Dim al As New ArrayList
            Dim dr As DataRow

            ' An empty filter selects every row. Sorting by ClientName makes the client groups
            ' appear alphabetically.
            For Each dr In mDS.Tables("Letters").Select("", "ClientName, LetterType")
                If Not aClientIDs.Contains(xNullFunctions.iNull(dr("ClientID"), 0, True)) Then
                    aClientIDs.Add(xNullFunctions.iNull(dr("ClientID"), 0, True))
                    al.Add(New ComboObj(xNullFunctions.iNull(dr("ClientID"), 0, True), xNullFunctions.sNull(dr("ClientName"), 0, True)))
                End If
            Next dr
            Dim drv As ComboObj
            Dim drc() As DataRow
            ' Second pass: one group per distinct client, each made of detail rows, subtotal rows
            ' and a spacer.
            For Each drv In al
                ' The client-name row is written only in all-clients mode, because the
                ' single-client heading already shows the name.
                If ClientID = -1 Then
                    RptString.Append("<tr>")
                    RptString.AppendFormat("<td colspan=""{0}""><b>{1}</b></td>", iColSpan.ToString, System.Net.WebUtility.HtmlEncode(drv.Text))
                    RptString.Append("</tr>")
                End If
                ' Builds the filter text from the group's ID and sorts the client's rows by
                ' LetterType, so rows of the same type sit together.
                drc = mDS.Tables("Letters").Select("ClientID = " & xNullFunctions.iNull(drv.ID, 1, True), "LetterType")
                For Each dr In drc
                    ' VB's And binds tighter than Or, so each type name pairs with its own flag.
                    ' Rows whose type is disabled, or is none of these six names, are neither
                    ' shown nor counted.
                    If xNullFunctions.sNull(dr("LetterType"), 0, True) = "Violation" And ShowViolation Or
                xNullFunctions.sNull(dr("LetterType"), 0, True) = "WorkOrder" And ShowMaintenance Or
                xNullFunctions.sNull(dr("LetterType"), 0, True) = "Architectural" And ShowArchitectural Or
                xNullFunctions.sNull(dr("LetterType"), 0, True) = "Delinquency" And ShowDelinquency Or
                xNullFunctions.sNull(dr("LetterType"), 0, True) = "Miscellaneous" And ShowMiscellaneous Or
                xNullFunctions.sNull(dr("LetterType"), 0, True) = "Statement" And ShowStatements Then
                        'Totals
                        Select Case xNullFunctions.sNull(dr("LetterType"), 0, True)
                            ' The six cases match the names in the filter above, so every rendered
                            ' row increments exactly one client counter and one total counter.
                            Case "Architectural"
                                TotalArch += 1
                                CurArch += 1
                            Case "Delinquency"
                                TotalDelq += 1
                                CurDelq += 1
                            Case "Miscellaneous"
                                TotalMisc += 1
                                CurMisc += 1
                            Case "Statement"
                                TotalState += 1
                                CurState += 1
                            Case "Violation"
                                TotalVios += 1
                                CurVios += 1
                            Case "WorkOrder"
                                TotalWos += 1
                                CurWos += 1
                        End Select
                        ' Cells are written in the same order as the header columns, and the
                        ' optional cells use the same flags, so each row has iColSpan cells.
                        RptString.Append("<tr>")
                        ' Data values are HTML-encoded so characters such as < or & in the data do
                        ' not break the markup.
                        RptString.AppendFormat("<td align=""left"" valign=""top"">{0}</td>", System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("LetterType"), 0, True)))
                        ' The date passes through dNull and CDate and is formatted with
                        ' ToShortDateString, so its layout follows the current culture.
                        RptString.AppendFormat("<td align=""left"" valign=""top"">{0}</td>", CDate(xNullFunctions.dNull(dr("LetterDate"), 0, True)).ToShortDateString)
                        RptString.AppendFormat("<td align=""left"" valign=""top"">{0}</td>", System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Letter"), 0, True)))
                        RptString.AppendFormat("<td align=""left"" valign=""top"">{0}</td>", System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Recipient"), 0, True)))
                        RptString.AppendFormat("<td align=""left"" valign=""top"">{0}</td>", System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("AdditionalInfo"), 0, True)))
                        RptString.AppendFormat("<td align=""left"" valign=""top"">{0}</td>", System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Owner"), 0, True)))
                        RptString.AppendFormat("<td align=""left"" valign=""top"">{0}</td>", System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("AccountNumber"), 0, True)))
                        RptString.AppendFormat("<td align=""left"" valign=""top"">{0}</td>", System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Address1"), 0, True)))
                        If ShowUnitNumber Then
                            RptString.AppendFormat("<td align=""left"" valign=""top"">{0}</td>", System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("UnitNumber"), 0, True)))
                        End If
                        If ShowLotNumber Then
                            RptString.AppendFormat("<td align=""left"" valign=""top"">{0}</td>", System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("LotNumber"), 0, True)))
                        End If
                        If ShowAddress2 Then
                            RptString.AppendFormat("<td align=""left"" valign=""top"">{0}</td>", System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Address2"), 0, True)))
                        End If
                        RptString.Append("</tr>")
                    End If
                Next
                ' Subtotal rows: the label spans iColSpan - 1 columns and the count fills the last
                ' column. Example: iColSpan 10 gives a 9-column label. A row appears for each
                ' enabled type, even when the count is 0.
                If ShowViolation Then
                    RptString.Append("<tr>")
                    RptString.AppendFormat("<td align=""right"" colspan=""{0}""><b>Violation Letters:&nbsp;</b></td>", (iColSpan - 1).ToString)
                    RptString.AppendFormat("<td align=""left""><b>{0}</b></td>", CurVios)
                    RptString.Append("</tr>")
                End If
                If ShowMaintenance Then
                    RptString.Append("<tr>")
                    RptString.AppendFormat("<td align=""right"" colspan=""{0}""><b>Work Orders:&nbsp;</b></td>", (iColSpan - 1).ToString)
                    RptString.AppendFormat("<td align=""left""><b>{0}</b></td>", CurWos)
                    RptString.Append("</tr>")
                End If
                If ShowArchitectural Then
                    RptString.Append("<tr>")
                    RptString.AppendFormat("<td align=""right"" colspan=""{0}""><b>Architectural Letters:&nbsp;</b></td>", (iColSpan - 1).ToString)
                    RptString.AppendFormat("<td align=""left""><b>{0}</b></td>", CurArch)
                    RptString.Append("</tr>")
                End If
                If ShowDelinquency Then
                    RptString.Append("<tr>")
                    RptString.AppendFormat("<td align=""right"" colspan=""{0}""><b>Delinquency Letters:&nbsp;</b></td>", (iColSpan - 1).ToString)
                    RptString.AppendFormat("<td align=""left""><b>{0}</b></td>", CurDelq)
                    RptString.Append("</tr>")
                End If
                If ShowMiscellaneous Then
                    RptString.Append("<tr>")
                    RptString.AppendFormat("<td align=""right"" colspan=""{0}""><b>Miscellaneous Letters:&nbsp;</b></td>", (iColSpan - 1).ToString)
                    RptString.AppendFormat("<td align=""left""><b>{0}</b></td>", CurMisc)
                    RptString.Append("</tr>")
                End If
                If ShowStatements Then
                    RptString.Append("<tr>")
                    RptString.AppendFormat("<td align=""right"" colspan=""{0}""><b>Statements:&nbsp;</b></td>", (iColSpan - 1).ToString)
                    RptString.AppendFormat("<td align=""left""><b>{0}</b></td>", CurState)
                    RptString.Append("</tr>")
                End If
                ' Resetting here makes the next client's subtotals start at zero, while the Total
                ' counters keep running.
                CurVios = 0
                CurWos = 0
                CurArch = 0
                CurDelq = 0
                CurMisc = 0
                CurState = 0
                ' Blank row separating one client group from the next.
                RptString.Append("<tr><td>&nbsp;</td></tr>")
            Next
            ' Closes the inner report table and the row and table that wrap it.
            RptString.Append("</table></td></tr>")
            RptString.AppendFormat("</table>{0}", vbCrLf)

            ' A separate narrow summary table of grand totals, placed after the client groups.
            RptString.AppendFormat("<table width = ""200px"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border = ""0"">{0}", vbCrLf)
            RptString.Append("<tr>")
            RptString.Append("<th align=""left"">Letter Type</th>")
            RptString.Append("<th align=""right"">Count</th>")
            RptString.Append("</tr>")
            ' Only enabled types are listed, in the same order as the per-client subtotals.
            If ShowViolation Then
                RptString.Append("<tr>")
                RptString.Append("<td align=""left"">Violation Letters: </td>")
                RptString.AppendFormat("<td align=""right"">{0}</td>", TotalVios)
                RptString.Append("</tr>")
            End If
            If ShowMaintenance Then
                RptString.Append("<tr>")
                RptString.Append("<td align=""left"">Work Orders: </td>")
                RptString.AppendFormat("<td align=""right"">{0}</td>", TotalWos)
                RptString.Append("</tr>")
            End If
            If ShowArchitectural Then
                RptString.Append("<tr>")
                RptString.Append("<td align=""left"">Architectural Letters: </td>")
                RptString.AppendFormat("<td align=""right"">{0}</td>", TotalArch)
                RptString.Append("</tr>")
            End If
            If ShowDelinquency Then
                RptString.Append("<tr>")
                RptString.Append("<td align=""left"">Delinquency Letters: </td>")
                RptString.AppendFormat("<td align=""right"">{0}</td>", TotalDelq)
                RptString.Append("</tr>")
            End If
            If ShowMiscellaneous Then
                RptString.Append("<tr>")
                RptString.Append("<td align=""left"">Miscellaneous Letters: </td>")
                RptString.AppendFormat("<td align=""right"">{0}</td>", TotalMisc)
                RptString.Append("</tr>")
            End If
            If ShowStatements Then
                RptString.Append("<tr>")
                RptString.Append("<td align=""left"">Statements: </td>")
                RptString.AppendFormat("<td align=""right"">{0}</td>", TotalState)
                RptString.Append("</tr>")
            End If
            ' The grand total adds all six counters. Disabled types never increment, so the sum
            ' equals the number of rendered detail rows. Example: 3 violation rows and 2 statement
            ' rows give 5.
            RptString.Append("<tr>")
            RptString.Append("<td align=""right"">Total: </td>")
            RptString.AppendFormat("<td align=""right"" style=""border-top: black solid 1px""><b>{0}</b></td>", TotalVios + TotalWos + TotalArch + TotalDelq + TotalMisc + TotalState)
            RptString.Append("</tr>")
            RptString.AppendFormat("</table>{0}", vbCrLf)
            RptString.Append("</body></html>") 'end tags for previous html table
            ' The finished HTML is kept in mHTML for whatever displays or saves the report.
            mHTML = RptString.ToString

            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Order matters: the fill must succeed before rendering, because RunHTMLReport depends on the
    ''' "Letters" table.
    ''' </summary>
    Public Overrides Function RunReport(ByRef eMsg As String) As Boolean
        Try
            ' A new DataSet on every run keeps rows from an earlier run from mixing into this one.
            mDS = New DataSet
            Dim sSQL As String = ""
            ' The procedure call is built as text with the arguments in this order: client ID,
            ' start date, end date. Each argument is written as iNull or dNull returns it with a
            ' second argument of 1.
            sSQL = "EXEC GetLettersForClientAndDateRange " & xNullFunctions.iNull(ClientID, 1, True) & ", " & xNullFunctions.dNull(StartDate, 1, True) & ", " & xNullFunctions.dNull(EndDate, 1, True)

            ' The table name "Letters" must match the name RunHTMLReport selects from. eMsg is
            ' passed through, so any message the fill sets reaches the caller.
            If Not DT.SelectFill(sSQL, "Letters", mDS, eMsg) Then
                Return False
            End If
            ' The same eMsg is handed to RunHTMLReport as erMsg, so a rendering error message also
            ' reaches the caller.
            If Not RunHTMLReport(eMsg) Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

#End Region

End Class
