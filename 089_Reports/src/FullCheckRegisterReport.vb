' Builds a check register as an HTML page for one client over a day range. It can add per-invoice
' summaries and stored documents after the page. A constructor fixes the client, the inclusive
' range and the three options. RunReport then fills a DataSet from up to three stored procedures
' and calls RunHTMLReport, which renders the Register table into mHTML and collects the extra
' items into an ordered list. mDS and that list are shared between the two methods, so
' RunHTMLReport depends on RunReport having filled mDS first. Callers read the extra items through
' Attachments and HasAttachments after a run.
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports System.Data.OleDb
Imports System.Text
Imports CaliberData

Public Class FullCheckRegisterReport : Inherits CommonClasses.ReportBase

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "FullCheckRegisterReport"
        End Get
    End Property

    ''' <summary>
    ''' Inclusive report range; the constructors widen it to cover the whole first and last days
    ''' before it is passed to the stored procedures.
    ''' </summary>
    Private mStartDate As Date
    Private mEndDate As Date
    ''' <summary>
    ''' Set only by the second constructor; when it is not Nothing, RunHTMLReport returns True
    ''' without building any HTML.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' Filled by RunReport with the tables Register, Summary and Docs, then read by RunHTMLReport
    ''' and handed to each InvoiceSummary.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' When False, voided payments are left out of the register; payments that are not voided are
    ''' always listed.
    ''' </summary>
    Private mShowVoids As Boolean = True
    ''' <summary>
    ''' Either of these flags makes RunReport fetch the Summary table and RunHTMLReport build the
    ''' attachment list; only mbIncludeAttachments also fetches Docs.
    ''' </summary>
    Private mbIncludeAttachments As Boolean = False
    Private mbIncludeSummary As Boolean = False
    ''' <summary>
    ''' Returns the list built by the last RunHTMLReport: for each invoice, its summary HTML when
    ''' summaries are on, followed by its Document objects when attachments are on. It is Nothing
    ''' until a run with either option set.
    ''' </summary>
    Public Overrides ReadOnly Property Attachments() As System.Collections.ArrayList
        Get
            Return mOrderedDocumentsAttachments
        End Get
    End Property

    Public Overrides ReadOnly Property HasAttachments() As Boolean
        Get

            ' False both before the list exists and when a run found no invoices, so callers can
            ' test this instead of checking Attachments for Nothing.
            If mOrderedDocumentsAttachments Is Nothing Then
                Return False
            ElseIf mOrderedDocumentsAttachments.Count = 0 Then
                Return False
            End If

            Return True
        End Get
    End Property

    Private mOrderedDocumentsAttachments As ArrayList

    ''' <summary>
    ''' Kept so RunHTMLReport can pass it to the InvoiceSummary report built for each invoice.
    ''' </summary>
    Dim cp As CaliberData.ConnectionParameters

    ''' <summary>
    ''' Builds a report without a user report definition, so RunHTMLReport renders the register
    ''' itself.
    ''' </summary>
    Public Sub New(_cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal sReportName As String, ByVal sClientName As String, bShowVoids As Boolean, bIncludeAttachments As Boolean, bIncludeSummary As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.FullCheckRegisterReport) 'ReportID set in constructor
        cp = _cp
        MyBase.ClientID = iClientID
        mStartDate = dStartDate
        mEndDate = dEndDate
        MyBase.ReportTitle = sReportName
        MyBase.ClientName = sClientName

        ' Example: a start of March 1 at 14:30 and an end of March 31 at 08:00 become March 1
        ' 00:00:00 and March 31 23:59:59, so both whole days fall inside the range.
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)

        mShowVoids = bShowVoids
        mbIncludeAttachments = bIncludeAttachments
        mbIncludeSummary = bIncludeSummary
        ' Assigned after the base constructor has run, so this is the value the instance keeps.
        MyBase.ReportID = 88
    End Sub

    ''' <summary>
    ''' Same setup as the first constructor plus a UserReportDefinition; any value other than
    ''' Nothing makes RunHTMLReport skip HTML generation and return True.
    ''' </summary>
    Public Sub New(_cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal sReportName As String, ByVal sClientName As String, bShowVoids As Boolean, bIncludeAttachments As Boolean, bIncludeSummary As Boolean, urd As UserReportDefinition)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.FullCheckRegisterReport) 'ReportID set in constructor
        cp = _cp
        mURD = urd
        MyBase.ClientID = iClientID
        mStartDate = dStartDate
        mEndDate = dEndDate
        MyBase.ReportTitle = sReportName
        MyBase.ClientName = sClientName
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
        mShowVoids = bShowVoids
        mbIncludeAttachments = bIncludeAttachments
        mbIncludeSummary = bIncludeSummary


        MyBase.ReportID = 88
    End Sub

    ''' <summary>
    ''' Fills mDS and then renders it. A False return carries the reason in erMsg, either from a
    ''' failing stored procedure call or from an exception message.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' The method is looked up by reflection with a ByRef String parameter type, so the logger
        ' gets this RunReport(ByRef erMsg) signature.
        LoggingService.MethodTimeLogger.Enter(GetType(FullCheckRegisterReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            Try


                ' A new DataSet per run means each run starts from fresh tables, which
                ' RunHTMLReport relies on when it adds its Used column to Register.
                mDS = New DataSet

                ' All three procedures take the same client and day range; a separate parameter
                ' array is built for each call instead of reusing this one.
                Dim oParams() As OleDbParameter = New ArrayList(New OleDbParameter() _
                                                {BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID"), _
                                                 BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate"), _
                                                 BuildParam.BuildParam(OleDbType.Date, mEndDate, "@EndDate")}).ToArray(GetType(OleDbParameter))

                ' On failure ExecuteSPFill leaves its message in erMsg, and the method stops
                ' before fetching anything else.
                If Not Globals.DT.ExecuteSPFill("[GetFullCheckRegisterDetails]", oParams, "Register", mDS, erMsg) Then
                    Return False
                End If

                ' The Summary table supplies the PaymentID to InvoiceID pairs that RunHTMLReport
                ' needs for summaries and attachments alike, so either option fetches it.
                If mbIncludeSummary Or mbIncludeAttachments Then
                    oParams = New ArrayList(New OleDbParameter() _
                                                    {BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID"), _
                                                     BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate"), _
                                                     BuildParam.BuildParam(OleDbType.Date, mEndDate, "@EndDate")}).ToArray(GetType(OleDbParameter))

                    If Not Globals.DT.ExecuteSPFill("[RPT_CheckRegisterExtendedDetails]", oParams, "Summary", mDS, erMsg) Then
                        Return False
                    End If
                End If

                ' Docs rows are later matched to invoices by InvoiceID and become Document
                ' attachments.
                If mbIncludeAttachments Then
                    oParams = New ArrayList(New OleDbParameter() _
                                                    {BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID"), _
                                                     BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate"), _
                                                     BuildParam.BuildParam(OleDbType.Date, mEndDate, "@EndDate")}).ToArray(GetType(OleDbParameter))

                    If Not Globals.DT.ExecuteSPFill("[RPT_CheckRegisterDocumentDetails]", oParams, "Docs", mDS, erMsg) Then
                        Return False
                    End If
                End If

                ' When mURD is set, this returns True without producing HTML.
                If Not RunHTMLReport(erMsg) Then Return False

            Catch ex As Exception
                ' Exceptions from the fills or the rendering become a False return with the
                ' message in erMsg instead of propagating.
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(FullCheckRegisterReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), exFault)
            Throw
        Finally
            ' Timing is recorded on every exit, including the early False returns above.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(FullCheckRegisterReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Renders the Register table into mHTML and, when summaries or attachments are requested,
    ''' builds the ordered attachment list. It needs mDS filled by RunReport; otherwise the first
    ''' table access throws and the method returns False with that message.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

        LoggingService.MethodTimeLogger.Enter(GetType(FullCheckRegisterReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If mURD Is Nothing Then

                Try

                    Dim sb As StringBuilder = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")

                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>")
                    ' Database and caller text is HTML-encoded throughout, so names containing <
                    ' or & do not break the markup.
                    sb.Append(System.Net.WebUtility.HtmlEncode(MyBase.ReportTitle))
                    sb.Append("</title>")
                    sb.Append("</head><body>")
                    sb.Append("<style type=""text/css"">")
                    sb.Append("table.bodyStyle {")
                    sb.Append(vbCrLf)
                    sb.Append("background-color: white;")
                    sb.Append(vbCrLf)
                    sb.Append("cellpadding:0;cellspacing:0;")

                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("table.bodyStyle th {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    sb.Append("cellpadding:0;cellspacing:0;")
                    sb.Append("border-style:groove;")
                    sb.Append(vbCrLf)
                    sb.Append("border-bottom-width:2px;")
                    sb.Append(vbCrLf)
                    sb.Append("border-top-width:0px;")
                    sb.Append(vbCrLf)
                    sb.Append("border-right-width:0px;")
                    sb.Append(vbCrLf)
                    sb.Append("border-left-width:0px;}")
                    sb.Append(vbCrLf)
                    sb.Append("table.bodyStyle th.NoLine {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    sb.Append("cellpadding:0;cellspacing:0;")
                    sb.Append("border-style:groove;")
                    sb.Append(vbCrLf)
                    sb.Append("border-bottom-width:0px;")
                    sb.Append(vbCrLf)
                    sb.Append("border-top-width:0px;")
                    sb.Append(vbCrLf)
                    sb.Append("border-right-width:0px;")
                    sb.Append(vbCrLf)
                    sb.Append("border-left-width:0px;}")
                    sb.Append(vbCrLf)
                    sb.Append("table.bodyStyle td.header {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("table.bodyStyle td.headerSec {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("table.bodyStyle td {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt;")
                    sb.Append("mso-number-format:\@;") 'this keeps excel from converting text to date or making numbers 1.2345E+12
                    sb.Append(vbCrLf)
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("table.bodyStyle td.bold {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("table.bodyStyle td.total {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt;")
                    sb.Append("cellpadding:0;")
                    sb.Append("border-style:groove;")
                    sb.Append(vbCrLf)
                    sb.Append("border-bottom-width:0px;")
                    sb.Append(vbCrLf)
                    sb.Append("border-top-width:2px;")
                    sb.Append(vbCrLf)
                    sb.Append("border-right-width:0px;")
                    sb.Append(vbCrLf)
                    sb.Append("border-left-width:0px;}")
                    sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    sb.Append("</style>")
                    sb.Append(vbCrLf)
                    ' Layout: an outer one-cell table holds the bodyStyle table, whose nine
                    ' columns are headed by the two rows built below.
                    sb.Append("<table width = ""100%"" border = ""0"">")
                    sb.Append(vbCrLf)
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    sb.Append("<tr><td colspan=""8"" class=""header"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(MyBase.ClientName))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td colspan=""8"" class=""header"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(MyBase.ReportTitle))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td colspan=""8"" class=""header"">")
                    ' ToShortDateString uses the current culture, so the date text depends on the
                    ' machine's locale.
                    sb.Append(mStartDate.ToShortDateString)
                    sb.Append(" - ")
                    sb.Append(mEndDate.ToShortDateString)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    sb.Append(vbCrLf)
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    sb.Append(vbCrLf)
                    ' This first heading row labels only columns 3 and 4, as Check Date and Vendor
                    ' or Payee. The payment lines put date and payee there, while the detail lines
                    ' under them put invoice and line item in the same columns.
                    sb.Append("<tr>")
                    sb.Append(vbCrLf)
                    sb.Append("<th class=""NoLine"" align=""center"">&nbsp;</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th class=""NoLine"" align=""center"">&nbsp;</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th class=""NoLine"" align=""center"">Check Date</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th class=""NoLine"" align=""left"">Vendor or Payee</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th class=""NoLine"" align=""right"">&nbsp;</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th class=""NoLine"">&nbsp;&nbsp;&nbsp;&nbsp;</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th class=""NoLine"" align=""left"">&nbsp;</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th class=""NoLine"" align=""right"">&nbsp;</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th class=""NoLine"" align=""right"">&nbsp;</th>")
                    sb.Append(vbCrLf)
                    sb.Append("</tr>")
                    sb.Append(vbCrLf)
                    sb.Append("<tr>")
                    sb.Append(vbCrLf)
                    sb.Append("<th align=""left"">Account #</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th align=""center"">Check #</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th align=""center"">Invoice</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th align=""left"">Line Item</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th align=""right"">Check Amt</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th>&nbsp;&nbsp;&nbsp;&nbsp;</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th align=""left"">Expense Account</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th align=""right"">Invoice</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th align=""right"">Paid</th>")
                    sb.Append(vbCrLf)
                    sb.Append("</tr>")
                    sb.Append(vbCrLf)

                    ' Adding a column that already exists throws, so a second call on the same
                    ' DataSet without a new RunReport fails and returns False.
                    mDS.Tables("Register").Columns.Add("Used", GetType(String))

                    Dim iCurrentPayment As Integer = 0
                    ' Nothing gives a Decimal of 0; the total accumulates only the amounts of
                    ' checks that are not voided.
                    Dim decCheckAmount As Decimal = Nothing

                    Dim alPayments As New ArrayList
                    For Each dr As DataRow In mDS.Tables("Register").Rows
                        If alPayments.Contains(iNull(dr("PaymentID"))) = False Then

                            alPayments.Add(iNull(dr("PaymentID")))
                        End If
                    Next

                    Dim alDocs As ArrayList = Nothing

                    ' alDocs and the attachment list exist only when an option is on; otherwise
                    ' alDocs stays Nothing and the attachment block after the HTML is skipped.
                    If mbIncludeAttachments Or mbIncludeSummary Then
                        mOrderedDocumentsAttachments = New ArrayList
                        alDocs = New ArrayList
                    End If


                    ' Rows are sorted by date, check number and PaymentID, so the rows of one
                    ' payment sit together and the first of them opens that payment's block.
                    For Each dr As DataRow In mDS.Tables("Register").Select("", "PaymentDate, CheckNumber, PaymentID")
                        ' PaymentIDs are gathered before the void filter, so a voided payment
                        ' hidden by mShowVoids still has its invoices summarized and attached.
                        If mbIncludeAttachments Or mbIncludeSummary Then
                            If Not alDocs.Contains(iNull(dr("PaymentID"))) Then
                                alDocs.Add(iNull(dr("PaymentID")))
                            End If
                        End If
                        Dim bVoid As Boolean = bNull(dr("Voided"))
                        ' And binds before Or, so the test reads (void and showing voids) or not
                        ' void. The second part prints a payment only when its ID differs from the
                        ' last one printed. Example: rows with PaymentIDs 5, 5, 7 print a heading
                        ' for 5, skip the second 5, then head 7. iCurrentPayment starts at 0, so a
                        ' PaymentID of 0 on the first shown row is not headed.
                        If (bVoid And mShowVoids Or bVoid = False) AndAlso iNull(dr("PaymentID")) <> iCurrentPayment Then
                            sb.Append("<tr>")
                            sb.Append(vbCrLf)
                            sb.Append("<td class=""bold"" align=""left"">")
                            sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("AccountNumber"))))
                            sb.Append("</td>")
                            sb.Append(vbCrLf)

                            Dim sCheckNumber As String = ""
                            ' A CheckNumberSeries of -2 is shown as On-Line in place of the stored
                            ' check number.
                            If iNull(dr("CheckNumberSeries")) = -2 Then
                                sCheckNumber = "On-Line"
                            Else
                                sCheckNumber = sNull(dr("CheckNumber"))
                            End If
                            sb.Append("<td class=""bold"" align=""center"">")
                            sb.Append(System.Net.WebUtility.HtmlEncode(sCheckNumber))
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td class=""bold"" align=""center"">")
                            sb.Append(CDate(dNull(dr("PaymentDate"))).ToShortDateString)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td class=""bold"" align=""left"">")
                            sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("PayeeName"))))
                            sb.Append("</td>")
                            sb.Append(vbCrLf)


                            ' A voided payment shows a zero amount and the VOID marker in the
                            ' Expense Account column, and adds nothing to the total.
                            If bVoid = True Then
                                sb.Append("<td class=""bold"" align=""right"">")
                                sb.Append(FormatCurrency(decNull((0))))
                                sb.Append("</td>")
                                sb.Append(vbCrLf)
                                sb.Append("<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>")
                                sb.Append(vbCrLf)
                                sb.Append("<td>****VOID****</td>")
                                sb.Append(vbCrLf)
                            Else
                                ' Added once per payment from its heading row, not per line item:
                                ' a payment with three item rows and a TotalAmount of 150 adds
                                ' 150.
                                decCheckAmount += decNull(dr("TotalAmount"))
                                sb.Append("<td class=""bold"" align=""right"">")
                                sb.Append(FormatCurrency(decNull(dr("TotalAmount"))))
                                sb.Append("</td>")
                                sb.Append(vbCrLf)
                                sb.Append("<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>")
                                sb.Append(vbCrLf)
                                sb.Append("<td>&nbsp;</td>")
                                sb.Append(vbCrLf)
                            End If

                            sb.Append("<td>&nbsp;</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append(vbCrLf)
                            sb.Append("</tr>")
                            sb.Append(vbCrLf)

                            ' Remembered so later rows of this payment fail the ID test above and
                            ' are not headed again; hidden voided payments never reach this line.
                            iCurrentPayment = iNull(dr("PaymentID"))

                            ' Lists every Register row of the payment, in the table's own order
                            ' rather than the sorted order used for the headings.
                            Dim drsItems As DataRow() = mDS.Tables("Register").Select("PaymentID = " & iNull(iCurrentPayment, 1))
                            For Each drItem As DataRow In drsItems


                                sb.Append("<tr>")
                                sb.Append(vbCrLf)
                                sb.Append("<td>&nbsp;</td>")
                                sb.Append(vbCrLf)
                                sb.Append("<td>&nbsp;</td>")
                                sb.Append(vbCrLf)
                                sb.Append("<td align=""center"">")

                                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(drItem("InvoiceNumber"))))

                                sb.Append("</td>")
                                sb.Append(vbCrLf)
                                sb.Append("<td align=""left"">")

                                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(drItem("Description"))))
                                sb.Append("</td>")
                                sb.Append(vbCrLf)

                                sb.Append("<td>&nbsp;</td>")
                                sb.Append(vbCrLf)
                                sb.Append("<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>")
                                sb.Append(vbCrLf)

                                ' Voided items show zeros and no expense account.
                                If bVoid = True Then
                                    sb.Append("<td>&nbsp;</td>")
                                    sb.Append(vbCrLf)
                                    sb.Append("<td align=""right"">")
                                    sb.Append(FormatCurrency(0))
                                    sb.Append("</td>")
                                    sb.Append(vbCrLf)
                                    sb.Append("<td align=""right"">")
                                    sb.Append(FormatCurrency(0))
                                    sb.Append("</td>")
                                    sb.Append(vbCrLf)
                                Else
                                    sb.Append("<td align=""left"">")
                                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(drItem("ExpenseAccountNumber"))))
                                    sb.Append(" ")
                                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(drItem("ExpenseAccountName"))))
                                    sb.Append("</td>")
                                    sb.Append(vbCrLf)
                                    sb.Append("<td align=""right"">")
                                    ' Vendor credits are shown negated: an InvoiceAmount of 25
                                    ' with VendorCredit set appears as negative 25 in currency
                                    ' format. The paid amount on the next cell follows the same
                                    ' sign rule.
                                    sb.Append(FormatCurrency(decNull(drItem("InvoiceAmount")) * IIf(bNull(drItem("VendorCredit")), -1, 1)))
                                    sb.Append("</td>")
                                    sb.Append(vbCrLf)
                                    sb.Append("<td align=""right"">")
                                    sb.Append(FormatCurrency(decNull(drItem("AppliedAmount")) * IIf(bNull(drItem("VendorCredit")), -1, 1)))
                                    sb.Append("</td>")
                                    sb.Append(vbCrLf)
                                End If


                                sb.Append("</tr>")
                                sb.Append(vbCrLf)
                            Next

                            sb.Append("<tr><td>&nbsp;</td></tr>")
                            sb.Append(vbCrLf)
                        End If
                    Next

                    ' The total sits under the Check Amt column and sums only the check amounts
                    ' that are not voided shown above.
                    sb.Append("<tr><td colspan=""4"" class=""bold"" align=""left"">Total: </td>")
                    sb.Append(vbCrLf)
                    sb.Append("<td  class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(decCheckAmount, 2))
                    sb.Append("</td></tr>")
                    sb.Append(vbCrLf)
                    sb.Append("</table></td></tr>")
                    sb.Append(vbCrLf)
                    sb.Append("</table></td></tr>")
                    sb.Append(vbCrLf)
                    sb.Append("</table>")
                    sb.Append(vbCrLf)
                    sb.Append("</body></html>")


                    ' Collects each invoice once, in the order its first payment appears in the
                    ' sorted register, so the attachments follow the register's order.
                    If (mbIncludeAttachments Or mbIncludeSummary) AndAlso alDocs IsNot Nothing Then

                        Dim alInvoices As New List(Of Integer)
                        For Each iPaymentID As Integer In alDocs

                            Dim drsItems As DataRow() = mDS.Tables("Summary").Select("PaymentID = " & iNull(iPaymentID, 1))
                            For Each drItem As DataRow In drsItems
                                If alInvoices.Contains(iNull(drItem("InvoiceID"))) = False Then
                                    alInvoices.Add(iNull(drItem("InvoiceID")))
                                End If
                            Next
                        Next

                        Dim drsAttachments As DataRow()

                        ' For each invoice the summary HTML comes first, then that invoice's
                        ' documents, giving a list such as summary A, documents of A, summary B.
                        For Each iInvoiceID As Integer In alInvoices

                            If mbIncludeSummary Then

                                Dim rr As New InvoiceSummary(cp, mDS, iInvoiceID)
                                ' A failing invoice summary aborts the whole report with its
                                ' message in erMsg.
                                If Not rr.RunReport(erMsg) Then Return False

                                mOrderedDocumentsAttachments.Add(rr.ReportHTML)
                            End If

                            If mbIncludeAttachments Then

                                ' Docs is filled only when attachments are requested, which
                                ' matches this guard.
                                drsAttachments = mDS.Tables("Docs").Select("InvoiceID = " & iNull(iInvoiceID, 1))

                                For Each drAttachDetails As DataRow In drsAttachments
                                    Dim r As New CommonClasses.Document(drAttachDetails)
                                    mOrderedDocumentsAttachments.Add(r)
                                Next
                            End If

                        Next
                    End If
                    ' Assigned last, after the attachments, so any failure above leaves mHTML as
                    ' it was before this call.
                    mHTML = sb.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try

                Return True
            Else
                ' With a user report definition nothing is rendered here, and mHTML keeps whatever
                ' it held.
                Return True
            End If
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(FullCheckRegisterReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), exFault)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(FullCheckRegisterReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

End Class
