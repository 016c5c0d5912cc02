' Builds a printable HTML rent roll, with one section per cost-centre entry, or a single section
' for the whole client when the protected constructor is used. RunReport wraps RunHTMLReport,
' which writes the page head and styles. For each entry, RunHTMLReport calls loadDataForSingleCC
' to refill mDS and then RunCostCenterTable to append that section's table. loadDataForSingleCC
' adds each unit's calculated billing shares to its RecAmount, caching per-billing-record
' square-footage costs in mARSQFTObjects through GetBillingRecordSQFTObject. When a user report
' definition is set, it controls columns, sorting, owner filtering and totals; otherwise a fixed
' nine-column layout is written. The finished HTML is stored in mHTML only after every section
' succeeds.
Imports AlmeVo

Public Class RentRollReportCC : Inherits CommonClasses.ReportBase

  ''' <summary>
  ''' Refilled by loadDataForSingleCC for each section: its first table holds one row per unit and
  ''' its second the billing rows matched to units by ItemID. RunCostCenterTable reads whatever the
  ''' last load left here.
  ''' </summary>
  Private mDS As DataSet
  ''' <summary>
  ''' Report date. loadDataForSingleCC truncates it to midnight and uses the first day of its month
  ''' as the start of the month-to-date range.
  ''' </summary>
  Private mASOfDate As Date
  ''' <summary>
  ''' Cache of square-footage cost objects, keyed by billing record ID. It is created on first use
  ''' and kept for the life of the instance, so each billing record's total footage is queried once
  ''' across all sections.
  ''' </summary>
  Private mARSQFTObjects As ArrayList
  ''' <summary>
  ''' When set, the report takes its columns, sort, styles and owner filters from this definition.
  ''' When Nothing, RunHTMLReport and RunCostCenterTable write the fixed layout instead.
  ''' </summary>
  Private mURD As UserReportDefinition = Nothing
  Private mClientMainModule As AlmeVo.Enums.CaliberMainModules
  ''' <summary>
  ''' One combo entry per section. Each ID is passed to the per-cost-centre procedure, and its text
  ''' is added to the section title when page breaking is on.
  ''' </summary>
  Private mARCostCenterCbos As ArrayList
  ''' <summary>
  ''' Adds a page-break paragraph after every section and appends the entry name to each section
  ''' title.
  ''' </summary>
  Private mPageBreakByCostCenter As Boolean = False
  ' Set by the whole-client rent roll (RentRollReport): its one section loads all the client's units.
  Private mWholeClient As Boolean = False

  ''' <summary>
  ''' Leaves mURD as Nothing, so a report built here renders the fixed nine-column layout.
  ''' </summary>
  Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal eClientMainModule As AlmeVo.Enums.CaliberMainModules, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal lCostCenters As ArrayList, ByVal bPageBreakByCostCenter As Boolean)
    MyBase.New(_cp, AlmeVo.Enums.ReportTypes.RentRollReportByCostCenter)
    ClientID = iClientID
    ReportTitle = sReportName
    ClientName = sClientName
    mASOfDate = dAsOfDate
    mClientMainModule = eClientMainModule
    mARCostCenterCbos = lCostCenters
    mPageBreakByCostCenter = bPageBreakByCostCenter
  End Sub

  ''' <summary>
  ''' Same as the constructor above, but the user report definition it stores selects the
  ''' definition-driven layout.
  ''' </summary>
  Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal eClientMainModule As AlmeVo.Enums.CaliberMainModules, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal lCostCenters As ArrayList, ByVal bPageBreakByCostCenter As Boolean, ByVal uURD As UserReportDefinition)
    MyBase.New(_cp, AlmeVo.Enums.ReportTypes.RentRollReportByCostCenter)
    ClientID = iClientID
    ReportTitle = sReportName
    ClientName = sClientName
    mASOfDate = dAsOfDate
    mClientMainModule = eClientMainModule
    mARCostCenterCbos = lCostCenters
    mPageBreakByCostCenter = bPageBreakByCostCenter
    mURD = uURD
  End Sub

  ''' <summary>
  ''' The whole-client rent roll (RentRollReport): one section, titled by the client, with the same
  ''' layout and billing shares, loaded without the cost-centre filter.
  ''' </summary>
  Protected Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal eClientMainModule As AlmeVo.Enums.CaliberMainModules, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal uURD As UserReportDefinition, ByVal rt As AlmeVo.Enums.ReportTypes)
    ' Passes the caller's report type to the base, whereas both public constructors always pass
    ' the by-cost-centre type.
    MyBase.New(_cp, rt)
    ClientID = iClientID
    ReportTitle = sReportName
    ClientName = sClientName
    mASOfDate = dAsOfDate
    mClientMainModule = eClientMainModule
    ' One placeholder entry gives the section loop exactly one pass. Its ID is never sent to the
    ' database, because mWholeClient routes the load to the whole-client procedure. Page breaking
    ' stays off, so its name is not added to the title.
    mARCostCenterCbos = New ArrayList From {New SharedObjects.ComboObj(0, sClientName)}
    mURD = uURD
    mWholeClient = True
  End Sub

  Public Overrides ReadOnly Property ReportName() As String
    Get
      Return "RentRollReportByCostCenter"
    End Get
  End Property

  ''' <summary>
  ''' Runs the HTML build and reports its outcome through the return value and erMsg. Timing is
  ''' logged in the Finally block on every exit, including early returns.
  ''' </summary>
  Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

    LoggingService.MethodTimeLogger.Enter(GetType(RentRollReportCC).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType}), "Shared.Report Execution", True)

    Dim stopWatch As Stopwatch = Stopwatch.StartNew

    Try

      Try

        If RunHTMLReport(erMsg) = False Then Return False

      Catch ex As Exception
        ' Exceptions from the HTML build become a False result with the message in erMsg, so the
        ' outer Catch only sees failures raised outside this block.
        erMsg = ex.Message
        Return False
      End Try

      Return True

    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(GetType(RentRollReportCC).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType}), ex)
      Throw
    Finally
      stopWatch.Stop()
      LoggingService.MethodTimeLogger.Log(GetType(RentRollReportCC).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType}), stopWatch.ElapsedMilliseconds, "Shared.Report Execution")
    End Try

  End Function

  ''' <summary>
  ''' Builds the whole page into mHTML. It returns False as soon as any section fails to load or
  ''' render, and in that case mHTML is not assigned.
  ''' </summary>
  Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

    LoggingService.MethodTimeLogger.Enter(GetType(RentRollReportCC).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType}), "Shared.Report Execution", True)

    Dim stopWatch As Stopwatch = Stopwatch.StartNew

    Try


      ' Both branches write the same head and print script. They differ in where the styles come
      ' from and in which table layout RunCostCenterTable writes.
      If mURD IsNot Nothing Then
        Try

          mURD.SortColumns()
          Dim sb As New Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
          sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
          sb.Append("<head><title>")
          sb.Append(ReportTitle)
          sb.Append("</title>")
          ' fPrint hides the elements with ids lPrint and lClose while the browser prints, then
          ' shows them again.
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
          ' The style section comes from the definition and includes the page-break rule when
          ' mPageBreakByCostCenter is set.
          sb.Append(Functions.BuildStyleSection(mURD, True, mPageBreakByCostCenter))
          sb.Append("</head><body>")
          'in a loop iterate each cost center and run the query for each cost center
          For Each cbo As SharedObjects.ComboObj In mARCostCenterCbos
            ' set up new query counterpart
            If Not Me.loadDataForSingleCC(cbo, erMsg) Then Return False
            ' The load must come first because RunCostCenterTable reads mDS, which each load
            ' replaces. Passing True selects the definition-driven layout.
            If Not RunCostCenterTable(sb, cbo, True, erMsg) Then Return False
            ' The break paragraph follows every section, including the last one.
            If mPageBreakByCostCenter Then
              sb.Append("<p class=""break"">&nbsp;</p>")
            End If
          Next
          sb.Append("</body></html>")
          ' Assigned only once all sections have loaded and rendered without failure.
          mHTML = sb.ToString

        Catch ex As Exception
          erMsg = ex.Message
          Return False
        End Try
      Else

        Try

          Dim sb As New Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
          sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
          sb.Append("<head><title>")
          sb.Append(ReportTitle)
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
          sb.Append("</script> ")
          sb.Append("</head><body>")
          ' In this branch the style block is written inside the body, after the head has already
          ' been closed.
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
          sb.Append("table.bodyStyle td.header {")
          sb.Append(vbCrLf)
          sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
          sb.Append("}")
          sb.Append(vbCrLf)
          sb.Append("table.bodyStyle td {")
          sb.Append(vbCrLf)
          sb.Append("font-family:Arial;font-size:8pt;")
          ' mso-number-format:\@ marks cells as text for spreadsheet programs that open the HTML,
          ' so values such as account numbers are not converted to numbers.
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
          ' p.break is defined only when page breaking is on, which is also the only case in which
          ' break paragraphs are written.
          If mPageBreakByCostCenter Then
            sb.Append("p.break { page-break-after: always; }")
            sb.Append(vbCrLf)
          End If
          ' Makes the table header repeat at the top of each printed page.
          sb.Append("@media print {")
          sb.Append("thead {display: table-header-group;}")
          sb.Append("}")
          sb.Append(vbCrLf)
          sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
          sb.Append("</style>")
          sb.Append(vbCrLf)

          For Each comboObj As SharedObjects.ComboObj In mARCostCenterCbos
            ' set up new query counterpart
            If Not Me.loadDataForSingleCC(comboObj, erMsg) Then Return False
            ' Passing False selects the fixed nine-column layout.
            If Not RunCostCenterTable(sb, comboObj, False, erMsg) Then Return False
            If mPageBreakByCostCenter Then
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

      Return True

    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(GetType(RentRollReportCC).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType}), ex)
      Throw
    Finally
      stopWatch.Stop()
      LoggingService.MethodTimeLogger.Log(GetType(RentRollReportCC).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType}), stopWatch.ElapsedMilliseconds, "Shared.Report Execution")
    End Try

  End Function

  'Modified to run rent roll totaling properly.
  Private Function RunCostCenterTable(ByRef HTML As Text.StringBuilder, ByVal cbo As SharedObjects.ComboObj, ByVal urdVersion As Boolean, ByRef erMsg As String) As Boolean
    ' Appends one section's table to HTML from the current mDS. With urdVersion True it uses
    ' mURD's included columns, sort and owner filters, and ends with a totals row and an account
    ' count. Otherwise it writes nine fixed columns for every unit row. Any exception sets erMsg
    ' to the full exception text and returns False, leaving the partial table in HTML.
    Try

      If urdVersion Then
        HTML.Append("<table width = ""100%"" border = ""0"">")
        HTML.Append(vbCrLf)
        HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")
        HTML.Append("<thead>")
        HTML.Append("<tr><td class=""header"" colspan=""")
        ' Each header row spans all visible columns of the definition.
        HTML.Append((mURD.VisibleColumnCount * 1).ToString)
        HTML.Append(""">")
        HTML.Append(ClientName)
        HTML.Append("</td></tr>")
        HTML.Append("<tr><td class=""header"" colspan=""")
        HTML.Append((mURD.VisibleColumnCount * 1).ToString)
        HTML.Append(""">")
        HTML.Append(ReportTitle)
        ' The entry name is HTML-encoded, while ClientName and ReportTitle are appended as they
        ' are.
        HTML.Append(IIf(mPageBreakByCostCenter, " - " & System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(cbo.ToString)), ""))
        HTML.Append("</td></tr>")
        HTML.Append("<tr><td class=""header"" colspan=""")
        HTML.Append((mURD.VisibleColumnCount * 1).ToString)
        HTML.Append(""">")
        HTML.Append(mASOfDate.ToShortDateString)
        HTML.Append("</td></tr>")
        HTML.Append("<tr><td>&nbsp;</td></tr>")
        HTML.Append("<tr>")
        ' Tracks the last non-blank column type, so a blank column takes the CSS class of the
        ' column before it. A leading blank column uses Blank.
        Dim lColumnType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
        For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
          If col.Include Then
            If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
              lColumnType = col.ColumnType
            Else 'populate missing column names
              ' Changes the definition's column in place, so later sections and the body loop also
              ' see the &nbsp; name.
              col.DisplayName = "&nbsp;"
            End If
            HTML.Append("<th class=""")
            HTML.Append(lColumnType.ToString)
            HTML.Append(""" align=""")
            HTML.Append(col.HeaderAlign)
            HTML.Append(""">")
            HTML.Append(col.DisplayName)
            HTML.Append("</th>")
          End If
        Next
        HTML.Append("</tr>")
        HTML.Append("</thead>")

        'added sorting logic
        Dim sSort As String = ""
        Dim lSortByUnitNo As Boolean = False
        Dim lSortByUnitAddress As Boolean = False
        Dim bSortByAcctNum As Boolean = False
        ' Plain columns sort through the DataTable sort expression. Account number, unit address
        ' and unit number leave sSort empty and are ordered afterwards by comparer objects. The
        ' remaining listed types keep the table's order.
        Select Case mURD.SortColumn
          Case UserReportDefinition.ColumnTypes.RentRollAccountNumber
            sSort = "AccountNumber"
            bSortByAcctNum = True
            sSort = ""
          Case UserReportDefinition.ColumnTypes.RentRollBalanceDue
            sSort = "CurrentBalance"
          Case UserReportDefinition.ColumnTypes.RentRollChargesMTD
            sSort = "MTDCharge"
          Case UserReportDefinition.ColumnTypes.RentRollDisplayName
            sSort = "DisplayName"
          Case UserReportDefinition.ColumnTypes.RentRollLeaseEndDate
            sSort = "RentalEndDate"
          Case UserReportDefinition.ColumnTypes.RentRollLeaseStartDate
            sSort = "RentalStartDate"
          Case UserReportDefinition.ColumnTypes.RentRollPaymentsMTD
            sSort = "MTDPayment"
          Case UserReportDefinition.ColumnTypes.RentRollAdjustmentsMTD
            sSort = "MTDAdjustment"
          Case UserReportDefinition.ColumnTypes.RentRollPercentOwnership
            sSort = "Ownership"
          Case UserReportDefinition.ColumnTypes.RentRollSecurityDeposit
            sSort = "SecDepBalance"
          Case UserReportDefinition.ColumnTypes.RentRollSQFT
            sSort = "BillableSQFT"
          Case UserReportDefinition.ColumnTypes.RentRollUnitAddress
            lSortByUnitAddress = True
            sSort = ""
          Case UserReportDefinition.ColumnTypes.RentRollUnitNumber
            lSortByUnitNo = True
            sSort = ""
          Case UserReportDefinition.ColumnTypes.RentRollRecurringCharges
            'sort already handled
          Case UserReportDefinition.ColumnTypes.RentRollLeaseStatus

          Case UserReportDefinition.ColumnTypes.RentRollLastPaymentDate

        End Select

        'append ASC/DESC to sort column based on settings
        If sSort <> "" Then
          If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
            sSort &= " ASC"
          ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
            sSort &= " DESC"
          End If
        End If

        ' An empty filter selects every row, and an empty sort keeps the table's row order.
        Dim drillRows() As DataRow = mDS.Tables("data").Select("", sSort)

        'Provides sorting for special cases using the biz logic object sorter if requested
        'sorts by unit addresses
        If lSortByUnitAddress Then
          ' The unit comparer sorts descending for every sort order other than ASC.
          Array.Sort(drillRows, New DataCore.Units.Sorter(DataCore.Units.Sorter.SortColumns.UnitAddress, IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, DataCore.Units.Sorter.SortDirections.Ascending, DataCore.Units.Sorter.SortDirections.Descending)))
        End If
        'sorts by unit numbers
        If lSortByUnitNo Then
          Array.Sort(drillRows, New DataCore.Units.Sorter(DataCore.Units.Sorter.SortColumns.UnitNumber, IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, DataCore.Units.Sorter.SortDirections.Ascending, DataCore.Units.Sorter.SortDirections.Descending)))
        End If
        'sorts by acct numbers
        If bSortByAcctNum Then
          ' The account-number comparer receives the definition's sort order directly.
          Array.Sort(drillRows, New HomeownerReport.AccountNumSorter(mURD.SortORder))
        End If

        Dim arTotals As New ArrayList
        Dim includeRow As Boolean = True
        ' Running totals per column, indexed by the column's position in URDColumns1, which counts
        ' excluded columns too.
        Dim arIncludedRows As New ArrayList
        lColumnType = UserReportDefinition.ColumnTypes.Blank
        Dim accountCount As Integer = 0
        ' A blank prior-owner field defaults to account number, and that default is written back
        ' into the definition. GetColumnValue receives this field for every cell.
        If mURD.PriorOwnerField = UserReportDefinition.ColumnTypes.Blank Then mURD.PriorOwnerField = UserReportDefinition.ColumnTypes.RentRollAccountNumber
        For Each drow As DataRow In drillRows
          ' Each row starts excluded; only the two checks below can include it.
          includeRow = False
          'Perform Prior Owners Logic
          If Not includeRow Then
            ' A prior owner's row (IsCurrent False) is shown only if prior owners are wanted and
            ' it has a non-zero month-to-date charge, payment or balance. For example, a former
            ' owner with 0 charge, 0 payment and a 25.00 balance is kept, while one with all three
            ' at zero is dropped.
            If mURD.IncludePriorOwners And xNullFunctions.bNull(drow.Item("IsCurrent")) = False Then
              If xNullFunctions.decNull(drow.Item("MTDCharge")) <> 0 _
              Or xNullFunctions.decNull(drow.Item("MTDPayment")) <> 0 _
              Or xNullFunctions.decNull(drow.Item("CurrentBalance")) <> 0 Then
                includeRow = True
              End If
            End If
          End If
          'Perform Current Owners Logic
          If Not includeRow AndAlso (mURD.IncludeCurrentOwners And xNullFunctions.bNull(drow.Item("IsCurrent")) = True) Then
            includeRow = True
          End If

          ' Each unit row appends a full set of zeros, so only the first Count slots, the ones
          ' addressed by IndexOf, ever hold sums.
          For i As Integer = 0 To mURD.URDColumns1.Count - 1
            arIncludedRows.Add(0D)
          Next

          'Add Row Html if all logic checks pass.
          If includeRow Then
            HTML.Append("<tr>")
            ' Counts only the rows actually written; this is the Total Accounts figure.
            accountCount += 1
            lColumnType = UserReportDefinition.ColumnTypes.Blank
            For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
              If col.Include Then
                ' Same inheritance of the previous non-blank column type as in the header row, so
                ' body cells get matching classes.
                If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                  lColumnType = col.ColumnType
                Else
                  lColumnType = lColumnType
                End If
                Dim sTextAlign As String = col.TextAlign
                Dim bIsAmountColumn As Boolean = False
                Dim bIsDateColumn As Boolean = False
                ' Each amount column adds the row's value to that column's total. Payments and
                ' adjustments add absolute values, so payments of -50.00 and -25.00 total 75.00.
                If col.ColumnType = UserReportDefinition.ColumnTypes.RentRollBalanceDue Then
                  sTextAlign = "right"
                  bIsAmountColumn = True
                  arIncludedRows(mURD.URDColumns1.IndexOf(col)) += xNullFunctions.decNull(drow.Item("CurrentBalance"))
                ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollChargesMTD Then
                  sTextAlign = "right"
                  bIsAmountColumn = True
                  arIncludedRows(mURD.URDColumns1.IndexOf(col)) += xNullFunctions.decNull(drow.Item("MTDCharge"))
                ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollPaymentsMTD Then
                  sTextAlign = "right"
                  bIsAmountColumn = True
                  arIncludedRows(mURD.URDColumns1.IndexOf(col)) += Math.Abs(xNullFunctions.decNull(drow.Item("MTDPayment")))
                ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollAdjustmentsMTD Then
                  sTextAlign = "right"
                  bIsAmountColumn = True
                  arIncludedRows(mURD.URDColumns1.IndexOf(col)) += Math.Abs(xNullFunctions.decNull(drow.Item("MTDAdjustment")))
                ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollRecurringCharges Then
                  sTextAlign = "right"
                  bIsAmountColumn = True
                  arIncludedRows(mURD.URDColumns1.IndexOf(col)) += xNullFunctions.decNull(drow.Item("RecAmount"))
                ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollSecurityDeposit Then
                  sTextAlign = "right"
                  bIsAmountColumn = True
                  arIncludedRows(mURD.URDColumns1.IndexOf(col)) += xNullFunctions.decNull(drow.Item("SecDepBalance"))
                ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollLeaseStartDate Then
                  ' Date columns are centred, and their value is wrapped in a centred div.
                  bIsDateColumn = True
                  sTextAlign = "center"
                ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollLeaseEndDate Then
                  sTextAlign = "center"
                  bIsDateColumn = True
                ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollLastPaymentDate Then
                  sTextAlign = "center"
                  bIsDateColumn = True
                End If
                ' Amount cells get the class Amount followed by the column type. Their displayed
                ' text comes from GetColumnValue, while the totals use the raw row values.
                If bIsAmountColumn Then
                  HTML.Append("<td class=""Amount")
                  HTML.Append(lColumnType.ToString)
                  HTML.Append(""" align=""")
                  HTML.Append(sTextAlign)
                  HTML.Append(""">")
                  HTML.Append(col.GetColumnValue(drow, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                  HTML.Append("</td>")
                  HTML.Append(vbCrLf)
                Else
                  If bIsDateColumn Then
                    HTML.Append("<td class=""")
                    HTML.Append(lColumnType.ToString)
                    HTML.Append(""" align=""")
                    HTML.Append(sTextAlign)
                    HTML.Append("""><div style=""text-align: center;"">")
                    HTML.Append(col.GetColumnValue(drow, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                    HTML.Append("</div></td>")
                    HTML.Append(vbCrLf)
                  Else
                    HTML.Append("<td class=""")
                    HTML.Append(lColumnType.ToString)
                    HTML.Append(""" align=""")
                    HTML.Append(sTextAlign)
                    HTML.Append(""">")
                    HTML.Append(col.GetColumnValue(drow, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)
                  End If
                End If
              End If
            Next
            HTML.Append("</tr>")
          End If

        Next
        HTML.Append("<tr>")
        lColumnType = UserReportDefinition.ColumnTypes.Blank
        ' With no units loaded, the list is still empty at this point, so it is filled with zeros
        ' to give 0 totals rather than fail on indexing.
        If arIncludedRows.Count <= 0 Then
          For i As Integer = 0 To mURD.URDColumns1.Count - 1
            arIncludedRows.Add(0D)
          Next
        End If
        ' Totals row: amount-type columns show their formatted sum with class amounttotal plus the
        ' type, and every other included column gets an empty cell with class total plus the type.
        For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
          If col.Include Then
            If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
              lColumnType = col.ColumnType
            Else
              lColumnType = lColumnType
            End If
            Dim sTextAlign As String = col.TextAlign
            Dim strValue As String = "&nbsp;"
            If col.ColumnType = UserReportDefinition.ColumnTypes.RentRollBalanceDue Then
              sTextAlign = "right"
              ' -1 asks FormatCurrency to use the regional default number of decimal places.
              strValue = FormatCurrency(xNullFunctions.decNull(arIncludedRows(mURD.URDColumns1.IndexOf(col))), -1)
            ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollChargesMTD Then
              sTextAlign = "right"
              strValue = FormatCurrency(xNullFunctions.decNull(arIncludedRows(mURD.URDColumns1.IndexOf(col))), -1)
            ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollPaymentsMTD Then
              sTextAlign = "right"
              strValue = FormatCurrency(xNullFunctions.decNull(arIncludedRows(mURD.URDColumns1.IndexOf(col))), -1)
            ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollAdjustmentsMTD Then
              sTextAlign = "right"
              strValue = FormatCurrency(xNullFunctions.decNull(arIncludedRows(mURD.URDColumns1.IndexOf(col))), -1)
            ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollRecurringCharges Then
              sTextAlign = "right"
              strValue = FormatCurrency(xNullFunctions.decNull(arIncludedRows(mURD.URDColumns1.IndexOf(col))), -1)
            ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.RentRollSecurityDeposit Then
              sTextAlign = "right"
              strValue = FormatCurrency(xNullFunctions.decNull(arIncludedRows(mURD.URDColumns1.IndexOf(col))), -1)
            End If
            If strValue <> "&nbsp;" Then
              HTML.Append("<td class=""amounttotal")
              HTML.Append(lColumnType.ToString)
              HTML.Append(""" align=""")
              HTML.Append(sTextAlign)
              HTML.Append(""">")
              HTML.Append(strValue)
              HTML.Append("</td>")
            Else
              HTML.Append("<td class=""total")
              HTML.Append(lColumnType.ToString)
              HTML.Append(""" align=""")
              HTML.Append(sTextAlign)
              HTML.Append(""">")
              HTML.Append(strValue)
              HTML.Append("</td>")
            End If
          End If
        Next
        HTML.Append("</tr>")
        HTML.Append("<tr><td>&nbsp;</td></tr>")
        ' Total Accounts counts rows shown after owner filtering, not rows loaded.
        HTML.Append("<tr><td colspan=""")
        HTML.Append((mURD.VisibleColumnCount * 1).ToString)
        HTML.Append("""><b>Total Accounts: ")
        HTML.Append(accountCount.ToString)
        HTML.Append("</td></tr>")
        HTML.Append("</td></tr></table>")
        HTML.Append("</table>")
        HTML.Append(vbCrLf)

      Else

        HTML.Append("<table width = ""100%"" border = ""0"">")
        HTML.Append(vbCrLf)
        HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

        ' Nine matches the number of fixed header columns written below.
        Dim iColspan As Integer = 9

        HTML.Append("<thead>")
        HTML.Append("<tr><td class=""header"" colspan=""")
        HTML.Append(iColspan.ToString)
        HTML.Append(""">")
        HTML.Append(ReportTitle)
        HTML.Append(IIf(mPageBreakByCostCenter, " - " & System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(cbo.ToString)), ""))
        HTML.Append("</td></tr>")
        HTML.Append("<tr><td class=""header"" colspan=""")
        HTML.Append(iColspan.ToString)
        HTML.Append(""">")
        HTML.Append(ClientName)
        HTML.Append("</td></tr>")
        HTML.Append("<tr><td class=""header"" colspan=""")
        HTML.Append(iColspan.ToString)
        HTML.Append(""">")
        HTML.Append(mASOfDate.ToShortDateString)
        HTML.Append("</td></tr>")
        HTML.Append("<tr><td>&nbsp;</td></tr>")
        HTML.Append("<tr>")
        HTML.Append("<th>Unit #</th>")
        HTML.Append("<th align=""left"">Account #</th>")
        HTML.Append("<th align=""left"">Display Name</th>")
        HTML.Append("<th align=""left"">Unit Address</th>")
        HTML.Append("<th align=""center"">Start Date</th>")
        HTML.Append("<th align=""center"">Expiration</th>")
        HTML.Append("<th align=""right"">Ownership %</th>")
        HTML.Append("<th align=""right"">SQ FT</th>")
        HTML.Append("<th align=""right"">Amount</th>")
        HTML.Append("</tr>")
        HTML.Append("</thead>")

        Dim lDecimalPlaces As Integer = 0
        Try
          ' The ownership column shows as many decimals as the furthest non-zero fraction digit
          ' found in any row: values 12.50 and 3.125 give 1 and 3 places, so 3 is used. Ownership
          ' is read as text, so a value that cannot be cast to a string, or a fraction character
          ' that fails to parse, throws and falls back to 2 places.
          For Each dr As DataRow In mDS.Tables(0).Rows
            'For each digit following the decimal point starting with the 
            'tenths digit, if that digit is not zero set the number of decimal 
            'places displayed.
            Dim strArray() As String = CType(dr.Item("Ownership"), String).Split(".")
            If strArray.Length = 2 Then
              For i As Integer = 0 To strArray(1).Length - 1
                If Integer.Parse(strArray(1).ToCharArray()(i)) <> 0 Then
                  If lDecimalPlaces < i + 1 Then
                    lDecimalPlaces = i + 1
                  End If
                End If
              Next
            End If
          Next
        Catch ex As Exception
          'Default to deciaml places = 2
          lDecimalPlaces = 2
        End Try

        ' Every unit row is written here, with no owner filtering, sorting or totals.
        For Each dr As DataRow In mDS.Tables(0).Rows
          Dim startdate As Date = New Date(2000, 1, 1)
          startdate = AlmeVo.xNullFunctions.dNull(dr.Item("StartDate"))
          Dim EndDate As Date = New Date(2000, 1, 1)

          EndDate = AlmeVo.xNullFunctions.dNull(dr.Item("EndDate"))

          Dim strStartDate As String = ""
          ' Dates on or before 1 January 2000 show as blank cells.
          If startdate > New Date(2000, 1, 1) Then
            strStartDate = startdate.ToShortDateString
          End If

          Dim strEndDate As String = ""
          If EndDate > New Date(2000, 1, 1) Then
            strEndDate = EndDate.ToShortDateString
          End If

          HTML.Append("<tr>")
          HTML.Append("<td>")
          HTML.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(dr.Item("UnitNumber"))))
          HTML.Append("</td>")
          HTML.Append("<td align=""left"">")
          HTML.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(dr.Item("AccountNumber"))))
          HTML.Append("</td>")
          HTML.Append("<td align=""left"">")
          HTML.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(dr.Item("DisplayName"))))
          HTML.Append("</td>")
          HTML.Append("<td align=""left"">")
          HTML.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(dr.Item("Address1"))))
          HTML.Append("</td>")
          HTML.Append("<td align=""center"">")
          HTML.Append(strStartDate)
          HTML.Append("</td>")
          HTML.Append("<td align=""center"">")
          HTML.Append(strEndDate)
          HTML.Append("</td>")
          HTML.Append("<td align=""right"">")
          ' Rounded to the decimal count found in the scan above.
          HTML.Append(Math.Round(xNullFunctions.decNull(dr.Item("Ownership")), lDecimalPlaces))
          HTML.Append("</td>")
          HTML.Append("<td align=""right"">")
          HTML.Append(AlmeVo.xNullFunctions.iNull(dr.Item("BillableSQFT")))
          HTML.Append("</td>")
          HTML.Append("<td align=""right"">")
          ' RecAmount already includes the billing shares added by loadDataForSingleCC.
          HTML.Append(FormatCurrency(xNullFunctions.decNull(dr.Item("RecAmount")), -1))
          HTML.Append("</td>")
          HTML.Append("</tr>")
        Next
        HTML.Append("<tr><td>&nbsp;</td></tr>")
        HTML.Append("</table>")
        HTML.Append("</td></tr>")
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
  ''' Replaces mDS with one section's data and adds each unit's billing-record shares to its
  ''' RecAmount. Returns False with erMsg set by the fill when the fill fails, or with the full
  ''' exception text when anything else throws.
  ''' </summary>
  Private Function loadDataForSingleCC(ByVal cbo As SharedObjects.ComboObj, ByRef erMsg As String) As Boolean
    Try
      mDS = New DataSet
      ' The month-to-date range starts on the first of the report month, so an as-of date on the
      ' 17th gives the 1st of that month.
      Dim dDateFrom As Date = New Date(mASOfDate.Year, mASOfDate.Month, 1, 0, 0, 0)
      Dim sSQL As String = ""
      ' Drops the time of day. Repeating this on later calls changes nothing after the first.
      mASOfDate = New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 0, 0, 0)
      If mWholeClient Then
        ' The same data for all the client's units: the procedure without the cost-centre argument.
        Dim params() As OleDb.OleDbParameter = {New OleDb.OleDbParameter("@ClientID", Me.ClientID), New OleDb.OleDbParameter("@AsOfDate", mASOfDate), New OleDb.OleDbParameter("@DateFrom", dDateFrom)}
        If Not Globals.DT.ExecuteSPFill("LoadRentRollReportData", params, "data", mDS, erMsg) Then Return False
      Else
      ' Per-section load: the arguments are the client, the as-of date, the range start and the
      ' entry's ID.
      sSQL = "EXEC [LoadRentRollReportDataForCC] " & AlmeVo.xNullFunctions.iNull(Me.ClientID) & ", " & AlmeVo.xNullFunctions.dNull(mASOfDate, 1) & "," & AlmeVo.xNullFunctions.dNull(dDateFrom, 1) & "," & cbo.ID

      If Not Globals.DT.SelectFillDataset(sSQL, "data", mDS, erMsg) Then Return False
      End If
      ' For each unit row, every billing row whose ItemID equals the unit's UnitID contributes one
      ' rounded share to the unit's total.
      For Each drow As DataRow In mDS.Tables(0).Rows
        'Cleared out BillingRecord temporary variable for each unit
        Dim decUnitAmount As Decimal = 0
        Dim decBRAmount As Decimal = 0
        Dim dEndDate As New Date(2000, 1, 1)
        Dim decSQftCost As Decimal = 0
        Dim decTotalCost As Decimal = 0

        For Each drBilling As DataRow In mDS.Tables(1).Select("ItemID = " & AlmeVo.xNullFunctions.iNull(drow.Item("UnitID")))
          Dim iCalcType As Integer = AlmeVo.xNullFunctions.iNull(drBilling.Item("CalcType"))
          Dim lBRid As Integer = AlmeVo.xNullFunctions.iNull(drBilling.Item("BillingRecordID"))
          decUnitAmount = AlmeVo.xNullFunctions.decNull(drBilling.Item("Amount"))
          If AlmeVo.xNullFunctions.dNull(drBilling.Item("EndDate")) > dEndDate Then
            dEndDate = AlmeVo.xNullFunctions.dNull(drBilling.Item("EndDate"))
          End If
          If iCalcType = -2 Then
            ' The cost per foot for a square-footage record is looked up once per billing record
            ' and reused from the cache afterwards.
            decSQftCost = Me.GetBillingRecordSQFTObject(lBRid, decUnitAmount).CostPerSQFT
          Else 'not sqft based
          End If
          Dim decSplitAmount As Integer = 0

          decBRAmount = decUnitAmount
          Select Case iCalcType
            Case 0  '0.  Fixed Amount
              'nothing continue
            Case -1  '-1.  Divide Evenly
              ' Divide evenly splits the amount by the number of loaded billing rows that carry
              ' this record ID: 300.00 over 3 rows gives 100.00 each.
              decBRAmount = Math.Round(decUnitAmount / mDS.Tables(1).Select("BillingRecordID = " & AlmeVo.xNullFunctions.iNull(lBRid, 1)).Length, 2)
            Case -2  '-2.  Divide by SQFT 
              ' Cost per foot times the unit's billable footage: 1000.00 over 4000 total feet is
              ' 0.25 per foot, so a 1200-foot unit gets 300.00.
              decBRAmount = Math.Round(CDec(decSQftCost * AlmeVo.xNullFunctions.iNull(drow.Item("BillableSQFT"))), 2)
              decSplitAmount += AlmeVo.xNullFunctions.iNull(drow.Item("BillableSQFT"))
            Case -3  '-3.  Use Amount Field	
              ' The amount is multiplied by the unit's BillingValue: 50.00 with a BillingValue of
              ' 2 gives 100.00.
              decBRAmount = Math.Round(CDec(decUnitAmount * AlmeVo.xNullFunctions.decNull(drow.Item("BillingValue"))), 2)
            Case -4  'Divide By Occupants
              'Not implemented at this time, continue;
            Case > 0  '>0.  Percent (Where value represents percent)
              ' Any positive calc type takes this branch. Ownership is a percentage: 12.5 becomes
              ' 0.125, so an 800.00 record gives 100.00.
              decBRAmount = Math.Round((decUnitAmount * Math.Round(AlmeVo.xNullFunctions.decNull(drow.Item("Ownership")) / 100, 8)), 2)
          End Select
          ' Each share is rounded to cents before it is added to the unit's total.
          decTotalCost += decBRAmount
        Next
        ' Adds to the RecAmount that the load returned rather than replacing it, so a unit with no
        ' billing rows keeps its loaded value.
        drow.Item("RecAmount") += decTotalCost

      Next
    Catch ex As Exception
      erMsg = ex.ToString
      Return False
    End Try
    Return True
  End Function

  ''' <summary>
  ''' Holds the footage result for one billing record: the total footage from GetTotalSQFootage and
  ''' the cost per foot derived from the record's amount.
  ''' </summary>
  Private Class BillingRecordSQFT
    Private mBillingRecordID As Integer = 0
    Private mTotalSQFt As Decimal = 0
    Private mCostPerSQFT As Decimal = 0
    Public Property BillingRecordID() As Integer
      Get
        Return mBillingRecordID
      End Get
      Set(ByVal value As Integer)
        mBillingRecordID = value
      End Set
    End Property
    Public Property TotalSQFT() As Decimal
      Get
        Return mTotalSQFt
      End Get
      Set(ByVal value As Decimal)
        mTotalSQFt = value
      End Set
    End Property
    Public Property CostPerSQFT() As Decimal
      Get
        Return mCostPerSQFT
      End Get
      Set(ByVal value As Decimal)
        mCostPerSQFT = value
      End Set
    End Property
  End Class

  ''' <summary>
  ''' Returns the cached object for brID if there is one. Otherwise it queries the client's total
  ''' footage for that record, divides the given amount by it, and caches the result. The amount
  ''' passed on the first call for a record fixes its cost per foot for the rest of the instance.
  ''' </summary>
  Private Function GetBillingRecordSQFTObject(ByVal brID As Integer, ByVal Amount As Decimal) As BillingRecordSQFT
    If mARSQFTObjects Is Nothing Then mARSQFTObjects = New ArrayList
    For Each brSQFT As BillingRecordSQFT In mARSQFTObjects
      If brSQFT.BillingRecordID = brID Then
        Return brSQFT
      End If
    Next
    Dim sSQLsqft As String = ""
    Dim brSQFTObj As New BillingRecordSQFT
    Dim decTotalSQFt As Decimal = 0
    Dim decCostPerSQFT As Decimal = 0
    sSQLsqft = "EXEC GetTotalSQFootage " & AlmeVo.xNullFunctions.iNull(ClientID, 1) & ", " & AlmeVo.xNullFunctions.iNull(brID, 1)
    ' If the scalar query does not succeed, the cost per foot stays 0, and that 0 is cached as
    ' well.
    If Globals.DT.SelectScalarInteger(sSQLsqft, decTotalSQFt) Then
      'table exists then
      decCostPerSQFT = Amount / decTotalSQFt
    End If
    brSQFTObj.BillingRecordID = brID
    brSQFTObj.CostPerSQFT = decCostPerSQFT
    brSQFTObj.TotalSQFT = decTotalSQFt
    mARSQFTObjects.Add(brSQFTObj)
    Return brSQFTObj
  End Function

End Class
