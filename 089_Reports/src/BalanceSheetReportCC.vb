' Builds an HTML balance sheet that has one amount column per cost center and a final total
' column. RunReport loads the cost centers and the account balances for each cost center into
' mDSBalances. ParseOutData then adds child accounts into their parents and places each top-level
' account in one of three places: the asset tree, the liabilities-and-equity tree, or the running
' totals for net income and retained earnings. RunHTMLReport renders those trees and calls
' RunPrimaryObj once for each section. The three steps must run in that order, because each one
' reads fields that the step before it fills. When a UserReportDefinition is supplied, it switches
' rendering to a styled layout and decides whether retained earnings get rows of their own.
Imports System.Net
Imports System.Reflection
Imports System.Text
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports LoggingService

''' <summary>
''' Balances keep the sign they were stored with the whole way through. Liabilities, equity, net
''' income and retained earnings are multiplied by -1 only at the moment they are written into the
''' HTML.
''' </summary>
Public Class BalanceSheetReportCC
Inherits ReportBase

    ''' <summary>
    ''' Returns a fixed identifier whatever title was passed in; the caller's display name goes into
    ''' ReportTitle instead.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "BalanceSheetReportCC"
        End Get
    End Property
    ''' <summary>
    ''' Holds two tables. CCS is the cost center list after the selection filter, and Balances holds
    ''' every balance load merged together. RunReport fills both and ParseOutData reads them.
    ''' </summary>
    Private mDSBalances As DataSet
    ''' <summary>
    ''' Both trees are rebuilt on each ParseOutData call. Each tree gets its own CostCenter objects,
    ''' with the same IDs added in the same order, so the columns of the assets section line up with
    ''' those of the liabilities section.
    ''' </summary>
    Private mAssets As CCPrimaryType
    Private mLiabilities As CCPrimaryType

    ''' <summary>
    ''' The posting cutoff. SetFYSTartDate derives the fiscal year start from it, so the
    ''' constructors assign it before calling that method.
    ''' </summary>
    Private mdPeriodEnd As DateTime
    Private mbShowAccountNumber As Boolean = False
    ''' <summary>
    ''' These defaults stay in place unless the constructor that takes a report definition finds
    ''' non-empty labels in it.
    ''' </summary>
    Private mNetIncomeLabel As String = "Net Income"
    Private mRELabel As String = "Retained Earnings"

    ''' <summary>
    ''' These are grand totals across all cost centers, in the sign the balances are stored with.
    ''' ParseOutData sets them to zero at the start of each run and then adds to them, apart from
    ''' the fold at 335.
    ''' </summary>
    Private mOperatingNetIncome As Decimal = 0D
    Private mOperatingRENetIncome As Decimal = 0D
    Private mReserveNetIncome As Decimal = 0D
    Private mReserveRENetIncome As Decimal = 0D
    ''' <summary>
    ''' A top-level Balances row with one of these AccountIDs is treated as retained earnings. When
    ''' splitting, its amount goes to the RE totals; when not splitting, its account line absorbs
    ''' those totals.
    ''' </summary>
    Private mOperatingREGLAccountID As Integer = 0
    Private mReserveREGLAccountID As Integer = 0
    Private mFiscalYearStartDate As DateTime
    ''' <summary>
    ''' Nothing here selects the default layout in RunHTMLReport and makes ParseOutData split
    ''' retained earnings out.
    ''' </summary>
    Private mURD As UserReportDefinition
    ''' <summary>
    ''' An empty list keeps every cost center. Otherwise it holds the CostCenterIDs to keep, and
    ''' only a list that includes 0 allows the unassigned "None" column.
    ''' </summary>
    Private mSelectedCCIDS As ArrayList
    ''' <summary>
    ''' Stays False inside this class and is passed to every CurrencyHelper.IFormatCurrency call.
    ''' </summary>
    Private mUseCondensedCurrencyFormatting As Boolean = False

    ''' <summary>
    ''' With no report definition, mURD stays Nothing, so the run uses the default layout, split-out
    ''' retained earnings and the default labels.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dPostingCutoff As Date, ByVal bShowAccountNumber As Boolean, ByVal OperatingRetainedEarningsGLAccount As Integer, ByVal ReserveRetainedEarningsGLAccount As Integer, ByVal FYSTartMonth As Integer, ByVal arCCIDS As ArrayList)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BalanceSheet)

        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        mdPeriodEnd = dPostingCutoff
        mbShowAccountNumber = bShowAccountNumber
        mOperatingREGLAccountID = OperatingRetainedEarningsGLAccount
        mReserveREGLAccountID = ReserveRetainedEarningsGLAccount
        ' Must come after mdPeriodEnd is set, because SetFYSTartDate reads its month and year.
        SetFYSTartDate(FYSTartMonth)

        mSelectedCCIDS = arCCIDS
        ' Replacing Nothing with an empty list lets the later Count and Contains calls skip null
        ' checks; the empty list then means every cost center is kept.
        If mSelectedCCIDS Is Nothing Then
            mSelectedCCIDS = New ArrayList
        End If

    End Sub
    ''' <summary>
    ''' urd must not be Nothing here, because its label properties are read straight away.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dPostingCutoff As Date, ByVal bShowAccountNumber As Boolean, ByVal urd As UserReportDefinition, ByVal OperatingRetainedEarningsGLAccount As Integer, ByVal ReserveRetainedEarningsGLAccount As Integer, ByVal FYSTartMonth As Integer, ByVal arCCIDS As ArrayList)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BalanceSheet)

        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        mdPeriodEnd = dPostingCutoff
        mbShowAccountNumber = bShowAccountNumber
        ' In VB, comparing a Nothing string with "" using = gives True, so a missing label and an
        ' empty label both fall back to the default text.
        mNetIncomeLabel = IIf(urd.NetIncomeLabel = "", "Net Income", urd.NetIncomeLabel)
        mRELabel = IIf(urd.RELabel = "", "Retained Earnings", urd.RELabel)
        mURD = urd
        mOperatingREGLAccountID = OperatingRetainedEarningsGLAccount
        mReserveREGLAccountID = ReserveRetainedEarningsGLAccount
        SetFYSTartDate(FYSTartMonth)

        mSelectedCCIDS = arCCIDS
        If mSelectedCCIDS Is Nothing Then
            mSelectedCCIDS = New ArrayList
        End If
    End Sub

    ''' <summary>
    ''' Fills mDSBalances, then runs ParseOutData and RunHTMLReport. The first step that fails
    ''' returns False with erMsg set; unexpected exceptions are logged and rethrown.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Report Execution", True)
        Dim tmpsql As String
        Dim tmpDS As DataSet
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            tmpsql = ""
            mDSBalances = New DataSet

            'Cost Centers
            tmpsql = "EXEC [LoadCostCenters] " & xNullFunctions.iNull(ClientID, 1, True)
            ' Loads the client's cost centers as the CCS table. If SelectFill reports failure, the
            ' run stops with False.
            If Not Globals.DT.SelectFill(tmpsql, "CCS", mDSBalances, erMsg) Then
                Return False
            End If


            ' Filtering happens only when the caller chose specific cost centers. Everything after
            ' this point sees only the rows that remain.
            If mSelectedCCIDS.Count > 0 Then
                'need to remove any cost centers that the user does not want
                Dim drRemoveList As New ArrayList
                ' Rows to drop are collected first and removed in a second loop, because removing
                ' rows from a collection while For Each walks it throws InvalidOperationException.
                For Each drTmp As DataRow In mDSBalances.Tables("CCS").Rows
                    If Not mSelectedCCIDS.Contains(xNullFunctions.iNull(drTmp("CostCenterID"), 0, True)) Then
                        drRemoveList.Add(drTmp)
                    End If
                Next
                'now remove those not needed
                For Each drRem As DataRow In drRemoveList
                    mDSBalances.Tables("CCS").Rows.Remove(drRem)
                Next
                ' Commits the removals, so the dataset holds only the kept cost centers before the
                ' balances are loaded.
                mDSBalances.AcceptChanges()
            End If

            'Account Balances
            tmpsql = "EXEC [LoadReportingAccountBalancesByCC] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.dNull(mdPeriodEnd, 1, True) & "," & xNullFunctions.dNull(mFiscalYearStartDate, 1, True) & ",0"

            ' The first load passes 0 as its last argument and creates the Balances table. The
            ' loop below calls the same procedure once per kept cost center, passing that cost
            ' center's ID, and merges the results into this table.
            If Not Globals.DT.SelectFill(tmpsql, "Balances", mDSBalances, erMsg) Then
                Return False
            End If

            'now for each costcenterID, get those balances
            tmpDS = New DataSet
            Dim drCC As DataRow
            For Each drCC In mDSBalances.Tables("CCS").Rows
                'Account Balances
                tmpDS = New DataSet
                tmpsql = "EXEC [LoadReportingAccountBalancesByCC] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.dNull(mdPeriodEnd, 1, True) & "," & xNullFunctions.dNull(mFiscalYearStartDate, 1, True) & "," & xNullFunctions.iNull(drCC("CostCenterID"), 1, True)
                If Not Globals.DT.SelectFill(tmpsql, "Balances", tmpDS, erMsg) Then
                    Return False
                End If
                ' After all the merges, one table holds every load, and ParseOutData tells the
                ' rows apart by their CostCenterID column.
                mDSBalances.Tables("Balances").Merge(tmpDS.Tables("Balances"))
            Next

            ' ParseOutData sorts with "SortOrder, AccountNumber, CategoryName", and
            ' DataTable.Select throws when a sort column is missing. A column added here is null
            ' in every row.
            If Not mDSBalances.Tables("Balances").Columns.Contains("SortOrder") Then
                mDSBalances.Tables("Balances").Columns.Add("SortOrder", GetType(Integer))
            End If

            ' Must run before RunHTMLReport, which reads mAssets, mLiabilities and the net income
            ' and RE totals that this call builds.
            If Not ParseOutData(mbShowAccountNumber, erMsg) Then Return False

            If Not RunHTMLReport(erMsg) Then Return False

            Return True
        Catch ex As Exception
            ' The Finally block logs the elapsed time on every exit, whether the run returns True,
            ' returns False or throws.
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, timer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
    ''' <summary>
    ''' Turns the Balances rows into the two section trees and the net income and RE totals. Any
    ''' exception becomes erMsg and a False result.
    ''' </summary>
    Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean
        Try
            ' Without a definition, RE splitting is on. RE account rows then produce no account
            ' lines and reach the page only through the RE totals.
            Dim blnSplitOutRE As Boolean = False
            If Not mURD Is Nothing Then
                blnSplitOutRE = mURD.SplitOutREAccount
            Else
                blnSplitOutRE = True
            End If

            ' Keeps the RE account lines made in the balance sheet branch. They are set only when
            ' splitting is off, because split RE rows leave the loop earlier, and the fold at the
            ' end uses them as templates.
            Dim OperatingRECCAccount As CCAccount = Nothing
            Dim ReserveRECCAccount As CCAccount = Nothing


            mAssets = New CCPrimaryType("Assets")
            mLiabilities = New CCPrimaryType("Liabilities & Equity")

            ' Resetting the totals keeps a second run from adding onto the first run's figures.
            mOperatingNetIncome = 0D
            mOperatingRENetIncome = 0D
            mReserveNetIncome = 0D
            mReserveRENetIncome = 0D
            Dim arCCIDs As New ArrayList
            Dim tmpCC As CostCenter

            Dim bAdd As Boolean
            'Need to add Zero CC ID for Shared Accounts that aren't assigned to a Cost Center (i.e. Paid in Capital). 
            If mDSBalances.Tables("Balances").Select("(REBalance <> 0 OR YTDBalance <> 0) AND CostCenterID = 0").Count > 0 Then
                bAdd = True
                If mSelectedCCIDS.Count > 0 AndAlso Not mSelectedCCIDS.Contains(0) Then
                    bAdd = False
                End If
                If bAdd Then
                    ' Separate CostCenter objects go to assets and to liabilities, so each
                    ' section's totals and net income accumulate on their own.
                    tmpCC = New CostCenter
                    tmpCC.CostCenterID = 0
                    tmpCC.CostCenterName = "None"
                    mAssets.CostCenters.Add(tmpCC)


                    tmpCC = New CostCenter
                    tmpCC.CostCenterID = 0
                    tmpCC.CostCenterName = "None"
                    mLiabilities.CostCenters.Add(tmpCC)
                End If
            End If

            ' One column per kept CCS row in each section, in table order, after any "None"
            ' column.
            For Each drCosts As DataRow In mDSBalances.Tables("CCS").Rows
                tmpCC = New CostCenter
                tmpCC.CostCenterID = xNullFunctions.iNull(drCosts("CostCenterID"), 0, True)
                tmpCC.CostCenterName = xNullFunctions.sNull(drCosts("CostCenterName"), 0, True)
                mAssets.CostCenters.Add(tmpCC)

                tmpCC = New CostCenter
                tmpCC.CostCenterID = xNullFunctions.iNull(drCosts("CostCenterID"), 0, True)
                tmpCC.CostCenterName = xNullFunctions.sNull(drCosts("CostCenterName"), 0, True)
                mLiabilities.CostCenters.Add(tmpCC)
            Next

            'let's make sure we have all CCs available so we can Add a category to it.
            For Each ccPrim As CostCenter In mAssets.CostCenters
                If Not arCCIDs.Contains(ccPrim.CostCenterID) Then
                    arCCIDs.Add(ccPrim.CostCenterID)
                End If
            Next

            'Create a new Asset or Liability for each cost center
            For Each dr As DataRow In mDSBalances.Tables("Balances").Select("(ParentID = 0 OR ParentID IS NULL)", "SortOrder, AccountNumber,CategoryName")

                'Check if balance is 0
                Dim tmpREBalance As Decimal
                Dim tmpYTDBalance As Decimal
                Dim iTotXactions As Integer

                'we'll skip any not assigned to a proper Cost Center as well.
                If arCCIDs.Contains(xNullFunctions.iNull(dr("CostCenterID"), 0, True)) Then
                    tmpREBalance = xNullFunctions.decNull(dr("REBalance"), 0, True)
                    tmpYTDBalance = xNullFunctions.decNull(dr("YTDBalance"), 0, True)
                    iTotXactions = xNullFunctions.iNull(dr("TransactionCount"), 0, True)
                    'Now let's check to see if child accounts exist for this parent. If so, add its balance to total balance being created
                    Dim drChildren() As DataRow = mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(dr("AccountID"), 0, True) & " AND CostCenterID = " & xNullFunctions.iNull(dr("CostCenterID"), 0, True))
                    For Each drChild As DataRow In drChildren
                        tmpREBalance += xNullFunctions.decNull(drChild("REBalance"), 0, True)
                        tmpYTDBalance += xNullFunctions.decNull(drChild("YTDBalance"), 0, True)
                        iTotXactions += xNullFunctions.iNull(drChild("TransactionCount"), 0, True)

                    Next

                    'skipping zero balances WAS REMOVED NOW WE SIMPLY shows accounts that have transactions.
                    If iTotXactions <= 0 Then
                        Continue For
                    End If

                    ' With splitting on, the RE account's RE and YTD balances both go into the
                    ' grand total and into the matching liabilities column. No account line is
                    ' made for it, so it shows up only in the RE rows of the page.
                    If xNullFunctions.iNull(dr("AccountID"), 0, True) = mOperatingREGLAccountID And blnSplitOutRE Then
                        mOperatingRENetIncome += tmpYTDBalance
                        mOperatingRENetIncome += tmpREBalance
                        'Last, lets find the Cost Center just created (asset or liability) so we can set the Current Net Income
                        For Each ccPrim As CostCenter In mLiabilities.CostCenters
                            ' The first liabilities column with a matching ID takes the amount. If
                            ' none matches, only the grand total changes.
                            If ccPrim.CostCenterID = xNullFunctions.iNull(dr("CostCenterID"), 0, True) Then
                                ccPrim.OperatingRENetIncome += (tmpREBalance + tmpYTDBalance)
                                Exit For
                            End If
                        Next
                        Continue For
                    End If
                    ' Handled the same way as the operating RE account, but feeding the reserve
                    ' totals.
                    If xNullFunctions.iNull(dr("AccountID"), 0, True) = mReserveREGLAccountID And blnSplitOutRE Then
                        mReserveRENetIncome += tmpYTDBalance
                        mReserveRENetIncome += tmpREBalance
                        'Last, lets find the Cost Center just created (asset or liability) so we can set the Current Net Income
                        For Each ccPrim As CostCenter In mLiabilities.CostCenters
                            If ccPrim.CostCenterID = xNullFunctions.iNull(dr("CostCenterID"), 0, True) Then
                                ccPrim.ReserveRENetIncome += (tmpREBalance + tmpYTDBalance)
                                Exit For
                            End If
                        Next
                        Continue For
                    End If

                    'Check cost center primary list to find the Cost Center (if exists that this account is associated with)
                    If IsBalanceSheetItem(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                        Dim ccPrim As CCPrimaryType = Nothing
                        'BalanceSheet Items
                        'create an account type (based on category)
                        If IsAsset(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                            ccPrim = mAssets
                        Else
                            ccPrim = mLiabilities
                        End If
                        ' The category handling receives the row here, before its account line is
                        ' placed in a cost center.
                        ccPrim.GetCategory(dr)

                        Dim catCostCenter As CostCenter = Nothing

                        'Next, get the cost center so we can store this category object inside of it
                        If Not ccPrim Is Nothing Then
                            For Each tmpCCPrim As CostCenter In ccPrim.CostCenters
                                If tmpCCPrim.CostCenterID = xNullFunctions.iNull(dr("CostCenterID"), 0, True) Then
                                    catCostCenter = tmpCCPrim
                                    Exit For
                                End If
                            Next
                        End If

                        'Now that we have the Cost Center and the proper Category in it, lets create the Account
                        Dim newAccount As CCAccount = Nothing
                        If Not catCostCenter Is Nothing Then
                            ' The line's total is RE plus YTD, so the example above gives 140.
                            newAccount = CreateCCChildAccount(dr, tmpREBalance + tmpYTDBalance, bShowAccountNumber)

                            catCostCenter.ChildAccounts.Add(newAccount)
                        End If
                        ' Reached for an RE account only when splitting is off. A later cost
                        ' center holding the same account overwrites this, but the fold copies
                        ' only the ID, name and number, which are the same for each copy.
                        If xNullFunctions.iNull(dr("AccountID"), 0, True) = mOperatingREGLAccountID Then
                            OperatingRECCAccount = newAccount
                        End If
                        If xNullFunctions.iNull(dr("AccountID"), 0, True) = mReserveREGLAccountID Then
                            ReserveRECCAccount = newAccount
                        End If
                    Else
                        'Income Statement Items
                        'Lets find right Cost Center this belongs to, and then set its NetIncomeTotal
                        Dim tmpCCLiabilities As CostCenter = Nothing
                        If Not mLiabilities Is Nothing Then
                            For Each ccPrim As CostCenter In mLiabilities.CostCenters
                                If ccPrim.CostCenterID = xNullFunctions.iNull(dr("CostCenterID"), 0, True) Then
                                    tmpCCLiabilities = ccPrim
                                    Exit For
                                End If
                            Next
                        End If

                        If Not tmpCCLiabilities Is Nothing Then
                            ' An AccountType that matches none of the four helpers adds nothing to
                            ' any total.
                            If IsIncome(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                                tmpCCLiabilities.OperatingNetIncome += tmpYTDBalance
                                tmpCCLiabilities.OperatingRENetIncome += tmpREBalance
                                mOperatingNetIncome += tmpYTDBalance
                                mOperatingRENetIncome += tmpREBalance
                            ElseIf IsExpense(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                                tmpCCLiabilities.OperatingNetIncome += tmpYTDBalance
                                tmpCCLiabilities.OperatingRENetIncome += tmpREBalance
                                mOperatingNetIncome += tmpYTDBalance
                                mOperatingRENetIncome += tmpREBalance
                            ElseIf IsReserveIncome(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                                tmpCCLiabilities.ReserveNetIncome += tmpYTDBalance
                                tmpCCLiabilities.ReserveRENetIncome += tmpREBalance
                                mReserveNetIncome += tmpYTDBalance
                                mReserveRENetIncome += tmpREBalance
                            ElseIf IsReserveExpense(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                                tmpCCLiabilities.ReserveNetIncome += tmpYTDBalance
                                tmpCCLiabilities.ReserveRENetIncome += tmpREBalance
                                mReserveNetIncome += tmpYTDBalance
                                mReserveRENetIncome += tmpREBalance
                            End If
                        End If
                    End If
                End If
            Next
            ' With splitting off, each column's RE income is moved into that column's RE account
            ' line, so the RE rows have nothing left to show. Example: column RE income 300 and an
            ' RE line of 1000 give a line of 1300, a column RE of 0, and a grand RE total that is
            ' 300 lower.
            If blnSplitOutRE = False Then
                'if user is not splitting out the RE accounts then we need to add the parent accountIDs to the list and delete the child accounts.
                'we also need to make sure the cost center is here.
                Dim bOperating As Boolean = False
                ' The fold runs only if some cost center produced an RE account line to use as a
                ' template.
                If Not OperatingRECCAccount Is Nothing Then
                    For Each CCC As CostCenter In mLiabilities.CostCenters
                        bOperating = False
                        For Each cca As CCAccount In CCC.ChildAccounts
                            If cca.AccountID = mOperatingREGLAccountID Then
                                ' Subtracting from the grand total keeps the Liabilities and
                                ' Equity Total from counting the same amount once in the lines and
                                ' again in the RE total.
                                cca.Total += CCC.OperatingRENetIncome
                                mOperatingRENetIncome -= CCC.OperatingRENetIncome
                                CCC.OperatingRENetIncome = 0D
                                bOperating = True
                                Exit For
                            End If
                        Next
                        ' A column that has no RE line gets a new one carrying the template's ID,
                        ' name and number. It is built with False where CreateCCChildAccount
                        ' passes bShowAccountNumber, and it is added even when the amount is 0.
                        If Not bOperating Then
                            Dim CAC As New CCAccount(False)
                            CAC.AccountID = OperatingRECCAccount.AccountID
                            CAC.AccountName = OperatingRECCAccount.AccountName
                            CAC.AccountNumber = OperatingRECCAccount.AccountNumber
                            CAC.Total = CCC.OperatingRENetIncome
                            mOperatingRENetIncome -= CCC.OperatingRENetIncome
                            CCC.OperatingRENetIncome = 0D
                            CCC.ChildAccounts.Add(CAC)
                        End If

                    Next
                End If
                ' bOperating is reused as the found flag for the reserve pass.
                bOperating = False
                If Not ReserveRECCAccount Is Nothing Then
                    For Each CCC As CostCenter In mLiabilities.CostCenters
                        bOperating = False
                        For Each cca As CCAccount In CCC.ChildAccounts
                            If cca.AccountID = mReserveREGLAccountID Then
                                cca.Total += CCC.ReserveRENetIncome
                                mReserveRENetIncome -= CCC.ReserveRENetIncome
                                CCC.ReserveRENetIncome = 0D
                                bOperating = True
                                Exit For
                            End If
                        Next
                        If Not bOperating Then
                            Dim CAC As New CCAccount(False)
                            CAC.AccountID = ReserveRECCAccount.AccountID
                            CAC.AccountName = ReserveRECCAccount.AccountName
                            CAC.AccountNumber = ReserveRECCAccount.AccountNumber
                            CAC.Total = CCC.ReserveRENetIncome
                            mReserveRENetIncome -= CCC.ReserveRENetIncome
                            CCC.ReserveRENetIncome = 0D
                            CCC.ChildAccounts.Add(CAC)
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' The trees may be only partly built at this point; RunReport stops on False, so
            ' RunHTMLReport is never reached.
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Builds one report line. totBalance is the combined RE and YTD amount. Any exception while
    ''' reading the row is passed on to the caller.
    ''' </summary>
    Private Function CreateCCChildAccount(ByVal dr As DataRow, ByVal totBalance As Decimal, ByVal bShowAccountNumber As Boolean) As CCAccount
        Try
            Dim newAccount As New CCAccount(bShowAccountNumber)
            newAccount.AccountID = xNullFunctions.iNull(dr("AccountID"), 0, True)
            newAccount.AccountName = xNullFunctions.sNull(dr("AccountName"), 0, True)
            newAccount.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"), 0, True)
            newAccount.CostCenterID = xNullFunctions.iNull(dr("CostCenterID"), 0, True)
            ' RunPrimaryObj compares this value with each category's CategoryID when it decides
            ' whether a category has anything to show.
            newAccount.CategoryID = xNullFunctions.iNull(dr("AcctCategoryID"), 0, True)
            newAccount.Total = totBalance
            Return newAccount
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Renders mAssets and mLiabilities into mHTML. The layout is styled when a definition is
    ''' present and default when it is not. Build errors become erMsg and False.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Report Execution", True)
        Dim iCCCount As Integer
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            ' The inner Catch handles errors raised while building the page, so the outer Catch
            ' logs and rethrows only what gets past it.
            Try
                'need to know how many cost centers we have so we can set the width of the column 1s
                Dim totColumnCount As Integer
                ' The asset and liability column lists hold the same IDs, so this count serves
                ' both sections.
                iCCCount = mAssets.CostCenters.Count

                If Not mURD Is Nothing Then
                    mURD.SortColumns()
                    Dim totalURD As UserReportDefinition.URDCol = Nothing
                    Dim catURD As UserReportDefinition.URDCol = Nothing
                    Dim accountURD As UserReportDefinition.URDCol = Nothing

                    ' If the definition has several columns of one type, the last one wins. If it
                    ' has none of a type, that variable stays Nothing, its first use throws, and
                    ' the inner Catch returns False.
                    For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                        Select Case urdc.ColumnType
                            Case UserReportDefinition.ColumnTypes.BalShtAccountBalances
                                accountURD = urdc
                            Case UserReportDefinition.ColumnTypes.BalShtCategories
                                catURD = urdc
                            Case UserReportDefinition.ColumnTypes.BalShtSectionTotal
                                totalURD = urdc
                        End Select
                    Next

                    'create HTML here
                    Dim HTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    HTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    HTML.Append("<head><title>")
                    ' The title, client name and cost center names are all HTML-encoded before
                    ' output. The period end uses the current culture's short date format.
                    HTML.Append(WebUtility.HtmlEncode(ReportTitle))
                    HTML.Append("</title>")
                    ' fPrint hides the elements with ids lPrint and lClose, calls window.print,
                    ' and then shows them again.
                    HTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                    HTML.Append("function fPrint()")
                    HTML.Append("{")
                    HTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                    HTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
                    HTML.Append(" window.print();")
                    HTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
                    HTML.Append(" document.all.lClose.style.visibility = ""visible"";")
                    HTML.Append("}")
                    HTML.Append("</script> </head><body>")

                    ' In the styled layout, the stylesheet comes from the definition through
                    ' Functions.BuildStyleSection.
                    HTML.Append(Functions.BuildStyleSection(mURD, False, 0))

                    HTML.Append("<table width = ""100%"" border = ""0"">")
                    HTML.Append(vbCrLf)
                    HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")

                    ' Here the span is the number of definition columns plus the number of cost
                    ' centers; each header row stretches across it.
                    totColumnCount = mURD.URDColumns1.Count + mAssets.CostCenters.Count
                    HTML.Append("<thead>")
                    HTML.Append("<tr><td colspan=""" & totColumnCount.ToString & """ class=""header"">")
                    HTML.Append(WebUtility.HtmlEncode(ClientName))
                    HTML.Append("</td></tr>")
                    HTML.Append("<tr><td colspan=""" & totColumnCount.ToString & """ class=""header"">")
                    HTML.Append(WebUtility.HtmlEncode(ReportTitle))
                    HTML.Append("</td></tr>")
                    HTML.Append("<tr><td colspan=""" & totColumnCount.ToString & """ class=""header"">")
                    HTML.Append(mdPeriodEnd.ToShortDateString)
                    HTML.Append("</td></tr>")

                    'set the column 1 width
                    Dim strStdColWidth As String = """" & Int(((10 - totColumnCount + 1) * 10)).ToString & "%"""""
                    Dim Col1Width As String = """10%"""

                    HTML.Append("<tr><td colspan=""" & totColumnCount.ToString & """ >&nbsp;</td></tr>")
                    HTML.Append("<tr>")
                    ' The header row has a blank label cell, one cell per cost center and a Total
                    ' cell, all styled with the section-total column's class and alignment.
                    HTML.Append("<td align=""left"" width=" & strStdColWidth & " class=""" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>&nbsp;</td>") 'blank
                    For Each ccPrim As CostCenter In mAssets.CostCenters
                        HTML.Append("<th width=" & Col1Width & " class=""" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>" & WebUtility.HtmlEncode(ccPrim.CostCenterName) & "</th>")
                    Next
                    HTML.Append("<th width=" & Col1Width & " class=""" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>Total</th>")
                    HTML.Append("</tr>")
                    HTML.Append("</thead>")

                    ' RunPrimaryObj declares standardColWid before Col1Width, so this call's "10%"
                    ' arrives as standardColWid, used for amount cells, and the computed width
                    ' arrives as Col1Width, used for the label cell.
                    If Not RunPrimaryObj(mAssets, iCCCount, HTML, Col1Width, strStdColWidth, totColumnCount, False, erMsg, totalURD, catURD, accountURD) Then
                        Return False
                    End If
                    HTML.Append("<tr>")
                    HTML.Append("<td class=""" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>Assets Total</td>")
                    ' Only columns that have at least one account line add to the Assets Total and
                    ' show an amount. Assets are shown with their stored sign.
                    Dim dTotal As Decimal = 0D
                    For Each ccPrim As CostCenter In mAssets.CostCenters
                        HTML.Append("<td class=""amounttotal" & totalURD.ColumnType.ToString & """>")

                        If ccPrim.ChildAccounts.Count > 0 Then
                            HTML.Append(CurrencyHelper.IFormatCurrency(ccPrim.CostCenterTotal, mUseCondensedCurrencyFormatting))
                            dTotal += ccPrim.CostCenterTotal
                        End If
                    Next
                    HTML.Append("</td>")
                    HTML.Append("<td class=""amounttotal" & totalURD.ColumnType.ToString & """>")
                    HTML.Append(CurrencyHelper.IFormatCurrency(dTotal, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append("</tr>")

                    HTML.Append("<tr><td>&nbsp;</td></tr>")
                    HTML.Append("<tr><td>&nbsp;</td></tr>")
                    ' debitPositive True negates every amount in the liabilities section, so a
                    ' stored -300 is shown as 300.
                    If Not RunPrimaryObj(mLiabilities, iCCCount, HTML, Col1Width, strStdColWidth, totColumnCount, True, erMsg, totalURD, catURD, accountURD) Then
                        Return False
                    End If

                    ' RE rows appear only when splitting is on. When it is off, the fold has
                    ' already moved these amounts into account lines. SplitREByEquityReserve
                    ' chooses between separate operating and reserve rows and a single combined
                    ' row.
                    If mURD.SplitOutREAccount Then
                        If mURD.SplitREByEquityReserve Then
                            HTML.Append("<tr><td class=""" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>Operating " & WebUtility.HtmlEncode(mRELabel) & "</td>")
                            For Each ccPrim As CostCenter In mLiabilities.CostCenters
                                HTML.Append("<td class=""amounttotal" & totalURD.ColumnType.ToString & """>")
                                ' A stored RE of -1200 is shown as 1200, matching the liabilities
                                ' section's signs.
                                HTML.Append(CurrencyHelper.IFormatCurrency(ccPrim.OperatingRENetIncome * -1D, mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                            Next
                            HTML.Append("<td class=""amounttotal" & totalURD.ColumnType.ToString & """>")
                            HTML.Append(CurrencyHelper.IFormatCurrency(mOperatingRENetIncome * -1D, mUseCondensedCurrencyFormatting))
                            HTML.Append("</td>")
                            HTML.Append("</tr>")
                            HTML.Append("<tr><td class=""" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>Reserve " & WebUtility.HtmlEncode(mRELabel) & "</td>")
                            For Each ccPrim As CostCenter In mLiabilities.CostCenters
                                HTML.Append("<td class=""amounttotal" & totalURD.ColumnType.ToString & """>")
                                HTML.Append(CurrencyHelper.IFormatCurrency(ccPrim.ReserveRENetIncome * -1D, mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                            Next
                            HTML.Append("<td class=""amounttotal" & totalURD.ColumnType.ToString & """>")
                            HTML.Append(CurrencyHelper.IFormatCurrency(mReserveRENetIncome * -1D, mUseCondensedCurrencyFormatting))
                            HTML.Append("</td>")
                            HTML.Append("</tr>")
                            HTML.Append("<tr><td>&nbsp;</td></tr>")
                        Else
                            HTML.Append("<tr><td class=""" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>" & WebUtility.HtmlEncode(mRELabel) & "</td>")
                            For Each ccPrim As CostCenter In mLiabilities.CostCenters
                                HTML.Append("<td class=""amounttotal" & totalURD.ColumnType.ToString & """>")
                                HTML.Append(CurrencyHelper.IFormatCurrency(ccPrim.TotalRENetIncome * -1D, mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                            Next
                            HTML.Append("<td class=""amounttotal" & totalURD.ColumnType.ToString & """>")
                            HTML.Append(CurrencyHelper.IFormatCurrency((mOperatingRENetIncome + mReserveRENetIncome) * -1D, mUseCondensedCurrencyFormatting))
                            HTML.Append("</td>")
                            HTML.Append("</tr>")
                            HTML.Append("<tr><td>&nbsp;</td></tr>")
                        End If
                    End If

                    ' Net income rows always appear. SplitREByEquityReserve decides whether
                    ' operating and reserve get separate rows or share one total.
                    If mURD.SplitREByEquityReserve Then

                        HTML.Append("<tr><td class=""" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>Operating " & WebUtility.HtmlEncode(mNetIncomeLabel) & "</td>")
                        For Each ccPrim As CostCenter In mLiabilities.CostCenters
                            HTML.Append("<td class=""amounttotal" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>")
                            HTML.Append(CurrencyHelper.IFormatCurrency(ccPrim.OperatingNetIncome * -1D, mUseCondensedCurrencyFormatting))
                            HTML.Append("</td>")
                        Next
                        HTML.Append("<td class=""amounttotal" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency(mOperatingNetIncome * -1D, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append("</tr>")

                        HTML.Append("<tr><td class=""" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>Reserve " & WebUtility.HtmlEncode(mNetIncomeLabel) & "</td>")
                        For Each ccPrim As CostCenter In mLiabilities.CostCenters
                            HTML.Append("<td class=""amounttotal" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>")
                            HTML.Append(CurrencyHelper.IFormatCurrency(ccPrim.ReserveNetIncome * -1D, mUseCondensedCurrencyFormatting))
                            HTML.Append("</td>")
                        Next
                        HTML.Append("<td class=""amounttotal" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency(mReserveNetIncome * -1D, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append("</tr>")
                        HTML.Append("<tr><td>&nbsp;</td></tr>")
                    Else
                        HTML.Append("<tr><td class=""" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>" & WebUtility.HtmlEncode(mNetIncomeLabel) & "</td>")
                        For Each ccPrim As CostCenter In mLiabilities.CostCenters
                            HTML.Append("<td class=""amounttotal" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>")
                            HTML.Append(CurrencyHelper.IFormatCurrency(ccPrim.TotalNetIncome * -1D, mUseCondensedCurrencyFormatting))
                            HTML.Append("</td>")
                        Next
                        HTML.Append("<td class=""amounttotal" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency((mOperatingNetIncome + mReserveNetIncome) * -1D, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append("</tr>")
                        HTML.Append("<tr><td>&nbsp;</td></tr>")
                    End If

                    ' Each column's total is its section total plus its net income plus its RE,
                    ' negated. Example: -5000, -800 and -1200 are shown as 7000.
                    HTML.Append("<tr>")
                    HTML.Append("<td class=""" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>Liabilities and Equity Total</td>")
                    Dim dLiabilityTotal As Decimal = 0D
                    Dim dLiabilityAcctionTotal As Decimal = 0D
                    Dim dLiabilityNetIncomeTotal As Decimal = 0D
                    Dim dLiabilityRENetIncomeTotal As Decimal = 0D
                    For Each ccPrim As CostCenter In mLiabilities.CostCenters
                        HTML.Append("<td class=""amounttotal" & totalURD.ColumnType.ToString & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency((ccPrim.CostCenterTotal + ccPrim.TotalNetIncome + ccPrim.TotalRENetIncome) * -1D, mUseCondensedCurrencyFormatting))
                        dLiabilityTotal += ccPrim.CostCenterTotal + ccPrim.TotalNetIncome + ccPrim.TotalRENetIncome
                        dLiabilityAcctionTotal += ccPrim.CostCenterTotal
                        dLiabilityNetIncomeTotal += ccPrim.TotalNetIncome
                        dLiabilityRENetIncomeTotal += ccPrim.TotalRENetIncome
                    Next
                    CurrencyHelper.IFormatCurrency((mLiabilities.Total + mOperatingNetIncome + mOperatingRENetIncome + mReserveNetIncome + mReserveRENetIncome) * -1D, mUseCondensedCurrencyFormatting)
                    HTML.Append("</td>")
                    HTML.Append("<td class=""amounttotal" & totalURD.ColumnType.ToString & """>")
                    ' The grand total combines mLiabilities.Total with the four grand totals. The
                    ' fold has already taken out of the RE totals exactly what it added to the
                    ' account lines.
                    HTML.Append(CurrencyHelper.IFormatCurrency((mLiabilities.Total + mOperatingNetIncome + mOperatingRENetIncome + mReserveNetIncome + mReserveRENetIncome) * -1D, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append("</tr>")

                    HTML.Append("<tr><td>&nbsp;</td></tr>")
                    HTML.Append("<tr><td>&nbsp;</td></tr>")
                    HTML.Append("</td></tr></table>")

                    HTML.Append("</td></tr></table>")

                    HTML.Append(vbCrLf)
                    HTML.Append("</body></html>")
                    ' The finished page is kept in mHTML; RunHTMLReport itself returns only
                    ' success or failure.
                    mHTML = HTML.ToString
                Else
                    'create HTML here
                    Dim HTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    HTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    HTML.Append("<head><title>")
                    HTML.Append("Balance Sheet")
                    HTML.Append("</title>")
                    HTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                    HTML.Append("function fPrint()")
                    HTML.Append("{")
                    HTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                    HTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
                    HTML.Append(" window.print();")
                    HTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
                    HTML.Append(" document.all.lClose.style.visibility = ""visible"";")
                    HTML.Append("}")
                    HTML.Append("</script></head><body>")

                    HTML.Append("<style type=""text/css"">")
                    HTML.Append(vbCrLf)
                    HTML.Append("table.headerStyle {")
                    HTML.Append(vbCrLf)
                    HTML.Append("background-color: white;")
                    HTML.Append(vbCrLf)
                    HTML.Append("}")
                    HTML.Append(vbCrLf)
                    HTML.Append("table.headerStyle th {")
                    HTML.Append(vbCrLf)
                    HTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    HTML.Append("}")
                    HTML.Append(vbCrLf)
                    HTML.Append("table.headerStyle td {")
                    HTML.Append(vbCrLf)
                    HTML.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
                    HTML.Append("}")
                    HTML.Append(vbCrLf)
                    HTML.Append("table.bodyStyle {")
                    HTML.Append(vbCrLf)
                    HTML.Append("font-family: Arial;font-size:8pt;")
                    HTML.Append("background-color: white;")
                    HTML.Append(vbCrLf)
                    HTML.Append("}")
                    HTML.Append(vbCrLf)
                    HTML.Append("table.bodyStyle th {")
                    HTML.Append(vbCrLf)
                    HTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:right;")
                    HTML.Append("border-style:groove;")
                    HTML.Append(vbCrLf)
                    HTML.Append("border-bottom-width:1px;")
                    HTML.Append(vbCrLf)
                    HTML.Append("border-top-width:0px;")
                    HTML.Append(vbCrLf)
                    HTML.Append("border-right-width:0px;")
                    HTML.Append(vbCrLf)
                    HTML.Append("border-left-width:0px;}")
                    HTML.Append(vbCrLf)
                    HTML.Append("}")
                    HTML.Append(vbCrLf)
                    HTML.Append("table.bodyStyle td {")
                    HTML.Append(vbCrLf)
                    HTML.Append("font-family: Arial;font-size:8pt;")
                    ' mso-number-format:\@ marks cells as text, so a spreadsheet that opens this
                    ' HTML keeps the formatted amounts as they are.
                    HTML.Append("mso-number-format:\@;")
                    HTML.Append(vbCrLf)
                    HTML.Append("}")
                    HTML.Append(vbCrLf)
                    HTML.Append("table.bodyStyle td.header {")
                    HTML.Append(vbCrLf)
                    HTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    HTML.Append("}")
                    HTML.Append(vbCrLf)
                    HTML.Append("table.bodyStyle tf {")
                    HTML.Append(vbCrLf)
                    HTML.Append("font-family: Arial;font-size:8pt; font-color:red;")
                    HTML.Append("}")
                    HTML.Append(vbCrLf)
                    HTML.Append("table.bodyStyle td.total {")
                    HTML.Append(vbCrLf)
                    HTML.Append("font-family: Arial;font-size:8pt;")
                    HTML.Append("border-style:groove;")
                    HTML.Append(vbCrLf)
                    HTML.Append("border-bottom-width:0px;")
                    HTML.Append(vbCrLf)
                    HTML.Append("border-top-width:1px;")
                    HTML.Append(vbCrLf)
                    HTML.Append("border-right-width:0px;")
                    HTML.Append(vbCrLf)
                    HTML.Append("border-left-width:0px;}")
                    HTML.Append(vbCrLf)
                    HTML.Append("cellpadding:0;cellspacing:0;}")
                    ' Inside @media print, thead is shown as a table header group, so the client,
                    ' title and column headers repeat on every printed page.
                    HTML.Append("@media print {")
                    HTML.Append("thead {display: table-header-group;}")
                    HTML.Append("}")
                    HTML.Append(vbCrLf)
                    HTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    HTML.Append("</style>")
                    HTML.Append(vbCrLf)

                    HTML.Append("<table width = ""100%"" border = ""0"">")
                    HTML.Append(vbCrLf)
                    HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")

                    ' Label column, one column per cost center, then Total. Three cost centers
                    ' give 5. A single cost center gives 2, because its one amount column takes
                    ' the place of the Total column.
                    totColumnCount = 2 + mAssets.CostCenters.Count
                    If mAssets.CostCenters.Count = 1 Then totColumnCount -= 1


                    HTML.Append("<thead>")
                    HTML.Append("<tr><td colspan=""" & totColumnCount.ToString & """ class=""header"">")
                    HTML.Append(WebUtility.HtmlEncode(ClientName))
                    HTML.Append("</td></tr>")
                    HTML.Append("<tr><td colspan=""" & totColumnCount.ToString & """ class=""header"">")
                    HTML.Append(WebUtility.HtmlEncode(ReportTitle))
                    HTML.Append("</td></tr>")
                    HTML.Append("<tr><td colspan=""" & totColumnCount.ToString & """ class=""header"">")
                    HTML.Append(mdPeriodEnd.ToShortDateString)
                    HTML.Append("</td></tr>")

                    'set the column 1 width
                    Dim strStdColWidth As String = """" & Int(((10 - totColumnCount + 1) * 10)).ToString & "%"""""
                    Dim Col1Width As String = """10%"""

                    HTML.Append("<tr><td colspan=""" & totColumnCount.ToString & """ >&nbsp;</td></tr>")
                    HTML.Append("<tr>")
                    HTML.Append("<td align=""left"" width=" & strStdColWidth & ">&nbsp;</td>")

                    If iCCCount > 1 Then
                        For Each ccPrim As CostCenter In mAssets.CostCenters
                            HTML.Append("<th width=" & Col1Width & ">" & WebUtility.HtmlEncode(ccPrim.CostCenterName) & "</th>")
                        Next
                    End If

                    ' With one cost center, the only amount column is headed with that cost
                    ' center's name instead of Total.
                    If iCCCount = 1 Then
                        HTML.Append("<th width=" & Col1Width & ">" & WebUtility.HtmlEncode(DirectCast(mAssets.CostCenters(0), CostCenter).CostCenterName) & "</th>")
                    Else
                        HTML.Append("<th width=" & Col1Width & ">Total</th>")
                    End If
                    HTML.Append("</tr>")
                    HTML.Append("</thead>")

                    ' The width arguments are passed in the same order as in the styled call, so
                    ' the same swap of roles applies here.
                    If Not RunPrimaryObj(mAssets, iCCCount, HTML, Col1Width, strStdColWidth, totColumnCount, False, erMsg) Then
                        Return False
                    End If
                    HTML.Append("<tr>")
                    HTML.Append("<td style=""font-style:italic;"">Assets Total</td>")
                    Dim dTotal As Decimal = 0D
                    ' With a single cost center no per-column cells are written, but dTotal still
                    ' adds up and fills the one amount column.
                    For Each ccPrim As CostCenter In mAssets.CostCenters
                        If iCCCount > 1 Then
                            HTML.Append("<td align=""right"">")
                        End If

                        If ccPrim.ChildAccounts.Count > 0 Then
                            If iCCCount > 1 Then
                                HTML.Append(CurrencyHelper.IFormatCurrency(ccPrim.CostCenterTotal, mUseCondensedCurrencyFormatting))
                            End If
                            dTotal += ccPrim.CostCenterTotal
                        End If
                    Next
                    If iCCCount > 1 Then HTML.Append("</td>")
                    HTML.Append("<td align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(dTotal, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append("</tr>")

                    HTML.Append("<tr><td>&nbsp;</td></tr>")
                    HTML.Append("<tr><td>&nbsp;</td></tr>")
                    If Not RunPrimaryObj(mLiabilities, iCCCount, HTML, Col1Width, strStdColWidth, totColumnCount, True, erMsg) Then
                        Return False
                    End If

                    ' The default layout always shows one combined RE row. Because splitting is on
                    ' without a definition, this row carries the RE account balances together with
                    ' the RE-period income.
                    HTML.Append("<tr><td><u>" & WebUtility.HtmlEncode(mRELabel) & "</u></td>")
                    If iCCCount > 1 Then
                        For Each ccPrim As CostCenter In mLiabilities.CostCenters
                            HTML.Append("<td align=""right"">")
                            HTML.Append(CurrencyHelper.IFormatCurrency(ccPrim.TotalRENetIncome * -1D, mUseCondensedCurrencyFormatting))
                            HTML.Append("</td>")
                        Next
                    End If
                    HTML.Append("<td align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency((mOperatingRENetIncome + mReserveRENetIncome) * -1D, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append("</tr>")

                    HTML.Append("<tr><td>&nbsp;</td></tr>")
                    ' One combined net income row, with operating and reserve added together and
                    ' the result negated.
                    HTML.Append("<tr><td><u>" & WebUtility.HtmlEncode(mNetIncomeLabel) & "</u></td>")
                    If iCCCount > 1 Then
                        For Each ccPrim As CostCenter In mLiabilities.CostCenters
                            HTML.Append("<td align=""right"">")
                            HTML.Append(CurrencyHelper.IFormatCurrency(ccPrim.TotalNetIncome * -1D, mUseCondensedCurrencyFormatting))
                            HTML.Append("</td>")
                        Next
                    End If
                    Dim netincome As Decimal = 0D
                    Try
                        'add the income statement here
                        netincome += mAssets.Total
                    Catch ex As Exception
                    End Try
                    Try
                        netincome += mLiabilities.Total
                    Catch ex As Exception
                    End Try

                    HTML.Append("<td align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency((mOperatingNetIncome + mReserveNetIncome) * -1D, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append("</tr>")
                    HTML.Append("<tr><td>&nbsp;</td></tr>")
                    HTML.Append("<tr>")
                    ' Uses the same per-column and grand-total formulas as the styled layout, with
                    ' per-column cells written only when there is more than one cost center.
                    HTML.Append("<td style=""font-style:italic;"">Liabilities and Equity Total</td>")
                    Dim dLiabilityTotal As Decimal = 0D
                    Dim dLiabilityAcctionTotal As Decimal = 0D
                    Dim dLiabilityNetIncomeTotal As Decimal = 0D
                    Dim dLiabilityRENetIncomeTotal As Decimal = 0D
                    For Each ccPrim As CostCenter In mLiabilities.CostCenters
                        If iCCCount > 1 Then
                            HTML.Append("<td align=""right"">")
                        End If
                        If iCCCount > 1 Then
                            HTML.Append(CurrencyHelper.IFormatCurrency((ccPrim.CostCenterTotal + ccPrim.TotalNetIncome + ccPrim.TotalRENetIncome) * -1D, mUseCondensedCurrencyFormatting))
                        End If
                        dLiabilityTotal += ccPrim.CostCenterTotal + ccPrim.TotalNetIncome + ccPrim.TotalRENetIncome
                        dLiabilityAcctionTotal += ccPrim.CostCenterTotal
                        dLiabilityNetIncomeTotal += ccPrim.TotalNetIncome
                        dLiabilityRENetIncomeTotal += ccPrim.TotalRENetIncome

                    Next
                    CurrencyHelper.IFormatCurrency((mLiabilities.Total + mOperatingNetIncome + mOperatingRENetIncome + mReserveNetIncome + mReserveRENetIncome) * -1D, mUseCondensedCurrencyFormatting)
                    HTML.Append("</td>")

                    HTML.Append("<td align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency((mLiabilities.Total + mOperatingNetIncome + mOperatingRENetIncome + mReserveNetIncome + mReserveRENetIncome) * -1D, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append("</tr>")

                    HTML.Append("<tr><td>&nbsp;</td></tr>")
                    HTML.Append("<tr><td>&nbsp;</td></tr>")


                    HTML.Append("</td></tr></table>")

                    HTML.Append("</td></tr></table>")

                    HTML.Append(vbCrLf)
                    HTML.Append("</body></html>")
                    mHTML = HTML.ToString
                End If
            Catch ex As Exception
                ' Any build error, including a definition column that is Nothing, ends up here as
                ' erMsg and a False result.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, timer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
    ''' <summary>
    ''' Writes one section: a heading, then for each category that has values, its account lines and
    ''' a category total row. debitPositive negates the displayed amounts. The three optional URD
    ''' columns must be supplied whenever mURD is set.
    ''' </summary>
    Private Function RunPrimaryObj(ByRef PrimObj As CCPrimaryType, ByVal cccount As Integer, ByRef HTML As System.Text.StringBuilder, ByVal standardColWid As String, ByVal Col1Width As String, ByVal totColumnCount As Integer, ByVal debitPositive As Boolean, ByRef erMsg As String, Optional ByVal totalURD As UserReportDefinition.URDCol = Nothing, Optional ByVal catURD As UserReportDefinition.URDCol = Nothing, Optional ByVal AccountBalURD As UserReportDefinition.URDCol = Nothing) As Boolean
        Try
            If Not mURD Is Nothing Then
                HTML.Append("<tr>")
                HTML.Append("<td align=""left"" width=" & Col1Width & " class=""" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>" & WebUtility.HtmlEncode(PrimObj.Name) & "</td>")
                ' The name is trimmed and lower-cased before comparing. Assets get an empty header
                ' row because their cost center names are already in thead; other sections repeat
                ' the cost center names and Total.
                If PrimObj.Name.Trim.ToLower = "assets" Then
                    'we need to add a blank line inbetween cost centers and the heading (Assets,Liabilities)

                    HTML.Append("<tr>")
                    HTML.Append("<td align=""left"" width=" & Col1Width & " class=""" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>&nbsp;</td>")
                    For Each ccPrim As CostCenter In PrimObj.CostCenters
                        HTML.Append("<th width=" & standardColWid & " class=""" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """></th>")
                    Next
                    HTML.Append("<th width=" & standardColWid & " class=""" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """></th>")
                    HTML.Append("</tr>")
                Else
                    HTML.Append("<tr>")
                    HTML.Append("<td align=""left"" width=" & Col1Width & " class=""" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>&nbsp;</td>")

                    For Each ccPrim As CostCenter In PrimObj.CostCenters
                        HTML.Append("<th width=" & standardColWid & " class=""" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>" & WebUtility.HtmlEncode(ccPrim.CostCenterName) & "</th>")
                    Next
                    HTML.Append("<th width=" & standardColWid & " class=""" & totalURD.ColumnType.ToString & """ align=""" & totalURD.TextAlign & """>Total</th>")

                    HTML.Append("</tr>")

                End If

                Dim dLiabilityTotal As Decimal = 0D

                'GET ALL CATEGORIES FROM PRIMARY OBJECT
                For Each lCat As CCCategory In PrimObj.Categories
                    Dim dCatTot As Decimal = 0D
                    'LOOP THROUGH COST CENTERS TO GET TOTALS
                    Dim bHasCatVals As Boolean = False
                    ' A category is shown if any column has a non-zero category total. Columns
                    ' whose GetCostCenterTotal is Nothing add nothing to that test.
                    For Each tcc As CostCenter In PrimObj.CostCenters
                        If Not lCat.GetCostCenterTotal(tcc) Is Nothing Then
                            dCatTot += lCat.GetCostCenterTotal(tcc).Total
                            If lCat.GetCostCenterTotal(tcc).Total <> 0 Then
                                bHasCatVals = True
                            End If
                            'we need to check the accounts
                            If Not bHasCatVals And lCat.CategoryID <> 0 Then
                                For Each cca As CCAccount In tcc.ChildAccounts
                                    If cca.CategoryID = lCat.CategoryID AndAlso cca.CalculatedTotal <> 0 Then
                                        bHasCatVals = True
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Next

                    ' The category heading spans every column and uses the categories column's
                    ' class and alignment.
                    If bHasCatVals Then
                        'add category if something is in there
                        'add the Category Name
                        HTML.Append("<tr><th colspan=""" & totColumnCount.ToString & """ class=""" & catURD.ColumnType.ToString & """ align=""" & catURD.TextAlign & """>" & WebUtility.HtmlEncode(lCat.CategoryName) & "</th></tr>")
                        'Get all account types for this category
                        For Each lAcctType As CCAccountType In lCat.AccountTypes
                            'loop through cost centers
                            Dim accountTotal As Decimal = 0D
                            ' Adds the account's line totals column by column and stops at the
                            ' first non-zero running sum. So 0 and 250 show the line, and 100
                            ' followed by -100 also shows it, because the loop stops after the
                            ' 100.
                            If mURD.HideZeroBalances Then
                                For Each tcc As CostCenter In PrimObj.CostCenters
                                    For Each tcca As CCAccount In tcc.ChildAccounts
                                        If tcca.AccountID = lAcctType.AccountID Then
                                            accountTotal += tcca.Total
                                            Exit For
                                        End If
                                    Next
                                    If accountTotal <> 0 Then Exit For
                                Next
                            Else
                                ' When HideZeroBalances is off, a placeholder of 1 makes every
                                ' account line print.
                                accountTotal = 1
                            End If

                            Dim bAddLine As Boolean = False

                            If mURD.HideZeroBalances Then
                                If accountTotal <> 0 Then
                                    bAddLine = True
                                End If
                            Else
                                bAddLine = True
                            End If

                            If bAddLine Then
                                HTML.Append("<tr>")
                                HTML.Append("<td class=""" & AccountBalURD.ColumnType.ToString & """ align=""" & catURD.TextAlign & """>" & WebUtility.HtmlEncode(lAcctType.ToString) & "</td>")
                                Dim accbal As Decimal = 0D
                                ' Each column gets one cell. It shows the amount if the account is
                                ' there and non-zero, a non-breaking space if the amount is zero,
                                ' and stays empty if the account is absent.
                                For Each tcc As CostCenter In PrimObj.CostCenters
                                    HTML.Append("<td class=""Amount" & AccountBalURD.ColumnType.ToString & """ align=""" & AccountBalURD.TextAlign & """>")
                                    For Each tcca As CCAccount In tcc.ChildAccounts
                                        If tcca.AccountID = lAcctType.AccountID Then
                                            If tcca.Total <> 0 Then
                                                ' Example with liabilities: lines of -300 and -200
                                                ' are shown as 300 and 200, and the row total as
                                                ' 500.
                                                HTML.Append(CurrencyHelper.IFormatCurrency(IIf(debitPositive, tcca.Total * -1D, tcca.Total), mUseCondensedCurrencyFormatting))
                                            Else
                                                HTML.Append("&nbsp;")
                                            End If
                                            accbal += tcca.Total
                                            Exit For
                                        End If
                                    Next
                                    HTML.Append("</td>")
                                Next

                                HTML.Append("<td class=""Amount" & AccountBalURD.ColumnType.ToString & """ align=""" & AccountBalURD.TextAlign & """>")
                                HTML.Append(CurrencyHelper.IFormatCurrency(IIf(debitPositive, accbal * -1D, accbal), mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append("</tr>")
                            End If
                        Next


                        'Total the category
                        HTML.Append("<tr>")
                        ' Each column's category total comes from GetCostCenterTotal. A Nothing
                        ' result leaves that cell empty and adds nothing to the total.
                        HTML.Append("<td class=""" & catURD.ColumnType.ToString & """ align=""" & catURD.TextAlign & """>Total " & WebUtility.HtmlEncode(lCat.CategoryName) & "</td>")
                        Dim dLiabilityCatgoryTotal As Decimal = 0D
                        For Each tcc As CostCenter In PrimObj.CostCenters
                            HTML.Append("<td class=""amounttotal" & catURD.ColumnType.ToString & """>")
                            Dim lCCTotal As Decimal = 0D
                            Dim lCCTot As CCTotal
                            lCCTot = lCat.GetCostCenterTotal(tcc)
                            If Not lCCTot Is Nothing Then
                                lCCTotal = lCCTot.Total
                                HTML.Append(CurrencyHelper.IFormatCurrency(IIf(debitPositive, lCCTotal * -1D, lCCTotal), mUseCondensedCurrencyFormatting))
                                dLiabilityCatgoryTotal += lCCTotal
                            End If
                            HTML.Append("</td>")
                        Next
                        HTML.Append("<td class=""amounttotal" & catURD.ColumnType.ToString & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency(IIf(debitPositive, dLiabilityCatgoryTotal * -1D, dLiabilityCatgoryTotal), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append("</tr>")
                        HTML.Append("<tr><td>&nbsp;</td></tr>")
                    End If
                Next

            Else
                ' Default layout: the section name is bold, and the column headers are repeated
                ' for every section except assets.
                If PrimObj.Name.Trim.ToLower = "assets" Then
                    'we need to add a blank line inbetween cost centers and the heading (Assets,Liabilities)

                    HTML.Append("<tr>")
                    HTML.Append("<td align=""left"" width=" & Col1Width & "><b>" & WebUtility.HtmlEncode(PrimObj.Name) & "</b></td>")
                    If cccount > 1 Then
                        For Each ccPrim As CostCenter In PrimObj.CostCenters
                            HTML.Append("<td width=" & standardColWid & "></td>")
                        Next
                    End If
                    HTML.Append("<td width=" & standardColWid & "></td>")
                    HTML.Append("</tr>")
                Else
                    HTML.Append("<tr>")
                    HTML.Append("<td align=""left"" width=" & Col1Width & "><b>" & WebUtility.HtmlEncode(PrimObj.Name) & "</b></td>")
                    If cccount > 1 Then
                        For Each ccPrim As CostCenter In PrimObj.CostCenters
                            HTML.Append("<th width=" & standardColWid & ">" & WebUtility.HtmlEncode(ccPrim.CostCenterName) & "</th>")
                        Next
                    End If
                    ' With a single cost center, the heading always takes the first asset column's
                    ' name; the two sections share the same IDs and order.
                    If cccount = 1 Then
                        HTML.Append("<th width=" & standardColWid & ">" & WebUtility.HtmlEncode(DirectCast(mAssets.CostCenters(0), CostCenter).CostCenterName) & "</th>")
                    Else
                        HTML.Append("<th width=" & standardColWid & ">Total</th>")
                    End If

                    HTML.Append("</tr>")

                End If

                Dim dLiabilityTotal As Decimal = 0D

                'GET ALL CATEGORIES FROM PRIMARY OBJECT
                For Each lCat As CCCategory In PrimObj.Categories
                    Dim dCatTot As Decimal = 0D
                    'LOOP THROUGH COST CENTERS TO GET TOTALS
                    Dim bHasCatVals As Boolean = False
                    For Each tcc As CostCenter In PrimObj.CostCenters
                        If Not lCat.GetCostCenterTotal(tcc) Is Nothing Then
                            dCatTot += lCat.GetCostCenterTotal(tcc).Total
                            If lCat.GetCostCenterTotal(tcc).Total <> 0 Then
                                bHasCatVals = True
                            End If
                            'we need to check the accounts
                            If Not bHasCatVals And lCat.CategoryID <> 0 Then
                                For Each cca As CCAccount In tcc.ChildAccounts
                                    If cca.CategoryID = lCat.CategoryID AndAlso cca.CalculatedTotal <> 0 Then
                                        bHasCatVals = True
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Next
                    If bHasCatVals Then
                        'add category if something is in there
                        'add the Category Name
                        HTML.Append("<tr><td colspan=""" & totColumnCount.ToString & """><u>" & WebUtility.HtmlEncode(lCat.CategoryName) & "</u></td></tr>")
                        Dim bAcctHasVals As Boolean = False
                        'Get all account types for this category
                        For Each lAcctType As CCAccountType In lCat.AccountTypes
                            'loop through cost centers
                            bAcctHasVals = False
                            ' An account line appears only when some column has that account with
                            ' a non-zero Total. This layout has no HideZeroBalances option.
                            For Each tcc As CostCenter In PrimObj.CostCenters
                                For Each tcca As CCAccount In tcc.ChildAccounts
                                    If tcca.AccountID = lAcctType.AccountID AndAlso tcca.Total <> 0 Then
                                        bAcctHasVals = True
                                        Exit For
                                    End If
                                Next
                            Next
                            If bAcctHasVals Then
                                HTML.Append("<tr>")
                                HTML.Append("<td>" & WebUtility.HtmlEncode(lAcctType.ToString) & "</td>")
                                Dim accbal As Decimal = 0D
                                For Each tcc As CostCenter In PrimObj.CostCenters
                                    ' Per-column cells are written only when there is more than
                                    ' one cost center, but accbal always adds up, so the total
                                    ' column still holds the full amount.
                                    If cccount > 1 Then
                                        HTML.Append("<td align=""right"">")
                                    End If
                                    For Each tcca As CCAccount In tcc.ChildAccounts
                                        If tcca.AccountID = lAcctType.AccountID Then
                                            If tcca.Total <> 0 Then
                                                If cccount > 1 Then
                                                    HTML.Append(CurrencyHelper.IFormatCurrency(IIf(debitPositive, tcca.Total * -1D, tcca.Total), mUseCondensedCurrencyFormatting))
                                                End If
                                            Else
                                                If cccount > 1 Then
                                                    HTML.Append("&nbsp;")
                                                End If
                                            End If
                                            accbal += tcca.Total
                                            Exit For
                                        End If
                                    Next
                                    If cccount > 1 Then
                                        HTML.Append("</td>")
                                    End If
                                Next
                                HTML.Append("<td align=""right"">")
                                HTML.Append(CurrencyHelper.IFormatCurrency(IIf(debitPositive, accbal * -1D, accbal), mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append("</tr>")
                            End If

                        Next
                        'Total the category
                        HTML.Append("<tr>")
                        ' The category total row follows the same single-column rule as the
                        ' account lines.
                        HTML.Append("<td width=" & Col1Width & "><u>Total " & WebUtility.HtmlEncode(lCat.CategoryName) & "</u></td>")
                        Dim dLiabilityCatgoryTotal As Decimal = 0D
                        For Each tcc As CostCenter In PrimObj.CostCenters
                            If cccount > 1 Then
                                HTML.Append("<td class=""total"" align=""right"">")
                            End If
                            Dim lCCTotal As Decimal = 0D
                            Dim lCCTot As CCTotal
                            lCCTot = lCat.GetCostCenterTotal(tcc)
                            If Not lCCTot Is Nothing Then
                                lCCTotal = lCCTot.Total
                                If cccount > 1 Then
                                    HTML.Append(CurrencyHelper.IFormatCurrency(IIf(debitPositive, lCCTotal * -1D, lCCTotal), mUseCondensedCurrencyFormatting))
                                End If
                                dLiabilityCatgoryTotal += lCCTotal
                            End If
                            If cccount > 1 Then
                                HTML.Append("</td>")
                            End If
                        Next
                        HTML.Append("<td class=""total"" align=""right"">")
                        HTML.Append(CurrencyHelper.IFormatCurrency(IIf(debitPositive, dLiabilityCatgoryTotal * -1D, dLiabilityCatgoryTotal), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append("</tr>")
                        HTML.Append("<tr><td>&nbsp;</td></tr>")
                    End If
                Next
            End If

            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Picks the first day of the most recent start month on or before the period end. With the
    ''' period end in month 3 and a start month of 7, the result is the 1st of month 7 in the
    ''' previous year; with the period end in month 9, it is the same year.
    ''' </summary>
    Private Sub SetFYSTartDate(ByVal FYSTartMonth As Integer)
        Dim month As Integer = mdPeriodEnd.Month

        If month = FYSTartMonth Then
            mFiscalYearStartDate = New DateTime(mdPeriodEnd.Year, month, 1)
        ElseIf FYSTartMonth < month Then
            ' A start month of 0 or below is always smaller than the period-end month, so it lands
            ' in this branch and Math.Max turns it into January.
            mFiscalYearStartDate = New DateTime(mdPeriodEnd.Year, Math.Max(FYSTartMonth, 1), 1)
        ElseIf FYSTartMonth > month Then
            ' A start month above 12 reaches this branch, and the DateTime constructor throws
            ' ArgumentOutOfRangeException, which surfaces from the report's constructor.
            mFiscalYearStartDate = New DateTime(mdPeriodEnd.Year - 1, Math.Max(FYSTartMonth, 1), 1)
        End If
    End Sub
End Class
