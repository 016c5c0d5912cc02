' Builds the HTML text of a bank reconciliation report from balances and a DataSet handed to the
' fullest constructor, and stores it in mHTML for the base class to use. RunReport only wraps
' RunHTMLReport with timing and fault logging. RunHTMLReport writes a repeating header of
' balances, then four detail sections (cleared checks, cleared deposits, outstanding checks,
' outstanding deposits), each read from its own DataSet table and closed by a total row. The two
' shorter constructors leave mDS as Nothing, so the HTML can only be built after the full
' constructor. UploadFile and SetBorder are private helpers that work on their own arguments
' rather than on the report state.
Imports CaliberData.CBData
Imports CaliberData.DatabaseTools
Imports CaliberData.EFCoreDBTools
Imports CommonClasses
Imports CommonClasses.GlobalParameterTools
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports LoggingService.MethodTimeLogger
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports LoggingService

Public Class ReconciliationReport
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Needs the tables ClearedChecks, ClearedDeposits, UnclearedChecks and UnclearedDeposits, each
    ''' with Amount, Description, PostingDate and CheckNumber columns, because RunHTMLReport reads
    ''' all four by name.
    ''' </summary>
    Private mDS As DataSet = Nothing
    ''' <summary>
    ''' These appear in the header as passed in; mdReconBal is printed under the caption "Last
    ''' Statement Balance".
    ''' </summary>
    Private mdReconBal, mdGLBal, mdStatementBal As Decimal
    Private mdtStatementDate As Date
    ''' <summary>
    ''' The header shows these totals as given. They are not recomputed from the detail rows, so the
    ''' header can disagree with the section totals printed lower down.
    ''' </summary>
    Private mdOutstandingChecks, mdOutstandingDeposits As Decimal
    ''' <summary>
    ''' Also printed unchanged in the header, under "Calculated Balance" and "GL vs. Balance
    ''' Difference".
    ''' </summary>
    Private mdCalculatedBalance, mdCurrentDifference As Decimal
    ''' <summary>
    ''' Appended into the left header cell as-is, so any markup in it becomes part of the page.
    ''' </summary>
    Private mSummaryLine As String = ""
    ''' <summary>
    ''' Set only by the full constructor; it stays 0 otherwise.
    ''' </summary>
    Private mReconID As Integer = 0

#Region " Constructor & Private Variables"

    ''' <summary>
    ''' Supplies no data, so mDS stays Nothing and RunHTMLReport returns False with the exception's
    ''' message.
    ''' </summary>
    Public Sub New(_cp As CaliberData.ConnectionParameters,
    ReportID As Integer)
        MyBase.New(_cp, ReportID, Enums.ReportTypes.Reconciliation, 0)
    End Sub
    ''' <summary>
    ''' Like the constructor above, this leaves every balance at 0 and mDS at Nothing.
    ''' </summary>
    Public Sub New(_cp As CaliberData.ConnectionParameters)
        MyBase.New(_cp, Enums.ReportTypes.Reconciliation)

    End Sub

    ''' <summary>
    ''' Copies every value into fields so RunHTMLReport can run later with no further setup. It
    ''' gives ReportTitle a fixed text, which SetReportName may replace.
    ''' </summary>
    Public Sub New(_cp As CaliberData.ConnectionParameters,
    ds As DataSet, dReconBal As Decimal, dGLBal As Decimal, dStatementBal As Decimal, dtStatementDate As Date,
    dOutstandingChecks As Decimal, dOutstandingDeposits As Decimal, dCalculatedBalance As Decimal,
    dCurrentDifference As Decimal, ByVal sSummaryLine As String, sClientName As String,
                   ReconID As Integer)
        MyBase.New(_cp, Enums.ReportTypes.Reconciliation)

        mDS = ds
        mdReconBal = dReconBal
        mdGLBal = dGLBal
        mdStatementBal = dStatementBal
        mdtStatementDate = dtStatementDate
        mdOutstandingChecks = dOutstandingChecks
        mdOutstandingDeposits = dOutstandingDeposits
        mdCalculatedBalance = dCalculatedBalance
        mdCurrentDifference = dCurrentDifference
        mSummaryLine = sSummaryLine
        ClientName = sClientName
        ' RunHTMLReport writes its own literal title into the HTML, so this property does not
        ' change the page text.
        ReportTitle = "Reconciliation Report"
        mReconID = ReconID
    End Sub

    ''' <summary>
    ''' A fixed identifier, separate from ReportTitle, which is the caption that can be changed.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "ReconciliationReport"
        End Get
    End Property

    ''' <summary>
    ''' Despite its name, this writes ReportTitle and leaves ReportName unchanged.
    ''' </summary>
    Public WriteOnly Property SetReportName() As String
        Set(ByVal value As String)
            ReportTitle = value
        End Set
    End Property
#End Region 'Constructor & Private Variables

#Region " Public Methods"

    ''' <summary>
    ''' Delegates to RunHTMLReport. Because both methods log Enter and elapsed time, one run
    ''' produces two timing entries under the same category.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()
        Try
            Return RunHTMLReport(erMsg)
        Catch e As Exception
            ' Logs the exception and rethrows it, so the caller still sees it. The Finally block
            ' logs the elapsed time on both paths.
            MethodTimeLogger.Fault(method, e)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Adds nothing of its own; Excel output is left entirely to ReportBase.
    ''' </summary>
    Public Overrides Function RunExcelReport(ByRef erMsg As String) As Boolean
        Return MyBase.RunExcelReport(erMsg)
    End Function 'RunExcelReport

    ''' <summary>
    ''' Errors raised while building the page are caught by the inner Try and returned as False with
    ''' erMsg set, so they do not propagate. On success the page is left in mHTML and the method
    ''' returns True.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                ' This is a ReportBase flag and is set before the page is built.
                _reportLogoCustomClient = True

                Dim dReconBal As Decimal = 0
                Dim dGLBal As Decimal = 0
                Dim dStatementBal As Decimal = 0
                ' The Date.Today default is overwritten from mdtStatementDate a few lines below.
                Dim dtStatementDate As Date = Date.Today
                Dim dRunningTotal As Decimal = 0
                Dim sRH As String = "Reconciliation Report"

                dReconBal = mdReconBal
                dGLBal = mdGLBal
                dStatementBal = mdStatementBal
                dtStatementDate = mdtStatementDate
                ' This starting value is discarded, because each section resets dRunningTotal to 0
                ' before adding its rows.
                dRunningTotal = dReconBal
                Dim sDesc As String = mSummaryLine

                Dim sb = New Text.StringBuilder("<" & "!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append("Reconciliation Report")
                sb.Append("</title>")
                ' fPrint hides the elements with ids lPrint and lClose through document.all, calls
                ' window.print, and then makes them visible again.
                sb.Append("<script language=""javascript"" type=""text/javascript""> ") : sb.Append("function fPrint()") : sb.Append("{") : sb.Append(" document.all.lPrint.style.visibility = ""hidden"";") : sb.Append(" document.all.lClose.style.visibility = ""hidden"";") : sb.Append(" window.print();") : sb.Append(" document.all.lPrint.style.visibility = ""visible"";") : sb.Append(" document.all.lClose.style.visibility = ""visible"";") : sb.Append("}") : sb.Append("</script></head><body>")
                ' Styles are written after the body tag opens. Each rule is closed with a newline
                ' so the block stays readable in the saved HTML.
                sb.Append("<style type=""text/css"">") : sb.Append(ControlChars.NewLine)
                sb.Append("table.headerStyle {") : sb.Append(ControlChars.NewLine)
                sb.Append("background-color: white;") : sb.Append(ControlChars.NewLine)
                sb.Append("}") : sb.Append(ControlChars.NewLine)
                sb.Append("table.headerStyle th {") : sb.Append(ControlChars.NewLine)
                sb.Append("font wieght:""bold""")
                sb.Append("}") : sb.Append(ControlChars.NewLine)
                sb.Append("table.headerStyle td {") : sb.Append(ControlChars.NewLine)
                sb.Append("font-family: ""Arial"";font-size:8pt; font-color:""red"";")
                sb.Append("}") : sb.Append(ControlChars.NewLine)
                sb.Append("table.bodyStyle {") : sb.Append(ControlChars.NewLine)
                sb.Append("background-color: white;") : sb.Append(ControlChars.NewLine)
                sb.Append("}") : sb.Append(ControlChars.NewLine)
                sb.Append("table.bodyStyle ") : sb.Append(ControlChars.NewLine)
                sb.Append("th {") : sb.Append(ControlChars.NewLine)
                sb.Append("font-family: ""Arial"";font-size:8pt; font-weight:""bold"";valign:""bottom"";align:""center"";") : sb.Append("cellpadding:0;") : sb.Append("border-style:groove;") : sb.Append(ControlChars.NewLine)
                sb.Append("border-bottom-width:1px;") : sb.Append(ControlChars.NewLine)
                sb.Append("border-top-width:0px;") : sb.Append(ControlChars.NewLine)
                sb.Append("border-right-width:0px;") : sb.Append(ControlChars.NewLine)
                sb.Append("border-left-width:0px;") : sb.Append(ControlChars.NewLine)
                sb.Append("} ") : sb.Append(ControlChars.NewLine)
                sb.Append("table.bodyStyle td.totalamount {") : sb.Append(ControlChars.NewLine)
                sb.Append("font-family: Arial;font-size:8pt; font-weight:bold;text-align:right;") : sb.Append("border-style:solid;") : sb.Append(ControlChars.NewLine)
                sb.Append("border-top-width:1px;") : sb.Append(ControlChars.NewLine)
                sb.Append("border-bottom-width:0;") : sb.Append(ControlChars.NewLine)
                sb.Append("border-left-width:0;") : sb.Append(ControlChars.NewLine)
                sb.Append("border-right-width:0;") : sb.Append(ControlChars.NewLine)
                sb.Append("} ") : sb.Append(ControlChars.NewLine)
                sb.Append("table.bodyStyle td.totaltext {") : sb.Append(ControlChars.NewLine)
                sb.Append("font-family: Arial;font-size:8pt; font-weight:bold;text-align:right;") : sb.Append("}") : sb.Append(ControlChars.NewLine)
                sb.Append("table.bodyStyle td {") : sb.Append(ControlChars.NewLine)
                ' mso-number-format:\@ makes Excel treat these cells as text when it opens the
                ' HTML, so check numbers and dates are not turned into numbers.
                sb.Append("mso-number-format:\@;") : sb.Append(ControlChars.NewLine)
                sb.Append("font-family: ""Arial"";font-size:8pt; font-color:""red"";") : sb.Append("}") : sb.Append(ControlChars.NewLine)
                ' The print rule repeats the thead on every printed page. Since the whole balance
                ' header sits inside thead, it is reprinted at the top of each page.
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}") : sb.Append("@" & "media print {") : sb.Append("thead {display: table-header-group;}") : sb.Append("}") : sb.Append(ControlChars.NewLine)
                sb.Append("</style>") : sb.Append(ControlChars.NewLine)
                sb.Append("<table width = ""100%"" border = ""0"">") : sb.Append(ControlChars.NewLine)
                sb.Append("<thead>")
                ' Spans nine columns to match the nine-column detail table below, so the header
                ' lines up with it.
                sb.Append("<tr><td colspan=""9"">") : sb.Append(ControlChars.NewLine)
                sb.Append("<table class=""headerStyle"" width = ""100%"" border = ""0"">") : sb.Append(ControlChars.NewLine)
                sb.Append("<tr>")
                ' This literal token is written into the HTML and is not replaced anywhere in this
                ' method.
                sb.Append("[space-cell-logo-header]")
                sb.Append("<td colspan=""9"">") : sb.Append(ControlChars.NewLine)
                sb.Append("<font size=""2"" face=""arial"">")
                sb.Append("<center>")
                sb.Append(ClientName)
                sb.Append("<br/>")
                sb.Append(sRH)
                sb.Append("</center></font>")
                sb.Append("</td></tr>")
                ' The second header table uses a 70% left cell for the summary and date, a caption
                ' cell spanning seven columns, and one amount cell.
                sb.Append("</table><table class=""headerStyle"" width = ""100%"" border = ""0"">")
                sb.Append("<tr><td align = ""left"" width=""70%"">")
                sb.Append(mSummaryLine)
                sb.Append("</td><td colspan=""7"" align = ""right"">Statement Balance:</td>") : sb.Append(ControlChars.NewLine)
                ' The fourth FormatCurrency argument is TriState.False, so a negative amount shows
                ' a minus sign rather than parentheses.
                sb.Append("<td align = ""right"">" & FormatCurrency(dStatementBal, 2, TriState.UseDefault, TriState.False).ToString & "</td>") : sb.Append(ControlChars.NewLine)
                sb.Append("</tr>") : sb.Append(ControlChars.NewLine)
                ' ToShortDateString uses the current culture, so the date layout follows the
                ' machine's regional settings.
                sb.Append("<tr><td align = ""left"">Statement Date: ").Append(dtStatementDate.ToShortDateString & "</td><td colspan=""7"" align = ""right"">GL Balance:</td>") : sb.Append(ControlChars.NewLine)
                sb.Append("<td align = ""right"">" & FormatCurrency(dGLBal, 2, TriState.UseDefault, TriState.False).ToString & "</td>") : sb.Append(ControlChars.NewLine)
                sb.Append("</tr>") : sb.Append(ControlChars.NewLine)
                sb.Append("<tr><td></td><td colspan=""7"" align = ""right"">Last Statement Balance:</td>") : sb.Append(ControlChars.NewLine)
                ' From here FormatCurrency takes only two arguments, so negative values use the
                ' regional default. They may appear in parentheses, unlike the statement and GL
                ' balances above.
                sb.Append("<td align = ""right"">" & FormatCurrency(dReconBal, 2).ToString & "</td>") : sb.Append(ControlChars.NewLine)
                sb.Append("</tr>")
                sb.Append("<tr><td></td><td colspan=""7"" align = ""right"">Outstanding Checks:</td>") : sb.Append(ControlChars.NewLine)
                sb.Append("<td align = ""right"">" & FormatCurrency(mdOutstandingChecks, 2).ToString & "</td>") : sb.Append(ControlChars.NewLine)
                sb.Append("</tr>")
                sb.Append("<tr><td></td><td colspan=""7"" align = ""right"">Outstanding Deposits:</td>") : sb.Append(ControlChars.NewLine)
                sb.Append("<td align = ""right"">" & FormatCurrency(mdOutstandingDeposits, 2).ToString & "</td>") : sb.Append(ControlChars.NewLine)
                sb.Append("</tr>")
                sb.Append("<tr><td></td><td colspan=""7"" align = ""right"">Calculated Balance:</td>") : sb.Append(ControlChars.NewLine)
                sb.Append("<td align = ""right"">" & FormatCurrency(mdCalculatedBalance, 2).ToString & "</td>") : sb.Append(ControlChars.NewLine)
                sb.Append("</tr>")
                sb.Append("<tr><td></td><td colspan=""7"" align = ""right"">GL vs. Balance Difference:</td>") : sb.Append(ControlChars.NewLine)
                sb.Append("<td align = ""right"">" & FormatCurrency(mdCurrentDifference, 2).ToString & "</td>") : sb.Append(ControlChars.NewLine)
                sb.Append("</tr>")
                sb.Append("</table></td></tr>") : sb.Append(ControlChars.NewLine)
                sb.Append("</thead>")

                ' begin table content
                sb.Append("<tr><td><table class=""bodyStyle"" width=""100%"" cellspacing=""0"">") : sb.Append(ControlChars.NewLine)
                ' This section label occupies a single cell in a row of its own, outside the
                ' nine-column layout.
                sb.Append("<tr><td align=""left""><p><b>Cleared</b></p></td></tr>") : sb.Append(ControlChars.NewLine) ' heading    
                ' The columns are: section label, spacer, Description, spacer, Date, spacer, Check
                ' #, spacer, Amount. That makes nine, which the colspan 7 + 2 total rows rely on.
                sb.Append("<tr>").Append("<th>Checks</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>&nbsp;</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th align=""left"" width=""36%"">Description</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>&nbsp;</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>Date</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>&nbsp;</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>Check #</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>&nbsp;</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th align=""right"">Amount</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("</tr>") : sb.Append(ControlChars.NewLine)
                ' The total restarts for each of the four sections, so every total row covers only
                ' its own table.
                dRunningTotal = 0


                ' detail
                Dim dRows() As Data.DataRow = mDS.Tables("ClearedChecks").Select("", "PostingDate ASC")
                Dim drow As DataRow

                For Each drow In dRows
                    ' Check amounts are negated before summing and display. For example, Amount
                    ' -125.00 shows as 125.00 and adds 125 to the total.
                    dRunningTotal += (decNull(drow("Amount")) * -1)
                    ' The first cell is left blank so the rows sit under the section label column.
                    sb.Append("<tr>") : sb.Append("<td> </td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td>&nbsp;&nbsp;</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td align=""left"">").Append(sNull(drow("Description"))).Append("</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td>&nbsp;&nbsp;</td>") : sb.Append(ControlChars.NewLine)
                    ' The date passes through dNull and CDate before formatting. A value that
                    ' CDate cannot convert throws, and the whole report returns False.
                    sb.Append("<td align=""center"">").Append(CDate(dNull(drow("PostingDate"))).ToShortDateString).Append("</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td>&nbsp;&nbsp;</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td align=""center"">").Append(sNull(drow("CheckNumber"))).Append("</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td>&nbsp;&nbsp;</td>") : sb.Append(ControlChars.NewLine)
                    ' Uses the same negation as the total, with minus signs instead of
                    ' parentheses. A stored +40.00 therefore shows as -40.00.
                    sb.Append("<td align=""right"">").Append(FormatCurrency((decNull(drow("Amount")) * -1), 2, TriState.UseDefault, TriState.False).ToString).Append("</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("</tr>") : sb.Append(ControlChars.NewLine)
                Next drow

                sb.Append("<tr><td class=""totaltext"" colspan=""7"">Total Cleared Checks:</td>") : sb.Append("<td class=""totalamount"" colspan=""2"">")
                ' Math.Abs drops the sign of the total. For example, rows of -100 and +20 negate
                ' to 100 and -20, summing to 80, which prints as 80. A lone +100 row prints as
                ' -100.00 in detail but 100.00 in the total.
                sb.Append(FormatCurrency(Math.Abs(dRunningTotal), 2)).Append("</td></tr>") : sb.Append(ControlChars.NewLine)

                ' subtotal
                sb.Append("<tr><td colspan=""9"">&nbsp;</td></tr>")

                ' heading
                sb.Append("<tr>") : sb.Append("<th>Deposits</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>&nbsp;</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th align=""left"">Description</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>&nbsp;</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>Date</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>&nbsp;</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>&nbsp;</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>&nbsp;</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th align=""right"">Amount</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("</tr>") : sb.Append(ControlChars.NewLine)
                dRunningTotal = 0


                ' detail
                dRows = mDS.Tables("ClearedDeposits").Select("", "PostingDate ASC")

                For Each drow In dRows
                    ' Deposit amounts are added as stored, with no negation.
                    dRunningTotal += (decNull(drow("Amount")))
                    sb.Append("<tr>") : sb.Append("<td> </td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td>&nbsp;&nbsp;</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td align=""left"">").Append(sNull(drow("Description"))).Append("</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td>&nbsp;&nbsp;</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td align=""center"">").Append(CDate(dNull(drow("PostingDate"))).ToShortDateString).Append("</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td>&nbsp;&nbsp;</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td align=""center"">").Append(sNull(drow("CheckNumber"))).Append("</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td>&nbsp;&nbsp;</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td align=""right"">").Append(FormatCurrency(decNull(drow("Amount")), 2, TriState.UseDefault, TriState.False).ToString).Append("</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("</tr>") : sb.Append(ControlChars.NewLine)
                Next drow

                ' The deposit total keeps its sign, and negatives are shown in the regional
                ' default style because only two arguments are passed.
                sb.Append("<tr><td class=""totaltext"" colspan=""7"">Total Cleared Deposits:</td>") : sb.Append("<td class=""totalamount"" colspan=""2"">").Append(FormatCurrency(dRunningTotal, 2)).Append("</td></tr>") : sb.Append(ControlChars.NewLine)

                ' subtotal
                sb.Append("<tr><td colspan=""9"">&nbsp;</td></tr>")

                ' heading
                sb.Append("<tr><td align=""left""><p><b>Outstanding</b></p></td></tr>") : sb.Append(ControlChars.NewLine) ' heading
                ' Outstanding checks use the same nine-column header as cleared checks.
                sb.Append("<tr>") : sb.Append("<th>Checks</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>&nbsp;</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th align=""left"">Description</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>&nbsp;</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>Date</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>&nbsp;</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>Check #</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>&nbsp;</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th align=""right"">Amount</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("</tr>") : sb.Append(ControlChars.NewLine)

                ' Reset so this total covers only the UnclearedChecks rows.
                dRunningTotal = 0

                ' detail
                dRows = mDS.Tables("UnclearedChecks").Select("", "PostingDate ASC")

                For Each drow In dRows
                    ' Negated exactly like cleared checks, so both check sections use one sign
                    ' convention.
                    dRunningTotal += (decNull(drow("Amount")) * -1)
                    sb.Append("<tr>") : sb.Append("<td> </td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td>&nbsp;&nbsp;</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td align=""left"">").Append(sNull(drow("Description"))).Append("</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td>&nbsp;&nbsp;</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td align=""center"">").Append(CDate(dNull(drow("PostingDate"))).ToShortDateString).Append("</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td>&nbsp;&nbsp;</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td align=""center"">").Append(sNull(drow("CheckNumber"))).Append("</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td>&nbsp;&nbsp;</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td align=""right"">").Append(FormatCurrency((decNull(drow("Amount")) * -1), 2, TriState.UseDefault, TriState.False).ToString).Append("</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("</tr>") : sb.Append(ControlChars.NewLine)
                Next drow

                ' As with cleared checks, the total is printed through Math.Abs, so its sign is
                ' not shown.
                sb.Append("<tr><td class=""totaltext"" colspan=""7"">Total Outstanding Checks:</td>") : sb.Append("<td class=""totalamount"" colspan=""2"">")
                sb.Append(FormatCurrency(Math.Abs(dRunningTotal), 2)).Append("</td></tr>") : sb.Append(ControlChars.NewLine)

                ' subtotal
                sb.Append("<tr><td colspan=""9"">&nbsp;</td></tr>")

                ' heading
                sb.Append("<tr>") : sb.Append("<th>Deposits</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>&nbsp;</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th align=""left"">Description</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>&nbsp;</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>Date</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>&nbsp;</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>&nbsp;</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th>&nbsp;</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("<th align=""right"">Amount</th>") : sb.Append(ControlChars.NewLine)
                sb.Append("</tr>") : sb.Append(ControlChars.NewLine)
                ' Reset so the last total covers only the UnclearedDeposits rows.
                dRunningTotal = 0


                ' detail
                dRows = mDS.Tables("UnclearedDeposits").Select("", "PostingDate ASC")

                For Each drow In dRows
                    ' Added unnegated, matching cleared deposits.
                    dRunningTotal += (decNull(drow("Amount")))
                    sb.Append("<tr>") : sb.Append("<td> </td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td>&nbsp;&nbsp;</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td align=""left"">").Append(sNull(drow("Description"))).Append("</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td>&nbsp;&nbsp;</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td align=""center"">").Append(CDate(dNull(drow("PostingDate"))).ToShortDateString).Append("</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td>&nbsp;&nbsp;</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td align=""center"">").Append(sNull(drow("CheckNumber"))).Append("</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td>&nbsp;&nbsp;</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("<td align=""right"">").Append(FormatCurrency(decNull(drow("Amount")), 2, TriState.UseDefault, TriState.False).ToString).Append("</td>") : sb.Append(ControlChars.NewLine)
                    sb.Append("</tr>") : sb.Append(ControlChars.NewLine)
                Next drow

                ' Printed with its sign, like the cleared deposits total.
                sb.Append("<tr><td class=""totaltext"" colspan=""7"">Total Outstanding Deposits:</td>") : sb.Append("<td class=""totalamount"" colspan=""2"">")
                sb.Append(FormatCurrency(dRunningTotal, 2)).Append("</td></tr>") : sb.Append(ControlChars.NewLine)

                ' Closes the nine-column body table and the outer row that holds it.
                sb.Append("</table></td></tr>") : sb.Append(ControlChars.NewLine)
                sb.Append("</table>") : sb.Append(ControlChars.NewLine)

                sb.Append("</body></html>")

                ' The page is returned only through mHTML; the Boolean result reports success. If
                ' an error occurs earlier, mHTML keeps whatever value it had before.
                mHTML = sb.ToString

            Catch ex As Exception
                ' Only the exception message reaches the caller; the exception is not logged here.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch e As Exception
            MethodTimeLogger.Fault(method, e)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Reads the named file into memory and passes its bytes, the fixed names BankReconciliations,
    ''' ReconciliationID and ReconciliationReport, and ReconID to DT.UploadObject. The local file is
    ''' deleted only after a True result.
    ''' </summary>
    Private Function UploadFile(ByVal fileName As String,
    ByVal ReconID As Integer, ByRef erMsg As String) As Boolean

        Try

            Dim byData() As Byte

            'read the contents into a stream
            Dim tmpStream As New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read)
            ' create an array and read the contents of the file into it
            ReDim byData(tmpStream.Length - 1)
            tmpStream.Read(byData, 0, tmpStream.Length)
            tmpStream.Flush()
            tmpStream.Close()
            tmpStream = Nothing
            ' When this returns False, the method returns False straight away and the file is left
            ' on disk.
            If Not DT.UploadObject(byData,
            "BankReconciliations", "ReconciliationID",
            "ReconciliationReport", ReconID, erMsg) Then
                Return False
            End If
        Catch ex As Exception
            ' Any exception from opening, reading or uploading becomes a False return with its
            ' message, and the file is not deleted.
            erMsg = ex.Message
            Return False
        End Try
        Try
            ' A failed delete is ignored, so the method still returns True once the upload has
            ' succeeded.
            File.Delete(fileName)
        Catch ex As Exception
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Draws a thin, continuous, automatic-colour bottom border across columns 1 to 12 of row iRow.
    ''' Neither ByRef argument is changed.
    ''' </summary>
    Private Sub SetBorder(ByRef iRow As Integer, ByRef sht As Microsoft.Office.Interop.Excel.Worksheet)
        With sht.Range(sht.Cells(iRow, 1), sht.Cells(iRow, 12)).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom)

            .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            .ColorIndex = Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic
            .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
        End With
    End Sub
#End Region 'Public Methods

End Class 'End Reconciliation Reports
