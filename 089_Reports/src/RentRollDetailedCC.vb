' Builds an HTML rent roll for one client, with one table per selected cost center and optional
' printed page breaks between them. RunReport first loads a client-wide summary dataset, then
' RunHTMLReport loops over the cost centers. For each one, loadDataForSingleCC refills the shared
' mDS with unit rows and their billing rows and totals each unit's recurring amount, and
' RunCostCenterTable appends that cost center's table to a single shared StringBuilder. When a
' user report definition is supplied it chooses the columns, sort order and styling; otherwise a
' fixed ten-column layout is drawn, with a line per billing record under each unit and a vacancy
' summary. Square-foot cost rates are cached per billing record and reused across all cost
' centers.
Imports CommonClasses
Imports System.Text
Imports AlmeVo
Imports AlmeVo.Enums
Imports CaliberData
Imports SharedObjects
Imports System.Math
Imports DataCore.Units

Public Class RentRollDetailedCC
    Inherits ReportBase

    ''' <summary>
    ''' Unit and billing data for the cost center being rendered. loadDataForSingleCC replaces it on
    ''' every pass, so it only ever holds one cost center. Table 0 ("data") has a row per unit, and
    ''' table 1 holds billing records matched to units by ItemID = UnitID.
    ''' </summary>
    Dim mDS As DataSet
    ''' <summary>
    ''' Client-wide summary loaded once in RunReport from a procedure that receives only the client
    ''' ID. Its first row feeds the totals and vacancy block under every cost center table in the
    ''' default layout, so the same figures repeat for each cost center.
    ''' </summary>
    Dim mDetDS As DataSet
    ''' <summary>
    ''' As-of date; loadDataForSingleCC strips its time of day in place and derives the first day of
    ''' its month as the month-to-date start.
    ''' </summary>
    Dim mASOfDate As Date
    ''' <summary>
    ''' Cache of BillingRecordSQFT objects, created lazily in GetBillingRecordSQFTObject and never
    ''' cleared. A rate computed for a billing record during one cost center is reused for all later
    ''' ones in the same instance.
    ''' </summary>
    Dim mARSQFTObjects As ArrayList
    ''' <summary>
    ''' When Nothing, RunHTMLReport renders the fixed default layout; when set, it drives columns,
    ''' sorting and styles.
    ''' </summary>
    Dim mURD As UserReportDefinition = Nothing
    Dim mClientMainModule As CaliberMainModules
    ''' <summary>
    ''' ComboObj items in render order. Each item's ID is passed to the data procedure, and its
    ''' ToString is appended to the table title when page breaking is on.
    ''' </summary>
    Dim mARCostCenterCbos As ArrayList
    ''' <summary>
    ''' Controls both the page-break paragraph written after each table and the cost center suffix
    ''' in each table title.
    ''' </summary>
    Dim mPageBreakByCostCenter As Boolean = False

    ''' <summary>
    ''' Builds the report without a user report definition, so RunHTMLReport takes the fixed default
    ''' layout.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal eClientMM As AlmeVo.Enums.CaliberMainModules, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal lCostCenters As ArrayList, ByVal bPageBreakByCostCenter As Boolean)
        MyBase.New(_cp, Enums.ReportTypes.RentRollDetailedCC)

        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        mASOfDate = dAsOfDate
        mClientMainModule = eClientMM
        mARCostCenterCbos = lCostCenters
        mPageBreakByCostCenter = bPageBreakByCostCenter
    End Sub

    ''' <summary>
    ''' Same as the other constructor but also stores a user report definition, which switches
    ''' RunHTMLReport to the definition-driven layout.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal eClientMM As AlmeVo.Enums.CaliberMainModules, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal lCostCenters As ArrayList, ByVal bPageBreakByCostCenter As Boolean, ByVal uURD As UserReportDefinition)
        MyBase.New(_cp, Enums.ReportTypes.RentRollDetailedCC)

        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        mASOfDate = dAsOfDate
        mClientMainModule = eClientMM
        mARCostCenterCbos = lCostCenters
        mPageBreakByCostCenter = bPageBreakByCostCenter
        mURD = uURD
    End Sub

    ''' <summary>
    ''' Fixed name, independent of the title passed to the constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "RentRollDetailedCC"
        End Get
    End Property

    ''' <summary>
    ''' Loads the client summary into mDetDS and then renders the HTML into mHTML; returns False
    ''' with erMsg set when either step fails. The summary must be loaded first because the default
    ''' layout reads mDetDS for every cost center. Calling RunHTMLReport on its own leaves mDetDS
    ''' unset, and the default layout then fails inside RunCostCenterTable's handler. The Finally
    ''' logs elapsed time on every exit, including the early Returns.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(RentRollDetailedCC).GetMethod("RunReport", {GetType(String).MakeByRefType}), "Shared.Report Execution", True)

        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Try
            ' This inner handler turns exceptions from loading and rendering into erMsg and False.
            ' The outer handler, which logs a fault and rethrows, therefore only sees exceptions
            ' raised outside this block.
            Try
                Dim strSQL As String = ""

                mDetDS = New DataSet
                ' iNull supplies 1 as the fallback client ID here.
                strSQL = "EXEC [GetRentRollReportDetails] " & xNullFunctions.iNull(ClientID, 1)
                If Not DT.SelectFillDataset(strSQL, "Det", mDetDS, erMsg) Then
                    Return False
                End If

                If Not RunHTMLReport(erMsg) Then Return False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(RentRollDetailedCC).GetMethod("RunReport", {GetType(String).MakeByRefType}), ex)
            Throw
        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(RentRollDetailedCC).GetMethod("RunReport", {GetType(String).MakeByRefType}), stpWatch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Assembles the whole document in one StringBuilder and assigns it to mHTML only after every
    ''' cost center has rendered, so on any failure the method returns False without touching mHTML.
    ''' Both branches share the same page prologue and per-cost-center loop; they differ in where
    ''' the styles come from and which layout RunCostCenterTable draws. An empty cost center list
    ''' yields a page with no tables.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(RentRollDetailedCC).GetMethod("RunHTMLReport", {GetType(String).MakeByRefType}), "Shared.Report Execution", True)

        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Try
            If mURD IsNot Nothing Then
                Try
                    ' Column order must be settled before the header and the rows walk
                    ' URDColumns1, since both iterate the columns in the same order to line cells
                    ' up under their headings.
                    mURD.SortColumns()

                    Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>" & Me.ReportTitle & "</title>")
                    ' The fPrint script hides the elements with ids lPrint and lClose while the
                    ' browser print dialog runs, then shows them again.
                    sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                    sb.Append("function fPrint()")
                    sb.Append("{")
                    sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                    sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                    sb.Append(" window.print();")
                    sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                    sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                    sb.Append("}")
                    sb.Append("</script> ")
                    ' Styles for the definition layout come from BuildStyleSection, not from the
                    ' fixed block written in the other branch.
                    sb.Append(BuildStyleSection(mURD, True, -1))
                    sb.Append("</head><body>")

                    'One table per cost center, each on its own page when page breaks by cost center are selected
                    For Each cbo As ComboObj In mARCostCenterCbos
                        ' Each pass replaces mDS, so this cost center's table must be rendered
                        ' before the next cost center is loaded.
                        If Not Me.loadDataForSingleCC(cbo, erMsg) Then Return False

                        If Not Me.RunCostCenterTable(sb, cbo, True, erMsg) Then
                            Return False
                        End If
                        If mPageBreakByCostCenter = True Then
                            sb.Append("<p class=""break"">&nbsp;</p>")
                        End If
                    Next

                    sb.Append("</body></html>")
                    mHTML = sb.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
            Else
                Try
                    Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>" & Me.ReportTitle & "</title>")
                    sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                    sb.Append("function fPrint()")
                    sb.Append("{")
                    sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                    sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                    sb.Append(" window.print();")
                    sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                    sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                    sb.Append("}")
                    sb.Append("</script> ")
                    sb.Append("</head><body>")

                    ' Fixed styles for the default layout. The class names defined here
                    ' (bodyStyle, header, footer, total) are the ones RunCostCenterTable writes in
                    ' its default branch.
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
                    sb.Append("table.bodyStyle td.footer {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    sb.Append("cellpadding:0;cellspacing:0;")
                    sb.Append("border-style:groove;")
                    sb.Append(vbCrLf)
                    sb.Append("border-bottom-width:0px;")
                    sb.Append(vbCrLf)
                    sb.Append("border-top-width:2px;")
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
                    ' mso-number-format:\@ makes Excel treat the cell contents as text when this
                    ' HTML is opened there, so values such as account numbers keep their written
                    ' form.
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
                    If mPageBreakByCostCenter = True Then
                        ' In this branch the rule that makes the "break" paragraph start a new
                        ' page is written only when page breaking is on.
                        sb.Append("p.break { page-break-after: always; }")
                        sb.Append(vbCrLf)
                    End If
                    sb.Append("@media print {")
                    ' Displaying thead as a table-header-group repeats each table's heading rows
                    ' at the top of every printed page.
                    sb.Append("thead {display: table-header-group;}")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    sb.Append("</style>")
                    sb.Append(vbCrLf)

                    For Each cbo As ComboObj In mARCostCenterCbos
                        If Not Me.loadDataForSingleCC(cbo, erMsg) Then Return False

                        If Not Me.RunCostCenterTable(sb, cbo, False, erMsg) Then
                            Return False
                        End If
                        If mPageBreakByCostCenter = True Then
                            sb.Append("<p class=""break"">&nbsp;</p>")
                        End If
                    Next

                    sb.Append("</body></html>")
                    mHTML = sb.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(RentRollDetailedCC).GetMethod("RunHTMLReport", {GetType(String).MakeByRefType}), ex)
            Throw
        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(RentRollDetailedCC).GetMethod("RunHTMLReport", {GetType(String).MakeByRefType}), stpWatch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Appends one cost center's table for the data currently in mDS, so loadDataForSingleCC must
    ''' have run just before for the same cost center. With urdVersion True it renders the
    ''' definition's included columns in the chosen sort order, followed by a totals row. Otherwise
    ''' it renders the fixed ten columns, one indented line per billing record under each unit, a
    ''' totals row and the client summary from mDetDS. Any exception returns False with its full
    ''' text in erMsg, leaving partial markup in HTML.
    ''' </summary>
    Private Function RunCostCenterTable(ByRef HTML As StringBuilder, ByVal cbo As ComboObj, ByVal urdVersion As Boolean, ByRef erMsg As String) As Boolean
        Try
            If urdVersion Then

                HTML.Append("<table width = ""100%"" border = ""0"">")
                HTML.Append(vbCrLf)
                HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")

                HTML.Append("<thead>")
                ' Header cells span every visible definition column.
                HTML.Append("<tr><td class=""header"" colspan=""" & (mURD.VisibleColumnCount * 1).ToString & """>" & Me.ClientName & "</td></tr>")
                'The cost center name is added to the title when each cost center prints on its own page
                HTML.Append("<tr><td class=""header"" colspan=""" & (mURD.VisibleColumnCount * 1).ToString & """>" & Me.ReportTitle & IIf(mPageBreakByCostCenter, " - " & xNullFunctions.sNull(cbo.ToString), "") & "</td></tr>")
                HTML.Append("<tr><td>&nbsp;</td></tr>")
                HTML.Append("<tr>")

                ' ct carries the type of the last non-blank column forward, so a blank spacer
                ' column takes the CSS class of the column before it. For example, a Blank column
                ' after RentRollBalanceDue gets class RentRollBalanceDue; a blank column before
                ' any non-blank one keeps Blank.
                Dim ct As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                    If col.Include Then
                        If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                            ct = col.ColumnType
                        Else
                            ' Blank columns have their DisplayName overwritten with a non-breaking
                            ' space on the definition object itself, so the change persists beyond
                            ' this table.
                            col.DisplayName = "&nbsp;"
                        End If
                        HTML.Append("<th class=""" & ct.ToString & """ align=""" & col.HeaderAlign & """>" & col.DisplayName & "</th>")
                    End If
                Next

                HTML.Append("</tr>")
                HTML.Append("</thead>")

                Dim sSortField As String = ""
                Dim bSortByAddress As Boolean = False
                Dim bSortByUnitNumber As Boolean = False
                Dim bSortByAccountNumber As Boolean = False

                ' Columns backed by a plain data field sort through DataTable.Select. Address,
                ' unit number and account number are left with an empty field and ordered
                ' afterwards by a custom comparer. Recurring charges, lease status and last
                ' payment date set nothing, so their rows keep the unsorted order Select returns.
                Select Case mURD.SortColumn
                    Case UserReportDefinition.ColumnTypes.RentRollAccountNumber
                        sSortField = "AccountNumber"
                        bSortByAccountNumber = True
                        ' Clearing the field leaves account number ordering entirely to
                        ' AccountNumSorter below.
                        sSortField = ""
                    Case UserReportDefinition.ColumnTypes.RentRollBalanceDue
                        sSortField = "CurrentBalance"
                    Case UserReportDefinition.ColumnTypes.RentRollChargesMTD
                        sSortField = "MTDCharge"
                    Case UserReportDefinition.ColumnTypes.RentRollDisplayName
                        sSortField = "DisplayName"
                    Case UserReportDefinition.ColumnTypes.RentRollLeaseEndDate
                        sSortField = "RentalEndDate"
                    Case UserReportDefinition.ColumnTypes.RentRollLeaseStartDate
                        sSortField = "RentalStartDate"
                    Case UserReportDefinition.ColumnTypes.RentRollPaymentsMTD
                        sSortField = "MTDPayment"
                    Case UserReportDefinition.ColumnTypes.RentRollAdjustmentsMTD
                        sSortField = "MTDAdjustment"
                    Case UserReportDefinition.ColumnTypes.RentRollPercentOwnership
                        sSortField = "Ownership"
                    Case UserReportDefinition.ColumnTypes.RentRollSecurityDeposit
                        sSortField = "SecDepBalance"
                    Case UserReportDefinition.ColumnTypes.RentRollSQFT
                        sSortField = "BillableSQFT"
                    Case UserReportDefinition.ColumnTypes.RentRollUnitAddress
                        bSortByAddress = True
                        sSortField = ""
                    Case UserReportDefinition.ColumnTypes.RentRollUnitNumber
                        bSortByUnitNumber = True
                        sSortField = ""
                    Case UserReportDefinition.ColumnTypes.RentRollRecurringCharges
                    Case UserReportDefinition.ColumnTypes.RentRollLeaseStatus
                    Case UserReportDefinition.ColumnTypes.RentRollLastPaymentDate
                End Select

                If sSortField <> "" Then
                    ' Order ASC appends ASC and DESC appends DESC. Any other value leaves the field
                    ' bare, which DataTable.Select sorts ascending.
                    If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                        sSortField &= " ASC"
                    ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                        sSortField &= " DESC"
                    End If
                End If

                ' An empty filter returns every row, and an empty sort string keeps the table's
                ' own row order.
                Dim drRows() As DataRow = mDS.Tables("data").Select("", sSortField)
                If bSortByAddress Then
                    ' For the comparer sorts, any order other than ASC is treated as descending.
                    ' On the Select path, by contrast, a value that is neither ASC nor DESC sorts
                    ' ascending.
                    Array.Sort(drRows, New Sorter(Sorter.SortColumns.Address, IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, Sorter.SortDirections.Ascending, Sorter.SortDirections.Descending), False))
                End If
                If bSortByUnitNumber Then
                    Array.Sort(drRows, New Sorter(Sorter.SortColumns.UnitNumber, IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, Sorter.SortDirections.Ascending, Sorter.SortDirections.Descending), False))
                End If
                If bSortByAccountNumber Then
                    Array.Sort(drRows, New HomeownerReport.AccountNumSorter(mURD.SortORder))
                End If

                ' One decimal slot per definition column, included or not, indexed by the column's
                ' position in URDColumns1, so the totals row can look each sum up with IndexOf.
                Dim arTotals As New ArrayList
                Dim bShowDetail As Boolean = True
                ct = UserReportDefinition.ColumnTypes.Blank
                For i As Integer = 0 To mURD.URDColumns1.Count - 1
                    arTotals.Add(0D)
                Next
                ' Rows are written in drRows order, after any comparer sort has been applied.
                For Each drRow As DataRow In drRows

                    If bShowDetail Then
                        HTML.Append("<tr>")
                        For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                            If col.Include Then
                                If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                    ct = col.ColumnType
                                Else
                                    ct = ct
                                End If

                                Dim sAlign As String = col.TextAlign
                                Dim bAmount As Boolean = False
                                Dim bDate As Boolean = False

                                If col.ColumnType = UserReportDefinition.ColumnTypes.RentRollBalanceDue Then
                                    sAlign = "right"
                                    bAmount = True
                                    ' Each amount column adds its source field to its slot as the
                                    ' row is written; null values count as zero through decNull.
                                    arTotals(mURD.URDColumns1.IndexOf(col)) += xNullFunctions.decNull(drRow.Item("CurrentBalance"))
                                ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollChargesMTD Then
                                    sAlign = "right"
                                    bAmount = True
                                    arTotals(mURD.URDColumns1.IndexOf(col)) += xNullFunctions.decNull(drRow.Item("MTDCharge"))
                                ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollPaymentsMTD Then
                                    sAlign = "right"
                                    bAmount = True
                                    ' Payments and adjustments are totalled as absolute values, so
                                    ' a payment stored as -150 and one stored as 150 both add 150
                                    ' to the total.
                                    arTotals(mURD.URDColumns1.IndexOf(col)) += Abs(xNullFunctions.decNull(drRow.Item("MTDPayment")))
                                ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollAdjustmentsMTD Then
                                    sAlign = "right"
                                    bAmount = True
                                    arTotals(mURD.URDColumns1.IndexOf(col)) += Abs(xNullFunctions.decNull(drRow.Item("MTDAdjustment")))
                                ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollRecurringCharges Then
                                    sAlign = "right"
                                    bAmount = True
                                    arTotals(mURD.URDColumns1.IndexOf(col)) += xNullFunctions.decNull(drRow.Item("RecAmount"))
                                ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollSecurityDeposit Then
                                    sAlign = "right"
                                    bAmount = True
                                    arTotals(mURD.URDColumns1.IndexOf(col)) += xNullFunctions.decNull(drRow.Item("SecDepBalance"))
                                ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollLeaseStartDate Then
                                    sAlign = "center"
                                    bDate = True
                                ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollLeaseEndDate Then
                                    sAlign = "center"
                                    bDate = True
                                ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollLastPaymentDate Then
                                    sAlign = "center"
                                    bDate = True
                                End If

                                If bAmount Then
                                    ' Amount cells get the class "Amount" plus the carried column
                                    ' type, and their text comes from the column's GetColumnValue
                                    ' rather than the raw field.
                                    HTML.Append("<td class=""Amount" & ct.ToString & """ align=""" & sAlign & """>" & col.GetColumnValue(drRow, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank) & "</td>")
                                    HTML.Append(vbCrLf)
                                ElseIf bDate Then
                                    ' Date cells additionally wrap the value in a centered div.
                                    HTML.Append("<td class=""" & ct.ToString & """ align=""" & sAlign & """><div style=""text-align: center;"">" & col.GetColumnValue(drRow, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank) & "</div></td>")
                                    HTML.Append(vbCrLf)
                                Else
                                    HTML.Append("<td class=""" & ct.ToString & """ align=""" & sAlign & """>" & col.GetColumnValue(drRow, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank) & "</td>")
                                    HTML.Append(vbCrLf)
                                End If
                            End If
                        Next
                        HTML.Append("</tr>")
                    End If
                Next

                ' Totals row: the six amount column types show a currency sum and every other
                ' column shows a blank cell. The class prefix "amounttotal" or "total" depends on
                ' whether a sum was written.
                HTML.Append("<tr>")
                For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                    If col.Include Then
                        If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                            ct = col.ColumnType
                        Else
                            ct = ct
                        End If

                        Dim sAlign As String = col.TextAlign
                        Dim sValue As String = "&nbsp;"

                        If col.ColumnType = UserReportDefinition.ColumnTypes.RentRollBalanceDue Then
                            sAlign = "right"
                            sValue = FormatCurrency(xNullFunctions.decNull(arTotals(mURD.URDColumns1.IndexOf(col))))
                        ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollChargesMTD Then
                            sAlign = "right"
                            sValue = FormatCurrency(xNullFunctions.decNull(arTotals(mURD.URDColumns1.IndexOf(col))))
                        ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollPaymentsMTD Then
                            sAlign = "right"
                            sValue = FormatCurrency(xNullFunctions.decNull(arTotals(mURD.URDColumns1.IndexOf(col))))
                        ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollAdjustmentsMTD Then
                            sAlign = "right"
                            sValue = FormatCurrency(xNullFunctions.decNull(arTotals(mURD.URDColumns1.IndexOf(col))))
                        ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollRecurringCharges Then
                            sAlign = "right"
                            sValue = FormatCurrency(xNullFunctions.decNull(arTotals(mURD.URDColumns1.IndexOf(col))))
                        ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollSecurityDeposit Then
                            sAlign = "right"
                            sValue = FormatCurrency(xNullFunctions.decNull(arTotals(mURD.URDColumns1.IndexOf(col))))
                        End If

                        If sValue <> "&nbsp;" Then
                            HTML.Append("<td class=""amounttotal" & ct.ToString & """ align=""" & sAlign & """>" & sValue & "</td>")
                        Else
                            HTML.Append("<td class=""total" & ct.ToString & """ align=""" & sAlign & """>" & sValue & "</td>")
                        End If
                    End If
                Next
                HTML.Append("</tr>")
                HTML.Append("<tr><td>&nbsp;</td></tr>")
                HTML.Append("</td></tr></table>")
                HTML.Append("</table>")
                HTML.Append(vbCrLf)
            Else
                HTML.Append("<table width = ""100%"" border = ""0"">")
                HTML.Append(vbCrLf)
                HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                ' Ten columns: unit, account, display name, address, two dates, ownership, square
                ' feet, a spacer and amount. The colspans below are derived from this count.
                Dim ic As Integer = 10
                HTML.Append("<thead>")
                'The cost center name is added to the title when each cost center prints on its own page
                HTML.Append("<tr><td class=""header"" colspan=""" & ic.ToString & """>" & ReportTitle & IIf(mPageBreakByCostCenter, " - " & xNullFunctions.sNull(cbo.ToString), "") & "</td></tr>")
                HTML.Append("<tr><td class=""header"" colspan=""" & ic.ToString & """>" & Me.ClientName & "</td></tr>")
                HTML.Append("<tr><td class=""header"" colspan=""" & ic.ToString & """>" & Me.mASOfDate.ToShortDateString & "</td></tr>")
                HTML.Append("<tr><td>&nbsp;</td></tr>")
                HTML.Append("<tr>")
                HTML.Append("<th align=""left"">Unit #</th>")
                HTML.Append("<th align=""left"">Account #</th>")
                HTML.Append("<th align=""left"">Display Name</th>")
                HTML.Append("<th align=""left"">Unit Address</th>")
                HTML.Append("<th align=""center"">Ownership Date</th>")
                HTML.Append("<th align=""center"">Expiration</th>")
                HTML.Append("<th align=""right"">Ownership %</th>")
                HTML.Append("<th align=""right"">SQ FT</th>")
                HTML.Append("<th align=""right"">&nbsp;</th>")
                HTML.Append("<th align=""right"">Amount</th>")
                HTML.Append("</tr>")
                HTML.Append("</thead>")

                ' Works out how many decimal places to show for ownership. For each unit it takes
                ' the digits after the dot and records the position of the last non-zero digit,
                ' keeping the highest value across all units. For example, "12.5000" gives 1 and
                ' "3.0250" gives 3, so with both rows present ownership is shown to 3 places.
                ' Values without a dot add nothing, and when the text form uses another decimal
                ' separator the split yields one part and the count stays 0. Any exception while
                ' reading or parsing falls back to 2.
                Dim iHighestOwnership As Integer = 0
                Try
                    For Each row As DataRow In mDS.Tables(0).Rows
                        Dim sSplitter() As String = CStr(row.Item("Ownership")).Split(".")
                        If sSplitter.Length = 2 Then
                            For i As Integer = 0 To sSplitter(1).Length - 1
                                If Integer.Parse(CStr(sSplitter(1).ToCharArray()(i))) <> 0 Then
                                    If iHighestOwnership < i + 1 Then iHighestOwnership = i + 1
                                End If
                            Next
                        End If
                    Next
                Catch
                    'ownerships populated with text fall back to two decimals
                    iHighestOwnership = 2
                End Try

                ' Running totals for the footer: dTotalAmount sums ownership, dOwnership sums each
                ' unit's RecAmount, and iSQFT sums billable square feet.
                Dim dTotalAmount As Decimal = 0
                Dim iSQFT As Integer = 0
                Dim dOwnership As Decimal = 0
                For Each row As DataRow In mDS.Tables(0).Rows
                    Dim amount As Decimal = 0
                    Dim totalAmount As Decimal = 0
                    Dim cpsq As Decimal = 0
                    ' Unit dates on or before 1 January 2000 print as blank cells.
                    Dim startDate As Date = New Date(2000, 1, 1)
                    Dim endDate As Date = New Date(2000, 1, 1)

                    startDate = xNullFunctions.dNull(row.Item("StartDate"))
                    endDate = xNullFunctions.dNull(row.Item("EndDate"))

                    Dim sValStartDate As String = ""
                    If startDate > New Date(2000, 1, 1) Then sValStartDate = startDate.ToShortDateString
                    Dim sValEndDate As String = ""
                    If endDate > New Date(2000, 1, 1) Then sValEndDate = endDate.ToShortDateString

                    HTML.Append("<tr>")
                    HTML.Append("<td align=""left"">")
                    HTML.Append(xNullFunctions.sNull(row.Item("UnitNumber")))
                    HTML.Append("</td>")
                    HTML.Append("<td align=""left"">")
                    HTML.Append(xNullFunctions.sNull(row.Item("AccountNumber")))
                    HTML.Append("</td>")
                    HTML.Append("<td align=""left"">")
                    HTML.Append(xNullFunctions.sNull(row.Item("DisplayName")))
                    HTML.Append("</td>")
                    HTML.Append("<td align=""left"">")
                    HTML.Append(xNullFunctions.sNull(row.Item("Address1")))
                    HTML.Append("</td>")
                    HTML.Append("<td align=""center"">")
                    HTML.Append(sValStartDate)
                    HTML.Append("</td>")
                    HTML.Append("<td align=""center"">")
                    HTML.Append(sValEndDate)
                    HTML.Append("</td>")
                    HTML.Append("<td align=""right"">")
                    ' Ownership is rounded to the place count found above; Math.Round rounds exact
                    ' halves to even.
                    HTML.Append(Round(xNullFunctions.decNull(row.Item("Ownership")), iHighestOwnership))
                    HTML.Append("</td>")
                    HTML.Append("<td align=""right"">")
                    HTML.Append(xNullFunctions.iNull(row.Item("BillableSQFT")))
                    HTML.Append("</td>")
                    HTML.Append("<td align=""right"">&nbsp;</td>")
                    HTML.Append("<td align=""right"">")
                    ' RecAmount is the per-unit sum that loadDataForSingleCC computed from the
                    ' same billing rows listed below.
                    HTML.Append(FormatCurrency(xNullFunctions.decNull(row.Item("RecAmount"))))
                    HTML.Append("</td>")
                    HTML.Append("</tr>")

                    dTotalAmount += xNullFunctions.decNull(row.Item("Ownership"))
                    dOwnership += xNullFunctions.decNull(row.Item("RecAmount"))
                    iSQFT += xNullFunctions.iNull(row.Item("BillableSQFT"))

                    'Add billing record rows
                    For Each brRow As DataRow In mDS.Tables(1).Select("ItemID = " & xNullFunctions.iNull(row.Item("UnitID")))

                        ' Recomputes each billing record's share for this unit with the same rules
                        ' loadDataForSingleCC used to build RecAmount, so the indented lines add
                        ' up to the unit's Amount. The two Select Case blocks must be changed
                        ' together.
                        Dim calcType As Integer = xNullFunctions.iNull(brRow.Item("CalcType"))
                        Dim brid As Integer = xNullFunctions.iNull(brRow.Item("BillingRecordID"))
                        totalAmount = xNullFunctions.decNull(brRow.Item("Amount"))

                        If calcType = -2 Then
                            ' Only square-foot billing records need a rate, which comes from the
                            ' cache or from one database call.
                            cpsq = GetBillingRecordSQFTObject(brid, totalAmount).CostPerSQFT
                        End If

                        Dim unitSQFT As Integer = 0
                        amount = totalAmount

                        ' Calc types: 0 charges the full amount; -1 splits it evenly over every
                        ' billing row sharing this BillingRecordID, so 300.00 over three units is
                        ' 100.00 each. -2 multiplies the cached rate by the unit's billable square
                        ' feet, -3 multiplies by the unit's BillingValue, and -4 charges nothing.
                        ' Positive types apply the unit's ownership percentage, and any other
                        ' negative value keeps the full amount. Results are rounded to cents,
                        ' halves to even.
                        Select Case calcType
                            Case 0
                            Case -1
                                amount = Round(totalAmount / mDS.Tables(1).Select("BillingRecordID = " & xNullFunctions.iNull(brid, 1)).Length, 2)
                            Case -2
                                amount = Round(CDec(cpsq * xNullFunctions.iNull(row.Item("BillableSQFT"))), 2)
                                unitSQFT = unitSQFT + xNullFunctions.iNull(row.Item("BillableSQFT"))
                            Case -3
                                amount = Round(CDec(totalAmount * xNullFunctions.decNull(row.Item("BillingValue"))), 2)
                            Case -4
                                amount = 0
                            Case Is > 0
                                amount = Round(totalAmount * Round(xNullFunctions.decNull(row.Item("Ownership")) / 100, 8), 2)
                            Case Else
                                'unknown calc type
                        End Select

                        HTML.Append("<tr>")
                        HTML.Append("<td></td>")
                        HTML.Append("<td align=""left""></td>")
                        HTML.Append("<td align=""left"">&nbsp;&nbsp;")
                        HTML.Append(xNullFunctions.sNull(brRow.Item("BRName")))
                        HTML.Append("</td>")
                        HTML.Append("<td align=""left""></td>")
                        HTML.Append("<td align=""center"">")
                        ' Billing record dates are printed without the 2000 cutoff applied to the
                        ' unit dates.
                        HTML.Append(CDate(xNullFunctions.dNull(brRow.Item("StartDate"))).ToShortDateString)
                        HTML.Append("</td>")
                        HTML.Append("<td align=""center"">")
                        HTML.Append(CDate(xNullFunctions.dNull(brRow.Item("EndDate"))).ToShortDateString)
                        HTML.Append("</td>")
                        HTML.Append("<td align=""right""></td>")
                        HTML.Append("<td align=""right""></td>")
                        HTML.Append("<td align=""right"">&nbsp;</td>")
                        HTML.Append("<td align=""right"">")
                        HTML.Append(FormatCurrency(xNullFunctions.decNull(amount)))
                        HTML.Append("</td>")
                        HTML.Append("</tr>")
                    Next
                    HTML.Append("<tr><td>&nbsp;</td></tr>")

                Next
                HTML.Append("<tr>")
                ' The label spans ic - 4 = 6 columns so that ownership, square feet, spacer and
                ' amount line up under their headings.
                HTML.Append("<td class=""footer"" align=""right"" colspan=""" & (ic - 4).ToString & """>Total: </td>")
                HTML.Append("<td class=""footer"" align=""right"">")
                HTML.Append(Round(xNullFunctions.decNull(dTotalAmount), iHighestOwnership))
                HTML.Append("</td>")
                HTML.Append("<td class=""footer"" align=""right"">")
                HTML.Append(xNullFunctions.iNull(iSQFT))
                HTML.Append("</td>")
                HTML.Append("<td class=""footer"" align=""right"">&nbsp;</td>")
                HTML.Append("<td class=""footer"" align=""right"">")
                HTML.Append(FormatCurrency(xNullFunctions.decNull(dOwnership)))
                HTML.Append("</td>")
                HTML.Append("</tr>")
                HTML.Append("<tr><td>&nbsp;</td></tr>")

                HTML.Append("</td></tr></table>")
                HTML.Append("</td></tr>")
                HTML.Append("</td></tr></table>")

                ' Client summary block drawn from mDetDS; it appears only when the summary
                ' procedure returned at least one row, and only the first row is used.
                HTML.Append("<tr><td colspan=""4""><table class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                If mDetDS.Tables("Det").Rows.Count > 0 Then
                    Dim row As DataRow = mDetDS.Tables("Det").Rows(0)
                    If row IsNot Nothing Then
                        HTML.Append("<tr>")

                        HTML.Append("<th width=""24%"" align=""right""></th>")
                        HTML.Append("<th width=""2%"" align=""right"">&nbsp;</th>")
                        HTML.Append("<th width=""24%"" align=""right"">Units</th>")
                        HTML.Append("<th width=""2%"" align=""right"">&nbsp;</th>")
                        HTML.Append("<th width=""24%"" align=""right"">SQ FT</th>")
                        HTML.Append("<th width=""2%"" align=""right"">&nbsp;</th>")
                        HTML.Append("<th width=""24%"" align=""right"">Ownership</th>")
                        HTML.Append("<th width=""2%"" align=""right"">&nbsp;</th>")

                        HTML.Append("</tr>")

                        HTML.Append("<tr>")

                        HTML.Append("<td width=""24%"" align=""right""><b>Total:</b></td>")
                        HTML.Append("<td width=""2%"" align=""right"">&nbsp;</td>")
                        HTML.Append("<td width=""24%"" align=""right"">")
                        HTML.Append(xNullFunctions.iNull(row.Item("TotalUnitCount")))
                        HTML.Append("</td>")
                        HTML.Append("<td width=""2%"" align=""right"">&nbsp;</td>")
                        HTML.Append("<td width=""24%"" align=""right"">")
                        HTML.Append(xNullFunctions.iNull(row.Item("TotalSQFT")))
                        HTML.Append("</td>")
                        HTML.Append("<td width=""2%"" align=""right"">&nbsp;</td>")
                        HTML.Append("<td width=""24%"" align=""right"">")
                        ' Round with no digit count rounds ownership to a whole number, halves to
                        ' even, so 12.5 shows as 12.
                        HTML.Append(Round(xNullFunctions.decNull(row.Item("TotalOwnership"))))
                        HTML.Append("</td>")
                        HTML.Append("<td width=""2%"" align=""right"">&nbsp;</td>")

                        HTML.Append("</tr>")

                        HTML.Append("<tr>")

                        HTML.Append("<td width=""24%"" align=""right""><b>Vacant:</b></td>")
                        HTML.Append("<td width=""2%"" align=""right"">&nbsp;</td>")
                        HTML.Append("<td width=""24%"" align=""right"">")
                        HTML.Append(xNullFunctions.iNull(row.Item("VacantUnitCount")))
                        HTML.Append("</td>")
                        HTML.Append("<td width=""2%"" align=""right"">&nbsp;</td>")
                        HTML.Append("<td width=""24%"" align=""right"">")
                        HTML.Append(xNullFunctions.iNull(row.Item("VacantSQFT")))
                        HTML.Append("</td>")
                        HTML.Append("<td width=""2%"" align=""right"">&nbsp;</td>")
                        HTML.Append("<td width=""24%"" align=""right"">")
                        HTML.Append(Round(xNullFunctions.decNull(row.Item("VacantOwnership"))))
                        HTML.Append("</td>")
                        HTML.Append("<td width=""2%"" align=""right"">&nbsp;</td>")

                        HTML.Append("</tr>")


                        Dim decVacantPercentageUnits As Decimal = 0
                        Dim decVacantPercentageSQFT As Decimal = 0
                        Dim decVacantPercentageOwnership As Decimal = 0

                        Try
                            ' When a total is zero, the division or its conversion to Decimal
                            ' throws, and the empty Catch leaves that percentage at 0. Square feet
                            ' and ownership below follow the same pattern.
                            decVacantPercentageUnits = xNullFunctions.iNull(row.Item("VacantUnitCount")) / xNullFunctions.iNull(row.Item("TotalUnitCount"))
                        Catch ex As Exception

                        End Try

                        Try
                            decVacantPercentageSQFT = xNullFunctions.iNull(row.Item("VacantSQFT")) / xNullFunctions.iNull(row.Item("TotalSQFT"))
                        Catch ex As Exception

                        End Try

                        Try
                            decVacantPercentageOwnership = xNullFunctions.decNull(row.Item("VacantOwnership")) / xNullFunctions.decNull(row.Item("TotalOwnership"))
                        Catch ex As Exception

                        End Try

                        HTML.Append("<tr>")

                        HTML.Append("<td width=""22%"" align=""right""><b>Vacant %:</b></td>")
                        HTML.Append("<td width=""4%"" align=""right"">&nbsp;</td>")
                        HTML.Append("<td width=""22%"" align=""right"">")
                        ' FormatPercent scales the ratio by 100 for display, so 0.25 shows as 25
                        ' percent.
                        HTML.Append(FormatPercent(decVacantPercentageUnits))
                        HTML.Append("</td>")
                        HTML.Append("<td width=""4%"" align=""right"">&nbsp;</td>")
                        HTML.Append("<td width=""22%"" align=""right"">")
                        HTML.Append(FormatPercent(decVacantPercentageSQFT))
                        HTML.Append("</td>")
                        HTML.Append("<td width=""4%"" align=""right"">&nbsp;</td>")
                        HTML.Append("<td width=""22%"" align=""right"">")
                        HTML.Append(FormatPercent(decVacantPercentageOwnership))
                        HTML.Append("</td>")
                        HTML.Append("<td width=""4%"" align=""right"">&nbsp;</td>")

                        HTML.Append("</tr>")
                    End If
                End If

                HTML.Append("</td><td colspan=""5"" width=""50%"">")
                HTML.Append("</table>")
                HTML.Append(vbCrLf)
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Replaces mDS with the current cost center's units and billing records, then sets each unit's
    ''' RecAmount to the sum of its billing record amounts. It must run before RunCostCenterTable
    ''' for the same cost center. On failure it returns False with the full exception text in erMsg.
    ''' </summary>
    Private Function loadDataForSingleCC(ByVal cbo As ComboObj, ByRef erMsg As String) As Boolean
        Try
            mDS = New DataSet
            ' First day of the as-of month, used as the month-to-date start; an as-of date on day
            ' 17 gives day 1 of the same month.
            Dim dStartDateOfSelectedMonth As New DateTime(mASOfDate.Year, mASOfDate.Month, 1, 0, 0, 0)
            Dim strSQL As String = ""
            'Remove the time of day from the selected as of date
            mASOfDate = New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 0, 0, 0)
            ' Procedure arguments in order: client, as-of date, month start, cost center ID. Here
            ' iNull falls back to 0 for the client, unlike the 1 used in RunReport.
            strSQL = "EXEC [LoadRentRollDetailReportDataForCC] " & xNullFunctions.iNull(ClientID, 0) & ", " & xNullFunctions.dNull(mASOfDate, 1) & "," & xNullFunctions.dNull(dStartDateOfSelectedMonth, 1) & "," & cbo.ID
            If Not DT.SelectFillDataset(strSQL, "data", mDS, erMsg) Then Return False

            'Put billing record information here
            For Each mainRow As DataRow In mDS.Tables(0).Rows
                ' Reset before summing so the loop below starts from zero regardless of what the
                ' procedure returned in this column.
                mainRow.Item("RecAmount") = 0.0F

                Dim amount As Decimal = 0
                Dim totalAmount As Decimal = 0
                Dim cpsq As Decimal = 0

                ' A billing record belongs to a unit when ItemID equals the unit's UnitID; a unit
                ' with no matches keeps RecAmount at 0.
                For Each brRow As DataRow In mDS.Tables(1).Select("ItemID = " & xNullFunctions.iNull(mainRow.Item("UnitID")))

                    Dim calcType As Integer = xNullFunctions.iNull(brRow.Item("CalcType"))
                    Dim brid As Integer = xNullFunctions.iNull(brRow.Item("BillingRecordID"))
                    totalAmount = xNullFunctions.decNull(brRow.Item("Amount"))

                    If calcType = -2 Then
                        cpsq = GetBillingRecordSQFTObject(brid, totalAmount).CostPerSQFT
                    End If

                    Dim unitSQFT As Integer = 0
                    amount = totalAmount

                    Select Case calcType
                        Case 0
                        Case -1
                            ' The divisor counts the rows in the billing table with this
                            ' BillingRecordID, including the current one, so it is at least 1. For
                            ' example, 1000.00 split over 3 rows gives 333.33.
                            amount = Round(totalAmount / mDS.Tables(1).Select("BillingRecordID = " & xNullFunctions.iNull(brid, 1)).Length, 2)
                        Case -2
                            ' For example, a rate of 2.00 per square foot on a 1,200 square foot
                            ' unit gives 2400.00; a rate of 0 from the cache gives 0.
                            amount = Round(CDec(cpsq * xNullFunctions.iNull(mainRow.Item("BillableSQFT"))), 2)
                            unitSQFT = unitSQFT + xNullFunctions.iNull(mainRow.Item("BillableSQFT"))
                        Case -3
                            amount = Round(CDec(totalAmount * xNullFunctions.decNull(mainRow.Item("BillingValue"))), 2)
                        Case -4
                            'This is a special calculation. Was decided to handle these items on the payables side, so they dont show as outstanding charges here.
                            amount = 0
                        Case Is > 0
                            ' The percentage is divided by 100 and rounded to 8 places before
                            ' multiplying; 1000.00 at 25.5 percent ownership gives 0.255 and then
                            ' 255.00.
                            amount = Round(totalAmount * Round(xNullFunctions.decNull(mainRow.Item("Ownership")) / 100, 8), 2)
                        Case Else
                            'unknown calc type
                    End Select

                    ' Several billing records for one unit accumulate into its RecAmount.
                    mainRow.Item("RecAmount") += amount
                Next
            Next

        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Cached figures for one square-foot billing record: its total square footage from the
    ''' database and the cost per square foot derived from the billing amount.
    ''' </summary>
    Private Class BillingRecordSQFT
        Private mBillingRecordID As Integer = 0
        Private mTotalSQFt As Decimal = 0
        Private mCostPerSQFT As Decimal = 0

        Public Property BillingRecordID() As Integer
            Get
                Return mBillingRecordID
            End Get
            Set(ByVal Value As Integer)
                mBillingRecordID = Value
            End Set
        End Property

        Public Property TotalSQFT() As Decimal
            Get
                Return mTotalSQFt
            End Get
            Set(ByVal Value As Decimal)
                mTotalSQFt = Value
            End Set
        End Property

        Public Property CostPerSQFT() As Decimal
            Get
                Return mCostPerSQFT
            End Get
            Set(ByVal Value As Decimal)
                mCostPerSQFT = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Returns the cached rate object for a billing record, or builds one by asking the database
    ''' for the total square footage for this client and billing record and dividing the passed
    ''' amount by it. The cache is keyed only by billing record ID, so the amount passed on later
    ''' calls for the same ID is ignored and the first rate is reused. When the query fails or
    ''' returns 0, the rate stays 0 and every square-foot charge for that record comes out as 0. For
    ''' example, 5000.00 over 2500 square feet gives 2.00.
    ''' </summary>
    Private Function GetBillingRecordSQFTObject(ByVal brID As Integer, ByVal Amount As Decimal) As BillingRecordSQFT
        If mARSQFTObjects Is Nothing Then mARSQFTObjects = New ArrayList

        ' Linear search over the cache, which gains one entry per distinct billing record.
        For Each brSQUFT As BillingRecordSQFT In mARSQFTObjects
            If brSQUFT.BillingRecordID = brID Then
                Return brSQUFT
            End If
        Next

        Dim strSQL As String = ""
        Dim brs As New BillingRecordSQFT
        Dim decTotalSQFT As Decimal = 0
        Dim CSFT As Decimal = 0

        'Use the unit SQFT here instead of the billing record SQFT
        strSQL = "EXEC GetTotalSQFootage " & xNullFunctions.iNull(ClientID, 1) & ", " & xNullFunctions.iNull(brID, 1)
        If DT.SelectScalarInteger(strSQL, decTotalSQFT, "") AndAlso decTotalSQFT <> 0 Then
            CSFT = Amount / decTotalSQFT
        End If

        brs.BillingRecordID = brID
        brs.CostPerSQFT = CSFT
        brs.TotalSQFT = decTotalSQFT

        ' Stored before returning, so the database is queried at most once per billing record for
        ' the life of this report object.
        mARSQFTObjects.Add(brs)
        Return brs
    End Function

End Class
