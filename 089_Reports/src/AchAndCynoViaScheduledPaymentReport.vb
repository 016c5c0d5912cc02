' Builds an HTML report that lists homeowners on recurring ACH plans next to their CynoVia
' scheduled payments. RunReport first gathers the data: it fetches the CynoVia schedules, runs the
' ACH stored procedure into mDS, and merges both sources into mData by trimmed account number.
' RunHTMLReport then renders mData as one string, sorted by client. The CynoVia fetch either asks
' for one client or, when the client id is 0, tries a single call for all clients. If that single
' call fails, or a persisted setting says to, it queries each active client in parallel instead.
Imports System.Net
Imports System.Reflection
Imports CaliberData
Imports CommonClasses
Imports Common_Objects
Imports AlmeVo
Imports LoggingService

''' <summary>
''' Lists each homeowner's recurring ACH plan next to any CynoVia scheduled payments, matched by
''' account number, as a printable HTML page.
''' </summary>
Public Class AchAndCynoViaScheduledPaymentReport
    Inherits ReportBase
#Region "Declarations"
    ''' <summary>
    ''' Holds the result of the ACH stored procedure as a table named "ACH".
    ''' GetCaliberAchRecurringHomeOwners fills it and the merge step reads it.
    ''' </summary>
    Private mDS As DataSet
    Private ReadOnly mCustomerId As Integer
    Private ReadOnly mClientId As Integer
    Private ReadOnly mIncludeInactiveOwners As Boolean
    ''' <summary>
    ''' The merged rows that RunHTMLReport renders. It starts as an empty list, so calling
    ''' RunHTMLReport before RunReport produces a page with headings and no data rows.
    ''' </summary>
    Private mData As New List(Of CaliberAchAndCynoViaSchedulerPayments)
    ''' <summary>
    ''' One report row, with either or both sides filled. Several setters convert their input on the
    ''' way in (dates to short date strings, cents to currency units), so the getters return
    ''' display-ready values.
    ''' </summary>
    Private Class CaliberAchAndCynoViaSchedulerPayments
        Private mClientId As Integer = 0

        Public Property ClientId() As Integer
            Get
                Return mClientId
            End Get
            Set(ByVal value As Integer)
                mClientId = value
            End Set
        End Property

        Private mClientName As String = String.Empty

        Public Property ClientName() As String
            Get
                Return mClientName
            End Get
            Set(ByVal value As String)
                mClientName = value
            End Set
        End Property

        Private mAccountNumber As String = String.Empty

        Public Property AccountNumber() As String
            Get
                Return mAccountNumber
            End Get
            Set(ByVal value As String)
                mAccountNumber = value
            End Set
        End Property

        Private mHomeOwnerName As String = String.Empty

        Public Property HomeOwnerName() As String
            Get
                Return mHomeOwnerName
            End Get
            Set(ByVal value As String)
                mHomeOwnerName = value
            End Set
        End Property

        Private mCynoViaScheduledFirstPaymentDate As String = String.Empty

        Public Property CynoViaScheduledFistPaymentDate() As String
            Get
                Return mCynoViaScheduledFirstPaymentDate
            End Get
            Set(ByVal value As String)
                ' Stored as a short date string in the current culture, so the report prints it
                ' as-is without further formatting.
                mCynoViaScheduledFirstPaymentDate = CDate(dNull(value)).ToShortDateString()
            End Set
        End Property

        Private mCynoViaScheduledPaymentType As String = String.Empty

        Public Property CynoViaScheduledPaymentType() As String
            Get
                Return mCynoViaScheduledPaymentType
            End Get
            Set(ByVal value As String)
                mCynoViaScheduledPaymentType = value
            End Set
        End Property

        Private mCynoViaScheduledPaymentExecutionDay As String = String.Empty

        Public Property CynoViaScheduledPaymentExecutionDay() As String
            Get
                Return mCynoViaScheduledPaymentExecutionDay
            End Get
            Set(ByVal value As String)
                mCynoViaScheduledPaymentExecutionDay = value
            End Set
        End Property

        Private mCynoViaScheduledPaymentAmount As Double = 0

        Public Property CynoViaScheduledPaymentAmount() As String
            Get
                Return mCynoViaScheduledPaymentAmount
            End Get
            Set(ByVal value As String)
                ' The incoming value is in cents and is divided by 100; for example "12345"
                ' becomes 123.45. Null or empty becomes 0, and text that is not numeric throws a
                ' FormatException from Double.Parse.
                mCynoViaScheduledPaymentAmount = If(Not String.IsNullOrEmpty(value), Double.Parse(value) / 100, 0)
            End Set
        End Property

        Private mCynoViaScheduledPaymentFrecuency As String = String.Empty

        Public Property CynoViaScheduledPaymentFrecuency() As String
            Get
                Return mCynoViaScheduledPaymentFrecuency
            End Get
            Set(ByVal value As String)
                mCynoViaScheduledPaymentFrecuency = value
            End Set
        End Property

        Private mAchPaymentPlan As String = String.Empty

        Public Property AchPaymentPlan() As String
            Get
                Return mAchPaymentPlan
            End Get
            Set(ByVal value As String)
                mAchPaymentPlan = value
            End Set
        End Property

        Private mAchPlanEndDate As String = String.Empty

        Public Property AchPlanEndDate() As String
            Get
                Return mAchPlanEndDate
            End Get
            Set(ByVal value As String)
                ' An empty input stays empty instead of going through CDate, and RunHTMLReport
                ' shows an empty end date as "None".
                mAchPlanEndDate = IIf(String.IsNullOrEmpty(value), String.Empty, CDate(dNull(value)).ToShortDateString())
            End Set
        End Property

        ''' <summary>
        ''' This is three-state: an unset value renders as an empty cell, not "No". CynoVia-only rows
        ''' never set it.
        ''' </summary>
        Private mIsCurrent As Boolean?

        Public Property IsCurrent() As String
            Get
                Return If(mIsCurrent.HasValue, If(mIsCurrent.Value, "Yes", "No"), String.Empty)
            End Get
            Set(ByVal value As String)
                mIsCurrent = bNull(value)
            End Set
        End Property
    End Class

#End Region

#Region "Constructors"

    ''' <summary>
    ''' A clientId of 0 selects all active clients for CynoVia. customerId is passed only to the CynoVia
    ''' API. IncludeInactiveOwners affects only the ACH query.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal customerId As Integer, ByVal clientId As Integer, Optional ByVal IncludeInactiveOwners As Boolean = False)
        ' The report type passed to the base class identifies this report to ReportBase.
        MyBase.New(_cp, Enums.ReportTypes._CynoViaScheduledPaymentReport)
        mCustomerId = customerId
        mClientId = clientId
        mIncludeInactiveOwners = IncludeInactiveOwners
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "ACH and CynoVia Scheduled Payment Report"
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Data is gathered before any HTML is written. A failure while fetching from CynoVia or the
    ''' database is logged and rethrown, not reported through eMsg.
    ''' </summary>
    Public Overrides Function RunReport(ByRef eMsg As String) As Boolean
        ' Entry, fault and elapsed-time logging follow the same pattern as RunHTMLReport. The
        ' Finally block logs the timing even when an exception is rethrown.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            ' If either data source fails, this call throws, so eMsg is only ever filled by the
            ' HTML stage below.
            mData = GetCynoViaScheduledPaymentsAndCaliberAchOwners(eMsg)
            ' Returns False with eMsg set only when building the page fails. Data errors never
            ' reach this point.
            Return RunHTMLReport(eMsg)
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    Public Overrides Function RunHTMLReport(ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' write standard html header
                Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(ReportTitle)
                sb.Append("</title>")
                ' fPrint hides the elements with ids lPrint and lClose while window.print runs and
                ' then shows them again, so they do not appear on paper. It uses the older
                ' document.all collection.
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

                ' ***************
                ' this is the CSS entry to separate headers when printing and allow each page to start with headers
                sb.Append("<style type=""text/css"">")
                sb.Append("table.bodyStyle {")
                sb.Append(vbCrLf)
                sb.Append("page-break-after:auto; ")
                sb.Append(vbCrLf)
                sb.Append("background-color: white;")
                sb.Append(vbCrLf)
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("}")
                sb.Append(vbCrLf) ' the next 4 lines of code draws a single line under the headers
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
                sb.Append("table.bodyStyle td.header {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt;")
                ' mso-number-format:\@ tells Excel to treat each cell as text if the page is
                ' opened there, which keeps values such as account numbers from being turned into
                ' numbers.
                sb.Append("mso-number-format:\@;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append("table.bodyStyle td.total {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt;")
                sb.Append("cellpadding:0;")
                sb.Append("border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:1px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;}")
                ' repeating the header information across every printed page does not work in every browser
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                ' displays heading on each page at top in Safari, Firefox and Edge
                sb.Append(vbCrLf)
                sb.Append("p.break { page-break-before: always; }")
                sb.Append(vbCrLf)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbCrLf)
                ' see https://www.w3schools.com/html/html_tables.asp
                ' tables can have 3 parts thead, tbody(unnecessary) and tfoot - as an aside a check added - is actually ignored by some browsers
                ' elements in tfoot and thead only appear once on a print job
                '************************************************************

                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbCrLf)
                ' replace cellpadding="" with heading="0" below to see alignment of columns
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""20"" border=""0"">")
                ' Only the title, date and spacer rows use this value as their colspan. The data
                ' columns are written out one by one below.
                Dim cols As Integer = 23
                '*** WRITE THE COLUMN HEADING ***
                sb.Append("<thead>")
                ' add row for report title
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(cols.ToString())
                sb.Append(""">")
                sb.Append(ReportTitle)
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(cols.ToString())
                sb.Append(""">")
                ' The run date, in the server's short date format, not a date taken from the data.
                sb.Append(Date.Today.ToShortDateString())
                sb.Append("</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("<p class=""break"">&nbsp;</p>")

                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbCrLf)

                ' replace cellpadding="" with heading="0" below to see alignment of columns
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""20"" border=""0"">")
                sb.Append("<tr><td colspan=""")
                sb.Append(cols.ToString())
                sb.Append(""">&nbsp;</td></tr>")

                sb.Append("<thead>")
                sb.Append("<tr>")
                sb.Append("<th colspan=""")
                sb.Append(cols.ToString())
                sb.Append(""" align=""left"">")
                sb.Append("</th>")
                sb.Append("</tr>")

                ' Each data column is followed by a blank spacer column, except the last. Adding
                ' or removing a column means changing both this header row and the matching td
                ' pair in the loop, or the cells will shift under the wrong headings.
                sb.Append("<tr>")
                sb.Append("<th align=""center"">Client Name</th>")
                sb.Append("<th align=""center"">&nbsp;</th>")

                sb.Append("<th align=""center"">Account Number</th>")
                sb.Append("<th align=""center"">&nbsp;</th>")

                sb.Append("<th align=""center"">Homeowner Name</th>")
                sb.Append("<th align=""center"">&nbsp;</th>")

                sb.Append("<th align=""center"">Current Owner</th>")
                sb.Append("<th align=""center"">&nbsp;</th>")

                sb.Append("<th align=""center"">Scheduled Payment First Payment Date</th>")
                sb.Append("<th align=""center"">&nbsp;</th>")

                sb.Append("<th align=""center"">Scheduled Payment Type</th>")
                sb.Append("<th align=""center"">&nbsp;</th>")

                sb.Append("<th align=""center"">Scheduled Payment Execution Day</th>")
                sb.Append("<th align=""center"">&nbsp;</th>")

                sb.Append("<th align=""center"">Scheduled Payment Amount</th>")
                sb.Append("<th align=""center"">&nbsp;</th>")

                sb.Append("<th align=""center"">Scheduled Payment Frequency</th>")
                sb.Append("<th align=""center"">&nbsp;</th>")

                sb.Append("<th align=""center"">Active ACH Payment Plan</th>")
                sb.Append("<th align=""center"">&nbsp;</th>")

                sb.Append("<th align=""center"">ACH Payment Plan End Date</th>")
                sb.Append("</tr>")
                sb.Append("</thead>")

                ' The rows are ordered only by ClientId. LINQ Order By is stable, so within a
                ' client the order set by the merge stays: ACH rows first, then CynoVia-only rows.
                For Each data As CaliberAchAndCynoViaSchedulerPayments In (From data1 In mData Order By data1.ClientId)
                    sb.Append("<tr>")

                    sb.Append("<td align=""center""&nbsp;>")
                    ' Text that comes from the database or from CynoVia is HTML-encoded so
                    ' characters such as & or < in names display as text and do not break the
                    ' markup.
                    sb.Append(WebUtility.HtmlEncode(data.ClientName))
                    sb.Append("</td>")
                    sb.Append("<td></td>")

                    sb.Append("<td align=""center""&nbsp;>")
                    sb.Append(WebUtility.HtmlEncode(sNull(data.AccountNumber)))
                    sb.Append("</td>")
                    sb.Append("<td></td>")

                    sb.Append("<td align=""center""&nbsp;>")
                    sb.Append(WebUtility.HtmlEncode(sNull(data.HomeOwnerName)))
                    sb.Append("</td>")
                    sb.Append("<td></td>")

                    sb.Append("<td align=""center""&nbsp;>")
                    ' IsCurrent is "Yes", "No" or empty. The empty value comes from CynoVia-only
                    ' rows, which never set it.
                    sb.Append(sNull(data.IsCurrent))
                    sb.Append("</td>")
                    sb.Append("<td></td>")

                    sb.Append("<td align=""center""&nbsp;>")
                    ' This is already a short date string from the setter, or empty for ACH rows
                    ' without a schedule.
                    sb.Append(data.CynoViaScheduledFistPaymentDate)
                    sb.Append("</td>")
                    sb.Append("<td></td>")

                    sb.Append("<td align=""center""&nbsp;>")
                    sb.Append(WebUtility.HtmlEncode(sNull(data.CynoViaScheduledPaymentType)))
                    sb.Append("</td>")
                    sb.Append("<td></td>")

                    sb.Append("<td align=""center""&nbsp;>")
                    sb.Append(WebUtility.HtmlEncode(sNull(data.CynoViaScheduledPaymentExecutionDay)))
                    sb.Append("</td>")
                    sb.Append("<td></td>")

                    sb.Append("<td align=""center""&nbsp;>")
                    ' The amount shows only when a payment type is present. ACH-only rows keep the
                    ' default empty type, so they get a blank cell instead of a formatted zero
                    ' amount. FormatCurrency uses the current culture's currency format.
                    sb.Append(IIf(Not String.IsNullOrEmpty(data.CynoViaScheduledPaymentType), FormatCurrency(data.CynoViaScheduledPaymentAmount, 2), String.Empty))
                    sb.Append("</td>")
                    sb.Append("<td></td>")

                    sb.Append("<td align=""center""&nbsp;>")
                    sb.Append(WebUtility.HtmlEncode(sNull(data.CynoViaScheduledPaymentFrecuency)))
                    sb.Append("</td>")
                    sb.Append("<td></td>")

                    sb.Append("<td align=""center""&nbsp;>")
                    ' Always "Yes" or "No", set literally by the merge step depending on whether
                    ' the row came from the ACH query.
                    sb.Append(sNull(data.AchPaymentPlan))
                    sb.Append("</td>")
                    sb.Append("<td></td>")

                    sb.Append("<td align=""center""&nbsp;>")
                    ' An empty end date means the ACH plan has no end date. CynoVia-only rows also
                    ' have no ACH plan and show "None" here as well.
                    sb.Append(IIf(String.IsNullOrEmpty(data.AchPlanEndDate), "None", data.AchPlanEndDate))
                    sb.Append("</td>")

                    sb.Append("</tr>")
                    sb.Append(vbCrLf)
                Next


                ' Closing row of the inner table, which adds some trailing height below the last
                ' data row.
                sb.Append("<tr>")

                ' end report    
                sb.Append("<td align=""right"" colspan=""16"" height=""22"">")
                sb.Append("</td></tr></table>")

                ' end table for margin
                sb.Append("</table>")
                sb.Append(vbCrLf)
                sb.Append("</body></html>")
                ' AddHTML receives the finished page in one piece, and then CloseStream is called
                ' on the base class.
                AddHTML = sb.ToString()
                CloseStream()
            Catch ex As Exception
                ' Errors while building the page are reported through eMsg and a False result, not
                ' thrown, unlike data-gathering errors in RunReport.
                eMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    Private Function GetCaliberAchRecurringHomeOwners(ByRef eMsg As String) As Boolean
        ' A new DataSet on each call means a rerun never sees a table left over from an earlier
        ' run.
        mDS = New DataSet
        ' The procedure receives the client id and the include-inactive flag in that order. The
        ' result is loaded into the table name "ACH", which the merge reads back by that same
        ' name.
        Dim sSQL As String = "EXEC [GetHomeOwnersRecurringACHByClient] " & iNull(mClientId) & ", " & iNull(mIncludeInactiveOwners)
        If Not DT.SelectFill(sSQL, "ACH", mDS, eMsg) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds the merged row list in three groups: ACH owners with matching CynoVia schedules, ACH
    ''' owners without schedules, and CynoVia schedules whose account matches no ACH owner. CynoVia data
    ''' is fetched before the ACH query runs.
    ''' </summary>
    Private Function GetCynoViaScheduledPaymentsAndCaliberAchOwners(ByRef eMsg As Object) As List(Of CaliberAchAndCynoViaSchedulerPayments)
        Dim cynoViaScheduledPayments As List(Of ScheduledPayments) = GetCynoViaScheduledPayments()

        ' Get del Ach Payments
        If Not GetCaliberAchRecurringHomeOwners(eMsg) Then
            ' Turns a False result from the query into an exception carrying the query's error
            ' text. RunReport logs it and rethrows it.
            Throw New InvalidOperationException(CStr(eMsg))
        End If
        Dim mTable As DataTable = mDS.Tables("ACH")

        ' Merge both list (Caliber and CynoVia)
        Dim mHomeOwners As New List(Of CaliberAchAndCynoViaSchedulerPayments)

        ' Each ACH row adds one report row for each matching CynoVia schedule, or a single
        ' ACH-only row when none match.
        For Each r As DataRow In mTable.Rows
            ' Trimmed so that padding in the database column does not stop the ordinal comparison
            ' below from matching the trimmed CynoVia account.
            Dim accountNumber As String = sNull(r.Item("AccountNumber")).Trim()
            Dim homeOwner As CaliberAchAndCynoViaSchedulerPayments = Nothing

            ' Both sides are trimmed, and Equals is an ordinal, case-sensitive comparison. An ACH
            ' row yields one report row per matching scheduled payment. For example, an account
            ' with two CynoVia schedules produces two rows that repeat the same homeowner and ACH
            ' details.
            For Each payment As ScheduledPayments In cynoViaScheduledPayments.Where(Function(cynoVia) cynoVia.accountNumber.Trim().Equals(accountNumber))
                ' ClientID is read as a string and converted implicitly to the Integer property.
                ' The ACH-side fields are copied again for every matching payment.
                homeOwner = New CaliberAchAndCynoViaSchedulerPayments() With {.ClientId = sNull(r.Item("ClientID")),
                                                                            .AccountNumber = accountNumber,
                                                                            .ClientName = sNull(r.Item("ClientName")),
                                                                            .HomeOwnerName = sNull(r.Item("HomeownerName")),
                                                                            .AchPaymentPlan = "Yes",
                                                                            .AchPlanEndDate = sNull(r.Item("EndDate")),
                                                                            .IsCurrent = sNull(r.Item("IsCurrent")),
                                                                            .CynoViaScheduledPaymentAmount = payment.amount,
                                                                            .CynoViaScheduledPaymentExecutionDay = payment.dayOfMonth,
                                                                            .CynoViaScheduledFistPaymentDate = payment.firstPaymentDate,
                                                                            .CynoViaScheduledPaymentFrecuency = payment.frequency,
                                                                            .CynoViaScheduledPaymentType = payment.amountType}
                mHomeOwners.Add(homeOwner)
            Next

            ' homeOwner is still Nothing only when no scheduled payment matched. The ACH plan is
            ' then listed alone, with the CynoVia columns left at their defaults.
            If homeOwner Is Nothing Then
                ' Here the CynoVia fields stay at their defaults. An empty type blanks the amount
                ' cell, and an empty end date shows as "None" unless the ACH row has one.
                mHomeOwners.Add(New CaliberAchAndCynoViaSchedulerPayments() With {.ClientId = sNull(r.Item("ClientID")),
                                                                                .AccountNumber = accountNumber,
                                                                                .ClientName = sNull(r.Item("ClientName")),
                                                                                .HomeOwnerName = sNull(r.Item("HomeownerName")),
                                                                                .AchPaymentPlan = "Yes",
                                                                                .AchPlanEndDate = sNull(r.Item("EndDate")),
                                                                                .IsCurrent = sNull(r.Item("IsCurrent"))})
            End If
        Next

        ' Where is lazy and runs during the loop below, so it sees only the ACH rows. That is why
        ' CynoVia-only rows go into a separate list and are added after the loop. Adding them to
        ' mHomeOwners earlier would let later payments match rows created from other CynoVia
        ' payments.
        Dim restScheduledPayments = cynoViaScheduledPayments.Where(Function(fsScheduledPayment) Not mHomeOwners.Exists(Function(ach) ach.AccountNumber.Equals(fsScheduledPayment.accountNumber.Trim())))
        ' Kept apart from mHomeOwners until the loop ends, so the Exists check inside the lazy
        ' query only ever sees rows built from ACH data.
        Dim homeOwnersWithOnlyCynoVia As New List(Of CaliberAchAndCynoViaSchedulerPayments)

        For Each scheduledPayment As ScheduledPayments In restScheduledPayments
            ' CynoVia-only rows keep the account number exactly as CynoVia returned it, untrimmed, and
            ' take the client name from the community name.
            homeOwnersWithOnlyCynoVia.Add(New CaliberAchAndCynoViaSchedulerPayments() With {.ClientId = scheduledPayment.caliberClientId,
                                                                                        .AccountNumber = scheduledPayment.accountNumber,
                                                                                        .ClientName = scheduledPayment.communityName,
                                                                                        .HomeOwnerName = scheduledPayment.payerName,
                                                                                        .CynoViaScheduledPaymentAmount = scheduledPayment.amount,
                                                                                        .CynoViaScheduledPaymentExecutionDay = scheduledPayment.dayOfMonth,
                                                                                        .CynoViaScheduledFistPaymentDate = scheduledPayment.firstPaymentDate,
                                                                                        .CynoViaScheduledPaymentFrecuency = scheduledPayment.frequency,
                                                                                        .CynoViaScheduledPaymentType = scheduledPayment.amountType,
                                                                                        .AchPaymentPlan = "No"})
        Next

        ' Within each client the row order is ACH rows first, then CynoVia-only rows. The sort in
        ' RunHTMLReport is by ClientId only and LINQ OrderBy is stable, so this order survives
        ' into the output.
        mHomeOwners.AddRange(homeOwnersWithOnlyCynoVia)

        ' The list returned here becomes mData in RunReport.
        Return mHomeOwners
    End Function

    ''' <summary>
    ''' Returns the raw text of the setting. Empty means no choice has been recorded yet. Being
    ''' Overridable lets a derived class supply the value from another place.
    ''' </summary>
    Protected Overridable Function GetCynoViaScheduledPaymentsUseLoopSetting() As String
        Return CommonFunctions.GetSetting("CynoViaScheduledPaymentsUseLoop")
    End Function

    ''' <summary>
    ''' Stores the loop choice as "True" or "False", which is the form the CBool call in
    ''' GetCynoViaScheduledPayments reads back.
    ''' </summary>
    Protected Overridable Sub SetCynoViaScheduledPaymentsUseLoopSetting(ByVal useLoop As Boolean)
        CommonFunctions.SetSetting("CynoViaScheduledPaymentsUseLoop", useLoop.ToString())
    End Sub

    Protected Overridable Function GetCynoViaScheduledPaymentsForClient(ByVal clientId As Integer) As List(Of ScheduledPayments)
        ' Blocks on the async API call. GetAwaiter().GetResult() rethrows the original exception
        ' instead of wrapping it in an AggregateException, so the caller's catch sees the real
        ' failure.
        Return CynoViaApi.GetScheduledPaymentsAsync(mCustomerId, clientId).GetAwaiter().GetResult()
    End Function

    Protected Overridable Function GetCynoViaScheduledPaymentsForAllClients() As List(Of ScheduledPayments)
        Dim scheduledPayments As New List(Of ScheduledPayments)()
        ' Loads every client and then skips the inactive ones inside the loop, so the API is
        ' called only for clients whose Inactive flag is False.
        Dim clients As List(Of HomeownersAssociation) = CommonFunctions.LoadAllClients(DT)
        ' Clients are queried concurrently, so the order of payments in the combined list varies
        ' between runs. The final sort by ClientId in RunHTMLReport makes up for this across
        ' clients. If any client's call throws, Parallel.ForEach surfaces the failure as an
        ' AggregateException.
        Parallel.ForEach(clients,
                         Sub(client)
                             If client.Inactive = False Then
                                 Dim clientPayments As List(Of ScheduledPayments) = GetCynoViaScheduledPaymentsForClient(client.ClientId)

                                 ' List(Of T) is not thread-safe, so each client's results are
                                 ' appended under a lock on the shared list.
                                 SyncLock scheduledPayments
                                     scheduledPayments.AddRange(clientPayments)
                                 End SyncLock
                             End If
                         End Sub)
        Return scheduledPayments
    End Function

    Protected Function GetCynoViaScheduledPayments() As List(Of ScheduledPayments)
        ' A specific client needs only one API call, and the loop setting is ignored in that case.
        If mClientId <> 0 Then
            Return GetCynoViaScheduledPaymentsForClient(mClientId)
        End If

        Dim scheduledPayments As New List(Of ScheduledPayments)()
        Dim useLoop As Boolean = False
        Dim useLoopSetting As String = GetCynoViaScheduledPaymentsUseLoopSetting()
        If Not String.IsNullOrEmpty(useLoopSetting) Then
            ' CBool accepts "True" or "False" in any letter case. Any other non-empty text throws
            ' an InvalidCastException here.
            useLoop = CBool(useLoopSetting)
        End If

        If Not useLoop Then
            Try
                ' mClientId is 0 on this path, so this is a single request for all of the
                ' customer's clients. Any exception is swallowed and changes the path to the
                ' per-client loop.
                scheduledPayments = GetCynoViaScheduledPaymentsForClient(mClientId)
            Catch ex As Exception
                useLoop = True
            End Try
        End If

        If useLoop Then
            ' The choice is stored only when no setting existed. After the first failed
            ' all-clients call, later runs go straight to the loop. An explicit "False" setting is
            ' never overwritten, so such runs try the single call first each time.
            If String.IsNullOrWhiteSpace(useLoopSetting) Then
                SetCynoViaScheduledPaymentsUseLoopSetting(useLoop)
            End If
            ' Replaces anything from the single call, so a failure there cannot leave a partial
            ' list behind.
            scheduledPayments = GetCynoViaScheduledPaymentsForAllClients()
        End If

        Return scheduledPayments
    End Function

#End Region
End Class
