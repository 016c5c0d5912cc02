' Builds an HTML general-ledger report for one client. RunReport reads the client's fiscal-year
' start month and, in zero-balance mode, the retained-earnings account IDs and amounts. It then
' fills a GLE table of entries for the chosen accounts and date range, removes voided pairs and
' unselected sources, and calls RunHTMLReport. RunHTMLReport walks the account IDs in list order.
' For each account that passes a visibility test it writes a header, a beginning balance, one row
' per nonzero entry with a running balance, and totals. The layout comes from a
' UserReportDefinition when the constructor received one, and from fixed columns otherwise. Both
' methods share the constructor's dates, IDs and flags plus the mDS data set, so RunReport must
' run first.
Imports System.Net
Imports System.Reflection
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports LoggingService

''' <summary>
''' Report object for a single run: the constructor captures the parameters, RunReport loads and
''' filters the data, and RunHTMLReport renders it.
''' </summary>
Public Class GLReport
    Inherits ReportBase

    ''' <summary>
    ''' Account IDs in the order their sections appear in the output. RunReport appends 0 when the
    ''' list is empty, and since this is the caller's own list object, that change is visible to the
    ''' caller too.
    ''' </summary>
    Dim mArAccountIDs As ArrayList
    ''' <summary>
    ''' Filled by RunReport through RptUtil.LoadGLAccounts. RunHTMLReport reads it only to find an
    ''' account's Inactive flag, so an ID missing here renders as an active account.
    ''' </summary>
    Dim mArAccounts As New List(Of GLAccount)
    ''' <summary>
    ''' The constructors normalize both dates to whole days, start at 00:00:00 and end at 23:59:59.
    ''' An end date passed with any time of day still covers entries up to the last second of that
    ''' day.
    ''' </summary>
    Dim mStartDate As Date
    Dim mEndDate As Date
    ''' <summary>
    ''' When set, RunHTMLReport takes columns and styles from this definition; when Nothing, it uses
    ''' the fixed layout with an optional GLID column. Only the second constructor sets it.
    ''' </summary>
    Dim mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' Holds the RE table of retained-earnings results and the GLE table of ledger entries.
    ''' RunReport creates and fills it, and RunHTMLReport reads it; the fixed layout also deletes
    ''' rows from it.
    ''' </summary>
    Dim mDS As DataSet
    ''' <summary>
    ''' Turns on the retained-earnings lookups in RunReport and the FYBalForward and
    ''' retained-earnings adjustments when beginning balances are built.
    ''' </summary>
    Dim mZeroBalances As Boolean = False
    ''' <summary>
    ''' Read from the Clients row only when mZeroBalances is True; otherwise both IDs stay 0.
    ''' </summary>
    Dim mREOperatingGLAccountID As Integer = 0
    Dim mREReserveGLAccountID As Integer = 0
    ''' <summary>
    ''' Copies of the calculated amounts, assigned during rendering. The fixed layout adds these
    ''' copies, not the originals, to a beginning balance, so they only carry a value once the
    ''' visibility test has assigned them.
    ''' </summary>
    Dim mCalculatedOperatingREAmount2 As Decimal = Nothing
    Dim mCalculatedReserveREAmount2 As Decimal = Nothing
    ''' <summary>
    ''' Results of the two stored procedures in RunReport. A Decimal initialized with Nothing holds
    ''' 0, so a procedure that returns no rows leaves the amount at 0.
    ''' </summary>
    Dim mCalculatedOperatingREAmount As Decimal = Nothing
    Dim mCalculatedReserveREAmount As Decimal = Nothing
    ''' <summary>
    ''' When True, RunReport drops every entry that voids another entry, together with the entries
    ''' it voids.
    ''' </summary>
    Dim mRemoveVoids As Boolean = False
    ''' <summary>
    ''' Source codes to keep. RunReport removes every GLE row whose Source is not in this list.
    ''' </summary>
    Dim mARSources As ArrayList
    ''' <summary>
    ''' Adds a GLID column to the fixed layout and widens its colspan from 9 to 10. The URD
    ''' constructor forces it False.
    ''' </summary>
    Dim mShowGLIDs As Boolean = False

    ''' <summary>
    ''' Constructor for the fixed layout: it leaves mURD Nothing and honors bShowGLIDs.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal arAccountIDS As ArrayList, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal sReportName As String, ByVal sClientName As String, ByVal ZeroBalances As Boolean, bRemoveVoids As Boolean, arSources As ArrayList, bShowGLIDs As Boolean)
        ' The base type is told this is a GL report before the client, title and client name are
        ' stored.
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.GLReport)
        ClientID = iClientID
        mArAccountIDs = arAccountIDS
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        mZeroBalances = ZeroBalances
        ' Rebuilding each date from year, month and day drops the caller's time part. The end date
        ' gets 23:59:59, so the @EndDate parameter covers that whole day to the second.
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
        mRemoveVoids = bRemoveVoids
        mARSources = arSources
        mShowGLIDs = bShowGLIDs
    End Sub

    ''' <summary>
    ''' Constructor for the user-defined layout, with the same date normalization plus the report
    ''' definition. It has no GLID flag, so mShowGLIDs is False here and a GLID column can only come
    ''' from the definition's columns.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal arAccountIDS As ArrayList, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal sReportName As String, ByVal sClientName As String, urd As UserReportDefinition, ByVal ZeroBalances As Boolean, bRemoveVoids As Boolean, arSources As ArrayList)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.GLReport)
        mURD = urd
        ClientID = iClientID
        mArAccountIDs = arAccountIDS
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        mZeroBalances = ZeroBalances
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
        mRemoveVoids = bRemoveVoids
        mARSources = arSources
        mShowGLIDs = False
    End Sub

    ''' <summary>
    ''' Fixed internal name, independent of ReportTitle, which holds the caller's display title.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "GLReport"
        End Get
    End Property

    ''' <summary>
    ''' Encodes text that comes from the data or the caller, such as client name, title, account
    ''' fields and entry descriptions, so characters like &lt;, &gt; and &amp; display as text
    ''' instead of becoming markup. Dates and currency strings are appended without it.
    ''' </summary>
    Private Shared Function HtmlText(ByVal value As String) As String
        Return WebUtility.HtmlEncode(value)
    End Function

    ''' <summary>
    ''' Loads and filters the data, then renders it. Returns False with erMsg on any failed lookup
    ''' or caught exception, and True only after RunHTMLReport succeeds.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' Timing wrapper: Enter is logged before the work and the Stopwatch measures it. Finally
        ' logs elapsed milliseconds on every exit, including each early Return False. The outer
        ' Catch logs and rethrows only what the inner handler does not turn into False.
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                Dim sSQL As String = ""
                ' A fresh DataSet per run, so RE and GLE tables from an earlier run on this object
                ' do not carry over.
                mDS = New DataSet
                ' The fiscal-year start month drives startMonthDate below. A value outside 1 to 12
                ' makes the Date constructor there throw, and the inner handler returns that as
                ' erMsg.
                Dim iFYStartMonth As Integer = 0
                'retrieve FY start month
                sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1, True)
                ' A False result from any of these lookups ends the run at once with False.
                If Not DT.SelectScalarInteger(sSQL, iFYStartMonth, erMsg) Then
                    Return False
                End If
                ' The two retained-earnings account IDs matter only for the zero-balance
                ' adjustments, so they are read only in that mode.
                If mZeroBalances = True Then
                    sSQL = "SELECT RetainedEarningsGLAccountID FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1, True)
                    If Not DT.SelectScalarInteger(sSQL, mREOperatingGLAccountID, erMsg) Then
                        Return False
                    End If
                End If

                If mZeroBalances = True Then
                    sSQL = "SELECT ReserveRetainedEarningsGLAccountID FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1, True)
                    If Not DT.SelectScalarInteger(sSQL, mREReserveGLAccountID, erMsg) Then
                        Return False
                    End If
                End If
                Dim rptUtil As New RptUtil
                ' The account list goes to LoadGLAccounts only when it contains -1; otherwise
                ' Nothing is passed. Either way mArAccounts is filled for the Inactive lookups
                ' during rendering.
                If mArAccountIDs.Contains(-1) Then
                    If Not rptUtil.LoadGLAccounts(ClientID, False, mArAccountIDs, mArAccounts, erMsg) Then Return False
                Else
                    If Not rptUtil.LoadGLAccounts(ClientID, False, Nothing, mArAccounts, erMsg) Then Return False
                End If

                ' Fiscal-year start for the report's start date: the start date's own year if its
                ' month is on or after the FY start month, otherwise the previous year. With FY
                ' start month 7, a start in month 9 of year Y gives day 1 of month 7 of year Y. A
                ' start in month 3 of year Y gives day 1 of month 7 of year Y-1.
                Dim startMonthDate As Date
                If Me.mStartDate.Month >= iFYStartMonth Then
                    'current year
                    startMonthDate = New Date(Me.mStartDate.Year, iFYStartMonth, 1)
                Else
                    'last years FY startdate
                    startMonthDate = Me.mStartDate.AddYears(-1)
                    startMonthDate = New Date(startMonthDate.Year, iFYStartMonth, 1)
                End If


                ' Retained-earnings amounts as of the fiscal-year start, computed only in
                ' zero-balance mode. Both procedures get the client ID and startMonthDate.
                If mZeroBalances = True Then
                    ' Parameters are appended to the EXEC text through iNull and dNull instead of
                    ' being bound as OleDb parameters.
                    sSQL = "EXEC [GetRetainedEarningsAmount] " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True) & "," & AlmeVo.xNullFunctions.dNull(startMonthDate, 1, True)
                    If Not DT.SelectFill(sSQL, "RE", mDS, erMsg) Then Return False
                    ' If the result has several rows the last one wins; with none, the field keeps
                    ' 0.
                    For Each erow As DataRow In mDS.Tables("RE").Rows
                        mCalculatedOperatingREAmount = (xNullFunctions.decNull(erow(0), 0, True, Nothing))
                    Next

                    sSQL = "EXEC [GetReserveRetainedEarningsAmount] " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True) & "," & AlmeVo.xNullFunctions.dNull(startMonthDate, 1, True)
                    ' Clearing the RE table first keeps the operating result's rows from being
                    ' read again as the reserve amount in the loop below.
                    mDS.Tables("RE").Rows.Clear()
                    If Not DT.SelectFill(sSQL, "RE", mDS, erMsg) Then Return False
                    For Each erow As DataRow In mDS.Tables("RE").Rows
                        mCalculatedReserveREAmount = (xNullFunctions.decNull(erow(0), 0, True, Nothing))
                    Next

                End If

                ' The table-valued parameter always gets at least one row, so an empty list
                ' becomes the single ID 0. Because the list is shared, RunHTMLReport also iterates
                ' that 0 and finds whatever rows carry AccountID 0.
                If mArAccountIDs.Count = 0 Then mArAccountIDs.Add(0)
                ' Maps the @AccountIDs parameter name to a one-column DataTable named Accounts
                ' with an integer ID column.
                Dim targets As New Dictionary(Of String, DataTable)
                Dim dTable As New DataTable("Accounts")
                dTable.Columns.Add("ID", GetType(Integer))
                ' One row per requested ID, duplicates included, in list order.
                For Each iID As Integer In mArAccountIDs
                    dTable.Rows.Add(iID)
                Next
                targets.Add("@AccountIDs", dTable)

                ' Scalar parameters for GetGLReportEntries_New: the client, the normalized start
                ' and end dates, and the fiscal-year start computed above.
                Dim params As New ArrayList
                params.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0))
                params.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, Me.mStartDate, "@StartDate", ParameterDirection.Input, 0))
                params.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, Me.mEndDate, "@EndDate", ParameterDirection.Input, 0))
                params.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, startMonthDate, "@FYStartDate", ParameterDirection.Input, 0))

                ' The ArrayList is converted to a typed OleDbParameter array for the call.
                Dim opParams As OleDb.OleDbParameter() = DirectCast(params.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

                ' Fills the GLE table that the rest of this method filters and RunHTMLReport
                ' renders; a False result aborts the run.
                If DT.ExecuteSPFillWithTableInputs(targets, opParams, "[GetGLReportEntries_New]", "GLE", Me.mDS, erMsg) = False Then Return False
                Dim aRows As New ArrayList
                'Include the row with the matching void amount.
                If mRemoveVoids = True AndAlso mDS.Tables("GLE") IsNot Nothing Then
                    Dim aVoids() As DataRow = mDS.Tables("GLE").Select("VoidGLTransactionID > 0")
                    For Each r As DataRow In aVoids
                        aRows.Add(r)
                        ' For example, a row with VoidGLTransactionID 42 removes itself and the
                        ' row with TransactionID 42.
                        Dim origRows() As DataRow = mDS.Tables("GLE").Select("TransactionID = " & xNullFunctions.iNull(r("VoidGLTransactionID"), 1, True))
                        For Each rOrig As DataRow In origRows
                            aRows.Add(rOrig)
                        Next
                    Next
                    ' A row can land in aRows twice, for example when it is both a void and the
                    ' target of another void. Any exception from Remove is ignored, so the
                    ' remaining rows are still processed.
                    For Each r As DataRow In aRows
                        Try
                            mDS.Tables("GLE").Rows.Remove(r)
                        Catch ex As Exception

                        End Try
                    Next
                    ' Commits the removals on the GLE table before the source filter runs.
                    mDS.Tables("GLE").AcceptChanges()
                End If

                ' Source filter: every GLE row whose Source, read as an integer, is not in
                ' mARSources is collected and then removed. An empty mARSources therefore leaves
                ' no rows, and every account section is then decided by the visibility test alone.
                Dim aRowsSrc As New ArrayList
                If mDS.Tables("GLE") IsNot Nothing Then
                    For Each r As DataRow In mDS.Tables("GLE").Rows
                        If mARSources.Contains(xNullFunctions.iNull(r("Source"), 0, True)) = False Then
                            aRowsSrc.Add(r)
                        End If
                    Next
                End If

                ' Removal happens after enumeration ends, since the Rows collection is not
                ' modified while it is being enumerated.
                For Each r As DataRow In aRowsSrc
                    Try
                        mDS.Tables("GLE").Rows.Remove(r)
                    Catch ex As Exception

                    End Try
                Next
                ' Commits the source-filter removals before rendering.
                mDS.Tables("GLE").AcceptChanges()

                ' RunHTMLReport stores the HTML in AddHTML and calls CloseStream itself;
                ' CloseStream is called again here after success.
                If Not RunHTMLReport(erMsg) Then Return False

                CloseStream()
            Catch ex As Exception
                ' Any exception from the data or rendering steps becomes a False result carrying
                ' its message.
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch exTimer As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), exTimer)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function


    ''' <summary>
    ''' Renders the GLE table of mDS to HTML and assigns it to AddHTML. The user-defined layout is
    ''' used when mURD is set, the fixed layout with embedded CSS otherwise. Sections follow
    ''' mArAccountIDs order, and AccountNumber sorts only the entries within each section. Returns
    ''' False with erMsg on a caught exception; an exception outside the inner handlers, such as mDS
    ''' being Nothing, is logged and rethrown.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' Same timing wrapper as RunReport, logged under the same category.
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim sTemp As New System.Text.StringBuilder
            ' Both layouts read from this table. It is the same object as mDS.Tables("GLE"), so
            ' rows the fixed layout deletes disappear from later Select calls.
            Dim dtEntries As DataTable = mDS.Tables("GLE")
            If mURD IsNot Nothing Then
                Try
                    ' SortColumns runs once, before the header and every row loop walk
                    ' URDColumns1.
                    mURD.SortColumns()
                    'Perform the append of the header info to the appropriate locations in the file.
                    sTemp.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sTemp.Append("<html xmlns=""http://www.w3.org/1999/xhtml""><head><title>")
                    sTemp.Append(HtmlText(ReportTitle))
                    sTemp.Append("</title></head><body>")
                    ' Style rules come from the definition through BuildStyleSection instead of
                    ' the inline CSS block used by the fixed layout.
                    sTemp.Append(BuildStyleSection(mURD, True, 0))
                    sTemp.Append("<table width = ""100%"" border = ""0"">")
                    sTemp.Append(vbCrLf)
                    sTemp.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    sTemp.Append("<thead>")
                    sTemp.Append("<tr><td class=""header"" colspan=""")
                    ' Each full-width header cell spans VisibleColumnCount columns so it lines up
                    ' with the per-column rows below.
                    sTemp.Append(mURD.VisibleColumnCount)
                    sTemp.Append(""">")
                    sTemp.Append(HtmlText(ClientName))
                    sTemp.Append("</td></tr>")
                    sTemp.Append("<tr><td class=""header"" colspan=""")
                    sTemp.Append(mURD.VisibleColumnCount)
                    sTemp.Append(""">")
                    sTemp.Append(HtmlText(ReportTitle))
                    sTemp.Append("</td></tr>")
                    sTemp.Append("<tr><td class=""header"" colspan=""")
                    sTemp.Append(mURD.VisibleColumnCount)
                    sTemp.Append(""">")
                    ' Short-date strings use the current culture's pattern and are appended
                    ' without encoding.
                    sTemp.Append(mStartDate.ToShortDateString)
                    sTemp.Append(" - ")
                    sTemp.Append(mEndDate.ToShortDateString)
                    sTemp.Append("</td></tr>")
                    sTemp.Append("<tr><td colspan=""")
                    sTemp.Append(mURD.VisibleColumnCount)
                    sTemp.AppendLine(""">&nbsp;</td></tr>")
                    sTemp.Append("</thead>")

                    ' One section per requested ID in list order; the four totals and the
                    ' visibility flag are reset for each ID.
                    For Each iID As Integer In mArAccountIDs
                        Dim iCurID As Integer = iID
                        Dim dOpeningBalance As Decimal = 0
                        Dim dDebits As Decimal = 0
                        Dim dCredits As Decimal = 0
                        Dim dEndingBalance As Decimal = 0
                        Dim bShowAccount As Boolean = False
                        ' All entries of this account, sorted by AccountNumber. The first entry
                        ' also supplies the account's descriptive fields and the BalForward or
                        ' FYBalForward value used for the opening balance.
                        Dim aRows() As DataRow = dtEntries.Select("AccountID = " & xNullFunctions.iNull(iCurID, 1, True), "AccountNumber ASC")

                        'get account that we want to have a total for.
                        Dim bAccountInactive As Boolean = False
                        ' The loaded GLAccount is used only for its Inactive flag, which strikes
                        ' through the account number and name in the section header.
                        Dim x = mArAccounts.Find(Function(ac As GLAccount) ac.AccountID = iCurID)
                        If x IsNot Nothing Then
                            bAccountInactive = x.Inactive
                        End If


                        ' One-element array holding the first entry or Nothing, so the loops over
                        ' it run exactly once and can test for Nothing.
                        Dim arFirstRow() As DataRow = {aRows.FirstOrDefault}

                        ' Visibility test. With more than one entry the account is always shown,
                        ' and with no entries it is skipped. With exactly one entry it is shown if
                        ' the opening balance is nonzero, if it is a retained-earnings account
                        ' with a nonzero calculated amount in zero-balance mode, or if that
                        ' entry's Amount is nonzero.
                        Select Case aRows.Length()
                            Case 1
                                For Each dr As DataRow In arFirstRow
                                    If dr IsNot Nothing Then
                                        Dim bHasBeenAdjusted As Boolean = False
                                        ' In zero-balance mode, accounts whose type is not a
                                        ' balance-sheet type are judged on FYBalForward and
                                        ' balance-sheet accounts on BalForward; outside that mode
                                        ' BalForward is always used.
                                        bHasBeenAdjusted = Not Me.IsBalanceSheetItem(xNullFunctions.sNull(dr("AccountType"), 0, True))
                                        ' The *2 copies assigned here are assigned again when the
                                        ' beginning balance is built below.
                                        If iCurID = mREOperatingGLAccountID And mZeroBalances = True Then
                                            'Amount doesn't only appear in certain situations.
                                            mCalculatedOperatingREAmount2 = mCalculatedOperatingREAmount
                                            'retreive amount
                                            If mCalculatedOperatingREAmount2 <> 0 Then
                                                bShowAccount = True
                                            End If
                                        End If

                                        If iCurID = mREReserveGLAccountID And mZeroBalances = True Then
                                            mCalculatedReserveREAmount2 = mCalculatedReserveREAmount
                                            If mCalculatedReserveREAmount2 <> 0 Then
                                                bShowAccount = True
                                            End If
                                        End If

                                        If mZeroBalances = True Then
                                            If bHasBeenAdjusted = True Then
                                                If xNullFunctions.decNull(dr("FYBalForward"), 0, True, Nothing) <> 0 Then
                                                    bShowAccount = True
                                                End If
                                            Else
                                                If xNullFunctions.decNull(dr("BalForward"), 0, True, Nothing) <> 0 Then
                                                    bShowAccount = True
                                                End If
                                            End If
                                        Else
                                            If xNullFunctions.decNull(dr("BalForward"), 0, True, Nothing) <> 0 Then
                                                bShowAccount = True
                                            End If
                                        End If


                                    End If
                                Next

                                ' Fallback when no balance made the account visible: a nonzero
                                ' Amount on its entry shows it.
                                If bShowAccount = False Then
                                    For Each drTemp As DataRow In aRows
                                        If xNullFunctions.decNull(drTemp("Amount"), 0, True, Nothing) <> 0 Then bShowAccount = True
                                    Next
                                End If

                            Case Is > 1
                                bShowAccount = True
                        End Select

                        ' Only the first entry's fields are written; Exit For stops after it, so
                        ' the section header appears once per account.
                        If bShowAccount = True Then
                            For Each dr As DataRow In aRows
                                sTemp.Append("<tr><td colspan=""")
                                sTemp.Append(mURD.VisibleColumnCount)
                                sTemp.AppendLine(""">" _
                                & "<table width=""100%"" class=""bodyStyle"" cellspacing=""0""cellpadding-left=""4"" border=""0"">")
                                sTemp.AppendLine("<tr>")
                                sTemp.Append("<td class=""headerSec"">Client: ")
                                sTemp.Append(HtmlText(ClientName))
                                sTemp.AppendLine("</td>")
                                sTemp.Append("<td class=""headerSec"">Account Category: ")
                                sTemp.Append(HtmlText(xNullFunctions.sNull(dr("AccountCategory"), 0, True)))
                                sTemp.AppendLine("</td>")
                                sTemp.AppendLine("</tr>")
                                sTemp.AppendLine("<tr>")
                                sTemp.Append("<td class=""headerSec"">Account: ")
                                If bAccountInactive = True Then sTemp.Append("<s>")
                                sTemp.Append(HtmlText(xNullFunctions.sNull(dr("AccountNumber"), 0, True)))
                                sTemp.Append(" - ")
                                sTemp.Append(HtmlText(xNullFunctions.sNull(dr("AccountName"), 0, True)))
                                If bAccountInactive = True Then sTemp.Append("</s>")
                                sTemp.AppendLine("</td>")
                                sTemp.Append("<td class=""headerSec"">Account Type: ")
                                sTemp.Append(HtmlText(xNullFunctions.sNull(dr("AccountType"), 0, True)))
                                sTemp.AppendLine("</td>")
                                sTemp.AppendLine("</tr>")
                                sTemp.AppendLine("</table></td></tr>")
                                Exit For
                            Next

                            sTemp.AppendLine("<tr>")
                            ' ColumnType carries forward: a Blank column takes the CSS class of
                            ' the last non-Blank included column before it, or Blank if there is
                            ' none. Columns GLDebit, Blank, GLCredit get the classes GLDebit,
                            ' GLDebit, GLCredit.
                            Dim ColumnType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                            For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                If col.Include Then
                                    If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                        ColumnType = col.ColumnType
                                    Else
                                        ' Blank columns get the raw &nbsp; entity as their display
                                        ' name, so the heading below is appended unencoded for
                                        ' them. This also changes DisplayName on the definition
                                        ' object for any later use.
                                        col.DisplayName = "&nbsp;"
                                    End If
                                    sTemp.Append("<th class=""")
                                    sTemp.Append(ColumnType.ToString)
                                    sTemp.Append(""">")
                                    sTemp.Append(If(col.ColumnType = UserReportDefinition.ColumnTypes.Blank, col.DisplayName, HtmlText(col.DisplayName)))
                                    sTemp.AppendLine("</th>")
                                End If
                            Next
                            sTemp.AppendLine("</tr>")


                            ' Reached only when aRows is non-empty, so SubSection is a row. The
                            ' beginning balance is FYBalForward for non-balance-sheet accounts in
                            ' zero-balance mode and BalForward otherwise. The calculated amount is
                            ' added when the account is one of the two retained-earnings accounts.
                            For Each SubSection As DataRow In arFirstRow
                                Dim dBalForward As Decimal = 0
                                Dim bIsPLItem As Boolean = False
                                bIsPLItem = Not Me.IsBalanceSheetItem(xNullFunctions.sNull(SubSection("AccountType"), 0, True))
                                If mZeroBalances = True And bIsPLItem = True Then
                                    dBalForward = xNullFunctions.decNull(SubSection("FYBalForward"), 0, True, Nothing)
                                Else
                                    dBalForward = xNullFunctions.decNull(SubSection("BalForward"), 0, True, Nothing)
                                End If


                                If mZeroBalances = True And iCurID = mREOperatingGLAccountID Then
                                    'Amount only appears in certain situations.
                                    mCalculatedOperatingREAmount2 = mCalculatedOperatingREAmount
                                    ' For example, BalForward 1,000 on the operating
                                    ' retained-earnings account with a calculated amount of 250
                                    ' gives a beginning balance of 1,250.
                                    dBalForward = dBalForward + mCalculatedOperatingREAmount2
                                End If
                                If mZeroBalances = True And iCurID = mREReserveGLAccountID Then
                                    'Amount only appears in certain situations.
                                    mCalculatedReserveREAmount2 = mCalculatedReserveREAmount
                                    dBalForward = dBalForward + mCalculatedReserveREAmount2
                                End If


                                ' The running balance starts from the beginning balance, and
                                ' dOpeningBalance keeps it for the summary rows.
                                dEndingBalance += dBalForward
                                dOpeningBalance = dBalForward
                                sTemp.AppendLine("<tr>")
                                ColumnType = UserReportDefinition.ColumnTypes.Blank
                                ' Beginning-balance row: label under the posting-date column,
                                ' amount under the balance column, a classed blank under Blank
                                ' columns and a plain blank under every other included column.
                                For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If col.Include Then
                                        If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then ColumnType = col.ColumnType
                                        If col.ColumnType = UserReportDefinition.ColumnTypes.GLPostingDate Then
                                            sTemp.Append("<td class=""")
                                            sTemp.Append(col.ColumnType.ToString())
                                            sTemp.AppendLine(""">" _
                                            & "<b>Beginning Balance</b></td>")
                                        ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.GLBalance Then
                                            sTemp.Append("<td class=""")
                                            sTemp.Append(col.ColumnType.ToString())
                                            sTemp.Append(""">")
                                            sTemp.Append(FormatCurrency(dBalForward, 2))
                                            sTemp.AppendLine("</td>")
                                        ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                            sTemp.Append("<td class=""")
                                            sTemp.Append(ColumnType.ToString)
                                            sTemp.AppendLine(""">&nbsp;</td>")
                                        Else
                                            sTemp.AppendLine("<td>&nbsp;</td>")
                                        End If
                                    End If
                                Next
                                sTemp.AppendLine("</tr>")
                            Next


                            ' Entries with a zero Amount are skipped entirely, adding nothing to
                            ' the totals and producing no row. Debits add to the running balance
                            ' and credits subtract. Opening 100, a debit of 50 and a credit of 30
                            ' give balances 150 then 120, a debit total of 50 and a credit total
                            ' of 30.
                            For Each drTrans As DataRow In aRows

                                If xNullFunctions.decNull(drTrans("Amount"), 0, True, Nothing) <> 0 Then
                                    dEndingBalance += IIf(xNullFunctions.bNull(drTrans("Debit"), 0, True), xNullFunctions.decNull(drTrans("Amount"), 0, True, Nothing), xNullFunctions.decNull(drTrans("Amount"), 0, True, Nothing) * -1)
                                    If xNullFunctions.bNull(drTrans("Debit"), 0, True) = True Then
                                        dDebits += xNullFunctions.decNull(drTrans("Amount"), 0, True, Nothing)
                                    Else
                                        dCredits += xNullFunctions.decNull(drTrans("Amount"), 0, True, Nothing)
                                    End If

                                    sTemp.AppendLine("<tr>")
                                    ColumnType = UserReportDefinition.ColumnTypes.Blank
                                    ' Each cell is chosen by column type, and Blank columns reuse
                                    ' the carried-forward class. An included column whose type has
                                    ' no branch here writes no cell in this row.
                                    For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                        If col.Include Then
                                            If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then ColumnType = col.ColumnType
                                            If col.ColumnType = UserReportDefinition.ColumnTypes.GLPostingDate Then
                                                sTemp.Append("<td class=""")
                                                sTemp.Append(col.ColumnType.ToString())
                                                sTemp.Append(""">")
                                                ' The posting date is converted with CDate and
                                                ' written in the current culture's short-date
                                                ' pattern.
                                                sTemp.Append(CDate(xNullFunctions.dNull(drTrans("PostingDate"), 0, True)).ToShortDateString)
                                                sTemp.AppendLine("</td>")
                                            ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.GLSource Then
                                                sTemp.Append("<td class=""")
                                                sTemp.Append(col.ColumnType.ToString())
                                                sTemp.Append(""">")
                                                ' Source 0, 1 and 2 display as AR, AP and GL, and 3
                                                ' as empty text. Choose returns Nothing for any
                                                ' other index, which appends nothing.
                                                sTemp.Append(Choose(xNullFunctions.iNull(drTrans("Source"), 0, True) + 1, "AR", "AP", "GL", ""))
                                                sTemp.AppendLine("</td>")
                                            ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.GLDescription Then
                                                sTemp.Append("<td class=""")
                                                sTemp.Append(col.ColumnType.ToString())
                                                sTemp.Append(""">")
                                                sTemp.Append(HtmlText(xNullFunctions.sNull(drTrans("Description"), 0, True)))
                                                sTemp.AppendLine("</td>")
                                            ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.GLDescriptionLong Then
                                                sTemp.Append("<td class=""")
                                                sTemp.Append(col.ColumnType.ToString())
                                                sTemp.Append(""">")
                                                sTemp.Append(HtmlText(xNullFunctions.sNull(drTrans("LongDescription"), 0, True)))
                                                sTemp.AppendLine("</td>")
                                            ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.GLCostCenter Then
                                                sTemp.Append("<td class=""")
                                                sTemp.Append(col.ColumnType.ToString())
                                                sTemp.Append(""">")
                                                sTemp.Append(HtmlText(xNullFunctions.sNull(drTrans("CostCenterName"), 0, True)))
                                                sTemp.AppendLine("</td>")
                                            ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.GLDebit Then
                                                sTemp.Append("<td class=""")
                                                sTemp.Append(col.ColumnType.ToString())
                                                sTemp.Append(""">")
                                                ' Debit entries fill the debit column and leave
                                                ' credit blank, and credit entries do the reverse,
                                                ' so each entry shows its Amount once.
                                                sTemp.Append(IIf(xNullFunctions.bNull(drTrans("Debit"), 0, True), FormatCurrency(xNullFunctions.decNull(drTrans("Amount"), 0, True, Nothing), 2), "&nbsp;"))
                                                sTemp.AppendLine("</td>")
                                            ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.GLCredit Then
                                                sTemp.Append("<td class=""")
                                                sTemp.Append(col.ColumnType.ToString())
                                                sTemp.Append(""">")
                                                sTemp.Append(IIf(xNullFunctions.bNull(drTrans("Debit"), 0, True), "&nbsp;", FormatCurrency(xNullFunctions.decNull(drTrans("Amount"), 0, True, Nothing), 2)))
                                                sTemp.AppendLine("</td>")
                                            ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.GLBalance Then
                                                sTemp.Append("<td class=""")
                                                sTemp.Append(col.ColumnType.ToString())
                                                sTemp.Append(""">")
                                                ' Shows the running balance after this entry has
                                                ' been applied.
                                                sTemp.Append(FormatCurrency(dEndingBalance, 2))
                                                sTemp.AppendLine("</td>")
                                            ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.GLID Then
                                                sTemp.Append("<td class=""")
                                                sTemp.Append(col.ColumnType.ToString())
                                                sTemp.Append(""">")
                                                ' GLID is written as an integer, so it needs no
                                                ' encoding.
                                                sTemp.Append(xNullFunctions.iNull(drTrans("GLID"), 0, True))
                                                sTemp.AppendLine("</td>")
                                            ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                                sTemp.Append("<td class=""")
                                                sTemp.Append(ColumnType.ToString)
                                                sTemp.AppendLine(""">&nbsp;</td>")
                                            End If
                                        End If
                                    Next
                                    sTemp.AppendLine("</tr>")
                                End If

                            Next


                            ' Total row. Classes are "total" followed by the column type name,
                            ' such as totalGLDebit, so the definition's styles can target totals
                            ' per column.
                            sTemp.AppendLine("<tr>")
                            ColumnType = UserReportDefinition.ColumnTypes.Blank
                            For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                If col.Include Then
                                    If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then ColumnType = col.ColumnType
                                    If col.ColumnType = UserReportDefinition.ColumnTypes.GLPostingDate Then
                                        sTemp.Append("<td class=""total")
                                        sTemp.Append(col.ColumnType.ToString())
                                        sTemp.AppendLine(""">Account Total</td>")
                                    ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.GLDebit Then
                                        sTemp.Append("<td  class=""total")
                                        sTemp.Append(col.ColumnType.ToString())
                                        sTemp.Append(""">")
                                        sTemp.Append(FormatCurrency(dDebits, 2))
                                        sTemp.AppendLine("</td>")
                                    ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.GLCredit Then
                                        sTemp.Append("<td  class=""total")
                                        sTemp.Append(col.ColumnType.ToString())
                                        sTemp.Append(""">")
                                        sTemp.Append(FormatCurrency(dCredits, 2))
                                        sTemp.AppendLine("</td>")
                                    ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.GLBalance Then
                                        sTemp.Append("<td  class=""total")
                                        sTemp.Append(col.ColumnType.ToString())
                                        sTemp.Append(""">")
                                        sTemp.Append(FormatCurrency(dEndingBalance, 2))
                                        sTemp.AppendLine("</td>")
                                    ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                        sTemp.Append("<td  class=""total")
                                        sTemp.Append(ColumnType.ToString)
                                        sTemp.AppendLine(""">&nbsp;</td>")
                                    Else
                                        sTemp.AppendLine("<td class=""total"">&nbsp;</td>")
                                    End If
                                End If
                            Next
                            sTemp.AppendLine("</tr>")

                            ' Summary rows under the total, using the "totalNB" class prefix:
                            ' first the beginning balance, then the net change.
                            sTemp.AppendLine("<tr>")
                            ColumnType = UserReportDefinition.ColumnTypes.Blank
                            For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                If col.Include Then
                                    If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then ColumnType = col.ColumnType
                                    If col.ColumnType = UserReportDefinition.ColumnTypes.GLPostingDate Then
                                        sTemp.Append("<td class=""totalNB")
                                        sTemp.Append(col.ColumnType.ToString())
                                        sTemp.AppendLine(""">Beginning Balance</td>")
                                    ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.GLBalance Then
                                        sTemp.Append("<td class=""totalNB")
                                        sTemp.Append(col.ColumnType.ToString())
                                        sTemp.Append(""">")
                                        sTemp.Append(FormatCurrency(dOpeningBalance, 2))
                                        sTemp.AppendLine("</td>")
                                    ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                        sTemp.Append("<td class=""totalNB")
                                        sTemp.Append(ColumnType.ToString)
                                        sTemp.AppendLine(""">&nbsp;</td>")
                                    Else
                                        sTemp.AppendLine("<td>&nbsp;</td>")
                                    End If
                                End If
                            Next
                            sTemp.AppendLine("</tr>")
                            sTemp.AppendLine("<tr>")
                            ColumnType = UserReportDefinition.ColumnTypes.Blank
                            For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                If col.Include Then
                                    If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then ColumnType = col.ColumnType
                                    If col.ColumnType = UserReportDefinition.ColumnTypes.GLPostingDate Then
                                        sTemp.Append("<td class=""totalNB")
                                        sTemp.Append(col.ColumnType.ToString())
                                        sTemp.AppendLine(""">Net Change</td>")
                                    ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.GLBalance Then
                                        sTemp.Append("<td class=""totalNB")
                                        sTemp.Append(col.ColumnType.ToString())
                                        sTemp.Append(""">")
                                        ' Net change is ending minus opening balance; opening 100
                                        ' and ending 120 show 20.
                                        sTemp.Append(FormatCurrency(dEndingBalance - dOpeningBalance, 2))
                                        sTemp.AppendLine("</td>")
                                    ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                        sTemp.Append("<td class=""totalNB")
                                        sTemp.Append(ColumnType.ToString)
                                        sTemp.AppendLine(""">&nbsp;</td>")
                                    Else
                                        sTemp.AppendLine("<td>&nbsp;</td>")
                                    End If
                                End If
                            Next
                            sTemp.AppendLine("</tr>")
                            ' Two empty full-width rows separate one account section from the
                            ' next.
                            sTemp.Append("<tr><td colspan=""")
                            sTemp.Append(mURD.VisibleColumnCount)
                            sTemp.AppendLine(""">&nbsp;</td></tr>")
                            sTemp.Append("<tr><td colspan=""")
                            sTemp.Append(mURD.VisibleColumnCount)
                            sTemp.AppendLine(""">&nbsp;</td></tr>")
                        End If
                    Next
                    ' Closes the bodyStyle table once every account has been rendered.
                    sTemp.AppendLine("</table>")
                    sTemp.Append("</body></html>")

                    ' The whole document is assigned at once. On an exception nothing is assigned,
                    ' CloseStream is still called and the result is False.
                    AddHTML = sTemp.ToString
                Catch ex As Exception
                    erMsg = ex.Message()
                    CloseStream()
                    Return False
                End Try
                CloseStream()
                Return True
            Else

                ' Fixed layout, used when no report definition was given.
                Try

                    'Perform the append of the header info to the appropriate locations in the file.
                    sTemp.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sTemp.Append("<html xmlns=""http://www.w3.org/1999/xhtml""><head><title>")
                    sTemp.Append(HtmlText(ReportTitle))
                    sTemp.Append("</title></head><body>")

                    ' Inline CSS for the fixed layout. Header cells get a 2px bottom border and
                    ' total cells a 1px top border.
                    sTemp.Append("<style type=""text/css"">")
                    sTemp.AppendLine("table.bodyStyle {")
                    sTemp.AppendLine("background-color: white;")
                    sTemp.Append("cellpadding:0;cellspacing:0;")
                    sTemp.AppendLine("}")

                    sTemp.AppendLine("table.bodyStyle th {")
                    sTemp.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    sTemp.Append("cellpadding:0;cellspacing:0;")
                    sTemp.AppendLine("border-color:black;border-style:solid;")
                    sTemp.AppendLine("border-bottom-width:2px;")
                    sTemp.AppendLine("border-top-width:0px;")
                    sTemp.AppendLine("border-right-width:0px;")
                    sTemp.AppendLine("border-left-width:0px;}")

                    sTemp.AppendLine("table.bodyStyle td.header {")
                    sTemp.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    sTemp.AppendLine("}")

                    sTemp.AppendLine("table.bodyStyle td.headerSec {")
                    sTemp.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                    sTemp.AppendLine("}")

                    sTemp.AppendLine("table.bodyStyle td {")
                    sTemp.Append("font-family:Arial;font-size:8pt;")
                    ' mso-number-format:\@ marks cell contents as text for programs that honor
                    ' that property, so values are not reinterpreted as numbers or dates.
                    sTemp.AppendLine("mso-number-format:\@;")
                    sTemp.Append("}")

                    sTemp.AppendLine("table.bodyStyle td.total {")
                    sTemp.Append("font-family:Arial;font-size:8pt;")
                    sTemp.Append("cellpadding:0;")
                    sTemp.AppendLine("border-color:black;border-style:solid;")
                    sTemp.AppendLine("border-bottom-width:0px;")
                    sTemp.AppendLine("border-top-width:1px;")
                    sTemp.AppendLine("border-right-width:0px;")
                    sTemp.Append("border-left-width:0px;}")

                    ' In print, thead repeats at the top of every page, so the client, title and
                    ' date-range rows appear on each printed page.
                    sTemp.Append("@media print {")
                    sTemp.Append("thead {display: table-header-group;}")
                    sTemp.AppendLine("}")

                    sTemp.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    sTemp.AppendLine("</style>")

                    sTemp.AppendLine("<table width = ""100%"" border = ""0"">")
                    sTemp.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    sTemp.Append("<thead>")
                    ' Nine columns: spacer, posting date, source, description, long description,
                    ' cost center, debit, credit and balance; the GLID column makes ten. Every
                    ' colspan below is derived from this count.
                    Dim iColspan As Integer = 9
                    If mShowGLIDs = True Then iColspan = 10
                    sTemp.Append("<tr><td colspan=""" & iColspan.ToString() & """ class=""header"">")
                    sTemp.Append(HtmlText(ClientName))
                    sTemp.Append("</td></tr>")
                    sTemp.Append("<tr><td colspan=""" & iColspan.ToString() & """ class=""header"">")
                    sTemp.Append(HtmlText(ReportTitle))
                    sTemp.Append("</td></tr>")
                    sTemp.Append("<tr><td colspan=""" & iColspan.ToString() & """ class=""header"">")
                    sTemp.Append(mStartDate.ToShortDateString)
                    sTemp.Append(" - ")
                    sTemp.Append(mEndDate.ToShortDateString)
                    sTemp.Append("</td></tr>")
                    sTemp.AppendLine("<tr><td>&nbsp;</td></tr>")
                    sTemp.Append("</thead>")


                    ' Rows of the account just rendered, deleted at the start of the next
                    ' iteration. bREAdjust lets the operating retained-earnings amount enter a
                    ' beginning balance at most once per run.
                    Dim arAggregate As New ArrayList
                    Dim bREAdjust As Boolean = False
                    For Each iID As Integer In mArAccountIDs
                        Dim iCurID As Integer = iID

                        'remove keep transactions not needed
                        If arAggregate IsNot Nothing Then
                            For Each drDel As DataRow In arAggregate
                                drDel.Delete()
                            Next
                            mDS.Tables("GLE").AcceptChanges()
                            arAggregate = New ArrayList
                        End If

                        Dim dOpeningBalance As Decimal = 0
                        Dim dDebits As Decimal = 0
                        Dim dCredits As Decimal = 0
                        Dim dEndingBalance As Decimal = 0
                        Dim bShowAccount As Boolean = False
                        'Grab the rows pertaining to this account.
                        Dim aRows() As DataRow = dtEntries.Select("AccountID = " & xNullFunctions.iNull(iCurID, 1, True), "AccountNumber ASC")
                        'get account that we want to have a total for.
                        Dim bAccountInactive As Boolean = False

                        Dim x = mArAccounts.Find(Function(ac As GLAccount) ac.AccountID = iCurID)
                        If x IsNot Nothing Then
                            bAccountInactive = x.Inactive
                        End If



                        'determine if we are going to show this account entry

                        Dim arFirstRow() As DataRow = {aRows.FirstOrDefault}

                        ' Select Case True runs the first true case. Unlike the URD branch, a
                        ' retained-earnings account falls into the first case even with several
                        ' entries. It is then shown only if a balance, its calculated amount or an
                        ' entry Amount is nonzero. Other accounts with several entries are always
                        ' shown, and accounts with none are skipped.
                        Select Case True
                            Case aRows.Length() = 1 Or (iCurID = mREOperatingGLAccountID Or iCurID = mREReserveGLAccountID)
                                'If there are ever two or more rows for a single GL account, we always want to show the account, even if total is zero, since the group should contain debit and credit.
                                For Each dr As DataRow In arFirstRow
                                    If dr IsNot Nothing Then
                                        Dim bHasBeenAdjusted As Boolean = False
                                        bHasBeenAdjusted = Not Me.IsBalanceSheetItem(xNullFunctions.sNull(dr("AccountType"), 0, True))
                                        If iCurID = mREOperatingGLAccountID And mZeroBalances = True Then
                                            'Amount doesn't only appear in certain situations.
                                            mCalculatedOperatingREAmount2 = mCalculatedOperatingREAmount
                                            'retreive amount
                                            If mCalculatedOperatingREAmount2 <> 0 Then
                                                bShowAccount = True
                                            End If
                                        End If

                                        If iCurID = mREReserveGLAccountID And mZeroBalances = True Then
                                            mCalculatedReserveREAmount2 = mCalculatedReserveREAmount
                                            If mCalculatedReserveREAmount2 <> 0 Then
                                                bShowAccount = True
                                            End If
                                        End If


                                        ' Same balance rule as the URD branch: FYBalForward for
                                        ' non-balance-sheet accounts in zero-balance mode,
                                        ' BalForward otherwise.
                                        If mZeroBalances = True Then
                                            If bHasBeenAdjusted = True Then
                                                If xNullFunctions.decNull(dr("FYBalForward"), 0, True, Nothing) <> 0 Then
                                                    bShowAccount = True
                                                End If
                                            Else
                                                If xNullFunctions.decNull(dr("BalForward"), 0, True, Nothing) <> 0 Then
                                                    bShowAccount = True
                                                End If
                                            End If
                                        Else
                                            If xNullFunctions.decNull(dr("BalForward"), 0, True, Nothing) <> 0 Then
                                                bShowAccount = True
                                            End If
                                        End If
                                    End If
                                Next

                                ' Fallback when no balance made the account visible: any entry
                                ' with a nonzero Amount shows it.
                                If bShowAccount = False Then
                                    For Each drTemp As DataRow In aRows
                                        If xNullFunctions.decNull(drTemp("Amount"), 0, True, Nothing) <> 0 Then bShowAccount = True
                                    Next

                                End If

                            Case aRows.Length() > 1
                                bShowAccount = True
                        End Select

                        If bShowAccount = True Then
                            ' Only the first entry's fields are written, so the section header
                            ' appears once per account.
                            For Each dr As DataRow In aRows
                                sTemp.AppendLine("<tr><td colspan=""" + iColspan.ToString() + """>" _
                                & "<table width=""100%"" class=""bodyStyle"" cellspacing=""0""cellpadding-left=""4"" border=""0"">")
                                sTemp.AppendLine("<tr>")
                                sTemp.Append("<td class=""headerSec"" >Client: ")
                                sTemp.Append(HtmlText(ClientName))
                                sTemp.AppendLine("</td>")
                                sTemp.Append("<td class=""headerSec"" >Account Category: ")
                                sTemp.Append(HtmlText(xNullFunctions.sNull(dr("AccountCategory"), 0, True)))
                                sTemp.AppendLine("</td>")
                                sTemp.AppendLine("</tr>")
                                sTemp.AppendLine("<tr>")
                                sTemp.Append("<td class=""headerSec"">Account: ")
                                If bAccountInactive = True Then sTemp.Append("<s>")
                                sTemp.Append(HtmlText(xNullFunctions.sNull(dr("AccountNumber"), 0, True)))
                                sTemp.Append(" - ")
                                sTemp.Append(HtmlText(xNullFunctions.sNull(dr("AccountName"), 0, True)))
                                If bAccountInactive = True Then sTemp.Append("</s>")
                                sTemp.AppendLine("</td>")
                                sTemp.Append("<td class=""headerSec"">Account Type: ")
                                sTemp.Append(HtmlText(xNullFunctions.sNull(dr("AccountType"), 0, True)))
                                sTemp.AppendLine("</td>")
                                sTemp.AppendLine("</tr>")
                                sTemp.AppendLine("</table></td></tr>")
                                Exit For
                            Next
                            ' Header cells match the order of the entry cells below, including the
                            ' optional GLID column after the posting date.
                            sTemp.AppendLine("<tr>")
                            sTemp.AppendLine("<th>&nbsp;</th>")
                            sTemp.AppendLine("<th align=""center"">Posting Date</th>")
                            If mShowGLIDs = True Then sTemp.AppendLine("<th align=""left"">GLID</th>")
                            sTemp.AppendLine("<th align=""left"">Source&nbsp;&nbsp;</th>")
                            sTemp.AppendLine("<th align=""left"">Description</th>")
                            sTemp.AppendLine("<th align=""left"">Long Desc.</th>")
                            sTemp.AppendLine("<th>Cost Center</th>")
                            sTemp.AppendLine("<th align=""right"">Debit</th>")
                            sTemp.AppendLine("<th align=""right"">Credit</th>")
                            sTemp.AppendLine("<th align=""right"">Balance</th>")
                            sTemp.AppendLine("</tr>")

                            ' Reached only when aRows is non-empty. The beginning balance follows
                            ' the URD branch's rule, except the operating amount is added only the
                            ' first time (bREAdjust). The reserve amount is added every time the
                            ' reserve account is rendered.
                            For Each SubSection As DataRow In arFirstRow

                                Dim dBalForward As Decimal = 0
                                Dim bIsPLItem As Boolean = False
                                bIsPLItem = Not Me.IsBalanceSheetItem(xNullFunctions.sNull(SubSection("AccountType"), 0, True))
                                If mZeroBalances = True And bIsPLItem = True Then
                                    dBalForward = xNullFunctions.decNull(SubSection("FYBalForward"), 0, True, Nothing)
                                Else
                                    dBalForward = xNullFunctions.decNull(SubSection("BalForward"), 0, True, Nothing)
                                End If

                                If mZeroBalances = True And iCurID = mREOperatingGLAccountID And bREAdjust = False Then
                                    dBalForward = dBalForward + mCalculatedOperatingREAmount2
                                    bREAdjust = True
                                End If
                                If mZeroBalances = True And iCurID = mREReserveGLAccountID Then
                                    dBalForward = dBalForward + mCalculatedReserveREAmount2
                                End If


                                ' The running balance starts here, and dOpeningBalance keeps the
                                ' value for the summary table.
                                dEndingBalance += dBalForward
                                dOpeningBalance = dBalForward
                                sTemp.AppendLine("<tr>")
                                ' The label spans iColspan - 1 columns so the amount lands in the
                                ' balance column: 8 + 1 = 9 cells, or 9 + 1 = 10 with GLIDs.
                                sTemp.Append("<td align=""left"" colspan=""" & (iColspan - 1).ToString() & """>")
                                sTemp.AppendLine("<b>Beginning Balance</b></td>")
                                sTemp.Append("<td align=""right"">")
                                sTemp.Append(FormatCurrency(dBalForward, 2))
                                sTemp.AppendLine("</td>")
                                sTemp.AppendLine("</tr>")
                            Next

                            ' Same running-balance rules as the URD branch. Every row of the
                            ' account goes into arAggregate, including zero-Amount rows that
                            ' produce no output, so all of them are deleted before the next
                            ' account.
                            For Each drTrans As DataRow In aRows
                                If xNullFunctions.decNull(drTrans("Amount"), 0, True, Nothing) <> 0 Then
                                    dEndingBalance += IIf(xNullFunctions.bNull(drTrans("Debit"), 0, True), xNullFunctions.decNull(drTrans("Amount"), 0, True, Nothing), xNullFunctions.decNull(drTrans("Amount"), 0, True, Nothing) * -1)
                                    If xNullFunctions.bNull(drTrans("Debit"), 0, True) = True Then
                                        dDebits += xNullFunctions.decNull(drTrans("Amount"), 0, True, Nothing)
                                    Else
                                        dCredits += xNullFunctions.decNull(drTrans("Amount"), 0, True, Nothing)
                                    End If

                                    sTemp.AppendLine("<tr>")
                                    sTemp.AppendLine("<td>&nbsp;</td>")
                                    sTemp.Append("<td align=""left"">")
                                    sTemp.Append(CDate(xNullFunctions.dNull(drTrans("PostingDate"), 0, True)).ToShortDateString)
                                    sTemp.AppendLine("</td>")
                                    If mShowGLIDs = True Then
                                        sTemp.Append("<td align=""left"">")
                                        sTemp.Append(xNullFunctions.iNull(drTrans("GLID"), 0, True))
                                        sTemp.AppendLine("</td>")
                                    End If
                                    sTemp.Append("<td align=""center"">")
                                    ' Source 0, 1 and 2 display as AR, AP and GL, 3 as empty text,
                                    ' and any other value as nothing.
                                    sTemp.Append(Choose(xNullFunctions.iNull(drTrans("Source"), 0, True) + 1, "AR", "AP", "GL", ""))
                                    sTemp.AppendLine("</td>")
                                    sTemp.Append("<td align=""left"">")
                                    sTemp.Append(HtmlText(xNullFunctions.sNull(drTrans("Description"), 0, True)))
                                    sTemp.AppendLine("</td>")
                                    sTemp.Append("<td align=""left"">")
                                    sTemp.Append(HtmlText(xNullFunctions.sNull(drTrans("LongDescription"), 0, True)))
                                    sTemp.AppendLine("</td>")
                                    sTemp.Append("<td align=""center"">")
                                    sTemp.Append(HtmlText(xNullFunctions.sNull(drTrans("CostCenterName"), 0, True)))
                                    sTemp.AppendLine("</td>")
                                    sTemp.Append("<td align=""right"">")
                                    ' Each entry shows its Amount once, under Debit or Credit
                                    ' depending on its Debit flag.
                                    sTemp.Append(IIf(xNullFunctions.bNull(drTrans("Debit"), 0, True), FormatCurrency(xNullFunctions.decNull(drTrans("Amount"), 0, True, Nothing), 2), "&nbsp;"))
                                    sTemp.AppendLine("</td>")
                                    sTemp.Append("<td align=""right"">")
                                    sTemp.Append(IIf(xNullFunctions.bNull(drTrans("Debit"), 0, True), "&nbsp;", FormatCurrency(xNullFunctions.decNull(drTrans("Amount"), 0, True, Nothing), 2)))
                                    sTemp.AppendLine("</td>")
                                    sTemp.Append("<td align=""right"">")
                                    ' Running balance after this entry.
                                    sTemp.Append(FormatCurrency(dEndingBalance, 2))
                                    sTemp.AppendLine("</td>")
                                    sTemp.AppendLine("</tr>")
                                End If
                                'add row to arAggregate
                                arAggregate.Add(drTrans)
                            Next

                            sTemp.AppendLine("<tr>")
                            ' A label spanning iColspan - 3 columns plus the debit, credit and
                            ' balance cells fills the row: 6 + 3 = 9, or 7 + 3 = 10 with GLIDs.
                            sTemp.Append("<td  class=""total""align=""left"" colspan=""" & (iColspan - 3).ToString() & """>")
                            sTemp.AppendLine("<b>Account Total</b></td>")
                            sTemp.Append("<td  class=""total""align=""right"">")
                            sTemp.Append(FormatCurrency(dDebits, 2))
                            sTemp.AppendLine("</td>")
                            sTemp.Append("<td class=""total"" align=""right"">")
                            sTemp.Append(FormatCurrency(dCredits, 2))
                            sTemp.AppendLine("</td>")
                            sTemp.Append("<td class=""total"" align=""right"">")
                            sTemp.Append(FormatCurrency(dEndingBalance, 2))
                            sTemp.AppendLine("</td>")
                            sTemp.AppendLine("</tr>")
                            ' Nested table with the beginning balance and the net change, ending
                            ' minus opening; opening 100 and ending 120 show 20.
                            sTemp.AppendLine("<tr><td colspan=""" & iColspan.ToString() & """>" _
                                  & "<table width=""100%"" class=""bodyStyle"" cellspacing=""0""cellpadding-left=""4"" border=""0"">")
                            sTemp.AppendLine("<tr>")
                            sTemp.AppendLine("<td  class=""headerSec""align=""left"" colspan=""3""><b>Beginning Balance</b></td>")
                            sTemp.Append("<td  class=""headerSec""align=""right"">")
                            sTemp.Append(FormatCurrency(dOpeningBalance, 2))
                            sTemp.AppendLine("</td>")
                            sTemp.AppendLine("</tr>")
                            sTemp.AppendLine("<tr>")
                            sTemp.AppendLine("<td  class=""headerSec""align=""left"" colspan=""3""><b>Net Change</b></td>")
                            sTemp.Append("<td  class=""headerSec""align=""right"">")
                            sTemp.Append(FormatCurrency(dEndingBalance - dOpeningBalance, 2))
                            sTemp.AppendLine("</td>")
                            sTemp.AppendLine("</tr>")
                            sTemp.AppendLine("</table></td></tr>")
                            ' Two empty full-width rows separate account sections.
                            sTemp.AppendLine("<tr><td colspan=""" & iColspan.ToString() & """>&nbsp;</td></tr>")
                            sTemp.AppendLine("<tr><td colspan=""" & iColspan.ToString() & """>&nbsp;</td></tr>")
                        End If


                    Next
                    ' Closes the bodyStyle table and then the outer layout table.
                    sTemp.AppendLine("</table>")
                    sTemp.AppendLine("</table>")
                    sTemp.Append("</body></html>")
                    ' As in the URD branch, the document is assigned only when rendering finished
                    ' without an exception.
                    AddHTML = sTemp.ToString
                Catch ex As Exception
                    erMsg = ex.Message()
                    CloseStream()
                    Return False
                End Try
                CloseStream()
                Return True
            End If
        Catch exTimer As Exception
            ' Reached only by exceptions outside the inner Try blocks. They are logged as faults
            ' and rethrown instead of being turned into False.
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), exTimer)
            Throw
        Finally
            ' Elapsed time is logged on every exit path, including failures.
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class
