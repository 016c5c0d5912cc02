' Builds an HTML balance sheet for one client as of a posting cutoff date. RunReport fills the
' "Balances" table from the LoadReportingAccountBalances procedure, then ParseOutData groups the
' top-level rows, and RunHTMLReport writes the markup into mHTML. The steps must run in that
' order, because RunHTMLReport reads mAssets, mLiabilities, mNetIncome and mRENetIncome, and
' ParseOutData sets them all from the filled DataSet. The fiscal year start date is worked out
' once in the constructor and is sent to the procedure as its third argument.
#Region " Imports "

Imports System.Reflection
Imports System.Text
Imports Common_Objects
Imports CommonClasses
Imports CaliberData
Imports AlmeVo
Imports LoggingService
Imports SharedObjects

#End Region

Public Class BalanceSheetAlternate
    Inherits CommonClasses.ReportBase

#Region " Member Variables "

    ''' <summary>
    ''' Holds the "Balances" table that RunReport fills; ParseOutData and AddChildBalances both
    ''' query it with DataTable.Select.
    ''' </summary>
    Private mDSBalances As DataSet
    ''' <summary>
    ''' Asset-side categories; ParseOutData rebuilds this on each run, and RunHTMLReport lists it
    ''' first.
    ''' </summary>
    Private mAssets As PrimaryType
    ''' <summary>
    ''' Liability and equity categories; their totals are shown with the sign flipped, so credit
    ''' balances appear as positive amounts.
    ''' </summary>
    Private mLiabilities As PrimaryType
    Private mdPeriodEnd As Date
    Private mbShowAccountNumber As Boolean = False
    Private mNetIncomeLabel As String = ""

    ''' <summary>
    ''' ParseOutData resets these to zero at the start of each run and then adds onto them.
    ''' </summary>
    Private mNetIncome As Decimal = 0
    ''' <summary>
    ''' Collects the REBalance of income, expense and reserve accounts plus the full balance of the
    ''' retained earnings account; it is printed, sign-flipped, on the Retained Earnings line.
    ''' </summary>
    Private mRENetIncome As Decimal = 0

    ''' <summary>
    ''' Account ID that ParseOutData treats as retained earnings; its balance goes into mRENetIncome
    ''' instead of a category row.
    ''' </summary>
    Private mREGLAccountID As Integer = 0
    ''' <summary>
    ''' Sent as the third argument to LoadReportingAccountBalances; SetFYSTartDate sets it from the
    ''' period end and the fiscal start month.
    ''' </summary>
    Private mFiscalYearStartDate As Date
    ''' <summary>
    ''' Passed to AddAccountRow as TotalSubAccounts; True folds every descendant account into its
    ''' parent's single row.
    ''' </summary>
    Private mTotalUpSubAccounts As Boolean = True

#End Region

#Region " Public Properties "

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "BalanceSheetAlternate"
        End Get
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Both constructors set the same fields; the second also takes a UserReportDefinition in its
    ''' parameter list.
    ''' </summary>
    Sub New(ByVal _cp As CaliberData.ConnectionParameters, _
                ByVal iClientID As Integer, _
                ByVal sClientName As String, _
                ByVal sReportName As String, _
                ByVal dPostingCutoff As Date, _
                ByVal bShowAccountNumber As Boolean, _
                ByVal sNetIncomeLabel As String, _
                ByVal RetainedEarningsGLAccount As Integer, _
                ByVal FYSTartMonth As Integer)

        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BALANCE_SHEET)

        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        mdPeriodEnd = dPostingCutoff
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mREGLAccountID = RetainedEarningsGLAccount

        ' Must run after mdPeriodEnd is assigned, because SetFYSTartDate reads its month and year.
        SetFYSTartDate(FYSTartMonth)

    End Sub

    Sub New(ByVal _cp As CaliberData.ConnectionParameters, _
                       ByVal iClientID As Integer, _
                       ByVal sClientName As String, _
                       ByVal sReportName As String, _
                       ByVal dPostingCutoff As Date, _
                       ByVal bShowAccountNumber As Boolean, _
                       ByVal sNetIncomeLabel As String, _
                       ByVal urd As UserReportDefinition, _
                       ByVal RetainedEarningsGLAccount As Integer, _
                       ByVal FYSTartMonth As Integer)

        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BALANCE_SHEET)

        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        mdPeriodEnd = dPostingCutoff
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mREGLAccountID = RetainedEarningsGLAccount

        ' Same ordering rule as the first overload: the period end must already be set.
        SetFYSTartDate(FYSTartMonth)

    End Sub

    ''' <summary>
    ''' Picks the first day of the fiscal year that contains mdPeriodEnd. Example: with a period end
    ''' in March of year Y and a start month of 7, March is below July, so the start is July 1 of
    ''' year Y-1. With a start month of 2, the start is February 1 of year Y. A month above 12 or
    ''' below 0 makes the Date constructor throw.
    ''' </summary>
    Private Sub SetFYSTartDate(ByVal FYSTartMonth As Integer)

        ' Zero is taken to mean a fiscal year that starts in January.
        If FYSTartMonth = 0 Then FYSTartMonth = 1

        Select Case mdPeriodEnd.Month
            ' # Same Month
            Case FYSTartMonth : mFiscalYearStartDate = New Date(mdPeriodEnd.Year, mdPeriodEnd.Month, 1)

                ' # Fiscal Year Less than Calendar Year
            Case Is > FYSTartMonth : mFiscalYearStartDate = New Date(mdPeriodEnd.Year, FYSTartMonth, 1)

                ' # Fiscal Year Greater than Calendar Year
            Case Is < FYSTartMonth : mFiscalYearStartDate = New Date(mdPeriodEnd.Year - 1, FYSTartMonth, 1)

        End Select

    End Sub

    ''' <summary>
    ''' Runs the fill, parse and render steps in order, and stops at the first step that returns
    ''' False; erMsg carries that step's message out. Exceptions are logged and rethrown. The
    ''' Finally block logs the elapsed time either way.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            Dim s As String = ""

            ' A new DataSet on each run keeps rows from an earlier run out of this one.
            mDSBalances = New DataSet

            ' The three values are the client, the period end and the fiscal year start, in the
            ' order the procedure takes them.
            s = "EXEC [LoadReportingAccountBalances] " & _
                iNull(ClientID, 1, True) & "," & _
                dNull(mdPeriodEnd, 1, True) & "," & _
                dNull(mFiscalYearStartDate, 1, True)

            If Not DT.SelectFill(s, "Balances", _
                                           mDSBalances, _
                                           erMsg) Then Return False

            If Not ParseOutData(erMsg) Then Return False

            If Not RunHTMLReport(erMsg) Then Return False

            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

    ''' <summary>
    ''' Walks each top-level account row and rolls its descendants into it. Rows with no
    ''' transactions anywhere in their subtree are skipped. Balance sheet types go into Assets or
    ''' Liabilities categories, and income, expense and reserve types go into the two net income
    ''' totals. Any exception is turned into erMsg and False rather than being passed on.
    ''' </summary>
    Private Function ParseOutData(ByRef erMsg As String) As Boolean

        Try

            ' Parse Individual Category Sub List.
            Dim bLastRowWasNetIncome As Boolean = False

            ' With the flag True, the retained earnings row is always taken by the first branch
            ' below, before the balance sheet branch can see it.
            bLastRowWasNetIncome = True

            mAssets = New PrimaryType("Assets")
            mLiabilities = New PrimaryType("Liabilities & Equity")

            ' Both totals are reset here, so calling the method again does not double-count.
            mNetIncome = 0
            mRENetIncome = 0

            Dim cRetainedEarningsCat As Category = Nothing

            ' Add the Balance Sheet accounts to the ReportDataSet object
            For Each dr As DataRow In mDSBalances.Tables("Balances").Select("(ParentID = 0 OR ParentID IS NULL)", "SortOrder,AccountNumber,CategoryName")

                Dim REBalance As Decimal = decNull(dr("REBalance"))
                Dim YTDBalance As Decimal = decNull(dr("YTDBalance"))
                Dim ChildTransCount As Integer = iNull(dr("TransactionCount"))

                ' Adds every descendant's REBalance, YTDBalance and TransactionCount into these
                ' three locals by reference. Example: a parent with YTD 100, a child with 50 and a
                ' grandchild with 25 ends with YTDBalance 175.
                Call AddChildBalances(iNull(dr("AccountID")), REBalance, YTDBalance, ChildTransCount)

                If iNull(dr("AccountID")) = mREGLAccountID Then

                    ' We are going to just add this to our count
                    ' so that the calculated retained earnings
                    ' account doesn't show everytime.

                    ChildTransCount += 1

                End If
                ' Skips a row whose whole subtree has no transactions, even when its balance is
                ' not zero.
                If ChildTransCount > 0 Then

                    If iNull(dr("AccountID")) = mREGLAccountID And _
                            bLastRowWasNetIncome Then

                        ' this is our Retained Earnings Account,
                        ' so we just add the balance.
                        mRENetIncome += YTDBalance
                        ' Both parts go into mRENetIncome, so the retained earnings account's own
                        ' balance is printed on the Retained Earnings line and not as an account
                        ' row.
                        mRENetIncome += REBalance

                    ElseIf IsBalanceSheetItem(sNull(dr("AccountType"))) Then
                        ' Categories
                        Dim cCategory As Category

                        If IsAsset(sNull(dr("AccountType"))) Then
                            cCategory = mAssets.GetCategory(dr)
                        Else
                            cCategory = mLiabilities.GetCategory(dr)
                        End If

                        ' The account row total combines the year-to-date and retained parts, both
                        ' already rolled up from the descendants.
                        cCategory.ChildAccounts.Add(CreateChildAccount(dr, YTDBalance + REBalance, mbShowAccountNumber))

                        If iNull(dr("AccountID")) = mREGLAccountID Then
                            cRetainedEarningsCat = cCategory
                        End If

                    ElseIf IsIncome(sNull(dr("AccountType"))) Then

                        ' This should never show the inverted balance.
                        mNetIncome += YTDBalance
                        ' For income rows, the YTD part feeds the net income line and the RE part
                        ' feeds the retained earnings line. Expense and reserve rows below follow
                        ' the same split, so their signs offset income.
                        mRENetIncome += REBalance

                    ElseIf IsExpense(sNull(dr("AccountType"))) Then

                        ' This should never show the inverted balance.
                        mNetIncome += YTDBalance
                        mRENetIncome += REBalance

                    ElseIf IsReserveIncome(sNull(dr("AccountType"))) Then

                        ' This should never show the inverted balance.
                        mNetIncome += YTDBalance
                        mRENetIncome += REBalance

                    ElseIf IsReserveExpense(sNull(dr("AccountType"))) Then

                        ' This should never show the inverted balance.
                        mNetIncome += YTDBalance
                        mRENetIncome += REBalance

                    End If

                End If

            Next

            If Not cRetainedEarningsCat Is Nothing Then

                If Not bLastRowWasNetIncome Then

                    Dim bREGLAddedToCategory As Boolean = False

                    Dim a As ReportAccount

                    ' Check to see if our Retained Earnings Account has been put into this category.
                    For Each a In cRetainedEarningsCat.ChildAccounts
                        If a.AccountID = mREGLAccountID Then
                            a.Total += mRENetIncome
                            bREGLAddedToCategory = True
                            Exit For
                        End If
                    Next

                    If Not bREGLAddedToCategory Then
                        ' # Create new Retained Earnings Account.
                        Dim acct As New ReportAccount(False)

                        acct.AccountID = -1
                        acct.AccountName = "Calculated Retained Earnings"
                        acct.AccountNumber = ""
                        acct.Total = mRENetIncome
                        mRENetIncome = Nothing

                        cRetainedEarningsCat.ChildAccounts.Add(acct)

                    End If

                End If

            End If

            Return True

        Catch ex As Exception
            ' Reports the failure through erMsg and False, so RunReport stops before rendering.
            erMsg = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Recurses depth-first through rows whose ParentID equals the given ID, adding each row's
    ''' values onto the caller's running totals. The parent links must form a tree; a cycle would
    ''' make the recursion never end. Each call runs a fresh Select over the whole table.
    ''' </summary>
    Private Sub AddChildBalances(ByVal ParentID As Integer, _
                                 ByRef REAccountBal As Decimal, _
                                 ByRef YTDAccountBal As Decimal, _
                                 ByRef TotTransCount As Integer)

        For Each dr As DataRow In mDSBalances.Tables("Balances").Select("ParentID = " & iNull(ParentID, 1, True))

            REAccountBal += decNull(dr("REBalance"))
            YTDAccountBal += decNull(dr("YTDBalance"))
            TotTransCount += AlmeVo.iNull(dr("TransactionCount"))

            ' The same ByRef variables are passed down, so grandchildren add onto the top-level
            ' row's totals and not onto a separate subtotal.
            Call AddChildBalances(iNull(dr("AccountID")), REAccountBal, YTDAccountBal, TotTransCount)

        Next

    End Sub

    ''' <summary>
    ''' A column that is missing or cannot be read throws, and the error is passed on to the caller.
    ''' </summary>
    Private Function CreateChildAccount(ByVal dr As DataRow, _
                                        ByVal TotalBalance As Decimal, _
                                        ByVal bShowAccountNumber As Boolean) As ReportAccount

        Try

            Dim Acct As New ReportAccount(bShowAccountNumber)

            Acct.AccountID = iNull(dr("AccountID"))
            Acct.AccountName = sNull(dr("AccountName"))
            Acct.AccountNumber = sNull(dr("AccountNumber"))
            ' TotalBalance already includes every descendant account's balance, summed by
            ' AddChildBalances.
            Acct.Total = TotalBalance

            Return Acct

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Writes the whole page into one StringBuilder using a five-column table: a spacer, the name,
    ''' the account amount, the category total and the section grand total. The result is stored in
    ''' mHTML. Failures become erMsg and False, and the elapsed time is logged in either case.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            ' We're going to build our entire HTML report inside a String Builder Object.
            Dim H As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")

            H.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            H.Append("<head><title>")
            H.Append("Balance Sheet")
            H.Append("</title>")

            H.Append("<script language=""javascript"" type=""text/javascript""> ")
            H.Append("function fPrint()")
            H.Append("{")
            H.Append(" document.all.lPrint.style.visibility = ""hidden"";")
            H.Append(" document.all.lClose.style.visibility = ""hidden"";")
            H.Append(" window.print();")
            H.Append(" document.all.lPrint.style.visibility = ""visible"";")
            H.Append(" document.all.lClose.style.visibility = ""visible"";")
            H.Append("}")
            H.Append("</script> </head><body>")

            H.Append("<style type=""text/css"">")
            H.Append(ControlChars.NewLine)
            ' # Start Style Formatting.
            H.Append("table.headerStyle {")
            H.Append(ControlChars.NewLine)
            H.Append("background-color: white;")
            H.Append(ControlChars.NewLine)
            H.Append("}")
            H.Append(ControlChars.NewLine)

            H.Append("table.headerStyle th {")
            H.Append(ControlChars.NewLine)
            H.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
            H.Append("}")
            H.Append(ControlChars.NewLine)

            H.Append("table.headerStyle td {")
            H.Append(ControlChars.NewLine)
            H.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
            H.Append("}")
            H.Append(ControlChars.NewLine)

            H.Append("table.bodyStyle {")
            H.Append(ControlChars.NewLine)
            H.Append("background-color: white;")
            H.Append(ControlChars.NewLine)
            H.Append("}")
            H.Append(ControlChars.NewLine)

            H.Append("table.bodyStyle th {")
            H.Append(ControlChars.NewLine)
            H.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
            H.Append("}")
            H.Append(ControlChars.NewLine)

            H.Append("table.bodyStyle td {")
            H.Append(ControlChars.NewLine)
            H.Append("font-family: Arial;font-size:8pt;")
            H.Append("mso-number-format:\@;")  ' # Specificly format Excel for Strings.
            H.Append(ControlChars.NewLine)
            H.Append("}")
            H.Append(ControlChars.NewLine)

            H.Append("table.bodyStyle td.total {")
            H.Append(ControlChars.NewLine)
            H.Append("font-family: Arial;font-size:8pt;")
            H.Append("mso-number-format:\@;")  ' # Specificly format Excel for Strings.
            H.Append(ControlChars.NewLine)
            H.Append("}")
            H.Append(ControlChars.NewLine)

            H.Append("table.bodyStyle td.header {")
            H.Append(ControlChars.NewLine)
            H.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
            H.Append("}")
            H.Append(ControlChars.NewLine)

            H.Append("table.bodyStyle tf {")
            H.Append(ControlChars.NewLine)
            H.Append("font-family: Arial;font-size:8pt; font-color:red;")
            H.Append("}")
            H.Append(ControlChars.NewLine)

            H.Append("@media print {")
            ' Makes the client, title and date rows in thead repeat at the top of each printed
            ' page.
            H.Append("thead {display: table-header-group;}")
            H.Append("}")
            H.Append(ControlChars.NewLine)

            H.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
            H.Append("</style>")
            H.Append(ControlChars.NewLine)

            ' Start HTML
            H.Append("<table width = ""100%"" border = ""0"">")
            H.Append(ControlChars.NewLine)

            ' Report Body
            H.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")


            ' Report Header
            H.Append("<thead>")
            H.Append("<tr><td colspan=""5"" class=""header"">")
            H.Append(ClientName)
            H.Append("</td></tr>")
            H.Append("<tr><td colspan=""5"" class=""header"">")
            H.Append(ReportTitle)
            H.Append("</td></tr>")
            H.Append("<tr><td colspan=""5"" class=""header"">")
            ' The date shown is the posting cutoff, formatted in the current culture's short date
            ' pattern.
            H.Append(mdPeriodEnd.ToShortDateString)
            H.Append("</td></tr>")
            H.Append("</thead>")

            H.Append("<tr>")
            H.Append("<th width=""10%"">&nbsp;</th>")
            H.Append("<th width=""30%"">Assets</th>")
            H.Append("<th width=""20%"">&nbsp;</th>")
            H.Append("<th width=""20%"">&nbsp;</th>")
            H.Append("<th width=""20%"">&nbsp;</th>")
            H.Append("</tr>")

            Dim bDoesChildAccountHaveBalance As Boolean = False

            For Each c As Category In mAssets.Categories

                ' Do we have a Balance?
                bDoesChildAccountHaveBalance = False
                ' A category heading and its total are written only if at least one of its
                ' accounts has a non-zero total.
                For Each a As ReportAccount In c.ChildAccounts
                    If a.Total <> 0 Then
                        bDoesChildAccountHaveBalance = True
                        Exit For
                    End If
                Next

                If bDoesChildAccountHaveBalance Then

                    H.Append("<tr>")
                    H.Append("<td width=""10%"">&nbsp;</td>")
                    H.Append("<td width=""30%""><u>")
                    H.Append(c.CategoryName)
                    H.Append("</u></td>")
                    H.Append("<td width=""20%"">&nbsp;</td>")
                    H.Append("<td width=""20%"">&nbsp;</td>")
                    H.Append("<td width=""20%"">&nbsp;</td>")
                    H.Append("</tr>")

                    ' Loop through each account that has had activity up until this ledger date.
                    For Each acc As ReportAccount In c.ChildAccounts
                        ' debitPositive is False on the asset side, so asset totals print with
                        ' their stored sign. The last flag underlines only the final account in
                        ' the category.
                        AddAccountRow(H, acc, 0, mTotalUpSubAccounts, False, _
                                      c.ChildAccounts.IndexOf(acc) = c.ChildAccounts.Count - 1)
                    Next

                    H.Append("<tr>")
                    H.Append("<td width=""10%"">&nbsp;</td>")
                    H.Append("<td width=""30%""><u>")
                    H.Append(c.CategoryName)
                    H.Append(" Total</u></td>")
                    H.Append("<td width=""20%"">&nbsp;</td>")
                    H.Append("<td width=""20%"" class=""total"" style=""text-align:right;"">")
                    ' Only the last asset category's total is underlined, which marks the end of
                    ' the column before the Assets Total row.
                    H.Append(IIf(mAssets.Categories.IndexOf(c) = mAssets.Categories.Count - 1, "<u>", ""))
                    H.Append(FormatCurrency(c.Total, 2))
                    H.Append(IIf(mAssets.Categories.IndexOf(c) = mAssets.Categories.Count - 1, "</u>", ""))
                    H.Append("</td>")
                    H.Append("<td width=""20%"">&nbsp;</td>")
                    H.Append("</tr>")

                    H.Append("<tr><td>&nbsp;</td></tr>")

                End If

            Next

            H.Append("<tr>")
            H.Append("<td width=""10%"">&nbsp;</td>")
            H.Append("<td width=""30%"" style=""font-style:italic;"">Assets Total</td>")
            H.Append("<td width=""20%"">&nbsp;</td>")
            H.Append("<td width=""20%"">&nbsp;</td>")
            H.Append("<td width=""20%"" style=""text-align:right;""><u style=""border-bottom: 3px double black;"">")
            ' Taken from mAssets.Total, not from the category totals printed above, so it also
            ' counts categories that were hidden because every account in them was zero.
            H.Append(FormatCurrency(mAssets.Total, 2))
            H.Append("</u></td>")
            H.Append("</tr>")

            H.Append("<tr><td>&nbsp;</td></tr>")

            H.Append("<tr>")
            H.Append("<th width=""10%"">&nbsp;</th>")
            H.Append("<th width=""30%""><b>Liabilities and Equity</b></th>")
            H.Append("<th width=""20%"">&nbsp;</th>")
            H.Append("<th width=""20%"">&nbsp;</th>")
            H.Append("<th width=""20%"">&nbsp;</th>")
            H.Append("</tr>")

            For Each c As Category In mLiabilities.Categories

                ' Do we have a Balance?
                bDoesChildAccountHaveBalance = False
                For Each a As ReportAccount In c.ChildAccounts
                    If a.Total <> 0 Then
                        bDoesChildAccountHaveBalance = True
                        Exit For
                    End If
                Next

                If bDoesChildAccountHaveBalance Then

                    H.Append("<tr>")
                    H.Append("<td width=""10%"">&nbsp;</td>")
                    H.Append("<td width=""30%""><u>" & c.CategoryName & "</u></td>")
                    H.Append("<td width=""20%"">&nbsp;</td>")
                    H.Append("<td width=""20%"">&nbsp;</td>")
                    H.Append("<td width=""20%"">&nbsp;</td>")
                    H.Append("</tr>")

                    ' Loop through each account that has had activity up until this ledger date.
                    For Each acc As ReportAccount In c.ChildAccounts
                        ' debitPositive is True here, so each liability or equity account prints
                        ' sign-flipped; a stored total of -5000 shows as 5000.
                        AddAccountRow(H, acc, 0, mTotalUpSubAccounts, True, _
                                      c.ChildAccounts.IndexOf(acc) = c.ChildAccounts.Count - 1)
                    Next

                    H.Append("<tr>")
                    H.Append("<td width=""10%"">&nbsp;</td>")
                    H.Append("<td width=""30%""><u>")
                    H.Append(c.CategoryName)
                    H.Append(" Total</u></td>")
                    H.Append("<td width=""20%"">&nbsp;</td>")
                    H.Append("<td width=""20%"" class=""total"" style=""text-align:right;"">")
                    ' Flipped for the same reason as the accounts, so credit category totals show
                    ' as positive.
                    H.Append(FormatCurrency(c.Total * -1, 2))
                    H.Append("</td>")
                    H.Append("<td width=""20%"">&nbsp;</td>")
                    H.Append("</tr>")

                    H.Append("<tr><td>&nbsp;</td></tr>")

                End If

            Next

            H.Append("<tr>")
            H.Append("<td width=""10%"">&nbsp;</td>")
            H.Append("<td width=""30%""><u>Retained Earnings</u></td>")
            H.Append("<td width=""20%"">&nbsp;</td>")
            H.Append("<td width=""20%"" style=""text-align:right;"">")
            ' mRENetIncome is shown sign-flipped, so a credit (negative) retained balance reads as
            ' a positive amount.
            H.Append(FormatCurrency(mRENetIncome * -1, 2))
            H.Append("</td>")
            H.Append("<td width=""20%"">&nbsp;</td>")
            H.Append("</tr>")

            H.Append("<tr><td>&nbsp;</td></tr>")

            ' Net Income
            H.Append("<tr>")
            H.Append("<td width=""10%"">&nbsp;</td>")
            H.Append("<td width=""30%""><u>")
            H.Append(mNetIncomeLabel)
            H.Append("</u></td>")
            H.Append("<td width=""20%"">&nbsp;</td>")
            H.Append("<td width=""20%"" style=""text-align:right;""><u>")
            ' Net income is flipped the same way; with income stored as negative, a profit shows
            ' as a positive figure.
            H.Append(FormatCurrency(mNetIncome * -1, 2))
            H.Append("</u></td>")
            H.Append("<td width=""10%"">&nbsp;</td>")
            H.Append("</tr>")

            H.Append("<tr><td>&nbsp;</td></tr>")

            H.Append("<tr>")
            H.Append("<td width=""10%"">&nbsp;</td>")
            H.Append("<td width=""30%"" style=""font-style:italic;"">" & mLiabilities.Name & " Total</td>")
            H.Append("<td width=""20%"">&nbsp;</td>")
            H.Append("<td width=""20%"">&nbsp;</td>")
            ' The grand total adds the two earnings totals to the liability categories before
            ' flipping. Example: liabilities -8000, net income -1500 and retained -500 give 10000.
            H.Append("<td width=""20%"" style=""text-align:right;""><u style=""border-bottom: 3px double black;"">" & _
                     FormatCurrency((mLiabilities.Total + mNetIncome + mRENetIncome) * -1, 2) & "</u></td>")
            H.Append("</tr>")

            H.Append("</td></tr></table>")
            H.Append("</table>")
            H.Append(ControlChars.NewLine)

            H.Append("</body></html>")

            mHTML = H.ToString

            Return True

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

    ''' <summary>
    ''' Writes one row for an account and, when sub-accounts are not being totalled, recurses to
    ''' write its children indented one level deeper. The row is left out when its total is zero,
    ''' but its children are still visited in the non-totalling mode. The two URD arguments are only
    ''' passed along to the children.
    ''' </summary>
    Private Sub AddAccountRow(ByRef HTML As StringBuilder, _
                              ByVal acct As ReportAccount, _
                              ByVal NestCount As Integer, _
                              ByVal TotalSubAccounts As Boolean, _
                              ByVal debitPositive As Boolean, _
                              ByVal AddUnderline As Boolean, _
                              Optional ByVal AccountURD As UserReportDefinition.URDCol = Nothing, _
                              Optional ByVal AccountBalURD As UserReportDefinition.URDCol = Nothing)

        ' If we are totalling up subaccounts, then we want to total up all of the 
        ' account balances
        Dim AccountTotal As Decimal = 0

        AccountTotal = acct.Total

        ' In totalling mode, every descendant at any depth is summed into this one row, and no
        ' child rows are written.
        If TotalSubAccounts AndAlso acct.ChildAccounts.Count > 0 Then

            ' We are totaling up the account balances and this account has 
            ' child accounts, so we need to total the child account balances

            For Each chldAcct As ReportAccount In acct.ChildAccounts
                GetChildAccountTotals(chldAcct, AccountTotal)
            Next

        End If

        If AccountTotal <> 0 Then

            ' HTML Version.
            HTML.Append("<tr>")
            HTML.Append("<td width=""10%"">&nbsp;</td>")
            HTML.Append("<td width=""30%"">")

            ' The loop is inclusive, so NestCount 0 still writes one indent, and each further
            ' level adds three more spaces.
            For nest As Integer = 0 To NestCount
                ' We will use non-breaking spaces to indent our levels of Account nests.
                HTML.Append("&nbsp;&nbsp;&nbsp;")
            Next

            HTML.Append(acct.ToString & "</td>")
            ' debitPositive flips the sign for the liability side, and the underline wraps only
            ' the amount.
            HTML.Append("<td width=""20%"" align=""right"">" & _
                        IIf(AddUnderline, "<u>", "") & _
                        IIf(debitPositive, _
                            (FormatCurrency(AccountTotal * -1, 2)), _
                            (FormatCurrency(AccountTotal, 2))) & _
                            IIf(AddUnderline, "</u>", "") & "</td>")

            HTML.Append("<td width=""20%"">&nbsp;</td>")
            HTML.Append("<td width=""20%"">&nbsp;</td>")
            HTML.Append("</tr>")

        End If

        ' Child rows never get the underline, so only the parent account at the end of a category
        ' is marked.
        If Not TotalSubAccounts AndAlso acct.ChildAccounts.Count > 0 Then

            ' We are not totaling up the sub accounts (nice summary), so just print 
            ' the accounts that have balances.
            NestCount += 1

            For Each chldAcct As ReportAccount In acct.ChildAccounts
                AddAccountRow(HTML, chldAcct, NestCount, TotalSubAccounts, debitPositive, _
                              False, AccountURD, AccountBalURD)
            Next

        End If

    End Sub

    ''' <summary>
    ''' Adds this account's total and then, depth-first, the totals of all its descendants onto
    ''' acctTotal. An account without children adds only its own total.
    ''' </summary>
    Private Sub GetChildAccountTotals(ByVal acct As ReportAccount, _
                                      ByRef acctTotal As Decimal)

        acctTotal += acct.Total

        If acct.ChildAccounts.Count > 0 Then

            For Each chldAcct As ReportAccount In acct.ChildAccounts
                GetChildAccountTotals(chldAcct, acctTotal)
            Next

        End If

    End Sub

#End Region

End Class
