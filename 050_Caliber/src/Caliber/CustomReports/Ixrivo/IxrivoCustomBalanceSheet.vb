Option Explicit On

Imports CaliberData.Enums
Imports CaliberData.Utility
Imports CommonClasses
Imports CaliberData
Imports AlmeVo
Imports Common_Objects
Imports System.Data
Imports System.Text

Namespace Caliber.CustomReports.Ixrivo

    Public Class IxrivoCustomBalanceSheet
        Inherits CommonClasses.ReportBase

#Region "Member Variables"

        Private mDSBalances As DataSet                      'Data from the report view moved into the report object for easier access
        Private mAssets As Common_Objects.PrimaryType       'Assets found in the Data set
        Private mLiabilities As Common_Objects.PrimaryType  'Liabilities found in the Data set
        Private mClientID As Integer = 0                    'ID of actively selected client
        Private mClientName As String = ""                  'Name of actively selected client
        Private mdPeriodEnd As DateTime                     'Ending period date selected
        Private mbShowAccountNumber As Boolean = False      'True = leading account numbers are to be shown with account names on the report, false = they are not (default)
        Private mNetIncomeLabel As String = "Net Income"
        Private mRELabel As String = "Retained Earnings"
        Private mOperatingNetIncomeRA As Common_Objects.ReportAccount     'Report account added for each category that the operating retained earnings is found in, show the users what the net income number is.
        Private mReserveNetIncomeRA As Common_Objects.ReportAccount     'Report account added for each category that the reserve retained earnings is found in, show the users what the net income number is.
        Private mOperatingRENetIncome As Decimal = 0.0
        Private mReserveRENetIncome As Decimal = 0.0
        Private mOperatingREGLAccountID As Integer = 0
        Private mReserveREGLAccountID As Integer = 0
        Private mFiscalYearStartDate As Date
        Private mTotalUpSubAccounts As Boolean = True       'Tells whether to take all balances from the subaccounts and total up under the parent account. If false then the children accounts are listed individually 
        Private bSplitREAccount As Boolean = False
        Private mReportName As String = ""
#End Region

        Sub New(ByVal cp As ConnectionParameters,
                ByVal iClientID As Integer,
                ByVal sClientName As String,
                ByVal sReportName As String,
                ByVal dPostingCutoff As DateTime,
                ByVal bShowAccountNumber As Boolean,
                ByVal OperatingRetainedEarningsGLAccount As Integer,
                ByVal ReserveRetainedEarningsGLAccount As Integer,
                ByVal FYSTartMonth As Integer,
                ByVal dsInput As DataSet,
                ByVal rt As AlmeVo.Enums.ReportTypes)

            MyBase.New(cp, AlmeVo.Enums.ReportTypes.BalanceSheet)

            mClientID = iClientID
            mClientName = sClientName
            mReportName = sReportName
            mdPeriodEnd = dPostingCutoff
            mbShowAccountNumber = bShowAccountNumber
            mOperatingREGLAccountID = OperatingRetainedEarningsGLAccount
            mReserveREGLAccountID = ReserveRetainedEarningsGLAccount
            ' Must run after mdPeriodEnd is assigned, because the fiscal year start is computed
            ' from it.
            SetFYSTartDate(FYSTartMonth)
            'Get Balance data
            mDSBalances = dsInput
        End Sub
        Public Overrides ReadOnly Property ReportName As String
            Get
                Return mReportName
            End Get
        End Property
        ''' <summary>
        ''' Derives the first day of the fiscal year that contains mdPeriodEnd. A start month of 0
        ''' is treated as January. Example: a period end in March with start month 7 gives July 1 of
        ''' the previous year. A start month outside 0–12 makes the Date constructor throw.
        ''' </summary>
        Private Sub SetFYSTartDate(ByVal FYSTartMonth As Integer)
            If FYSTartMonth = 0 Then
                FYSTartMonth = 1
            End If
            Select Case mdPeriodEnd.Month
                Case FYSTartMonth    'Start of fiscal year
                    mFiscalYearStartDate = New Date(mdPeriodEnd.Year, mdPeriodEnd.Month, 1)
                Case Is > FYSTartMonth
                    mFiscalYearStartDate = New Date(mdPeriodEnd.Year, FYSTartMonth, 1)
                Case Is < FYSTartMonth
                    mFiscalYearStartDate = New Date(mdPeriodEnd.Year - 1, FYSTartMonth, 1)
            End Select
        End Sub
        ''' <summary>
        ''' ParseOutData has to run first because RunHTMLReport reads mAssets and mLiabilities,
        ''' which only it creates.
        ''' </summary>
        Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

            'Parse out date based off of statement type and account type
            If Not ParseOutData(erMsg) Then Return False

            'Write out to html to preview report

            If Not RunHTMLReport(erMsg) Then Return False

            Return True
        End Function
        ''' <summary>
        ''' Turns the flat "Balances" rows into the asset and liability/equity trees. Only top-level
        ''' rows (ParentID 0 or NULL) become report lines, and each one carries its whole subtree's
        ''' balances. The retained earnings accounts are matched only against these top-level
        ''' AccountIDs, so an RE account that is itself a sub-account is folded into its parent and
        ''' never picks up the surplus rows.
        ''' </summary>
        Private Function ParseOutData(ByRef erMsg As String) As Boolean
            Try
                Dim DisplayCurrentRun As Boolean = False                       'This tells you whether or not to add the net income on the bottom of the accounts

                'Private Variables
                Dim lOperatingCat As Common_Objects.Category = Nothing                 'Holds the pointer to the category where the operatingretained earnings account is located (where the net income will be added to
                Dim lReserveCat As Common_Objects.Category = Nothing                 'Holds the pointer to the category where the reserve retained earnings account is located (where the net income will be added to

                'Instantiate assets variable and liabilities
                mAssets = New Common_Objects.PrimaryType("Assets")
                mLiabilities = New Common_Objects.PrimaryType("Liabilities & Equity")


                If mOperatingNetIncomeRA Is Nothing Then
                    mOperatingNetIncomeRA = New Common_Objects.ReportAccount(False)
                    mOperatingNetIncomeRA.AccountID = 0
                    mOperatingNetIncomeRA.AccountName = "Operating Current Year Surplus/Deficit"
                End If

                If mReserveNetIncomeRA Is Nothing Then
                    mReserveNetIncomeRA = New Common_Objects.ReportAccount(False)
                    mReserveNetIncomeRA.AccountID = 0
                    mReserveNetIncomeRA.AccountName = "Reserve Current Year Surplus/Deficit"
                End If

                'Loop through all summary level accounts to start building the parents [assets/income..]
                For Each dr As DataRow In mDSBalances.Tables("Balances").Select("(ParentID = 0 OR ParentID IS NULL)", "AccountNumber,CategoryName")
                    Dim REAccountBal As Decimal = xNullFunctions.decNull(dr.Item("REBalance"), 0, True, Nothing)
                    Dim YTDAccountBal As Decimal = xNullFunctions.decNull(dr.Item("YTDBalance"), 0, True, Nothing)
                    Dim TotTransCount As Integer = xNullFunctions.iNull(dr.Item("TransactionCount"), 0, True)
                    ' The three running values are passed ByRef, so the row's own amounts plus
                    ' every descendant's amounts end up in these locals. For example, a parent
                    ' with YTD 20, a child with YTD 5 and a grandchild with YTD 3 gives
                    ' YTDAccountBal = 28.
                    AddChildBalances(xNullFunctions.iNull(dr.Item("AccountID"), 0, True), REAccountBal, YTDAccountBal, TotTransCount)
                    'Add 1 to the total transaction count for the operating retained earnings account to make sure that account is added even if now transactions at all have hit it yet.
                    If xNullFunctions.iNull(dr.Item("AccountID"), 0, True) = mOperatingREGLAccountID Then
                        ' This bump only matters when the whole subtree has zero transactions.
                        ' Without it, a new retained earnings account would be skipped and there
                        ' would be no category to hang the surplus rows on.
                        TotTransCount += 1
                    End If
                    'Add 1 to the total transaction count for the reserve retained earnings account to make sure that account is added even if now transactions at all have hit it yet.
                    If xNullFunctions.iNull(dr.Item("AccountID"), 0, True) = mReserveREGLAccountID Then
                        TotTransCount += 1
                    End If

                    ' Any top-level account whose subtree has no transactions at all is left off
                    ' the report entirely, whatever its balance.
                    If TotTransCount > 0 Then
                        If (xNullFunctions.iNull(dr.Item("AccountID"), 0, True) = mOperatingREGLAccountID) And DisplayCurrentRun Then
                            mOperatingNetIncomeRA.Total += YTDAccountBal
                            mOperatingRENetIncome += REAccountBal

                        ElseIf (xNullFunctions.iNull(dr.Item("AccountID"), 0, True) = mReserveREGLAccountID) And DisplayCurrentRun Then
                            mReserveNetIncomeRA.Total += YTDAccountBal
                            mReserveRENetIncome += REAccountBal
                        Else
                            ' Balance sheet accounts show the prior-period (RE) and year-to-date
                            ' amounts combined as one total.
                            If IsBalanceSheetItem(xNullFunctions.sNull(dr.Item("AccountType"), 0, True)) Then
                                Dim pt As Common_Objects.PrimaryType
                                If IsAsset(xNullFunctions.sNull(dr.Item("AccountType"), 0, True)) Then
                                    pt = mAssets
                                Else
                                    pt = mLiabilities
                                End If
                                Dim lCat As Common_Objects.Category = pt.GetCategory(dr)
                                lCat.ChildAccounts.Add(CreateChildAccount(dr, YTDAccountBal + REAccountBal, mbShowAccountNumber))

                                'Find the account that the operating net income should be.  This will end up being the account tagged on the report categroy in the past for the R/E account. There may be an issue if the client has 2 different categories that point to the R/E 
                                If xNullFunctions.iNull(dr.Item("AccountID"), 0, True) = mOperatingREGLAccountID Then
                                    ' Once the loop ends, lOperatingCat stays Nothing if the
                                    ' operating RE account is absent, has no matching top-level
                                    ' row, or is not a balance sheet type. In that case the
                                    ' operating surplus is never placed on the report.
                                    lOperatingCat = lCat
                                End If
                                If xNullFunctions.iNull(dr.Item("AccountID"), 0, True) = mReserveREGLAccountID Then
                                    lReserveCat = lCat
                                End If

                            Else
                                'Put the income into net income
                                If IsIncome(xNullFunctions.sNull(dr.Item("AccountType"), 0, True)) Then
                                    mOperatingNetIncomeRA.Total = mOperatingNetIncomeRA.Total + YTDAccountBal
                                    mOperatingRENetIncome = mOperatingRENetIncome + REAccountBal
                                ElseIf IsExpense(xNullFunctions.sNull(dr.Item("AccountType"), 0, True)) Then

                                    mOperatingNetIncomeRA.Total = mOperatingNetIncomeRA.Total + YTDAccountBal
                                    mOperatingRENetIncome = mOperatingRENetIncome + REAccountBal

                                ElseIf IsReserveIncome(xNullFunctions.sNull(dr.Item("AccountType"), 0, True)) Then
                                    mReserveNetIncomeRA.Total = mReserveNetIncomeRA.Total + YTDAccountBal
                                    mReserveRENetIncome = mReserveRENetIncome + REAccountBal

                                ElseIf IsReserveExpense(xNullFunctions.sNull(dr.Item("AccountType"), 0, True)) Then
                                    mReserveNetIncomeRA.Total = mReserveNetIncomeRA.Total + YTDAccountBal
                                    mReserveRENetIncome = mReserveRENetIncome + REAccountBal

                                End If
                            End If
                        End If
                    End If
                Next

                ' Rolls the earlier-period income/expense amounts into retained earnings. Example:
                ' an RE row of 5,000 and income/expense RE balances of 1,200 give an RE row of
                ' 6,200. A YTD surplus of 300 still appears on its own row, added below.
                If lOperatingCat IsNot Nothing AndAlso Not DisplayCurrentRun Then
                    'Find the child account that has the GL account of the retained earnings and add the current total to it, so the "net income" is under retained earnings

                    Dim bFoundRE As Boolean = False
                    For Each lRA As Common_Objects.ReportAccount In lOperatingCat.ChildAccounts
                        If lRA.AccountID = mOperatingREGLAccountID Then
                            'We need to add in the value rather than overriting it.
                            'This happens when you have sub accounts that have RE tagged to them.
                            lRA.Total += mOperatingRENetIncome
                            bFoundRE = True
                            Exit For
                        End If
                    Next

                    If Not bFoundRE Then
                        Dim ra As New Common_Objects.ReportAccount(False)
                        ' AccountID -1 marks a row that has no GL account behind it, so it can
                        ' never match a real account ID.
                        ra.AccountID = -1
                        ra.AccountName = "Calculated " & mRELabel
                        ra.AccountNumber = ""
                        ra.Total = mOperatingRENetIncome
                        'If fiscal year is a broken year or any other year in the data calc retained earnings into that account.
                        mOperatingRENetIncome = 0
                        lOperatingCat.ChildAccounts.Add(ra)
                    End If
                End If

                If lReserveCat IsNot Nothing AndAlso Not DisplayCurrentRun Then
                    'Find the child account that has the GL account of the retained earnings and add the current total to it, so the "net income" is under retained earnings

                    Dim bFoundRE As Boolean = False
                    For Each lRA As Common_Objects.ReportAccount In lReserveCat.ChildAccounts
                        If lRA.AccountID = mReserveREGLAccountID Then
                            'We need to add in the value rather than overriting it.
                            'This happens when you have sub accounts that have RE tagged to them.
                            lRA.Total += mReserveRENetIncome
                            bFoundRE = True
                            Exit For
                        End If
                    Next

                    If Not bFoundRE Then
                        Dim ra As New Common_Objects.ReportAccount(False)
                        ra.AccountID = -1
                        ra.AccountName = "Calculated " & mRELabel
                        ra.AccountNumber = ""
                        ra.Total = mReserveRENetIncome
                        'If fiscal year is a broken year or any other year in the data calc retained earnings into that account.
                        mReserveRENetIncome = 0
                        lReserveCat.ChildAccounts.Add(ra)
                    End If
                End If


                ' This is added after the RE adjustment, so the current-year surplus row always
                ' comes last in the retained earnings category, next to the RE row.
                If lOperatingCat IsNot Nothing Then
                    lOperatingCat.ChildAccounts.Add(mOperatingNetIncomeRA)
                End If
                If lReserveCat IsNot Nothing Then
                    lReserveCat.ChildAccounts.Add(mReserveNetIncomeRA)
                End If



            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Function
        ''' <summary>
        ''' Depth-first walk that adds every descendant of ParentID into the caller's running
        ''' totals. ParentID links must form a tree; a cycle would recurse without end. Rows whose
        ''' ParentID matches no AccountID are never reached.
        ''' </summary>
        Private Sub AddChildBalances(ParentID As Integer, ByRef REAccountBal As Decimal, ByRef YTDAccountBal As Decimal, ByRef TotTransCount As Integer)
            'add child accounts
            For Each r As DataRow In mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(ParentID, 1, True))
                REAccountBal += xNullFunctions.decNull(r.Item("REBalance"), 0, True, Nothing)
                YTDAccountBal += xNullFunctions.decNull(r.Item("YTDBalance"), 0, True, Nothing)
                TotTransCount += xNullFunctions.iNull(r.Item("TransactionCount"), 0, True)
                Call AddChildBalances(xNullFunctions.iNull(r.Item("AccountID"), 0, True), REAccountBal, YTDAccountBal, TotTransCount)
            Next
        End Sub
        ''' <summary>
        ''' Builds one report line from a Balances row, using the already rolled-up total rather
        ''' than the row's own balance columns. Any exception while reading the row is passed on
        ''' to the caller.
        ''' </summary>
        Private Function CreateChildAccount(ByVal dr As DataRow, TotalBalance As Decimal, bShowAccountNumber As Boolean) As Common_Objects.ReportAccount
            Try
                Dim ca As New Common_Objects.ReportAccount(bShowAccountNumber)
                'Create new child account
                ca.AccountID = xNullFunctions.iNull(dr.Item("AccountID"), 0, True)
                ca.AccountName = xNullFunctions.sNull(dr.Item("AccountName"), 0, True)
                ca.AccountNumber = xNullFunctions.sNull(dr.Item("AccountNumber"), 0, True)
                ca.Total = TotalBalance

                Return ca
            Catch ex As Exception
                Throw
            End Try
        End Function
        Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
            Try
                'Build out string for html report
                Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                'style
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append("Balance Sheet")
                sb.Append("</title>")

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
                sb.Append(vbCrLf)
                ' header style
                sb.Append("table.headerStyle {")
                sb.Append(vbCrLf)
                sb.Append("background-color: white;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.headerStyle th {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:12pt; font-weight:normal;text-align:center;")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.headerStyle td {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:12; font-weight:normal;text-align:center;")
                sb.Append("}")

                'general
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle {")
                sb.Append(vbCrLf)
                sb.Append("background-color: white;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)

                'col headers
                sb.Append("table.bodyStyle th {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sb.Append("text-decoration:underline;")
                sb.Append(vbCrLf)
                sb.Append("}")

                'TD
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td {")
                sb.Append(vbCrLf)

                sb.Append("font-family: Arial;font-size:10pt;")
                ' The mso-number-format \@ rule makes Excel treat these cells as text when the
                ' HTML is opened there, so formatted currency strings are kept as written.
                sb.Append("mso-number-format:\@;")
                sb.Append(vbCrLf)
                sb.Append("height:20px;")
                sb.Append(vbCrLf)

                sb.Append("}")

                'TD - total
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.total {")
                sb.Append(vbCrLf)

                sb.Append("font-family: Arial;font-size:10pt;")
                sb.Append("mso-number-format:\@;")
                sb.Append(vbCrLf)
                sb.Append("border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:2px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("text-decoration: none;")
                sb.Append("}")

                'TD - grand total
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.grandtotalamount {")
                sb.Append(vbCrLf)

                sb.Append("font-family: Arial;font-size:10pt;")
                sb.Append("mso-number-format:\@;")
                sb.Append(vbCrLf)
                sb.Append("border-style:double;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:4px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-color:black;")
                sb.Append(vbCrLf)
                sb.Append("text-decoration: none;")
                sb.Append("text-align:right;}")

                'header
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.header {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:12pt; font-weight:regular;text-align:center;")
                sb.Append("}")
                'footer
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle tf {")
                sb.Append(vbCrLf)
                sb.Append("font-family: Arial;font-size:10pt; font-color:red;")
                sb.Append("}")
                'margins for print (ignored in ff though)
                sb.Append(vbCrLf)
                'add thead (repeat of headers in print only outside of thead and tbody
                sb.Append("@media print {")
                ' Making thead a table-header-group makes the client name, title and period rows
                ' repeat at the top of every printed page.
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(vbCrLf)
                ''''''''''''''''Needed to set +FF font size for P tag wasn't recognizing in HTML to XL
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbCrLf)
                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbCrLf)

                'table cells
                Dim SpanColumnCount As Integer = 5

                'Same row
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"" rowheight=""240px"">")
                sb.Append("<thead>")

                'Write Header
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(SpanColumnCount.ToString)
                sb.Append(""">")
                sb.Append(mClientName)
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(SpanColumnCount.ToString)
                sb.Append(""">Balance Sheet</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(SpanColumnCount.ToString)
                sb.Append(""">Period Through: ")
                sb.Append(mdPeriodEnd.ToShortDateString)
                sb.Append("</td></tr>")
                'Space
                sb.Append("<tr><td>&nbsp;</td></tr>")

                sb.Append("</thead>")

                'Assets
                sb.Append("<tr>")
                sb.Append("<th colspan =""")
                sb.Append(SpanColumnCount.ToString)
                sb.Append(""" align=""center""><b>Assets</b></th>")
                sb.Append("</tr>")
                sb.Append("<tr><td colspan=""")
                sb.Append(SpanColumnCount.ToString)
                sb.Append(""">&nbsp;</td></tr>")

                ' A category is printed only if at least one child line is non-zero. Inside it,
                ' zero lines are skipped, but the category total still uses cat.Total.
                For Each cat As Common_Objects.Category In mAssets.Categories
                    Dim IsTotalNotZero As Boolean = False
                    For Each r As Common_Objects.ReportAccount In cat.ChildAccounts
                        If r.Total <> 0 Then
                            IsTotalNotZero = True
                            Exit For
                        End If
                    Next

                    If IsTotalNotZero Then
                        sb.Append("<tr>")
                        sb.Append("<td width=""15%"">&nbsp;</td>")
                        sb.Append("<td width=""40%"">")
                        sb.Append(cat.CategoryName)
                        sb.Append("</td>")
                        sb.Append("<td width=""15%"">&nbsp;</td>")
                        sb.Append("<td width=""15%"">&nbsp;</td>")
                        sb.Append("<td width=""15%"">&nbsp;</td>")
                        sb.Append("</tr>")

                        For Each r As Common_Objects.ReportAccount In cat.ChildAccounts
                            If r.Total <> 0 Then
                                Dim sAccountLine As Object = AddAccountRow(r, 0, mTotalUpSubAccounts, False)
                                sb.Append(sAccountLine)
                            End If
                        Next
                        sb.Append("<tr>")
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append("<td>")
                        sb.Append(cat.CategoryName)
                        sb.Append(" Total</td>")
                        sb.Append("<td class=""total"" style=""text-align:right;"">")
                        sb.Append(FormatCurrency(cat.Total, 2))
                        sb.Append("</td>")
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append("</tr>")
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                    End If
                Next

                'Asset totals
                sb.Append("<tr>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td>Assets Total</td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td class=""grandtotalamount"">")
                sb.Append(FormatCurrency(mAssets.Total, 2))
                sb.Append("</td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("</tr>")

                sb.Append("<tr><td>&nbsp;</td></tr>")

                'Liabilities
                sb.Append("<tr>")
                sb.Append("<th colspan =""")
                sb.Append(SpanColumnCount.ToString)
                sb.Append(""" align=""center""><b>Liabilities and Equity</b></th>")
                sb.Append("</tr>")
                sb.Append("<tr><td colspan=""")
                sb.Append(SpanColumnCount.ToString)
                sb.Append(""">&nbsp;</td></tr>")

                For Each cat As Common_Objects.Category In mLiabilities.Categories
                    Dim IsTotalNotZero As Boolean = False
                    For Each r As Common_Objects.ReportAccount In cat.ChildAccounts
                        If r.Total <> 0 Then
                            IsTotalNotZero = True
                            Exit For
                        End If
                    Next

                    If IsTotalNotZero Then
                        sb.Append("<tr>")
                        sb.Append("<td width=""15%"">&nbsp;</td>")
                        sb.Append("<td width=""40%"">")
                        sb.Append(cat.CategoryName)
                        sb.Append("</td>")
                        sb.Append("<td width=""15%"">&nbsp;</td>")
                        sb.Append("<td width=""15%"">&nbsp;</td>")
                        sb.Append("<td width=""15%"">&nbsp;</td>")
                        sb.Append("</tr>")

                        For Each r As Common_Objects.ReportAccount In cat.ChildAccounts
                            If r.Total <> 0 Then
                                Dim sAccountLine As Object = AddAccountRow(r, 0, mTotalUpSubAccounts, True)
                                sb.Append(sAccountLine)
                            End If
                        Next
                        sb.Append("<tr>")
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append("<td>")
                        sb.Append(cat.CategoryName)
                        sb.Append(" Total</td>")
                        sb.Append("<td class=""total"" style=""text-align:right;"">")
                        sb.Append(FormatCurrency(cat.Total * -1, 2))
                        sb.Append("</td>")
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append("</tr>")
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                    End If
                Next

                'Total
                sb.Append("<tr>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td>")
                sb.Append(mLiabilities.Name)
                sb.Append(" Total</td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td class=""grandtotalamount"">")
                sb.Append(FormatCurrency(mLiabilities.Total * -1, 2))
                sb.Append("</td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("</tr>")

                sb.Append("</td></tr></table>")
                sb.Append("</table>")
                sb.Append(vbCrLf)
                sb.Append("</body></html>")

                mHTML = sb.ToString()

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        End Function

        ''' <summary>
        ''' Returns the HTML for one account row, plus its descendants when they are listed
        ''' separately. When TotalSubAccounts is True, every descendant's Total is folded into this
        ''' row and no child rows are written. When it is False, each child gets its own row with
        ''' its own total, indented one level deeper.
        ''' </summary>
        Private Function AddAccountRow(acct As Common_Objects.ReportAccount, NestCount As Integer, TotalSubAccounts As Boolean, debitPositive As Boolean)

            Dim acctTotal As Decimal = acct.Total

            If TotalSubAccounts AndAlso acct.ChildAccounts.Count > 0 Then
                For Each childAcct As Common_Objects.ReportAccount In acct.ChildAccounts
                    GetChildAccountTotals(childAcct, acctTotal)
                Next
            End If

            Dim sb As New StringBuilder("<tr>")

            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td>")
            ' The loop runs NestCount + 1 times, so even a top-level row gets one indent.
            ' NestCount 2 gives nine non-breaking spaces.
            For i = 0 To NestCount
                sb.Append("&nbsp;&nbsp;&nbsp;")
            Next
            sb.Append(acct.ToString)
            sb.Append("</td>")

            'Whether to show the debits as positive numbers (debit normal)
            sb.Append("<td align=""right"">")
            ' When debitPositive is True the amount is printed negated. The liability/equity side
            ' passes True, in line with its category and grand totals, which are also multiplied
            ' by -1.
            sb.Append(IIf(debitPositive, FormatCurrency(acctTotal * -1, 2), FormatCurrency(acctTotal, 2)))
            sb.Append("</td>")

            sb.Append("<td>&nbsp;</td>")
            sb.Append("</tr>")

            If Not TotalSubAccounts AndAlso acct.ChildAccounts.Count > 0 Then
                NestCount += 1
                For Each childAcct As Common_Objects.ReportAccount In acct.ChildAccounts
                    Dim sSubAcctRow As Object = AddAccountRow(childAcct, NestCount, TotalSubAccounts, debitPositive)
                    sb.Append(sSubAcctRow)
                Next
            End If

            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Adds acct and all of its descendants, at any depth, into acctTotal.
        ''' </summary>
        Private Sub GetChildAccountTotals(acct As Common_Objects.ReportAccount, ByRef acctTotal As Decimal)
            acctTotal += acct.Total

            If acct.ChildAccounts.Count > 0 Then
                For Each childAcct As Common_Objects.ReportAccount In acct.ChildAccounts
                    GetChildAccountTotals(childAcct, acctTotal)
                Next
            End If
        End Sub

    End Class

End Namespace
