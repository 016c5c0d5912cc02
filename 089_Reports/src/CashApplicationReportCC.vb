' Builds a cash application report as an HTML page, with one section per selected cost center.
' RunReport first writes the page head and styles through RunHTMLStyleSection. It then fills a
' DataSet with two stored-procedure result tables, Data for applications and PaymentData for
' payments, and calls RunHTMLReport, which reads those tables by name. RunHTMLReport adds
' synthetic rows to Data so that older credits and unapplied payments still appear. It then walks
' each cost center's rows, printing payment, application and leftover-balance lines, and gathers
' per-income-account payment and credit totals through GetAccountTotalObj into a summary table.
' All output accumulates in one StringBuilder created by the constructors and is never cleared, so
' the head must be written before the body and each run appends to what earlier runs wrote.
Imports CommonClasses
Imports CaliberData
Imports CaliberData.DataAccess
Imports System.Data.OleDb
Imports Integrations
Imports AlmeVo

''' <summary>
''' Report for one client and a date range, restricted to the cost centers handed in; ClientID,
''' ReportTitle and ClientName come from the base report type.
''' </summary>
Public Class CashApplicationReportCC
    Inherits ReportBase

    ''' <summary>
    ''' Stores the filters and cost center list; mURD stays Nothing, so the fixed inline stylesheet
    ''' and the full report body are produced.
    ''' </summary>
    Sub New(ByVal _cp As ConnectionParameters, _
            ByVal iClientID As Integer, _
            ByVal dStartDate As Date, _
            ByVal dEndDate As Date, _
            ByVal sReportName As String, _
            ByVal sClientName As String, _
            ByVal arCC As ArrayList)

        ' The base report is told which report type this is before any fields are set.
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.CashApplicationReportCC)

        ClientID = iClientID
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        mARCCS = arCC
        ' Widens the range to whole days: the start drops to 00:00:00 and the end moves to
        ' 23:59:59 of its day, so any time parts passed in are ignored. Later range checks use <
        ' mEndDate, so a posting stamped exactly 23:59:59 falls outside.
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
        ' The single buffer every Run method appends to.
        msbHTML = New System.Text.StringBuilder
    End Sub

    ''' <summary>
    ''' Same as the other constructor but also keeps a user report definition; when it is set,
    ''' RunHTMLStyleSection builds styles from it and RunHTMLReport appends no body.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal AccountID As Integer, ByVal AccountName As String, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal sReportName As String, ByVal sClientName As String, ByVal arCC As System.Collections.ArrayList, ByVal urd As UserReportDefinition)

        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.CashApplicationReportCC)

        mURD = urd
        ClientID = iClientID
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        mARCCS = arCC
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
        msbHTML = New System.Text.StringBuilder
    End Sub

    ''' <summary>
    ''' Both constructors replace these defaults.
    ''' </summary>
    Private mStartDate As Date = Date.Today, mEndDate As Date = Date.Today
    Private mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' Filled by RunReport with tables named Data and PaymentData; RunHTMLReport reads them by
    ''' those names, so RunReport must fill it first.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Per-income-account totals for the cost center being printed; a new list is made at the start
    ''' of each cost center, and GetAccountTotalObj searches and extends it.
    ''' </summary>
    Private mAcctTotals As ArrayList
    ''' <summary>
    ''' Cost centers to report, each a SharedObjects.ComboObj whose ID filters rows and whose Text
    ''' appears in the section title.
    ''' </summary>
    Private mARCCS As ArrayList
    Private msbHTML As System.Text.StringBuilder

    ''' <summary>
    ''' Running payment and credit sums for one income account within a cost center section;
    ''' sortable by account number for the summary table.
    ''' </summary>
    Private Class AccountTotals
        Implements IComparable

        Private mAccountID As Integer
        Private mAccountNumber As String = ""
        Private mAccountName As String = ""
        ''' <summary>
        ''' Sum of applied amounts and balances from rows flagged IsBankLink; rows without the flag
        ''' go to mCredTotal instead.
        ''' </summary>
        Private mTotal As Decimal = 0
        Private mCredTotal As Decimal = 0
        Public Property AccountID() As Integer
            Get
                Return mAccountID
            End Get
            Set(ByVal Value As Integer)
                mAccountID = Value
            End Set
        End Property
        Public Property AccountNumber() As String
            Get
                Return mAccountNumber
            End Get
            Set(ByVal Value As String)
                mAccountNumber = Value
            End Set
        End Property
        Public Property AccountName() As String
            Get
                Return mAccountName
            End Get
            Set(ByVal Value As String)
                mAccountName = Value
            End Set
        End Property

        Public Property PaymentTotal() As Decimal
            Get
                Return mTotal
            End Get
            Set(ByVal Value As Decimal)
                mTotal = Value
            End Set
        End Property
        Public Property CreditTotal() As Decimal
            Get
                Return mCredTotal
            End Get
            Set(ByVal Value As Decimal)
                mCredTotal = Value
            End Set
        End Property

        ''' <summary>
        ''' Formats as number then name, for example "4010 - Dues".
        ''' </summary>
        Public Overrides Function toString() As String
            Return mAccountNumber & " - " & mAccountName
        End Function

        ''' <summary>
        ''' Orders by AccountNumber as text through String.Compare, so "100" sorts before "20"; the
        ''' argument must be another AccountTotals or the cast throws.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            Return [String].Compare(mAccountNumber, CType(obj, AccountTotals).AccountNumber)
        End Function

    End Class

    Public Overrides ReadOnly Property ReportName As String
        Get
            ' Fixed identifier of this report, independent of the title passed in.
            Return "CashApplicationReportCC"
        End Get
    End Property

    ''' <summary>
    ''' Builds the report body from mDS in two stages: first it adds synthetic rows to Data, then
    ''' for each cost center it writes a detail table and a summary table. Failures inside the main
    ''' block come back as False with the exception message in erMsg. Anything escaping is logged as
    ''' a fault and rethrown, and the elapsed time is logged either way.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' The reflection lookup picks the overload taking a ByRef String, so the timing log is
        ' tied to this method.
        LoggingService.MethodTimeLogger.Enter(GetType(CashApplicationReportCC).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Only the default layout builds a body; with a user report definition set, the method
            ' returns True having appended nothing.
            If Not mURD Is Nothing Then
            Else

                Try

                    Dim st As Date
                    Dim et As Date

                    st = Date.Now
                    ' Number of detail columns; each title row spans all of them.
                    Dim ColCount As Integer = 9
                    Dim dtData As DataTable = mDS.Tables("Data")
                    Dim dtPaymentData As DataTable = mDS.Tables("PaymentData")
                    ' Marks payment rows already shown or settled; Nothing means still open.
                    ' Adding the column throws if it already exists, so this expects PaymentData
                    ' fresh from RunReport.
                    dtPaymentData.Columns.Add("Used", GetType(String))

                    ' Sorted on AccountNumber then CostCenterID, so FindRows below must take those
                    ' two keys in that order. The view tracks rows added to dtData, including
                    ' those added during the loop that follows.
                    Dim dvSearchData As DataView = New DataView(dtData, String.Empty, "AccountNumber,CostCenterID", DataViewRowState.CurrentRows)
                    Dim dvSearchPaymentData As DataView

                    '==========================================================================
                    'To include in rebate report those credits negated before the 
                    'start of the report, negate the credits and credit balance field 
                    'for reporting in current month.
                    Dim previousCredits() As DataRow = dtData.Select("PaymentPostingDate<#" & mStartDate.ToString("yyyy-MM-dd") & "#")
                    ' The Select filter uses a #yyyy-MM-dd# literal, which means midnight of the
                    ' start day, so every row posted before the range is copied. Each copy keeps
                    ' the payment details, moves the payment account into the income account
                    ' columns and flips the sign of the applied amount, for example 50 becomes
                    ' -50, while the original row stays in the table.
                    For Each negativeCredit As DataRow In previousCredits
                        Dim newCredit As DataRow = dtData.NewRow
                        newCredit("IsBankLink") = negativeCredit("IsBankLink")
                        newCredit("IncomeAccountNumber") = negativeCredit("PaymentAccountNumber")
                        newCredit("IncomeAccountName") = negativeCredit("PaymentAccountName")
                        newCredit("IncomeAccountID") = negativeCredit("PaymentAccountID")
                        newCredit("AccountNumber") = negativeCredit("AccountNumber")
                        newCredit("AppliedAmount") = (xNullFunctions.decNull(negativeCredit("AppliedAmount"))) * -1
                        newCredit("UnitNumber") = negativeCredit("UnitNumber")
                        newCredit("LotNumber") = negativeCredit("LotNumber")
                        newCredit("DisplayName") = negativeCredit("DisplayName")
                        newCredit("PaymentAmount") = negativeCredit("PaymentAmount")
                        newCredit("PaymentID") = negativeCredit("PaymentID")
                        newCredit("ApplicationDate") = negativeCredit("ApplicationDate")
                        newCredit("PaymentPostingDate") = negativeCredit("PaymentPostingDate")
                        newCredit("CostCenterID") = negativeCredit("CostCenterID")
                        dtData.Rows.Add(newCredit)
                    Next
                    ' Commits the copied rows before the payment passes read the table.
                    dtData.AcceptChanges()

                    ' Reused later as the loop variable of the per-cost-center detail loop.
                    Dim paymentRow As DataRow
                    For Each paymentRow In dtPaymentData.Rows
                        ' A payment whose account and cost center have no Data row gets a
                        ' synthetic row that applies the whole payment to its own income account:
                        ' AppliedAmount is minus PaymentAmount, and the application date is the
                        ' posting date. Because the view sees rows added here, only the first such
                        ' payment per account and cost center is added in this pass. Later ones
                        ' match that new row and are left for the PaymentID pass.
                        If dvSearchData.FindRows(New Object() {paymentRow.Item("AccountNumber"), paymentRow.Item("CostCenterID")}).Length = 0 Then

                            Dim np As DataRow = dtData.NewRow
                            np.Item("IsBankLink") = paymentRow.Item("IsBankLink")
                            np.Item("IncomeAccountNumber") = paymentRow.Item("IncomeAccountNumber")
                            np.Item("IncomeAccountName") = paymentRow.Item("IncomeAccountName")
                            np.Item("IncomeAccountID") = paymentRow.Item("IncomeAccountID")
                            np.Item("AccountNumber") = paymentRow.Item("AccountNumber")
                            np.Item("AppliedAmount") = (xNullFunctions.decNull(paymentRow.Item("PaymentAmount"))) * -1
                            np.Item("UnitNumber") = paymentRow.Item("UnitNumber")
                            np.Item("LotNumber") = paymentRow.Item("LotNumber")
                            np.Item("DisplayName") = paymentRow.Item("DisplayName")
                            np.Item("PaymentAmount") = paymentRow.Item("PaymentAmount")
                            np.Item("PaymentID") = paymentRow.Item("PaymentID")
                            np.Item("ApplicationDate") = paymentRow.Item("PaymentPostingDate")
                            np.Item("PaymentPostingDate") = paymentRow.Item("PaymentPostingDate")
                            np.Item("CostCenterID") = paymentRow.Item("CostCenterID")
                            dtData.Rows.Add(np)
                            ' Marks the payment as represented, so neither the second pass nor the
                            ' balance settlement handles it again.
                            paymentRow("Used") = "X"
                        End If
                    Next
                    dtData.AcceptChanges()
                    dvSearchData = Nothing

                    ' Re-sorted on PaymentID then CostCenterID so the second pass can look up rows
                    ' by payment.
                    dvSearchData = New DataView(dtData, String.Empty, "PaymentID, CostCenterID", DataViewRowState.CurrentRows)

                    ' Only payments the first pass did not synthesize.
                    Dim paymentAcctRows() As DataRow = dtPaymentData.Select("USED IS NULL")


                    Dim paymentAcctRow As DataRow
                    For Each paymentAcctRow In paymentAcctRows
                        ' A payment with no Data row for its own ID in that cost center gets the
                        ' same kind of synthetic row, so payments that share an account with
                        ' applied payments still appear.
                        If dvSearchData.FindRows(New Object() {paymentAcctRow.Item("PaymentID"), paymentAcctRow.Item("CostCenterID")}).Length = 0 Then
                            Dim npa As DataRow = dtData.NewRow
                            npa.Item("IsBankLink") = paymentAcctRow.Item("IsBankLink")
                            npa.Item("IncomeAccountNumber") = paymentAcctRow.Item("IncomeAccountNumber")
                            npa.Item("IncomeAccountName") = paymentAcctRow.Item("IncomeAccountName")
                            npa.Item("IncomeAccountID") = paymentAcctRow.Item("IncomeAccountID")
                            npa.Item("AccountNumber") = paymentAcctRow.Item("AccountNumber")
                            npa.Item("AppliedAmount") = (xNullFunctions.decNull(paymentAcctRow.Item("PaymentAmount"))) * -1
                            npa.Item("UnitNumber") = paymentAcctRow.Item("UnitNumber")
                            npa.Item("LotNumber") = paymentAcctRow.Item("LotNumber")
                            npa.Item("DisplayName") = paymentAcctRow.Item("DisplayName")
                            npa.Item("PaymentAmount") = paymentAcctRow.Item("PaymentAmount")
                            npa.Item("PaymentID") = paymentAcctRow.Item("PaymentID")
                            npa.Item("ApplicationDate") = paymentAcctRow.Item("PaymentPostingDate")
                            npa.Item("PaymentPostingDate") = paymentAcctRow.Item("PaymentPostingDate")
                            npa.Item("CostCenterID") = paymentAcctRow.Item("CostCenterID")
                            dtData.Rows.Add(npa)
                            paymentAcctRow("Used") = "X"
                        End If
                    Next

                    dtData.AcceptChanges()
                    dvSearchData = Nothing
                    '==========================================================================

                    '==========================================================================
                    'For each cost center...
                    For cci As Integer = 0 To mARCCS.Count - 1

                        ' Per-section totals list; it must exist before GetAccountTotalObj is
                        ' called.
                        mAcctTotals = New ArrayList

                        ' Items are converted to ComboObj; any other item type fails here and the
                        ' report ends with an error message.
                        Dim obj As SharedObjects.ComboObj = mARCCS.Item(cci)
                        Dim intCostCenterID As Integer = obj.ID

                        ' Each section opens with title rows spanning all columns inside a thead,
                        ' which the print stylesheet repeats on every printed page.
                        msbHTML.Append("<table width = ""100%"" border = ""0"">")
                        msbHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                        msbHTML.Append("<thead>")
                        msbHTML.Append("<tr><td class=""header"" colspan=""")
                        msbHTML.Append(ColCount.ToString)
                        msbHTML.Append(""">")
                        ' Client name and title are HTML-encoded before insertion.
                        msbHTML.Append(System.Net.WebUtility.HtmlEncode(Me.ClientName))
                        msbHTML.Append("</td></tr>")
                        msbHTML.Append("<tr><td class=""header"" colspan=""")
                        msbHTML.Append(ColCount.ToString)
                        msbHTML.Append(""">")
                        msbHTML.Append(System.Net.WebUtility.HtmlEncode(Me.ReportTitle & " - " & obj.Text))
                        msbHTML.Append("</td></tr>")
                        msbHTML.Append("<tr><td class=""header"" colspan=""")
                        msbHTML.Append(ColCount.ToString)
                        msbHTML.Append(""">")
                        msbHTML.Append(mStartDate.ToShortDateString)
                        msbHTML.Append(" - ")
                        msbHTML.Append(mEndDate.ToShortDateString)
                        msbHTML.Append("</td></tr>")

                        msbHTML.Append("<tr><td>&nbsp;</td></tr>")

                        msbHTML.Append("<tr>")
                        msbHTML.Append("<th align=""left"">Unit</th>")
                        msbHTML.Append("<th align=""left"">Account Number</th>")
                        msbHTML.Append("<th align=""left"">Owner</th>")
                        msbHTML.Append("<th align=""left"">Date</th>")
                        msbHTML.Append("<th align=""left"">Credit</th>")
                        msbHTML.Append("<th align=""left"">Payment</th>")
                        msbHTML.Append("<th align=""left"">Income Account</th>")
                        msbHTML.Append("<th align=""right"">Applied Amount</th>")
                        msbHTML.Append("<th align=""center"">Application Date</th>")
                        msbHTML.Append("</tr>")
                        msbHTML.Append("</thead>")

                        Dim strAcctNum As String = ""
                        Dim intPaymentID As Integer = 0
                        ' Running balance of the current payment: its PaymentAmount plus each of
                        ' its AppliedAmount values.
                        Dim decPaymentTotal As Decimal = 0
                        ' This cost center's rows, original and synthetic, ordered by unit, lot,
                        ' payment and income account. Rows of one payment sit together when they
                        ' share unit and lot, which the grouping below relies on.
                        Dim paymentRows() As DataRow = dtData.Select("CostCenterID=" & intCostCenterID, "UnitNumber, LotNumber, PaymentID, IncomeAccountNumber")
                        ' Open payment rows keyed by PaymentID and CostCenterID; a row leaves the
                        ' view once its Used column is set.
                        dvSearchPaymentData = New DataView(dtPaymentData, "USED IS NULL", "PaymentID, CostCenterID", DataViewRowState.CurrentRows)
                        For Each paymentRow In paymentRows
                            ' When a new payment starts, the previous one is settled. Each open
                            ' PaymentData row for it is marked used. If its balance is nonzero and
                            ' it was posted within the range, a line shows the negated balance
                            ' under that row's income account. For example, a payment of 100 with
                            ' applications of -60 and -30 leaves 10, which is shown as -10; a
                            ' synthetic row of -100 leaves 0 and prints nothing. The first row
                            ' skips this because intPaymentID is still 0.
                            If intPaymentID <> xNullFunctions.iNull(paymentRow.Item("PaymentID")) And intPaymentID > 0 Then

                                ' Each matching open row gets its own line carrying the same
                                ' balance.
                                Dim arrFoundRows() As DataRowView = dvSearchPaymentData.FindRows({intPaymentID, intCostCenterID})
                                For Each dataRowView As DataRowView In arrFoundRows
                                    ' Editing through the row view writes to the underlying
                                    ' PaymentData row, so the table Select after the loop also
                                    ' sees the mark.
                                    dataRowView.BeginEdit()
                                    dataRowView.Item("Used") = "X"
                                    dataRowView.EndEdit()

                                    If decPaymentTotal <> 0 And xNullFunctions.dNull(dataRowView.Item("PaymentPostingDate")) >= mStartDate And xNullFunctions.dNull(dataRowView.Item("PaymentPostingDate")) < mEndDate Then
                                        msbHTML.Append("<tr>")


                                        msbHTML.Append("<td>&nbsp;</td>")
                                        msbHTML.Append("<td>&nbsp;</td>")
                                        msbHTML.Append("<td>&nbsp;</td>")

                                        msbHTML.Append("<td>&nbsp;</td>")
                                        msbHTML.Append("<td>&nbsp;</td>")
                                        msbHTML.Append("<td>&nbsp;</td>")

                                        msbHTML.Append("<td align=""left"">")
                                        msbHTML.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dataRowView.Item("IncomeAccountNumber"))))
                                        msbHTML.Append(" - ")
                                        msbHTML.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dataRowView.Item("IncomeAccountName"))))
                                        msbHTML.Append("</td>")

                                        If xNullFunctions.bNull(paymentRow.Item("IsBankLink")) Then
                                            msbHTML.Append("<td align=""right"">")
                                            msbHTML.Append(FormatCurrency(xNullFunctions.decNull(decPaymentTotal * -1), 2))
                                            msbHTML.Append("</td>")
                                        Else
                                            msbHTML.Append("<td align=""right"">")
                                            msbHTML.Append(FormatCurrency(xNullFunctions.decNull(decPaymentTotal * -1), 2))
                                            msbHTML.Append("</td>")
                                        End If

                                        msbHTML.Append("<td align=""center"">")
                                        msbHTML.Append(CDate(xNullFunctions.dNull(dataRowView.Item("PaymentPostingDate"))).ToShortDateString)
                                        msbHTML.Append("</td>")
                                        msbHTML.Append("</tr>")

                                        ' The balance counts toward that income account's totals:
                                        ' the payment total for bank-link rows, the credit total
                                        ' otherwise.
                                        Dim mAcct As AccountTotals = GetAccountTotalObj(xNullFunctions.iNull(dataRowView.Item("IncomeAccountID")), xNullFunctions.sNull(dataRowView.Item("IncomeAccountName")), xNullFunctions.sNull(dataRowView.Item("IncomeAccountNumber")))
                                        If xNullFunctions.bNull(dataRowView.Item("IsBankLink")) Then
                                            mAcct.PaymentTotal += (decPaymentTotal * -1)
                                        Else
                                            mAcct.CreditTotal += (decPaymentTotal * -1)
                                        End If

                                    End If
                                Next
                            End If

                            ' A blank spacer row separates account groups, but none comes before
                            ' the first group.
                            If strAcctNum <> xNullFunctions.sNull(paymentRow.Item("AccountNumber")) AndAlso strAcctNum <> "" Then
                                msbHTML.Append("<tr><td>&nbsp;</td></tr>")
                            End If

                            ' Each detail row's applied amount is added to its income account's
                            ' totals, split by IsBankLink.
                            Dim intIncAcctID As Integer = xNullFunctions.iNull(paymentRow.Item("IncomeAccountID"))
                            Dim mAcct1 As AccountTotals = GetAccountTotalObj(intIncAcctID, xNullFunctions.sNull(paymentRow.Item("IncomeAccountName")), xNullFunctions.sNull(paymentRow.Item("IncomeAccountNumber")))
                            If xNullFunctions.bNull(paymentRow.Item("IsBankLink")) Then
                                mAcct1.PaymentTotal += xNullFunctions.decNull(paymentRow.Item("AppliedAmount"))
                            Else
                                mAcct1.CreditTotal += xNullFunctions.decNull(paymentRow.Item("AppliedAmount"))
                            End If

                            msbHTML.Append("<tr>")
                            ' Account columns print only on the first row of an account group;
                            ' later rows leave them blank.
                            If strAcctNum <> xNullFunctions.sNull(paymentRow.Item("AccountNumber")) Then
                                strAcctNum = xNullFunctions.sNull(paymentRow.Item("AccountNumber"))

                                Dim strUnitNum As String = ""
                                ' Unit falls back to the lot number when blank, and a value of "0"
                                ' is shown as empty.
                                If xNullFunctions.sNull(paymentRow.Item("UnitNumber")) = "" Then
                                    strUnitNum = xNullFunctions.sNull(paymentRow.Item("LotNumber"))
                                Else
                                    strUnitNum = xNullFunctions.sNull(paymentRow.Item("UnitNumber"))
                                End If

                                If strUnitNum = "0" Then
                                    strUnitNum = ""
                                End If

                                msbHTML.Append("<td>")
                                msbHTML.Append(System.Net.WebUtility.HtmlEncode(strUnitNum))
                                msbHTML.Append("</td>")

                                Dim strAccountNumber As String = ""
                                strAccountNumber = xNullFunctions.sNull(paymentRow.Item("AccountNumber"))

                                msbHTML.Append("<td>")
                                msbHTML.Append(System.Net.WebUtility.HtmlEncode(strAccountNumber))
                                msbHTML.Append("</td>")
                                msbHTML.Append("<td align=""left"">")
                                msbHTML.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(paymentRow.Item("DisplayName"))))
                                msbHTML.Append("</td>")
                            Else
                                msbHTML.Append("<td>&nbsp;</td>")
                                msbHTML.Append("<td>&nbsp;</td>")
                                msbHTML.Append("<td>&nbsp;</td>")
                            End If

                            ' Date and amount print only on a payment's first row. Bank-link
                            ' payments fill the Payment column and the rest fill the Credit
                            ' column, matching the header order of Credit then Payment.
                            If xNullFunctions.iNull(paymentRow.Item("PaymentID")) <> intPaymentID Then

                                msbHTML.Append("<td>")
                                msbHTML.Append(CDate(xNullFunctions.dNull(paymentRow.Item("PaymentPostingDate"))).ToShortDateString)
                                msbHTML.Append("</td>")
                                If xNullFunctions.bNull(paymentRow.Item("IsBankLink")) Then
                                    msbHTML.Append("<td>&nbsp;</td>")

                                    msbHTML.Append("<td>")
                                    msbHTML.Append(FormatCurrency(xNullFunctions.decNull(paymentRow.Item("PaymentAmount")), 2))
                                    msbHTML.Append("</td>")
                                Else
                                    msbHTML.Append("<td>")
                                    msbHTML.Append(FormatCurrency(xNullFunctions.decNull(paymentRow.Item("PaymentAmount")), 2))
                                    msbHTML.Append("</td>")
                                    msbHTML.Append("<td>&nbsp;</td>")
                                End If


                                ' Setting intPaymentID here makes the settlement check at the top
                                ' of the loop fire on the next payment's first row; the balance
                                ' restarts at this payment's amount.
                                intPaymentID = xNullFunctions.iNull(paymentRow.Item("PaymentID"))
                                decPaymentTotal = xNullFunctions.decNull(paymentRow.Item("PaymentAmount"))

                            Else

                                msbHTML.Append("<td>&nbsp;</td>")
                                msbHTML.Append("<td>&nbsp;</td>")
                                msbHTML.Append("<td>&nbsp;</td>")

                            End If

                            msbHTML.Append("<td align=""left"">")
                            msbHTML.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(paymentRow.Item("IncomeAccountNumber"))))
                            msbHTML.Append(" - ")
                            msbHTML.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(paymentRow.Item("IncomeAccountName"))))
                            msbHTML.Append("</td>")

                            msbHTML.Append("<td align=""right"">")
                            msbHTML.Append(FormatCurrency(xNullFunctions.decNull(paymentRow.Item("AppliedAmount")), 2))
                            msbHTML.Append("</td>")
                            msbHTML.Append("<td align=""center"">")
                            msbHTML.Append(CDate(xNullFunctions.dNull(paymentRow.Item("ApplicationDate"))).ToShortDateString)
                            msbHTML.Append("</td>")
                            ' Runs after the reset above, so a payment's first row already counts
                            ' toward its balance.
                            decPaymentTotal += xNullFunctions.decNull(paymentRow.Item("AppliedAmount"))

                            msbHTML.Append("</tr>")
                        Next

                        ' The loop settles each payment only when the next one starts, so the cost
                        ' center's last payment is settled here under the same rules. intPaymentID
                        ' is 0 when the cost center had no rows, which skips this step.
                        If intPaymentID > 0 Then
                            ' Select reads the Used marks set through the views, so rows already
                            ' settled are skipped.
                            Dim noAppliedAmtRows() As DataRow = dtPaymentData.Select("USED IS NULL AND PaymentID = " & intPaymentID & " AND CostCenterID=" & intCostCenterID)
                            For Each noAppliedAmtRow As DataRow In noAppliedAmtRows
                                noAppliedAmtRow("Used") = "X"
                                If decPaymentTotal <> 0 And xNullFunctions.dNull(noAppliedAmtRow.Item("PaymentPostingDate")) >= mStartDate And xNullFunctions.dNull(noAppliedAmtRow.Item("PaymentPostingDate")) < mEndDate Then

                                    msbHTML.Append("<tr>")


                                    msbHTML.Append("<td>&nbsp;</td>")
                                    msbHTML.Append("<td>&nbsp;</td>")
                                    msbHTML.Append("<td>&nbsp;</td>")

                                    msbHTML.Append("<td>&nbsp;</td>")
                                    msbHTML.Append("<td>&nbsp;</td>")
                                    msbHTML.Append("<td>&nbsp;</td>")

                                    msbHTML.Append("<td align=""left"">")
                                    msbHTML.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(noAppliedAmtRow.Item("IncomeAccountNumber"))))
                                    msbHTML.Append(" - ")
                                    msbHTML.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(noAppliedAmtRow.Item("IncomeAccountName"))))
                                    msbHTML.Append("</td>")

                                    If xNullFunctions.bNull(noAppliedAmtRow.Item("IsBankLink")) Then
                                        msbHTML.Append("<td>")
                                        msbHTML.Append(FormatCurrency(xNullFunctions.decNull(decPaymentTotal * -1), 2))
                                        msbHTML.Append("</td>")

                                    Else
                                        msbHTML.Append("<td>")
                                        msbHTML.Append(FormatCurrency(xNullFunctions.decNull(decPaymentTotal * -1), 2))
                                        msbHTML.Append("</td>")
                                    End If

                                    msbHTML.Append("<td align=""center"">")
                                    msbHTML.Append(CDate(xNullFunctions.dNull(noAppliedAmtRow.Item("PaymentPostingDate"))).ToShortDateString)
                                    msbHTML.Append("</td>")

                                    msbHTML.Append("</tr>")

                                    Dim mAcct As AccountTotals = GetAccountTotalObj(xNullFunctions.iNull(noAppliedAmtRow.Item("IncomeAccountID")), xNullFunctions.sNull(noAppliedAmtRow.Item("IncomeAccountName")), xNullFunctions.sNull(noAppliedAmtRow.Item("IncomeAccountNumber")))
                                    If xNullFunctions.bNull(noAppliedAmtRow.Item("IsBankLink")) Then
                                        mAcct.PaymentTotal += (decPaymentTotal * -1)
                                    Else
                                        mAcct.CreditTotal += (decPaymentTotal * -1)
                                    End If

                                End If
                            Next
                        End If

                        msbHTML.Append("</td></tr></table>")

                        ' Second table of the section: per-income-account totals.
                        msbHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""5"" border=""0"">")

                        msbHTML.Append("<tr><td>&nbsp;</td></tr>")
                        msbHTML.Append("<tr><td>&nbsp;</td></tr>")
                        msbHTML.Append("<tr><td>&nbsp;</td></tr>")

                        msbHTML.Append("<tr>")
                        msbHTML.Append("<th align=""left"" width=""10%"">Account Number</th>")
                        msbHTML.Append("<th align=""left"" width =""25%"">Account Name</th>")
                        msbHTML.Append("<th align=""right"" width=""15%"">Payment Total</th>")
                        msbHTML.Append("<th align=""right"" width=""15%"">Credit Total</th>")
                        msbHTML.Append("<th align=""center"" width=""30%""></th>")
                        msbHTML.Append("</tr>")

                        ' Sorted by income account number through AccountTotals.CompareTo.
                        mAcctTotals.Sort()

                        ' Column totals of the summary, summed from the sorted entries.
                        Dim oTotal As Decimal = 0
                        Dim oTotalCredits As Decimal = 0
                        For Each at As AccountTotals In mAcctTotals
                            msbHTML.Append("<tr>")
                            msbHTML.Append("<td align=""left"">")
                            msbHTML.Append(System.Net.WebUtility.HtmlEncode(at.AccountNumber))
                            msbHTML.Append("</td>")
                            msbHTML.Append("<td align=""left"">")
                            msbHTML.Append(System.Net.WebUtility.HtmlEncode(at.AccountName))
                            msbHTML.Append("</td>")
                            msbHTML.Append("<td align=""right"">")
                            msbHTML.Append(FormatCurrency(at.PaymentTotal, 2))
                            msbHTML.Append("</td>")
                            msbHTML.Append("<td align=""right"">")
                            msbHTML.Append(FormatCurrency(at.CreditTotal, 2))
                            msbHTML.Append("</td>")
                            msbHTML.Append("<td align=""left"">&nbsp;</td>")
                            msbHTML.Append("</tr>")
                            oTotal += at.PaymentTotal
                            oTotalCredits += at.CreditTotal
                        Next

                        msbHTML.Append("<tr>")
                        msbHTML.Append("<td  align=""left"">&nbsp;</td>")
                        msbHTML.Append("<td align=""left"">&nbsp;</td>")
                        msbHTML.Append("<td class=""total"" align=""right"">")
                        msbHTML.Append(FormatCurrency(oTotal, 2))
                        msbHTML.Append("</td>")

                        msbHTML.Append("<td class=""total"" align=""right"">")
                        msbHTML.Append(FormatCurrency(oTotalCredits, 2))
                        msbHTML.Append("</td>")


                        msbHTML.Append("<td align=""left"">&nbsp;</td>")
                        msbHTML.Append("</tr>")

                        msbHTML.appendline("</td></tr></table>")

                        ' A page break separates cost center sections but does not follow the last
                        ' one.
                        If cci <> mARCCS.Count - 1 Then
                            msbHTML.AppendLine("<p class=""break"">&nbsp;</p>")
                        End If
                    Next

                    ' Closes the outer table and the document opened by RunHTMLStyleSection.
                    msbHTML.appendline("</table>")
                    msbHTML.appendline("</body></html>")
                    ' The whole page, the head from RunHTMLStyleSection plus this body, becomes
                    ' the report output.
                    mHTML = msbHTML.ToString

                    et = Date.Now
                    Dim s As TimeSpan = et.Subtract(st)
                    Dim iSeconds As Long = s.TotalSeconds

                Catch ex As Exception
                    ' Any exception from the data passes or HTML building comes back as False with
                    ' its message.
                    erMsg = ex.Message
                    Return False
                End Try
            End If
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(CashApplicationReportCC).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(CashApplicationReportCC).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Runs the whole report in order: head and styles, two data loads, then the body. A step
    ''' reporting failure stops the run with False and its message in erMsg. Exceptions inside are
    ''' turned into False as well, and anything escaping is logged as a fault and rethrown.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(CashApplicationReportCC).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try

                ' Must come first, because the body is appended to the same buffer after it.
                If Not RunHTMLStyleSection(erMsg) Then Return False

                ' Table-valued input named @CostCenterIDs with one ID row per selected cost
                ' center; both stored procedures receive it.
                Dim _tables As New Dictionary(Of String, DataTable)
                Dim ccdt As New DataTable("CostCenters")
                ccdt.Columns.Add("ID", GetType(Integer))
                For Each obj As SharedObjects.ComboObj In mARCCS
                    ccdt.Rows.Add(New Object() {obj.ID})
                Next
                _tables.Add("@CostCenterIDs", ccdt)

                Dim rptName As String = ReportTitle

                mDS = New DataSet
                Dim _params As New ArrayList
                ' Client and the whole-day range set by the constructor.
                _params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0))
                _params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input, 0))
                _params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input, 0))
                Dim sqlParams() As OleDbParameter = _params.ToArray(GetType(OleDbParameter))

                ' Application rows go into a table named Data; on a False result the run stops
                ' with the returned message.
                If Not Globals.DT.ExecuteSPFillWithTableInputs(_tables, sqlParams, "[LoadCashApplicationReportDataCC]", "Data", mDS, erMsg) Then Return False
                ' New parameter objects are built for the second call instead of reusing the first
                ' array.
                _params.Clear()

                _params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0))
                _params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input, 0))
                _params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input, 0))
                sqlParams = _params.ToArray(GetType(OleDbParameter))

                ' Payment rows go into PaymentData in the same DataSet, which RunHTMLReport needs
                ' alongside Data.
                If Not Globals.DT.ExecuteSPFillWithTableInputs(_tables, sqlParams, "[LoadCashApplicationReportPaymentDataCC]", "PaymentData", mDS, erMsg) Then Return False

                ' The body is built only after both tables are filled.
                If Not RunHTMLReport(erMsg) Then Return False
                Return True

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(CashApplicationReportCC).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(CashApplicationReportCC).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Writes the document head and styles into the buffer. With a user report definition, it sorts
    ''' that definition's columns and takes the style section from Functions.BuildStyleSection.
    ''' Otherwise it writes a print helper script and a fixed stylesheet for bodyStyle tables,
    ''' header and total cells, and page breaks. Only the second path catches exceptions into erMsg.
    ''' </summary>
    Public Function RunHTMLStyleSection(ByRef erMsg As String) As Boolean

        If Not mURD Is Nothing Then
            mURD.SortColumns()
            msbHTML.AppendLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            msbHTML.AppendLine("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            msbHTML.AppendLine("<head><title>" & System.Net.WebUtility.HtmlEncode(Me.ReportTitle) & "</title></head><body>")
            msbHTML.appendline(Functions.BuildStyleSection(mURD, True, 0))
        Else
            Try

                msbHTML.AppendLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                msbHTML.AppendLine("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                msbHTML.AppendLine("<head><title>")
                msbHTML.AppendLine(System.Net.WebUtility.HtmlEncode(Me.ReportTitle))
                msbHTML.AppendLine("</title>")
                ' fPrint hides the elements with ids lPrint and lClose, prints the window, and
                ' then shows them again.
                msbHTML.AppendLine("<script language=""javascript"" type=""text/javascript""> ")
                msbHTML.AppendLine("function fPrint()")
                msbHTML.AppendLine("{")
                msbHTML.AppendLine(" document.all.lPrint.style.visibility = ""hidden"";")
                msbHTML.AppendLine(" document.all.lClose.style.visibility = ""hidden"";")
                msbHTML.AppendLine(" window.print();")
                msbHTML.AppendLine(" document.all.lPrint.style.visibility = ""visible"";")
                msbHTML.AppendLine(" document.all.lClose.style.visibility = ""visible"";")
                msbHTML.AppendLine("}")
                msbHTML.AppendLine("</script> </head><body>")

                msbHTML.AppendLine("<style type=""text/css"">")
                msbHTML.AppendLine("table.bodyStyle {")
                msbHTML.AppendLine("background-color: white;")
                msbHTML.AppendLine("cellpadding:0;cellspacing:0;")
                msbHTML.AppendLine("}")
                msbHTML.AppendLine("table.bodyStyle th {")
                msbHTML.AppendLine("font-family:Arial;font-size:8pt; font-weight:bold;")
                msbHTML.AppendLine("cellpadding:0;cellspacing:0;")
                msbHTML.AppendLine("border-style:groove;")
                msbHTML.AppendLine("border-bottom-width:2px;")
                msbHTML.AppendLine("border-top-width:0px;")
                msbHTML.AppendLine("border-right-width:0px;")
                msbHTML.AppendLine("border-left-width:0px;}")
                msbHTML.AppendLine("table.bodyStyle td.header {")
                msbHTML.AppendLine("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                msbHTML.AppendLine("}")
                msbHTML.AppendLine("table.bodyStyle td {")
                msbHTML.AppendLine("font-family:Arial;font-size:8pt;")
                msbHTML.AppendLine("mso-number-format:\@;")
                msbHTML.AppendLine("}")
                msbHTML.AppendLine("table.bodyStyle td.total {")
                msbHTML.AppendLine("font-family:Arial;font-size:8pt;")
                msbHTML.AppendLine("cellpadding:0;")
                msbHTML.AppendLine("border-style:groove;")
                msbHTML.AppendLine("border-bottom-width:0px;")
                msbHTML.AppendLine("border-top-width:1px;")
                msbHTML.AppendLine("border-right-width:0px;")
                msbHTML.AppendLine("border-left-width:0px;}")
                ' When printed, thead repeats at the top of every page, so each section's titles
                ' and column headers reappear.
                msbHTML.AppendLine("@media print {")
                msbHTML.AppendLine("thead {display: table-header-group;}")
                msbHTML.AppendLine("}")
                msbHTML.AppendLine("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                ' Used by the break paragraph placed between cost center sections.
                msbHTML.AppendLine("p.break { page-break-before: always; }")
                msbHTML.AppendLine("</style>")

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        End If

        Return True

    End Function
    ''' <summary>
    ''' Returns the totals entry for an income account, matching on AccountID only. A new entry is
    ''' created the first time an ID is seen, so the name and number from that first row are kept
    ''' even if later rows differ. The result is typed Object; callers assign it to an AccountTotals
    ''' variable.
    ''' </summary>
    Private Function GetAccountTotalObj(ByVal AccountID As Integer, ByVal AccountName As String, ByVal AccountNumber As String) As Object

        ' Linear scan of the current cost center's list, which must already exist.
        For Each row In mAcctTotals
            If CType(row, AccountTotals).AccountID = AccountID Then Return row
        Next

        Dim accountTotalObj As New AccountTotals
        accountTotalObj.AccountID = AccountID
        accountTotalObj.AccountName = AccountName
        accountTotalObj.AccountNumber = AccountNumber
        mAcctTotals.Add(accountTotalObj)
        Return accountTotalObj

    End Function

End Class
