' Builds two HTML reports and one balance-sheet dataset. Each report class follows one path:
' RunReport fills a fresh DataSet from a stored procedure, then calls RunHTMLReport, which turns
' those rows into one XHTML page held in mHTML. Both report methods log entry, elapsed time and
' faults, and report ordinary failures as False with a message in erMsg. The balance-sheet
' generator works out a fiscal-year start from the period end, runs a balances procedure, and adds
' a small Settings table of retained-earnings account IDs for whatever consumes the DataSet.
Imports CommonClasses
Imports AlmeVo
''' <summary>
''' Lists each client with its client code and lockbox code, one table row per data row.
''' </summary>
Public Class ClientLockboxReport

    Inherits ReportBase
    ''' <summary>
    ''' Filled only by RunReport; RunHTMLReport reads its "Data" table and has nothing to read
    ''' before RunReport runs.
    ''' </summary>
    Private mDS As DataSet

    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal sReportName As String)
        ' The fixed report type goes to the base class, while the caller's name becomes the
        ' visible title in the page head and the table header.
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.LockboxReportingCodes)
        ReportTitle = sReportName
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            ' A fixed identifier that does not change with the title passed to the constructor.
            Return "ClientLockboxReport"
        End Get
    End Property

    ''' <summary>
    ''' Expects mDS to hold a "Data" table with ClientName, ClientCode and LockboxCode columns; if
    ''' RunReport has not run, mDS is Nothing, the loop throws, and the inner Catch returns False
    ''' with the exception text.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' The method is looked up with a ByRef String parameter type so that reflection finds this
        ' exact override for the timing logger.
        LoggingService.MethodTimeLogger.Enter(GetType(ClientLockboxReport).GetMethod(NameOf(RunHTMLReport), New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        ' The outer Try exists only for logging: it records a fault and rethrows, and its Finally
        ' logs elapsed time even when the method returns early.
        Try
            ' Any exception while building the page becomes a False result with its message in
            ' erMsg rather than propagating.
            Try
                Dim sHTML As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sHTML.Append("<head><title>")
                sHTML.Append(ReportTitle)
                sHTML.Append("</title>")
                ' fPrint hides the elements with ids lPrint and lClose while window.print runs,
                ' then shows them again, so those controls stay off the printed page.
                sHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                sHTML.Append("function fPrint()")
                sHTML.Append("{")
                sHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sHTML.Append(" window.print();")
                sHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
                sHTML.Append("}")
                sHTML.Append("</script> ")
                sHTML.Append("<style type=""text/css"">")
                sHTML.Append("table.bodyStyle {")
                sHTML.Append(vbNewLine)
                sHTML.Append("background-color: white;")
                sHTML.Append(vbNewLine)
                sHTML.Append("cellpadding:0;cellspacing:0;")
                sHTML.Append("}")
                sHTML.Append(vbNewLine)
                sHTML.Append("table.bodyStyle th {")
                sHTML.Append(vbNewLine)
                sHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sHTML.Append("cellpadding:0;cellspacing:0;")
                sHTML.Append("border-style:groove;")
                sHTML.Append(vbNewLine)
                sHTML.Append("border-bottom-width:2px;")
                sHTML.Append(vbNewLine)
                sHTML.Append("border-top-width:0px;")
                sHTML.Append(vbNewLine)
                sHTML.Append("border-right-width:0px;")
                sHTML.Append(vbNewLine)
                sHTML.Append("border-left-width:0px;}")
                sHTML.Append(vbNewLine)
                sHTML.Append("table.bodyStyle td.header {")
                sHTML.Append(vbNewLine)
                sHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sHTML.Append("}")
                sHTML.Append(vbNewLine)
                sHTML.Append("table.bodyStyle td.headerSec {")
                sHTML.Append(vbNewLine)
                sHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                sHTML.Append("}")
                sHTML.Append(vbNewLine)
                sHTML.Append("table.bodyStyle td {")
                sHTML.Append(vbNewLine)
                sHTML.Append("font-family:Arial;font-size:8pt;")
                ' mso-number-format set to text makes spreadsheet programs that honor it keep cell
                ' values such as codes as typed instead of converting them to numbers.
                sHTML.Append("mso-number-format:\@;")
                sHTML.Append(vbNewLine)
                sHTML.Append("}")
                sHTML.Append("table.bodyStyle td.total {")
                sHTML.Append(vbNewLine)
                sHTML.Append("font-family:Arial;font-size:8pt;")
                sHTML.Append("cellpadding:0;")
                sHTML.Append("border-style:groove;")
                sHTML.Append(vbNewLine)
                sHTML.Append("border-bottom-width:0px;")
                sHTML.Append(vbNewLine)
                sHTML.Append("border-top-width:1px;")
                sHTML.Append(vbNewLine)
                sHTML.Append("border-right-width:0px;")
                sHTML.Append(vbNewLine)
                sHTML.Append("border-left-width:0px;} ")
                sHTML.Append(vbNewLine)
                sHTML.Append("p.break { page-break-before: always; }")
                sHTML.Append(vbNewLine)
                ' In print, thead as a table-header-group makes the title and column headings
                ' repeat at the top of each printed page.
                sHTML.Append("@media print {")
                sHTML.Append("thead {display: table-header-group;}")
                sHTML.Append("}")
                sHTML.Append(vbNewLine)
                sHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sHTML.Append("</style>")
                sHTML.Append(vbNewLine)
                sHTML.Append("</head><body>")
                sHTML.Append("<table width = ""100%"" border = ""0"">")
                sHTML.Append(vbNewLine)
                sHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")
                ' Sets the colspan of the title cell; it has to match the three th cells below or
                ' the title will not span the whole table.
                Dim iNumCols As Integer = 3
                sHTML.Append("<thead>")
                sHTML.Append("<tr><td class=""header"" colspan=""")
                sHTML.Append(iNumCols.ToString)
                sHTML.Append(""">")
                sHTML.Append(ReportTitle)
                sHTML.Append("</td></tr>")
                ' An empty spacer row between the title and the column headings.
                sHTML.Append("<tr><td>&nbsp;</td></tr>")
                sHTML.Append("<tr>")
                sHTML.Append("<th align=""left"">Client</th>")
                sHTML.Append("<th align=""left"">Client Code</th>")
                sHTML.Append("<th align=""left"">Lockbox Code</th>")
                sHTML.Append("</tr>")
                sHTML.Append("</thead>")

                Dim aTotalsAccountIDs As New ArrayList
                Dim q As DataRow
                ' Rows are written in the order the procedure returned them; no sorting or
                ' grouping happens here.
                For Each q In mDS.Tables("Data").Rows
                    sHTML.Append("<tr>")
                    sHTML.Append("<td>")
                    sHTML.Append(xNullFunctions.sNull(q.Item("ClientName"), 0, True))
                    sHTML.Append("</td>")
                    sHTML.Append("<td>")
                    sHTML.Append(xNullFunctions.sNull(q.Item("ClientCode"), 0, True))
                    sHTML.Append("</td>")
                    sHTML.Append("<td>")
                    sHTML.Append(xNullFunctions.sNull(q.Item("LockboxCode"), 0, True))
                    sHTML.Append("</td>")
                    sHTML.Append("</tr>")
                Next q
                sHTML.Append("<tr><td>&nbsp;</td></tr>")

                'post end of table
                sHTML.Append("</td></tr></table>")
                sHTML.Append("</table>")
                sHTML.Append(vbNewLine)
                sHTML.Append("</body></html>")
                ' The finished markup is stored in mHTML rather than returned; the Boolean result
                ' only reports success.
                mHTML = sHTML.ToString
            Catch ex As Exception
                ' erMsg carries the exception text back to the caller alongside the False result.
                erMsg = ex.Message
                Return False
            End Try
            Return True

        Catch exLog As Exception
            ' Faults reaching here are logged against this method and rethrown unchanged.
            LoggingService.MethodTimeLogger.Fault(GetType(ClientLockboxReport).GetMethod(NameOf(RunHTMLReport), New Type() {GetType(String).MakeByRefType()}), exLog)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(ClientLockboxReport).GetMethod(NameOf(RunHTMLReport), New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(ClientLockboxReport).GetMethod(NameOf(RunReport), New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try
                ' A new DataSet on every run, so the data from an earlier run never mixes into
                ' this one.
                mDS = New DataSet

                ' A False from SelectFill stops the run before any HTML is built; the caller gets
                ' False and whatever erMsg holds.
                If Not Globals.DT.SelectFill("EXEC [GetLockboxCodeReportData]", "Data", mDS, erMsg) Then Return False

                ' RunHTMLReport runs only after the fill succeeds, and its result becomes the
                ' result of this method.
                If Not RunHTMLReport(erMsg) Then Return False

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True

        Catch exLog As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ClientLockboxReport).GetMethod(NameOf(RunReport), New Type() {GetType(String).MakeByRefType()}), exLog)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(ClientLockboxReport).GetMethod(NameOf(RunReport), New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
End Class
'Summary of ClientClosingReport.
Public Class ClientClosingReport
    Inherits ReportBase
    ''' <summary>
    ''' Holds the single "CC" table from RPT_ClosingPeriods, filled by RunReport.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Distinct ClientIDs in order of first appearance; RunHTMLReport writes one output row per
    ''' entry.
    ''' </summary>
    Private clnts As List(Of Integer)

#Region "Overrides"

    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal sReportTitle As String)
        ' The report type is fixed; the caller supplies only the visible title.
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ClosingPeriodsReport)
        ReportTitle = sReportTitle
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "Closing Periods Report"
        End Get
    End Property

    ''' <summary>
    ''' Requires RunReport to have filled mDS and clnts first; it groups the "CC" rows by client and
    ''' shows the latest AR, AP and GL closing date found for each.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(ClientClosingReport).GetMethod(NameOf(RunHTMLReport), New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try
                Dim sHTML As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sHTML.Append("<head><title>")
                sHTML.Append(ReportTitle)
                sHTML.Append("</title>")
                sHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                sHTML.Append("function fPrint()")
                sHTML.Append("{")
                sHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sHTML.Append(" window.print();")
                sHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
                sHTML.Append("}")
                ' The head closes here, so the style block that follows is written inside the
                ' body.
                sHTML.Append("</script> </head><body>")
                sHTML.Append("<style type=""text/css"">")
                sHTML.Append("table.bodyStyle {")
                sHTML.Append(vbNewLine)
                sHTML.Append("page-break-after:auto; ")
                sHTML.Append(vbNewLine)
                sHTML.Append("background-color: white;")
                sHTML.Append(vbNewLine)
                sHTML.Append("cellpadding:0;cellspacing:0;")
                sHTML.Append("}")
                sHTML.Append(vbNewLine)
                sHTML.Append("table.bodyStyle th {")
                sHTML.Append(vbNewLine)
                sHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sHTML.Append("cellpadding:0;cellspacing:0;")
                sHTML.Append("border-style:groove;")
                sHTML.Append(vbNewLine)
                sHTML.Append("border-bottom-width:2px;")
                sHTML.Append(vbNewLine)
                sHTML.Append("border-top-width:0px;")
                sHTML.Append(vbNewLine)
                sHTML.Append("border-right-width:0px;")
                sHTML.Append(vbNewLine)
                sHTML.Append("border-left-width:0px;}")
                sHTML.Append(vbNewLine)
                sHTML.Append("table.bodyStyle td.header {")
                sHTML.Append(vbNewLine)
                sHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sHTML.Append("}")
                sHTML.Append(vbNewLine)
                sHTML.Append("table.bodyStyle td {")
                sHTML.Append(vbNewLine)
                sHTML.Append("font-family:Arial;font-size:8pt;")
                sHTML.Append("mso-number-format:\@;")
                sHTML.Append(vbNewLine)
                sHTML.Append("}")
                sHTML.Append("table.bodyStyle td.total {")
                sHTML.Append(vbNewLine)
                sHTML.Append("font-family:Arial;font-size:8pt;")
                sHTML.Append("cellpadding:0;")
                sHTML.Append("border-style:groove;")
                sHTML.Append(vbNewLine)
                sHTML.Append("border-bottom-width:0px;")
                sHTML.Append(vbNewLine)
                sHTML.Append("border-top-width:1px;")
                sHTML.Append(vbNewLine)
                sHTML.Append("border-right-width:0px;")
                sHTML.Append(vbNewLine)
                sHTML.Append("border-left-width:0px;}")
                sHTML.Append("@media print {")
                sHTML.Append("thead {display: table-header-group;}")
                sHTML.Append("}")
                sHTML.Append(vbNewLine)
                sHTML.Append("p.break { page-break-before: always; }")
                sHTML.Append(vbNewLine)
                sHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sHTML.Append("</style>")
                sHTML.Append(vbNewLine)
                sHTML.Append("<table width = ""100%"" border = ""0"">")
                sHTML.Append(vbNewLine)
                sHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                ' Sets the title cell's colspan; it must equal the four th cells (Client, AR, AP,
                ' GL).
                Dim iNumCols As Integer = 4
                sHTML.Append("<thead>")
                sHTML.Append("<tr><td class=""header"" colspan=""")
                sHTML.Append(iNumCols.ToString)
                sHTML.Append(""">")
                sHTML.Append(ReportTitle)
                sHTML.Append("</td></tr>")
                sHTML.Append("<tr><td>&nbsp;</td></tr>")
                sHTML.Append("<tr>")
                sHTML.Append("<th align=""left"">Client</th>")
                sHTML.Append("<th align=""center"">AR Closed</th>")
                sHTML.Append("<th align=""center"">AP Closed</th>")
                sHTML.Append("<th align=""center"">GL Closed</th>")
                sHTML.Append("</tr>")
                sHTML.Append("</thead>")
                Dim clntID As Integer = 0
                Dim client As String = ""
                ' A marker date: any closing date still equal to it after the scan is printed as
                ' N/A.
                Dim NoDate As Date = New Date(2000, 1, 1)
                ' Loops once per distinct client, so a client with several closing rows still gets
                ' a single output line.
                For Each clntID In clnts
                    ' The dates reset to the marker for each client so values from the previous
                    ' client are not carried over.
                    Dim APclosingdate As Date = New Date(2000, 1, 1)
                    Dim ARclosingdate As Date = New Date(2000, 1, 1)
                    Dim GLclosingdate As Date = New Date(2000, 1, 1)
                    ' Picks this client's rows with a DataTable.Select filter; the ID is an
                    ' Integer, so the filter text is just a number.
                    For Each row As DataRow In mDS.Tables("CC").Select("ClientID = " & xNullFunctions.iNull(clntID, 0, True))
                        ' Every matching row overwrites the name, so the last row's ClientName is
                        ' the one shown.
                        client = xNullFunctions.sNull(row.Item("ClientName"), 0, True)
                        ' Rows with no closing type add only the name; all three dates stay at the
                        ' marker.
                        If row.Item("closingType") IsNot DBNull.Value Then
                            Dim closeType As Enums.ClosingTypes = CType(xNullFunctions.iNull(row.Item("ClosingType"), 0, True), Enums.ClosingTypes)

                            ' When several rows share a type, the last one Select returns wins.
                            Select Case closeType
                                Case Enums.ClosingTypes.AccountsPayableClosingDate
                                    APclosingdate = xNullFunctions.dNull(row.Item("ClosingDate"), 0, True)
                                Case Enums.ClosingTypes.AccountsReceivableClosingDate
                                    ARclosingdate = xNullFunctions.dNull(row.Item("ClosingDate"), 0, True)
                                Case Enums.ClosingTypes.GeneralLedgerClosingDate
                                    GLclosingdate = xNullFunctions.dNull(row.Item("ClosingDate"), 0, True)
                                ' Closing types other than AP, AR and GL are ignored.
                                Case Else
                            End Select
                        End If
                    Next

                    'post the data
                    sHTML.Append("<tr>")
                    ' Cells follow the header order AR, AP, GL, which differs from the order the
                    ' variables were declared in.
                    sHTML.Append("<td align=""left"">")
                    sHTML.Append(client)
                    sHTML.Append("</td>")
                    sHTML.Append("<td align=""center"">")
                    ' Example: a client with only an AR row shows its short date under AR Closed
                    ' and N/A under AP and GL.
                    sHTML.Append(IIf(ARclosingdate = NoDate, "N/A", ARclosingdate.ToShortDateString))
                    sHTML.Append("</td>")
                    sHTML.Append("<td align=""center"">")
                    sHTML.Append(IIf(APclosingdate = NoDate, "N/A", APclosingdate.ToShortDateString))
                    sHTML.Append("</td>")
                    sHTML.Append("<td align=""center"">")
                    sHTML.Append(IIf(GLclosingdate = NoDate, "N/A", GLclosingdate.ToShortDateString))
                    sHTML.Append("</td>")
                    sHTML.Append("</tr>")
                Next
                'post end of table
                sHTML.Append("</td></tr></table>")
                sHTML.Append("</table>")
                sHTML.Append(vbNewLine)
                sHTML.Append("</body></html>")
                mHTML = sHTML.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True

        Catch exLog As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ClientClosingReport).GetMethod(NameOf(RunHTMLReport), New Type() {GetType(String).MakeByRefType()}), exLog)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(ClientClosingReport).GetMethod(NameOf(RunHTMLReport), New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(ClientClosingReport).GetMethod(NameOf(RunReport), New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' A fresh DataSet each run; the "CC" table name is what RunHTMLReport filters on.
            mDS = New DataSet
            Dim sSQL As String = ""
            sSQL = "EXEC [RPT_ClosingPeriods]"
            ' On a failed fill the method skips to Return False, leaving erMsg as SelectFill left
            ' it.
            If Globals.DT.SelectFill(sSQL, "CC", mDS, erMsg) Then
                ' Rebuilt on every run from the freshly loaded rows.
                clnts = New List(Of Integer)
                For Each row As DataRow In mDS.Tables("CC").Rows
                    ' Contains keeps the list distinct: rows for IDs 5, 7, 5 produce the list 5,
                    ' 7.
                    If Not clnts.Contains(xNullFunctions.iNull(row.Item("ClientID"), 0, True)) Then
                        clnts.Add(xNullFunctions.iNull(row.Item("ClientID"), 0, True))
                    End If
                Next
                ' The HTML step's result becomes this method's result.
                Return RunHTMLReport(erMsg)
            End If
            Return False
        Catch exLog As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ClientClosingReport).GetMethod(NameOf(RunReport), New Type() {GetType(String).MakeByRefType()}), exLog)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(ClientClosingReport).GetMethod(NameOf(RunReport), New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

#End Region
End Class
''' <summary>
''' Loads account balances for one client and period end into a DataSet and adds the
''' retained-earnings account settings; it builds no HTML itself.
''' </summary>
Public Class IxrivoCustomBalanceSheetDataGenerator
    Private mDSBalances As DataSet
    Private mAssets As Common_Objects.PrimaryType
    Private mLiabilities As Common_Objects.PrimaryType
    ''' <summary>
    ''' Passed as the client argument to LoadReportingAccountBalances.
    ''' </summary>
    Private mClientID As Integer = 0
    Private mClientName As String = ""
    Private mReportTitle As String = ""
    ''' <summary>
    ''' Sent as the period-end argument and used by SetFYSTartDate to choose the fiscal-year start,
    ''' so it must be set before that call.
    ''' </summary>
    Private mdPeriodEnd As Date
    Private mbShowAccountNumber As Boolean = False
    ''' <summary>
    ''' Defaults to "Net Income"; only the constructor that takes a UserReportDefinition replaces
    ''' it.
    ''' </summary>
    Private mNetIncomeLabel As String = "Net Income"
    Private mRELabel As String = "Retained Earnings"
    Private mOperatingNetIncome As Decimal = 0
    Private mReserveNetIncome As Decimal = 0
    Private mOperatingRENetIncome As Decimal = 0
    Private mReserveRENetIncome As Decimal = 0
    ''' <summary>
    ''' Stays Nothing with the first constructor; GenerateDataset checks for that before reading it.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' Written into the Settings table under the name operatingglaccountid.
    ''' </summary>
    Private mOperatingREGLAccountID As Integer = 0
    ''' <summary>
    ''' Written into the Settings table under the name reserveglaccountid.
    ''' </summary>
    Private mReserveREGLAccountID As Integer = 0
    ''' <summary>
    ''' Computed by SetFYSTartDate and sent as the third argument to the balances procedure.
    ''' </summary>
    Private mFiscalYearStartDate As Date
    Private mTotalUpSubAccounts As Boolean = True
    ''' <summary>
    ''' Set only from the UserReportDefinition in the second constructor; otherwise it stays False.
    ''' </summary>
    Private bSplitREAccount As Boolean = False

    ''' <summary>
    ''' Stores the client, period and retained-earnings account settings, then derives the
    ''' fiscal-year start; labels keep their defaults.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dPostingCutoff As Date, ByVal bShowAccountNumber As Boolean, ByVal OperatingRetainedEarningsGLAccount As Integer, ByVal ReserveRetainedEarningsGLAccount As Integer, FYSTartMonth As Integer, ByVal rt As AlmeVo.Enums.ReportTypes)
        mClientID = iClientID
        mClientName = sClientName
        mReportTitle = sReportName
        mdPeriodEnd = dPostingCutoff
        mbShowAccountNumber = bShowAccountNumber
        mOperatingREGLAccountID = OperatingRetainedEarningsGLAccount
        mReserveREGLAccountID = ReserveRetainedEarningsGLAccount
        ' Must run after mdPeriodEnd is assigned, because it reads that month and year.
        SetFYSTartDate(FYSTartMonth)
    End Sub

    ''' <summary>
    ''' Same as the other constructor but also takes labels and the split flag from urd, which must
    ''' not be Nothing since its members are read directly.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dPostingCutoff As Date, ByVal bShowAccountNumber As Boolean, ByVal urd As UserReportDefinition, ByVal OperatingRetainedEarningsGLAccount As Integer, ByVal ReserveRetainedEarningsGLAccount As Integer, FYSTartMonth As Integer, ByVal rt As AlmeVo.Enums.ReportTypes)
        mClientID = iClientID
        mClientName = sClientName
        mReportTitle = sReportName
        mdPeriodEnd = dPostingCutoff
        mbShowAccountNumber = bShowAccountNumber
        ' An empty label in urd falls back to the default text, so the label is never blank.
        mNetIncomeLabel = IIf(urd.NetIncomeLabel = "", "Net Income", urd.NetIncomeLabel)
        mRELabel = IIf(urd.RELabel = "", "Retained Earnings", urd.RELabel)
        mURD = urd
        mOperatingREGLAccountID = OperatingRetainedEarningsGLAccount
        mReserveREGLAccountID = ReserveRetainedEarningsGLAccount
        SetFYSTartDate(FYSTartMonth)
        ' Assigned last, once SetFYSTartDate has run; the order between these two does not matter.
        bSplitREAccount = urd.SplitREByEquityReserve
    End Sub

    ''' <summary>
    ''' Loads the "Balances" table and then adds a "Settings" table; returns False only if the fill
    ''' fails.
    ''' </summary>
    Public Function GenerateDataset(ByRef erMsg As String) As Boolean
        ' Assigned before the fill, so after a failed fill the Dataset property returns a DataSet
        ' with no Settings table.
        mDSBalances = New DataSet
        Dim bSplitAccounts As Boolean = If(mURD Is Nothing, False, mURD.SplitOutREAccount)
        Dim sSQL As String = ""
        ' The procedure takes the client ID, period end and fiscal-year start, in that order.
        sSQL = "EXEC [LoadReportingAccountBalances] " & xNullFunctions.iNull(mClientID, 1, True) & "," & _
                xNullFunctions.dNull(mdPeriodEnd, 1, True) & "," & xNullFunctions.dNull(mFiscalYearStartDate, 1, True)
        If Not Globals.DT.SelectFill(sSQL, "Balances", mDSBalances, erMsg) Then Return False

        ' A two-column Name/Value table lets consumers find the retained-earnings accounts by name
        ' rather than by position.
        Dim dtSettings As New DataTable("Settings")
        dtSettings.Columns.Add("Name", GetType(String))
        dtSettings.Columns.Add("Value", GetType(String))
        Dim nr As DataRow = dtSettings.NewRow
        ' The Integer ID is stored as a string because the Value column is typed String.
        nr("Name") = "operatingglaccountid" : nr("Value") = mOperatingREGLAccountID
        dtSettings.Rows.Add(nr)
        nr = dtSettings.NewRow
        nr("Name") = "reserveglaccountid" : nr("Value") = mReserveREGLAccountID
        dtSettings.Rows.Add(nr)
        ' The Settings table is added only after Balances loads successfully.
        mDSBalances.Tables.Add(dtSettings)
        Return True
    End Function

    ''' <summary>
    ''' Returns Nothing until GenerateDataset has run.
    ''' </summary>
    Public ReadOnly Property Dataset() As DataSet
        Get
            Return mDSBalances
        End Get
    End Property

    ''' <summary>
    ''' Picks the first day of the most recent fiscal-year start month on or before the period-end
    ''' month.
    ''' </summary>
    Private Sub SetFYSTartDate(FYSTartMonth As Integer)
        ' A start month of 0 is treated as month 1 (a calendar-year fiscal year); any other value
        ' outside 1 to 12 makes the Date constructor throw.
        If FYSTartMonth = 0 Then FYSTartMonth = 1
        Dim iCurMonth As Integer = mdPeriodEnd.Month
        ' If the period ends in the start month itself, the year starts on the first of that
        ' month.
        If iCurMonth = FYSTartMonth Then 'same month
            mFiscalYearStartDate = New Date(mdPeriodEnd.Year, iCurMonth, 1)
        ElseIf FYSTartMonth < iCurMonth Then
            mFiscalYearStartDate = New Date(mdPeriodEnd.Year, FYSTartMonth, 1)
        ElseIf FYSTartMonth > iCurMonth Then
            mFiscalYearStartDate = New Date(mdPeriodEnd.Year - 1, FYSTartMonth, 1)
        End If
    End Sub

End Class
