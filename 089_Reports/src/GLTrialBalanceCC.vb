' Builds a general-ledger trial balance split by cost center and renders it as one HTML string.
' The constructors store the account and cost-center selections and widen the date range to whole
' days. RunReport loads the fiscal-year start month, cost-center names and GL accounts. In
' zero-balance mode it also loads retained-earnings amounts per cost center. It then fills mDS
' with trial-balance rows from a stored procedure and calls RunHTMLReport. That method reads mDS
' and the RE dictionaries, adds the RE amounts into the RE account rows, and writes account lines
' plus per-cost-center and grand totals into AddHTML. It relies on the state RunReport leaves
' behind, so it must run after the data load.
Imports CaliberData
Imports CommonClasses
Imports SharedObjects
Imports CommonObjects
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web
Imports ZalnoTia
Imports System.Data.OleDb
Imports AlmeVo
Imports System.Reflection

''' <summary>
''' Report object for the cost-center trial balance; every field below is set by a constructor or by
''' RunReport and then read by RunHTMLReport.
''' </summary>
Public Class GLTrialBalanceCC
    Inherits ReportBase

    ''' <summary>
    ''' Account IDs chosen for the report; RunHTMLReport walks them in list order, so this order is
    ''' the order of the printed account lines.
    ''' </summary>
    Private mArAccountIDs As ArrayList
    ''' <summary>
    ''' GL accounts loaded by RptUtil.LoadGLAccounts; used only to look up each account's Inactive
    ''' flag when rendering.
    ''' </summary>
    Private mArAccounts As New List(Of GLAccount)
    Private mStartDate As Date
    Private mEndDate As Date
    ''' <summary>
    ''' Stays Nothing with the first constructor; when set, RunHTMLReport builds nothing and returns
    ''' False.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing

    ''' <summary>
    ''' Holds the "CC" cost-center table loaded first and the trial-balance result table that
    ''' RunHTMLReport reads as "results".
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' When True, the RE account IDs and RE dictionaries below are loaded, and begin balances,
    ''' balances and row visibility follow the rules in RunHTMLReport.
    ''' </summary>
    Private mZeroBalances As Boolean = False

    ''' <summary>
    ''' Remains 0 unless zero-balance mode loads it from the Clients table; compared against each
    ''' row's AccountID to find the operating RE line.
    ''' </summary>
    Private mOperatingREGLAccountID As Integer = 0
    ''' <summary>
    ''' Operating retained-earnings amount per cost center ID. When there is no reserve RE account,
    ''' it also carries the reserve amount.
    ''' </summary>
    Private mDicOperatingCalculatedREAmounts As Dictionary(Of Integer, Decimal)
    ''' <summary>
    ''' Remains 0 unless zero-balance mode loads it; a value of 0 makes RunReport fold reserve
    ''' amounts into the operating dictionary.
    ''' </summary>
    Private mReserveREGLAccountID As Integer = 0
    Private mDicReserveCalculatedREAmounts As Dictionary(Of Integer, Decimal)

    ''' <summary>
    ''' ComboObj entries (ID plus Text) for the chosen cost centers; their order sets the order of
    ''' the per-cost-center lines and totals.
    ''' </summary>
    Private mARCCIDS As ArrayList

    ''' <summary>
    ''' Constructor without a user report definition; mURD stays Nothing, so RunHTMLReport produces
    ''' the built-in HTML layout.
    ''' </summary>
    Public Sub New(_cp As ConnectionParameters, iClientID As Integer,
      arAccountIDS As ArrayList, dStartDate As Date, dEndDate As Date,
      sReportName As String, sClientName As String, bZeroBalances As Boolean, arCC As ArrayList)

        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.GLTrialBalanceCC)

        ClientID = iClientID
        mArAccountIDs = arAccountIDS
        mStartDate = dStartDate
        mEndDate = dEndDate

        ReportTitle = sReportName
        ClientName = sClientName

        ' Times are reset so the range covers whole days: a start of any time on a day becomes
        ' 00:00:00 and the end becomes 23:59:59 of its day.
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
        mZeroBalances = bZeroBalances
        mARCCIDS = arCC
    End Sub
    ''' <summary>
    ''' Same as the first constructor, but stores a user report definition; with it set,
    ''' RunHTMLReport returns False without building HTML.
    ''' </summary>
    Public Sub New(_cp As ConnectionParameters, iClientID As Integer,
                   arAccountIDS As ArrayList, dStartDate As Date, dEndDate As Date,
                   sReportName As String, sClientName As String, bZeroBalances As Boolean, urd As UserReportDefinition, arCC As ArrayList)

        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.GLTrialBalanceCC)

        mURD = urd

        ClientID = iClientID
        mArAccountIDs = arAccountIDS
        mStartDate = dStartDate
        mEndDate = dEndDate

        ReportTitle = sReportName
        ClientName = sClientName

        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
        mZeroBalances = bZeroBalances
        mARCCIDS = arCC
    End Sub
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "GLTrialBalanceCC"
        End Get
    End Property

    ''' <summary>
    ''' Loads every dataset the HTML step needs, in a fixed order, and then renders. Any failing
    ''' data call returns False with erMsg from that call. An exception inside the inner Try is
    ''' turned into False with its message. The outer Catch logs and rethrows anything else, and
    ''' Finally always logs the elapsed time.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)

        Dim sw = Stopwatch.StartNew()
        Try
            Try
                mDS = New DataSet

                Dim fyStartMonth As Integer = 0
                Dim sSQL As String = ""

                ' The client's fiscal-year start month is needed below to work out the fiscal-year
                ' start date.
                sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1, True)
                If Not DT.SelectScalarInteger(sSQL, fyStartMonth, erMsg) Then Return False


                ' Cost-center numbers and names go into the "CC" table, used only to fill in
                ' display text for selected cost centers that arrive without it.
                sSQL = "EXEC LoadCostCenters " & xNullFunctions.iNull(ClientID, 1, True)
                If Not DT.SelectFill(sSQL, "CC", mDS, erMsg) Then Return False

                ' fixCC turns True when at least one selected entry has empty Text. An entry with
                ' ID 0 and no text is labelled "NONE" first, so it keeps a label unless a CC row
                ' with ID 0 replaces it.
                Dim fixCC As Boolean = False
                For Each cArObj As ComboObj In mARCCIDS
                    If cArObj.Text = "" Then
                        fixCC = True
                        If cArObj.ID = 0 Then
                            cArObj.Text = "NONE"
                        End If
                    End If
                Next
                ' For every CC row, the first selected entry with the same ID gets "Number - Name"
                ' as its Text. Entries that already had text are overwritten too when their ID
                ' matches.
                If fixCC Then
                    For Each dr2 As DataRow In mDS.Tables("CC").Rows
                        For Each comboCCObj As ComboObj In mARCCIDS
                            If xNullFunctions.iNull(dr2("CostCenterID"), 0, True) = comboCCObj.ID Then
                                comboCCObj.Text = xNullFunctions.sNull(dr2("CostCenterNumber"), 0, True) & " - " & xNullFunctions.sNull(dr2("CostCenterName"), 0, True)
                                Exit For
                            End If
                        Next
                    Next
                End If
                Dim p As New RptUtil
                ' LoadGLAccounts gets the selected ID list only when it contains -1; otherwise it
                ' is passed Nothing for that argument.
                If mArAccountIDs.Contains(-1) Then
                    If Not p.LoadGLAccounts(ClientID, False, mArAccountIDs, mArAccounts, erMsg) Then Return False
                Else
                    If Not p.LoadGLAccounts(ClientID, False, Nothing, mArAccounts, erMsg) Then Return False
                End If

                ' The two RE account IDs are looked up only in zero-balance mode; otherwise both
                ' stay 0 and no row is treated as an RE row.
                If mZeroBalances Then
                    'Retrieve the RE GL Account ID from the clients table (to help identify which rows are the RE rows).
                    sSQL = "SELECT RetainedEarningsGLAccountID FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1, True)
                    If Not DT.SelectScalarInteger(sSQL, mOperatingREGLAccountID, erMsg) Then Return False

                    'Retrieve the Reserve RE GL Account ID from the clients table (to help identify which rows are the RE rows).
                    sSQL = "SELECT ReserveRetainedEarningsGLAccountID FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1, True)
                    If Not DT.SelectScalarInteger(sSQL, mReserveREGLAccountID, erMsg) Then Return False
                End If

                'Determine the beginning date of the fiscal year.
                Dim dtFYStart As Date
                ' Fiscal year start from the start date's month. With FYStartMonth 7, a start in
                ' month 9 gives the first of month 7 in the same year. A start in month 3 gives
                ' the first of month 7 in the year before.
                If mStartDate.Month >= fyStartMonth Then
                    'The beginning of the fiscal year is in the same year.
                    dtFYStart = New Date(mStartDate.Year, fyStartMonth, 1)
                Else
                    'The beginning of the fiscal year is in the previous year.
                    dtFYStart = mStartDate.AddYears(-1)
                    dtFYStart = New Date(dtFYStart.Year, fyStartMonth, 1)
                End If

                'Here we check to see if we should run the zero-balance GL accounts.
                'If we are going to run them then we calculate "As Of" Retained Earnings.
                mDicOperatingCalculatedREAmounts = New Dictionary(Of Integer, Decimal)
                ' Both dictionaries are recreated on every run, so amounts from an earlier run are
                ' not carried over.
                mDicReserveCalculatedREAmounts = New Dictionary(Of Integer, Decimal)
                Dim erStr As String = String.Empty
                ' The selected cost-center IDs become a one-column table passed as the
                ' @CostCenterIDs table input to each of the stored procedures below.
                Dim dicTbLSearchCC As New Dictionary(Of String, DataTable)
                Dim costCenters As New DataTable("CostCenters")
                costCenters.Columns.Add("ID", GetType(Integer))
                ' Every selected cost center is included, the "NONE" entry with ID 0 among them.
                For Each comboCCObj As ComboObj In mARCCIDS
                    costCenters.Rows.Add(comboCCObj.ID)
                Next
                dicTbLSearchCC.Add("@CostCenterIDs", costCenters)

                ' Retained earnings per cost center as of the fiscal-year start. The operating and
                ' reserve amounts come from separate procedures that take the same inputs.
                If mZeroBalances Then
                    Dim params2(1) As System.Data.OleDb.OleDbParameter
                    params2(0) = BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0)
                    params2(1) = BuildParam.BuildParam(OleDb.OleDbType.Date, dtFYStart, "@FYStartDate", ParameterDirection.Input, 0)
                    Dim dsOpeRE As New DataSet
                    Dim dsResRE As New DataSet
                    ' Failures here report into erStr, not erMsg, so the caller's message stays
                    ' unchanged when either procedure fails.
                    If Not DT.ExecuteSPFillWithTableInputs(dicTbLSearchCC, params2, "[GetRetainedEarningsAmountCC_New]", dsOpeRE, erStr) Then Return False
                    If Not DT.ExecuteSPFillWithTableInputs(dicTbLSearchCC, params2, "[GetReserveRetainedEarningsAmountCC_New]", dsResRE, erStr) Then Return False

                    Dim dtOpeRE As DataTable = dsOpeRE.Tables("results")
                    Dim columnsOpeRE(0) As DataColumn
                    columnsOpeRE(0) = dtOpeRE.Columns("CostCenterID")
                    ' Keying on CostCenterID lets Rows.Find look up the matching reserve row.
                    ' Setting the key throws if a cost center appears twice, and the inner Catch
                    ' turns that into False with the message.
                    dtOpeRE.PrimaryKey = columnsOpeRE

                    Dim dtResRE As DataTable = dsResRE.Tables("results")
                    Dim columnsResRE(0) As DataColumn
                    columnsResRE(0) = dtResRE.Columns("CostCenterID")
                    dtResRE.PrimaryKey = columnsResRE

                    'cross check the number of rows on this 2 tables, if it doesn't match then go back
                    If dtOpeRE.Rows.Count <> dtResRE.Rows.Count Then Return False

                    'the 2 tables has the same number of rows
                    For i = 0 To dtOpeRE.Rows.Count - 1
                        Dim rowOpeRE As DataRow = dtOpeRE.Rows(i)
                        Dim iCostCenterID As Integer = xNullFunctions.iNull(rowOpeRE("CostCenterID"), 0, True)

                        'Find reserve re row for the same cost center id
                        Dim rowResRE As DataRow = dtResRE.Rows.Find(iCostCenterID)
                        ' With a reserve RE account, the two amounts are kept apart so each RE
                        ' account row gets its own share. Without one, the reserve amount is added
                        ' to the operating amount. For example, 1,000 plus 250 gives 1,250 on the
                        ' operating RE row.
                        If mReserveREGLAccountID > 0 Then
                            'Operating RE amount
                            mDicOperatingCalculatedREAmounts.Add(iCostCenterID, xNullFunctions.decNull(rowOpeRE("Amount"), 0, True, Nothing))
                            'Reserve RE amount
                            mDicReserveCalculatedREAmounts.Add(iCostCenterID, xNullFunctions.decNull(rowResRE("Amount"), 0, True, Nothing))
                        Else
                            ' Null amounts count as 0 through decNull, so a cost center missing
                            ' one side still gets the other side's amount.
                            mDicOperatingCalculatedREAmounts.Add(iCostCenterID, xNullFunctions.decNull(rowOpeRE("Amount"), 0, True, Nothing) + xNullFunctions.decNull(rowResRE("Amount"), 0, True, Nothing))
                        End If
                    Next
                End If

                ' The main trial-balance query takes the whole-day range, the fiscal-year start
                ' and the same cost-center table input. RunHTMLReport then reads its rows as the
                ' "results" table in mDS.
                Dim params() As System.Data.OleDb.OleDbParameter
                Dim parameters As New ArrayList()
                parameters.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0))
                parameters.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input, 0))
                parameters.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input, 0))
                parameters.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, dtFYStart, "@FYStartDate", ParameterDirection.Input, 0))

                params = parameters.ToArray(GetType(System.Data.OleDb.OleDbParameter))
                If Not DT.ExecuteSPFillWithTableInputs(dicTbLSearchCC, params, "[GetGLTrialBalanceDataCC_New]", mDS, erMsg) Then Return False

                ' Rendering runs only after every load above has succeeded, and its result becomes
                ' the result of this method.
                If Not RunHTMLReport(erMsg) Then Return False

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()

            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                              "Shared.Report Execution")
        End Try

    End Function

    ''' <summary>
    ''' Writes the trial balance as HTML into AddHTML from mDS, mARCCIDS, mArAccountIDs and the RE
    ''' dictionaries that RunReport filled. The page has a repeating header, one line per account
    ''' and cost center that passes the visibility rules, then a total line for each cost center and
    ''' a grand total. It only builds this layout when mURD is Nothing; otherwise it returns False.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)

        Dim sw = Stopwatch.StartNew()
        Try
            If mURD Is Nothing Then

                Try

                    Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")

                    sb.Append("<head><title>")
                    sb.Append(ReportTitle)
                    sb.Append("</title>")
                    sb.Append("</head><body>")

                    ' Inline stylesheet: "total" cells carry a 1px top border and "totalNL" cells
                    ' carry none. The print rule repeats the thead section on every printed page.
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
                    sb.Append("font-family:Arial;font-size:8pt;height=""32px""")
                    sb.Append("mso-number-format:\@;")
                    sb.Append(vbCrLf)
                    sb.Append("}")

                    sb.Append("table.bodyStyle td.total {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt;font-weight:bold;")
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
                    sb.Append(vbCrLf)

                    sb.Append("table.bodyStyle td.totalNL {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt;font-weight:bold;")
                    sb.Append("cellpadding:0;")
                    sb.Append("border-style:groove;")
                    sb.Append(vbCrLf)
                    sb.Append("border-bottom-width:0px;")
                    sb.Append(vbCrLf)
                    sb.Append("border-top-width:0px;")
                    sb.Append(vbCrLf)
                    sb.Append("border-right-width:0px;")
                    sb.Append(vbCrLf)
                    sb.Append("border-left-width:0px;}")
                    sb.Append(vbCrLf)

                    sb.Append(" @media print {")
                    sb.Append("thead {display: table-header-group;}")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append(" p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    sb.Append("</style>")
                    sb.Append(vbCrLf)

                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    sb.Append(vbCrLf)

                    ' Everything up to the closing thead (client name, title, date range and the
                    ' seven column headings) repeats when printed.
                    sb.Append("<thead>")

                    ' colspan 7 matches the seven data columns: account number, description, cost
                    ' center, begin balance, debit, credit and balance.
                    sb.Append("<tr><td colspan=""7"" ><table width=""100%""class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    sb.Append("<tr><td class=""header"">")
                    sb.Append(ClientName)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"">")
                    sb.Append(ReportTitle)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"">")
                    sb.Append(mStartDate.ToShortDateString)
                    sb.Append(" - ")
                    sb.Append(mEndDate.ToShortDateString)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    sb.Append(vbCrLf)
                    sb.Append("</table></td></tr>")
                    sb.Append(vbCrLf)

                    sb.Append("<tr>")
                    sb.Append(vbCrLf)
                    sb.Append("<th align=""center"">Account Number</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th align=""left"">Description</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th align=""left"">Cost Center</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th align=""right"">Begin Balance</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th align=""right"">Debit</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th align=""right"">Credit</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th align=""right"">Balance</th>")
                    sb.Append(vbCrLf)
                    sb.Append("</tr>")
                    sb.Append(vbCrLf)

                    sb.Append("</thead>")

                    Dim rowHgt As Integer = 18
                    ' One totals object per selected cost center, at the same index as its
                    ' ComboObj in mARCCIDS; IndexOf is used below to pair them.
                    Dim lstTotalObjects As New ArrayList
                    For Each comboOb As ComboObj In mARCCIDS
                        lstTotalObjects.Add(New TrialBalanceCCObject(comboOb.ID))
                    Next

                    ' Accounts are the outer loop and cost centers the inner loop, so the lines
                    ' for one account are grouped together across cost centers.
                    For Each glAccountID As Integer In mArAccountIDs
                        Dim rowGLAccount As Boolean = False
                        ' An account not found among the loaded accounts is treated as active and
                        ' is not struck through.
                        Dim currGLA As GLAccount = mArAccounts.Find(Function(ac As GLAccount) ac.AccountID = glAccountID)
                        If currGLA IsNot Nothing Then
                            rowGLAccount = currGLA.Inactive
                        End If

                        For Each comboOb As ComboObj In mARCCIDS
                            Dim TotalObject As TrialBalanceCCObject = lstTotalObjects(mARCCIDS.IndexOf(comboOb))
                            ' Picks this account's rows for this cost center from the
                            ' trial-balance results; usually at most one, but every match is
                            ' printed and totalled.
                            Dim rows() As DataRow = mDS.Tables("results").Select("AccountID = " & xNullFunctions.iNull(glAccountID, 1, True) & " AND CostCenterID = " & xNullFunctions.iNull(comboOb.ID, 1, True))
                            For Each dr As DataRow In rows
                                ' In zero-balance mode, the RE account rows get the cost center's
                                ' calculated RE amount added to both the begin and the current
                                ' amount. The change is written into the DataRow in mDS, so the
                                ' totals and printed figures below include it.
                                Try
                                    'Add the calculated RE values of the cost center to the beginning and current balances of the RE GL Account row.
                                    If mOperatingREGLAccountID = xNullFunctions.iNull(dr("AccountID"), 0, True) And mZeroBalances Then
                                        dr("BeginBalanceAmount") += mDicOperatingCalculatedREAmounts(comboOb.ID)
                                        dr("CurrentAmount") += mDicOperatingCalculatedREAmounts(comboOb.ID)
                                    End If
                                    If mReserveREGLAccountID = xNullFunctions.iNull(dr("AccountID"), 0, True) And mZeroBalances Then
                                        dr("BeginBalanceAmount") += mDicReserveCalculatedREAmounts(comboOb.ID)
                                        dr("CurrentAmount") += mDicReserveCalculatedREAmounts(comboOb.ID)
                                    End If
                                Catch ex As System.Collections.Generic.KeyNotFoundException

                                End Try


                                Dim showRowBSOnly As Boolean = False

                                ' True for account types that IsBalanceSheetItem rejects. In
                                ' zero-balance mode these rows are shown from the fiscal-year
                                ' start instead of the period start.
                                showRowBSOnly = (Not IsBalanceSheetItem(xNullFunctions.sNull(dr("AccountType"), 0, True)))
                                ' For such rows the begin column is the fiscal-year begin balance,
                                ' and the balance is current minus begin plus fiscal-year begin.
                                ' For example, begin 500, current 800 and FY begin 100 give 800 -
                                ' 500 + 100 = 400.
                                If mZeroBalances And showRowBSOnly Then
                                    TotalObject.BeginTotal += xNullFunctions.decNull(dr("FYBeginBalanceAmount"), 0, True, Nothing) 'this represents beginning of the year balance
                                    TotalObject.BalanceTotal += xNullFunctions.decNull(dr("CurrentAmount"), 0, True, Nothing) - xNullFunctions.decNull(dr("BeginBalanceAmount"), 0, True, Nothing) + xNullFunctions.decNull(dr("FYBeginBalanceAmount"), 0, True, Nothing) 'this represents period activity
                                Else
                                    TotalObject.BeginTotal += xNullFunctions.decNull(dr("BeginBalanceAmount"), 0, True, Nothing)
                                    TotalObject.BalanceTotal += xNullFunctions.decNull(dr("CurrentAmount"), 0, True, Nothing)
                                End If

                                ' Debits and credits are totalled the same way in both modes.
                                TotalObject.DebitTotal += xNullFunctions.decNull(dr("DebitAmount"), 0, True, Nothing)
                                TotalObject.CreditTotal += xNullFunctions.decNull(dr("CreditAmount"), 0, True, Nothing)

                                ' Totals were accumulated above, before this test, so a row that
                                ' is not printed still adds its amounts to its cost center's
                                ' totals.
                                Dim addrow As Boolean = False
                                ' Zero-balance mode prints a row only when debit, credit or
                                ' current amount is non-zero, so a row with only a begin balance
                                ' is hidden. The other mode prints a row when any of its five
                                ' amounts is non-zero.
                                If mZeroBalances Then
                                    If (xNullFunctions.decNull(dr("DebitAmount"), 0, True, Nothing) <> 0) Or (xNullFunctions.decNull(dr("CreditAmount"), 0, True, Nothing) <> 0) Or (xNullFunctions.decNull(dr("CurrentAmount"), 0, True, Nothing) <> 0) Then
                                        addrow = True
                                    End If
                                Else
                                    If (xNullFunctions.decNull(dr("BeginBalanceAmount"), 0, True, Nothing) <> 0) Or (xNullFunctions.decNull(dr("FYBeginBalanceAmount"), 0, True, Nothing) <> 0) Or (xNullFunctions.decNull(dr("DebitAmount"), 0, True, Nothing) <> 0) Or (xNullFunctions.decNull(dr("CreditAmount"), 0, True, Nothing) <> 0) Or (xNullFunctions.decNull(dr("CurrentAmount"), 0, True, Nothing) <> 0) Then
                                        addrow = True
                                    End If
                                End If

                                ' A non-balance-sheet row in zero-balance mode is also printed
                                ' when its fiscal-year begin balance is non-zero, since that is
                                ' the figure shown in its begin column.
                                If mZeroBalances And showRowBSOnly Then
                                    If xNullFunctions.decNull(dr("FYBeginBalanceAmount"), 0, True, Nothing) <> 0.0 Then
                                        addrow = True
                                    End If
                                End If

                                If addrow Then

                                    sb.Append("<tr height=""")
                                    sb.Append(rowHgt.ToString)
                                    sb.Append("px"">")
                                    sb.Append(vbCrLf)

                                    sb.Append("<td align=""center"">")
                                    ' The strike-through opens in the account number cell and
                                    ' closes in the description cell, so an inactive account shows
                                    ' both struck through.
                                    If rowGLAccount Then sb.Append("<s>")
                                    sb.Append(xNullFunctions.sNull(dr("AccountNumber"), 0, True))
                                    sb.Append("</td>")
                                    sb.Append(vbCrLf)

                                    sb.Append("<td align=""left"">")
                                    sb.Append(xNullFunctions.sNull(dr("AccountName"), 0, True))
                                    If rowGLAccount Then sb.Append("</s>")
                                    sb.Append("</td>")
                                    sb.Append(vbCrLf)

                                    sb.Append("<td align=""left"">")
                                    sb.Append(comboOb.ToString())
                                    sb.Append("</td>")
                                    sb.Append(vbCrLf)

                                    ' Begin column uses the same choice as the totals above, so
                                    ' each cost center's total line matches the sum of its rows.
                                    If mZeroBalances And showRowBSOnly Then
                                        sb.Append("<td align=""right"">")
                                        sb.Append(FormatCurrency(xNullFunctions.decNull(dr("FYBeginBalanceAmount"), 0, True, Nothing), 2))
                                        sb.Append("</td>")
                                        sb.Append(vbCrLf)
                                    Else
                                        sb.Append("<td align=""right"">")
                                        sb.Append(FormatCurrency(xNullFunctions.decNull(dr("BeginBalanceAmount"), 0, True, Nothing), 2))
                                        sb.Append("</td>")
                                        sb.Append(vbCrLf)
                                    End If


                                    sb.Append("<td align=""right"">")
                                    sb.Append(FormatCurrency(xNullFunctions.decNull(dr("DebitAmount"), 0, True, Nothing), 2))
                                    sb.Append("</td>")
                                    sb.Append(vbCrLf)

                                    sb.Append("<td align=""right"">")
                                    sb.Append(FormatCurrency(xNullFunctions.decNull(dr("CreditAmount"), 0, True, Nothing), 2))
                                    sb.Append("</td>")
                                    sb.Append(vbCrLf)

                                    ' Balance column recomputed with the same formula as
                                    ' BalanceTotal so printed rows and totals agree.
                                    If mZeroBalances And showRowBSOnly Then
                                        Dim TotalBalance As Decimal = 0
                                        TotalBalance = xNullFunctions.decNull(dr("CurrentAmount"), 0, True, Nothing) - xNullFunctions.decNull(dr("BeginBalanceAmount"), 0, True, Nothing) + xNullFunctions.decNull(dr("FYBeginBalanceAmount"), 0, True, Nothing)
                                        sb.Append("<td align=""right"">")
                                        sb.Append(FormatCurrency(TotalBalance, 2))
                                        sb.Append("</td>")
                                        sb.Append(vbCrLf)
                                    Else
                                        sb.Append("<td align=""right"">")
                                        sb.Append(FormatCurrency(xNullFunctions.decNull(dr("CurrentAmount"), 0, True, Nothing), 2))
                                        sb.Append("</td>")
                                        sb.Append(vbCrLf)
                                    End If

                                    sb.Append("</tr>")
                                    sb.Append(vbCrLf)

                                End If
                            Next
                        Next
                    Next

                    ' Grand totals are the sums of the per-cost-center totals, built while their
                    ' lines are written.
                    Dim summaryBeginTot As Decimal = 0
                    Dim summaryDebTot As Decimal = 0
                    Dim summaryCredTot As Decimal = 0
                    Dim summaryBalTot As Decimal = 0

                    For Each comboOb As ComboObj In mARCCIDS

                        Dim totalObjects As TrialBalanceCCObject = lstTotalObjects(mARCCIDS.IndexOf(comboOb))
                        ' Only the first cost center's total line uses the "total" class, which
                        ' adds a top border between the detail lines and the totals. The following
                        ' lines use "totalNL" without a border.
                        If mARCCIDS.IndexOf(comboOb) = 0 Then
                            sb.Append("<tr height=""")
                            sb.Append(rowHgt.ToString)
                            sb.Append("px"">")
                            sb.Append(vbCrLf)

                            sb.Append("<td class=""total"" align=""right"" colspan=""3"">")
                            sb.Append(comboOb.ToString())
                            sb.Append(" Total:</td>")
                            sb.Append(vbCrLf)

                            sb.Append("<td class=""total"" align=""right"">")
                            sb.Append(FormatCurrency(totalObjects.BeginTotal, 2))
                            sb.Append("</td>")
                            sb.Append(vbCrLf)

                            sb.Append("<td class=""total"" align=""right"">")
                            sb.Append(FormatCurrency(totalObjects.DebitTotal, 2))
                            sb.Append("</td>")
                            sb.Append(vbCrLf)

                            sb.Append("<td class=""total"" align=""right"">")
                            sb.Append(FormatCurrency(totalObjects.CreditTotal, 2))
                            sb.Append("</td>")
                            sb.Append(vbCrLf)

                            sb.Append("<td class=""total"" align=""right"">")
                            sb.Append(FormatCurrency(totalObjects.BalanceTotal, 2))
                            sb.Append("</td>")
                            sb.Append(vbCrLf)

                            sb.Append("</tr>")
                            sb.Append(vbCrLf)
                        Else
                            sb.Append("<tr height=""")
                            sb.Append(rowHgt.ToString)
                            sb.Append("px"">")
                            sb.Append(vbCrLf)

                            sb.Append("<td class=""totalNL"" align=""right"" colspan=""3"">")
                            sb.Append(comboOb.ToString())
                            sb.Append(" Total:</td>")
                            sb.Append(vbCrLf)

                            sb.Append("<td class=""totalNL"" align=""right"">")
                            sb.Append(FormatCurrency(totalObjects.BeginTotal, 2))
                            sb.Append("</td>")
                            sb.Append(vbCrLf)

                            sb.Append("<td class=""totalNL"" align=""right"">")
                            sb.Append(FormatCurrency(totalObjects.DebitTotal, 2))
                            sb.Append("</td>")
                            sb.Append(vbCrLf)

                            sb.Append("<td class=""totalNL"" align=""right"">")
                            sb.Append(FormatCurrency(totalObjects.CreditTotal, 2))
                            sb.Append("</td>")
                            sb.Append(vbCrLf)

                            sb.Append("<td class=""totalNL"" align=""right"">")
                            sb.Append(FormatCurrency(totalObjects.BalanceTotal, 2))
                            sb.Append("</td>")
                            sb.Append(vbCrLf)

                            sb.Append("</tr>")
                            sb.Append(vbCrLf)
                        End If

                        ' Decimal.Add keeps the grand totals in decimal arithmetic, the same as
                        ' the per-cost-center sums.
                        summaryBeginTot = Decimal.Add(summaryBeginTot, totalObjects.BeginTotal)
                        summaryDebTot = Decimal.Add(summaryDebTot, totalObjects.DebitTotal)
                        summaryCredTot = Decimal.Add(summaryCredTot, totalObjects.CreditTotal)
                        summaryBalTot = Decimal.Add(summaryBalTot, totalObjects.BalanceTotal)
                    Next

                    ' Grand total line: two blank cells and a label fill the first three columns,
                    ' so the four amounts line up under begin, debit, credit and balance.
                    sb.Append("<tr height=""")
                    sb.Append(rowHgt.ToString)
                    sb.Append("px"">")
                    sb.Append(vbCrLf)

                    sb.Append("<td>&nbsp;</td>")
                    sb.Append("<td>&nbsp;</td>")
                    sb.Append("<td class=""totalNL"" align=""right"">Total:</td>")
                    sb.Append(vbCrLf)

                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(summaryBeginTot, 2))
                    sb.Append("</td>")
                    sb.Append(vbCrLf)

                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(summaryDebTot, 2))
                    sb.Append("</td>")
                    sb.Append(vbCrLf)

                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(summaryCredTot, 2))
                    sb.Append("</td>")
                    sb.Append(vbCrLf)

                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(summaryBalTot, 2))
                    sb.Append("</td>")
                    sb.Append(vbCrLf)

                    sb.Append("</tr>")
                    sb.Append(vbCrLf)

                    sb.Append("</table>")
                    sb.Append(vbCrLf)
                    sb.Append("</body></html>")

                    ' The finished page is handed over through AddHTML; nothing is written to it
                    ' if an exception occurs while building.
                    AddHTML = sb.ToString()


                Catch ex As Exception
                    ' A build failure is reported through erMsg and False. CloseStream runs on
                    ' this path as well as on success.
                    erMsg = ex.Message
                    CloseStream()
                    Return False
                End Try

                CloseStream()

                Return True
            End If

            ' Reached only when mURD is set: no HTML is produced and the caller gets False with
            ' erMsg unchanged.
            Return False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()

            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                              "Shared.Report Execution")
        End Try

    End Function

    ''' <summary>
    ''' Running totals for one selected cost center. RunHTMLReport adds each row's amounts into it
    ''' and then prints one total line from it.
    ''' </summary>
    Private Class TrialBalanceCCObject
        Private mCostCenterID As Integer = 0
        Private mbeginTot As Decimal = 0
        Private mdebTot As Decimal = 0
        Private mcredTot As Decimal = 0
        Private mbalTot As Decimal = 0

        ''' <summary>
        ''' All totals start at 0, so a cost center with no rows prints a total line of zeros.
        ''' </summary>
        Public Sub New(ByVal ccid As Integer)
            mCostCenterID = ccid
        End Sub
        Public Property CostCenterID As Integer
            Get
                Return mCostCenterID
            End Get
            Set(ByVal value As Integer)
                mCostCenterID = value
            End Set
        End Property
        Public Property BeginTotal As Decimal
            Get
                Return mbeginTot
            End Get
            Set(ByVal value As Decimal)
                mbeginTot = value
            End Set
        End Property
        Public Property DebitTotal As Decimal
            Get
                Return mdebTot
            End Get
            Set(ByVal value As Decimal)
                mdebTot = value
            End Set
        End Property
        Public Property CreditTotal As Decimal
            Get
                Return mcredTot
            End Get
            Set(ByVal value As Decimal)
                mcredTot = value
            End Set
        End Property
        Public Property BalanceTotal As Decimal
            Get
                Return mbalTot
            End Get
            Set(ByVal value As Decimal)
                mbalTot = value
            End Set
        End Property
    End Class
End Class
