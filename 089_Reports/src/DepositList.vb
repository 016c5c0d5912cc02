' Produces a printable HTML deposit listing for one account over a date range. RunReport widens
' the range to whole days and runs the REPORTS_DepositListing procedure into the table "data" of
' mDS. It then calls RunHTMLReport, which walks those rows in order and writes one line per
' deposit, a subtotal each time the posting date changes, and a grand total. The finished markup
' goes to AddHTML, and CloseStream is reached only after both the fill and the HTML step succeed.
' When the object was built with a UserReportDefinition, RunHTMLReport returns success without
' writing any markup.
Imports CaliberData, AlmeVo
Imports System.Text
Imports System.Net
Imports System.Collections.Generic
Imports LoggingService
#Region "Deposit List"

''' <summary>
''' The fields below are shared by both ReportBase overrides: RunReport fills mDS and normalizes the
''' dates, and RunHTMLReport only reads them, so rendering depends on the fetch having run first.
''' </summary>
Public Class DepositList
    Inherits CommonClasses.ReportBase
    ''' <summary>
    ''' Stays 0 when the second constructor is used, and that 0 is the account value RunReport then
    ''' passes to the procedure.
    ''' </summary>
    Private mAccountID As Integer = 0
    ''' <summary>
    ''' Shown after the title in the second header row; it is empty unless the first constructor
    ''' sets it.
    ''' </summary>
    Private mAccountName As String = ""
    ''' <summary>
    ''' Filled by RunReport with a table named "data", which RunHTMLReport looks up by that same
    ''' name.
    ''' </summary>
    Private mDS As DataSet
    Private mStartDate As Date
    Private mEndDate As Date
    ''' <summary>
    ''' Set only by the second constructor; when present, RunHTMLReport writes no markup and returns
    ''' True.
    ''' </summary>
    Private mURD As UserReportDefinition

    Public Sub New(_cp As ConnectionParameters, iClientID As Integer, sClientName As String, iAccountID As Integer, sAccountName As String, sStartDate As Date, dEndDate As Date)
        MyBase.New(_cp, Enums.ReportTypes.rptNetProClicks)

        ClientID = iClientID
        ReportTitle = "Deposit Listing"
        ClientName = sClientName
        mStartDate = sStartDate
        mEndDate = dEndDate
        mAccountID = iAccountID
        mAccountName = sAccountName

    End Sub

    ''' <summary>
    ''' Takes the title from the caller and a report definition instead of an account, so mAccountID
    ''' stays 0 and mAccountName stays empty.
    ''' </summary>
    Public Sub New(_cp As ConnectionParameters, iClientID As Integer, sClientName As String, sReportname As String, sStartDate As Date, dEndDate As Date, udr As UserReportDefinition)
        MyBase.New(_cp, Enums.ReportTypes.rptNetProClicks)
        ClientID = iClientID
        ReportTitle = sReportname
        ClientName = sClientName
        mStartDate = sStartDate
        mEndDate = dEndDate
        mURD = udr
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "DepositList"
        End Get
    End Property

    ''' <summary>
    ''' Fetches, renders and closes in that order, returning False with erMsg set when a step fails;
    ''' the inner Try turns exceptions into a False result, and the outer Try only logs faults and
    ''' timing.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' GetMethod is given a ByRef String parameter type so it resolves this override's exact
        ' signature for the timing logger.
        MethodTimeLogger.Enter(GetType(DepositList).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType}), "Shared.Report Execution", True)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim sSQL As String = ""
                ' Both dates are snapped to whole days so the end day is fully included, e.g. a
                ' start of 3/1 09:30 becomes 3/1 00:00:00 and an end of 3/31 14:00 becomes 3/31
                ' 23:59:59; the fields are overwritten, so the header shows these values too.
                mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
                mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
                mDS = New DataSet

                ' The procedure call is built as text from the account, start and end values in
                ' that order, each formatted by an xNullFunctions helper.
                sSQL = "EXEC [REPORTS_DepositListing] " & xNullFunctions.iNull(mAccountID, 0, True) & "," & xNullFunctions.dNull(mStartDate, 1, True) & "," & xNullFunctions.dNull(mEndDate, 1, True)
                ' The table name "data" must match the one RunHTMLReport reads.
                If (DT.SelectFill(sSQL, "data", mDS, erMsg) = False) Then Return False
                If RunHTMLReport(erMsg) = False Then Return False
                ' Reached only when both the fill and the HTML step returned True.
                CloseStream()

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(DepositList).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType}), ex)
            Throw
        Finally
            swTimer.Stop()
            MethodTimeLogger.Log(GetType(DepositList).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType}), swTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(GetType(DepositList).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType}), "Shared.Report Execution", True)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' With a report definition attached, nothing is rendered here and the call still
            ' reports success.
            If mURD IsNot Nothing Then Return True
            Try

                Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                ' Text from the caller and the data is HTML-encoded so characters such as < or &
                ' appear as text rather than as markup.
                sb.Append(WebUtility.HtmlEncode(ReportTitle))
                sb.Append("</title>")

                ' fPrint hides the elements named lPrint and lClose, prints the window, then shows
                ' them again.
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
                ' mso-number-format:\@ marks cell content as text when the page is opened in
                ' Excel, so values such as unit numbers are not reformatted as numbers.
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
                ' When printed, the thead rows, including the column headings, repeat at the top
                ' of every page.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbNewLine)
                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbNewLine)

                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                ' Every colspan below uses this value or one less, so adding a column means
                ' changing it together with the header and row cells.
                Dim iCols = 7
                'Header
                sb.Append("<thead>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(iCols.ToString)
                sb.Append(""">")
                sb.Append(WebUtility.HtmlEncode(ClientName))
                sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append(iCols.ToString)
                    sb.Append(""">")
                sb.Append(WebUtility.HtmlEncode(ReportTitle))
                sb.Append(" - ")
                sb.Append(WebUtility.HtmlEncode(mAccountName))
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(iCols.ToString)
                sb.Append(""">")
                sb.Append(mStartDate.ToShortDateString)
                sb.Append("-")
                sb.Append(mEndDate.ToShortDateString)
                sb.Append("</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("<tr>")
                sb.Append("<th align=""left"">GLID</th>")
                sb.Append("<th align=""left"">Unit</th>")
                sb.Append("<th align=""left"">Received From</th>")
                sb.Append("<th align=""center"">Date Received</th>")
                sb.Append("<th align=""left"">Ref Number</th>")
                sb.Append("<th align=""right"">Amount</th>")
                sb.Append("<th align=""right"">Total</th>")
                sb.Append("</tr>")
                sb.Append("</thead>")

                ' The sentinel is earlier than the 1/1/2001 test below, so the first row never
                ' closes a subtotal; a row dated on or before 1/1/2001 likewise suppresses the
                ' break for the row after it.
                Dim dLastDate As Date = #1/1/2000#
                Dim cTotal As Decimal = 0
                Dim cTotalAll As Decimal = 0
                ' Rows are grouped only by consecutive equal PostingDate values, so subtotals
                ' follow the order the procedure returns, and a date appearing in two separated
                ' runs gets two subtotals.
                For Each dr As DataRow In mDS.Tables("data").Rows
                    ' Falls back to LotNumber when UnitNumber is empty after null conversion.
                    Dim sUnit = xNullFunctions.sNull(dr("UnitNumber"), 0, True)
                    If (xNullFunctions.sNull(dr("UnitNumber"), 0, True) = "") Then
                        sUnit = xNullFunctions.sNull(dr("LotNumber"), 0, True)
                    End If

                    ' A date change closes the previous date's subtotal and resets it. Example:
                    ' amounts -100, -50 and -25 dated 3/1, 3/1 and 3/2 display as 100 and 50, then
                    ' a 150 subtotal before the 3/2 row, then 25 after the loop, with a grand
                    ' total of 175.
                    If dLastDate <> xNullFunctions.dNull(dr("PostingDate"), 0, True) And dLastDate > #1/1/2001# Then
                        sb.Append("<tr>")
                        sb.Append("<td colspan =""")
                        ' Six blank cells, so the subtotal lands in the seventh column, Total.
                        sb.Append(iCols - 1)
                        sb.Append(""">&nbsp;</td>")
                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(FormatCurrency(cTotal))
                        sb.Append("</td>")
                        sb.Append("</tr>")
                        cTotal = 0
                    End If
                    sb.Append("<tr>")
                    sb.Append("<td align=""left"">")
                    sb.Append(xNullFunctions.iNull(dr("GLID"), 0, True))
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">")
                    sb.Append(WebUtility.HtmlEncode(sUnit))
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">")
                    sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("DisplayName"), 0, True)))
                    sb.Append("</td>")
                    sb.Append("<td align=""center"">")
                    sb.Append(CDate(xNullFunctions.dNull(dr("PostingDate"), 0, True)).ToShortDateString)
                    sb.Append("</td>")
                    ' Rows whose Reversal value is 1 show REVERSAL in place of their reference
                    ' number.
                    Dim sRef As String = IIf(xNullFunctions.iNull(dr("Reversal"), 0, True) = 1, "REVERSAL", xNullFunctions.sNull(dr("RefNumber"), 0, True))
                    ' Encoded before the empty check so the &nbsp; placeholder is not itself
                    ' escaped. The placeholder keeps the cell from collapsing.
                    sRef = WebUtility.HtmlEncode(sRef)
                    If sRef = "" Then sRef = "&nbsp;"
                    sb.Append("<td align=""left"">")
                    sb.Append(sRef)
                    sb.Append("</td>")
                    sb.Append("<td align=""right"">")
                    ' The sign is reversed for display and for both totals, e.g. a stored -125.50
                    ' shows as 125.50 in the current culture's currency format.
                    sb.Append(FormatCurrency(xNullFunctions.decNull(dr("Amount"), 0, True) * -1))
                    sb.Append("</td>")
                    ' Detail rows leave Total blank; only subtotal rows fill it.
                    sb.Append("<td align=""right"">&nbsp;</td>")
                    sb.Append("</tr>")
                    ' Recorded after the row is written, so the next row is compared against this
                    ' row's date.
                    dLastDate = CDate(xNullFunctions.dNull(dr("PostingDate"), 0, True))
                    cTotal += xNullFunctions.decNull(dr("Amount"), 0, True) * -1
                    cTotalAll += xNullFunctions.decNull(dr("Amount"), 0, True) * -1
                Next
                'Total the last date
                sb.Append("<tr>")
                ' Always written, even when there are no rows; in that case this subtotal and the
                ' grand total both show zero.
                sb.Append("<td colspan =""")
                sb.Append(iCols - 1)
                sb.Append(""">&nbsp;</td>")
                sb.Append("<td class=""total"" align=""right"">")
                sb.Append(FormatCurrency(cTotal))
                sb.Append("</td>")
                sb.Append("</tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")

                'Total for everything
                sb.Append("<tr>")
                sb.Append("<td colspan =""")
                sb.Append(iCols - 1)
                sb.Append(""" align=""right""><b>Total:</b></td>")
                sb.Append("<td class=""total"" align=""right""><b>")
                sb.Append(FormatCurrency(cTotalAll))
                sb.Append("</b></td>")
                sb.Append("</tr>")


                ' Closes the inner table and its wrapping cell, then the outer layout table.
                sb.Append("</td></tr></table>")
                sb.Append("</table>")

                sb.Append(vbNewLine)
                sb.Append("</body></html>")

                ' AddHTML is assigned only here, so when an exception is thrown earlier it is not
                ' set and erMsg carries the exception message.
                AddHTML = sb.ToString()

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            ' Exceptions reaching this handler are logged as faults and then rethrown to the
            ' caller.
            MethodTimeLogger.Fault(GetType(DepositList).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType}), ex)
            Throw
        Finally
            swTimer.Stop()
            ' Timing is logged in Finally, so it is recorded whether the method returns or throws.
            MethodTimeLogger.Log(GetType(DepositList).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType}), swTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class

#End Region
