' Builds an HTML check register for one client bank account over a date range. RunReport fills the
' "Register" table of mDS from the GetCheckRegisterDetails stored procedure, then calls
' RunHTMLReport. RunHTMLReport walks those rows and writes one bold line per payment, followed by
' that payment's invoice lines and a closing total for the account, and leaves the page in mHTML.
' The constructors widen the dates to whole days and record whether voided payments are listed.
' When a UserReportDefinition is supplied, RunHTMLReport returns success without writing any HTML.
' Both run methods report handled failures through erMsg and a False result, and log their elapsed
' time.
Imports CommonClasses
Imports CaliberData
Imports AlmeVo
Imports System.Data.OleDb

Public Class CheckRegisterReport
    Inherits ReportBase

    Private mAccountID As Integer = 0
    Private mAccountName As String = ""
    Private mStartDate As Date
    Private mEndDate As Date
    ''' <summary>
    ''' Set only by the second constructor; when it is not Nothing, RunHTMLReport returns True
    ''' without building mHTML.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' Created and filled by RunReport. RunHTMLReport reads its "Register" table, so called on its
    ''' own before RunReport it fails on a null mDS, and its inner handler turns that into erMsg and
    ''' False.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' When False, any payment whose Voided column is true is left out entirely, including its
    ''' invoice lines, and adds nothing to the total.
    ''' </summary>
    Private mShowVoids As Boolean = True

    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "CheckRegisterReport"
        End Get
    End Property

    Public Sub New(ByVal _cp As ConnectionParameters,
                   ByVal iClientID As Integer,
                   ByVal AccountID As Integer,
                   ByVal AccountName As String,
                   ByVal dStartDate As Date,
                   ByVal dEndDate As Date,
                   ByVal sReportName As String,
                   ByVal sClientName As String,
                   ByVal bShowVoids As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.CheckRegister)
        ClientID = iClientID
        mAccountID = AccountID
        mAccountName = AccountName
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        ' Start moves to midnight and end to 23:59:59 so both end days are fully covered: a start
        ' at 14:30 and an end at 09:00 become 00:00:00 on the start day and 23:59:59 on the end
        ' day.
        mStartDate = New DateTime(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New DateTime(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
        mShowVoids = bShowVoids
    End Sub

    ''' <summary>
    ''' Same set-up as the first constructor, but also keeps a UserReportDefinition, which makes
    ''' RunHTMLReport skip building HTML.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters,
       ByVal iClientID As Integer,
       ByVal AccountID As Integer,
       ByVal AccountName As String,
       ByVal dStartDate As Date,
       ByVal dEndDate As Date,
       ByVal sReportName As String,
       ByVal sClientName As String,
       ByVal bShowVoids As Boolean,
       ByVal urd As UserReportDefinition)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.CheckRegister)
        mURD = urd
        ClientID = iClientID
        mAccountID = AccountID
        mAccountName = AccountName
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        mStartDate = New DateTime(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New DateTime(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
        mShowVoids = bShowVoids
    End Sub

    Public Overloads Overrides Function RunReport(ByRef erMsg As String) As Boolean

        ' RunReport is declared Overloads, so the lookup passes the parameter types (a single
        ' ByRef String) to pick this signature rather than relying on the name alone.
        LoggingService.MethodTimeLogger.Enter(GetType(CheckRegisterReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)

        ' Timed from here; the Finally block logs the elapsed milliseconds on every exit,
        ' including the early False returns.
        Dim sw = Stopwatch.StartNew()

        Try
            Dim prams As OleDbParameter()

            ' Exceptions from the fill or the rendering are turned into erMsg and a False result
            ' here, so callers normally see no exception.
            Try
                mDS = New DataSet
                ' OleDb binds parameters by position, so this order (client, account, start, end)
                ' must match the procedure's parameter list. The ArrayList is converted to a typed
                ' OleDbParameter array for ExecuteSPFill.
                prams = New ArrayList(New Object() {BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0),
                                                BuildParam.BuildParam(OleDbType.Integer, mAccountID, "@AccountID", ParameterDirection.Input, 0),
                                                BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input, 0),
                                                BuildParam.BuildParam(OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input, 0)}).ToArray(GetType(OleDbParameter))
                ' Results land in mDS under the table name "Register", the name RunHTMLReport
                ' reads. A False result stops before any HTML is built.
                If Not DT.ExecuteSPFill("[GetCheckRegisterDetails]", prams, "Register", mDS, erMsg) Then Return False
                If Not RunHTMLReport(erMsg) Then Return False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(CheckRegisterReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(CheckRegisterReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Renders the "Register" rows as an XHTML page with embedded styles and a nested table. It
    ''' writes a title block, two heading rows and one block per payment, then a total of the
    ''' non-void check amounts, and stores the text in mHTML.
    ''' </summary>
    Public Overloads Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(CheckRegisterReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)

        Dim sw = Stopwatch.StartNew()

        Try
            ' With a user report definition present the method reports success at once and mHTML
            ' is not set here.
            If Not mURD Is Nothing Then Return True
            Try
                Dim tmpSB As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                tmpSB.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                tmpSB.Append("<head><title>")
                ' Client, title, account, payee and invoice text are HTML-encoded so characters
                ' such as & or < display literally instead of breaking the markup.
                tmpSB.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                tmpSB.Append("</title>")
                tmpSB.Append("</head><body>")
                ' The th rule draws a 2px bottom border under column headings, th.NoLine draws
                ' none, td.header centres the title lines, and td.total draws a 2px top border
                ' above the grand total.
                tmpSB.Append("<style type=""text/css"">")
                tmpSB.Append("table.bodyStyle {")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("background-color: white;")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("cellpadding:0;cellspacing:0;")
                tmpSB.Append("}")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("table.bodyStyle th {")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                tmpSB.Append("cellpadding:0;cellspacing:0;")
                tmpSB.Append("border-style:groove;")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("border-bottom-width:2px;")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("border-top-width:0px;")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("border-right-width:0px;")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("border-left-width:0px;}")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("table.bodyStyle th.NoLine {")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                tmpSB.Append("cellpadding:0;cellspacing:0;")
                tmpSB.Append("border-style:groove;")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("border-bottom-width:0px;")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("border-top-width:0px;")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("border-right-width:0px;")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("border-left-width:0px;}")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("table.bodyStyle td.header {")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                tmpSB.Append("}")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("table.bodyStyle td.headerSec {")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                tmpSB.Append("}")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("table.bodyStyle td {")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("font-family:Arial;font-size:8pt;")
                ' mso-number-format with \@ is the Office HTML style that asks Excel to treat each
                ' cell as text when the page is opened there.
                tmpSB.Append("mso-number-format:\@;")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("}")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("table.bodyStyle td.bold {")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                tmpSB.Append("}")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("table.bodyStyle td.total {")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("font-family:Arial;font-size:8pt;")
                tmpSB.Append("cellpadding:0;")
                tmpSB.Append("border-style:groove;")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("border-bottom-width:0px;")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("border-top-width:2px;")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("border-right-width:0px;")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("border-left-width:0px;}")
                tmpSB.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                tmpSB.Append("</style>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<table width = ""100%"" border = ""0"">")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                tmpSB.Append("<tr><td colspan=""7"" class=""header"">")
                tmpSB.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                tmpSB.Append("</td></tr>")
                tmpSB.Append("<tr><td colspan=""7"" class=""header"">")
                tmpSB.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                tmpSB.Append("</td></tr>")
                tmpSB.Append("<tr><td colspan=""7"" class=""header"">")
                ' The range prints as dates only, so the time parts added by the constructors do
                ' not appear.
                tmpSB.Append(mStartDate.ToShortDateString)
                tmpSB.Append(" - ")
                tmpSB.Append(mEndDate.ToShortDateString)
                tmpSB.Append("</td></tr>")
                tmpSB.Append("<tr><td>&nbsp;</td></tr>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<tr><td>&nbsp;</td></tr>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<tr>")
                tmpSB.Append(ControlChars.CrLf)
                ' The upper heading row, drawn without a rule, labels the columns used by the bold
                ' payment lines (date and payee). The row below labels the invoice-line columns
                ' and carries the underline.
                tmpSB.Append("<th class=""NoLine"" align=""center"">&nbsp;</th>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<th class=""NoLine"" align=""center"">Check Date</th>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<th class=""NoLine"" align=""left"">Vendor or Payee</th>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<th class=""NoLine"" align=""right"">&nbsp;</th>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<th class=""NoLine"">&nbsp;&nbsp;&nbsp;&nbsp;</th>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<th class=""NoLine"" align=""left"">&nbsp;</th>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<th class=""NoLine"" align=""right"">&nbsp;</th>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<th class=""NoLine"" align=""right"">&nbsp;</th>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("</tr>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<tr>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<th align=""center"">Check #</th>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<th align=""center"">Invoice</th>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<th align=""left"">Line Item</th>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<th align=""right"">Check Amt</th>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<th>&nbsp;&nbsp;&nbsp;&nbsp;</th>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<th align=""left"">Expense Account</th>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<th align=""right"">Invoice</th>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<th align=""right"">Paid</th>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("</tr>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<tr><td colspan=""7"" class=""bold"" align=""left"">Account: ")
                tmpSB.Append(System.Net.WebUtility.HtmlEncode(mAccountName))
                tmpSB.Append("</td></tr>")
                ' iPayID holds the PaymentID of the last payment printed and starts at 0, so a row
                ' whose PaymentID reads as 0 never gets a payment line. dTotal sums only non-void
                ' check amounts.
                Dim iPayID As Integer = 0
                Dim dTotal As Decimal = 0
                mDS.Tables("Register").Columns.Add("Used", GetType(String))
                Dim AL As New ArrayList()
                For Each Rrow As DataRow In mDS.Tables("Register").Rows
                    If AL.Contains(xNullFunctions.iNull(Rrow("PaymentID"), 0, True)) = False Then AL.Add(xNullFunctions.iNull(Rrow("PaymentID"), 0, True))
                Next
                ' Rows are assumed to arrive grouped by PaymentID. Only a change from the previous
                ' printed payment starts a new block, so if one payment's rows were split apart
                ' its block would print again.
                For Each row As DataRow In mDS.Tables("Register").Rows

                    Dim isVoid As Boolean = xNullFunctions.bNull(row("Voided"), 0, True)
                    ' A row opens a block only if it passes the void filter and its PaymentID
                    ' differs from iPayID. For PaymentIDs 5, 5, 7 with no voids, blocks print for
                    ' 5 and 7, and the second 5 row is skipped here because the Select below
                    ' already prints its invoice line.
                    If ((isVoid And mShowVoids) Or isVoid = False) AndAlso xNullFunctions.iNull(row("PaymentID"), 0, True) <> iPayID Then
                        tmpSB.Append("<tr>")
                        tmpSB.Append(ControlChars.CrLf)
                        Dim checkNumber As String = ""
                        ' A series value of -2 shows the label On-Line in place of a check number.
                        If xNullFunctions.iNull(row("CheckNumberSeries"), 0, True) = -2 Then
                            checkNumber = "On-Line"
                        Else
                            checkNumber = xNullFunctions.sNull(row("CheckNumber"), 0, True)
                        End If
                        tmpSB.Append("<td class=""bold"" align=""center"">")
                        tmpSB.Append(System.Net.WebUtility.HtmlEncode(checkNumber))
                        tmpSB.Append("</td>")
                        tmpSB.Append(ControlChars.CrLf)
                        tmpSB.Append("<td class=""bold"" align=""center"">")
                        tmpSB.Append(CType(xNullFunctions.dNull(row("PaymentDate"), 0, True), Date).ToShortDateString())
                        tmpSB.Append("</td>")
                        tmpSB.Append(ControlChars.CrLf)
                        tmpSB.Append("<td class=""bold"" align=""left"">")
                        tmpSB.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row("PayeeName"), 0, True)))
                        tmpSB.Append("</td>")
                        tmpSB.Append(ControlChars.CrLf)
                        ' A voided payment shows a zero amount and the VOID marker in the
                        ' expense-account column, and is not added to dTotal.
                        If isVoid Then
                            tmpSB.Append("<td class=""bold"" align=""right"">")
                            tmpSB.Append(FormatCurrency(xNullFunctions.decNull(0, 0, True, Nothing)))
                            tmpSB.Append("</td>")
                            tmpSB.Append(ControlChars.CrLf)
                            tmpSB.Append("<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>")
                            tmpSB.Append(ControlChars.CrLf)
                            tmpSB.Append("<td>****VOID****</td>")
                            tmpSB.Append(ControlChars.CrLf)
                        Else
                            ' The check amount comes from the payment row's TotalAmount, not from
                            ' summing its invoice lines. For example, non-void checks of 100.00
                            ' and 250.50 plus one voided check give a total of 350.50.
                            dTotal += xNullFunctions.decNull(row("TotalAmount"), 0, True, Nothing)
                            tmpSB.Append("<td class=""bold"" align=""right"">")
                            tmpSB.Append(FormatCurrency(xNullFunctions.decNull(row("TotalAmount"), 0, True, Nothing)))
                            tmpSB.Append("</td>")
                            tmpSB.Append(ControlChars.CrLf)
                            tmpSB.Append("<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>")
                            tmpSB.Append(ControlChars.CrLf)
                            tmpSB.Append("<td>&nbsp;</td>")
                            tmpSB.Append(ControlChars.CrLf)
                        End If
                        tmpSB.Append("<td>&nbsp;</td>")
                        tmpSB.Append(ControlChars.CrLf)
                        tmpSB.Append("<td>&nbsp;</td>")
                        tmpSB.Append(ControlChars.CrLf)
                        tmpSB.Append("</tr>")
                        tmpSB.Append(ControlChars.CrLf)
                        ' Recorded only for printed payments, so a skipped void does not affect
                        ' the grouping check for later rows.
                        iPayID = xNullFunctions.iNull(row("PaymentID"), 0, True)
                        ' The filter fetches every row of this payment from the whole table,
                        ' whatever its position, so each invoice line of the payment appears once
                        ' under its header.
                        Dim as1 As DataRow() = mDS.Tables("Register").Select("PaymentID = " & xNullFunctions.iNull(iPayID, 1, True))
                        For Each row1 As DataRow In as1
                            tmpSB.Append("<tr>")
                            tmpSB.Append(ControlChars.CrLf)
                            tmpSB.Append("<td>&nbsp;</td>")
                            tmpSB.Append(ControlChars.CrLf)
                            tmpSB.Append("<td align=""center"">")
                            tmpSB.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row1("InvoiceNumber"), 0, True)))
                            tmpSB.Append("</td>")
                            tmpSB.Append(ControlChars.CrLf)
                            tmpSB.Append("<td align=""left"">")
                            tmpSB.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row1("Description"), 0, True)))
                            tmpSB.Append("</td>")
                            tmpSB.Append(ControlChars.CrLf)
                            tmpSB.Append("<td>&nbsp;</td>")
                            tmpSB.Append(ControlChars.CrLf)
                            tmpSB.Append("<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>")
                            tmpSB.Append(ControlChars.CrLf)

                            ' isVoid comes from the row that opened the block, so every invoice
                            ' line of a voided payment shows blank account and zero amounts.
                            If (isVoid) Then
                                tmpSB.Append("<td>&nbsp;</td>")
                                tmpSB.Append(ControlChars.CrLf)
                                tmpSB.Append("<td align=""right"">")
                                tmpSB.Append(FormatCurrency(0))
                                tmpSB.Append("</td>")
                                tmpSB.Append(ControlChars.CrLf)
                                tmpSB.Append("<td align=""right"">")
                                tmpSB.Append(FormatCurrency(0))
                                tmpSB.Append("</td>")
                                tmpSB.Append(ControlChars.CrLf)
                            Else

                                tmpSB.Append("<td align=""left"">")
                                tmpSB.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row1("ExpenseAccountNumber"), 0, True)))
                                tmpSB.Append(" ")
                                tmpSB.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row1("ExpenseAccountName"), 0, True)))
                                tmpSB.Append("</td>")
                                tmpSB.Append(ControlChars.CrLf)
                                tmpSB.Append("<td align=""right"">")
                                ' Vendor credits are negated for display: an InvoiceAmount of 150
                                ' with VendorCredit true prints as a negative 150 in currency
                                ' format. The same sign rule applies to the paid amount below.
                                tmpSB.Append(FormatCurrency(xNullFunctions.decNull(row1("InvoiceAmount"), 0, True, Nothing) * IIf(xNullFunctions.bNull(row1("VendorCredit"), 0, True), -1, 1)))
                                tmpSB.Append("</td>")
                                tmpSB.Append(ControlChars.CrLf)
                                tmpSB.Append("<td align=""right"">")
                                tmpSB.Append(FormatCurrency(xNullFunctions.decNull(row1("AppliedAmount"), 0, True, Nothing) * IIf(xNullFunctions.bNull(row1("VendorCredit"), 0, True), -1, 1)))
                                tmpSB.Append("</td>")
                                tmpSB.Append(ControlChars.CrLf)
                            End If
                            tmpSB.Append("</tr>")
                            tmpSB.Append(ControlChars.CrLf)
                        Next
                        tmpSB.Append("<tr><td>&nbsp;</td></tr>")
                        tmpSB.Append(ControlChars.CrLf)
                    End If
                Next
                ' The label spans the first three columns, so the total lands under the Check Amt
                ' column, with the td.total top rule above it.
                tmpSB.Append("<tr><td colspan=""3"" class=""bold"" align=""left"">Total ")
                tmpSB.Append(System.Net.WebUtility.HtmlEncode(mAccountName))
                tmpSB.Append("</td>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("<td  class=""total"" align=""right"">")
                ' Formatted with two decimal places; the remaining options follow the regional
                ' defaults, the same as the per-check amounts.
                tmpSB.Append(FormatCurrency(dTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                tmpSB.Append("</td></tr>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("</table></td></tr>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("</table></td></tr>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("</table>")
                tmpSB.Append(ControlChars.CrLf)
                tmpSB.Append("</body></html>")
                ' mHTML is assigned only after the whole page is built, so a failure partway
                ' leaves it unchanged by this call.
                mHTML = tmpSB.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(CheckRegisterReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(CheckRegisterReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class
