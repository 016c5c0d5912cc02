' Builds an HTML general ledger detail report with one section per account and cost center pair,
' each showing a beginning balance, every ledger entry with a running balance, and debit, credit
' and balance totals. RunReport runs the steps in order: it writes the page head through
' RunHTMLStyleSection, fills the shared DataSet mDS from stored procedures, adds retained earnings
' amounts, removes voided and unwanted entries, merges duplicate lines, then calls RunHTMLReport
' and closes the page. RunHTMLReport only reads the "GLE" and "Accounts" tables that RunReport
' left in mDS. A supplied UserReportDefinition drives the column layout; without one, a fixed set
' of columns is written.
Imports System.Net
Imports System.Reflection
Imports System.Text
Imports CaliberData
Imports CommonObjects
Imports CommonClasses
Imports AlmeVo
Imports LoggingService
Imports SharedObjects

''' <summary>
''' Report class built on ReportBase; it uses the inherited ClientID, ReportTitle, ClientName,
''' AddHTML and CloseStream, and overrides ReportName, RunReport and RunHTMLReport. The page reaches
''' AddHTML in three pieces, in this order: the head and styles, the body table, and the closing
''' tags.
''' </summary>
Public Class GLReportRefinedByCC
    Inherits ReportBase

#Region "Members"
    ''' <summary>
    ''' Account IDs the report covers, in the order their sections are written. This is the caller's
    ''' own ArrayList, so RunReport adding a placeholder 0 to an empty list also changes the
    ''' caller's list.
    ''' </summary>
    Dim mArAccountIDs As ArrayList
    ''' <summary>
    ''' Accounts loaded by RptUtil.LoadGLAccounts; the rendering code reads them only for each
    ''' account's Inactive flag, which strikes the account name through.
    ''' </summary>
    Dim mArAccounts As New List(Of GLAccount)
    ''' <summary>
    ''' Set to midnight of the chosen day by both constructors, so the whole first day is included.
    ''' </summary>
    Dim mStartDate As Date
    ''' <summary>
    ''' Set to 23:59:59 of the chosen day by both constructors, so entries posted during the last
    ''' day still fall in range.
    ''' </summary>
    Dim mEndDate As Date
    ''' <summary>
    ''' When set, its column list decides the layout of RunHTMLReport and the styles of
    ''' RunHTMLStyleSection; when Nothing, the fixed layout and inline styles are used.
    ''' </summary>
    Dim mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' Holds the "GLE" entry table from the stored procedure and the "Accounts" balance table built
    ''' in RunReport; RunHTMLReport reads both.
    ''' </summary>
    Dim mDS As DataSet
    ''' <summary>
    ''' When True, accounts that are not balance-sheet items start from their fiscal-year balance
    ''' forward, and the retained earnings accounts get the extra amounts from the retained earnings
    ''' procedures.
    ''' </summary>
    Dim mZeroBalances As Boolean = False
    ''' <summary>
    ''' Loaded only when mZeroBalances is True, so it stays 0 otherwise; an account whose ID matches
    ''' it gets the operating retained earnings amount added to its beginning balance.
    ''' </summary>
    Dim mOperatingREGLAccountID As Integer = 0
    ''' <summary>
    ''' Loaded only when mZeroBalances is True. If it is not greater than 0, the reserve amount is
    ''' folded into the operating column instead of its own.
    ''' </summary>
    Dim mReserveREGLAccountID As Integer = 0
    ''' <summary>
    ''' When True, RunReport drops each voiding entry and the entries it voids before rendering.
    ''' </summary>
    Dim mRemoveVoids As Boolean = False
    ''' <summary>
    ''' Cost centers as ComboObj items; the ID feeds the stored procedure filters and row matching,
    ''' while Text and ToString supply the names that are shown.
    ''' </summary>
    Dim mARCCS As ArrayList
    ''' <summary>
    ''' Source codes to keep; any entry whose Source value is not in this list is removed from "GLE"
    ''' before rendering.
    ''' </summary>
    Dim mARSources As ArrayList
    ''' <summary>
    ''' Adds a GLID column only in the fixed layout; in the user-defined layout a GLID column type
    ''' controls this instead.
    ''' </summary>
    Dim mShowGLIDS As Boolean = False
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Creates the report without a UserReportDefinition, so the fixed layout and inline styles are
    ''' used. The start date is set to the beginning of its day and the end date to the last second
    ''' of its day.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal arAccountIDS As ArrayList, ByVal dStartDate As System.DateTime, ByVal dEndDate As System.DateTime, ByVal sReportName As String, ByVal sClientName As String, ByVal ZeroBalances As Boolean, arCC As ArrayList, ByVal bRemoveVoids As Boolean, arSources As ArrayList, bShowGLIDs As Boolean)
        MyBase.New(_cp, Enums.ReportTypes.GLReport)
        ClientID = iClientID
        mArAccountIDs = arAccountIDS
        mARCCS = arCC
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        mZeroBalances = ZeroBalances


        ' Time parts are replaced so a range from day A to day B covers A 00:00:00 through B
        ' 23:59:59, whatever times the caller passed.
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
        mRemoveVoids = bRemoveVoids

        mARSources = arSources
        mShowGLIDS = bShowGLIDs
    End Sub

    ''' <summary>
    ''' Same as the first constructor, but keeps the UserReportDefinition so RunHTMLStyleSection and
    ''' RunHTMLReport use its column layout.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal arAccountIDS As ArrayList, ByVal dStartDate As System.DateTime, ByVal dEndDate As System.DateTime, ByVal sReportName As String, ByVal sClientName As String, ByVal urd As UserReportDefinition, ByVal ZeroBalances As Boolean, ByVal arcc As ArrayList, ByVal bRemoveVoids As Boolean, arSources As ArrayList, bShowGLIDs As Boolean)
        MyBase.New(_cp, Enums.ReportTypes.GLReport)
        mURD = urd
        ClientID = iClientID
        mArAccountIDs = arAccountIDS
        mARCCS = arcc
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        mZeroBalances = ZeroBalances

        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
        mRemoveVoids = bRemoveVoids

        mARSources = arSources
        mShowGLIDS = bShowGLIDs
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Fixed internal name of this report, independent of the display title passed to the
    ''' constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "GLReportRefinedByCC"
        End Get
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Fills mDS, prepares the entries and writes the full page. Errors raised inside the inner
    ''' block close the stream, put the message in erMsg and return False; exceptions that escape it
    ''' are logged as a fault and rethrown. Timing is logged on every exit.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod,
                               "Shared.Report Execution",
                               True)
        Dim methodStopwatch = Stopwatch.StartNew
        Try
            Try

                ' The head and styles must be written before the body, because the page is built
                ' by adding HTML pieces in sequence.
                If Not RunHTMLStyleSection(erMsg) Then
                    Return False
                End If

                Dim sSQL As String = ""

                Dim oRptUtil As New RptUtil
                ' The account list is passed to LoadGLAccounts only when it contains -1; otherwise
                ' Nothing is passed. Either way, the results go into mArAccounts.
                If mArAccountIDs.Contains(-1) Then
                    If Not oRptUtil.LoadGLAccounts(ClientID, False, mArAccountIDs, mArAccounts, erMsg) Then Return False
                Else
                    If Not oRptUtil.LoadGLAccounts(ClientID, False, Nothing, mArAccounts, erMsg) Then Return False
                End If


                mDS = New DataSet

                Dim iFYStartMonth As Integer = 0
                ' The client's fiscal year start month is needed to work out the fiscal year start
                ' date passed to the stored procedures.
                sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & iNull(ClientID, 1, True)
                If Not DT.SelectScalarInteger(sSQL, iFYStartMonth, erMsg) Then Return False
                ' The two retained earnings account IDs are read only for zero-balance runs, since
                ' they are only compared against when mZeroBalances is True.
                If mZeroBalances Then
                    sSQL = "SELECT RetainedEarningsGLAccountID FROM Clients WHERE ClientID = " & iNull(ClientID, 1, True)
                    If Not DT.SelectScalarInteger(sSQL, mOperatingREGLAccountID, erMsg) Then Return False
                End If
                If mZeroBalances Then
                    sSQL = "SELECT ReserveRetainedEarningsGLAccountID FROM Clients WHERE ClientID = " & iNull(ClientID, 1, True)
                    If Not DT.SelectScalarInteger(sSQL, mReserveREGLAccountID, erMsg) Then Return False
                End If



                Dim dFYStartDate As Date
                ' Fiscal year start is the first day of the start month in the year that contains
                ' the report start. Example: with start month 7, a report starting in month 3 of
                ' year Y gives month 7 of year Y-1, while one starting in month 9 gives month 7 of
                ' year Y.
                If mStartDate.Month >= iFYStartMonth Then
                    dFYStartDate = New Date(mStartDate.Year, iFYStartMonth, 1)
                Else
                    dFYStartDate = New Date(mStartDate.AddYears(-1).Year, iFYStartMonth, 1)
                End If

                ' One row per account and cost center pair, holding the balances read from the
                ' entry table and the retained earnings amounts added later; RunHTMLReport finds
                ' it by the name "Accounts".
                Dim dtAccounts As New DataTable("Accounts")
                dtAccounts.Columns.Add("AccountID", GetType(Integer))
                dtAccounts.Columns.Add("BalForward", GetType(Decimal))
                dtAccounts.Columns.Add("FYBalForward", GetType(Decimal))
                dtAccounts.Columns.Add("AccountType", GetType(String))
                dtAccounts.Columns.Add("CostCenterID", GetType(Integer))
                dtAccounts.Columns.Add("CostCenterName", GetType(String))
                dtAccounts.Columns.Add("colOperatingREAmountCC", GetType(Decimal))
                dtAccounts.Columns.Add("colReserveREAmountCC", GetType(Decimal))

                ' An empty list gets a single 0 so the table parameter below still carries one
                ' row; the loops then process account 0 once for each cost center.
                If mArAccountIDs.Count = 0 Then
                    mArAccountIDs.Add(0)
                End If

                Dim dictTables As New Dictionary(Of String, DataTable)
                ' Table-valued input for @AccountIDs, one row per account ID. It is only passed to
                ' the procedure and is never added to mDS, so its table name does not clash with
                ' dtAccounts.
                Dim dtGLIDS As New DataTable("Accounts")
                dtGLIDS.Columns.Add("ID", GetType(Integer))
                For Each iGLID As Integer In mArAccountIDs
                    dtGLIDS.Rows.Add(iGLID)
                Next
                Dim dtCostCenters As New DataTable("CostCenters")

                'Cost Center
                dtCostCenters.Columns.Add("ID", GetType(Integer))
                ' Table-valued input for @CostCenterIDs, built from the IDs of the chosen cost
                ' centers; it is reused for the retained earnings procedures.
                For Each oCostCenter As ComboObj In mARCCS
                    dtCostCenters.Rows.Add(oCostCenter.ID)
                Next

                ' Dictionary keys are the procedure's parameter names for the two table inputs.
                dictTables.Add("@AccountIDs", dtGLIDS)
                dictTables.Add("@CostCenterIDs", dtCostCenters)

                Dim arParams As New ArrayList()
                arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0))
                arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input, 0))
                arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input, 0))
                arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, dFYStartDate, "@FYStartDate", ParameterDirection.Input, 0))

                Dim params As OleDb.OleDbParameter() = arParams.ToArray(GetType(OleDb.OleDbParameter))

                ' Fills mDS with the "GLE" table. Each returned row carries the entry fields plus
                ' the BalanceForward, FYBalanceForward and AccountType of its account and cost
                ' center pair, which the loop below reads.
                If Not DT.ExecuteSPFillWithTableInputs(dictTables, params, "[GetGLReportEntriesCC]", "GLE", mDS, erMsg) Then Return False
                Dim dtGL As DataTable
                dtGL = mDS.Tables("GLE")
                ' Sorting on AccountID then CostCenterID lets FindRows look rows up by the
                ' two-part key used below.
                Dim dv As New DataView(dtGL, String.Empty, "AccountID, CostCenterID", DataViewRowState.CurrentRows)

                ' Every account and cost center combination gets a row, even with no entries, and
                ' balances default to 0.
                For Each iAccountID As Integer In mArAccountIDs
                    For Each oCostCenter As ComboObj In mARCCS
                        Dim dr As DataRow = dtAccounts.NewRow
                        dr("AccountID") = iAccountID
                        dr("BalForward") = 0.0F
                        dr("FYBalForward") = 0.0F
                        dr("CostCenterID") = oCostCenter.ID
                        dr("CostCenterName") = oCostCenter.ToString
                        ' Only the first matching entry is read, because the balance and type
                        ' columns repeat on every entry of the same pair.
                        Dim rs() As DataRowView = dv.FindRows(New Object() {iAccountID, oCostCenter.ID})
                        If rs.Length > 0 Then
                            dr("BalForward") = decNull(rs(0)("BalanceForward"), 0, True, Nothing)
                            dr("FYBalForward") = decNull(rs(0)("FYBalanceForward"), 0, True, Nothing)
                            ' With no entries, AccountType stays DBNull and both balances stay 0.
                            dr("AccountType") = rs(0)("AccountType")
                        End If
                        dtAccounts.Rows.Add(dr)
                    Next

                Next

                'accept changes for data table.
                dtAccounts.AcceptChanges()
                ' The table is saved in mDS so RunHTMLReport can find it as "Accounts".
                mDS.Tables.Add(dtAccounts)

                ' Reads retained earnings per cost center as of the fiscal year start and copies
                ' it onto each account row for that cost center; RunHTMLReport adds it only for
                ' rows of the matching retained earnings accounts.
                If mZeroBalances Then
                    Dim RetainedearningTempTable As New Dictionary(Of String, DataTable)
                    RetainedearningTempTable.Add("@CostCenterIDs", dtCostCenters)

                    Dim RetainedEarningDs As New DataSet
                    Dim ReserveRetainedEarningDs As New DataSet

                    ' Both procedures receive the same ClientID and fiscal year start parameters
                    ' and the same cost center table.
                    Dim paramszeroSum(1) As OleDb.OleDbParameter
                    paramszeroSum(0) = BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0)
                    paramszeroSum(1) = BuildParam.BuildParam(OleDb.OleDbType.Date, dFYStartDate, "@FYStartDate", ParameterDirection.Input, 0)

                    If Not DT.ExecuteSPFillWithTableInputs(RetainedearningTempTable, paramszeroSum, "[GetRetainedEarningsAmountCC_New]", RetainedEarningDs, erMsg) Then Return False
                    If Not DT.ExecuteSPFillWithTableInputs(RetainedearningTempTable, paramszeroSum, "[GetReserveRetainedEarningsAmountCC_New]", ReserveRetainedEarningDs, erMsg) Then Return False

                    ' Each procedure's result is read from a table named "results", with
                    ' CostCenterID and Amount columns.
                    Dim dtRetainedEarning As DataTable = RetainedEarningDs.Tables("results")
                    Dim dtResereRetainedEarning As DataTable = ReserveRetainedEarningDs.Tables("results")

                    ' Sorted on CostCenterID so FindRows can match each account row by its cost
                    ' center.
                    Dim REDV As New DataView(dtRetainedEarning, String.Empty, "CostCenterID", DataViewRowState.CurrentRows)
                    Dim ReserveREDV As New DataView(dtResereRetainedEarning, String.Empty, "CostCenterID", DataViewRowState.CurrentRows)

                    ' Every account row receives the amounts of its cost center; only the first
                    ' result row for that cost center is used.
                    For Each dr As DataRow In dtAccounts.Rows 'Not account type by CC wise
                        Dim REDRs() As DataRowView = REDV.FindRows(dr("CostCenterID"))
                        Dim ReserveREDRs() As DataRowView = ReserveREDV.FindRows(dr("CostCenterID"))

                        If REDRs.Length > 0 Then
                            dr("colOperatingREAmountCC") = decNull(REDRs(0)("Amount"), 0, True, Nothing)
                        End If

                        If ReserveREDRs.Length > 0 Then
                            ' With no reserve account configured, the reserve amount is added to
                            ' the operating amount. Example: operating 100 and reserve 40 with the
                            ' reserve ID at 0 give an operating column of 140 and an empty reserve
                            ' column.
                            If mReserveREGLAccountID > 0 Then
                                dr("colReserveREAmountCC") = decNull(ReserveREDRs(0)("Amount"), 0, True, Nothing)
                            Else
                                dr("colOperatingREAmountCC") = decNull(dr("colOperatingREAmountCC"), 0, True, Nothing) + decNull(ReserveREDRs(0)("Amount"), 0, True, Nothing)
                            End If

                        End If

                    Next

                End If

                Dim arVoidedEntries As New ArrayList
                ' Collects every entry with a VoidGLTransactionID and every entry whose
                ' TransactionID equals that ID, so the voiding entry and the entry it voids both
                ' leave the report.
                If mRemoveVoids AndAlso Not dtGL Is Nothing Then
                    For Each dr As DataRow In dtGL.Select("VoidGLTransactionID > 0")
                        arVoidedEntries.Add(dr)
                        For Each drRelated As DataRow In dtGL.Select("TransactionID = " & iNull(dr("VoidGLTransactionID"), 1, True))
                            arVoidedEntries.Add(drRelated)
                        Next
                    Next
                    ' A row can be collected more than once; any failure on one removal is ignored
                    ' so the remaining rows are still removed.
                    For Each dr As DataRow In arVoidedEntries
                        Try
                            dtGL.Rows.Remove(dr)
                        Catch ex As Exception

                        End Try
                    Next
                    dtGL.AcceptChanges()
                End If

                ' Temporary marker column: "X" means the row was merged into another row and must
                ' be deleted.
                dtGL.Columns.Add("Remove", GetType(String))
                For Each iAccountID As Integer In mArAccountIDs
                    Dim drsR As DataRow() = dtGL.Select("AccountID = " & iNull(iAccountID, 1, True))
                    For Each dr As DataRow In drsR
                        If IsDBNull(dr("Remove")) Then
                            Dim dt As Date = dNull(dr.Item("PostingDate"), 0, True)

                            ' Candidate rows share the account, the debit or credit side, and the
                            ' cost center with the current row.
                            Dim drs() As DataRow = dtGL.Select("AccountID = " & iNull(iAccountID, 1, True) & " AND Debit = " & bNull(dr("Debit"), 1, True) & " AND CostCenterID = " & iNull(dr("CostCenterID"), 1, True))
                            For Each drTemp As DataRow In drs
                                If IsDBNull(drTemp("Remove")) And Not dr Is drTemp Then
                                    ' A matching row with the same posting date and description is
                                    ' marked and its amount added to the current row. Example: two
                                    ' debit rows on one day with the same description, for 50 and
                                    ' 25, become one row of 75.
                                    If dNull(drTemp.Item("PostingDate"), 0, True) = dNull(dr.Item("PostingDate"), 0, True) And sNull(drTemp("Description"), 0, True) = sNull(dr("Description"), 0, True) Then
                                        drTemp("Remove") = "X"
                                        dr("Amount") += decNull(drTemp("Amount"), 0, True, Nothing)
                                    End If
                                End If
                            Next
                        End If
                    Next
                Next

                ' Marked rows are deleted only after all merging is finished, so the Select
                ' results used above stay valid.
                Dim rows() As DataRow = dtGL.Select("Remove IS NOT NULL")
                For i As Integer = 0 To (rows.Length - 1)
                    dtGL.Rows.Remove(rows(i))
                Next
                dtGL.Columns.Remove("Remove")
                dtGL.AcceptChanges()

                ' The list is reused to collect entries whose Source value is not among the chosen
                ' sources.
                arVoidedEntries = New ArrayList
                If Not dtGL Is Nothing Then
                    For Each dr As DataRow In dtGL.Rows
                        ' Rows with a DBNull Source are checked as the default value passed to
                        ' iNull.
                        If Not mARSources.Contains(iNull(dr("Source"), 0, True)) Then
                            arVoidedEntries.Add(dr)
                        End If
                    Next
                End If
                ' Removal failures are ignored so the rest of the collected rows are still
                ' removed.
                For Each dr As DataRow In arVoidedEntries
                    Try
                        dtGL.Rows.Remove(dr)
                    Catch ex As Exception

                    End Try
                Next
                dtGL.AcceptChanges()


                ' Rendering reads the prepared tables from mDS, so it must come after all the
                ' filtering above.
                If Not RunHTMLReport(erMsg) Then Return False

                ' Closes the html and body tags opened by RunHTMLStyleSection.
                AddHTML = "</body></html>"
                CloseStream()
            Catch ex As Exception
                ' The output stream is closed before returning on any error from the steps above.
                CloseStream()
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            ' Only exceptions outside the inner Try reach this point; they are logged as faults
            ' and rethrown unchanged.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod,
                                   ex)
            Throw
        Finally
            ' Elapsed time is logged on every exit, including a rethrow.
            methodStopwatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod,
                                 methodStopwatch.ElapsedMilliseconds,
                                 "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Writes the body table from mDS, one section per account and cost center pair, in the order
    ''' of mArAccountIDs and then mARCCS. The layout comes from mURD when present, otherwise from
    ''' the fixed columns. Errors inside either branch set erMsg and return False.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod,
                               "Shared.Report Execution",
                               True)
        Dim methodStopwatch = Stopwatch.StartNew

        Try

            Dim sb As New StringBuilder
            Dim dt As DataTable = mDS.Tables("GLE")
            Dim dtAccount As DataTable = mDS.Tables("Accounts")

            ' User-defined layout: column order, visibility and CSS classes all come from
            ' mURD.URDColumns1, already sorted by RunHTMLStyleSection.
            If Not mURD Is Nothing Then

                Try

                    sb.Append("")
                    sb.AppendLine("<table width = ""100%"" border = ""0"">")

                    'report title header 
                    sb.Append("<thead>")
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    ' Header cells span all visible columns, so the titles stay centered over the
                    ' whole table.
                    sb.Append(mURD.VisibleColumnCount)
                    sb.Append(""">")
                    sb.Append(WebUtility.HtmlEncode(ClientName))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append(mURD.VisibleColumnCount)
                    sb.Append(""">")
                    sb.Append(WebUtility.HtmlEncode(ReportTitle))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append(mURD.VisibleColumnCount)
                    sb.Append(""">")
                    sb.Append(mStartDate.ToShortDateString())
                    sb.Append(" - ")
                    sb.Append(mEndDate.ToShortDateString())
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td colspan=""")
                    sb.Append(mURD.VisibleColumnCount)
                    sb.AppendLine(""">&nbsp;</td></tr>")

                    sb.AppendLine("</table></td></tr>")
                    sb.Append("</thead>")

                    ' The nested loops decide section order: every cost center of an account is
                    ' written before the next account.
                    For Each iAccountID As Integer In mArAccountIDs
                        For i As Integer = 0 To mARCCS.Count - 1
                            Dim cbo As ComboObj = CType(mARCCS.Item(i), ComboObj)
                            Dim lCostCenter As Integer = cbo.ID
                            Dim dcDrBalanceForward As Decimal = 0
                            Dim dcCrBalanceForward As Decimal = 0
                            Dim dcBalanceForward As Decimal = 0
                            ' bAdd decides whether this pair gets a section at all, based on the
                            ' count of its entries in "GLE".
                            Dim bAdd As Boolean = False

                            'i need to set a bool var to see if we're going to 
                            'put the account on the report

                            'get the number of transactions against this account

                            Dim iTxCnt As Integer = dt.Select("AccountID = " & iNull(iAccountID, 1, True) & " AND CostCenterID = " & iNull(lCostCenter, 1, True)).Length
                            ' An account not found in mArAccounts is treated as active.
                            Dim bLoadActivityExclInactiveCheck As Boolean = False
                            Dim oAccount As GLAccount = mArAccounts.Find(Function(ac As GLAccount) ac.AccountID = iAccountID)
                            If Not oAccount Is Nothing Then
                                bLoadActivityExclInactiveCheck = oAccount.Inactive
                            End If

                            ' With exactly one entry the balances are checked, but bAdd ends up
                            ' True either way. As a result, a section appears whenever the pair
                            ' has at least one entry and is skipped when it has none.
                            If iTxCnt = 1 Then
                                'check the starting balance

                                Dim drs() As DataRow = dtAccount.Select("AccountID = " & iNull(iAccountID, 1, True) & " AND CostCenterID = " & iNull(lCostCenter, 1, True))
                                For Each dr As DataRow In drs
                                    Dim bAccountActivity As Boolean = False
                                    bAccountActivity = Not IsBalanceSheetItem(sNull(dr("AccountType"), 0, True))

                                    If mZeroBalances Then
                                        If bAccountActivity Then
                                            If decNull(dr("FYBalForward"), 0, True, Nothing) <> 0 Then bAdd = True
                                        Else
                                            If decNull(dr("BalForward"), 0, True, Nothing) <> 0 Then bAdd = True
                                        End If
                                    Else
                                        If decNull(dr("BalForward"), 0, True, Nothing) <> 0 Then bAdd = True
                                    End If

                                Next
                                ' Keeps a pair with a single entry even when its starting balance
                                ' is zero.
                                If bAdd = False Then
                                    bAdd = True
                                End If
                            ElseIf iTxCnt > 1 Then
                                bAdd = True
                            End If

                            ' The entry rows below supply the account number and name, since the
                            ' account table holds neither.
                            If bAdd Then
                                'first we need to get the account name
                                Dim drs() As DataRow = dt.Select("AccountID = " & iNull(iAccountID, 1, True) & " AND CostCenterID = " & iNull(lCostCenter, 1, True), "AccountNumber ASC")
                                ' Only the first row is used for the heading, through the Exit For
                                ' at the end of the loop body.
                                For i1 As Integer = 0 To drs.Length - 1
                                    Dim dr As DataRow = drs(i1)

                                    sb.AppendLine("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""4"" border=""0"">")
                                    sb.AppendLine("<tr>")

                                    sb.Append("<td class=""headerSec"" width=""33%"">Account: ")
                                    ' Inactive accounts have their number and name struck through.
                                    If bLoadActivityExclInactiveCheck Then sb.Append("<s>")
                                    sb.Append(WebUtility.HtmlEncode(sNull(dr("AccountNumber"), 0, True)))
                                    sb.Append(" - ")
                                    sb.Append(WebUtility.HtmlEncode(sNull(dr("AccountName"), 0, True)))
                                    If bLoadActivityExclInactiveCheck Then sb.Append("</s>")
                                    sb.AppendLine("</td>")
                                    sb.Append("<td class=""headerSec"" colspan=""")
                                    ' The first cell takes one column, so the filler cell spans
                                    ' the remaining visible columns.
                                    sb.Append(mURD.VisibleColumnCount - 1)
                                    sb.AppendLine("""></td>")
                                    sb.AppendLine("</tr>")
                                    sb.AppendLine("<tr>")
                                    sb.Append("<td class=""headerSec"" colspan=""")
                                    sb.Append(mURD.VisibleColumnCount)
                                    sb.Append("""><b>")
                                    sb.Append(WebUtility.HtmlEncode(cbo.Text))
                                    sb.AppendLine("</b></td>")
                                    sb.AppendLine("</tr>")
                                    sb.AppendLine("</table></td></tr>")
                                    Exit For
                                Next
                                sb.AppendLine("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""4"" border=""0"">")
                                sb.AppendLine("<tr>")
                                'here we need to bracket off only the totals
                                'with a horz line
                                Dim coltype As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                                ' coltype carries the last non-blank type forward, so a blank
                                ' column's class copies the column before it.
                                For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If urdc.Include Then
                                        If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                            coltype = urdc.ColumnType
                                        Else
                                            ' Blank columns are given a non-breaking space as
                                            ' their display name, which changes the column object
                                            ' itself; display names are written without encoding,
                                            ' so the entity is rendered.
                                            urdc.DisplayName = "&nbsp;"
                                        End If
                                        sb.Append("<th class=""")
                                        sb.Append(coltype.ToString)
                                        sb.Append(""">")
                                        sb.Append(urdc.DisplayName)
                                        sb.AppendLine("</th>")
                                    End If
                                Next
                                sb.AppendLine("</tr>")


                                ' Normally one row, since RunReport created exactly one row per
                                ' account and cost center pair.
                                Dim drs2() As DataRow = dtAccount.Select("AccountID = " & iNull(iAccountID, 1, True) & " AND CostCenterID = " & iNull(lCostCenter, 1, True))
                                For Each dr As DataRow In drs2
                                    Dim decBalanceforward As Decimal = 0
                                    Dim bActivity As Boolean = False
                                    bActivity = Not IsBalanceSheetItem(sNull(dr("AccountType"), 0, True))


                                    ' In zero-balance runs, accounts that are not balance-sheet
                                    ' items start from their fiscal-year balance forward; all
                                    ' others use the ordinary balance forward.
                                    If mZeroBalances And bActivity Then
                                        decBalanceforward = decNull(dr("FYBalForward"), 0, True, Nothing)
                                    Else
                                        decBalanceforward = decNull(dr("BalForward"), 0, True, Nothing)
                                    End If


                                    ' Example: in a zero-balance run, the operating retained
                                    ' earnings account treated as a balance-sheet item, with
                                    ' BalForward 1000 and an operating amount of 250, starts at
                                    ' 1250.
                                    If mZeroBalances And iAccountID = mOperatingREGLAccountID Then
                                        decBalanceforward += decNull(dr("colOperatingREAmountCC"), 0, True, Nothing)
                                    End If

                                    If mZeroBalances And iAccountID = mReserveREGLAccountID Then
                                        decBalanceforward += decNull(dr("colReserveREAmountCC"), 0, True, Nothing)
                                    End If

                                    dcBalanceForward += decBalanceforward
                                    'now the previous balance
                                    sb.AppendLine("<tr>")
                                    coltype = UserReportDefinition.ColumnTypes.Blank
                                    Dim FoundBeginingBalanceText As Boolean = False
                                    For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                                        If urdc.Include Then
                                            If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                                coltype = urdc.ColumnType
                                            End If
                                            ' The posting date cell spans from its own position to
                                            ' the end. Example: with 7 visible columns and posting
                                            ' date at index 0, it spans 6, leaving one cell for
                                            ' the balance.
                                            If urdc.ColumnType = UserReportDefinition.ColumnTypes.GLPostingDate Then
                                                'if there is a starting balance just say so
                                                sb.Append("<td class=""")
                                                sb.Append(urdc.ColumnType.ToString)
                                                sb.Append(""" colspan=""")
                                                sb.Append((mURD.VisibleColumnCount - mURD.URDColumns1.IndexOf(urdc) - 1).ToString)
                                                sb.AppendLine("""><b>Beginning Balance</b></td>")
                                                FoundBeginingBalanceText = True
                                            ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLBalance Then
                                                sb.Append("<td class=""")
                                                sb.Append(urdc.ColumnType.ToString)
                                                sb.Append(""">")
                                                sb.Append(FormatCurrency(decBalanceforward, 2))
                                                sb.AppendLine("</td>")
                                            ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                                ' Once the spanning label is written, blank and
                                                ' other cells are skipped so the row does not exceed
                                                ' the column count; a balance cell is still written.
                                                If Not FoundBeginingBalanceText Then
                                                    sb.Append("<td class=""")
                                                    sb.Append(coltype.ToString)
                                                    sb.AppendLine(""">&nbsp;</td>")
                                                End If
                                            Else
                                                If Not FoundBeginingBalanceText Then sb.AppendLine("<td>&nbsp;</td>")
                                            End If
                                        End If
                                    Next
                                    sb.AppendLine("</tr>")
                                Next


                                'next the details
                                Dim drs3() As DataRow = dt.Select("AccountID = " & iNull(iAccountID, 1, True) & " AND CostCenterID = " & iNull(lCostCenter, 1, True), "AccountNumber ASC")
                                ' Debit and credit totals for the pair are built up from the
                                ' detail rows for the total line.
                                Dim dcDrDetail As New Decimal
                                Dim dcCrDetail As New Decimal
                                For Each dr As DataRow In drs3
                                    If decNull(dr("Amount"), 0, True, Nothing) <> 0 Then
                                        ' Debits raise the running balance and credits lower it.
                                        ' Example: beginning 100, a debit of 30 and then a credit
                                        ' of 50 show 130 and then 80. Zero-amount entries are
                                        ' neither shown nor counted.
                                        dcBalanceForward += IIf(bNull(dr("Debit"), 0, True), decNull(dr("Amount"), 0, True, Nothing), (decNull(dr("Amount"), 0, True, Nothing) * -1))
                                        'get the dr and cr detail for this account too
                                        If bNull(dr("Debit"), 0, True) Then
                                            dcDrDetail += decNull(dr("Amount"), 0, True, Nothing)
                                        Else
                                            dcCrDetail += decNull(dr("Amount"), 0, True, Nothing)
                                        End If

                                        sb.AppendLine("<tr>")
                                        coltype = UserReportDefinition.ColumnTypes.Blank
                                        For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                                            If urdc.Include Then
                                                If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                                    coltype = urdc.ColumnType
                                                End If
                                                If urdc.ColumnType = UserReportDefinition.ColumnTypes.GLPostingDate Then
                                                    sb.Append("<td class=""")
                                                    sb.Append(urdc.ColumnType.ToString)
                                                    sb.Append(""">")
                                                    sb.Append(CDate(dNull(dr("PostingDate"), 0, True)).ToShortDateString)
                                                    sb.AppendLine("</td>")
                                                ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLSource Then
                                                    sb.Append("<td class=""")
                                                    sb.Append(urdc.ColumnType.ToString)
                                                    sb.Append(""">")
                                                    ' Source 0, 1, 2 and 3 show AR, AP, GL and an empty
                                                    ' string; Choose returns Nothing for any other
                                                    ' value, so the cell stays empty.
                                                    sb.Append(Choose(iNull(dr("Source"), 0, True) + 1, "AR", "AP", "GL", ""))
                                                    sb.AppendLine("</td>")
                                                ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLDescription Then
                                                    sb.Append("<td class=""")
                                                    sb.Append(urdc.ColumnType.ToString)
                                                    sb.Append(""">")
                                                    sb.Append(WebUtility.HtmlEncode(sNull(dr("Description"), 0, True)))
                                                    sb.AppendLine("</td>")
                                                ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLDescriptionLong Then
                                                    sb.Append("<td class=""")
                                                    sb.Append(urdc.ColumnType.ToString)
                                                    sb.Append(""">")
                                                    sb.Append(WebUtility.HtmlEncode(sNull(dr("LongDescription"), 0, True)))
                                                    sb.AppendLine("</td>")
                                                ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLCostCenter Then
                                                    sb.Append("<td class=""")
                                                    sb.Append(urdc.ColumnType.ToString)
                                                    sb.Append(""">")
                                                    sb.Append(WebUtility.HtmlEncode(sNull(dr("CostCenterName"), 0, True)))
                                                    sb.AppendLine("</td>")
                                                ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLDebit Then
                                                    sb.Append("<td class=""")
                                                    sb.Append(urdc.ColumnType.ToString)
                                                    sb.Append(""">")
                                                    ' Each amount appears only under its own side; the
                                                    ' other cell gets a non-breaking space.
                                                    sb.Append(IIf(bNull(dr("Debit"), 0, True), FormatCurrency(decNull(dr("Amount"), 0, True, Nothing), 2), "&nbsp;"))
                                                    sb.AppendLine("</td>")
                                                ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLCredit Then
                                                    sb.Append("<td class=""")
                                                    sb.Append(urdc.ColumnType.ToString)
                                                    sb.Append(""">")
                                                    sb.Append(IIf(bNull(dr("Debit"), 0, True), "&nbsp;", FormatCurrency(decNull(dr("Amount"), 0, True, Nothing), 2)))
                                                    sb.AppendLine("</td>")
                                                ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLBalance Then
                                                    sb.Append("<td class=""")
                                                    sb.Append(urdc.ColumnType.ToString)
                                                    sb.Append(""">")
                                                    sb.Append(FormatCurrency(dcBalanceForward, 2))
                                                    sb.AppendLine("</td>")
                                                ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLID Then
                                                    sb.Append("<td class=""")
                                                    sb.Append(urdc.ColumnType.ToString)
                                                    sb.Append(""">")
                                                    sb.Append(iNull(dr("GLID"), 0, True))
                                                    sb.AppendLine("</td>")
                                                ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                                    ' Blank columns borrow the class of the last
                                                    ' non-blank column to their left.
                                                    sb.Append("<td class=""")
                                                    sb.Append(coltype.ToString)
                                                    sb.AppendLine(""">&nbsp;</td>")
                                                End If
                                            End If
                                        Next
                                        sb.AppendLine("</tr>")

                                    End If
                                Next

                                'total line
                                sb.AppendLine("<tr>")
                                ' Total row: label under posting date, debit and credit sums, and
                                ' the final running balance.
                                coltype = UserReportDefinition.ColumnTypes.Blank
                                For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If urdc.Include Then
                                        If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                            coltype = urdc.ColumnType
                                        End If
                                        If urdc.ColumnType = UserReportDefinition.ColumnTypes.GLPostingDate Then
                                            ' The class name joins "total" and the column type
                                            ' with no space, for example "totalGLDebit", to match
                                            ' the classes from BuildStyleSection.
                                            sb.Append("<td class=""total")
                                            sb.Append(urdc.ColumnType.ToString)
                                            sb.AppendLine(""">Account Total</td>")
                                        ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLDebit Then
                                            sb.Append("<td  class=""total")
                                            sb.Append(urdc.ColumnType.ToString)
                                            sb.Append(""">")
                                            sb.Append(FormatCurrency(dcDrDetail, 2))
                                            sb.AppendLine("</td>")
                                        ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLCredit Then
                                            sb.Append("<td  class=""total")
                                            sb.Append(urdc.ColumnType.ToString)
                                            sb.Append(""">")
                                            sb.Append(FormatCurrency(dcCrDetail, 2))
                                            sb.AppendLine("</td>")
                                        ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLBalance Then
                                            sb.Append("<td  class=""total")
                                            sb.Append(urdc.ColumnType.ToString)
                                            sb.Append(""">")
                                            sb.Append(FormatCurrency(dcBalanceForward, 2))
                                            sb.AppendLine("</td>")
                                        ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                            sb.Append("<td  class=""total")
                                            sb.Append(coltype.ToString)
                                            sb.AppendLine(""">&nbsp;</td>")
                                        Else
                                            ' Other column types get an empty cell with the plain
                                            ' total class.
                                            sb.AppendLine("<td class=""total"">&nbsp;</td>")
                                        End If
                                    End If
                                Next
                                sb.AppendLine("</tr>")

                                ' Two empty full-width rows separate this section from the next
                                ' one.
                                sb.Append("<tr><td colspan=""")
                                sb.Append(mURD.VisibleColumnCount)
                                sb.AppendLine(""">&nbsp;</td></tr>")

                                sb.Append("<tr><td colspan=""")
                                sb.Append(mURD.VisibleColumnCount)
                                sb.AppendLine(""">&nbsp;</td></tr>")
                                sb.AppendLine("</table></td></tr>")

                            End If 'Bool add
                        Next i

                    Next iAccountID
                    ' Closes the outer table opened with the title header.
                    sb.AppendLine("</table>")
                    AddHTML = sb.ToString

                Catch ex As Exception
                    ' The message is returned to RunReport, which stops and reports the failure.
                    erMsg = ex.Message
                    Return False
                End Try


            Else 'no URD

                ' Fixed layout: eight columns, with a GLID column added after posting date when
                ' mShowGLIDS is True.
                Try
                    sb.Append("")
                    sb.AppendLine("<table width = ""100%"" border=""0"">")

                    'report title header 
                    sb.Append("<thead>")
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    ' Header cells span the eight fixed columns.
                    sb.Append("<tr><td colspan=""8"" class=""header"">")
                    sb.Append(WebUtility.HtmlEncode(ClientName))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td colspan=""8"" class=""header"">")
                    sb.Append(WebUtility.HtmlEncode(ReportTitle))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td colspan=""8"" class=""header"">")
                    sb.Append(mStartDate.ToShortDateString())
                    sb.Append(" - ")
                    sb.Append(mEndDate.ToShortDateString())
                    sb.Append("</td></tr>")
                    sb.AppendLine("<tr><td>&nbsp;</td></tr>")
                    sb.AppendLine("</table></td></tr>")
                    sb.Append("</thead>")

                    ' Entries written for the previous pair are collected here and deleted from
                    ' "GLE" at the start of the next iteration, so the entry table shrinks as
                    ' rendering goes on.
                    Dim DeleteRows As New ArrayList
                    For Each iAccountID As Integer In mArAccountIDs

                        For i As Integer = 0 To mARCCS.Count - 1
                            Dim cbo As ComboObj = CType(mARCCS.Item(i), ComboObj)
                            Dim lCostCenter As Integer = cbo.ID
                            ' The list is never Nothing, so deletion and AcceptChanges run on
                            ' every iteration; with nothing collected they change nothing.
                            If Not DeleteRows Is Nothing Then
                                For Each drD As DataRow In DeleteRows
                                    drD.Delete()
                                Next
                                mDS.Tables("GLE").AcceptChanges()
                                DeleteRows = New ArrayList
                            End If

                            Dim dcDrBalanceForward As Decimal = 0
                            Dim dcCrBalanceForward As Decimal = 0
                            Dim dcBalanceForward As Decimal = 0
                            Dim bAdd As Boolean = False

                            'i need to set a bool var to see if we're going to 
                            'put the account on the report

                            'get the number of transactions against this account

                            Dim iTxCnt As Integer = dt.Select("AccountID = " & iNull(iAccountID, 1, True) & " AND CostCenterID = " & iNull(lCostCenter, 1, True)).Length
                            ' An account not found in mArAccounts is treated as active.
                            Dim bLoadActivityExclInactiveCheck As Boolean = False
                            Dim oAccount As GLAccount = mArAccounts.Find(Function(ac As GLAccount) ac.AccountID = iAccountID)
                            If Not oAccount Is Nothing Then
                                bLoadActivityExclInactiveCheck = oAccount.Inactive
                            End If
                            ' As in the other layout, a pair with at least one entry is always
                            ' shown, even if its balance is zero.
                            If iTxCnt = 1 Then
                                'check the starting balance

                                Dim drs() As DataRow = dtAccount.Select("AccountID = " & iNull(iAccountID, 1, True) & " AND CostCenterID = " & iNull(lCostCenter, 1, True))
                                For Each dr As DataRow In drs
                                    Dim bAccountActivity As Boolean = False
                                    bAccountActivity = Not IsBalanceSheetItem(sNull(dr("AccountType"), 0, True))

                                    If mZeroBalances Then
                                        If bAccountActivity Then
                                            If decNull(dr("FYBalForward"), 0, True, Nothing) <> 0 Then bAdd = True

                                        Else
                                            If decNull(dr("BalForward"), 0, True, Nothing) <> 0 Then bAdd = True
                                        End If
                                    Else
                                        If decNull(dr("BalForward"), 0, True, Nothing) <> 0 Then bAdd = True
                                    End If

                                Next
                                If bAdd = False Then
                                    'added a check if the usr unselected the have activity only but selected zero turn on the bAdd
                                    'and included null rows
                                    bAdd = True
                                End If

                            ElseIf iTxCnt > 1 Then
                                bAdd = True
                            End If

                            ' Deleted rows no longer appear in Select, so a repeated account and
                            ' cost center pair finds no entries the second time and gets no
                            ' section.
                            If bAdd Then
                                'first we need to get the account name
                                Dim drs() As DataRow = dt.Select("AccountID = " & iNull(iAccountID, 1, True) & " AND CostCenterID = " & iNull(lCostCenter, 1, True), "AccountNumber ASC")
                                For i1 As Integer = 0 To drs.Length - 1
                                    Dim dr As DataRow = drs(i1)

                                    sb.AppendLine("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                                    sb.AppendLine("<tr>")
                                    ' A leading empty cell keeps the heading aligned with the
                                    ' spacer column of the rows below.
                                    sb.AppendLine("<td>&nbsp;</td>")
                                    sb.Append("<td class=""headerSec"" width=""33%"">Account: ")
                                    If bLoadActivityExclInactiveCheck Then sb.Append("<s>")
                                    sb.Append(WebUtility.HtmlEncode(sNull(dr("AccountNumber"), 0, True)))
                                    sb.Append(" - ")
                                    sb.Append(WebUtility.HtmlEncode(sNull(dr("AccountName"), 0, True)))
                                    If bLoadActivityExclInactiveCheck Then sb.Append("</s>")
                                    sb.AppendLine("</td>")

                                    sb.AppendLine("<td class=""headerSec"" width=""33%""></td>")
                                    sb.AppendLine("<td width=""33%"">&nbsp;</td>")
                                    sb.AppendLine("</tr>")
                                    sb.AppendLine("<tr>")
                                    sb.AppendLine("<td>&nbsp;</td>")
                                    sb.Append("<td class=""headerSec"" colspan=""6""><b>")
                                    sb.Append(WebUtility.HtmlEncode(cbo.Text))
                                    sb.AppendLine("</b></td>")
                                    sb.AppendLine("</tr>")
                                    sb.AppendLine("</table></td></tr>")
                                    Exit For
                                Next
                                ' Column headings in the same order as the cells written for each
                                ' detail row.
                                sb.AppendLine("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                                sb.AppendLine("<tr>")
                                sb.AppendLine("<th>&nbsp;</th>")
                                sb.AppendLine("<th align=""left"">Posting Date</th>")
                                If mShowGLIDS Then sb.AppendLine("<th align=""left"">GLID</th>")
                                sb.AppendLine("<th align=""center"">Source</th>")
                                sb.AppendLine("<th align=""left"">Description</th>")
                                sb.AppendLine("<th>Cost Center</th>")
                                sb.AppendLine("<th>Debit</th>")
                                sb.AppendLine("<th>Credit</th>")
                                sb.AppendLine("<th>Balance</th>")
                                sb.AppendLine("</tr>")
                                ' Normally one row per pair, supplying its beginning balance.
                                Dim drs2() As DataRow = dtAccount.Select("AccountID = " & iNull(iAccountID, 1, True) & " AND CostCenterID = " & iNull(lCostCenter, 1, True))
                                For Each dr As DataRow In drs2
                                    Dim decBalanceforward As Decimal = 0
                                    Dim bActivity As Boolean = False
                                    bActivity = Not IsBalanceSheetItem(sNull(dr("AccountType"), 0, True))

                                    ' Same balance rule as the user-defined layout: fiscal-year
                                    ' balance forward for accounts that are not balance-sheet
                                    ' items in zero-balance runs, and retained earnings amounts
                                    ' added to the matching accounts.
                                    If mZeroBalances And bActivity Then
                                        decBalanceforward = decNull(dr("FYBalForward"), 0, True, Nothing)
                                    Else
                                        decBalanceforward = decNull(dr("BalForward"), 0, True, Nothing)
                                    End If


                                    If mZeroBalances And iAccountID = mOperatingREGLAccountID Then
                                        decBalanceforward += decNull(dr("colOperatingREAmountCC"), 0, True, Nothing)
                                    End If

                                    If mZeroBalances And iAccountID = mReserveREGLAccountID Then
                                        decBalanceforward += decNull(dr("colReserveREAmountCC"), 0, True, Nothing)
                                    End If

                                    dcBalanceForward += decBalanceforward
                                    'now the previous balance
                                    sb.AppendLine("<tr>")
                                    ' The label spans the seven columns before the balance.
                                    sb.AppendLine("<td align=""left"" colspan=""7""><b>Beginning Balance</b></td>")
                                    sb.Append("<td align=""right"">")
                                    sb.Append(FormatCurrency(decBalanceforward, 2))
                                    sb.AppendLine("</td>")
                                    sb.AppendLine("</tr>")
                                Next

                                'next the details
                                Dim drs3() As DataRow = dt.Select("AccountID = " & iNull(iAccountID, 1, True) & " AND CostCenterID = " & iNull(lCostCenter, 1, True), "AccountNumber ASC")
                                Dim dcDrDetail As New Decimal
                                Dim dcCrDetail As New Decimal
                                ' Same running balance rule as the other layout: debits add,
                                ' credits subtract, and zero amounts are skipped.
                                For Each dr As DataRow In drs3
                                    If decNull(dr("Amount"), 0, True, Nothing) <> 0 Then
                                        dcBalanceForward += IIf(bNull(dr("Debit"), 0, True), decNull(dr("Amount"), 0, True, Nothing), (decNull(dr("Amount"), 0, True, Nothing) * -1))
                                        'get the dr and cr detail for this account too
                                        If bNull(dr("Debit"), 0, True) Then
                                            dcDrDetail += decNull(dr("Amount"), 0, True, Nothing)
                                        Else
                                            dcCrDetail += decNull(dr("Amount"), 0, True, Nothing)
                                        End If
                                        sb.AppendLine("<tr>")
                                        sb.AppendLine("<td>&nbsp;</td>")
                                        sb.Append("<td align=""left"">")
                                        sb.Append(CDate(dNull(dr("PostingDate"), 0, True)).ToShortDateString)
                                        sb.AppendLine("</td>")
                                        If mShowGLIDS Then
                                            sb.Append("<td align=""left"">")
                                            sb.Append(iNull(dr("GLID"), 0, True))
                                            sb.AppendLine("</td>")
                                        End If
                                        sb.Append("<td align=""center"">")
                                        ' Source 0, 1, 2 and 3 show AR, AP, GL and an empty
                                        ' string; any other value leaves the cell empty.
                                        sb.Append(Choose(iNull(dr("Source"), 0, True) + 1, "AR", "AP", "GL", ""))
                                        sb.AppendLine("</td>")
                                        sb.Append("<td align=""left"">")
                                        sb.Append(WebUtility.HtmlEncode(sNull(dr("Description"), 0, True)))
                                        sb.AppendLine("</td>")
                                        sb.Append("<td align=""center"">")
                                        sb.Append(WebUtility.HtmlEncode(sNull(dr("CostCenterName"), 0, True)))
                                        sb.AppendLine("</td>")
                                        sb.Append("<td align=""right"">")
                                        sb.Append(IIf(bNull(dr("Debit"), 0, True), FormatCurrency(decNull(dr("Amount"), 0, True, Nothing), 2), "&nbsp;"))
                                        sb.AppendLine("</td>")
                                        sb.Append("<td align=""right"">")
                                        sb.Append(IIf(bNull(dr("Debit"), 0, True), "&nbsp;", FormatCurrency(decNull(dr("Amount"), 0, True, Nothing), 2)))
                                        sb.AppendLine("</td>")
                                        sb.Append("<td align=""right"">")
                                        sb.Append(FormatCurrency(dcBalanceForward, 2))
                                        sb.AppendLine("</td>")
                                        sb.AppendLine("</tr>")
                                    End If
                                    ' Every entry of the pair is queued for deletion, including
                                    ' zero-amount rows that were not shown.
                                    DeleteRows.Add(dr)
                                Next

                                'total line
                                sb.AppendLine("<tr>")
                                ' The label spans the first five columns, so the debit, credit and
                                ' balance totals line up under their headings.
                                sb.AppendLine("<td  class=""total""align=""left"" colspan=""5""><b>Account Total</b></td>")
                                sb.Append("<td  class=""total""align=""right"">")
                                sb.Append(FormatCurrency(dcDrDetail, 2))
                                sb.AppendLine("</td>")
                                sb.Append("<td class=""total"" align=""right"">")
                                sb.Append(FormatCurrency(dcCrDetail, 2))
                                sb.AppendLine("</td>")
                                sb.Append("<td class=""total"" align=""right"">")
                                sb.Append(FormatCurrency(dcBalanceForward, 2))
                                sb.AppendLine("</td>")
                                sb.AppendLine("</tr>")

                                ' Two empty rows separate this section from the next one.
                                sb.AppendLine("<tr><td colspan=""8"">&nbsp;</td></tr>")
                                sb.AppendLine("<tr><td colspan=""8"">&nbsp;</td></tr>")
                                sb.AppendLine("</table></td></tr>")

                            End If 'Bool add
                        Next

                    Next
                    ' Closes the outer table; the whole body reaches AddHTML in one piece.
                    sb.AppendLine("</table>")
                    AddHTML = sb.ToString

                Catch ex As Exception
                    ' The message is returned to RunReport, which stops and reports the failure.
                    erMsg = ex.Message
                    Return False
                End Try

            End If 'urd 
            ' Reached only when the chosen layout rendered without an exception.
            Return True
        Catch ex As Exception
            ' Only exceptions outside the inner Try blocks reach this point; they are logged and
            ' rethrown.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod,
                                   ex)
            Throw
        Finally
            methodStopwatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod,
                                 methodStopwatch.ElapsedMilliseconds,
                                 "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Writes the doctype, head, title and opening body tag, then the styles: from the report
    ''' definition when one is present, otherwise inline CSS for the fixed layout. It must run
    ''' before RunHTMLReport.
    ''' </summary>
    Public Function RunHTMLStyleSection(ByRef erMsg As String) As Boolean
        Dim sb As New StringBuilder
        If Not mURD Is Nothing Then

            ' Sorting here sets the column order that RunHTMLReport walks in each row, including
            ' the IndexOf value it uses for the beginning balance span.
            mURD.SortColumns()
            sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sb.Append("<head><title>")
            sb.Append(WebUtility.HtmlEncode(ReportTitle))
            sb.Append("</title>")
            sb.Append("</head><body>")
            ' The style section is built from the same definition, so its class names match the
            ' column types RunHTMLReport writes.
            sb.Append(Functions.BuildStyleSection(mURD, True, 0))
            AddHTML = sb.ToString
        Else


            Try
                sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(WebUtility.HtmlEncode(ReportTitle))
                sb.Append("</title>")
                sb.Append("</head><body>")

                ' Inline styles for the fixed layout classes: bodyStyle, header, headerSec and
                ' total.
                sb.Append("<style type=""text/css"">")

                'table
                sb.AppendLine("table.bodyStyle {")
                sb.AppendLine("background-color: white;")
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.AppendLine("}")
                sb.AppendLine("table.bodyStyle th {")
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.AppendLine("border-color:black;border-style:solid;")
                sb.AppendLine("border-bottom-width:2px;")
                sb.AppendLine("border-top-width:0px;")
                sb.AppendLine("border-right-width:0px;")
                sb.AppendLine("border-left-width:0px;}")
                sb.AppendLine("table.bodyStyle td.header {")
                sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sb.AppendLine("}")
                sb.AppendLine("table.bodyStyle td.headerSec {")
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                sb.AppendLine("}")
                sb.AppendLine("table.bodyStyle td {")
                sb.Append("font-family:Arial;font-size:8pt;")
                ' Excel reads this number format as text, so cell values opened there keep their
                ' shown form.
                sb.AppendLine("mso-number-format:\@;")
                sb.Append("}")
                sb.AppendLine("table.bodyStyle td.total {")
                sb.Append("font-family:Arial;font-size:8pt;")
                sb.Append("cellpadding:0;")
                sb.AppendLine("border-color:black;border-style:solid;")
                sb.AppendLine("border-bottom-width:0px;")
                sb.AppendLine("border-top-width:1px;")
                sb.AppendLine("border-right-width:0px;")
                sb.Append("border-left-width:0px;}")
                ' When printing, the thead block repeats on each page, carrying the client name,
                ' title and date range.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.AppendLine("}")
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold;}")
                ' Defined for paragraphs with the break class, which start on a new page when
                ' printed.
                sb.AppendLine("p.break { page-break-before: always; }")
                sb.AppendLine("</style>")

                AddHTML = sb.ToString
            Catch ex As Exception
                ' Only the fixed-style branch catches its own errors; errors in the definition
                ' branch go up to RunReport.
                erMsg = ex.Message
                Return False
            End Try
        End If
        ' Reached when the styles were written; RunReport then goes on to load the data.
        Return True
    End Function
#End Region
End Class
