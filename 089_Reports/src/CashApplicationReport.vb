' Builds a cash application report for one client and date range as a single HTML page. RunReport
' fills mDS with two stored-procedure result sets: Data, which holds rows with applied amounts,
' and PaymentData, which holds payment rows. It then calls RunHTMLReport, which adds rows to Data
' to reconcile it against PaymentData, prints a detail line per row grouped by unit and payment,
' settles each payment's unapplied remainder, and hands the markup to the base class through
' AddHTML before RunReport closes the stream. Every amount is also added to an AccountTotals entry
' per income account ID, kept in mAcctTotals and sorted by account number for a closing summary
' with grand totals.
Imports System.Data.OleDb
Imports System.Text
Imports CommonClasses
Imports AlmeVo

Public Class CashApplicationReport
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Running totals for one income account, looked up by AccountID through GetAccountTotalObj;
    ''' rows flagged IsBankLink add to PaymentTotal and all others add to CreditTotal.
    ''' </summary>
    Private Class AccountTotals
        Implements IComparable
        Private mAccountID As Int32
        Private mAccountNumber As String = ""
        Private mAccountName As String = ""
        Private mTotal As Decimal = 0.0
        Private mCredTotal As Decimal = 0.0
        Public Property AccountID() As Int32
            Get
                Return mAccountID
            End Get
            Set(ByVal Value As Int32)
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

        ''' <summary>
        ''' Sum of bank-link amounts for this account, printed in the summary's Payment Total
        ''' column.
        ''' </summary>
        Public Property PaymentTotal() As Decimal
            Get
                Return mTotal
            End Get
            Set(ByVal Value As Decimal)
                mTotal = Value
            End Set
        End Property

        ''' <summary>
        ''' Sum of amounts not flagged as bank link, printed in the summary's Credit Total column.
        ''' </summary>
        Public Property CreditTotal() As Decimal
            Get
                Return mCredTotal
            End Get
            Set(ByVal Value As Decimal)
                mCredTotal = Value
            End Set
        End Property

        ''' <summary>
        ''' Formats the entry as number, a spaced dash, then name; for example, account 4000 named
        ''' Dues gives "4000 - Dues".
        ''' </summary>
        Public Overrides Function ToString() As String
            Return mAccountNumber & " - " & mAccountName
        End Function

        ''' <summary>
        ''' Orders entries by AccountNumber as text for ArrayList.Sort in the summary table.
        ''' String.Compare is culture-aware and not numeric, so "100" sorts before "99". The
        ''' argument must be another AccountTotals, or the cast fails.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Return String.Compare(Me.mAccountNumber, CType(obj, AccountTotals).AccountNumber)
        End Function
    End Class


    ''' <summary>
    ''' Defaults to today, but both constructors replace the start and end dates and stretch them to
    ''' cover whole days.
    ''' </summary>
    Private mStartDate As DateTime = DateTime.Today
    Private mEndDate As DateTime = DateTime.Today
    ''' <summary>
    ''' Set only by the second constructor; when it is not Nothing, RunHTMLReport returns True
    ''' without producing any HTML.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' Filled by RunReport with the Data and PaymentData tables; RunHTMLReport both reads and
    ''' changes these tables, so each build needs a fresh fill.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' One AccountTotals per income account ID; recreated at the start of each RunHTMLReport, so
    ''' totals do not carry over between runs.
    ''' </summary>
    Private mAcctTotals As ArrayList

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "CashApplicationReport"
        End Get
    End Property

    ''' <summary>
    ''' Sets client, title and dates for a normal run; mURD stays Nothing, so RunHTMLReport builds
    ''' the full page.
    ''' </summary>
    Public Sub New( _
        ByVal _cp As CaliberData.ConnectionParameters, _
        ByVal iClientID As Int32, _
        ByVal dStartDate As DateTime, _
        ByVal dEndDate As DateTime, _
        ByVal sReportName As String, _
        ByVal sClientName As String)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BusinessUnitCashApplication)
        MyBase.ClientID = iClientID
        mStartDate = dStartDate
        mEndDate = dEndDate
        MyBase.ReportTitle = sReportName
        MyBase.ClientName = sClientName
        ' Time parts are dropped so the filters compare whole days: a start at 14:20 becomes
        ' 00:00:00 on that day, and an end at 08:00 becomes 23:59:59 on that day.
        mStartDate = New DateTime(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New DateTime(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
    End Sub


    ''' <summary>
    ''' Same setup as the other constructor plus a UserReportDefinition; passing a non-null
    ''' definition makes RunHTMLReport skip HTML generation and still report success.
    ''' </summary>
    Public Sub New( _
        ByVal _cp As CaliberData.ConnectionParameters, _
        ByVal iClientID As Integer, _
        ByVal AccountID As Integer, _
        ByVal AccountName As String, _
        ByVal dStartDate As DateTime, _
        ByVal dEndDate As DateTime, _
        ByVal sReportName As String, _
        ByVal sClientName As String, _
        ByVal urd As UserReportDefinition)

        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BusinessUnitCashApplication)
        mURD = urd
        MyBase.ClientID = iClientID
        mStartDate = dStartDate
        mEndDate = dEndDate
        MyBase.ReportTitle = sReportName
        MyBase.ClientName = sClientName
        mStartDate = New DateTime(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New DateTime(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
    End Sub

    ''' <summary>
    ''' Turns the filled mDS into the page in three phases. First it reconciles PaymentData against
    ''' Data by adding rows, then it walks the sorted rows to print detail lines and settle each
    ''' payment's remainder, then it prints per-account and grand totals. Returns False with erMsg
    ''' set on any error inside the build; mDS must already hold both tables.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' GetMethod needs the ByRef String signature, built with MakeByRefType, to match this
        ' method's ByRef erMsg parameter when logging timing.
        LoggingService.MethodTimeLogger.Enter(GetType(CashApplicationReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Reset before the early return, so a run with a definition leaves an empty list.
            mAcctTotals = New ArrayList()
            ' With a report definition nothing below runs: AddHTML is not set and True is
            ' returned.
            If mURD IsNot Nothing Then Return True
            Try
                ' The whole page is assembled in one StringBuilder: doctype, head with title and
                ' print script, styles, then nested tables.
                Dim body As StringBuilder = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                body.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                body.Append("<head><title>")
                body.Append(MyBase.ReportTitle)
                body.Append("</title>")


                ' fPrint hides the elements with ids lPrint and lClose while the browser print
                ' dialog runs, then shows them again so they never appear on paper.
                body.Append("<script language=""javascript"" type=""text/javascript""> ")
                body.Append("function fPrint()")
                body.Append("{")
                body.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                body.Append(" document.all.lClose.style.visibility = ""hidden"";")
                body.Append(" window.print();")
                body.Append(" document.all.lPrint.style.visibility = ""visible"";")
                body.Append(" document.all.lClose.style.visibility = ""visible"";")
                body.Append("}")
                body.Append("</script> </head><body>")

                body.Append("<style type=""text/css"">")
                body.Append("table.bodyStyle {")
                body.Append(vbNewLine)
                body.Append("background-color: white;")
                body.Append(vbNewLine)
                body.Append("cellpadding:0;cellspacing:0;")
                body.Append("}")
                body.Append(vbNewLine)
                body.Append("table.bodyStyle th {")
                body.Append(vbNewLine)
                body.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                body.Append("cellpadding:0;cellspacing:0;")
                body.Append("border-style:groove;")
                body.Append(vbNewLine)
                body.Append("border-bottom-width:2px;")
                body.Append(vbNewLine)
                body.Append("border-top-width:0px;")
                body.Append(vbNewLine)
                body.Append("border-right-width:0px;")
                body.Append(vbNewLine)
                body.Append("border-left-width:0px;}")
                body.Append(vbNewLine)
                body.Append("table.bodyStyle td.header {")
                body.Append(vbNewLine)
                body.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                body.Append("}")
                body.Append(vbNewLine)
                body.Append("table.bodyStyle td {")
                body.Append(vbNewLine)
                body.Append("font-family:Arial;font-size:8pt;")
                ' mso-number-format:\@ tells Excel to treat each cell as text when this HTML is
                ' opened there, so values such as account numbers keep leading zeros.
                body.Append("mso-number-format:\@;")
                body.Append(vbNewLine)
                body.Append("}")
                body.Append("table.bodyStyle td.total {")
                body.Append(vbNewLine)
                body.Append("font-family:Arial;font-size:8pt;")
                body.Append("cellpadding:0;")
                body.Append("border-style:groove;")
                body.Append(vbNewLine)
                body.Append("border-bottom-width:0px;")
                body.Append(vbNewLine)
                body.Append("border-top-width:1px;")
                body.Append(vbNewLine)
                body.Append("border-right-width:0px;")
                body.Append(vbNewLine)
                body.Append("border-left-width:0px;}")
                ' Repeats the thead block on every printed page, so client, title, date range and
                ' column headings appear on each page.
                body.Append("@media print {")
                body.Append("thead {display: table-header-group;}")
                body.Append("}")
                body.Append(vbNewLine)
                body.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                body.Append("</style>")
                body.Append(vbNewLine)

                ' Matches the nine header cells below; used as colspan so the client, title and
                ' date rows span the whole detail table.
                Dim colCount As Integer = 9
                ' The outer full-width table wraps the detail table and, later, the summary table.
                body.Append("<table width = ""100%"" border = ""0"">")
                body.Append(vbNewLine)
                body.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                body.Append("<thead>")
                body.Append("<tr><td class=""header"" colspan=""")
                body.Append(colCount.ToString())
                body.Append(""">")
                body.Append(MyBase.ClientName)
                body.Append("</td></tr>")
                body.Append("<tr><td class=""header"" colspan=""")
                body.Append(colCount.ToString())
                body.Append(""">")
                body.Append(MyBase.ReportTitle)
                body.Append("</td></tr>")
                body.Append("<tr><td class=""header"" colspan=""")
                body.Append(colCount.ToString())
                body.Append(""">")
                body.Append(mStartDate.ToShortDateString())
                body.Append(" - ")
                body.Append(mEndDate.ToShortDateString())
                body.Append("</td></tr>")


                body.Append("<tr><td>&nbsp;</td></tr>")
                body.Append("<tr>")
                body.Append("<th align=""left"">Unit</th>")
                body.Append("<th align=""left"">Account Number</th>")
                body.Append("<th align=""left"">Owner</th>")
                body.Append("<th align=""left"">Date</th>")
                body.Append("<th align=""left"">Credit</th>")
                body.Append("<th align=""left"">Payment</th>")
                body.Append("<th align=""left"">Income Account</th>")
                body.Append("<th align=""right"">Applied Amount</th>")
                body.Append("<th align=""center"">Application Date</th>")

                body.Append("</tr>")

                body.Append("</thead>")

                'first go thru data table and find payments out of date range
                'then add these applications applied in date range as credits
                Dim dtData As DataTable = mDS.Tables("Data")
                Dim dtPayData As DataTable = mDS.Tables("PaymentData")
                ' Rows start with Used null, meaning open; the code sets "X" once a payment has
                ' been turned into a row or had its remainder settled, and later filters use USED
                ' IS NULL.
                dtPayData.Columns.Add("Used", GetType(String))
                Dim drN As DataRow
                ' Each row whose payment was posted before the start day gets a mirror row; since
                ' mStartDate is midnight, the #yyyy-MM-dd# literal compares whole days. The
                ' payment account becomes the income account and the applied amount is negated, so
                ' 60 becomes -60. Select returns a fixed array, so rows added in the loop are not
                ' revisited.
                For Each drA As DataRow In dtData.Select("PaymentPostingDate<#" & mStartDate.ToString("yyyy-MM-dd") & "#")
                    drN = dtData.NewRow
                    drN("IsBankLink") = drA("IsBankLink")
                    drN("IncomeAccountNumber") = drA("PaymentAccountNumber")
                    drN("IncomeAccountName") = drA("PaymentAccountName")
                    drN("IncomeAccountID") = drA("PaymentAccountID")
                    drN("AccountNumber") = drA("AccountNumber")
                    drN("AppliedAmount") = xNullFunctions.decNull(drA("AppliedAmount")) * -1
                    drN("UnitNumber") = drA("UnitNumber")
                    drN("LotNumber") = drA("LotNumber")
                    drN("DisplayName") = drA("DisplayName")
                    drN("PaymentAmount") = drA("PaymentAmount")
                    drN("PaymentID") = drA("PaymentID")
                    drN("ApplicationDate") = drA("ApplicationDate")
                    drN("PaymentPostingDate") = drA("PaymentPostingDate")
                    dtData.Rows.Add(drN)
                Next
                ' AcceptChanges makes the added rows Unchanged; they stay in CurrentRows, so the
                ' DataViews below still see them.
                dtData.AcceptChanges()
                'PaymentData may punch holes in the Data view ... also, it is an unsorted
                'mish-mash of old payments with out deletions newer payments,etc
                'We need to take every application that is not in the data view
                'and turn it into a credit.  We need to take every payment in the data
                'view that is not in the paymentData view and archive it as used

                Dim dvData As New DataView(dtData, String.Empty, "AccountNumber", DataViewRowState.CurrentRows)
                ' dvData is sorted on AccountNumber so FindRows can look up by account. A payment
                ' whose account has no Data row at all becomes a row of its own, with its full
                ' amount negated as the applied amount and its posting date as the application
                ' date; a 250 payment yields AppliedAmount -250. The payment is then marked Used.
                For Each drO As DataRow In dtPayData.Rows
                    If dvData.FindRows(drO("AccountNumber")).Length = 0 Then
                        'add it if not there
                        Dim drNew As DataRow = dtData.NewRow
                        drNew("IsBankLink") = drO("IsBankLink")
                        drNew("IncomeAccountNumber") = drO("IncomeAccountNumber")
                        drNew("IncomeAccountName") = drO("IncomeAccountName")
                        drNew("IncomeAccountID") = drO("IncomeAccountID")
                        drNew("AccountNumber") = drO("AccountNumber")
                        drNew("AppliedAmount") = xNullFunctions.decNull(drO("PaymentAmount")) * -1
                        drNew("UnitNumber") = drO("UnitNumber")
                        drNew("LotNumber") = drO("LotNumber")
                        drNew("DisplayName") = drO("DisplayName")
                        drNew("PaymentAmount") = drO("PaymentAmount")
                        drNew("PaymentID") = drO("PaymentID")
                        drNew("ApplicationDate") = drO("PaymentPostingDate")
                        drNew("PaymentPostingDate") = drO("PaymentPostingDate")
                        dtData.Rows.Add(drNew)
                        drO("Used") = "X"
                    End If
                Next
                dtData.AcceptChanges()
                dvData = Nothing
                'use a dvPayData table to find payments in the data table that are not 
                'in the payment table and archive them as used (report does not print when used is not null)
                Dim dvPaymentData As New DataView(dtData, String.Empty, "PaymentID", DataViewRowState.CurrentRows)
                Dim drPA As DataRow
                ' Second pass over still-open payments, by PaymentID through a view sorted on that
                ' column. A payment whose ID has no Data row, even though its account has rows, is
                ' added the same way and marked Used. Payments marked in the account pass are
                ' already excluded by the USED IS NULL filter.
                For Each drPA In dtPayData.Select("USED IS NULL")
                    If dvPaymentData.FindRows(drPA("PaymentID")).Length = 0 Then
                        'not in the data table
                        Dim drAdd As DataRow = mDS.Tables("Data").NewRow
                        drAdd("IsBankLink") = drPA("IsBankLink")
                        drAdd("IncomeAccountNumber") = drPA("IncomeAccountNumber")
                        drAdd("IncomeAccountName") = drPA("IncomeAccountName")
                        drAdd("IncomeAccountID") = drPA("IncomeAccountID")
                        drAdd("AccountNumber") = drPA("AccountNumber")
                        drAdd("AppliedAmount") = xNullFunctions.decNull(drPA("PaymentAmount")) * -1
                        drAdd("UnitNumber") = drPA("UnitNumber")
                        drAdd("LotNumber") = drPA("LotNumber")
                        drAdd("DisplayName") = drPA("DisplayName")
                        drAdd("PaymentAmount") = drPA("PaymentAmount")
                        drAdd("PaymentID") = drPA("PaymentID")
                        drAdd("ApplicationDate") = drPA("PaymentPostingDate")
                        drAdd("PaymentPostingDate") = drPA("PaymentPostingDate")
                        dtData.Rows.Add(drAdd)
                        drPA("Used") = "X"
                    End If
                Next
                dtData.AcceptChanges()
                dvPaymentData = Nothing
                ' State carried across the sorted rows. lastAcctNum drives the account cells and
                ' spacer rows, lastID detects a change of payment (0 means none seen yet), and
                ' lastPayTotal is the payment amount plus every applied amount seen for it, which
                ' is what remains unapplied.
                Dim lastAcctNum As String = ""
                Dim lastID As Integer = 0
                Dim lastPayTotal As Decimal = 0
                'new logic ... find applications in date range
                Dim appRows As DataRow() = dtData.Select("", "UnitNumber, LotNumber, PaymentID, IncomeAccountNumber")
                ' Live view of open payments by PaymentID. Once a row's Used is set to "X" it
                ' drops out of this view, so each payment's remainder is settled at most once.
                Dim dvv As New DataView(dtPayData, "USED IS NULL", "PaymentID", DataViewRowState.CurrentRows)
                For Each ndr As DataRow In appRows
                    'first, if lastId applications should be credits , apply them
                    If lastID <> xNullFunctions.iNull(ndr("PaymentID")) And lastID > 0 Then
                        Dim drvs As DataRowView() = dvv.FindRows(lastID)
                        Dim ddr As DataRowView
                        For Each ddr In drvs
                            ddr.BeginEdit()
                            ddr("Used") = "X"
                            ddr.EndEdit()
                            If lastPayTotal <> 0 And xNullFunctions.dNull(ddr("PaymentPostingDate")) >= mStartDate And xNullFunctions.dNull(ddr("PaymentPostingDate")) < mEndDate Then
                                'credit applied in date range
                                body.Append("<tr>")
                                body.Append("<td>&nbsp;</td>")
                                body.Append("<td>&nbsp;</td>")
                                body.Append("<td>&nbsp;</td>")
                                body.Append("<td>&nbsp;</td>")
                                body.Append("<td>&nbsp;</td>")
                                body.Append("<td>&nbsp;</td>")
                                body.Append("<td align=""left"">")
                                body.Append(xNullFunctions.sNull(ddr("IncomeAccountNumber")))
                                body.Append(" - ")
                                body.Append(xNullFunctions.sNull(ddr("IncomeAccountName")))
                                body.Append("</td>")
                                If xNullFunctions.bNull(ndr("IsBankLink")) Then
                                    body.Append("<td align=""right"">")
                                    body.Append(FormatCurrency(xNullFunctions.decNull(lastPayTotal * -1), 2))
                                    body.Append("</td>")
                                Else
                                    body.Append("<td align=""right"">")
                                    body.Append(FormatCurrency(xNullFunctions.decNull(lastPayTotal * -1), 2))
                                    body.Append("</td>")
                                End If
                                body.Append("<td align=""center"">")
                                body.Append(CDate(xNullFunctions.dNull(ddr("PaymentPostingDate"))).ToShortDateString())
                                body.Append("</td>")
                                body.Append("</tr>")
                                ' The negated remainder is added to the payment row's own income
                                ' account: bank-link payments go into PaymentTotal, others into
                                ' CreditTotal.
                                Dim at As AccountTotals = GetAccountTotalObj(xNullFunctions.iNull(ddr("IncomeAccountID")), xNullFunctions.sNull(ddr("IncomeAccountName")), xNullFunctions.sNull(ddr("IncomeAccountNumber")))
                                If xNullFunctions.bNull(ddr("IsBankLink")) Then
                                    at.PaymentTotal += lastPayTotal * -1
                                Else
                                    at.CreditTotal += lastPayTotal * -1
                                End If
                            End If
                        Next

                    End If
                    'Now, add this line
                    If lastAcctNum <> xNullFunctions.sNull(ndr("AccountNumber")) AndAlso lastAcctNum <> "" Then
                        ' A blank row separates accounts, but not before the first printed row,
                        ' where lastAcctNum is still empty.
                        body.Append("<tr><td>&nbsp;</td></tr>")
                    End If


                    ' Every row, including the rows added above, adds its applied amount to its
                    ' income account's totals, choosing PaymentTotal or CreditTotal by IsBankLink.
                    Dim incomeAcctID As Integer = xNullFunctions.iNull(ndr("IncomeAccountID"))
                    Dim at1 As AccountTotals = GetAccountTotalObj(incomeAcctID, xNullFunctions.sNull(ndr("IncomeAccountName")), xNullFunctions.sNull(ndr("IncomeAccountNumber")))

                    If xNullFunctions.bNull(ndr("IsBankLink")) Then
                        at1.PaymentTotal += xNullFunctions.decNull(ndr("AppliedAmount"))
                    Else
                        at1.CreditTotal += xNullFunctions.decNull(ndr("AppliedAmount"))
                    End If

                    body.Append("<tr>")
                    ' Unit, account number and owner print only on the first row of each run of
                    ' one account; later rows in the run leave them blank.
                    If lastAcctNum <> xNullFunctions.sNull(ndr("AccountNumber")) Then
                        lastAcctNum = xNullFunctions.sNull(ndr("AccountNumber"))
                        Dim str As String = ""
                        ' Unit falls back to LotNumber when UnitNumber is empty, and a resulting
                        ' "0" is shown blank.
                        If xNullFunctions.sNull(ndr("UnitNumber")) = "" Then
                            str = xNullFunctions.sNull(ndr("LotNumber"))
                        Else
                            str = xNullFunctions.sNull(ndr("UnitNumber"))
                        End If
                        If str = "0" Then str = ""
                        body.Append("<td>")
                        body.Append(str)
                        body.Append("</td>")
                        Dim acctNum As String = ""
                        acctNum = xNullFunctions.sNull(ndr("AccountNumber"))
                        body.Append("<td>")
                        body.Append(acctNum)
                        body.Append("</td>")
                        body.Append("<td align=""left"">")
                        body.Append(xNullFunctions.sNull(ndr("DisplayName")))
                        body.Append("</td>")
                    Else
                        body.Append("<td>&nbsp;</td>")
                        body.Append("<td>&nbsp;</td>")
                        body.Append("<td>&nbsp;</td>")
                    End If

                    ' Posting date and amount print only on a payment's first row. A bank-link
                    ' payment puts its amount in the Payment column and any other in the Credit
                    ' column; a non-bank-link 100 shows under Credit with Payment blank.
                    ' lastPayTotal restarts at the payment amount here.
                    If xNullFunctions.iNull(ndr("PaymentID")) <> lastID Then
                        body.Append("<td>")
                        body.Append(CDate(xNullFunctions.dNull(ndr("PaymentPostingDate"))).ToShortDateString())
                        body.Append("</td>")
                        If xNullFunctions.bNull(ndr("IsBankLink")) Then
                            body.Append("<td>&nbsp;</td>")
                            body.Append("<td>")
                            body.Append(FormatCurrency(xNullFunctions.decNull(ndr("PaymentAmount")), 2))
                            body.Append("</td>")
                        Else
                            body.Append("<td>")
                            body.Append(FormatCurrency(xNullFunctions.decNull(ndr("PaymentAmount")), 2))
                            body.Append("</td>")
                            body.Append("<td>&nbsp;</td>")
                        End If
                        lastID = xNullFunctions.iNull(ndr("PaymentID"))
                        lastPayTotal = xNullFunctions.decNull(ndr("PaymentAmount"))
                    Else
                        body.Append("<td>&nbsp;</td>")
                        body.Append("<td>&nbsp;</td>")
                        body.Append("<td>&nbsp;</td>")
                    End If

                    body.Append("<td align=""left"">")
                    body.Append(xNullFunctions.sNull(ndr("IncomeAccountNumber")))
                    body.Append(" - ")
                    body.Append(xNullFunctions.sNull(ndr("IncomeAccountName")))
                    body.Append("</td>")
                    body.Append("<td align=""right"">")
                    body.Append(FormatCurrency(xNullFunctions.decNull(ndr("AppliedAmount")), 2))
                    body.Append("</td>")
                    body.Append("<td align=""center"">")
                    body.Append(CDate(xNullFunctions.dNull(ndr("ApplicationDate"))).ToShortDateString())
                    body.Append("</td>")
                    ' Runs after the reset above, so a payment's first row is included. Rows added
                    ' by the two PaymentData passes carry minus the payment amount, so a payment
                    ' with only that row nets to 0: 100 plus -100. No remainder line follows for
                    ' it.
                    lastPayTotal += xNullFunctions.decNull(ndr("AppliedAmount"))
                    body.Append("</tr>")
                Next

                'last account;
                If lastID > 0 Then
                    ' The change check above never fires after the last row, so the last
                    ' payment's remainder is handled here. The rules are the same, and the
                    ' amount goes in the Applied Amount column.
                    Dim drvs As DataRow() = mDS.Tables("PaymentData").Select("USED IS NULL AND PaymentID = " & xNullFunctions.iNull(lastID, 1))
                    Dim drr As DataRow
                    ' Rows come from a Select on PaymentData with the same open-row filter as dvv,
                    ' so only unsettled rows for the final payment are processed and marked used.
                    For Each drr In drvs
                        drr("Used") = "X"
                        If lastPayTotal <> 0 And xNullFunctions.dNull(drr("PaymentPostingDate")) >= mStartDate And xNullFunctions.dNull(drr("PaymentPostingDate")) < mEndDate Then
                            'credit applied in date range
                            body.Append("<tr>")
                            body.Append("<td>&nbsp;</td>")
                            body.Append("<td>&nbsp;</td>")
                            body.Append("<td>&nbsp;</td>")
                            body.Append("<td>&nbsp;</td>")
                            body.Append("<td>&nbsp;</td>")
                            body.Append("<td>&nbsp;</td>")
                            body.Append("<td align=""left"">")
                            body.Append(xNullFunctions.sNull(drr("IncomeAccountNumber")))
                            body.Append(" - ")
                            body.Append(xNullFunctions.sNull(drr("IncomeAccountName")))
                            body.Append("</td>")
                            If xNullFunctions.bNull(drr("IsBankLink")) Then
                                body.Append("<td>")
                                body.Append(FormatCurrency(xNullFunctions.decNull(lastPayTotal * -1), 2))
                                body.Append("</td>")
                            Else
                                body.Append("<td>")
                                body.Append(FormatCurrency(xNullFunctions.decNull(lastPayTotal * -1), 2))
                                body.Append("</td>")
                            End If
                            body.Append("<td align=""center"">")
                            body.Append(CDate(xNullFunctions.dNull(drr("PaymentPostingDate"))).ToShortDateString())
                            body.Append("</td>")
                            body.Append("</tr>")
                            Dim at As AccountTotals = GetAccountTotalObj(xNullFunctions.iNull(drr("IncomeAccountID")), xNullFunctions.sNull(drr("IncomeAccountName")), xNullFunctions.sNull(drr("IncomeAccountNumber")))
                            If xNullFunctions.bNull(drr("IsBankLink")) Then
                                at.PaymentTotal += lastPayTotal * -1
                            Else
                                at.CreditTotal += lastPayTotal * -1
                            End If
                        End If
                    Next
                End If

                ' Closes the detail table; the summary follows in a second bodyStyle table with
                ' wider cell padding.
                body.Append("</td></tr></table>")
                body.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""5"" border=""0"">")
                body.Append("<tr><td>&nbsp;</td></tr>")
                body.Append("<tr><td>&nbsp;</td></tr>")
                body.Append("<tr><td>&nbsp;</td></tr>")
                body.Append("<tr>")
                body.Append("<th align=""left"" width=""10%"">Account Number</th>")
                body.Append("<th align=""left"" width =""25%"">Account Name</th>")
                body.Append("<th align=""right"" width=""15%"">Payment Total</th>")
                body.Append("<th align=""right"" width=""15%"">Credit Total</th>")
                body.Append("<th align=""center"" width=""30%""></th>")
                body.Append("</tr>")


                ' Sorted by AccountTotals.CompareTo, which compares account numbers as text.
                mAcctTotals.Sort()
                ' Grand totals are summed from the same entries that are printed, so they equal
                ' the sum of the per-account lines.
                Dim payTot As Decimal = 0
                Dim credTot As Decimal = 0
                For Each at1 As AccountTotals In mAcctTotals
                    body.Append("<tr>")
                    body.Append("<td align=""left"">")
                    body.Append(at1.AccountNumber)
                    body.Append("</td>")
                    body.Append("<td align=""left"">")
                    body.Append(at1.AccountName)
                    body.Append("</td>")
                    body.Append("<td align=""right"">")
                    body.Append(FormatCurrency(at1.PaymentTotal, 2))
                    body.Append("</td>")
                    body.Append("<td align=""right"">")
                    body.Append(FormatCurrency(at1.CreditTotal, 2))
                    body.Append("</td>")
                    body.Append("<td align=""left"">&nbsp;</td>")
                    body.Append("</tr>")

                    payTot += at1.PaymentTotal
                    credTot += at1.CreditTotal
                Next

                ' Grand total row; the total class draws a top border over the two amount cells.
                body.Append("<tr>")
                body.Append("<td  align=""left"">&nbsp;</td>")
                body.Append("<td align=""left"">&nbsp;</td>")
                body.Append("<td class=""total"" align=""right"">")
                body.Append(FormatCurrency(payTot, 2))
                body.Append("</td>")
                body.Append("<td class=""total"" align=""right"">")
                body.Append(FormatCurrency(credTot, 2))
                body.Append("</td>")
                body.Append("<td align=""left"">&nbsp;</td>")
                body.Append("</tr>")

                body.Append("</td></tr></table>")

                body.Append("</table>")
                body.Append(vbNewLine)
                body.Append("</body></html>")
                ' AddHTML is set only here, so the base class receives the page only when every
                ' step above completes.
                MyBase.AddHTML = body.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(CashApplicationReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            ' Elapsed time is logged whether the method returns or throws.
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(CashApplicationReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), timer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Entry point for a run: loads both tables with the same client and whole-day date parameters,
    ''' builds the HTML, then closes the base stream. Returns False with erMsg set when a fill or
    ''' the build fails; CloseStream is reached only on success.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(CashApplicationReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' A new DataSet each run gives RunHTMLReport fresh tables, which it needs because
                ' it adds a Used column and extra rows to them.
                mDS = New DataSet()

                ' Parameters are collected in an ArrayList, then copied into a typed
                ' OleDbParameter array; the dates are the normalized mStartDate and mEndDate.
                Dim pa As OleDbParameter() = _
                    New ArrayList() From {BuildParam.BuildParam(OleDbType.Integer, MyBase.ClientID, "@ClientID"), _
                        BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate"), _
                        BuildParam.BuildParam(OleDbType.Date, mEndDate, "@EndDate")}.ToArray(GetType( _
                        OleDbParameter))

                ' Fills table "Data"; a failed fill returns False at once, leaving erMsg as
                ' ExecuteSPFill set it.
                If DT.ExecuteSPFill( _
                        "[LoadCashApplicationReportData]", _
                        pa, "Data", mDS, erMsg) = False Then
                    Return False
                End If

                ' The same three parameters, rebuilt as new objects for the second procedure,
                ' which fills "PaymentData".
                pa = _
                    New ArrayList() From {BuildParam.BuildParam(OleDbType.Integer, MyBase.ClientID, "@ClientID"), _
                        BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate"), _
                        BuildParam.BuildParam(OleDbType.Date, mEndDate, "@EndDate")}.ToArray(GetType( _
                        OleDbParameter))

                If DT.ExecuteSPFill( _
                        "[LoadCashApplicationReportPaymentData]", _
                        pa, "PaymentData", mDS, erMsg) = False Then
                    Return False
                End If

                ' The build runs only after both tables have loaded; a build failure returns False
                ' before CloseStream.
                If Not RunHTMLReport(erMsg) Then Return False
                MyBase.CloseStream()
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(CashApplicationReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(CashApplicationReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), timer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Finds the totals entry by AccountID with a linear scan. When none exists, it adds one with
    ''' the given name and number, so an account keeps the name and number from its first
    ''' occurrence. The return type is Object, and callers assign the result to AccountTotals.
    ''' </summary>
    Private Function GetAccountTotalObj(ByVal AccountID As Integer, ByVal AccountName As String, ByVal AccountNumber As String) As Object
        For Each at As AccountTotals In mAcctTotals
            If at.AccountID = AccountID Then Return at
        Next
        Dim Acct As AccountTotals = New AccountTotals
        Acct.AccountID = AccountID
        Acct.AccountName = AccountName
        Acct.AccountNumber = AccountNumber
        mAcctTotals.Add(Acct)
        Return Acct
    End Function
End Class
