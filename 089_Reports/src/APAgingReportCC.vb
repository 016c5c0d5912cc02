' Builds an accounts-payable aging report as one HTML string. RunReport fills mDS from a stored
' procedure using the client, the as-of date and the date type, then calls RunHTMLReport, which
' reads that DataSet and stores the page in mHTML, so RunReport has to run first. If a
' UserReportDefinition was passed to the constructor, the page follows its included columns and
' sort order. Otherwise a fixed ten-column layout is written once per cost-center entry, with
' optional page breaks. In both layouts, rows voided by the as-of date are dropped, each remaining
' balance goes into one aging bucket by days late, and the buckets are summed into a totals row.
Imports AlmeVo
Imports System.Data.OleDb
Imports CommonClasses
Imports SharedObjects

''' <summary>
''' Relies on ClientID, ReportTitle, ClientName and mHTML, which are not declared here; the
''' constructors set the first three and RunHTMLReport fills mHTML.
''' </summary>
Public Class APAgingReportCC
    Inherits ReportBase
    Private mASOfDate As Date
    Private mDateType As Enums.APAgingDateType
    ''' <summary>
    ''' Chooses the layout: when Nothing, RunHTMLReport writes the fixed standard layout instead of
    ''' the user-defined one.
    ''' </summary>
    Private mURD As UserReportDefinition
    ''' <summary>
    ''' Filled only by RunReport, with a table named ReportData. If RunHTMLReport runs before
    ''' RunReport, reading this throws, and it returns False with the message in erMsg.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Entries are cast to ComboObj. The standard layout writes one section per entry, in list
    ''' order; the user-defined layout never reads this list.
    ''' </summary>
    Private mARCCS As ArrayList
    ''' <summary>
    ''' Read only by the standard layout, where it inserts page breaks between cost-center sections.
    ''' </summary>
    Private mbPageBreakByCostCenter As Boolean
    ''' <summary>
    ''' This overload leaves mURD as Nothing, so the report always uses the standard layout.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters,
                   ByVal iClientID As Integer,
                   ByVal sReportName As String,
                   ByVal sClientName As String,
                   ByVal dAsOfDate As Date,
                   ByVal dt As Enums.APAgingDateType,
                   ByVal arCCS As ArrayList,
                   ByVal bPageBreakByCostCenter As Boolean)
        ' The base class receives the connection and the APAging report type before the inherited
        ' properties are assigned.
        MyBase.New(_cp, Enums.ReportTypes.APAging)
        Me.mDateType = dt
        Me.ClientID = iClientID
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        Me.mASOfDate = dAsOfDate
        Me.mARCCS = arCCS
        Me.mbPageBreakByCostCenter = bPageBreakByCostCenter
    End Sub

    ''' <summary>
    ''' Same as the first overload, but it also keeps urd, which switches RunHTMLReport to the
    ''' user-defined layout.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters,
           ByVal iClientID As Integer,
           ByVal sReportName As String,
           ByVal sClientName As String,
           ByVal dAsOfDate As Date,
           ByVal dt As Enums.APAgingDateType,
           ByVal arCCS As ArrayList,
           ByVal bPageBreakByCostCenter As Boolean, ByVal urd As UserReportDefinition)
        MyBase.New(_cp, Enums.ReportTypes.APAging)
        Me.mDateType = dt
        Me.ClientID = iClientID
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        Me.mASOfDate = dAsOfDate
        Me.mARCCS = arCCS
        Me.mbPageBreakByCostCenter = bPageBreakByCostCenter
        Me.mURD = urd
    End Sub
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "ARAgingReportCC"
        End Get
    End Property

    ''' <summary>
    ''' Turns the rows in mDS into a complete HTML page in mHTML and returns True. Inside either
    ''' layout's inner Try, any exception becomes False with erMsg set to its message. Exceptions
    ''' raised before that Try, such as from SortColumns, reach the outer Catch, are logged as
    ''' faults and are rethrown.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        ' Timed from entry so the Finally block can log elapsed milliseconds whether the method
        ' returns or throws.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If mURD IsNot Nothing Then
                '********************************** using user report definition **************************************
                mURD.SortColumns()
                ' Any failure from here to the end of the page is reported through erMsg rather
                ' than thrown.
                Try
                    ' Running sums over every printed row; the totals row reads them after the
                    ' data loop.
                    Dim dCurrent As Decimal = 0.0
                    Dim d30day As Decimal = 0.0
                    Dim d60day As Decimal = 0.0
                    Dim d90day As Decimal = 0.0
                    Dim dTotal As Decimal = 0.0
                    Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" " &
            """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>")
                    sb.Append(ReportTitle)
                    sb.Append("</title>")
                    ' The embedded fPrint function hides the elements with ids lPrint and lClose,
                    ' prints the window, then shows them again, so those controls stay off the
                    ' printed page.
                    sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                    sb.Append("function fPrint()")
                    sb.Append("{")
                    sb.Append(" document.all.lPrint.style.visibility = " & Chr(34) & "hidden" & Chr(34) & ";")
                    sb.Append(" document.all.lClose.style.visibility = " & Chr(34) & "hidden" & Chr(34) & ";")
                    sb.Append(" window.print();")
                    sb.Append(" document.all.lPrint.style.visibility = " & Chr(34) & "visible" & Chr(34) & ";")
                    sb.Append(" document.all.lClose.style.visibility = " & Chr(34) & "visible" & Chr(34) & ";")
                    sb.Append("}")
                    sb.Append("</script></head><body>")
                    ' Styles come from BuildStyleSection using the definition, unlike the inline
                    ' style block written by the standard layout.
                    sb.Append(BuildStyleSection(mURD, True, 0))

                    sb.Append("<table width = " & Chr(34) & "100%" & Chr(34) & " border = " & Chr(34) & "0" & Chr(34) & ">" & vbCrLf)
                    sb.Append("<tr><td><table width=" & Chr(34) & "100%" & Chr(34) & " class=" & Chr(34) & "bodyStyle" & Chr(34) & " cellspacing=" & Chr(34) & "0" & Chr(34) & " cellpadding=" & Chr(34) & "0" & Chr(34) & " border=" & Chr(34) & "0" & Chr(34) & ">")

                    sb.Append("<thead>")
                    ' Each title row spans as many cells as URDColumns1 holds.
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append(mURD.URDColumns1.Count * 1)
                    sb.Append(""">")
                    sb.Append(ClientName)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append(mURD.URDColumns1.Count * 1)
                    sb.Append(""">")
                    sb.Append(ReportTitle)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append(mURD.URDColumns1.Count * 1)
                    sb.Append(""">Period Through: ")
                    sb.Append(mASOfDate.ToShortDateString)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td>&nbsp;</td></tr>")

                    'column headers here **********************************
                    sb.Append("<tr>")
                    ' The class name carries over between columns: a Blank column takes the class
                    ' of the last non-blank included column before it. For example, Payee, Blank,
                    ' Invoice gives the classes APAgingPayee, APAgingPayee, APAgingInvoice, and a
                    ' leading Blank column keeps the class Blank.
                    Dim sType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                    For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                        If urdc.Include Then
                            If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                sType = urdc.ColumnType
                            Else
                                ' This writes into the definition's own column object, so the
                                ' change remains on mURD after the report is built.
                                urdc.DisplayName = "&nbsp;"
                            End If

                            sb.Append("<th class=""" & sType.ToString & """ align=""" & urdc.HeaderAlign & """>")
                            sb.Append(urdc.DisplayName)
                            sb.Append("</th>")
                        End If
                    Next
                    sb.Append("</tr>")
                    sb.Append("</thead>")

                    Dim sSort As String = ""
                    ' Maps the chosen sort column to a ReportData column name for
                    ' DataTable.Select. The five aging amount columns map to no name, so sSort
                    ' stays empty for them.
                    Select Case mURD.SortColumn
                        Case UserReportDefinition.ColumnTypes.APAgingDescription
                            sSort = "Description"
                        Case UserReportDefinition.ColumnTypes.APAgingDueDate
                            sSort = "DueDate"
                        Case UserReportDefinition.ColumnTypes.APAgingInvoice
                            sSort = "InvoiceNumber"
                        Case UserReportDefinition.ColumnTypes.APAgingInvoiceDate
                            sSort = "InvoiceDate"
                        Case UserReportDefinition.ColumnTypes.APAgingPayee
                            sSort = "PayeeName"
                        Case UserReportDefinition.ColumnTypes.APAgingCurrent
                            'do nothing we will sort by total instead
                        Case UserReportDefinition.ColumnTypes.APAging30day
                            'do nothing we will sort by total instead
                        Case UserReportDefinition.ColumnTypes.APAging60day
                            'do nothing we will sort by total instead
                        Case UserReportDefinition.ColumnTypes.APAging90day
                            'do nothing we will sort by total instead
                        Case UserReportDefinition.ColumnTypes.APAgingTotal
                            'do nothing we will sort by total instead
                    End Select

                    ' A direction is added only after a real column name, so an empty sort never
                    ' becomes a bare " ASC". Any other SortORder value leaves the name alone,
                    ' which DataTable sorting treats as ascending.
                    If sSort <> "" Then
                        If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                            sSort &= " ASC"
                        ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                            sSort &= " DESC"
                        End If
                    End If

                    ' Uses the same carry-over rule as the header. It is reset to Blank for every
                    ' data row and again for the totals row, so one row's class never leaks into
                    ' the next.
                    Dim sType2 As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank

                    ' The empty filter selects every row. A sort such as "InvoiceDate DESC" orders
                    ' them, and an empty sort keeps the table's own order.
                    Dim drRows As DataRow() = mDS.Tables("ReportData").Select("", sSort)
                    For i As Integer = 0 To drRows.Length - 1
                        Dim dr As DataRow = drRows(i)
                        Dim bUse As Boolean = True
                        'Was invoice voided and has that voided date passed?
                        If (bNull(dr("Voided"), 0) AndAlso dNull(dr("VoidDate"), 0) <= mASOfDate) Then
                            bUse = False
                        End If
                        If bUse Then
                            Dim dCurrentIn As Decimal = 0.0
                            Dim d30dayIn As Decimal = 0.0
                            Dim d60dayIn As Decimal = 0.0
                            Dim d90dayIn As Decimal = 0.0
                            Dim dTotalIn As Decimal = 0.0
                            Dim dCalcAmount As Decimal = 0.0
                            ' The balance is Amount minus AmountPaid, floored at zero and negated
                            ' for vendor credits. For example, Amount 500 and AmountPaid 200 give
                            ' 300, or -300 for a credit, while Amount 100 and AmountPaid 150 give
                            ' 0.
                            If bNull(dr.Item("VendorCredit"), 0) Then
                                dCalcAmount = Math.Max(0, decNull(dr("Amount"), 0) - decNull(dr("AmountPaid"), 0)) * -1
                            Else
                                dCalcAmount = Math.Max(0, decNull(dr("Amount"), 0) - decNull(dr("AmountPaid"), 0))
                            End If

                            ' A missing DaysLate is read as 0, which places the row in Current.
                            Dim iDaysLate As Integer = iNull(dr("DaysLate"), 0)
                            ' Credits always get bucketed even though their amount is negative or
                            ' zero. A non-credit with a zero balance skips bucketing and adds
                            ' nothing.
                            If dCalcAmount > 0 Or bNull(dr.Item("VendorCredit"), 0) Then
                                ' Exactly one bucket receives the amount. For example, DaysLate 45
                                ' fails < 30 and passes < 60, so it goes to 30day; 90 or more goes
                                ' to 90day; negative values count as current.
                                Select Case iDaysLate
                                    Case Is < 30
                                        dCurrentIn = dCalcAmount
                                    Case Is < 60
                                        d30dayIn = dCalcAmount
                                    Case Is < 90
                                        d60dayIn = dCalcAmount
                                    Case Else
                                        d90dayIn = dCalcAmount
                                End Select

                            End If
                            'Total now
                            dTotalIn = dCurrentIn + d30dayIn + d60dayIn + d90dayIn
                            ' The row's buckets are added into the report-wide sums before its
                            ' cells are written, so the totals row includes every row shown.
                            dCurrent = dCurrent + dCurrentIn
                            d30day = d30day + d30dayIn
                            d60day = d60day + d60dayIn
                            d90day = d90day + d90dayIn
                            dTotal = dTotal + dTotalIn
                            sb.Append("<tr>")
                            sType2 = UserReportDefinition.ColumnTypes.Blank
                            ' Cells follow the same included columns as the header, so each row
                            ' lines up under its headings.
                            For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                                If urdc.Include Then
                                    If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                        sType2 = urdc.ColumnType
                                    End If
                                    ' The Total column prints the computed dTotalIn. Every other
                                    ' column gets its text from GetColumnValue on the row, with
                                    ' the definition's PriorOwnerField passed along.
                                    If urdc.ColumnType <> UserReportDefinition.ColumnTypes.APAgingTotal Then
                                        sb.Append("<td class=""" & sType2.ToString)
                                        sb.Append(""" align=""" & urdc.TextAlign & """>")
                                        sb.Append(urdc.GetColumnValue(dr, mURD.PriorOwnerField))
                                        sb.Append("</td>")
                                    Else
                                        sb.Append("<td class=""" & sType2.ToString & """ align=""" & urdc.TextAlign & """>")
                                        sb.Append(FormatCurrency(dTotalIn, 2))
                                        sb.Append("</td>")
                                    End If

                                End If
                            Next
                            sb.Append("</tr>")
                        End If
                    Next

                    'Total Lines
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    sb.Append("<tr>")

                    sType2 = UserReportDefinition.ColumnTypes.Blank
                    ' In the totals row, bucket and Total columns show the running sums and any
                    ' other included column gets an empty cell, which keeps the sums under their
                    ' headings. Each summed cell's class is "total" joined to the column type
                    ' name, for example totalAPAgingCurrent.
                    For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                        If urdc.Include Then
                            If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                sType2 = urdc.ColumnType
                            End If

                            Select Case urdc.ColumnType
                                Case UserReportDefinition.ColumnTypes.APAging30day
                                    sb.Append("<td class=""total")
                                    sb.Append(sType2.ToString)
                                    sb.Append("""" & "align=""" & urdc.TextAlign & """>")
                                    sb.Append(FormatCurrency(d30day, 2))
                                    sb.Append("</td>")
                                Case UserReportDefinition.ColumnTypes.APAging60day
                                    sb.Append("<td class=""total")
                                    sb.Append(sType2.ToString)
                                    sb.Append("""" & "align=""" & urdc.TextAlign & """>")
                                    sb.Append(FormatCurrency(d60day, 2))
                                    sb.Append("</td>")
                                Case UserReportDefinition.ColumnTypes.APAging90day
                                    sb.Append("<td class=""total")
                                    sb.Append(sType2.ToString)
                                    sb.Append("""" & "align=""" & urdc.TextAlign & """>")
                                    sb.Append(FormatCurrency(d90day, 2))
                                    sb.Append("</td>")
                                Case UserReportDefinition.ColumnTypes.APAgingCurrent
                                    sb.Append("<td class=""total")
                                    sb.Append(sType2.ToString)
                                    sb.Append("""" & "align=""" & urdc.TextAlign & """>")
                                    sb.Append(FormatCurrency(dCurrent, 2))
                                    sb.Append("</td>")
                                Case UserReportDefinition.ColumnTypes.APAgingTotal
                                    sb.Append("<td class=""total")
                                    sb.Append(sType2.ToString)
                                    sb.Append("""" & "align=""" & urdc.TextAlign & """>")
                                    sb.Append(FormatCurrency(dTotal, 2))
                                    sb.Append("</td>")
                                Case Else
                                    sb.Append("<td></td>")
                            End Select
                        End If
                    Next
                    sb.Append("</tr>")

                    sb.Append("</td></tr></table>")
                    sb.Append("</table>")
                    'firm & logo table end
                    sb.Append(vbCrLf)
                    sb.Append("</body></html>")

                    ' mHTML is assigned only after the whole page is built, so a failure partway
                    ' leaves it unchanged.
                    mHTML = sb.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
                Return True
            Else
                '********************************** using standard report 
                Try
                    ' Per-section totals; they are set back to zero at the start of every
                    ' cost-center section.
                    Dim dClientTotalCurrent As Decimal = 0.0
                    Dim dClientTotal30day As Decimal = 0.0
                    Dim dClientTotal60day As Decimal = 0.0
                    Dim dClientTotal90day As Decimal = 0.0
                    Dim dClientTotal As Decimal = 0.0
                    Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" " &
                        """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>")
                    sb.Append(ReportTitle)
                    sb.Append("</title>")
                    sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                    sb.Append("function fPrint()")
                    sb.Append("{")
                    sb.Append(" document.all.lPrint.style.visibility = " & Chr(34) & "hidden" & Chr(34) & ";")
                    sb.Append(" document.all.lClose.style.visibility = " & Chr(34) & "hidden" & Chr(34) & ";")
                    sb.Append(" window.print();")
                    sb.Append(" document.all.lPrint.style.visibility = " & Chr(34) & "visible" & Chr(34) & ";")
                    sb.Append(" document.all.lClose.style.visibility = " & Chr(34) & "visible" & Chr(34) & ";")
                    sb.Append("}")
                    sb.Append("</script></head><body>")
                    ' The inline stylesheet defines bodyStyle tables, bold header cells, total
                    ' cells with a top rule, the break paragraph and the print rules used below.
                    sb.Append("<style type=" & Chr(34) & "text/css" & Chr(34) & ">")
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
                    sb.Append("table.bodyStyle td.header {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("table.bodyStyle td {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt;")
                    ' The mso-number-format:\@ rule asks Excel to keep cell contents as text when
                    ' this HTML is opened there.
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
                    sb.Append(vbCrLf)
                    ' Paragraphs with class break force a new printed page after them; the
                    ' cost-center loop uses them as section separators.
                    sb.Append("p.break { page-break-after: always; }")
                    sb.Append(vbCrLf)
                    ' When printing, the thead block repeats on every printed page, so headers
                    ' appear above each page of a long section.
                    sb.Append("@media print {")
                    sb.Append("thead {display: table-header-group;}")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    sb.Append("</style>")
                    sb.Append(vbCrLf)

                    ' Writes one full section per mARCCS entry. An empty list yields a page with
                    ' only the styles, and a Nothing list throws inside the Try, so the method
                    ' returns False.
                    For i As Integer = 0 To mARCCS.Count - 1
                        Dim iCCID As Integer = CType(mARCCS(i), ComboObj).ID
                        dClientTotalCurrent = 0.0
                        dClientTotal30day = 0.0
                        dClientTotal60day = 0.0
                        dClientTotal90day = 0.0
                        dClientTotal = 0.0
                        sb.Append("<table width = ""100%"" border = ""0"">")
                        sb.Append(vbCrLf)
                        'firm name
                        sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                        ' Ten matches the ten th cells below, so the three title rows span the
                        ' full table width.
                        Dim columnCount As Integer = 10
                        sb.Append("<thead>")
                        sb.Append("<tr><td class=""header"" colspan=""")
                        sb.Append(columnCount)
                        sb.Append(""">")
                        sb.Append(ClientName)
                        sb.Append("</td></tr>")
                        sb.Append("<tr><td class=""header"" colspan=""")
                        sb.Append(columnCount)
                        sb.Append(""">")
                        sb.Append(ReportTitle)
                        sb.Append("</td></tr>")
                        sb.Append("<tr><td class=""header"" colspan=""")
                        sb.Append(columnCount)
                        sb.Append(""">Period Through: ")
                        sb.Append(mASOfDate.ToShortDateString)
                        sb.Append("</td></tr>")
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                        sb.Append("<tr>")
                        sb.Append("<th align=""left"">Payee</th>") 'Payee
                        sb.Append("<th align=""left"">Invoice</th>") 'Invoice
                        sb.Append("<th align=""left"">Invoice Date</th>") 'Invoice Date
                        sb.Append("<th align=""center"">Due Date</th>") 'Due Date
                        sb.Append("<th align=""left"">Description</th>") 'Description
                        sb.Append("<th align=""right"" width=" & Chr(34) & "6%" & Chr(34) & ">Total</th>") 'Total
                        sb.Append("<th align=""right"" width=" & Chr(34) & "6%" & Chr(34) & ">Current</th>") 'Current
                        sb.Append("<th align=""right"" width=" & Chr(34) & "6%" & Chr(34) & ">30 Days</th>") '30 Days
                        sb.Append("<th align=""right"" width=" & Chr(34) & "6%" & Chr(34) & ">60 Days</th>") '60 Days
                        sb.Append("<th align=""right"" width=" & Chr(34) & "6%" & Chr(34) & ">90 Days</th>") '90 Days
                        sb.Append("</tr>")
                        sb.Append("</thead>")
                        ' Rows are read in DataSet order because this layout applies no sort. The
                        ' same void rule as the user-defined layout decides which rows print.
                        For Each dr As DataRow In mDS.Tables("ReportData").Rows()
                            Dim bUse As Boolean = True
                            'Was invoice voided and has that voided date passed?
                            If (bNull(dr("Voided"), 0) AndAlso dNull(dr("VoidDate"), 0) <= mASOfDate) Then
                                bUse = False
                            End If
                            If bUse Then
                                sb.Append("<tr>")
                                sb.Append("<td align=""left"">")
                                ' Text fields are HTML-encoded, so characters such as < or & in
                                ' payee names print literally instead of being read as markup.
                                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("PayeeName"))))
                                sb.Append("</td>")
                                sb.Append("<td align=""left"">")
                                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("InvoiceNumber"))))
                                sb.Append("</td>")
                                sb.Append("<td align=""left"">")
                                ' Dates use the current culture's short date format.
                                sb.Append(CType(dNull(dr("InvoiceDate")), Date).ToShortDateString)
                                sb.Append("</td>")
                                sb.Append("<td align=""center"">")
                                sb.Append(CType(dNull(dr("DueDate")), Date).ToShortDateString)
                                sb.Append("</td>")
                                sb.Append("<td align=""left"">")
                                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("Description"))))
                                sb.Append("</td>")
                                'Figure calculated amount
                                Dim dCurrent As Decimal = 0.0
                                Dim d30day As Decimal = 0.0
                                Dim d60day As Decimal = 0.0
                                Dim d90day As Decimal = 0.0
                                Dim dTotal As Decimal = 0.0
                                Dim dCalcAmount As Decimal = 0.0
                                ' Uses the same balance and bucket rules as the user-defined
                                ' layout: credits are negated, and a row lands in exactly one of
                                ' the four day ranges.
                                If bNull(dr.Item("VendorCredit"), 0) Then
                                    dCalcAmount = Math.Max(0, decNull(dr("Amount"), 0) - decNull(dr("AmountPaid"), 0)) * -1
                                Else
                                    dCalcAmount = Math.Max(0, decNull(dr("Amount"), 0) - decNull(dr("AmountPaid"), 0))
                                End If

                                Dim iDaysLate As Integer = iNull(dr("DaysLate"), 0)
                                If dCalcAmount > 0 Or bNull(dr.Item("VendorCredit"), 0) Then
                                    Select Case iDaysLate
                                        Case Is < 30
                                            dCurrent = dCalcAmount
                                        Case Is < 60
                                            d30day = dCalcAmount
                                        Case Is < 90
                                            d60day = dCalcAmount
                                        Case Else
                                            d90day = dCalcAmount
                                    End Select

                                End If
                                'Total now
                                dTotal = dCurrent + d30day + d60day + d90day
                                ' The row Total is always printed, even when it is 0. Bucket cells
                                ' stay blank when zero, so only the row's own bucket shows a
                                ' figure.
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(dTotal, 2))

                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(IIf(dCurrent <> 0, FormatCurrency(dCurrent, 2), ""))
                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(IIf(d30day <> 0, FormatCurrency(d30day, 2), ""))
                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(IIf(d60day <> 0, FormatCurrency(d60day, 2), ""))
                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(IIf(d90day <> 0, FormatCurrency(d90day, 2), ""))
                                sb.Append("</td>")


                                sb.Append("</tr>")
                                ' Sums are added only for rows that passed the void check, so the
                                ' section totals match the rows shown.
                                dClientTotalCurrent = dClientTotalCurrent + dCurrent
                                dClientTotal30day = dClientTotal30day + d30day
                                dClientTotal60day = dClientTotal60day + d60day
                                dClientTotal90day = dClientTotal90day + d90day
                                dClientTotal = dClientTotal + dTotal
                            End If
                        Next
                        'Total Lines
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                        sb.Append("<tr>")
                        ' The label spans the five text columns, so the five sums sit under Total,
                        ' Current, 30, 60 and 90 Days.
                        sb.Append("<td colspan=" & Chr(34) & "5" & Chr(34) & " align=""right""><b>Totals:</b></td>")
                        sb.Append("<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
                        sb.Append(FormatCurrency(dClientTotal, 2))
                        sb.Append("</td>")
                        sb.Append("<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
                        sb.Append(FormatCurrency(dClientTotalCurrent, 2))
                        sb.Append("</td>")
                        sb.Append("<td class=" & Chr(34) & "total" & Chr(34) & " align=""right"">")
                        sb.Append(FormatCurrency(dClientTotal30day, 2))
                        sb.Append("</td>")
                        sb.Append("<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
                        sb.Append(FormatCurrency(dClientTotal60day, 2))
                        sb.Append("</td>")
                        sb.Append("<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
                        sb.Append(FormatCurrency(dClientTotal90day, 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")

                        'firm & logo table end
                        sb.Append("</td></tr></table>")
                        sb.Append("</table>")
                        ' A break goes only between sections: with three entries, breaks follow
                        ' the first and second sections but not the last.
                        If mbPageBreakByCostCenter AndAlso i < mARCCS.Count - 1 Then
                            sb.Append("<p class=""break""></p>")
                        End If
                    Next

                    sb.Append(vbCrLf)
                    sb.Append("</body></html>")

                    mHTML = sb.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
                Return True
            End If
        Catch ex As Exception
            ' Throw without an argument rethrows the original exception with its stack trace,
            ' after the fault is logged.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs on every exit path, so each call logs its duration under the same category as
            ' its Enter entry.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
    ''' <summary>
    ''' Entry point for the report: it fills mDS, then builds the HTML. It returns False with erMsg
    ''' set when the fill reports failure, when the HTML build fails, or when an exception is thrown
    ''' inside the inner Try.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' A new DataSet on every run drops data from any earlier run before the fill.
            mDS = New DataSet
            Try
                ' The parameters are built in an ArrayList and converted to an OleDbParameter
                ' array for the procedure call: client, as-of date as @ReportEndDate, and date
                ' type.
                Dim params() As OleDbParameter = _
                New ArrayList From {BuildParam(OleDbType.Integer, Me.ClientID, "@ClientID"),
                BuildParam(OleDbType.Date, mASOfDate, "@ReportEndDate"),
                BuildParam(OleDbType.Integer, mDateType, "@DateType")}.ToArray(GetType(OleDbParameter))
                ' The result is stored under the table name ReportData, which is the name
                ' RunHTMLReport reads. On failure, erMsg comes back through the ByRef argument and
                ' the HTML step is skipped.
                If Not Globals.DT.ExecuteSPFill("GetAPAgingReportData", params, "ReportData", mDS, erMsg) Then
                    Return False
                End If

                ' The HTML is built only after a successful fill, and its erMsg passes straight
                ' back to the caller.
                If Not (RunHTMLReport(erMsg)) Then
                    Return False
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
End Class
