' Builds an accounts-payable aging report as an HTML string. RunReport fills a DataSet table named
' ReportData from the stored procedure GetAPAgingReportData, using the client, as-of date and date
' type, then calls RunHTMLReport, which reads that table and leaves the finished page in mHTML.
' RunHTMLReport has two layouts. When a UserReportDefinition was passed to the constructor, its
' columns and sort drive the table; otherwise a fixed eleven-column layout groups rows by invoice
' with subtotal rows. Both layouts can repeat the table once per entry of the cost center list,
' and both place each open balance in one aging bucket chosen by its DaysLate value, so
' RunHTMLReport depends on mDS having been filled first.
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports SharedObjects

''' <summary>
''' Report object configured entirely through its constructor; the fields below hold those settings
''' plus the fetched data shared between RunReport and RunHTMLReport.
''' </summary>
Public Class APAgingReport
    Inherits ReportBase
    ''' <summary>
    ''' Report end date: sent to the stored procedure, printed as the Period Through line, and
    ''' compared with VoidDate to decide whether a voided row still counts.
    ''' </summary>
    Private mASOfDate As Date
    ''' <summary>
    ''' Passed to the stored procedure as an integer; this class does not read it anywhere else.
    ''' </summary>
    Private mDateType As Enums.APAgingDateType
    ''' <summary>
    ''' When not Nothing, RunHTMLReport uses the configurable layout driven by this definition; only
    ''' the second constructor sets it.
    ''' </summary>
    Private mURD As UserReportDefinition
    ''' <summary>
    ''' Filled by RunReport and read by RunHTMLReport through its ReportData table; it stays Nothing
    ''' until RunReport has run.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' When True, each layout renders one table per entry of mARCCS, filtering rows by
    ''' CostCenterID, and the fixed layout adds a separate grand-totals table at the end.
    ''' </summary>
    Private mbByCostCenter As Boolean = False
    ''' <summary>
    ''' Adds a page break between cost center tables and appends the cost center name to the title
    ''' row; the title suffix depends on this flag alone, not on mbByCostCenter.
    ''' </summary>
    Private mbPageBreakCostCenter As Boolean = False
    ''' <summary>
    ''' Entries are cast to ComboObj, whose ID filters the rows and whose Text labels the title.
    ''' Only read when mbByCostCenter is True; an empty list then makes the first index lookup throw
    ''' inside RunHTMLReport's handler, which returns False with the exception message.
    ''' </summary>
    Private mARCCS As ArrayList 'Array List of Cost Centers filter by
    ''' <summary>
    ''' Fixed identifier for this report type, independent of the title passed to the constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "APAgingReport"
        End Get
    End Property
    ''' <summary>
    ''' Leaves mURD as Nothing, so RunHTMLReport uses the fixed invoice-grouped layout.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal dt As Enums.APAgingDateType, ByVal ByCostCenter As Boolean, ByVal PageBreakByCostCenter As Boolean, ByVal arCCS As ArrayList) 'could add in by client ID later if needed
        MyBase.New(_cp, Enums.ReportTypes.APAgingReport)
        mDateType = dt
        Me.ClientID = iClientID
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        mASOfDate = dAsOfDate
        mbByCostCenter = ByCostCenter
        mbPageBreakCostCenter = PageBreakByCostCenter
        mARCCS = arCCS
    End Sub
    ''' <summary>
    ''' Same settings as the other constructor plus a report definition, which switches
    ''' RunHTMLReport to the configurable column layout.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal dt As Enums.APAgingDateType, ByVal ByCostCenter As Boolean, ByVal PageBreakByCostCenter As Boolean, ByVal arCCS As ArrayList, ByVal urd As UserReportDefinition) 'could add in by client ID later if needed
        MyBase.New(_cp, Enums.ReportTypes.APAgingReport)
        mDateType = dt
        Me.ClientID = iClientID
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        mASOfDate = dAsOfDate
        mURD = urd
        mbByCostCenter = ByCostCenter
        mbPageBreakCostCenter = PageBreakByCostCenter
        mARCCS = arCCS
    End Sub
    ''' <summary>
    ''' Fetches the aging rows for ClientID up to mASOfDate into a new DataSet, then renders them. A
    ''' failure in the fetch or the rendering comes back as False with erMsg set; the outer handler
    ''' logs and rethrows only exceptions raised outside the inner Try, and the Finally logs elapsed
    ''' time on every exit.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' A new DataSet on each run, so a second call does not add to the tables left by the
            ' first.
            mDS = New DataSet
            Try
                Dim al As New ArrayList
                al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0))
                al.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, mASOfDate, "@ReportEndDate", ParameterDirection.Input, 0))
                ' The enum is sent as its integer value.
                al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mDateType, "@DateType", ParameterDirection.Input, 0))
                Dim params() As OleDb.OleDbParameter = al.ToArray(GetType(OleDb.OleDbParameter))
                ' The table name ReportData must match the name RunHTMLReport reads. A False
                ' result returns at once, with erMsg as the call left it.
                If Not DT.ExecuteSPFill("GetAPAgingReportData", params, "ReportData", mDS, erMsg) Then
                    Return False
                End If
                ' Rendering runs only after the fill succeeded, so ReportData exists when
                ' RunHTMLReport reads it.
                If Not RunHTMLReport(erMsg) Then
                    Return False
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), swTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
    ''' <summary>
    ''' Builds the whole HTML page into mHTML from mDS. If mDS is still Nothing, the first table
    ''' lookup throws and the method returns False with the exception message. The configurable
    ''' layout returns early, and the fixed layout follows below it.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Configurable layout: header cells, data cells and the totals row follow
            ' mURD.URDColumns1 in order, skipping columns whose Include is False, and row order
            ' follows the definition's sort column.
            If mURD IsNot Nothing Then
                'URD report like payables. this is ugly
                '-----------------------------------------------------------------------------------
                mURD.SortColumns()
                Try
                    ' These sums are declared once outside the cost center loop and reset at the
                    ' top of each pass. With ByCostCenter, each totals row therefore carries only
                    ' its own cost center.
                    Dim decCurrTotal As Decimal = 0
                    Dim decDay30Total As Decimal = 0
                    Dim decDay60Total As Decimal = 0
                    Dim decDay90Total As Decimal = 0
                    Dim decTotalTotal As Decimal = 0
                    Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>")
                    sb.Append(ReportTitle)
                    sb.Append("</title>")
                    ' add a js function to be used as the onclick of the close and print buttons at top of the report
                    sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                    sb.Append("function fPrint()")
                    sb.Append("{")
                    ' Hides the elements with ids lPrint and lClose while window.print runs so
                    ' they are left off the paper, then shows them again.
                    sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                    sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                    sb.Append(" window.print();")
                    sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                    sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                    sb.Append("}")
                    sb.Append("</script></head><body>")
                    sb.Append(BuildStyleSection(mURD, True, 1))
                    Dim scc As ComboObj = Nothing    ' hold the current cost center
                    Dim bNeedCC As Boolean = True   'when to keep going
                    Dim iCurrentCC As Integer = 0
                    ' With cost centers, start at the first list entry; without them scc stays
                    ' Nothing and a single pass covers all rows.
                    If mbByCostCenter Then
                        scc = CType(mARCCS(0), ComboObj)
                    End If
                    ' Each pass writes one complete pair of nested tables: header rows, data rows
                    ' and a totals row for the current cost center, or for every row when not
                    ' grouping.
                    While bNeedCC
                        decCurrTotal = 0
                        decDay30Total = 0
                        decDay60Total = 0
                        decDay90Total = 0
                        decTotalTotal = 0
                        ' Declared without an initializer, so outside cost center mode it keeps 0.
                        ' It is only used in the filter when mbByCostCenter is True, and then scc
                        ' is always set.
                        Dim iCostCenterID As Integer
                        If scc IsNot Nothing Then
                            iCostCenterID = scc.ID
                        End If
                        sb.Append("<table width = ""100%"" border = ""0"">")
                        sb.Append(ControlChars.NewLine)
                        sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                        Dim serrCostCenter As String 'filter is on cost center
                        serrCostCenter = ""
                        If scc IsNot Nothing Then
                            serrCostCenter = scc.Text
                        End If
                        sb.Append("<thead>")
                        sb.Append("<tr><td class=""header"" colspan=""")
                        ' Colspan counts every definition column, including those with Include set
                        ' to False, while only included columns get heading cells.
                        sb.Append(mURD.URDColumns1.Count * 1)
                        sb.Append(""">")
                        sb.Append(ClientName)
                        sb.Append("</td></tr>")
                        sb.Append("<tr><td class=""header"" colspan=""")
                        sb.Append(mURD.URDColumns1.Count * 1)
                        sb.Append(""">")
                        sb.Append(ReportTitle)
                        sb.Append(IIf(mbPageBreakCostCenter, " - " & xNullFunctions.sNull(serrCostCenter, 0, True), ""))
                        sb.Append("</td></tr>")
                        sb.Append("<tr><td class=""header"" colspan=""")
                        sb.Append(mURD.URDColumns1.Count * 1)
                        sb.Append(""">Period Through: ")
                        sb.Append(Me.mASOfDate.ToShortDateString)
                        sb.Append("</td></tr>")
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                        sb.Append("<tr>")
                        Dim ct As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                        ' ct carries the type of the last non-Blank column forward, so a Blank
                        ' spacer column takes the CSS class of the typed column before it. For
                        ' example, Payee, Blank, Invoice gives the classes APAgingPayee,
                        ' APAgingPayee, APAgingInvoice; a leading Blank column gets Blank.
                        For Each Col As UserReportDefinition.URDCol In mURD.URDColumns1
                            If Col.Include Then
                                If Col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                    ct = Col.ColumnType
                                Else
                                    ' This writes into the column object itself, so the blank
                                    ' heading stays in mURD for later passes and any later use of
                                    ' the definition.
                                    Col.DisplayName = "&nbsp;"
                                End If
                                sb.Append("<th class=""")
                                sb.Append(ct.ToString)
                                sb.Append(""" align=""")
                                sb.Append(Col.HeaderAlign)
                                sb.Append(""">")
                                sb.Append(Col.DisplayName)
                                sb.Append("</th>")
                            End If
                        Next
                        sb.Append("</tr>")
                        sb.Append("</thead>")
                        Dim sSort As String = ""
                        ' Only the text and date columns map to a data column name. The five money
                        ' columns set nothing, so sorting by them leaves sSort empty and Select
                        ' applies no sort order.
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
                            Case UserReportDefinition.ColumnTypes.APAging30day
                            Case UserReportDefinition.ColumnTypes.APAging60day
                            Case UserReportDefinition.ColumnTypes.APAging90day
                            Case UserReportDefinition.ColumnTypes.APAgingTotal
                        End Select
                        If sSort <> "" Then
                            ' An order other than ASC or DESC leaves just the column name, which a
                            ' DataTable sort expression treats as ascending.
                            If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                                sSort &= " ASC"
                            ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                                sSort &= " DESC"
                            End If
                        End If
                        ' Reset so the carry-forward of ct in the data rows starts afresh.
                        ct = UserReportDefinition.ColumnTypes.Blank
                        Dim rWorking As DataRow()
                        If mbByCostCenter Then
                            ' Keeps only the rows of the current cost center, sorted by sSort.
                            rWorking = mDS.Tables("ReportData").Select("CostCenterID = " & xNullFunctions.iNull(iCostCenterID, 1, True), sSort)
                        Else
                            rWorking = mDS.Tables("ReportData").Select("", sSort)
                        End If
                        For Each dR As DataRow In rWorking
                            'identify which column we are working
                            'figure out what day range every thing belongs in
                            Dim bInclude As Boolean = True
                            ' For example, with an as-of date of 3/31, a row voided on 3/15 is
                            ' skipped, while one voided on 4/2 is still listed and totaled.
                            If xNullFunctions.bNull(dR("Voided"), 0, True) AndAlso CDate(xNullFunctions.dNull(dR("VoidDate"), 0, True)) <= Me.mASOfDate Then
                                bInclude = False
                            End If
                            If bInclude Then
                                Dim decCurrent As Decimal = 0
                                Dim decDay30 As Decimal = 0
                                Dim decDay60 As Decimal = 0
                                Dim decDay90 As Decimal = 0
                                Dim decTotal As Decimal = 0
                                Dim decBalance As Decimal = 0

                                ' Open balance is Amount minus AmountPaid, floored at zero, then
                                ' negated for a vendor credit. For example, Amount 500 with
                                ' AmountPaid 200 gives 300; a credit of 150 with nothing applied
                                ' gives -150; an overpaid bill of 500 with 600 paid gives 0.
                                If xNullFunctions.bNull(dR("VendorCredit"), 0, True) Then
                                    decBalance = (Math.Max(0, xNullFunctions.decNull(dR("Amount"), 0, True, Nothing) - xNullFunctions.decNull(dR("AmountPaid"), 0, True, Nothing))) * -1
                                Else
                                    decBalance = (Math.Max(0, xNullFunctions.decNull(dR("Amount"), 0, True, Nothing) - xNullFunctions.decNull(dR("AmountPaid"), 0, True, Nothing)))
                                End If

                                Dim iDaysLate As Integer = xNullFunctions.iNull(dR("DaysLate"), 0, True)
                                ' Positive balances and credits are bucketed. A non-credit row
                                ' with a zero balance keeps zero in every bucket but still gets a
                                ' row below.
                                If decBalance > 0 Or xNullFunctions.bNull(dR("VendorCredit"), 0, True) Then
                                    ' Buckets by DaysLate: below 30 is current, 30 to 59 the
                                    ' 30-day bucket, 60 to 89 the 60-day bucket, 90 and above the
                                    ' 90-day bucket; a negative value counts as current. For
                                    ' example, DaysLate 45 puts the whole balance in decDay30.
                                    Select Case iDaysLate
                                        Case Is < 30
                                            decCurrent = decBalance
                                        Case Is < 60
                                            decDay30 = decBalance
                                        Case Is < 90
                                            decDay60 = decBalance
                                        Case Else
                                            decDay90 = decBalance
                                    End Select
                                End If
                                ' At most one bucket is non-zero, so the row total equals that
                                ' bucket's amount; the running sums add it to the current pass's
                                ' totals.
                                decTotal = decCurrent + decDay30 + decDay60 + decDay90
                                decCurrTotal += decCurrent
                                decDay30Total += decDay30
                                decDay60Total += decDay60
                                decDay90Total += decDay90
                                decTotalTotal += decTotal

                                sb.Append("<tr>")
                                ct = UserReportDefinition.ColumnTypes.Blank
                                For Each Col As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If Col.Include Then
                                        If Col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                            ct = Col.ColumnType
                                        End If
                                        ' Only the Total column shows the computed figure. Every
                                        ' other column, the bucket columns included, prints
                                        ' whatever GetColumnValue returns for the row.
                                        If Col.ColumnType = UserReportDefinition.ColumnTypes.APAgingTotal Then
                                            sb.Append("<td class=""" & ct.ToString & """ align=""" & Col.TextAlign & """>")
                                            sb.Append(FormatCurrency(decTotal, 2))
                                            sb.Append("</td>")
                                        Else
                                            sb.Append("<td class=""" & ct.ToString & """ align=""" & Col.TextAlign & """>")
                                            sb.Append(Col.GetColumnValue(dR, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))


                                            sb.Append("</td>")
                                        End If
                                    End If
                                Next
                                sb.Append("</tr>")
                            End If
                        Next
                        ' Totals row: the five money column types get the sums gathered above, and
                        ' any other included column gets an empty cell, keeping the cells lined up
                        ' with the header.
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                        sb.Append("<tr>")
                        ct = UserReportDefinition.ColumnTypes.Blank
                        For Each Col As UserReportDefinition.URDCol In mURD.URDColumns1
                            If Col.Include Then
                                If Col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                    ct = Col.ColumnType
                                End If
                                Select Case Col.ColumnType
                                    Case UserReportDefinition.ColumnTypes.APAging30day
                                        sb.Append("<td class=""total" & ct.ToString & """align=""" & Col.TextAlign & """>")
                                        sb.Append(FormatCurrency(decDay30Total, 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.APAging60day
                                        sb.Append("<td class=""total" & ct.ToString & """align=""" & Col.TextAlign & """>")
                                        sb.Append(FormatCurrency(decDay60Total, 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.APAging90day
                                        sb.Append("<td class=""total" & ct.ToString & """align=""" & Col.TextAlign & """>")
                                        sb.Append(FormatCurrency(decDay90Total, 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.APAgingCurrent
                                        sb.Append("<td class=""total" & ct.ToString & """align=""" & Col.TextAlign & """>")
                                        sb.Append(FormatCurrency(decCurrTotal, 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.APAgingTotal
                                        sb.Append("<td class=""total" & ct.ToString & """align=""" & Col.TextAlign & """>")
                                        sb.Append(FormatCurrency(decTotalTotal, 2))
                                        sb.Append("</td>")
                                    Case Else
                                        sb.Append("<td></td>")
                                End Select
                            End If
                        Next
                        sb.Append("</tr>")
                        ' Closes the inner bodyStyle table and its wrapping cell; the next line
                        ' closes the outer table.
                        sb.Append("</td></tr></table>")
                        sb.Append("</table>")
                        sb.Append(ControlChars.NewLine)
                        ' Moves to the next cost center if one remains. The page break is written
                        ' only between cost centers, never after the last one.
                        If Not mbByCostCenter Then
                            bNeedCC = False
                        Else
                            If iCurrentCC < mARCCS.Count - 1 Then
                                iCurrentCC += 1
                                scc = CType(mARCCS(iCurrentCC), ComboObj)
                                If mbPageBreakCostCenter Then
                                    sb.Append("<p class=""break"">&nbsp;</p>")
                                    sb.Append(ControlChars.NewLine)
                                End If
                            Else
                                bNeedCC = False
                            End If
                        End If
                    End While
                    'end of body
                    '-----------------------------------------
                    sb.Append("</body></html>")
                    ' mHTML is assigned only once the whole page has been built without an
                    ' exception.
                    mHTML = sb.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
                ' Returning here keeps the fixed layout below from running for a definition-driven
                ' report.
                Return True
            End If
            '-----------------------------------------------------------------------------------end of URD
            Try
                ' Grand totals across every cost center pass. Unlike the other sums they are never
                ' reset, and they are printed only in the grand-totals table when mbByCostCenter
                ' is True.
                Dim decGrandCurrTotal As Decimal = 0
                Dim decGrandDay30Total As Decimal = 0
                Dim decGrandDay60Total As Decimal = 0
                Dim decGrandDay90Total As Decimal = 0
                Dim decGrandTotalTotal As Decimal = 0
                Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(ReportTitle)
                sb.Append("</title>")
                ' add a js function to be used as the onclick of the close and print buttons at top of the report
                sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                sb.Append("function fPrint()")
                sb.Append("{")
                sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sb.Append(" window.print();")
                sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                sb.Append("}")
                sb.Append("</script></head><body>")
                ' Inline styles for the fixed layout, written after the opening body tag; the
                ' configurable layout appends BuildStyleSection's output instead.
                sb.Append("<style type=""text/css"">")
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
                sb.Append("table.bodyStyle td.header {")
                sb.Append(ControlChars.NewLine)
                sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sb.Append("}")
                sb.Append(ControlChars.NewLine)
                sb.Append("table.bodyStyle td {")
                sb.Append(ControlChars.NewLine)
                sb.Append("font-family:Arial;font-size:8pt;")
                ' mso-number-format with \@ asks Excel to treat each cell as text if the HTML is
                ' opened there.
                sb.Append("mso-number-format:\@;")
                sb.Append(ControlChars.NewLine)
                sb.Append("}")
                sb.Append("table.bodyStyle td.total {")
                sb.Append(ControlChars.NewLine)
                sb.Append("font-family:Arial;font-size:8pt;")
                sb.Append("cellpadding:0;")
                sb.Append("border-style:groove;")
                sb.Append(ControlChars.NewLine)
                sb.Append("border-bottom-width:0px;")
                sb.Append(ControlChars.NewLine)
                sb.Append("border-top-width:1px;")
                sb.Append(ControlChars.NewLine)
                sb.Append("border-right-width:0px;")
                sb.Append(ControlChars.NewLine)
                sb.Append("border-left-width:0px;}")
                ' Repeats the thead rows at the top of each printed page.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(ControlChars.NewLine)
                ' A paragraph with class break forces a new printed page after it; it separates
                ' cost center tables and the grand-totals table.
                sb.Append("p.break { page-break-after: always; }")
                sb.Append(ControlChars.NewLine)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(ControlChars.NewLine)
                Dim scc As ComboObj = Nothing    ' hold the current cost center
                Dim bNeedCC As Boolean = True   'when to keep going
                Dim iCurrentCC As Integer = 0
                If mbByCostCenter Then
                    scc = CType(mARCCS(0), ComboObj)
                End If
                ' Two levels of running sums per pass. The plain names hold the current invoice
                ' group and are reset at each group change; the Ref names hold the whole cost
                ' center and are reset only at the top of the next pass.
                Dim decTotalTotal As Decimal = 0
                Dim decCurrTotal As Decimal = 0
                Dim decDay30Total As Decimal = 0
                Dim decDay60Total As Decimal = 0
                Dim decDay90Total As Decimal = 0
                Dim decTotalTotalRef As Decimal = 0
                Dim decCurrTotalRef As Decimal = 0
                Dim decDay30TotalRef As Decimal = 0
                Dim decDay60TotalRef As Decimal = 0
                Dim decDay90TotalRef As Decimal = 0
                While bNeedCC
                    decTotalTotal = 0
                    decCurrTotal = 0
                    decDay30Total = 0
                    decDay60Total = 0
                    decDay90Total = 0
                    decTotalTotalRef = 0
                    decCurrTotalRef = 0
                    decDay30TotalRef = 0
                    decDay60TotalRef = 0
                    decDay90TotalRef = 0
                    Dim iCostCenterID As Integer
                    If scc IsNot Nothing Then
                        iCostCenterID = scc.ID
                    End If
                    sb.Append("<table width = ""100%"" border = ""0"">")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    Dim serrCostCenter As String 'filter is on cost center
                    serrCostCenter = ""
                    If scc IsNot Nothing Then
                        serrCostCenter = scc.Text
                    End If
                    ' they title row and header row are always the same
                    ' assume 10max fields so set the colspan up to the max column
                    'this is static atm
                    Dim imaxcols As Integer = 10 '9 + 1 for the totals 
                    sb.Append("<thead>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append(imaxcols)
                    sb.Append(""">")
                    sb.Append(ClientName)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append(imaxcols)
                    sb.Append(""">")
                    sb.Append(ReportTitle)
                    sb.Append(IIf(mbPageBreakCostCenter, " - " & xNullFunctions.sNull(serrCostCenter, 0, True), ""))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append(imaxcols)
                    sb.Append(""">Period Through: ")
                    sb.Append(Me.mASOfDate.ToShortDateString)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    sb.Append("<tr>")
                    ' Eleven heading cells: six text columns, then Total and the four buckets.
                    ' Data rows keep the same count, and subtotal rows use a colspan of 6 followed
                    ' by five money cells.
                    sb.Append("<th align=""left"">Payee</th>")
                    sb.Append("<th align=""left"">Invoice</th>")
                    sb.Append("<th align=""left"">Invoice Date</th>")
                    sb.Append("<th align=""center"">Due Date</th>")
                    sb.Append("<th align=""left"">Description</th>")
                    sb.Append("<th align=""left"">Expense</th>")
                    sb.Append("<th align=""right"" width=""6%"">Total</th>")
                    sb.Append("<th align=""right"" width=""6%"">Current</th>")
                    sb.Append("<th align=""right"" width=""6%"">30 Days</th>")
                    sb.Append("<th align=""right"" width=""6%"">60 Days</th>")
                    sb.Append("<th align=""right"" width=""6%"">90 Days</th>")
                    sb.Append("</tr>")
                    sb.Append("</thead>")
                    Dim rWorking As DataRow()
                    If mbByCostCenter Then
                        ' Sorted by InvoiceID then PayeeName so the rows of one invoice are
                        ' adjacent. The group break below only compares each row with the open
                        ' group's InvoiceID and relies on that order.
                        rWorking = mDS.Tables("ReportData").Select("CostCenterID = " & xNullFunctions.iNull(iCostCenterID, 1, True), "InvoiceID, PayeeName")
                    Else
                        rWorking = mDS.Tables("ReportData").Select("", "InvoiceID, PayeeName")
                    End If
                    ' Declared with initializers inside the loop, so each cost center pass starts
                    ' with no open group (-1) and an empty label.
                    Dim icInvoice As Integer = -1    'current invoice
                    Dim sInvoiceNum As String = ""
                    For Each dR As DataRow In rWorking
                        'identify which column we are working
                        'figure out what day range every thing belongs in
                        Dim bInclude As Boolean = True
                        ' A voided row is dropped only if its VoidDate is on or before the as-of
                        ' date, so a bill voided later still shows as open. Only an included row
                        ' can open a group and set its label.
                        If xNullFunctions.bNull(dR("Voided"), 0, True) AndAlso CDate(xNullFunctions.dNull(dR("VoidDate"), 0, True)) <= Me.mASOfDate Then
                            bInclude = False
                        End If
                        ' Starts a new group when an included row's InvoiceID differs from the
                        ' open group's, or when both are 0, so every row with InvoiceID 0 stands
                        ' alone. For example, IDs 7, 7, 0, 0, 9 give the groups [7, 7], [0], [0],
                        ' [9].
                        If bInclude AndAlso (icInvoice <> xNullFunctions.iNull(dR("InvoiceID"), 0, True) Or (icInvoice = 0 And xNullFunctions.iNull(dR("InvoiceID"), 0, True) = 0)) Then
                            ' A group's subtotal is written only when the next group starts. A
                            ' value of -1 means no group was open yet, so the first included row
                            ' writes nothing here.
                            If icInvoice > -1 Then
                                'write total row
                                sb.Append("<tr>")
                                sb.Append("<td colspan=""6"" align=""right""><b>")
                                sb.Append(IIf(sInvoiceNum = "", "", sInvoiceNum))
                                sb.Append(" Total:</b></td>")
                                sb.Append("<td class=""total"" align=""right"">")
                                sb.Append(FormatCurrency(decTotalTotal, 2))
                                sb.Append("</td>")
                                sb.Append("<td class=""total"" align=""right"">")
                                sb.Append(FormatCurrency(decCurrTotal, 2))
                                sb.Append("</td>")
                                sb.Append("<td class=""total"" align=""right"">")
                                sb.Append(FormatCurrency(decDay30Total, 2))
                                sb.Append("</td>")
                                sb.Append("<td class=""total"" align=""right"">")
                                sb.Append(FormatCurrency(decDay60Total, 2))
                                sb.Append("</td>")
                                sb.Append("<td class=""total"" align=""right"">")
                                sb.Append(FormatCurrency(decDay90Total, 2))
                                sb.Append("</td>")
                                sb.Append("</tr>")
                                ' Clears the group sums for the new group; the Ref sums and grand
                                ' sums keep running.
                                decTotalTotal = 0
                                decCurrTotal = 0
                                decDay30Total = 0
                                decDay60Total = 0
                                decDay90Total = 0
                                sb.Append("<tr><td>&nbsp;</td></tr>")
                            End If
                            ' InvoiceID and label of the new group, used as the caption of its
                            ' subtotal row.
                            icInvoice = xNullFunctions.iNull(dR("InvoiceID"), 0, True)
                            sInvoiceNum = xNullFunctions.sNull(dR("InvoiceNumber"), 0, True)
                            ' A row with InvoiceID 0 whose invoice number reads refund, ignoring
                            ' case and surrounding spaces, gets the payee name appended to its
                            ' label, so its subtotal caption becomes the number, the payee, then
                            ' Total.
                            If icInvoice = 0 AndAlso sInvoiceNum.Trim.ToLower = "refund" Then
                                'special case for refunds without a bill
                                sInvoiceNum = xNullFunctions.sNull(dR("InvoiceNumber"), 0, True) & " " & xNullFunctions.sNull(dR("PayeeName"), 0, True)
                            End If
                        End If
                        If bInclude Then
                            sb.Append("<tr>")
                            sb.Append("<td align=""left"">")
                            sb.Append(xNullFunctions.sNull(dR("PayeeName"), 0, True))
                            sb.Append("</td>")
                            sb.Append("<td align=""left"">")
                            sb.Append(xNullFunctions.sNull(dR("InvoiceNumber"), 0, True))
                            sb.Append("</td>")
                            sb.Append("<td align=""left"">")
                            ' The null-handled dates are cast back to Date and printed in the
                            ' short date format of the current culture.
                            sb.Append(CDate(xNullFunctions.dNull(dR("InvoiceDate"), 0, True)).ToShortDateString)
                            sb.Append("</td>")
                            sb.Append("<td align=""center"">")
                            sb.Append(CDate(xNullFunctions.dNull(dR("DueDate"), 0, True)).ToShortDateString)
                            sb.Append("</td>")
                            sb.Append("<td align=""left"">")
                            sb.Append(xNullFunctions.sNull(dR("Description"), 0, True))
                            sb.Append("</td>")
                            sb.Append("<td align=""left"">")
                            sb.Append(xNullFunctions.sNull(dR("ExpenseGLAccount"), 0, True))
                            sb.Append("</td>")
                            Dim decCurrent As Decimal = 0
                            Dim decDay30 As Decimal = 0
                            Dim decDay60 As Decimal = 0
                            Dim decDay90 As Decimal = 0
                            Dim decTotal As Decimal = 0
                            Dim decBalance As Decimal = 0

                            ' For example, a vendor credit with Amount 200 and AmountPaid 50 gives
                            ' -150, which lands in one bucket as a negative amount and lowers
                            ' every total it feeds.
                            If xNullFunctions.bNull(dR("VendorCredit"), 0, True) Then
                                decBalance = (Math.Max(0, xNullFunctions.decNull(dR("Amount"), 0, True, Nothing) - xNullFunctions.decNull(dR("AmountPaid"), 0, True, Nothing))) * -1
                            Else
                                decBalance = (Math.Max(0, xNullFunctions.decNull(dR("Amount"), 0, True, Nothing) - xNullFunctions.decNull(dR("AmountPaid"), 0, True, Nothing)))
                            End If

                            Dim iDaysLate As Integer = xNullFunctions.iNull(dR("DaysLate"), 0, True)
                            ' The bucket ranges match the configurable layout. For example,
                            ' DaysLate 90 goes to the 90-day bucket and 89 goes to the 60-day
                            ' bucket.
                            If decBalance > 0 Or xNullFunctions.bNull(dR("VendorCredit"), 0, True) Then
                                Select Case iDaysLate
                                    Case Is < 30
                                        decCurrent = decBalance
                                    Case Is < 60
                                        decDay30 = decBalance
                                    Case Is < 90
                                        decDay60 = decBalance
                                    Case Else
                                        decDay90 = decBalance
                                End Select
                            End If
                            decTotal = decCurrent + decDay30 + decDay60 + decDay90
                            ' The row Total is always printed, even as a zero amount for a settled
                            ' bill. Bucket cells print only when non-zero, so at most one bucket
                            ' cell is filled per row.
                            sb.Append("<td align=""right"">")
                            sb.Append(FormatCurrency(decTotal, 2))
                            sb.Append("</td>")
                            sb.Append("<td align=""right"">")
                            sb.Append(IIf(decCurrent <> 0, FormatCurrency(decCurrent, 2), ""))
                            sb.Append("</td>")
                            sb.Append("<td align=""right"">")
                            sb.Append(IIf(decDay30 <> 0, FormatCurrency(decDay30, 2), ""))
                            sb.Append("</td>")
                            sb.Append("<td align=""right"">")
                            sb.Append(IIf(decDay60 <> 0, FormatCurrency(decDay60, 2), ""))
                            sb.Append("</td>")
                            sb.Append("<td align=""right"">")
                            sb.Append(IIf(decDay90 <> 0, FormatCurrency(decDay90, 2), ""))
                            sb.Append("</td>")
                            sb.Append("</tr>")
                            ' Each included row feeds three levels of sums: its invoice group, its
                            ' cost center pass, and the grand totals.
                            decCurrTotal += decCurrent
                            decDay30Total += decDay30
                            decDay60Total += decDay60
                            decDay90Total += decDay90
                            decTotalTotal += decTotal
                            'cost center totals
                            decCurrTotalRef += decCurrent
                            decDay30TotalRef += decDay30
                            decDay60TotalRef += decDay60
                            decDay90TotalRef += decDay90
                            decTotalTotalRef += decTotal
                            'grand totals
                            decGrandCurrTotal += decCurrent
                            decGrandDay30Total += decDay30
                            decGrandDay60Total += decDay60
                            decGrandDay90Total += decDay90
                            decGrandTotalTotal += decTotal
                        End If
                    Next
                    'write last Invoice total line again
                    If icInvoice > -1 Then
                        sb.Append("<tr>")
                        sb.Append("<td colspan=""6"" align=""right""><b>")
                        sb.Append(IIf(sInvoiceNum = "", "", sInvoiceNum))
                        sb.Append(" Total:</b></td>")
                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(FormatCurrency(decTotalTotal, 2))
                        sb.Append("</td>")
                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(FormatCurrency(decCurrTotal, 2))
                        sb.Append("</td>")
                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(FormatCurrency(decDay30Total, 2))
                        sb.Append("</td>")
                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(FormatCurrency(decDay60Total, 2))
                        sb.Append("</td>")
                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(FormatCurrency(decDay90Total, 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")
                    End If

                    ' Cost center totals row, built from the Ref sums; without cost centers it
                    ' covers every included row. An empty cost center still prints this row, with
                    ' zeros.
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    sb.Append("<tr>")
                    sb.Append("<td colspan=""6"" align=""right""><b>Totals:</b></td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(decTotalTotalRef, 2))
                    sb.Append("</td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(decCurrTotalRef, 2))
                    sb.Append("</td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(decDay30TotalRef, 2))
                    sb.Append("</td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(decDay60TotalRef, 2))
                    sb.Append("</td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(decDay90TotalRef, 2))
                    sb.Append("</td>")
                    sb.Append("</tr>")
                    sb.Append("</td></tr></table>")

                    ' Both branches close the outer table. With cost centers the loop then moves
                    ' to the next entry, adding a page break only between entries and only when
                    ' requested.
                    If Not mbByCostCenter Then
                        sb.Append("</table>")
                        sb.Append(ControlChars.NewLine)
                        bNeedCC = False
                    Else
                        sb.Append("</table>")
                        sb.Append(ControlChars.NewLine)
                        If iCurrentCC < mARCCS.Count - 1 Then
                            iCurrentCC += 1
                            scc = CType(mARCCS(iCurrentCC), ComboObj)
                            If mbPageBreakCostCenter Then
                                sb.Append("<p class=""break"">&nbsp;</p>")
                                sb.Append(ControlChars.NewLine)
                            End If
                        Else
                            bNeedCC = False
                        End If
                    End If
                End While  'move to next cost center
                ' After the last pass, either a page break or two line breaks separate the detail
                ' tables from whatever follows.
                If mbPageBreakCostCenter Then
                    sb.Append("<p class=""break"">&nbsp;</p>")
                    sb.Append(ControlChars.NewLine)
                Else
                    sb.Append("<br /><br />")
                End If
                ' The grand-totals table appears only with cost centers; without them the single
                ' pass's Totals row already sums all rows. Its figures are the never-reset grand
                ' sums.
                If mbByCostCenter Then
                    'Add the total for need totals
                    'dump the grand totals
                    Dim iMaxCols As Integer = 10   '9 + 1 for cell col span
                    sb.Append("<table width = ""100%"" border = ""0"">")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    sb.Append("<thead>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append(iMaxCols)
                    sb.Append(""">")
                    sb.Append(ClientName)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append(iMaxCols)
                    sb.Append(""">")
                    sb.Append(ReportTitle)
                    sb.Append(" - Totals")
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append(iMaxCols)
                    sb.Append(""">Period Through: ")
                    sb.Append(Me.mASOfDate.ToShortDateString)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    ' Ten heading cells, five blank and five money headings, matching the colspan
                    ' of 5 plus the five amount cells in the row below.
                    sb.Append("<tr>")
                    sb.Append("<th align=""left"">&nbsp;</th>")
                    sb.Append("<th align=""left"">&nbsp;</th>")
                    sb.Append("<th align=""left"">&nbsp;</th>")
                    sb.Append("<th align=""center"">&nbsp;</th>")
                    sb.Append("<th align=""left"">&nbsp;</th>")
                    sb.Append("<th align=""right"" width=""6%"">Total</th>")
                    sb.Append("<th align=""right"" width=""6%"">Current</th>")
                    sb.Append("<th align=""right"" width=""6%"">30 Days</th>")
                    sb.Append("<th align=""right"" width=""6%"">60 Days</th>")
                    sb.Append("<th align=""right"" width=""6%"">90 Days</th>")
                    sb.Append("</tr>")
                    sb.Append("</thead>")
                    sb.Append("<tr>")
                    sb.Append("<td colspan=""5"" align=""right""><b>Totals:</b></td>")
                    sb.Append("<td align=""right"">")
                    sb.Append(FormatCurrency(decGrandTotalTotal, 2))
                    sb.Append("</td>")
                    sb.Append("<td align=""right"">")
                    sb.Append(FormatCurrency(decGrandCurrTotal, 2))
                    sb.Append("</td>")
                    sb.Append("<td align=""right"">")
                    sb.Append(FormatCurrency(decGrandDay30Total, 2))
                    sb.Append("</td>")
                    sb.Append("<td align=""right"">")
                    sb.Append(FormatCurrency(decGrandDay60Total, 2))
                    sb.Append("</td>")
                    sb.Append("<td align=""right"">")
                    sb.Append(FormatCurrency(decGrandDay90Total, 2))
                    sb.Append("</td>")
                    sb.Append("</tr>")
                    sb.Append("</td></tr></table>")
                    sb.Append("</table>")
                End If
                '-----------------------------------------
                sb.Append("</body></html>")
                ' Only a fully built page replaces mHTML.
                mHTML = sb.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Elapsed time is logged on every exit, including early returns and rethrows.
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), swTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class
