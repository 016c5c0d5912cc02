' Builds an HTML check register for one client account over a date range, optionally followed by
' per-invoice summaries and document attachments. The constructor stores the filters and widens
' the dates to whole days. RunReport fills one DataSet from up to three stored procedures into the
' tables Register, Summary and Docs, then calls RunHTMLReport. RunHTMLReport walks the Register
' rows grouped by payment to write the page into mHTML, then uses Summary and Docs to build the
' ordered attachment list that Attachments and HasAttachments expose, so it must run after
' RunReport has filled mDS.
Imports System.Data.OleDb
Imports CommonClasses
Imports System.Text
Imports CaliberData
Imports AlmeVo
Imports AlmeVo.Enums
Imports LoggingService

''' <summary>
''' Report type for the single-account check register, plugged into ReportBase by overriding
''' RunReport, RunHTMLReport, ReportName and the attachment properties; ClientID, ReportTitle,
''' ClientName, ReportID and mHTML are inherited members it sets.
''' </summary>
Public Class FullCheckRegisterReportSingleAccount
    Inherits ReportBase
    ''' <summary>
    ''' Inclusive range bounds, already widened by the constructor to the first and last second of
    ''' their days before they reach the stored procedures.
    ''' </summary>
    Private mStartDate As Date
    Private mEndDate As Date
    ''' <summary>
    ''' Only read by the guard at the top of RunHTMLReport, where a non-Nothing value makes the
    ''' method return success without building any HTML or attachments.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' Receives the tables Register, Summary and Docs from RunReport; a new DataSet replaces it on
    ''' every RunReport call, so results never carry over between runs.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' When False, voided payments are left out of the register body, though their invoices can
    ''' still reach the attachment list.
    ''' </summary>
    Private mShowVoids As Boolean = True
    Private mbIncludeAttachments As Boolean = False
    Private mbIncludeSummary As Boolean = False
    ''' <summary>
    ''' Stays Nothing unless summaries or attachments were requested. When filled, it holds
    ''' InvoiceSummary HTML strings and Document objects mixed together, in the order RunHTMLReport
    ''' adds them.
    ''' </summary>
    Private mOrderedDocumentsAttachments As ArrayList
    ''' <summary>
    ''' Passed to the register and summary procedures only; the document procedure is filtered by
    ''' client and dates alone.
    ''' </summary>
    Private mAccountID As Integer = 0


    ''' <summary>
    ''' Kept here so RunHTMLReport can hand the same connection to each InvoiceSummary it creates.
    ''' </summary>
    Private cp As ConnectionParameters

    ''' <summary>
    ''' Copies the report options into fields and inherited properties; nothing is queried until
    ''' RunReport is called.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal sReportName As String, _
                        ByVal sClientName As String, ByVal bShowVoids As Boolean, ByVal bIncludeAttachments As Boolean, ByVal bIncludeSummary As Boolean, ByVal iAccountID As Integer)
        ' The base class gets the report type here, and ReportID is set to the same value again
        ' below.
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ucFullCheckRegisterSingleAccount)

        cp = _cp
        ClientID = iClientID
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        ' Drops the time of day so the start is midnight, e.g. a start at 14:30 becomes 00:00:00
        ' of the same day.
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        ' Pushes the end to 23:59:59 of its day, so payments made at any time on the last day
        ' still fall inside the range.
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
        mShowVoids = bShowVoids
        mbIncludeAttachments = bIncludeAttachments
        mbIncludeSummary = bIncludeSummary
        ReportID = ReportTypes.ucFullCheckRegisterSingleAccount
        mAccountID = iAccountID
    End Sub

    ''' <summary>
    ''' Fixed identifier for this report type, independent of the user-visible ReportTitle.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "FullCheckRegisterReportSingleAccount"
        End Get
    End Property

    ''' <summary>
    ''' Runs the queries and renders the page. It returns False with erMsg set when a stored
    ''' procedure reports failure or any exception is raised inside the inner Try. The outer handler
    ''' only logs and rethrows what escapes that inner Try, and Finally logs the elapsed time on
    ''' every exit, including the early Return False paths.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Dim oMethod As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(oMethod, "Shared.Report Execution", True)
        Dim oWatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim aParams() As OleDbParameter
            Dim aryParams As ArrayList
            Try
                ' Starts each run with an empty DataSet, so the tables added below never collide
                ' with names left over from a previous run.
                mDS = New DataSet

                aryParams = New ArrayList
                ' ClientID, AccountID and the widened dates go to the register procedure in this
                ' order and with these names; a fresh list and array are built for each procedure
                ' call.
                aryParams.Add(BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input))
                aryParams.Add(BuildParam.BuildParam(OleDbType.Integer, mAccountID, "@AccountID", ParameterDirection.Input))
                aryParams.Add(BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input))
                aryParams.Add(BuildParam.BuildParam(OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input))
                aParams = aryParams.ToArray(GetType(OleDbParameter))
                ' The table name "Register" is what RunHTMLReport selects and sorts on, so
                ' renaming it here means changing it there too.
                If Not DT.ExecuteSPFill("[GetFullCheckRegisterDetailsForSingleAccount]", aParams, "Register", mDS, erMsg) Then
                    Return False
                End If

                ' Summary is fetched when either option is on, because RunHTMLReport takes the
                ' invoice IDs from this table even when only attachments were asked for.
                If mbIncludeSummary Or mbIncludeAttachments Then
                    ' get summaries and/or docs
                    aryParams = New ArrayList
                    aryParams.Add(BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input))
                    aryParams.Add(BuildParam.BuildParam(OleDbType.Integer, mAccountID, "@AccountID", ParameterDirection.Input))
                    aryParams.Add(BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input))
                    aryParams.Add(BuildParam.BuildParam(OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input))
                    aParams = aryParams.ToArray(GetType(OleDbParameter))
                    ' Loaded into the same DataSet as "Summary"; RunHTMLReport filters it by
                    ' PaymentID, and each InvoiceSummary receives the whole DataSet.
                    If Not DT.ExecuteSPFill("[RPT_CheckRegisterExtendedDetailsForSingleAccount]", aParams, "Summary", mDS, erMsg) Then
                        Return False
                    End If
                End If

                ' Documents are needed only for attachments; a summary-only run skips this query.
                If mbIncludeAttachments Then
                    ' get docs
                    aryParams = New ArrayList
                    aryParams.Add(BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input))
                    aryParams.Add(BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input))
                    aryParams.Add(BuildParam.BuildParam(OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input))
                    aParams = aryParams.ToArray(GetType(OleDbParameter))
                    ' "Docs" rows are matched to invoices later by InvoiceID, which is how
                    ' documents get limited to invoices reached through this account's payments.
                    If Not DT.ExecuteSPFill("[RPT_CheckRegisterDocumentDetails]", aParams, "Docs", mDS, erMsg) Then
                        Return False
                    End If
                End If

                ' Rendering happens inside RunReport, so callers get the finished HTML and
                ' attachment list from this single call.
                If Not RunHTMLReport(erMsg) Then
                    Return False
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(oMethod, exFault)
            Throw
        Finally
            oWatch.Stop()
            LoggingService.MethodTimeLogger.Log(oMethod, oWatch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Writes the register page into mHTML from mDS. It prints one bold header row per shown
    ''' payment followed by its line items and a grand total, then builds the attachment list. On an
    ''' exception it returns False with erMsg set and leaves mHTML unassigned for this run, because
    ''' mHTML is only written at the very end.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Dim oMethod As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(oMethod, "Shared.Report Execution", True)
        Dim oWatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' A user report definition short-circuits rendering and still reports success.
            If mURD IsNot Nothing Then
                Return True
            End If
            Try
                Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC " & Chr(34) & "-//W3C//DTD XHTML 1.0 Transitional//EN" & Chr(34) & " " & Chr(34) & "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd" & Chr(34) & ">")
                sb.Append("<html xmlns=" & Chr(34) & "http://www.w3.org/1999/xhtml" & Chr(34) & ">")
                sb.Append("<head><title>")
                ' Title, client name and all text pulled from data rows are HTML-encoded, so
                ' characters such as < or & show literally instead of breaking the markup.
                sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                sb.Append("</title>")
                sb.Append("</head><body>")
                sb.Append("<style type=" & Chr(34) & "text/css" & Chr(34) & ">")
                sb.Append("table.bodyStyle {")
                sb.Append(ControlChars.NewLine)
                sb.Append("background-color: white;")
                sb.Append(ControlChars.NewLine)
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("}")
                sb.Append(ControlChars.NewLine)
                sb.Append("table.bodyStyle th {")
                sb.Append(ControlChars.NewLine)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("border-style:groove;")
                sb.Append(ControlChars.NewLine)
                sb.Append("border-bottom-width:2px;")
                sb.Append(ControlChars.NewLine)
                sb.Append("border-top-width:0px;")
                sb.Append(ControlChars.NewLine)
                sb.Append("border-right-width:0px;")
                sb.Append(ControlChars.NewLine)
                sb.Append("border-left-width:0px;}")
                sb.Append(ControlChars.NewLine)
                sb.Append("table.bodyStyle th.NoLine {")
                sb.Append(ControlChars.NewLine)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("border-style:groove;")
                sb.Append(ControlChars.NewLine)
                sb.Append("border-bottom-width:0px;")
                sb.Append(ControlChars.NewLine)
                sb.Append("border-top-width:0px;")
                sb.Append(ControlChars.NewLine)
                sb.Append("border-right-width:0px;")
                sb.Append(ControlChars.NewLine)
                sb.Append("border-left-width:0px;}")
                sb.Append(ControlChars.NewLine)
                sb.Append("table.bodyStyle td.header {")
                sb.Append(ControlChars.NewLine)
                sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sb.Append("}")
                sb.Append(ControlChars.NewLine)
                sb.Append("table.bodyStyle td.headerSec {")
                sb.Append(ControlChars.NewLine)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                sb.Append("}")
                sb.Append(ControlChars.NewLine)
                sb.Append("table.bodyStyle td {")
                sb.Append(ControlChars.NewLine)
                sb.Append("font-family:Arial;font-size:8pt;")
                ' mso-number-format set to text keeps cell values such as check and account
                ' numbers as literal text in spreadsheet programs that honor this property, rather
                ' than reformatting them as numbers.
                sb.Append("mso-number-format:\@;")
                sb.Append(ControlChars.NewLine)
                sb.Append("}")
                sb.Append(ControlChars.NewLine)
                sb.Append("table.bodyStyle td.bold {")
                sb.Append(ControlChars.NewLine)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sb.Append("}")
                sb.Append(ControlChars.NewLine)
                sb.Append("table.bodyStyle td.total {")
                sb.Append(ControlChars.NewLine)
                sb.Append("font-family:Arial;font-size:8pt;")
                sb.Append("cellpadding:0;")
                sb.Append("border-style:groove;")
                sb.Append(ControlChars.NewLine)
                sb.Append("border-bottom-width:0px;")
                sb.Append(ControlChars.NewLine)
                sb.Append("border-top-width:2px;")
                sb.Append(ControlChars.NewLine)
                sb.Append("border-right-width:0px;")
                sb.Append(ControlChars.NewLine)
                sb.Append("border-left-width:0px;}")
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<table width = " & Chr(34) & "100%" & Chr(34) & " border = " & Chr(34) & "0" & Chr(34) & ">")
                sb.Append(ControlChars.NewLine)
                sb.Append("<tr><td><table width=" & Chr(34) & "100%" & Chr(34) & " class=" & Chr(34) & "bodyStyle" & Chr(34) & " cellspacing=" & Chr(34) & "0" & Chr(34) & " cellpadding=" & Chr(34) & "0" & Chr(34) & " border=" & Chr(34) & "0" & Chr(34) & ">")
                ' Title rows span eight columns to stretch across the register layout below.
                sb.Append("<tr><td colspan=" & Chr(34) & "8" & Chr(34) & " class=" & Chr(34) & "header" & Chr(34) & ">")
                sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                sb.Append("</td></tr>")
                sb.Append("<tr><td colspan=" & Chr(34) & "8" & Chr(34) & " class=" & Chr(34) & "header" & Chr(34) & ">")
                sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                sb.Append("</td></tr>")
                sb.Append("<tr><td colspan=" & Chr(34) & "8" & Chr(34) & " class=" & Chr(34) & "header" & Chr(34) & ">")
                sb.Append(mStartDate.ToShortDateString)
                sb.Append(" - ")
                sb.Append(mEndDate.ToShortDateString)
                sb.Append("</td></tr>")

                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(ControlChars.NewLine)
                ' The first header row, with no underline, carries the labels for the payment
                ' header lines: Check Date sits over the third column, where each payment row
                ' writes its date, and Vendor or Payee sits over the fourth.
                sb.Append("<tr>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<th class=" & Chr(34) & "NoLine" & Chr(34) & " align=" & Chr(34) & "center" & Chr(34) & ">&nbsp;</th>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<th class=" & Chr(34) & "NoLine" & Chr(34) & " align=" & Chr(34) & "center" & Chr(34) & ">&nbsp;</th>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<th class=" & Chr(34) & "NoLine" & Chr(34) & " align=" & Chr(34) & "center" & Chr(34) & ">Check Date</th>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<th class=" & Chr(34) & "NoLine" & Chr(34) & " align=" & Chr(34) & "left" & Chr(34) & ">Vendor or Payee</th>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<th class=" & Chr(34) & "NoLine" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">&nbsp;</th>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<th class=" & Chr(34) & "NoLine" & Chr(34) & ">&nbsp;&nbsp;&nbsp;&nbsp;</th>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<th class=" & Chr(34) & "NoLine" & Chr(34) & " align=" & Chr(34) & "left" & Chr(34) & ">&nbsp;</th>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<th class=" & Chr(34) & "NoLine" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">&nbsp;</th>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<th class=" & Chr(34) & "NoLine" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">&nbsp;</th>")
                sb.Append(ControlChars.NewLine)
                sb.Append("</tr>")
                sb.Append(ControlChars.NewLine)
                ' The underlined second header row labels the line-item columns. Payment rows and
                ' detail rows both follow this column order, so adding or moving a column means
                ' changing both header rows and both row builders.
                sb.Append("<tr>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<th align=" & Chr(34) & "left" & Chr(34) & ">Account #</th>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<th align=" & Chr(34) & "center" & Chr(34) & ">Check #</th>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<th align=" & Chr(34) & "center" & Chr(34) & ">Invoice</th>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<th align=" & Chr(34) & "left" & Chr(34) & ">Line Item</th>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<th align=" & Chr(34) & "right" & Chr(34) & ">Check Amt</th>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<th>&nbsp;&nbsp;&nbsp;&nbsp;</th>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<th align=" & Chr(34) & "left" & Chr(34) & ">Expense Account</th>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<th align=" & Chr(34) & "right" & Chr(34) & ">Invoice</th>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<th align=" & Chr(34) & "right" & Chr(34) & ">Paid</th>")
                sb.Append(ControlChars.NewLine)
                sb.Append("</tr>")
                sb.Append(ControlChars.NewLine)

                Dim drw As DataRow
                ' Adds a string column named Used to the Register table.
                mDS.Tables("Register").Columns.Add("Used", GetType(String))
                ' Holds the PaymentID of the last payment printed, so the next rows of that same
                ' payment are skipped in the outer loop.
                Dim lastPaymentID As Integer = 0
                ' Running sum of TotalAmount, counted once per printed, non-voided payment.
                Dim dbGTotal As Decimal = 0
                Dim bAlreadyInList As New ArrayList

                For Each drw In mDS.Tables("Register").Rows
                    If Not (bAlreadyInList.Contains(xNullFunctions.iNull(drw.Item("PaymentID")))) Then
                        bAlreadyInList.Add(xNullFunctions.iNull(drw.Item("PaymentID")))
                    End If
                Next

                Dim bAlreadyInSumList As ArrayList = Nothing

                ' The summary list and the attachment list are created only when needed; both stay
                ' Nothing otherwise, and later code checks for that.
                If mbIncludeAttachments Or mbIncludeSummary Then
                    mOrderedDocumentsAttachments = New ArrayList
                    bAlreadyInSumList = New ArrayList
                End If

                ' An empty filter returns every row, sorted by date, then check number, then
                ' PaymentID. This sort puts all rows of one payment next to each other, which is
                ' what the lastPaymentID test relies on to print each payment header only once.
                Dim drwaRegister() As DataRow = mDS.Tables("Register").Select("", "PaymentDate, CheckNumber, PaymentID")

                Dim i As Integer
                For i = 0 To drwaRegister.Length - 1
                    Dim drwRegister As DataRow = drwaRegister(i)

                    ' Every payment's ID is recorded, in sorted order and without duplicates,
                    ' before the void filter is applied. Because of this, invoices of hidden
                    ' voided payments still get summaries and attachments.
                    If (mbIncludeAttachments Or mbIncludeSummary) Then
                        If Not (bAlreadyInSumList.Contains(xNullFunctions.iNull(drwRegister.Item("PaymentID")))) Then
                            bAlreadyInSumList.Add(xNullFunctions.iNull(drwRegister.Item("PaymentID")))
                        End If
                    End If

                    Dim bVoided As Boolean = xNullFunctions.bNull(drwRegister.Item("Voided"))
                    ' And binds tighter than Or, so this reads (voided and showing voids) or not
                    ' voided. Non-voided payments always print; voided ones print only when
                    ' mShowVoids is set. The second test prints a header only on the first row of
                    ' each payment. For example, sorted rows with PaymentIDs 7, 7, 9 print a
                    ' header for 7, skip the second row, then print a header for 9.
                    If (bVoided And mShowVoids Or Not bVoided) AndAlso xNullFunctions.iNull(drwRegister.Item("PaymentID"), 0, True) <> lastPaymentID Then
                        sb.Append("<tr>")
                        sb.Append(ControlChars.NewLine)
                        sb.Append("<td class=" & Chr(34) & "bold" & Chr(34) & " align=" & Chr(34) & "left" & Chr(34) & ">")
                        sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(drwRegister.Item("AccountNumber"))))
                        sb.Append("</td>")
                        sb.Append(ControlChars.NewLine)
                        Dim sCheckNum As String = ""
                        ' A CheckNumberSeries of -2 replaces the check number with the literal
                        ' "On-Line" label.
                        If xNullFunctions.iNull(drwRegister.Item("CheckNumberSeries")) = -2 Then
                            sCheckNum = "On-Line"
                        Else
                            sCheckNum = xNullFunctions.sNull(drwRegister.Item("CheckNumber"))
                        End If
                        sb.Append("<td class=" & Chr(34) & "bold" & Chr(34) & " align=" & Chr(34) & "center" & Chr(34) & ">")
                        sb.Append(System.Net.WebUtility.HtmlEncode(sCheckNum))
                        sb.Append("</td>")
                        sb.Append(ControlChars.NewLine)
                        sb.Append("<td class=" & Chr(34) & "bold" & Chr(34) & " align=" & Chr(34) & "center" & Chr(34) & ">")
                        sb.Append(CDate(xNullFunctions.dNull(drwRegister.Item("PaymentDate"))).ToShortDateString)
                        sb.Append("</td>")
                        sb.Append(ControlChars.NewLine)
                        sb.Append("<td class=" & Chr(34) & "bold" & Chr(34) & " align=" & Chr(34) & "left" & Chr(34) & ">")
                        sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(drwRegister.Item("PayeeName"))))
                        sb.Append("</td>")
                        sb.Append(ControlChars.NewLine)
                        ' A voided payment shows a zero check amount and a VOID marker in the
                        ' expense column, and it is not added to dbGTotal.
                        If bVoided Then
                            sb.Append("<td class=" & Chr(34) & "bold" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
                            sb.Append(FormatCurrency(xNullFunctions.decNull(0), -1))
                            sb.Append("</td>")
                            sb.Append(ControlChars.NewLine)
                            sb.Append("<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>")
                            sb.Append(ControlChars.NewLine)
                            sb.Append("<td>****VOID****</td>")
                            sb.Append(ControlChars.NewLine)
                        Else
                            ' The payment total is taken from the first row of the group only; the
                            ' rows for the same payment are not summed, so repeating TotalAmount
                            ' on every line item does not inflate the grand total.
                            dbGTotal += xNullFunctions.decNull(drwRegister.Item("TotalAmount"))
                            sb.Append("<td class=" & Chr(34) & "bold" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
                            ' Passing -1 as the digit count makes FormatCurrency use the regional
                            ' default number of decimal places.
                            sb.Append(FormatCurrency(xNullFunctions.decNull(drwRegister.Item("TotalAmount")), -1))
                            sb.Append("</td>")
                            sb.Append(ControlChars.NewLine)
                            sb.Append("<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>")
                            sb.Append(ControlChars.NewLine)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append(ControlChars.NewLine)
                        End If
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append(ControlChars.NewLine)
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append(ControlChars.NewLine)
                        sb.Append("</tr>")
                        sb.Append(ControlChars.NewLine)

                        lastPaymentID = xNullFunctions.iNull(drwRegister.Item("PaymentID"))

                        ' Fetches every Register row of this payment for the line-item rows,
                        ' including the row that produced the header. No sort order is given here,
                        ' so line items come out in the table's own row order.
                        Dim drwaDtl() As DataRow = mDS.Tables("Register").Select("PaymentID = " & xNullFunctions.iNull(lastPaymentID, 1, True))

                        Dim j As Integer
                        For j = 0 To drwaDtl.Length - 1
                            Dim drwDtl As DataRow = drwaDtl(j)
                            sb.Append("<tr>")
                            sb.Append(ControlChars.NewLine)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append(ControlChars.NewLine)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append(ControlChars.NewLine)
                            sb.Append("<td align=" & Chr(34) & "center" & Chr(34) & ">")
                            sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(drwDtl.Item("InvoiceNumber"))))
                            sb.Append("</td>")
                            sb.Append(ControlChars.NewLine)
                            sb.Append("<td align=" & Chr(34) & "left" & Chr(34) & ">")
                            sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(drwDtl.Item("Description"))))
                            sb.Append("</td>")
                            sb.Append(ControlChars.NewLine)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append(ControlChars.NewLine)
                            sb.Append("<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>")
                            sb.Append(ControlChars.NewLine)

                            ' Line items of a voided check leave the expense account blank and
                            ' show zero invoice and paid amounts, so they agree with the zeroed
                            ' header.
                            If bVoided Then
                                sb.Append("<td>&nbsp;</td>")
                                sb.Append(ControlChars.NewLine)
                                sb.Append("<td align=" & Chr(34) & "right" & Chr(34) & ">")
                                sb.Append(FormatCurrency(0, -1))
                                sb.Append("</td>")
                                sb.Append(ControlChars.NewLine)
                                sb.Append("<td align=" & Chr(34) & "right" & Chr(34) & ">")
                                sb.Append(FormatCurrency(0, -1))
                                sb.Append("</td>")
                                sb.Append(ControlChars.NewLine)
                            Else
                                sb.Append("<td align=" & Chr(34) & "left" & Chr(34) & ">")
                                sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(drwDtl.Item("ExpenseAccountNumber"))))
                                sb.Append(" ")
                                sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(drwDtl.Item("ExpenseAccountName"))))
                                sb.Append("</td>")
                                sb.Append(ControlChars.NewLine)
                                sb.Append("<td align=" & Chr(34) & "right" & Chr(34) & ">")
                                ' Vendor credits are shown negated. For example, an InvoiceAmount
                                ' of 50 with VendorCredit set prints as a negative 50 in currency
                                ' format.
                                sb.Append(FormatCurrency(xNullFunctions.decNull(drwDtl.Item("InvoiceAmount")) * IIf(xNullFunctions.bNull(drwDtl.Item("VendorCredit")), -1, 1), -1))
                                sb.Append("</td>")
                                sb.Append(ControlChars.NewLine)
                                sb.Append("<td align=" & Chr(34) & "right" & Chr(34) & ">")
                                ' AppliedAmount gets the same sign flip, so the Invoice and Paid
                                ' columns of a credit line always show the same sign.
                                sb.Append(FormatCurrency(xNullFunctions.decNull(drwDtl.Item("AppliedAmount")) * IIf(xNullFunctions.bNull(drwDtl.Item("VendorCredit")), -1, 1), -1))
                                sb.Append("</td>")
                                sb.Append(ControlChars.NewLine)
                            End If
                            sb.Append("</tr>")
                            sb.Append(ControlChars.NewLine)
                        Next
                        ' A blank row separates one payment group from the next.
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                        sb.Append(ControlChars.NewLine)
                    End If
                Next
                ' The label spans the first four columns, so the total lands in the fifth column
                ' under Check Amt. For example, a shown payment of 100 plus a voided one of 40
                ' gives a total of 100.00.
                sb.Append("<tr><td colspan=" & Chr(34) & "4" & Chr(34) & " class=" & Chr(34) & "bold" & Chr(34) & " align=" & Chr(34) & "left" & Chr(34) & ">Total: </td>")
                sb.Append(ControlChars.NewLine)
                sb.Append("<td  class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
                ' The grand total is fixed at two decimals, while the rows above use the regional
                ' default.
                sb.Append(FormatCurrency(dbGTotal, 2))
                sb.Append("</td></tr>")
                sb.Append(ControlChars.NewLine)

                sb.Append("</table></td></tr>")
                sb.Append(ControlChars.NewLine)
                sb.Append("</table></td></tr>")
                sb.Append(ControlChars.NewLine)
                sb.Append("</table>")
                sb.Append(ControlChars.NewLine)


                sb.Append("</body></html>")

                ' Turns the recorded payment IDs into distinct invoice IDs. An invoice paid by
                ' several checks is collected once, at the position of its first payment in
                ' date/check order.
                If (mbIncludeAttachments Or mbIncludeSummary) AndAlso bAlreadyInSumList IsNot Nothing Then
                    Dim alInvoiceIDs As New List(Of Integer)

                    For Each iPaymentID As Integer In bAlreadyInSumList
                        ' Summary rows are matched by PaymentID, so the Summary table must include
                        ' that column as well as InvoiceID.
                        Dim drwaDtl() As DataRow = mDS.Tables("Summary").Select("PaymentID = " & xNullFunctions.iNull(iPaymentID, 1, True))

                        Dim j As Integer
                        For j = 0 To drwaDtl.Length - 1
                            Dim drwDtl As DataRow = drwaDtl(j)
                            If Not alInvoiceIDs.Contains(CInt(xNullFunctions.iNull(drwDtl.Item("InvoiceID")))) Then
                                alInvoiceIDs.Add(CInt(xNullFunctions.iNull(drwDtl.Item("InvoiceID"))))
                            End If
                        Next
                    Next

                    ' For each invoice, its summary HTML (if summaries were requested) is added
                    ' first, followed by its documents (if attachments were requested). The
                    ' attachment list therefore groups material invoice by invoice.
                    For Each iInvoiceID As Integer In alInvoiceIDs
                        If (mbIncludeSummary) Then
                            ' Each summary is built from the same DataSet and connection. If any
                            ' one of them fails, the whole report fails, the partly built
                            ' attachment list is kept, and mHTML is not assigned.
                            Dim DispInvSum As New InvoiceSummary(cp, mDS, iInvoiceID)
                            If Not DispInvSum.RunReport(erMsg) Then
                                Return False
                            End If
                            mOrderedDocumentsAttachments.Add(DispInvSum.ReportHTML)
                        End If

                        If mbIncludeAttachments Then
                            ' Document rows are matched by InvoiceID alone. An invoice with no
                            ' documents adds nothing, and each matching row becomes one Document
                            ' entry.
                            Dim drwDocArr() As DataRow = mDS.Tables("Docs").Select("InvoiceID = " & xNullFunctions.iNull(iInvoiceID, 1, True))
                            For Each drwDoc As DataRow In drwDocArr
                                Dim doc As New Document(drwDoc)
                                mOrderedDocumentsAttachments.Add(doc)
                            Next
                        End If
                    Next
                End If

                ' Assigned only after the page and every attachment step have succeeded.
                mHTML = sb.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(oMethod, exFault)
            Throw
        Finally
            oWatch.Stop()
            LoggingService.MethodTimeLogger.Log(oMethod, oWatch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing when neither summaries nor attachments were requested, or before
    ''' RunHTMLReport has built the list; callers should check HasAttachments first.
    ''' </summary>
    Public Overrides ReadOnly Property Attachments() As ArrayList
        Get
            Return mOrderedDocumentsAttachments
        End Get
    End Property

    ''' <summary>
    ''' False both when the list was never created and when it is empty, for example when the
    ''' requested invoices had no summaries or documents to add.
    ''' </summary>
    Public Overrides ReadOnly Property HasAttachments As Boolean
        Get
            If mOrderedDocumentsAttachments Is Nothing Then Return False
            If mOrderedDocumentsAttachments.Count = 0 Then Return False
            Return True
        End Get

    End Property

End Class
