' Builds an HTML general-ledger report. For each selected account it shows a beginning balance,
' each nonzero posting with a running balance, and debit, credit and balance totals. RunReport
' reads the client's fiscal-year start month and, when mZeroBalances is set, the retained-earnings
' account IDs and amounts. It then fills mDS table "GLE" from a stored procedure and prunes it:
' void pairs, same-side rows with equal date and description, and unselected sources are removed.
' RunHTMLReport then writes the markup into AddHTML, with columns from a UserReportDefinition when
' the constructor received one and a fixed nine- or ten-column layout otherwise. Every failure
' comes back as False with the message in erMsg.
Imports System.Net
Imports System.Reflection
Imports System.Text
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports LoggingService

#Region "GL Report Refined"

''' <summary>
''' Report built on ReportBase, which supplies ClientID, ReportTitle, ClientName, AddHTML and
''' CloseStream; the methods below set or call these but do not declare them.
''' </summary>
Public Class GLReportRefined
    Inherits CommonClasses.ReportBase
    ''' <summary>
    ''' Account IDs to report, in the order the accounts are printed. This is the caller's own
    ''' ArrayList reference, so the 0 that RunReport adds to an empty list also shows up in the
    ''' caller's list.
    ''' </summary>
    Private mArAccountIDs As ArrayList
    ''' <summary>
    ''' Filled by RptUtil.LoadGLAccounts; RunHTMLReport uses it only to look up each account's
    ''' Inactive flag, which strikes the account heading through.
    ''' </summary>
    Private mArAccounts As New List(Of GLAccount)
    ''' <summary>
    ''' Report period start; the constructors move it to midnight of its day.
    ''' </summary>
    Private mStartDate As Date
    ''' <summary>
    ''' Report period end; the constructors move it to 23:59:59 of its day.
    ''' </summary>
    Private mEndDate As Date
    ''' <summary>
    ''' When set, RunHTMLReport takes its columns, order and styles from this definition; when
    ''' Nothing it uses the fixed layout.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' State shared by both methods: RunReport creates it and fills table "GLE", and RunHTMLReport
    ''' reads that table, so RunReport must run first.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Turns on the retained-earnings lookups, the use of FYBalForward as the beginning balance for
    ''' non-balance-sheet accounts, and the adding of calculated retained-earnings amounts into
    ''' beginning balances.
    ''' </summary>
    Private mZeroBalances As Boolean = False
    ''' <summary>
    ''' Client's operating retained-earnings account; it is read only when mZeroBalances is True and
    ''' otherwise stays 0.
    ''' </summary>
    Private mOperatingREGLAccountID As Integer = 0
    ''' <summary>
    ''' A Decimal set to Nothing is 0. Holds the GetRetainedEarningsAmount result, plus the reserve
    ''' amount when the client has no reserve account.
    ''' </summary>
    Private mOperatingCalculatedREAmount As Decimal = Nothing
    ''' <summary>
    ''' Client's reserve retained-earnings account; a value of 0 or less makes the reserve amount
    ''' fold into the operating amount.
    ''' </summary>
    Private mReserveREGLAccountID As Integer = 0
    ''' <summary>
    ''' GetReserveRetainedEarningsAmount result, set only when mReserveREGLAccountID is positive;
    ''' otherwise it stays 0.
    ''' </summary>
    Private mReserveCalculatedREAmount As Decimal = Nothing
    ''' <summary>
    ''' When True, RunReport drops each void row together with the rows it voids.
    ''' </summary>
    Private mRemoveVoids As Boolean = False
    ''' <summary>
    ''' Source codes to keep. Contains compares boxed values with Equals, so entries must be Integer
    ''' for any row to match, and an empty list removes every entry.
    ''' </summary>
    Private mArSources As ArrayList
    ''' <summary>
    ''' Read only by the fixed layout, where it adds a GLID column and widens iColspan from 9 to 10.
    ''' </summary>
    Private mShowGLIDS As Boolean = False

    ''' <summary>
    ''' Constructor without a user report definition, so RunHTMLReport takes the fixed-column
    ''' branch; otherwise it stores the same values as the overload below.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer,
                   ByVal arAccountIDS As ArrayList,
                   ByVal dStartDate As Date, ByVal dEndDate As Date,
                   ByVal sReportName As String, ByVal sClientName As String, ByVal ZeroBalances As Boolean,
                   ByVal bRemoveVoids As Boolean, ByVal arSources As ArrayList, bShowGLIDs As Boolean)

        MyBase.New(_cp, Enums.ReportTypes.GLMonthEndByAcctRefined)
        Me.ClientID = iClientID
        mArAccountIDs = arAccountIDS
        mStartDate = dStartDate
        mEndDate = dEndDate
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        mZeroBalances = ZeroBalances
        ' Widens the period to whole days whatever times the caller passed: the start becomes
        ' midnight and the end becomes 23:59:59 of its own day, and these are the values sent as
        ' @StartDate and @EndDate.
        mStartDate = New DateTime(mStartDate.Year,
                                  mStartDate.Month,
                                  mStartDate.Day,
                                  0, 0, 0)
        mEndDate = New DateTime(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
        mRemoveVoids = bRemoveVoids
        mArSources = arSources
        mShowGLIDS = bShowGLIDs
    End Sub
    ''' <summary>
    ''' Overload that also stores a UserReportDefinition, which selects the column-driven branch of
    ''' RunHTMLReport.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer,
               ByVal arAccountIDS As ArrayList,
               ByVal dStartDate As Date, ByVal dEndDate As Date,
               ByVal sReportName As String, ByVal sClientName As String, ByVal urd As UserReportDefinition, ByVal ZeroBalances As Boolean,
                   ByVal bRemoveVoids As Boolean, ByVal arSources As ArrayList, bShowGLIDs As Boolean)

        MyBase.New(_cp, Enums.ReportTypes.GLMonthEndByAcctRefined)
        mURD = urd
        Me.ClientID = iClientID
        mArAccountIDs = arAccountIDS
        mStartDate = dStartDate
        mEndDate = dEndDate
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        mZeroBalances = ZeroBalances
        mStartDate = New DateTime(mStartDate.Year,
                                  mStartDate.Month,
                                  mStartDate.Day,
                                  0, 0, 0)
        mEndDate = New DateTime(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
        mRemoveVoids = bRemoveVoids
        mArSources = arSources
        mShowGLIDS = bShowGLIDs
    End Sub

    ''' <summary>
    ''' Fixed name returned regardless of which constructor or layout was used.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "GLReportRefined"
        End Get
    End Property

    ''' <summary>
    ''' Runs the whole report in this order: client settings, fiscal-year start, accounts,
    ''' retained-earnings amounts, stored-procedure fill, pruning of table "GLE", then RunHTMLReport
    ''' and CloseStream. Any failed query returns False at once, and any exception is caught and
    ''' returned as False with its message.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Using t = MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Report Execution")

            Try
                mDS = New DataSet

                Dim sSql As String = ""
                Dim iFYStartMonth As Integer = 0
                Dim dStartDate As DateTime
                Dim rp As RptUtil

                ' The client ID is placed into the SQL text through iNull. The FYStartMonth read
                ' here drives the fiscal-year start date computed below.
                sSql = "SELECT FYStartMonth FROM Clients " &
                    "WHERE ClientID = " & xNullFunctions.iNull(Me.ClientID, 1, True)

                If Not Globals.DT.SelectScalarInteger(sSql, iFYStartMonth, erMsg) Then
                    Return False
                End If

                ' The retained-earnings account IDs are needed only for the zero-balance options;
                ' without them both stay 0.
                If mZeroBalances = True Then
                    sSql = "SELECT RetainedEarningsGLAccountID FROM Clients " &
                    "WHERE ClientID = " & xNullFunctions.iNull(Me.ClientID, 1, True)

                    If Not Globals.DT.SelectScalarInteger(sSql, mOperatingREGLAccountID, erMsg) Then
                        Return False
                    End If

                    'reserve retained earnings gl account id
                    sSql = "SELECT ReserveRetainedEarningsGLAccountID FROM Clients " &
                    "WHERE ClientID = " & xNullFunctions.iNull(Me.ClientID, 1, True)

                    ' A reserve ID of 0 or less is read later as the client having no separate
                    ' reserve account.
                    If Not Globals.DT.SelectScalarInteger(sSql, mReserveREGLAccountID, erMsg) Then
                        Return False
                    End If
                End If

                ' If the report starts in or after the fiscal start month, the fiscal year began
                ' in the same calendar year, otherwise in the year before. With FYStartMonth 7, a
                ' start in month 9 gives day 1 of month 7 of that year, and a start in month 3
                ' gives day 1 of month 7 of the previous year. A FYStartMonth outside 1 to 12
                ' makes the Date constructor throw, and the Catch returns False.
                If mStartDate.Month >= iFYStartMonth Then
                    dStartDate = New Date(mStartDate.Year, iFYStartMonth, 1)
                Else
                    dStartDate = New Date(mStartDate.AddYears(-1).Year, iFYStartMonth, 1)
                End If

                rp = New RptUtil

                'mArAccounts will remain empty array list if passed value is zero.
                'It is the load function that loads all child gl accounts into mArAccounts
                If mArAccountIDs.Contains(-1) Then
                    ' The ID list is handed to LoadGLAccounts only when it contains -1; in every
                    ' other case Nothing goes in its place. A failure from either call ends the
                    ' report.
                    If Not rp.LoadGLAccounts(Me.ClientID, False, mArAccountIDs, mArAccounts, erMsg) Then Return False
                Else
                    If Not rp.LoadGLAccounts(Me.ClientID, False, Nothing, mArAccounts, erMsg) Then Return False
                End If

                If mZeroBalances = True Then

                    ' Asks the stored procedure for the operating retained-earnings amount as of
                    ' the fiscal-year start computed above; the scalar result passes through
                    ' decNull.
                    sSql = "EXEC [GetRetainedEarningsAmount] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.dNull(dStartDate, 1, True)

                    Dim retObj As Object = Nothing
                    If Not Globals.DT.SelectScalarObject(sSql, retObj, "decNull", erMsg) Then
                        Return False
                    End If
                    mOperatingCalculatedREAmount = xNullFunctions.decNull(retObj, 0, True, Nothing)


                    sSql = "EXEC [GetReserveRetainedEarningsAmount] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.dNull(dStartDate, 1, True)

                    retObj = Nothing
                    If Not Globals.DT.SelectScalarObject(sSql, retObj, "decNull", erMsg) Then
                        Return False
                    End If
                    ' For a client with no reserve account, the reserve amount is added into the
                    ' operating amount. For example, operating 1000 and reserve 250 with reserve
                    ' ID 0 leave mOperatingCalculatedREAmount at 1250 and
                    ' mReserveCalculatedREAmount at 0.
                    If mReserveREGLAccountID > 0 Then
                        mReserveCalculatedREAmount = xNullFunctions.decNull(retObj, 0, True, Nothing)
                    Else
                        mOperatingCalculatedREAmount += xNullFunctions.decNull(retObj, 0, True, Nothing)
                    End If

                End If


                ' Keeps the table-valued parameter from being empty. The placeholder 0 also
                ' becomes an account ID that both render loops visit.
                If mArAccountIDs.Count = 0 Then
                    mArAccountIDs.Add(0)
                End If

                Dim dt As DataTable
                Dim dictTables As Dictionary(Of String, DataTable)

                dictTables = New Dictionary(Of String, DataTable)

                'need to populate the accounts table for the report so the
                'stored proc can loop through it when selecting transactions
                dt = New DataTable("Accounts")
                ' One Integer ID column with one row per list entry, so duplicate IDs are passed
                ' through as duplicate rows.
                dt.Columns.Add("ID", GetType(Integer))

                For Each i As Integer In mArAccountIDs
                    dt.Rows.Add(i)
                Next

                ' The dictionary key is the stored-procedure parameter this table is bound to.
                dictTables.Add("@AccountIDs", dt)

                Dim arParams As ArrayList
                Dim ds As New DataSet
                Dim params() As System.Data.OleDb.OleDbParameter

                arParams = New ArrayList
                ' Scalar inputs: the client, the whole-day report range, and the fiscal-year start
                ' that the stored procedure gets alongside the account table.
                arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.ClientID, "@ClientID", ParameterDirection.Input, 0))
                arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input, 0))
                arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input, 0))
                arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, dStartDate, "@FYStartDate", ParameterDirection.Input, 0))
                params = DirectCast(arParams.ToArray(GetType(System.Data.OleDb.OleDbParameter)), System.Data.OleDb.OleDbParameter())

                ' Fills mDS under the name "GLE"; every later step and RunHTMLReport find the
                ' entries by that table name.
                If Not Globals.DT.ExecuteSPFillWithTableInputs(dictTables, params, "[GetGLReportEntries_New]", "GLE", mDS, erMsg) Then
                    Return False
                End If

                Dim tblEntries As DataTable = mDS.Tables("GLE")

                Dim dv As DataView

                ' Sorted on TransactionID so that FindRows can fetch all rows of the transaction a
                ' void row points at.
                dv = New DataView(tblEntries, String.Empty, "TransactionID", DataViewRowState.CurrentRows)
                Dim arrRows As ArrayList = New ArrayList

                ' Each row with VoidGLTransactionID greater than 0 is collected along with every
                ' row whose TransactionID equals that value, and all are removed after the scan.
                ' For example, a row with VoidGLTransactionID 7 removes itself and all rows of
                ' transaction 7. Removing only after collecting keeps dv and the Select result
                ' stable while they are being read.
                If mRemoveVoids = True Then
                    'loop through for void entries
                    ' AND set up to filter out the corresponding
                    ' void-ee entry as well.
                    For Each dr As DataRow In tblEntries.Select("VoidGLTransactionID > 0")
                        'Reversement
                        arrRows.Add(dr)

                        'find the void-ee row and remove
                        ' placed before reversement so it doesn't duplicate that of this row
                        For Each drVoided As DataRowView In dv.FindRows(xNullFunctions.iNull(dr("VoidGLTransactionID"), 1, True))
                            'void-ee row
                            arrRows.Add(drVoided.Row)
                        Next
                    Next

                    'remove all the rows marked to remove
                    For Each drR As DataRow In arrRows
                        ' The same row can be collected twice, for example when two void rows
                        ' point at one transaction, and Rows.Remove throws for a row that is
                        ' already out of the table, so detached rows are skipped.
                        If drR.RowState <> DataRowState.Detached Then
                            tblEntries.Rows.Remove(drR)
                        End If
                    Next

                    ' Commits the removals so that the views and Select calls below see only the
                    ' remaining rows.
                    tblEntries.AcceptChanges()

                End If

                dv = Nothing

                ' Scratch marker: DBNull means the row is still live, and "X" means its Amount has
                ' been merged into another row and it will be removed.
                tblEntries.Columns.Add("Remove", GetType(String))

                'gross method of removing a row that is an offset to a reversement pair when each entry
                'references the other (PostingDate and Description are the same).
                'marks the row for removal. calculates in the Amount of the row to remove into the original row. Then removes
                'all rows marked for removal.


                Dim dv1 As DataView

                ' Keyed on AccountID, Debit and CostCenterID, so FindRows returns the rows of one
                ' account on the same debit or credit side and the same cost center.
                dv1 = New DataView(tblEntries, String.Empty, "AccountID, Debit, CostCenterID", DataViewRowState.CurrentRows)

                For Each iAccountID As Integer In mArAccountIDs
                    ' Each unmarked row absorbs every other unmarked row with the same key,
                    ' PostingDate and Description: the partner's Amount is added to this row and
                    ' the partner is marked. For example, two debit rows of 100 and 40 with equal
                    ' date, description and cost center leave one row of 140. Because one row
                    ' takes all its matches at once, those partners are already marked when the
                    ' loop reaches them, and a repeated account ID finds nothing left to merge.
                    For Each drTmp As DataRow In tblEntries.Select("AccountID = " & xNullFunctions.iNull(iAccountID, 1, True))
                        If IsDBNull(drTmp("Remove")) Then
                            ' The key values must follow the view's sort columns in order:
                            ' account, then Debit through bNull, then CostCenterID through iNull.
                            For Each drRev As DataRowView In dv1.FindRows({iAccountID, xNullFunctions.bNull(drTmp("Debit"), 0, True), xNullFunctions.iNull(drTmp("CostCenterID"), 0, True)})
                                'looking to further restrict this from being overwritten/marked for removal
                                If IsDBNull(drRev("Remove")) And Not drTmp Is drRev.Row AndAlso
                                    (xNullFunctions.dNull(drRev("PostingDate"), 0, True) = xNullFunctions.dNull(drTmp("PostingDate"), 0, True) And xNullFunctions.sNull(drRev("Description"), 0, True) = xNullFunctions.sNull(drTmp("Description"), 0, True)) Then
                                    ' Marking the partner also keeps it from absorbing rows, or
                                    ' being absorbed, later in the loop.
                                    drRev.Row("Remove") = "X"
                                    drTmp("Amount") = drTmp("Amount") + xNullFunctions.decNull(drRev("Amount"), 0, True, Nothing)
                                End If
                            Next drRev
                        End If
                    Next drTmp
                Next iAccountID

                dv1 = Nothing

                Dim drRemove As DataRow()
                ' Picks every row whose amount was merged into a surviving row.
                drRemove = tblEntries.Select("Remove IS NOT NULL")
                For i As Integer = 0 To drRemove.Length - 1
                    tblEntries.Rows.Remove(drRemove(i))
                Next

                ' Drops the scratch column once its rows are gone, so table "GLE" reaches
                ' RunHTMLReport with the stored procedure's columns only.
                tblEntries.Columns.Remove("Remove")
                tblEntries.AcceptChanges()

                'filter out the restricted sources not matching the report's specific list
                'of selected source ids
                arrRows = New ArrayList
                ' Keeps only entries whose Source code is in mArSources. The rows are collected
                ' first because removing from Rows inside a For Each over it throws
                ' InvalidOperationException.
                For Each dr As DataRow In tblEntries.Rows
                    If Not mArSources.Contains(xNullFunctions.iNull(dr("Source"), 0, True)) Then
                        arrRows.Add(dr)
                    End If
                Next
                For Each drRem As DataRow In arrRows
                    tblEntries.Rows.Remove(drRem)
                Next
                tblEntries.AcceptChanges()

                ' RunHTMLReport reads the pruned table. If it fails, CloseStream is skipped and
                ' erMsg already holds its message.
                If RunHTMLReport(erMsg) <> True Then Return False

                ' Reached only after AddHTML has been built.
                CloseStream()

            Catch ex As Exception
                ' Exceptions from queries, pruning or rendering are reduced to their message text.
                erMsg = ex.Message
                Return False
            End Try

            Return True
        End Using

    End Function

    ''' <summary>
    ''' Builds the whole page in one StringBuilder and assigns it to AddHTML once, at the end of
    ''' whichever branch runs. For each account it writes a heading, column titles, a
    ''' beginning-balance row, one row per nonzero posting with a running balance, and a totals row.
    ''' mDS is read before either Try block, so calling this before RunReport has filled it throws
    ''' to the caller.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Using t = MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Report Execution")
            Dim sb As StringBuilder = New StringBuilder
            Dim dtEntries As DataTable = mDS.Tables("GLE")

            ' A definition from the second constructor selects the column-driven layout; without
            ' one the fixed layout below is used.
            If mURD IsNot Nothing Then
                Try
                    ' Called before any loop reads URDColumns1, so the column order written below
                    ' follows whatever this call leaves.
                    mURD.SortColumns()

                    ' New Generic Code

                    ' Start of Report
                    sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>")
                    ' The title and client name are HTML-encoded; the period dates use the current
                    ' culture's short date format.
                    sb.Append(WebUtility.HtmlEncode(ReportTitle))
                    sb.Append("</title>")

                    sb.Append("</head><body>")

                    ' The styles come from the definition through Functions.BuildStyleSection,
                    ' whereas the fixed branch writes its own CSS.
                    sb.Append(Functions.BuildStyleSection(mURD, True, 0))

                    sb.AppendLine("<table width = ""100%"" border = ""0"">")

                    ' New Generic Code
                    sb.Append("<thead>")
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    ' Header cells span VisibleColumnCount so they stretch across every column the
                    ' definition shows.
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
                    sb.Append(mStartDate.ToShortDateString)
                    sb.Append(" - ")
                    sb.Append(mEndDate.ToShortDateString)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td colspan=""")
                    sb.Append(mURD.VisibleColumnCount)
                    sb.AppendLine(""">&nbsp;</td></tr>")
                    sb.AppendLine("</table></td></tr>")
                    ' Remove All Hard coded column headers / rows
                    ' New Generic Code
                    sb.Append("</thead>")

                    ' New Generic
                    For Each i As Integer In mArAccountIDs
                        ' The totals, flags and balance below are reset for each account; Decimal
                        ' variables set to Nothing start at 0.
                        Dim iAccountID As Integer = i

                        Dim decTransactionGrandBegining As Decimal = Nothing
                        Dim decTransactionGrandDebit As Decimal = Nothing
                        Dim decTransactionGrandCredit As Decimal = Nothing
                        Dim bDisplay As Boolean = False
                        Dim bInactive As Boolean = False
                        Dim gl As GLAccount
                        Dim i1 As Integer
                        Dim drFirst As DataRow
                        Dim rows As DataRow()
                        Dim dc As UserReportDefinition.ColumnTypes
                        Dim decBeginningBalance As Decimal
                        Dim bSummary As Boolean


                        ' Only the Inactive flag is taken from the loaded accounts; an ID with no
                        ' GLAccount prints as active.
                        gl = mArAccounts.Find(Function(ac As GLAccount) ac.AccountID = iAccountID)
                        If Not gl Is Nothing Then bInactive = gl.Inactive


                        ' Number of entries for the account. With 0 the account is skipped in this
                        ' branch, including retained-earnings accounts.
                        i1 = dtEntries.Select("AccountID = " & xNullFunctions.iNull(iAccountID, 1, True)).Length

                        ' A single row may be only a balance-forward carrier, so it is displayed
                        ' only if a retained-earnings amount, its forward balance or its Amount is
                        ' nonzero.
                        If i1 = 1 Then
                            For Each dr As DataRow In dtEntries.Select("AccountID = " & xNullFunctions.iNull(iAccountID, 1, True))

                                bSummary = False

                                'issue detail level converting to summary level on purpose
                                bSummary = Not IsBalanceSheetItem(xNullFunctions.sNull(dr("AccountType"), 0, True))

                                'this is when user wants to include the rows that may have $0 balances on balance sheet items
                                'mZeroBalances logic
                                'if one row has non zero, set the xbDisplay to true and exit loop
                                'else
                                'need to escape without printing account header

                                If iAccountID = mOperatingREGLAccountID And mZeroBalances = True AndAlso mOperatingCalculatedREAmount <> 0 Then
                                    ' A nonzero calculated retained-earnings amount forces the
                                    ' account to display even when its row has zero balance and
                                    ' zero amount.
                                    bDisplay = True
                                End If
                                If iAccountID = mReserveREGLAccountID And mZeroBalances = True AndAlso mReserveCalculatedREAmount <> 0 Then
                                    bDisplay = True
                                End If

                                ' With mZeroBalances, non-balance-sheet accounts are tested on
                                ' FYBalForward and balance-sheet accounts on BalForward; without
                                ' it, BalForward is always used.
                                If mZeroBalances = True Then
                                    'this is when user wants to include the rows that may have $0 balances on balance sheet items
                                    If bSummary = True Then
                                        If xNullFunctions.decNull(dr("FYBalForward"), 0, True, Nothing) <> 0 Then
                                            bDisplay = True
                                            Exit For
                                        End If
                                    Else
                                        If xNullFunctions.decNull(dr("BalForward"), 0, True, Nothing) <> 0 Then
                                            bDisplay = True
                                            Exit For
                                        End If
                                    End If
                                Else
                                    'use old logic
                                    If xNullFunctions.decNull(dr("BalForward"), 0, True, Nothing) <> 0 Then
                                        bDisplay = True
                                        Exit For
                                    End If
                                End If

                                ' The account has only one row, so leaving after the first pass
                                ' loses nothing.
                                Exit For
                            Next

                            ' Last chance for a one-row account: it is displayed if that row
                            ' carries a nonzero Amount.
                            If bDisplay = False Then
                                'loop all rows of one row to find transaction with amount
                                For Each dr As DataRow In dtEntries.Select("AccountID = " & xNullFunctions.iNull(iAccountID, 1, True), "AccountNumber ASC")
                                    If xNullFunctions.decNull(dr("Amount"), 0, True, Nothing) <> 0 Then
                                        bDisplay = True
                                    End If
                                Next
                            End If

                        ElseIf i1 > 1 Then
                            ' Two or more rows always display, whatever their amounts or balances.
                            bDisplay = True
                        End If

                        If bDisplay = True Then
                            ' The rows are sorted by AccountNumber, and only the first is used for
                            ' the account heading.
                            rows = dtEntries.Select("AccountID = " & xNullFunctions.iNull(iAccountID, 1, True), "AccountNumber ASC")

                            ' New Generic Code
                            For Each drFirst In rows
                                ' Start of the Account Section
                                sb.AppendLine("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                                sb.AppendLine("<tr>")
                                ' The account number and name come from the first row and are
                                ' wrapped in <s> tags when the account is inactive.
                                sb.Append("<td class=""headerSec"" width=""33%"">Account: ")
                                If bInactive = True Then sb.Append("<s>")
                                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(drFirst("AccountNumber"), 0, True)))
                                sb.Append(" - ")
                                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(drFirst("AccountName"), 0, True)))
                                If bInactive = True Then sb.Append("</s>")
                                sb.AppendLine("</td>")

                                sb.Append("<td class=""headerSec"" colspan=""")
                                ' This span uses URDColumns1.Count, which includes columns with
                                ' Include set to False, unlike the VisibleColumnCount used by the
                                ' header cells.
                                sb.Append(mURD.URDColumns1.Count - 1)
                                sb.AppendLine("""></td>")

                                sb.AppendLine("</tr>")
                                sb.AppendLine("</table></td></tr>")
                                ' End of the Account Section
                                Exit For
                            Next

                            sb.AppendLine("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""4"" border=""0"">")
                            sb.AppendLine("<tr>")

                            ' dc carries the type of the last non-blank included column, so a
                            ' Blank column takes that class. For example, a Blank after GLDebit is
                            ' styled as GLDebit, and a Blank before any non-blank column gets
                            ' class Blank.
                            dc = UserReportDefinition.ColumnTypes.Blank
                            For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                                If urdc.Include = True Then
                                    If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                        dc = urdc.ColumnType
                                    Else
                                        ' This writes back into the definition, so the change
                                        ' persists for later accounts. DisplayName is appended
                                        ' without encoding, which is why the entity renders as a
                                        ' space.
                                        urdc.DisplayName = "&nbsp;"
                                    End If
                                    sb.Append("<th class=""")
                                    sb.Append(dc.ToString)
                                    sb.Append(""">")
                                    sb.Append(urdc.DisplayName)
                                    sb.AppendLine("</th>")
                                End If
                            Next

                            sb.AppendLine("</tr>")

                            'first each row is the beginning Balance
                            For Each drB As DataRow In dtEntries.Select("AccountID = " & xNullFunctions.iNull(iAccountID, 1, True))
                                'summary shows only last row amount.
                                'make initial from others = 0.

                                decBeginningBalance = Nothing 'reinitialize for each row

                                bSummary = False

                                'issue detail level converting to summary level on purpose
                                bSummary = Not IsBalanceSheetItem(xNullFunctions.sNull(drB("AccountType"), 0, True))

                                ' The beginning balance comes from the account's first row in
                                ' table order, since this Select has no sort. Non-balance-sheet
                                ' accounts use FYBalForward when mZeroBalances is set; every other
                                ' case uses BalForward.
                                If mZeroBalances = True And bSummary = True Then
                                    decBeginningBalance = xNullFunctions.decNull(drB("FYBalForward"), 0, True, Nothing)
                                Else
                                    decBeginningBalance = xNullFunctions.decNull(drB("BalForward"), 0, True, Nothing)
                                End If

                                ' The retained-earnings accounts get their calculated amount on
                                ' top: a BalForward of 500 with an operating amount of 1250 starts
                                ' at 1750. An account that is both the operating and the reserve
                                ' account gets both additions.
                                If mZeroBalances = True And iAccountID = mOperatingREGLAccountID Then
                                    decBeginningBalance += mOperatingCalculatedREAmount
                                End If
                                If mZeroBalances = True And iAccountID = mReserveREGLAccountID Then
                                    decBeginningBalance += mReserveCalculatedREAmount
                                End If

                                ' Seeds the running balance that each posting row then moves.
                                decTransactionGrandBegining += decBeginningBalance

                                sb.AppendLine("<tr>")

                                dc = UserReportDefinition.ColumnTypes.Blank
                                ' Once the posting-date cell has been written with its span, the
                                ' Blank and other cells after it are suppressed; the GLBalance
                                ' cell is still written.
                                Dim bBeginningBalanceColumnSpanPrinted As Boolean = False

                                For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If urdc.Include = True Then
                                        If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                            dc = urdc.ColumnType
                                        End If

                                        If urdc.ColumnType = UserReportDefinition.ColumnTypes.GLPostingDate Then
                                            sb.Append("<td class=""")
                                            sb.Append(urdc.ColumnType.ToString)
                                            sb.Append(""" colspan=""")
                                            ' The span is VisibleColumnCount minus the column's
                                            ' position minus 1. With 8 visible columns and the
                                            ' posting date at position 1, the span is 6. The
                                            ' position comes from IndexOf on URDColumns1, so
                                            ' excluded columns are counted too.
                                            sb.Append((mURD.VisibleColumnCount - mURD.URDColumns1.IndexOf(urdc) - 1).ToString)
                                            sb.AppendLine("""><b>Beginning Balance</b></td>")
                                            bBeginningBalanceColumnSpanPrinted = True
                                        ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLBalance Then
                                            sb.Append("<td class=""")
                                            sb.Append(urdc.ColumnType.ToString)
                                            sb.Append(""">")
                                            sb.Append(FormatCurrency(decBeginningBalance, 2))
                                            sb.AppendLine("</td>")
                                        ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                            ' Blank columns before the posting-date column still
                                            ' get a filler cell, styled by dc.
                                            If Not bBeginningBalanceColumnSpanPrinted Then
                                                sb.Append("<td class=""")
                                                sb.Append(dc.ToString)
                                                sb.AppendLine(""">&nbsp;</td>")
                                            End If
                                        Else
                                            If Not bBeginningBalanceColumnSpanPrinted Then
                                                sb.Append("<td>&nbsp;</td>")
                                            End If
                                            sb.Append(vbCrLf)
                                        End If
                                    End If
                                Next urdc

                                sb.AppendLine("</tr>")

                                Exit For 'exit for since first row is the summary for the beginning balance
                            Next drB

                            'Then examine each row for content.
                            For Each dr As DataRow In dtEntries.Select("AccountID = " & xNullFunctions.iNull(iAccountID, 1, True), "AccountNumber ASC")
                                'look for transactions and add them to grand and sub totals
                                'only when amount is not zero

                                If xNullFunctions.decNull(dr("Amount"), 0, True, Nothing) <> 0 Then
                                    ' Debits add to the running balance and credits subtract, and
                                    ' each side also builds its own total. Starting at 1750, a
                                    ' debit of 200 gives 1950, and a credit of 50 then gives 1900,
                                    ' with a debit total of 200 and a credit total of 50.
                                    ' Zero-amount rows skip this block entirely and are not
                                    ' printed.
                                    decTransactionGrandBegining += IIf(xNullFunctions.bNull(dr("Debit"), 0, True), xNullFunctions.decNull(dr("Amount"), 0, True, Nothing), xNullFunctions.decNull(dr("Amount"), 0, True, Nothing) * -1)
                                    If xNullFunctions.bNull(dr("Debit"), 0, True) Then
                                        decTransactionGrandDebit += xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)
                                    Else
                                        decTransactionGrandCredit += xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)
                                    End If

                                    'print details only when amount not zero
                                    sb.AppendLine("<tr>")

                                    dc = UserReportDefinition.ColumnTypes.Blank
                                    For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                                        If urdc.Include = True Then
                                            If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                                dc = urdc.ColumnType
                                            End If

                                            If urdc.ColumnType = UserReportDefinition.ColumnTypes.GLPostingDate Then
                                                sb.Append("<td class=""")
                                                sb.Append(urdc.ColumnType.ToString)
                                                sb.Append(""">")
                                                ' The posting date passes through dNull and CDate
                                                ' and is shown in the culture's short date format.
                                                sb.Append(CDate(xNullFunctions.dNull(dr("PostingDate"), 0, True)).ToShortDateString)
                                                sb.AppendLine("</td>")
                                            ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLSource Then
                                                sb.Append("<td class=""")
                                                sb.Append(urdc.ColumnType.ToString)
                                                sb.Append(""">")
                                                ' Choose is 1-based, hence the +1: Source 0 gives
                                                ' AR, 1 gives AP, 2 gives GL and 3 gives an empty
                                                ' string. Any other code makes Choose return
                                                ' Nothing, which appends nothing.
                                                sb.Append(Choose(xNullFunctions.iNull(dr("Source"), 0, True) + 1, "AR", "AP", "GL", ""))
                                                sb.AppendLine("</td>")
                                            ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLDescription Then
                                                sb.Append("<td class=""")
                                                sb.Append(urdc.ColumnType.ToString)
                                                sb.Append(""">")
                                                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Description"), 0, True)))
                                                sb.AppendLine("</td>")
                                            ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLDescriptionLong Then
                                                sb.Append("<td class=""")
                                                sb.Append(urdc.ColumnType.ToString)
                                                sb.Append(""">")
                                                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("LongDescription"), 0, True)))
                                                sb.AppendLine("</td>")
                                            ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLCostCenter Then
                                                sb.Append("<td class=""")
                                                sb.Append(urdc.ColumnType.ToString)
                                                sb.Append(""">")
                                                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("CostCenterName"), 0, True)))
                                                sb.AppendLine("</td>")
                                            ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLDebit Then
                                                sb.Append("<td class=""")
                                                sb.Append(urdc.ColumnType.ToString)
                                                sb.Append(""">")
                                                ' The amount appears in the debit column only for
                                                ' debit rows and in the credit column only for the
                                                ' rest; the other column gets a non-breaking space.
                                                sb.Append(IIf(xNullFunctions.bNull(dr("Debit"), 0, True), FormatCurrency(xNullFunctions.decNull(dr("Amount"), 0, True, Nothing), 2), "&nbsp;"))
                                                sb.AppendLine("</td>")
                                            ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLCredit Then
                                                sb.Append("<td class=""")
                                                sb.Append(urdc.ColumnType.ToString)
                                                sb.Append(""">")
                                                sb.Append(IIf(xNullFunctions.bNull(dr("Debit"), 0, True), "&nbsp;", FormatCurrency(xNullFunctions.decNull(dr("Amount"), 0, True, Nothing), 2)))
                                                sb.AppendLine("</td>")
                                            ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLBalance Then
                                                sb.Append("<td class=""")
                                                sb.Append(urdc.ColumnType.ToString)
                                                sb.Append(""">")
                                                ' Shows the running balance after this posting, not
                                                ' the posting's own amount.
                                                sb.Append(FormatCurrency(decTransactionGrandBegining, 2))
                                                sb.AppendLine("</td>")
                                            ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLID Then
                                                sb.Append("<td class=""")
                                                sb.Append(urdc.ColumnType.ToString)
                                                sb.Append(""">")
                                                ' Shown only when the definition includes a GLID
                                                ' column.
                                                sb.Append(xNullFunctions.iNull(dr("GLID"), 0, True))
                                                sb.AppendLine("</td>")
                                            ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                                sb.Append("<td class=""")
                                                sb.Append(dc.ToString)
                                                sb.AppendLine(""">&nbsp;</td>")
                                            End If
                                        End If
                                    Next urdc

                                    sb.AppendLine("</tr>")

                                End If

                            Next dr

                            sb.AppendLine("<tr>")

                            ' Totals row. "total" is joined directly to the column type, giving
                            ' class names such as totalGLDebit; Blank columns use dc, as in the
                            ' rows above.
                            dc = UserReportDefinition.ColumnTypes.Blank
                            For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                                If urdc.Include = True Then
                                    If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                        dc = urdc.ColumnType
                                    End If

                                    If urdc.ColumnType = UserReportDefinition.ColumnTypes.GLPostingDate Then
                                        sb.Append("<td class=""total")
                                        sb.Append(urdc.ColumnType.ToString)
                                        sb.AppendLine(""">Account Total</td>")
                                    ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLDebit Then
                                        sb.Append("<td  class=""total")
                                        sb.Append(urdc.ColumnType.ToString)
                                        sb.Append(""">")
                                        sb.Append(FormatCurrency(decTransactionGrandDebit, 2))
                                        sb.AppendLine("</td>")
                                    ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLCredit Then
                                        sb.Append("<td  class=""total")
                                        sb.Append(urdc.ColumnType.ToString)
                                        sb.Append(""">")
                                        sb.Append(FormatCurrency(decTransactionGrandCredit, 2))
                                        sb.AppendLine("</td>")
                                    ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.GLBalance Then
                                        sb.Append("<td  class=""total")
                                        sb.Append(urdc.ColumnType.ToString)
                                        sb.Append(""">")
                                        sb.Append(FormatCurrency(decTransactionGrandBegining, 2))
                                        sb.AppendLine("</td>")
                                    ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                        sb.Append("<td  class=""total")
                                        sb.Append(dc.ToString)
                                        sb.AppendLine(""">&nbsp;</td>")
                                    Else
                                        sb.AppendLine("<td class=""total"">&nbsp;</td>")
                                    End If
                                End If
                            Next urdc

                            sb.AppendLine("</tr>")

                            ' Two empty full-width rows separate this account from the next.
                            sb.Append("<tr><td colspan=""")
                            sb.Append(mURD.VisibleColumnCount)
                            sb.AppendLine(""">&nbsp;</td></tr>")
                            sb.Append("<tr><td colspan=""")
                            sb.Append(mURD.VisibleColumnCount)
                            sb.AppendLine(""">&nbsp;</td></tr>")

                            sb.AppendLine("</table></td></tr>")

                        End If
                    Next

                    ' Closes the outer table opened before the thead.
                    sb.AppendLine("</table>") 'report header (left) table

                    sb.Append("</body></html>")
                    ' AddHTML is set only after every account has rendered; an exception leaves it
                    ' untouched by this call.
                    AddHTML = sb.ToString

                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
            Else
                ' Fixed layout used when no UserReportDefinition was given: the columns and their
                ' order are hard-coded, and the CSS is written inline.
                Try
                    ' START OF OLD CODE
                    ' -----------------

                    sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>")
                    sb.Append(WebUtility.HtmlEncode(ReportTitle))
                    sb.Append("</title>")
                    sb.Append("</head><body>")

                    sb.Append("<style type=""text/css"">")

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

                    ' Sets thead to display as a table header group when printing.
                    sb.Append("@media print {")
                    sb.Append("thead {display: table-header-group;}")
                    sb.AppendLine("}")

                    sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    sb.AppendLine("</style>")

                    sb.AppendLine("<table width = ""100%"" border = ""0"">")
                    sb.Append("<thead>")
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                    ' Counts the fixed columns: a leading blank, posting date, source,
                    ' description, long description, cost center, debit, credit and balance make
                    ' 9, and GLID makes 10.
                    Dim iColspan As Integer = 9
                    If mShowGLIDS = True Then
                        iColspan = 10
                    End If

                    sb.Append("<tr><td colspan=""")
                    sb.Append(iColspan.ToString)
                    sb.Append(""" class=""header"">")
                    sb.Append(WebUtility.HtmlEncode(ClientName))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td colspan=""")
                    sb.Append(iColspan.ToString)
                    sb.Append(""" class=""header"">")
                    sb.Append(WebUtility.HtmlEncode(ReportTitle))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td colspan=""")
                    sb.Append(iColspan.ToString)
                    sb.Append(""" class=""header"">")
                    sb.Append(mStartDate.ToShortDateString)
                    sb.Append(" - ")
                    sb.Append(mEndDate.ToShortDateString)
                    sb.Append("</td></tr>")

                    sb.AppendLine("<tr><td>&nbsp;</td></tr>")

                    sb.AppendLine("</table></td></tr>")
                    sb.Append("</thead>")

                    Dim arR As ArrayList

                    ' Holds the rows of the account just printed; they are deleted at the start of
                    ' the next iteration, so dtEntries, and with it mDS table "GLE", shrinks as
                    ' the loop goes. An ID listed twice therefore finds no rows the second time
                    ' and is skipped, and the rows of the last account stay in the table.
                    arR = New ArrayList()

                    For Each i As Integer In mArAccountIDs
                        Dim iAccountID As Integer = i


                        ' arR is always created before the loop and after each purge, so this
                        ' block runs on every pass.
                        If arR IsNot Nothing Then
                            For Each dr As DataRow In arR
                                dr.Delete()
                            Next
                            ' AcceptChanges turns the deletions into removals, so the Select calls
                            ' below no longer return those rows.
                            dtEntries.AcceptChanges()
                            arR = New ArrayList()
                        End If

                        Dim decTransactionGrandBegining As Decimal = Nothing
                        Dim decTransactionGrandDebit As Decimal = Nothing
                        Dim decTransactionGrandCredit As Decimal = Nothing
                        Dim bDisplay As Boolean = False

                        Dim i1 As Integer
                        ' Counted after the previous account's rows have been purged.
                        i1 = dtEntries.Select("AccountID = " & xNullFunctions.iNull(iAccountID, 1, True)).Length
                        Dim bInactive As Boolean = False

                        Dim gl As GLAccount = mArAccounts.Find(Function(ac As GLAccount) ac.AccountID = iAccountID)

                        If Not gl Is Nothing Then bInactive = gl.Inactive
                        If iAccountID = mOperatingREGLAccountID And mZeroBalances = True And i1 <= 0 Then
                            i1 = 1
                        End If
                        If iAccountID = mReserveREGLAccountID And mZeroBalances = True And i1 <= 0 Then
                            i1 = 1
                        End If

                        ' The same display tests as the column-driven branch, but this loop has no
                        ' Exit For, so every test is evaluated for the single row.
                        If i1 = 1 Then
                            Dim bSummary As Boolean
                            For Each dr As DataRow In dtEntries.Select("AccountID = " & xNullFunctions.iNull(iAccountID, 1, True))
                                bSummary = False
                                bSummary = Not IsBalanceSheetItem(xNullFunctions.sNull(dr("AccountType"), 0, True))

                                'this is when user wants to include the rows that may have $0 balances on balance sheet items
                                'mZeroBalances logic
                                'if one row has non zero, set the bDisplay to true and exit loop
                                'else
                                'need to escape without printing account header
                                If iAccountID = mOperatingREGLAccountID And mZeroBalances = True AndAlso mOperatingCalculatedREAmount <> 0 Then
                                    bDisplay = True
                                End If
                                If iAccountID = mReserveREGLAccountID And mZeroBalances = True AndAlso mReserveCalculatedREAmount <> 0 Then
                                    bDisplay = True
                                End If

                                ' The FYBalForward or BalForward choice matches the one in the
                                ' column-driven branch.
                                If mZeroBalances = True Then
                                    'this is when user wants to include the rows that may have $0 balances on balance sheet items

                                    If bSummary = True Then
                                        If xNullFunctions.decNull(dr("FYBalForward"), 0, True, Nothing) <> 0 Then
                                            bDisplay = True
                                        End If
                                    Else
                                        If xNullFunctions.decNull(dr("BalForward"), 0, True, Nothing) <> 0 Then
                                            bDisplay = True
                                        End If
                                    End If
                                Else
                                    'use old logic
                                    If xNullFunctions.decNull(dr("BalForward"), 0, True, Nothing) <> 0 Then
                                        bDisplay = True
                                    End If
                                End If

                            Next

                            ' Fallback for a one-row account: it is displayed if the row carries a
                            ' nonzero Amount.
                            If bDisplay = False Then
                                For Each dr As DataRow In dtEntries.Select("AccountID = " & xNullFunctions.iNull(iAccountID, 1, True), "AccountNumber ASC")
                                    If xNullFunctions.decNull(dr("Amount"), 0, True, Nothing) <> 0 Then
                                        bDisplay = True
                                    End If
                                Next
                            End If

                        ElseIf i1 > 1 Then
                            ' Two or more rows always display.
                            bDisplay = True
                        End If

                        If bDisplay = True Then

                            ' Only the first row of the sorted list supplies the account heading.
                            Dim rows As DataRow() = dtEntries.Select("AccountID = " & xNullFunctions.iNull(iAccountID, 1, True), "AccountNumber ASC")
                            For Each drFirst As DataRow In rows
                                sb.AppendLine("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0""cellpadding-left=""4"" border=""0"">")
                                sb.AppendLine("<tr>")
                                sb.AppendLine("<td>&nbsp;</td>")
                                sb.Append("<td class=""headerSec"" width=""33%"">Account: ")
                                If bInactive = True Then sb.Append("<s>")
                                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(drFirst("AccountNumber"), 0, True)))
                                sb.Append(" - ")
                                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(drFirst("AccountName"), 0, True)))
                                If bInactive = True Then sb.Append("</s>")
                                sb.AppendLine("</td>")
                                sb.AppendLine("<td class=""headerSec"" width=""33%""></td>")
                                sb.AppendLine("<td width=""33%"">&nbsp;</td>")
                                sb.AppendLine("</tr>")
                                sb.AppendLine("</table></td></tr>")
                                Exit For
                            Next

                            ' The heading cells are fixed; GLID appears only with mShowGLIDS,
                            ' which keeps the count equal to iColspan.
                            sb.AppendLine("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0""cellpadding-left=""4"" border=""0"">")

                            sb.AppendLine("<tr>")
                            sb.AppendLine("<th>&nbsp;</th>")
                            sb.AppendLine("<th align=""left"">Posting Date</th>")
                            If mShowGLIDS = True Then
                                sb.AppendLine("<th align=""left"">GLID</th>")
                            End If
                            sb.AppendLine("<th align=""center"">Source</th>")
                            sb.AppendLine("<th align=""left"">Description</th>")
                            sb.AppendLine("<th align=""left"">Long Desc.</th>")
                            sb.AppendLine("<th>Cost Center</th>")
                            sb.AppendLine("<th align=""right"">Debit</th>")
                            sb.AppendLine("<th align=""right"">Credit</th>")
                            sb.AppendLine("<th align=""right"">Balance</th>")
                            sb.AppendLine("</tr>")

                            ' As in the column-driven branch, the first row in table order gives
                            ' the beginning balance, adjusted by the retained-earnings amounts
                            ' when mZeroBalances is set.
                            For Each drB As DataRow In dtEntries.Select("AccountID = " & xNullFunctions.iNull(iAccountID, 1, True))
                                Dim decBeginningBalance As Decimal = Nothing

                                Dim bSummary As Boolean
                                bSummary = False
                                bSummary = Not IsBalanceSheetItem(xNullFunctions.sNull(drB("AccountType"), 0, True))

                                If mZeroBalances = True And bSummary = True Then
                                    decBeginningBalance = xNullFunctions.decNull(drB("FYBalForward"), 0, True, Nothing)
                                Else
                                    decBeginningBalance = xNullFunctions.decNull(drB("BalForward"), 0, True, Nothing)
                                End If

                                If mZeroBalances = True And iAccountID = mOperatingREGLAccountID Then
                                    decBeginningBalance += mOperatingCalculatedREAmount
                                End If

                                If mZeroBalances = True And iAccountID = mReserveREGLAccountID Then
                                    decBeginningBalance += mReserveCalculatedREAmount
                                End If

                                decTransactionGrandBegining += decBeginningBalance

                                sb.AppendLine("<tr>")
                                sb.Append("<td align=""left"" colspan=""")
                                ' A span of iColspan minus 1 leaves exactly one cell, the balance,
                                ' to finish the row.
                                sb.Append((iColspan - 1).ToString)
                                sb.AppendLine("""><b>Beginning Balance</b></td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(decBeginningBalance, 2))
                                sb.AppendLine("</td>")
                                sb.AppendLine("</tr>")
                                Exit For
                            Next drB

                            For Each dr As DataRow In dtEntries.Select("AccountID = " & xNullFunctions.iNull(iAccountID, 1, True), "AccountNumber ASC")

                                ' Same running-balance and total arithmetic as the column-driven
                                ' branch; zero-amount rows are neither printed nor added.
                                If xNullFunctions.decNull(dr("Amount"), 0, True, Nothing) <> 0 Then
                                    decTransactionGrandBegining += IIf(xNullFunctions.bNull(dr("Debit"), 0, True), xNullFunctions.decNull(dr("Amount"), 0, True, Nothing), xNullFunctions.decNull(dr("Amount"), 0, True, Nothing) * -1)
                                    If xNullFunctions.bNull(dr("Debit"), 0, True) Then
                                        decTransactionGrandDebit += xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)
                                    Else
                                        decTransactionGrandCredit += xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)
                                    End If

                                    sb.AppendLine("<tr>")
                                    sb.AppendLine("<td>&nbsp;</td>")

                                    'this will be an old report, it will use the old code, no user select columns here.
                                    sb.Append("<td align=""left"">")
                                    sb.Append(CDate(xNullFunctions.dNull(dr("PostingDate"), 0, True)).ToShortDateString)
                                    sb.AppendLine("</td>")
                                    If mShowGLIDS = True Then
                                        sb.Append("<td align=""left"">")
                                        sb.Append(xNullFunctions.iNull(dr("GLID"), 0, True))
                                        sb.AppendLine("</td>")
                                    End If
                                    sb.Append("<td align=""center"">")
                                    sb.Append(Choose(xNullFunctions.iNull(dr("Source"), 0, True) + 1, "AR", "AP", "GL", ""))
                                    sb.AppendLine("</td>")
                                    sb.Append("<td align=""left"">")
                                    sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Description"), 0, True)))
                                    sb.AppendLine("</td>")
                                    sb.Append("<td align=""left"">")
                                    sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("LongDescription"), 0, True)))
                                    sb.AppendLine("</td>")
                                    sb.Append("<td align=""center"">")
                                    sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("CostCenterName"), 0, True)))
                                    sb.AppendLine("</td>")
                                    sb.Append("<td align=""right"">")
                                    sb.Append(IIf(xNullFunctions.bNull(dr("Debit"), 0, True), FormatCurrency(xNullFunctions.decNull(dr("Amount"), 0, True, Nothing), 2), "&nbsp;"))
                                    sb.AppendLine("</td>")
                                    sb.Append("<td align=""right"">")
                                    sb.Append(IIf(xNullFunctions.bNull(dr("Debit"), 0, True), "&nbsp;", FormatCurrency(xNullFunctions.decNull(dr("Amount"), 0, True, Nothing), 2)))
                                    sb.AppendLine("</td>")
                                    sb.Append("<td align=""right"">")
                                    sb.Append(FormatCurrency(decTransactionGrandBegining, 2))
                                    sb.AppendLine("</td>")
                                    sb.AppendLine("</tr>")
                                End If
                                ' Every row is queued for deletion, including zero-amount rows
                                ' that were not printed.
                                arR.Add(dr)
                            Next
                            sb.AppendLine("<tr>")
                            sb.Append("<td  class=""total""align=""left"" colspan=""")
                            ' A span of iColspan minus 3 plus the debit, credit and balance cells
                            ' fills the row; with GLIDs shown that is 7 plus 3.
                            sb.Append((iColspan - 3).ToString)
                            sb.AppendLine("""><b>Account Total</b></td>")
                            sb.Append("<td  class=""total""align=""right"">")
                            sb.Append(FormatCurrency(decTransactionGrandDebit, 2))
                            sb.AppendLine("</td>")
                            sb.Append("<td class=""total"" align=""right"">")
                            sb.Append(FormatCurrency(decTransactionGrandCredit, 2))
                            sb.AppendLine("</td>")
                            sb.Append("<td class=""total"" align=""right"">")
                            sb.Append(FormatCurrency(decTransactionGrandBegining, 2))
                            sb.AppendLine("</td>")
                            sb.AppendLine("</tr>")
                            sb.Append("<tr><td colspan=""")
                            sb.Append(iColspan.ToString)
                            sb.AppendLine(""">&nbsp;</td></tr>")
                            sb.Append("<tr><td colspan=""")
                            sb.Append(iColspan.ToString)
                            sb.AppendLine(""">&nbsp;</td></tr>")
                            sb.AppendLine("</table></td></tr>")
                        End If
                    Next

                    ' Closes the outer table opened before the thead.
                    sb.AppendLine("</table>")

                    sb.Append("</body></html>")
                    ' As in the other branch, AddHTML is set only after every account has
                    ' rendered.
                    AddHTML = sb.ToString
                    ' ------------------------------
                    ' END OF OLD CODE

                Catch ex As Exception
                    ' Errors inside the fixed layout return False with only the message text.
                    erMsg = ex.Message
                    Return False
                End Try
            End If

            ' Reached when either branch has assigned AddHTML without an exception.
            Return True
        End Using

    End Function
End Class
#End Region
