' Builds an HTML trial balance for one client over a date range. The constructors store the
' client, the account ID list and the range widened to whole days. RunReport reads the client's
' fiscal-year start month and, when mZeroBalances is set, its two retained-earnings account IDs
' and amounts. It then loads the GL account objects, fills table GL of mDS from the stored
' procedure GetGLTrialBalanceData, and calls RunHTMLReport. RunHTMLReport walks that table and
' writes the page into mHTML, using either the columns of a UserReportDefinition or a fixed
' six-column layout. It reads mDS, the retained-earnings fields and mArAccounts, so RunReport's
' data steps must run first.
Imports Caliber.Base.Functions
Imports CaliberData
Imports System.Text
Imports AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam

''' <summary>
''' ClientID, ReportTitle and ClientName are set in the constructors and read when the page header
''' is built; the finished page ends up in mHTML.
''' </summary>
Public Class GLTrialBalanceReport
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Account IDs that decide which result rows are rendered: a row appears only when its
    ''' AccountID is in this list. The list is also handed to LoadGLAccounts when it contains -1.
    ''' Matching uses ArrayList.Contains against a boxed Integer, so entries must be Integers; a
    ''' boxed Long 5 does not equal an Integer 5.
    ''' </summary>
    Private mArAccountIDs As ArrayList
    ''' <summary>
    ''' Filled by LoadGLAccounts in RunReport and used only to look up each row's Inactive flag; an
    ''' account missing from this list is rendered as active.
    ''' </summary>
    Private mArAccounts As New List(Of GLAccount)
    ''' <summary>
    ''' Normalized by the constructors to the first and last second of their days, then passed to
    ''' the stored procedure and printed in the report header.
    ''' </summary>
    Private mStartDate, mEndDate As Date
    ''' <summary>
    ''' Optional column layout; when Nothing, RunHTMLReport uses the fixed six-column layout
    ''' instead.
    ''' </summary>
    Private mURD As Reports.UserReportDefinition = Nothing
    ''' <summary>
    ''' Created anew in RunReport and filled with table GL; RunHTMLReport reads its rows and also
    ''' adds retained-earnings amounts into them in place.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Drives the retained-earnings lookups in RunReport and, in RunHTMLReport, the fiscal-year
    ''' begin/end balance formula and the stricter row-inclusion test.
    ''' </summary>
    Private mZeroBalances As Boolean = False
    ''' <summary>
    ''' Looked up only when mZeroBalances is True; otherwise it stays 0, and the row-adjusting tests
    ''' also require mZeroBalances, so no row is changed.
    ''' </summary>
    Private mOperatingREGLAccountID As Integer = 0
    ''' <summary>
    ''' Assigning Nothing to a Decimal gives 0, so the += in RunReport starts from zero.
    ''' </summary>
    Private mOperatingCalculatedREAmount As Decimal = Nothing
    ''' <summary>
    ''' A value of 0 or less makes RunReport add the reserve retained-earnings amount to the
    ''' operating amount instead of the reserve amount.
    ''' </summary>
    Private mReserveREGLAccountID As Integer = 0
    ''' <summary>
    ''' Stays 0 unless mZeroBalances is True and the reserve account ID is greater than 0.
    ''' </summary>
    Private mReserveCalculatedREAmount As Decimal = Nothing

    ''' <summary>
    ''' Builds a report without a UserReportDefinition, so RunHTMLReport takes the fixed-layout
    ''' branch.
    ''' </summary>
    Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer,
            ByVal arAccountIDS As ArrayList,
            ByVal dStartDate As Date, ByVal dEndDate As Date,
            ByVal sReportName As String, ByVal sClientName As String, ByVal bZeroBalances As Boolean)
        ' Passes the GLTrialBalance report type to the base class before any field here is set.
        MyBase.new(_cp, AlmeVo.Enums.ReportTypes.GLTrialBalance)
        ClientID = iClientID
        ' The ArrayList reference is stored as given, so later changes the caller makes to that
        ' list are seen when the rows are filtered.
        mArAccountIDs = arAccountIDS
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        ' Widens the range to whole days whatever times are passed in. A start of 3:45 PM becomes
        ' midnight, and an end of 9:00 AM becomes 23:59:59 of the same day, so the end date is
        ' covered through its last whole second.
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
        mZeroBalances = bZeroBalances
    End Sub
    ''' <summary>
    ''' Same setup as the other constructor plus a UserReportDefinition, which switches
    ''' RunHTMLReport to the definition-driven column layout.
    ''' </summary>
    Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer,
            ByVal arAccountIDS As ArrayList,
            ByVal dStartDate As Date, ByVal dEndDate As Date,
            ByVal sReportName As String, ByVal sClientName As String, ByVal bZeroBalances As Boolean, ByVal urd As UserReportDefinition)
        MyBase.new(_cp, AlmeVo.Enums.ReportTypes.GLTrialBalance)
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
    End Sub
    ''' <summary>
    ''' Returns the same fixed key for every instance, whatever title the constructor received.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "GLTrialBalanceCC"
        End Get
    End Property
    ''' <summary>
    ''' Gathers data in a fixed order. It reads the fiscal-year start month and, with mZeroBalances,
    ''' the two retained-earnings account IDs. It then computes the fiscal-year start date and loads
    ''' the GL accounts. Next come the retained-earnings amounts, the trial-balance rows and finally
    ''' the HTML. A failing step returns False at once, with erMsg as that step set it. Any
    ''' exception inside the inner Try also becomes False, with the exception message.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' Logs entry here; the Finally block logs elapsed milliseconds on every exit, whether the
        ' method returns True, returns False or rethrows.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                ' A fresh DataSet on each run, so rows adjusted in place by an earlier
                ' RunHTMLReport call are dropped before the new fill.
                mDS = New DataSet
                Dim sSQL As String = ""
                Dim iFYBeginMonth As Integer = 0
                Dim dFYStartDate As Date
                sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & iNull(ClientID, 1, True)

                ' Reads the client's fiscal-year start month into iFYBeginMonth. The value must be
                ' 1 to 12, or the New Date calls below throw ArgumentOutOfRangeException, which
                ' the inner Catch turns into False.
                If Not DT.SelectScalarInteger(sSQL, iFYBeginMonth, erMsg) Then
                    Return False
                End If

                'Get Account Id for Operating and Reserve current year retained earnings gl account.
                If mZeroBalances Then
                    ' Both retained-earnings account IDs are read only when mZeroBalances is True;
                    ' otherwise they keep their initial 0.
                    sSQL = "SELECT RetainedEarningsGLAccountID FROM Clients WHERE ClientID = " & iNull(ClientID, 1, True)
                    If Not DT.SelectScalarInteger(sSQL, mOperatingREGLAccountID, erMsg) Then
                        Return False
                    End If

                    sSQL = "SELECT ReserveRetainedEarningsGLAccountID FROM Clients WHERE ClientID = " & iNull(ClientID, 1, True)
                    If Not DT.SelectScalarInteger(sSQL, mReserveREGLAccountID, erMsg) Then
                        Return False
                    End If
                End If

                ' Finds the start of the fiscal year that contains mStartDate. Example with a
                ' start month of 7: a start in March (3 < 7) gives July 1 of the previous year,
                ' while a start in September (9 >= 7) gives July 1 of the same year.
                If mStartDate.Month >= iFYBeginMonth Then
                    dFYStartDate = New Date(mStartDate.Year, iFYBeginMonth, 1)
                Else
                    dFYStartDate = New Date(mStartDate.AddYears(-1).Year, iFYBeginMonth, 1)
                End If

                'load list of account objects
                Dim rpt As New Reports.RptUtil
                ' When the ID list contains -1, the list itself is passed to LoadGLAccounts;
                ' otherwise Nothing is passed. Either way mArAccounts receives the loaded accounts
                ' used later for the Inactive lookup.
                If mArAccountIDs.Contains(-1) Then
                    If Not rpt.LoadGLAccounts(ClientID, False, mArAccountIDs, mArAccounts, erMsg) Then
                        Return False
                    End If
                Else
                    If Not rpt.LoadGLAccounts(ClientID, False, Nothing, mArAccounts, erMsg) Then
                        Return False
                    End If
                End If

                'Get Retained Earnings Amount
                If mZeroBalances Then
                    ' Both retained-earnings procedures take the client and the computed
                    ' fiscal-year start date, not mStartDate.
                    sSQL = "EXEC [GetRetainedEarningsAmount] " & iNull(ClientID, 1, True) & "," & dNull(dFYStartDate, 1, True)
                    Dim retainedearningamount As Object = Nothing
                    ' The scalar comes back as Object and is converted with decNull before it is
                    ' stored.
                    If Not DT.SelectScalarObject(sSQL, retainedearningamount, "decNull", erMsg) Then
                        Return False
                    End If
                    ' Assigned rather than added, so this sets the operating amount before the
                    ' reserve step below may add to it.
                    mOperatingCalculatedREAmount = decNull(retainedearningamount, 0, True)
                End If

                'Get Reserve Current Year Retained Earniings Amount
                If mZeroBalances Then
                    ' The reserve amount is read even when the client has no reserve account; the
                    ' branch below decides which total receives it.
                    sSQL = "EXEC [GetReserveRetainedEarningsAmount] " & iNull(ClientID, 1, True) & "," & dNull(dFYStartDate, 1, True)
                    Dim reserveretainedearningamount As Object = Nothing
                    If Not DT.SelectScalarObject(sSQL, reserveretainedearningamount, "decNull", erMsg) Then
                        Return False
                    End If

                    'add reserve retained earnings amount to the reserve amount, or to the operating amount when there is no reserve account
                    If (mReserveREGLAccountID > 0) Then
                        ' Example: operating 1,000 and reserve 250 with reserve ID 0 leave
                        ' mOperatingCalculatedREAmount at 1,250 and mReserveCalculatedREAmount at
                        ' 0. With a positive reserve ID, they stay 1,000 and 250.
                        mReserveCalculatedREAmount += decNull(reserveretainedearningamount, 0, True)
                    Else
                        mOperatingCalculatedREAmount += decNull(reserveretainedearningamount, 0, True)
                    End If
                End If

                ' Typed OLE DB parameters for GetGLTrialBalanceData: the client, the whole-day
                ' start and end, and the fiscal-year start at midnight on the first of its month.
                Dim alParams As New ArrayList
                alParams.Add(BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0))
                alParams.Add(BuildParam(OleDb.OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input, 0))
                alParams.Add(BuildParam(OleDb.OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input, 0))
                alParams.Add(BuildParam(OleDb.OleDbType.Date, dFYStartDate, "@FYStartDate", ParameterDirection.Input, 0))
                ' ArrayList.ToArray(Type) returns an Array, so CType is needed to get the
                ' OleDbParameter() array the fill call takes.
                Dim params() As OleDb.OleDbParameter = CType(alParams.ToArray(GetType(OleDb.OleDbParameter)),
                                  OleDb.OleDbParameter())
                ' Fills table GL of mDS, and RunHTMLReport looks the table up by that exact name.
                ' It reads the columns AccountID, AccountType, AccountName, AccountNumber,
                ' BeginBalanceAmount, FYBeginBalanceAmount, DebitAmount, CreditAmount and
                ' CurrentAmount.
                If Not DT.ExecuteSPFill("[GetGLTrialBalanceData]", params, "GL", mDS, erMsg) Then
                    Return False
                End If

                ' Runs only after every data step has succeeded; its False and erMsg pass straight
                ' through to the caller.
                If Not RunHTMLReport(erMsg) Then
                    Return False
                End If
            Catch ex As Exception
                ' Exceptions from the data steps or the HTML build are reported through erMsg and
                ' a False result rather than thrown.
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            ' Logs the fault and rethrows; reached only by exceptions raised outside the inner
            ' Try.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
    ''' <summary>
    ''' Turns table GL of mDS into the HTML page stored in mHTML. It depends on RunReport having
    ''' filled mDS, mArAccounts and the retained-earnings IDs and amounts. If mDS is Nothing, the
    ''' resulting exception is caught and returned as False. Both branches apply the same row
    ''' filter, in-place adjustment, inclusion rules and balance formulas; only the column layout
    ''' differs, so a rule change must be made in both loops.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()
        Try
            ' The page is built in memory and assigned to mHTML only when complete, so a failure
            ' midway leaves mHTML as it was.
            Dim sb As New StringBuilder
            ' A UserReportDefinition chooses and orders the columns; without one, the fixed layout
            ' in the Else branch is used.
            If Not mURD Is Nothing Then
                Try
                    ' Runs before the three passes over URDColumns1 (header, each data row, total
                    ' row). All three iterate the same collection, so cells line up under their
                    ' headers.
                    mURD.SortColumns()

                    sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>")
                    sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                    sb.Append("</title>")
                    sb.Append("</head><body>")
                    ' Style rules come from BuildStyleSection for this definition, not from the
                    ' inline CSS of the fixed branch.
                    sb.Append(BuildStyleSection(mURD, True, 0))
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("<thead>")
                    sb.Append("<tr><td colspan=""")
                    ' The title block spans as many columns as the definition shows, so it stays
                    ' full width whichever columns are included.
                    sb.Append(mURD.VisibleColumnCount)
                    sb.Append("""><table width=""100%""class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    sb.Append("<tr><td class=""header"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"">")
                    ' ToShortDateString uses the current culture's short date pattern, so the
                    ' printed range follows the culture the code runs under.
                    sb.Append(mStartDate.ToShortDateString)
                    sb.Append(" - ")
                    sb.Append(mEndDate.ToShortDateString)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("</table></td></tr>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("<tr>")
                    sb.Append(Chr(13) & Chr(10))
                    ' Header row: one th per included column, in collection order.
                    For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
                        If c.Include Then
                            If c.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                ' Sets DisplayName on the definition's own column object, so the
                                ' change remains on mURD after this method returns.
                                c.DisplayName = "&nbsp;"
                            End If
                            Select Case c.ColumnType
                                ' Amount column headers are right-aligned; all others, Blank
                                ' included, fall to the left-aligned Case Else.
                                Case UserReportDefinition.ColumnTypes.GLTrialBalanceBeginBalance,
                                     UserReportDefinition.ColumnTypes.GLTrialBalanceCredit,
                                     UserReportDefinition.ColumnTypes.GLTrialBalanceDebit,
                                     UserReportDefinition.ColumnTypes.GLTrialBalanceEndBalance,
                                     UserReportDefinition.ColumnTypes.GLTrialBalanceNetChange
                                    sb.Append("<th align=""right"" class=""")
                                    ' The column type name doubles as the CSS class, e.g.
                                    ' GLTrialBalanceDebit.
                                    sb.Append(c.ColumnType.ToString)
                                    sb.Append(""">")
                                    sb.Append(System.Net.WebUtility.HtmlEncode(c.DisplayName))
                                    sb.Append("</th>")
                                    sb.Append(Chr(13) & Chr(10))
                                Case Else
                                    sb.Append("<th align=""left"" class=""")
                                    sb.Append(c.ColumnType.ToString)
                                    sb.Append(""">")
                                    ' Blank headers are appended raw so the &nbsp; entity set
                                    ' above survives; HtmlEncode would turn it into &amp;nbsp; and
                                    ' print the text literally.
                                    If c.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                        sb.Append(c.DisplayName)
                                    Else
                                        sb.Append(System.Net.WebUtility.HtmlEncode(c.DisplayName))
                                    End If
                                    sb.Append("</th>")
                                    sb.Append(Chr(13) & Chr(10))
                            End Select
                        End If
                    Next
                    sb.Append("</tr>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("</thead>")
                    ' Totals cover every row that passes the account filter. They are accumulated
                    ' before the include test, so rows left out of the body still count toward the
                    ' total row.
                    Dim decBeginBalanceTotal, decDebitTotal, decCreditTotal, decEndBalanceTotal As Decimal
                    decBeginBalanceTotal = 0
                    decDebitTotal = 0
                    decCreditTotal = 0
                    decEndBalanceTotal = 0
                    ' Height in pixels for data rows and the total row alike.
                    Dim intRowHeight = 18

                    ' Rows are visited in the order the stored procedure returned them; nothing
                    ' here sorts them.
                    For Each r As DataRow In mDS.Tables("GL").Rows
                        ' Rows for accounts not in mArAccountIDs are skipped entirely: no
                        ' adjustment, no totals and no output.
                        If mArAccountIDs.Contains(iNull(r("AccountID"), 0, True)) Then
                            Dim isInactive As Boolean = False
                            ' Find returns Nothing when the account was not loaded, and isInactive
                            ' then stays False.
                            Dim gl As GLAccount = mArAccounts.Find(Function(ac As GLAccount) ac.AccountID = iNull(r("AccountID"), 0, True))
                            If Not gl Is Nothing Then
                                isInactive = gl.Inactive
                            End If

                            'add operating and reserve retain earning amount to Operating and Reserve Retained Earnings accounts's
                            'begin and current amount if includeZeroLineItems is set to True.
                            If mOperatingREGLAccountID = iNull(r("AccountID"), 0, True) And mZeroBalances Then
                                ' Writes back into the DataRow, so every later read of this row's
                                ' BeginBalanceAmount and CurrentAmount sees the adjusted values,
                                ' including the totals and the inclusion test. Both get the same
                                ' addition, so net change is unchanged. Example: Begin 500 and
                                ' Current 800 plus 100 become 600 and 900, still a net change of
                                ' 300.
                                r("BeginBalanceAmount") += mOperatingCalculatedREAmount
                                r("CurrentAmount") += mOperatingCalculatedREAmount
                            End If

                            ' When the reserve ID is 0, the reserve amount is also 0 because it
                            ' went to the operating amount, so this addition changes nothing.
                            If mReserveREGLAccountID = iNull(r("AccountID"), 0, True) And mZeroBalances Then
                                r("BeginBalanceAmount") += mReserveCalculatedREAmount
                                r("CurrentAmount") += mReserveCalculatedREAmount
                            End If

                            Dim BalanceSheetAccounts As Boolean = False
                            ' True when IsBalanceSheetItem returns False for the row's
                            ' AccountType; every later mZeroBalances And BalanceSheetAccounts test
                            ' uses this value as computed.
                            BalanceSheetAccounts = Not IsBalanceSheetItem(sNull(r("AccountType"), 0, True))
                            ' With mZeroBalances and the flag set, the begin balance is the
                            ' fiscal-year begin amount, and the end balance adds only the in-range
                            ' change to it. Example: Begin 500, FYBegin 200 and Current 800 give a
                            ' begin of 200 and an end of 800 - 500 + 200 = 500. In every other
                            ' case, begin is 500 and end is 800.
                            If mZeroBalances And BalanceSheetAccounts Then
                                decBeginBalanceTotal += decNull(r("FYBeginBalanceAmount"), 0, True)
                                decEndBalanceTotal += decNull(r("CurrentAmount"), 0, True) - decNull(r("BeginBalanceAmount"), 0, True) + decNull(r("FYBeginBalanceAmount"), 0, True)
                            Else
                                decBeginBalanceTotal += decNull(r("BeginBalanceAmount"), 0, True)
                                decEndBalanceTotal += decNull(r("CurrentAmount"), 0, True)
                            End If

                            ' Debit and credit totals use the raw row amounts in both modes.
                            decDebitTotal += decNull(r("DebitAmount"), 0, True)
                            decCreditTotal += decNull(r("CreditAmount"), 0, True)

                            Dim includeLineItem As Boolean = False
                            ' With mZeroBalances, a row shows only when its debit, credit or
                            ' current amount is non-zero. Without it, any non-zero among the five
                            ' amounts is enough. Example: a row whose only non-zero value is
                            ' BeginBalanceAmount 100 shows when mZeroBalances is False. It is
                            ' hidden when True, unless the check below applies.
                            If mZeroBalances Then
                                If decNull(r("DebitAmount"), 0, True) <> 0 Or decNull(r("CreditAmount"), 0, True) <> 0 Or decNull(r("CurrentAmount"), 0, True) <> 0 Then
                                    includeLineItem = True
                                End If
                            Else
                                If decNull(r("BeginBalanceAmount"), 0, True) <> 0 Or decNull(r("FYBeginBalanceAmount"), 0, True) <> 0 Or decNull(r("DebitAmount"), 0, True) <> 0 Or decNull(r("CreditAmount"), 0, True) <> 0 Or decNull(r("CurrentAmount"), 0, True) <> 0 Then
                                    includeLineItem = True
                                End If
                            End If

                            ' Flagged rows with a non-zero fiscal-year begin amount are shown even
                            ' without activity, since that is the begin figure they display.
                            If mZeroBalances And BalanceSheetAccounts Then
                                If decNull(r("FYBeginBalanceAmount"), 0, True) <> 0 Then
                                    includeLineItem = True
                                End If
                            End If

                            If includeLineItem Then
                                sb.Append("<tr height=""")
                                sb.Append(intRowHeight.ToString)
                                sb.Append("px"">")
                                sb.Append(Chr(13) & Chr(10))
                                ' One cell per included column, in the same order as the header
                                ' row.
                                For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If c.Include Then
                                        If c.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                            ' A Blank column matches none of the branches below,
                                            ' so it produces exactly this one empty cell.
                                            sb.Append("<td>&nbsp;</td>")
                                            sb.Append(Chr(13) & Chr(10))
                                        End If

                                        If c.ColumnType = UserReportDefinition.ColumnTypes.GLTrialBalanceAccountName Then
                                            sb.Append("<td class=""")
                                            sb.Append(c.ColumnType.ToString)
                                            sb.Append(""">")
                                            ' Inactive accounts have their name and number struck
                                            ' through; their amounts are not.
                                            If isInactive Then
                                                sb.Append("<s>")
                                            End If
                                            sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("AccountName"), 0, True)))
                                            If isInactive Then
                                                sb.Append("</s>")
                                            End If
                                            sb.Append("</td>")
                                            sb.Append(Chr(13) & Chr(10))
                                        ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLTrialBalanceAccountNumber Then
                                            sb.Append("<td class=""")
                                            sb.Append(c.ColumnType.ToString)
                                            sb.Append(""">")
                                            If isInactive Then
                                                sb.Append("<s>")
                                            End If
                                            sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("AccountNumber"), 0, True)))
                                            If isInactive Then
                                                sb.Append("</s>")
                                            End If
                                            sb.Append("</td>")
                                            sb.Append(Chr(13) & Chr(10))
                                        ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLTrialBalanceBeginBalance Then
                                            If mZeroBalances And BalanceSheetAccounts Then
                                                ' The class is Amount followed by the column type
                                                ' name, e.g. AmountGLTrialBalanceBeginBalance.
                                                sb.Append("<td class=""Amount")
                                                sb.Append(c.ColumnType.ToString)
                                                sb.Append(""">")
                                                ' FormatCurrency with 2 digits formats using the
                                                ' current culture's currency settings.
                                                sb.Append(FormatCurrency(decNull(r("FYBeginBalanceAmount"), 0, True), 2))
                                                sb.Append("</td>")
                                                sb.Append(Chr(13) & Chr(10))
                                            Else
                                                sb.Append("<td class=""Amount")
                                                sb.Append(c.ColumnType.ToString)
                                                sb.Append(""">")
                                                sb.Append(FormatCurrency(decNull(r("BeginBalanceAmount"), 0, True), 2))
                                                sb.Append("</td>")
                                                sb.Append(Chr(13) & Chr(10))
                                            End If
                                        ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLTrialBalanceCredit Then
                                            sb.Append("<td class=""Amount")
                                            sb.Append(c.ColumnType.ToString)
                                            sb.Append(""">")
                                            sb.Append(FormatCurrency(decNull(r("CreditAmount"), 0, True), 2))
                                            sb.Append("</td>")
                                            sb.Append(Chr(13) & Chr(10))
                                        ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLTrialBalanceDebit Then
                                            sb.Append("<td class=""Amount")
                                            sb.Append(c.ColumnType.ToString)
                                            sb.Append(""">")
                                            sb.Append(FormatCurrency(decNull(r("DebitAmount"), 0, True), 2))
                                            sb.Append("</td>")
                                            sb.Append(Chr(13) & Chr(10))
                                        ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLTrialBalanceEndBalance Then
                                            If mZeroBalances And BalanceSheetAccounts Then
                                                Dim decEndAmount As Decimal = 0
                                                ' Same formula as the end-balance total above, so
                                                ' each figure matches what this row added to
                                                ' decEndBalanceTotal.
                                                decEndAmount = decNull(r("CurrentAmount"), 0, True) - decNull(r("BeginBalanceAmount"), 0, True) + decNull(r("FYBeginBalanceAmount"), 0, True)
                                                sb.Append("<td class=""Amount")
                                                sb.Append(c.ColumnType.ToString)
                                                sb.Append(""">")
                                                sb.Append(FormatCurrency(decEndAmount, 2))
                                                sb.Append("</td>")
                                                sb.Append(Chr(13) & Chr(10))
                                            Else
                                                sb.Append("<td class=""Amount")
                                                sb.Append(c.ColumnType.ToString)
                                                sb.Append(""">")
                                                sb.Append(FormatCurrency(decNull(r("CurrentAmount"), 0, True), 2))
                                                sb.Append("</td>")
                                                sb.Append(Chr(13) & Chr(10))
                                            End If
                                        ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLTrialBalanceNetChange Then
                                            Dim decNetChangeAmount As Decimal = 0
                                            ' Net change always uses BeginBalanceAmount, even
                                            ' where the begin column shows FYBeginBalanceAmount.
                                            ' Example: Begin 500, FYBegin 200 and Current 800
                                            ' display a begin of 200, an end of 500 and a net
                                            ' change of 300.
                                            decNetChangeAmount = decNull(r("CurrentAmount"), 0, True) - decNull(r("BeginBalanceAmount"), 0, True)
                                            sb.Append("<td class=""Amount")
                                            sb.Append(c.ColumnType.ToString)
                                            sb.Append(""">")
                                            sb.Append(FormatCurrency(decNetChangeAmount, 2))
                                            sb.Append("</td>")
                                            sb.Append(Chr(13) & Chr(10))
                                        End If
                                    End If
                                Next
                                sb.Append("</tr>")
                                sb.Append(Chr(13) & Chr(10))
                            End If
                        End If
                    Next

                    ' Total row: label columns get empty cells, and amount columns get the running
                    ' totals, in definition order.
                    sb.Append("<tr height=""")
                    sb.Append(intRowHeight.ToString)
                    sb.Append("px"">")
                    sb.Append(Chr(13) & Chr(10))
                    For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
                        If c.Include Then
                            If c.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                sb.Append("<td>&nbsp;</td>")
                                sb.Append(Chr(13) & Chr(10))
                            End If
                            If c.ColumnType = UserReportDefinition.ColumnTypes.GLTrialBalanceAccountName Then
                                sb.Append("<td>&nbsp;</td>")
                                sb.Append(Chr(13) & Chr(10))
                            ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLTrialBalanceAccountNumber Then
                                sb.Append("<td>&nbsp;</td>")
                                sb.Append(Chr(13) & Chr(10))
                            ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLTrialBalanceBeginBalance Then
                                ' The class is amounttotal followed by the column type name, e.g.
                                ' amounttotalGLTrialBalanceCredit.
                                sb.Append("<td class=""amounttotal")
                                sb.Append(c.ColumnType.ToString)
                                sb.Append(""">")
                                sb.Append(FormatCurrency(decBeginBalanceTotal, 2))
                                sb.Append("</td>")
                                sb.Append(Chr(13) & Chr(10))
                            ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLTrialBalanceCredit Then
                                sb.Append("<td class=""amounttotal")
                                sb.Append(c.ColumnType.ToString)
                                sb.Append(""">")
                                sb.Append(FormatCurrency(decCreditTotal, 2))
                                sb.Append("</td>")
                                sb.Append(Chr(13) & Chr(10))
                            ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLTrialBalanceDebit Then
                                sb.Append("<td class=""amounttotal")
                                sb.Append(c.ColumnType.ToString)
                                sb.Append(""">")
                                sb.Append(FormatCurrency(decDebitTotal, 2))
                                sb.Append("</td>")
                                sb.Append(Chr(13) & Chr(10))
                            ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLTrialBalanceEndBalance Then
                                sb.Append("<td class=""amounttotal")
                                sb.Append(c.ColumnType.ToString)
                                sb.Append(""">")
                                sb.Append(FormatCurrency(decEndBalanceTotal, 2))
                                sb.Append("</td>")
                                sb.Append(Chr(13) & Chr(10))
                            ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLTrialBalanceNetChange Then
                                Dim netChangeTotal As Decimal = 0
                                ' Derived from the two balance totals rather than summed per row.
                                ' Per row, end minus begin equals Current minus BeginBalanceAmount
                                ' in both modes; for a flagged row, (C - B + F) - F = C - B. So
                                ' this equals the sum of net changes over all filtered rows, shown
                                ' or hidden.
                                netChangeTotal = decEndBalanceTotal - decBeginBalanceTotal
                                sb.Append("<td class=""amounttotal")
                                sb.Append(c.ColumnType.ToString)
                                sb.Append(""">")
                                sb.Append(FormatCurrency(netChangeTotal, 2))
                                sb.Append("</td>")
                                sb.Append(Chr(13) & Chr(10))
                            End If
                        End If
                    Next
                    sb.Append("</tr>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("</table>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("</body></html>")

                    ' The finished page is the method's product, held in mHTML for the caller.
                    mHTML = sb.ToString

                Catch ex As Exception
                    erMsg = ex.Message
                    ' CloseStream runs on both the failure and the success path of each branch.
                    CloseStream()
                    Return False
                End Try

                CloseStream()
                Return True
            Else
                Try
                    ' Fixed layout: inline CSS, six columns and a Total: label, with no net change
                    ' column.
                    sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>")
                    sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                    sb.Append("</title>")
                    sb.Append("</head><body>")
                    sb.Append("<style type=""text/css"">")


                    sb.Append("table.bodyStyle {")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("background-color: white;")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("cellpadding:0;cellspacing:0;")
                    sb.Append("}")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("table.bodyStyle th {")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    sb.Append("cellpadding:0;cellspacing:0;")
                    sb.Append("border-style:groove;")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("border-bottom-width:2px;")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("border-top-width:0px;")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("border-right-width:0px;")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("border-left-width:0px;}")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("table.bodyStyle td.header {")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    sb.Append("}")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("table.bodyStyle td.headerSec {")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                    sb.Append("}")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("table.bodyStyle td {")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("font-family:Arial;font-size:8pt;height=""32px""")
                    sb.Append("mso-number-format:\@;")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("}")
                    sb.Append("table.bodyStyle td.total {")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("font-family:Arial;font-size:8pt;font-weight:bold;")
                    sb.Append("cellpadding:0;")
                    sb.Append("border-style:groove;")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("border-bottom-width:0px;")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("border-top-width:1px;")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("border-right-width:0px;")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("border-left-width:0px;}")
                    sb.Append(Chr(13) & Chr(10))
                    ' When printed, the thead (title block and column headers) repeats at the top
                    ' of each page.
                    sb.Append(" @media print {")
                    sb.Append("thead {display: table-header-group;}")
                    sb.Append("}")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append(" p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    sb.Append("</style>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("<thead>")
                    ' A colspan of 6 matches the six fixed columns written below.
                    sb.Append("<tr><td colspan=""6"" ><table width=""100%""class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    sb.Append("<tr><td class=""header"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"">")
                    sb.Append(mStartDate.ToShortDateString)
                    sb.Append(" - ")
                    sb.Append(mEndDate.ToShortDateString)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("</table></td></tr>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("<tr>")
                    sb.Append(Chr(13) & Chr(10))
                    ' This column order must match the cell order written for each data row and
                    ' for the total row below.
                    sb.Append("<th align=""center"">Account Number</th>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("<th align=""left"">Description</th>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("<th align=""right"">Begin Balance</th>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("<th align=""right"">Debit</th>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("<th align=""right"">Credit</th>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("<th align=""right"">Balance</th>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("</tr>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("</thead>")
                    Dim BeginBalanceTotal, DebitTotal, CreditTotal, EndBalanceTotal As Decimal
                    BeginBalanceTotal = 0
                    DebitTotal = 0
                    CreditTotal = 0
                    EndBalanceTotal = 0
                    Dim intBalancesheetAccountsRowheight = 18

                    ' Same filter, retained-earnings adjustment, totals and inclusion rules as the
                    ' definition-driven loop; the two loops must stay in step.
                    For Each r As DataRow In mDS.Tables("GL").Rows
                        If mArAccountIDs.Contains(iNull(r("AccountID"), 0, True)) Then
                            Dim isInactive As Boolean = False
                            Dim gl As GLAccount = mArAccounts.Find(Function(ac As GLAccount) ac.AccountID = iNull(r("AccountID"), 0, True))
                            If Not gl Is Nothing Then
                                isInactive = gl.Inactive
                            End If

                            'add operating and reserve retain earning amount to Operating and Reserve Retained Earnings accounts's
                            'begin and current amount if includeZeroLineItems is set to True.
                            If mOperatingREGLAccountID = iNull(r("AccountID"), 0, True) And mZeroBalances Then
                                ' Adjusts the DataRow in place as in the other branch; the
                                ' adjusted values feed the totals and the inclusion test below.
                                r("BeginBalanceAmount") += mOperatingCalculatedREAmount
                                r("CurrentAmount") += mOperatingCalculatedREAmount
                            End If

                            If mReserveREGLAccountID = iNull(r("AccountID"), 0, True) And mZeroBalances Then
                                r("BeginBalanceAmount") += mReserveCalculatedREAmount
                                r("CurrentAmount") += mReserveCalculatedREAmount
                            End If

                            Dim BalanceSheetAccounts As Boolean = False
                            BalanceSheetAccounts = Not IsBalanceSheetItem(sNull(r("AccountType"), 0, True))
                            If mZeroBalances And BalanceSheetAccounts Then
                                BeginBalanceTotal += decNull(r("FYBeginBalanceAmount"), 0, True)
                                EndBalanceTotal += decNull(r("CurrentAmount"), 0, True) - decNull(r("BeginBalanceAmount"), 0, True) + decNull(r("FYBeginBalanceAmount"), 0, True)
                            Else
                                BeginBalanceTotal += decNull(r("BeginBalanceAmount"), 0, True)
                                EndBalanceTotal += decNull(r("CurrentAmount"), 0, True)
                            End If

                            DebitTotal += decNull(r("DebitAmount"), 0, True)
                            CreditTotal += decNull(r("CreditAmount"), 0, True)

                            Dim includeLineItem As Boolean = False
                            If mZeroBalances Then
                                If decNull(r("DebitAmount"), 0, True) <> 0 Or decNull(r("CreditAmount"), 0, True) <> 0 Or decNull(r("CurrentAmount"), 0, True) <> 0 Then
                                    includeLineItem = True
                                End If
                            Else
                                If decNull(r("BeginBalanceAmount"), 0, True) <> 0 Or decNull(r("FYBeginBalanceAmount"), 0, True) <> 0 Or decNull(r("DebitAmount"), 0, True) <> 0 Or decNull(r("CreditAmount"), 0, True) <> 0 Or decNull(r("CurrentAmount"), 0, True) <> 0 Then
                                    includeLineItem = True
                                End If
                            End If

                            If mZeroBalances And BalanceSheetAccounts Then
                                If decNull(r("FYBeginBalanceAmount"), 0, True) <> 0 Then
                                    includeLineItem = True
                                End If
                            End If

                            If includeLineItem Then
                                sb.Append("<tr height=""")
                                sb.Append(intBalancesheetAccountsRowheight.ToString)
                                sb.Append("px"">")
                                sb.Append(Chr(13) & Chr(10))
                                sb.Append("<td align=""center"">")
                                If isInactive Then
                                    sb.Append("<s>")
                                End If
                                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("AccountNumber"), 0, True)))
                                If isInactive Then
                                    sb.Append("</s>")
                                End If
                                sb.Append("</td>")
                                sb.Append(Chr(13) & Chr(10))
                                sb.Append("<td align=""left"">")
                                If isInactive Then
                                    sb.Append("<s>")
                                End If
                                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("AccountName"), 0, True)))
                                If isInactive Then
                                    sb.Append("</s>")
                                End If
                                sb.Append("</td>")
                                sb.Append(Chr(13) & Chr(10))
                                ' The begin column shows FYBeginBalanceAmount for flagged rows
                                ' when mZeroBalances is True, and BeginBalanceAmount otherwise.
                                If mZeroBalances And BalanceSheetAccounts Then
                                    sb.Append("<td align=""right"">")
                                    sb.Append(FormatCurrency(decNull(r("FYBeginBalanceAmount"), 0, True), 2))
                                    sb.Append("</td>")
                                    sb.Append(Chr(13) & Chr(10))
                                Else
                                    sb.Append("<td align=""right"">")
                                    sb.Append(FormatCurrency(decNull(r("BeginBalanceAmount"), 0, True), 2))
                                    sb.Append("</td>")
                                    sb.Append(Chr(13) & Chr(10))
                                End If
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(decNull(r("DebitAmount"), 0, True), 2))
                                sb.Append("</td>")
                                sb.Append(Chr(13) & Chr(10))
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(decNull(r("CreditAmount"), 0, True), 2))
                                sb.Append("</td>")
                                sb.Append(Chr(13) & Chr(10))
                                If mZeroBalances And BalanceSheetAccounts Then
                                    Dim EndingbalanceSheetAmount As Decimal = 0
                                    ' Current - Begin + FYBegin, the same amount this row added to
                                    ' EndBalanceTotal.
                                    EndingbalanceSheetAmount = decNull(r("CurrentAmount"), 0, True) - decNull(r("BeginBalanceAmount"), 0, True) + decNull(r("FYBeginBalanceAmount"), 0, True)
                                    sb.Append("<td align=""right"">")
                                    sb.Append(FormatCurrency(EndingbalanceSheetAmount, 2))
                                    sb.Append("</td>")
                                    sb.Append(Chr(13) & Chr(10))
                                Else
                                    sb.Append("<td align=""right"">")
                                    sb.Append(FormatCurrency(decNull(r("CurrentAmount"), 0, True), 2))
                                    sb.Append("</td>")
                                    sb.Append(Chr(13) & Chr(10))
                                End If
                                sb.Append("</tr>")
                                sb.Append(Chr(13) & Chr(10))
                            End If
                        End If
                    Next

                    sb.Append("<tr height=""")
                    sb.Append(intBalancesheetAccountsRowheight.ToString)
                    sb.Append("px"">")
                    sb.Append(Chr(13) & Chr(10))
                    ' The label spans the account number and description columns, so the four
                    ' totals line up under the amount columns.
                    sb.Append("<td class=""total"" align=""right"" colspan=""2"">Total:</td>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(BeginBalanceTotal, 2))
                    sb.Append("</td>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(DebitTotal, 2))
                    sb.Append("</td>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(CreditTotal, 2))
                    sb.Append("</td>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(EndBalanceTotal, 2))
                    sb.Append("</td>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("</tr>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("</table>")
                    sb.Append(Chr(13) & Chr(10))
                    sb.Append("</body></html>")

                    ' Output goes to the same mHTML field as in the definition-driven branch.
                    mHTML = sb.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    CloseStream()
                    Return False
                End Try

                CloseStream()
                Return True
            End If
        Catch ex As Exception
            ' Rethrows after logging. The inner Catch blocks already turn ordinary failures into
            ' False, so this handles only exceptions raised outside them.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class
