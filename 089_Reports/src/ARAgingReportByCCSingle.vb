' Builds an HTML aging report of open balances for one client and one cost center as of a chosen
' day. RunReport fills mDS from stored procedures and merges per-range balances into each row of
' the "total" table as current, 30, 60 and 90 day amounts. It also builds one PostingCodeTotals
' per posting code in mPostingCodeObjects, then calls RunHTMLReport. RunHTMLReport reads only that
' merged table and that list, so RunReport must run first, and it stores the page in mHTML. A
' UserReportDefinition, when given, chooses the columns, headings and sort; without one a fixed
' eight-column page sorted by balance is written.
Imports CommonClasses
Imports System.Data.OleDb
Imports CaliberData

''' <summary>
''' Each instance carries one report run. The constructor fixes the client, as-of day, cost center
''' and count display, and RunReport replaces mDS and mPostingCodeObjects. RunHTMLReport rebuilds
''' the grand totals from zero, so running the same instance again recomputes everything instead of
''' adding to the previous run.
''' </summary>
Public Class ARAgingReportByCCSingle
    Inherits ReportBase

    ''' <summary>
    ''' Holds the query results. After RunReport's merge it keeps "total", one row per unit account
    ''' and transaction account with added current, late30, late60 and late90 columns, plus the
    ''' posting code list "PCS" and the posting code summary tables. The per-range detail tables are
    ''' removed once their amounts are copied into "total".
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' The as-of day. RunReport moves it to 23:59:59 of the same day so any range ending on it
    ''' covers the whole day; repeating that step on a later call gives the same value. Headings
    ''' show only its date part.
    ''' </summary>
    Private mASOfDate As DateTime
    ''' <summary>
    ''' Passed to the stored procedures as the prior owner and current owner switches. mIncludePrior
    ''' also decides, during the merge in RunReport, whether rows flagged PriorOwner receive bucket
    ''' amounts. The first constructor sets both to True; the second copies them from the report
    ''' definition.
    ''' </summary>
    Private mIncludePrior As Boolean = True
    Private mIncludeCurrent As Boolean = True
    ''' <summary>
    ''' Grand totals and per-bucket counts. RunHTMLReport sets them back to zero and then adds to
    ''' them.
    ''' </summary>
    Private mTotalCount As Integer = 0
    Private mTotalSum As Decimal = 0
    Private mCurrSum As Decimal = 0
    Private m30Sum1 As Decimal = 0
    Private m60Sum As Decimal = 0
    Private m90Sum As Decimal = 0
    ''' <summary>
    ''' A row adds one to a bucket count only when that bucket's amount on the row is above zero.
    ''' One account can therefore count in several buckets at once, and the bucket counts need not
    ''' add up to mTotalCount.
    ''' </summary>
    Private m30count As Integer = 0
    Private m60count As Integer = 0
    Private m90count As Integer = 0
    Private mCurrcount As Integer = 0
    ''' <summary>
    ''' One PostingCodeTotals per row of the "PCS" table, in that table's row order, each holding
    ''' total, current, 30, 60 and 90 day sums for its posting code. RunReport replaces the list on
    ''' every run; RunHTMLReport reads it for the posting code rows under the totals.
    ''' </summary>
    Private mPostingCodeObjects As ArrayList
    ''' <summary>
    ''' The report definition from the second constructor. When it is Nothing, RunHTMLReport writes
    ''' the fixed layout. When set, it decides which columns appear, their headings and alignment,
    ''' the sort column and order, and whether the posting code summary is shown.
    ''' </summary>
    Private mURD As UserReportDefinition
    ''' <summary>
    ''' When True, both RunReport and RunHTMLReport hand the whole job to the ARAgingReportByCC held
    ''' in mARCC and copy its ReportHTML into mHTML. Both constructors in this class set it to
    ''' False.
    ''' </summary>
    Private mByCostCenter As Boolean = False
    Private mARCC As ARAgingReportByCC
    ''' <summary>
    ''' Chooses the loading path in RunReport. A value of 0 runs a separate query for each aging
    ''' range and merges the results one by one; any other value runs the combined range queries.
    ''' RunReport assigns it just before testing it.
    ''' </summary>
    Private mTestingStyle As Integer = 0
    ''' <summary>
    ''' When True, the bucket counts are written in parentheses after the bucket headings by a
    ''' script at the end of the page. When False, they are written instead as a separate counts row
    ''' under the totals row.
    ''' </summary>
    Private ShowCounts As Boolean
    ''' <summary>
    ''' Sent as the last argument of every SingleCC stored procedure call. Zero makes
    ''' CheckCostCenterName show NONE as the name in the heading.
    ''' </summary>
    Private mCostCenterID As Integer = 0
    Private mCostCenterName As String = ""
    '*************************************************************************
    'Name:   Report Name
    'Desc:   String identifier
    'Rev:    [mm/dd/yyyy] - [name/company]
    '         - [description]
    '*************************************************************************
    Public Overrides ReadOnly Property ReportName() As String
        Get
            ' Fixed name of the report type, separate from ReportTitle, which comes from the
            ' caller and is what the page heading shows.
            ReportName = "AR Aging Report By Single CC"
        End Get
    End Property

    '*************************************************************************
    'Name:   Constructors
    'Desc:   
    'Rev:    [mm/dd/yyyy] - [name/company]
    '         - [description]
    '*************************************************************************
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal iCostCenterID As Integer, ByVal sCostCenterName As String, ByVal bShowCounts As Boolean)
        ' The report type passed to the base selects the single cost center variant; the base
        ' receives the connection parameters as given.
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ARAgingByCCSingle)
        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        ' This overload has no report definition, so both owner groups are included and
        ' RunHTMLReport takes the fixed layout path.
        mIncludePrior = True
        mIncludeCurrent = True
        mASOfDate = dAsOfDate
        mByCostCenter = False
        mCostCenterID = iCostCenterID
        mCostCenterName = sCostCenterName
        ' Must run after both cost center fields are set, because it reads them to replace or look
        ' up the displayed name.
        CheckCostCenterName()
        ShowCounts = bShowCounts
    End Sub
    ''' <summary>
    ''' Same as the first overload, but the owner switches and the column layout come from udr. Its
    ''' properties are read at once, so udr must not be Nothing. In this overload the cost center
    ''' arguments follow bShowCounts, unlike the first.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal udr As UserReportDefinition, ByVal bShowCounts As Boolean, ByVal iCostCenterID As Integer, ByVal sCostCenterName As String)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ARAgingByCCSingle)
        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        mASOfDate = dAsOfDate
        mURD = udr
        mIncludePrior = udr.IncludePriorOwners
        mIncludeCurrent = udr.IncludeCurrentOwners
        mByCostCenter = False
        mCostCenterID = iCostCenterID
        mCostCenterName = sCostCenterName
        CheckCostCenterName()
        ShowCounts = bShowCounts
    End Sub
    Sub CheckCostCenterName()
        ' Cost center 0 is shown as NONE without a lookup. A nonzero ID with an empty name is
        ' resolved through the GetCostCenterName stored procedure; a name the caller supplied is
        ' kept as given.
        If mCostCenterID = 0 Then
            mCostCenterName = "NONE"
        ElseIf mCostCenterName = "" Then
            Dim pColl As New ArrayList
            ' The cost center ID is the only parameter, passed as an input integer named
            ' @CostCenterID.
            pColl.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mCostCenterID,
                                    "@CostCenterID", ParameterDirection.Input, 0))
            Dim aParams As OleDbParameter() = pColl.ToArray(GetType(OleDb.OleDbParameter))
            Dim er As String = ""
            ' mCostCenterName is passed as the argument that receives the scalar result of the
            ' procedure.
            Dim t As Boolean = Globals.DT.ExecuteSPScalarObject("[GetCostCenterName]", aParams, mCostCenterName, er)
        End If
    End Sub
    '*************************************************************************
    'Name:   Run HTML Reports
    'Desc:   rundown reports
    'Rev:    [mm/dd/yyyy] - [name/company]
    '         - [description]
    '*************************************************************************
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' Writes mHTML from the data that RunReport loaded. The sums and counts are instance
        ' fields that this method clears before it adds to them, so each call starts from zero.
        Dim method = System.Reflection.MethodBase.GetCurrentMethod
        ' Logs entry under the report execution category. The Finally block below logs the elapsed
        ' time from the stopwatch even when the method returns early or throws.
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        ' The With block targets the new stopwatch, so .Stop and .ElapsedMilliseconds in Finally
        ' refer to it.
        With System.Diagnostics.Stopwatch.StartNew
            Try

                ' Delegated run: the ARAgingReportByCC built by RunReport produces the page, and
                ' its result and HTML are passed through unchanged.
                If mByCostCenter Then
                    Dim bRetVal = mARCC.RunHTMLReport(erMsg)
                    mHTML = mARCC.ReportHTML
                    Return bRetVal
                Else
                    mTotalCount = 0 : mTotalSum = 0 : mCurrSum = 0 : m30Sum1 = 0 : m60Sum = 0 : m90Sum = 0
                    m30count = 0 : m60count = 0 : m90count = 0 : mCurrcount = 0
                    ' With a report definition, the configurable layout is written and control
                    ' jumps to exit_proc. Without one, control falls through to the fixed layout
                    ' further down.
                    If mURD IsNot Nothing Then
                        Try
                            ' Runs on the shared definition before URDColumns1 is walked for the
                            ' headings, the rows and every totals row, so all of them follow the
                            ' same column order.
                            mURD.SortColumns()
                            Dim sb As New Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                            sb.Append("<head><title>")
                            sb.Append(ReportTitle)
                            sb.Append("</title>")
                            sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                            ' The fPrint script hides the lPrint and lClose elements through
                            ' document.all while the browser prints, then shows them again, so
                            ' those controls do not appear on paper.
                            sb.Append("function fPrint()")
                            sb.Append("{")
                            sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                            sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                            sb.Append(" window.print();")
                            sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                            sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                            sb.Append("}")
                            sb.Append("</script>")
                            sb.Append("</head><body>")
                            ' The style rules come from BuildStyleSection for this definition and
                            ' are written at the start of the body, ahead of the table.
                            sb.Append(BuildStyleSection(mURD, True, 0))


                            ' The outer full-width table wraps one cell holding the report table,
                            ' whose thead carries the heading lines and the column titles.
                            sb.Append("<table width = ""100%"" border = ""0"">")
                            sb.Append(vbNewLine)
                            sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                            sb.Append("<thead>")
                            ' Each heading line spans VisibleColumnCount columns, so it stretches
                            ' across every included column of the data rows.
                            sb.Append("<tr><td class=""header"" colspan=""")
                            sb.Append((mURD.VisibleColumnCount * 1).ToString)
                            sb.Append(""">")
                            sb.Append(ClientName)
                            sb.Append("</td></tr>")
                            sb.Append("<tr><td class=""header"" colspan=""")
                            sb.Append((mURD.VisibleColumnCount * 1).ToString)
                            sb.Append(""">")
                            sb.Append(ReportTitle)
                            sb.Append(": ")
                            ' The cost center name follows the title, for example "Title: NONE"
                            ' when the report runs for cost center 0.
                            sb.Append(mCostCenterName)
                            sb.Append("</td></tr>")
                            sb.Append("<tr><td class=""header"" colspan=""")
                            sb.Append((mURD.VisibleColumnCount * 1).ToString)
                            sb.Append(""">Period Through: ")
                            sb.Append(mASOfDate.ToShortDateString)
                            sb.Append("</td></tr>")
                            sb.Append("<tr><td>&nbsp;</td></tr>")
                            sb.Append("<tr>")
                            Dim lastColumnType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                            ' Blank columns get their DisplayName overwritten with a non-breaking
                            ' space on the shared mURD object, so the change persists for any
                            ' later use of that definition. lastColumnType carries the last non-Blank
                            ' column type, so a Blank spacer takes the CSS class of the group to
                            ' its left.
                            For Each uc As UserReportDefinition.URDCol In mURD.URDColumns1 'used only for heading
                                If uc.Include Then
                                    If uc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                        lastColumnType = uc.ColumnType
                                    Else
                                        uc.DisplayName = "&nbsp;"
                                    End If
                                    Select Case uc.ColumnType
                                        Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                            sb.Append("<th class=""")
                                            sb.Append(lastColumnType.ToString)
                                            sb.Append(""" align=""")
                                            sb.Append(uc.HeaderAlign)
                                            sb.Append(""">")
                                            sb.Append(uc.DisplayName)
                                            ' The empty spans sCur, s30, s60 and s90 are targets
                                            ' for the closing script, which writes the counts into
                                            ' them when ShowCounts is True. With ShowCounts False
                                            ' they stay empty.
                                            sb.Append("<span id=""sCur""></span></th>")
                                        Case UserReportDefinition.ColumnTypes.ARAging30day
                                            sb.Append("<th class=""")
                                            sb.Append(lastColumnType.ToString)
                                            sb.Append(""" align=""")
                                            sb.Append(uc.HeaderAlign)
                                            sb.Append(""">")
                                            sb.Append(uc.DisplayName)
                                            sb.Append("<span id=""s30""></span></th>")
                                        Case UserReportDefinition.ColumnTypes.ARAging60day
                                            sb.Append("<th class=""")
                                            sb.Append(lastColumnType.ToString)
                                            sb.Append(""" align=""")
                                            sb.Append(uc.HeaderAlign)
                                            sb.Append(""">")
                                            sb.Append(uc.DisplayName)
                                            sb.Append("<span id=""s60""></span></th>")
                                        Case UserReportDefinition.ColumnTypes.ARAging90day
                                            sb.Append("<th class=""")
                                            sb.Append(lastColumnType.ToString)
                                            sb.Append(""" align=""")
                                            sb.Append(uc.HeaderAlign)
                                            sb.Append(""">")
                                            sb.Append(uc.DisplayName)
                                            sb.Append("<span id=""s90""></span></th>")
                                        Case Else
                                            sb.Append("<th class=""")
                                            sb.Append(lastColumnType.ToString)
                                            sb.Append(""" align=""")
                                            sb.Append(uc.HeaderAlign)
                                            sb.Append(""">")
                                            sb.Append(uc.DisplayName)
                                            sb.Append("</th>")
                                    End Select
                                End If
                            Next
                            sb.Append("</tr>")
                            sb.Append("</thead>")

                            Dim sSortColumn As String = ""
                            ' These two flags mark sorts that a sort string cannot express; they
                            ' are handled after the Select by the comparer sorts below.
                            Dim bSuppressUnitNumber As Boolean = False
                            Dim bSuppressAddress As Boolean = False
                            ' Maps the definition's sort column type to the matching column name
                            ' in the "total" table. A type with no case here leaves sSortColumn
                            ' empty, and the rows keep the order in which the query returned them.
                            Select Case mURD.SortColumn
                                Case UserReportDefinition.ColumnTypes.ARAging30day
                                    sSortColumn = "late30"
                                Case UserReportDefinition.ColumnTypes.ARAging60day
                                    sSortColumn = "late60"
                                Case UserReportDefinition.ColumnTypes.ARAging90day
                                    sSortColumn = "late90"
                                Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate
                                    sSortColumn = "LastPaymentDate"
                                Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount
                                    sSortColumn = "LastPaymentAmount"
                                Case UserReportDefinition.ColumnTypes.ARAgingAccountNumber
                                    sSortColumn = "AccountNumber"
                                Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                    sSortColumn = "current"
                                Case UserReportDefinition.ColumnTypes.ARAgingDisplayName
                                    sSortColumn = "displayname"
                                Case UserReportDefinition.ColumnTypes.ARAgingLastName1
                                    sSortColumn = "lastname1"
                                Case UserReportDefinition.ColumnTypes.ARAgingFirstName1
                                    sSortColumn = "firstname1"
                                Case UserReportDefinition.ColumnTypes.ARAgingStatus1
                                    sSortColumn = "processname"
                                Case UserReportDefinition.ColumnTypes.ARAgingAlternateStatus
                                    sSortColumn = "alternatestatus"
                                Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                    sSortColumn = "balance"
                                Case UserReportDefinition.ColumnTypes.ARAgingUnitNumber
                                    bSuppressUnitNumber = True
                                    sSortColumn = ""  'this one will be handled with an array sort
                                Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressOriginal
                                    sSortColumn = "address1"
                                Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressStreetNameFirst
                                    sSortColumn = ""  'this one will be handled with an array sort, sorted on address1
                                    bSuppressAddress = True
                                Case UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
                                    sSortColumn = "tacctname"
                                Case UserReportDefinition.ColumnTypes.GroupCode
                                    sSortColumn = "GroupCode"
                                Case UserReportDefinition.ColumnTypes.GroupName
                                    sSortColumn = "GroupName"

                            End Select

                            ' A sort order that is neither ASC nor DESC adds no suffix, and
                            ' DataTable.Select then sorts ascending. For example, ARAging60day
                            ' with DESC gives "late60 DESC".
                            If sSortColumn <> "" Then
                                If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                                    sSortColumn &= " ASC"
                                ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                                    sSortColumn &= " DESC"
                                End If
                            End If

                            ' Default group for the posting code labels. It is kept when no amount
                            ' column is ever rendered, for example when no row has a positive
                            ' balance.
                            Dim LastTitleGroup As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
                            Dim bLastGrpLineDone As Boolean = False
                            ' The empty filter selects every row. The sort string may be empty, in
                            ' which case the array follows the table's own order.
                            Dim aRows() As DataRow = mDS.Tables("total").Select("", sSortColumn)
                            ' Unit number and street-name-first address sorts use comparers
                            ' instead of a sort string. The comparer receives True only when the
                            ' definition's order is ASC.
                            If bSuppressUnitNumber Then
                                Dim us As New Sorters.UnitLotNumberSorter(CBool(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                                Array.Sort(aRows, us)
                            ElseIf bSuppressAddress Then
                                Dim adds As New Sorters.AddressSorter(CBool(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                                Array.Sort(aRows, adds)
                            End If
                            lastColumnType = UserReportDefinition.ColumnTypes.Blank
                            For Each r As DataRow In aRows
                                ' Only rows with a positive balance are written and counted; zero
                                ' and credit balances are left out of the rows and of every total.
                                If AlmeVo.xNullFunctions.decNull(r("balance")) > 0 Then
                                    If r("LastPaymentDate") IsNot DBNull.Value Then
                                        Dim dLastPayment As Date = CDate(AlmeVo.xNullFunctions.dNull(r("LastPaymentDate")))
                                        dLastPayment.ToShortDateString()
                                    End If
                                    ' The sums below read each bucket through decNull, so the
                                    ' bucket totals and mTotalSum come from exactly the rows that
                                    ' are shown.
                                    mTotalCount += 1
                                    'calulate grand and page totals
                                    mTotalSum += AlmeVo.xNullFunctions.decNull(r("balance"))
                                    mCurrSum += AlmeVo.xNullFunctions.decNull(r("current"))
                                    m30Sum1 += AlmeVo.xNullFunctions.decNull(r("late30"))
                                    m60Sum += AlmeVo.xNullFunctions.decNull(r("late60"))
                                    m90Sum += AlmeVo.xNullFunctions.decNull(r("late90"))
                                    'Need to increment counts here
                                    If AlmeVo.xNullFunctions.decNull(r("late30")) > 0 Then m30count += 1
                                    If AlmeVo.xNullFunctions.decNull(r("late60")) > 0 Then m60count += 1
                                    If AlmeVo.xNullFunctions.decNull(r("late90")) > 0 Then m90count += 1
                                    If AlmeVo.xNullFunctions.decNull(r("current")) > 0 Then mCurrcount += 1

                                    ' One table row per account with a positive balance, built
                                    ' from the included columns in URDColumns1 order.
                                    sb.Append("<tr>")
                                    ' lastColumnType is reset on every row so that leading Blank
                                    ' columns get the Blank class, not the last group of the
                                    ' previous row.
                                    lastColumnType = UserReportDefinition.ColumnTypes.Blank
                                    For Each uc As UserReportDefinition.URDCol In mURD.URDColumns1
                                        If uc.Include Then
                                            If uc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then lastColumnType = uc.ColumnType
                                            ' Worked out once, on the first rendered row, at the
                                            ' first included amount column. The result is the type
                                            ' of the nearest earlier included non-Blank entry in
                                            ' URDColumns1.
                                            If Not bLastGrpLineDone AndAlso (uc.ColumnType = UserReportDefinition.ColumnTypes.ARAging30day Or uc.ColumnType = UserReportDefinition.ColumnTypes.ARAging60day Or uc.ColumnType = UserReportDefinition.ColumnTypes.ARAging90day Or uc.ColumnType = UserReportDefinition.ColumnTypes.ARAgingCurrentDue Or uc.ColumnType = UserReportDefinition.ColumnTypes.ARAgingTotalDue) Then
                                                ' An amount column at index 0 has no earlier
                                                ' entries, so the flag stays unset and the lookup is
                                                ' tried again at the next amount column or the next
                                                ' row.
                                                If mURD.URDColumns1.IndexOf(uc) > 0 Then
                                                    ' If every earlier entry is Blank or excluded,
                                                    ' LastTitleGroup is ARAgingTransactionAccount.
                                                    LastTitleGroup = mURD.IncludedTypeBefore(uc)
                                                    bLastGrpLineDone = True
                                                End If
                                            End If

                                            Select Case uc.ColumnType
                                                ' Amount cells get the class "Amount" plus the enum
                                                ' name, for example AmountARAgingTotalDue, instead
                                                ' of the group class used by other cells. The cell
                                                ' text comes from GetColumnValue.
                                                Case UserReportDefinition.ColumnTypes.ARAging30day, UserReportDefinition.ColumnTypes.ARAging60day, UserReportDefinition.ColumnTypes.ARAging90day, UserReportDefinition.ColumnTypes.ARAgingCurrentDue, UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                                    sb.Append("<td class=""Amount")
                                                    sb.Append(uc.ColumnType.ToString)
                                                    sb.Append(""" align=""")
                                                    sb.Append(uc.TextAlign)
                                                    sb.Append(""">")
                                                    sb.Append(uc.GetColumnValue(r, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                                                    sb.Append("</td>")
                                                ' The last payment amount gets the same Amount class
                                                ' treatment, but it is not added to any total.
                                                Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount
                                                    sb.Append("<td class=""Amount")
                                                    sb.Append(uc.ColumnType.ToString)
                                                    sb.Append(""" align=""")
                                                    sb.Append(uc.TextAlign)
                                                    sb.Append(""">")
                                                    sb.Append(uc.GetColumnValue(r, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                                                    sb.Append("</td>")
                                                ' Other cells take the class of the nearest
                                                ' non-Blank column to their left in this row, so a
                                                ' Blank spacer shares the style of its group.
                                                Case Else
                                                    sb.Append("<td class=""")
                                                    sb.Append(lastColumnType.ToString)
                                                    sb.Append(""" align=""")
                                                    sb.Append(uc.TextAlign)
                                                    sb.Append(""">")
                                                    sb.Append(uc.GetColumnValue(r, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                                                    sb.Append("</td>")
                                            End Select
                                        End If
                                    Next
                                    sb.Append("</tr>")
                                End If
                            Next

                            'write last group totals
                            sb.Append("<tr><td>&nbsp;</td></tr>")
                            ' The grand totals row places each bucket sum under its own column;
                            ' every other included column gets an empty cell classed by its own
                            ' type.
                            sb.Append("<tr>")
                            lastColumnType = UserReportDefinition.ColumnTypes.Blank
                            For Each uc As UserReportDefinition.URDCol In mURD.URDColumns1
                                If uc.Include Then
                                    If uc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then lastColumnType = uc.ColumnType
                                    ' Sums are printed with FormatCurrency to two decimals in the
                                    ' current culture's currency form, so a 30 day sum of 1234.5
                                    ' shows as $1,234.50 under a US culture.
                                    Select Case uc.ColumnType
                                        Case UserReportDefinition.ColumnTypes.ARAging30day
                                            sb.Append("<td class=""total" & lastColumnType.ToString & """align=""" & uc.TextAlign & """>" & FormatCurrency(m30Sum1, 2) & "</td>")
                                        Case UserReportDefinition.ColumnTypes.ARAging60day
                                            sb.Append("<td class=""total" & lastColumnType.ToString & """align=""" & uc.TextAlign & """>" & FormatCurrency(m60Sum, 2) & "</td>")
                                        Case UserReportDefinition.ColumnTypes.ARAging90day
                                            sb.Append("<td class=""total" & lastColumnType.ToString & """align=""" & uc.TextAlign & """>" & FormatCurrency(m90Sum, 2) & "</td>")
                                        Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                            sb.Append("<td class=""total" & lastColumnType.ToString & """align=""" & uc.TextAlign & """>" & FormatCurrency(mCurrSum, 2) & "</td>")
                                        Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                            sb.Append("<td class=""total" & lastColumnType.ToString & """ align=""" & uc.TextAlign & """>" & FormatCurrency(mTotalSum, 2) & "</td>")
                                        Case Else
                                            sb.Append("<td class=""total" & uc.ColumnType.ToString & """></td>")
                                    End Select
                                End If
                            Next
                            sb.Append("</tr>")
                            ' With ShowCounts False, the counts sit in their own row under the
                            ' totals. The Total Due column gets a non-breaking space because no
                            ' count is kept for it.
                            If Not ShowCounts Then
                                sb.Append("<tr>")
                                lastColumnType = UserReportDefinition.ColumnTypes.Blank
                                For Each uc As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If uc.Include Then
                                        If uc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then lastColumnType = uc.ColumnType
                                        Select Case uc.ColumnType
                                            Case UserReportDefinition.ColumnTypes.ARAging30day
                                                sb.Append("<td class=""total" & lastColumnType.ToString & """align=""" & uc.TextAlign & """>" & m30count & "</td>")
                                            Case UserReportDefinition.ColumnTypes.ARAging60day
                                                sb.Append("<td class=""total" & lastColumnType.ToString & """align=""" & uc.TextAlign & """>" & m60count & "</td>")
                                            Case UserReportDefinition.ColumnTypes.ARAging90day
                                                sb.Append("<td class=""total" & lastColumnType.ToString & """align=""" & uc.TextAlign & """>" & m90count & "</td>")
                                            Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                                sb.Append("<td class=""total" & lastColumnType.ToString & """align=""" & uc.TextAlign & """>" & mCurrcount & "</td>")
                                            Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                                sb.Append("<td class=""total" & lastColumnType.ToString & """ align=""" & uc.TextAlign & """>&nbsp;</td>")
                                            Case Else
                                                sb.Append("<td class=""total" & uc.ColumnType.ToString & """></td>")
                                        End Select
                                    End If
                                Next
                                sb.Append("</tr>")
                            End If
                            sb.Append("<tr><td>&nbsp;</td></tr>")
                            ' Five running sums across posting codes, indexed 0 = 30 day, 1 = 60
                            ' day, 2 = 90 day, 3 = current and 4 = total. They feed the summary
                            ' total row.
                            Dim aPostingTotals As New ArrayList
                            For j As Integer = 0 To 4 'one for each field we want to total
                                aPostingTotals.Add(0D)
                            Next
                            ' Only posting codes whose TotalSum is above zero get a row. When
                            ' ShowPostingCodeSummary is off, that row is opened and closed with no
                            ' cells, and aPostingTotals stays at zero.
                            For Each PC As PostingCodeTotals In mPostingCodeObjects
                                If PC.TotalSum > 0 Then
                                    sb.Append("<tr>")
                                    If mURD.ShowPostingCodeSummary Then
                                        lastColumnType = UserReportDefinition.ColumnTypes.Blank
                                        For Each uc As UserReportDefinition.URDCol In mURD.URDColumns1
                                            If uc.Include Then
                                                If uc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then lastColumnType = uc.ColumnType
                                                ' Each bucket cell both prints this posting code's
                                                ' amount and adds it into aPostingTotals, so the
                                                ' summary total row equals the sum of the rows shown
                                                ' above it.
                                                Select Case uc.ColumnType
                                                    Case UserReportDefinition.ColumnTypes.ARAging30day
                                                        sb.Append("<td class=""" & lastColumnType.ToString & """" & "align=""" & uc.TextAlign & """>" & FormatCurrency(PC.Total30, 2) & "</td>")
                                                        aPostingTotals(0) += PC.Total30

                                                    Case UserReportDefinition.ColumnTypes.ARAging60day
                                                        sb.Append("<td class=""" & lastColumnType.ToString & """" & "align=""" & uc.TextAlign & """>" & FormatCurrency(PC.Total60, 2) & "</td>")
                                                        aPostingTotals(1) += PC.Total60

                                                    Case UserReportDefinition.ColumnTypes.ARAging90day
                                                        sb.Append("<td class=""" & lastColumnType.ToString & """align=""" & uc.TextAlign & """>" & FormatCurrency(PC.Total90, 2) & "</td>")
                                                        aPostingTotals(2) += PC.Total90

                                                    Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                                        sb.Append("<td class=""" & lastColumnType.ToString & """" & "align=""" & uc.TextAlign & """>" & FormatCurrency(PC.TotalCurrent, 2) & "</td>")
                                                        aPostingTotals(3) += PC.TotalCurrent

                                                    Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                                        sb.Append("<td class=""" & lastColumnType.ToString & """ align=""" & uc.TextAlign & """>" & FormatCurrency(PC.TotalSum, 2) & "</td>")
                                                        aPostingTotals(4) += PC.TotalSum

                                                    ' Reached only for a type that none of the amount
                                                    ' cases above matched. The posting code label
                                                    ' therefore lands in the column whose type is
                                                    ' LastTitleGroup, and the remaining columns stay
                                                    ' empty.
                                                    Case LastTitleGroup
                                                        sb.Append("<td class=""" & uc.ColumnType.ToString & """ align=""" & uc.TextAlign & """>" & PC.PostingCode & "</td>")

                                                    Case Else
                                                        sb.Append("<td class=""" & uc.ColumnType.ToString & """></td>")
                                                End Select
                                            End If
                                        Next
                                    End If
                                    sb.Append("</tr>")
                                End If
                            Next
                            ' Total row for the posting code summary, written only when the
                            ' summary is shown.
                            If mURD.ShowPostingCodeSummary Then
                                sb.Append("<tr>")
                                lastColumnType = UserReportDefinition.ColumnTypes.Blank
                                For Each uc As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If uc.Include Then
                                        If uc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then lastColumnType = uc.ColumnType
                                        Select Case uc.ColumnType
                                            Case UserReportDefinition.ColumnTypes.ARAging30day
                                                sb.Append("<td class=""total" & lastColumnType.ToString & """" & "align=""" & uc.TextAlign & """>" & FormatCurrency(aPostingTotals(0), 2) & "</td>")
                                            Case UserReportDefinition.ColumnTypes.ARAging60day
                                                sb.Append("<td class=""total" & lastColumnType.ToString & """" & "align=""" & uc.TextAlign & """>" & FormatCurrency(aPostingTotals(1), 2) & "</td>")
                                            Case UserReportDefinition.ColumnTypes.ARAging90day
                                                sb.Append("<td class=""total" & lastColumnType.ToString & """" & "align=""" & uc.TextAlign & """>" & FormatCurrency(aPostingTotals(2), 2) & "</td>")
                                            Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                                sb.Append("<td class=""total" & lastColumnType.ToString & """" & "align=""" & uc.TextAlign & """>" & FormatCurrency(aPostingTotals(3), 2) & "</td>")
                                            Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                                sb.Append("<td class=""total" & lastColumnType.ToString & """ align=""" & uc.TextAlign & """>" & FormatCurrency(aPostingTotals(4), 2) & "</td>")
                                            ' Blank columns take the class of the group to their
                                            ' left, as in the data rows.
                                            Case UserReportDefinition.ColumnTypes.Blank
                                                sb.Append("<td class=""" & lastColumnType.ToString & """ align=""" & uc.TextAlign & """>&nbsp;</td>")
                                            Case Else
                                                sb.Append("<td class=""" & uc.ColumnType.ToString & """></td>")
                                        End Select
                                    End If
                                Next
                                sb.Append("</tr>")
                            End If

                            ' Closes the inner report table, its wrapping cell and row, and then
                            ' the outer layout table.
                            sb.Append("</td></tr></table>")
                            sb.Append("</table>")
                            sb.Append(vbNewLine)
                            ' The script follows the table so the spans already exist when it
                            ' runs. It looks each one up by id, skipping any that was not
                            ' written.
                            If ShowCounts Then
                                ' The body is closed before the script, so the script runs after
                                ' every heading span has been parsed.
                                sb.Append("</body>")
                                sb.Append("<script type=""text/javascript"" language=""javascript"">")
                                sb.Append("   if (document.getElementById('sCur')) document.getElementById('sCur').innerText = ' (")
                                sb.Append(mCurrcount)
                                sb.Append(")';")
                                sb.Append("   if (document.getElementById('s30')) document.getElementById('s30').innerText = ' (")
                                sb.Append(m30count)
                                sb.Append(")';")
                                sb.Append("   if (document.getElementById('s60')) document.getElementById('s60').innerText = ' (")
                                sb.Append(m60count)
                                sb.Append(")';")
                                sb.Append("   if (document.getElementById('s90')) document.getElementById('s90').innerText = ' (")
                                sb.Append(m90count)
                                sb.Append(")';")
                                sb.Append("</script>")
                                sb.Append("</html>")
                            Else
                                sb.Append("</body></html>")
                            End If

                            ' The finished page is kept in mHTML; nothing is stored there if an
                            ' exception occurs before this line.
                            mHTML = sb.ToString
                        Catch ex As Exception
                            ' Any exception while building the page becomes the error text and a
                            ' False result, so the outer handler below does not log it as a fault.
                            erMsg = ex.Message
                            Return False
                        End Try
                        ' Skips the fixed layout, which is used only for runs without a report
                        ' definition.
                        GoTo exit_proc
                    End If
                    ' Fixed layout used when no report definition was given: eight columns with
                    ' fixed headings, and rows sorted by balance from largest down.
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
                        sb.Append("</script> </head><body>")
                        ' The style sheet is written inline here rather than built from a
                        ' definition. Its mso-number-format rule tells spreadsheet programs that
                        ' open the HTML to keep cell contents as text.
                        sb.Append("<style type=""text/css"">")
                        sb.Append("table.bodyStyle {")
                        sb.Append(vbNewLine)
                        sb.Append("background-color: white;")
                        sb.Append(vbNewLine)
                        sb.Append("cellpadding:0;cellspacing:0;")
                        sb.Append("}")
                        sb.Append(vbNewLine)
                        sb.Append("table.bodyStyle th {")
                        sb.Append(vbNewLine)
                        sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                        sb.Append("cellpadding:0;cellspacing:0;")
                        sb.Append("border-style:groove;")
                        sb.Append(vbNewLine)
                        sb.Append("border-bottom-width:2px;")
                        sb.Append(vbNewLine)
                        sb.Append("border-top-width:0px;")
                        sb.Append(vbNewLine)
                        sb.Append("border-right-width:0px;")
                        sb.Append(vbNewLine)
                        sb.Append("border-left-width:0px;}")
                        sb.Append(vbNewLine)
                        sb.Append("table.bodyStyle td.header {")
                        sb.Append(vbNewLine)
                        sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                        sb.Append("}")
                        sb.Append(vbNewLine)
                        sb.Append("table.bodyStyle td {")
                        sb.Append(vbNewLine)
                        sb.Append("font-family:Arial;font-size:8pt;")
                        sb.Append("mso-number-format:\@;")
                        sb.Append(vbNewLine)
                        sb.Append("}")
                        sb.Append("table.bodyStyle td.total {")
                        sb.Append(vbNewLine)
                        sb.Append("font-family:Arial;font-size:8pt;")
                        sb.Append("cellpadding:0;")
                        sb.Append("border-style:groove;")
                        sb.Append(vbNewLine)
                        sb.Append("border-bottom-width:0px;")
                        sb.Append(vbNewLine)
                        sb.Append("border-top-width:1px;")
                        sb.Append(vbNewLine)
                        sb.Append("border-right-width:0px;")
                        sb.Append(vbNewLine)
                        sb.Append("border-left-width:0px;}")
                        ' When printed, the thead section repeats at the top of each printed page,
                        ' so the headings show on every sheet.
                        sb.Append("@media print {")
                        sb.Append("thead {display: table-header-group;}")
                        sb.Append("}")
                        sb.Append(vbNewLine)
                        sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                        sb.Append("</style>")
                        sb.Append(vbNewLine)
                        sb.Append("<table width = ""100%"" border = ""0"">")
                        sb.Append(vbNewLine)
                        sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                        sb.Append("<thead>")
                        sb.Append("<tr><td class=""header"" colspan=""9"">")
                        sb.Append(ClientName)
                        sb.Append("</td></tr>")
                        sb.Append("<tr><td class=""header"" colspan=""9"">")
                        sb.Append(ReportTitle)
                        sb.Append("</td></tr>")
                        sb.Append("<tr><td class=""header"" colspan=""9"">Period Through: ")
                        sb.Append(mASOfDate.ToShortDateString)
                        sb.Append("</td></tr>")
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                        sb.Append("<tr>")
                        ' Column order is Unit, Account Number, Account, Total Due, Current, 30,
                        ' 60 and 90. The data, totals and posting code rows below write their
                        ' cells in this same order.
                        sb.Append("<th align=""left"">Unit</th>")
                        sb.Append("<th align=""left"">Account Number</th>")
                        sb.Append("<th align=""left"">Account</th>")
                        sb.Append("<th align=""right"">Total Due</th>")
                        sb.Append("<th align=""right"">Current<span id=""sCur""></span></th>")
                        sb.Append("<th align=""right"">30 Days<span id=""s30""></span></th>")
                        sb.Append("<th align=""right"">60 Days<span id=""s60""></span></th>")
                        sb.Append("<th align=""right"">90 Days<span id=""s90""></span></th>")
                        sb.Append("</tr>")
                        sb.Append("</thead>")
                        ' Counts the rows written in this layout; the count is shown under Total
                        ' Due in the counts row.
                        Dim mPageCount As Integer = 0
                        ' Rows are ordered by balance, highest first, and only positive balances
                        ' are written.
                        For Each r As DataRow In mDS.Tables("total").Select("", "Balance DESC")
                            If AlmeVo.xNullFunctions.decNull(r("balance")) > 0 Then
                                'calulate grand and page totals
                                mTotalCount += 1
                                mPageCount += 1
                                mTotalSum += AlmeVo.xNullFunctions.decNull(r("balance"))
                                mCurrSum += AlmeVo.xNullFunctions.decNull(r("current"))
                                m30Sum1 += AlmeVo.xNullFunctions.decNull(r("late30"))
                                m60Sum += AlmeVo.xNullFunctions.decNull(r("late60"))
                                m90Sum += AlmeVo.xNullFunctions.decNull(r("late90"))
                                'Need to increment counts here
                                If AlmeVo.xNullFunctions.decNull(r("late30")) > 0 Then m30count += 1
                                If AlmeVo.xNullFunctions.decNull(r("late60")) > 0 Then m60count += 1
                                If AlmeVo.xNullFunctions.decNull(r("late90")) > 0 Then m90count += 1
                                If AlmeVo.xNullFunctions.decNull(r("current")) > 0 Then mCurrcount += 1
                                sb.Append("<tr>")
                                Dim UnitNumField As String = ""
                                ' The unit column falls back to LotNumber when UnitNumber is
                                ' empty, and a value of "0" is shown blank. For example,
                                ' UnitNumber "" with LotNumber "0" gives an empty cell, while
                                ' UnitNumber "" with LotNumber "12" gives 12.
                                If AlmeVo.xNullFunctions.sNull(r("UnitNumber")) = "" Then
                                    UnitNumField = AlmeVo.xNullFunctions.sNull(r("LotNumber"))
                                Else
                                    UnitNumField = AlmeVo.xNullFunctions.sNull(r("UnitNumber"))
                                End If
                                If UnitNumField = "0" Then UnitNumField = ""
                                sb.Append("<td>")
                                sb.Append(UnitNumField)
                                sb.Append("</td>")
                                Dim AccNum As String = ""
                                AccNum = AlmeVo.xNullFunctions.sNull(r("AccountNumber"))
                                ' Rows flagged PriorOwner get " * " before the account number so
                                ' prior owner accounts stand out. A result without a PriorOwner
                                ' column shows plain numbers.
                                If r.Table.Columns.Contains("PriorOwner") Then
                                    If AlmeVo.xNullFunctions.bNull(r("PriorOwner")) = True Then
                                        AccNum = " * " & AlmeVo.xNullFunctions.sNull(r("AccountNumber"))
                                    End If
                                End If
                                sb.Append("<td>")
                                sb.Append(AccNum)
                                sb.Append("</td>")
                                sb.Append("<td align=""left"">")
                                sb.Append(AlmeVo.xNullFunctions.sNull(r("TAcctName")))
                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(IIf(AlmeVo.xNullFunctions.decNull(r("balance")) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(r("balance")), 2), ""))
                                sb.Append("</td>")

                                sb.Append("<td align=""right"">")
                                ' Each bucket cell is left empty, rather than showing zero, when
                                ' its amount is not above zero.
                                sb.Append(IIf(AlmeVo.xNullFunctions.decNull(r("current")) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(r("current")), 2), ""))
                                sb.Append("</td>")

                                sb.Append("<td align=""right"">")
                                sb.Append(IIf(AlmeVo.xNullFunctions.decNull(r("late30")) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(r("late30")), 2), ""))
                                sb.Append("</td>")


                                sb.Append("<td align=""right"">")
                                sb.Append(IIf(AlmeVo.xNullFunctions.decNull(r("late60")) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(r("late60")), 2), ""))
                                sb.Append("</td>")

                                sb.Append("<td align=""right"">")
                                sb.Append(IIf(AlmeVo.xNullFunctions.decNull(r("late90")) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(r("late90")), 2), ""))
                                sb.Append("</td>")
                                sb.Append("</tr>")

                            End If
                        Next
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                        sb.Append("<tr>")
                        ' The label spans the first three columns, so each sum lines up under
                        ' Total Due, Current, 30, 60 and 90.
                        sb.Append("<td colspan=""3"" align=""right""><b>Totals:</b></td>")
                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(FormatCurrency(mTotalSum, 2))
                        sb.Append("</td>")


                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(FormatCurrency(mCurrSum, 2))
                        sb.Append("</td>")

                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(FormatCurrency(m30Sum1, 2))
                        sb.Append("</td>")

                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(FormatCurrency(m60Sum, 2))
                        sb.Append("</td>")

                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(FormatCurrency(m90Sum, 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")

                        ' With ShowCounts False, the counts row shows mPageCount under Total Due
                        ' and the per-bucket counts under their buckets.
                        If Not ShowCounts Then
                            sb.Append("<tr>")
                            sb.Append("<td colspan=""3"" align=""right""><b>Counts:</b></td>")
                            sb.Append("<td class=""total"" align=""right"">")
                            sb.Append(mPageCount)
                            sb.Append("</td>")


                            sb.Append("<td class=""total"" align=""right"">")
                            sb.Append(mCurrcount)
                            sb.Append("</td>")

                            sb.Append("<td class=""total"" align=""right"">")
                            sb.Append(m30count)
                            sb.Append("</td>")

                            sb.Append("<td class=""total"" align=""right"">")
                            sb.Append(m60count)
                            sb.Append("</td>")

                            sb.Append("<td class=""total"" align=""right"">")
                            sb.Append(m90count)
                            sb.Append("</td>")
                            sb.Append("</tr>")
                        End If
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                        Dim aPostingTotals As New ArrayList
                        For j As Integer = 0 To 4 'one for each field we want to total
                            aPostingTotals.Add(0D)
                        Next
                        For Each PC As PostingCodeTotals In mPostingCodeObjects
                            ' The decimal converts to Boolean, so any nonzero TotalSum, negative
                            ' as well as positive, gets a row here.
                            If PC.TotalSum Then
                                sb.Append("<tr>")
                                ' The running sums are added before the cells are written, using
                                ' the same index meaning as in the configurable layout: 0 = 30
                                ' day, 1 = 60 day, 2 = 90 day, 3 = current and 4 = total.
                                aPostingTotals(0) += PC.Total30
                                aPostingTotals(1) += PC.Total60
                                aPostingTotals(2) += PC.Total90
                                aPostingTotals(3) += PC.TotalCurrent
                                aPostingTotals(4) += PC.TotalSum
                                sb.Append("<td colspan=""3"" align=""right""><b>")
                                sb.Append(PC.PostingCode)
                                sb.Append(":</b></td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(PC.TotalSum, 2))
                                sb.Append("</td>")

                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(PC.TotalCurrent, 2))
                                sb.Append("</td>")

                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(PC.Total30, 2))
                                sb.Append("</td>")

                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(PC.Total60, 2))
                                sb.Append("</td>")

                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(PC.Total90, 2))
                                sb.Append("</td>")
                                sb.Append("</tr>")
                            End If
                        Next
                        ' The closing posting code total row prints indexes 4, 3, 0, 1 and 2 so
                        ' the sums line up under Total Due, Current, 30, 60 and 90.
                        sb.Append("<tr>")
                        sb.Append("<td class=""total"" colspan=""3"" align=""right""><b></b></td>")
                        sb.Append("<td align=""right"" class=""total"">")
                        sb.Append(FormatCurrency(aPostingTotals(4), 2))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"" class=""total"">")
                        sb.Append(FormatCurrency(aPostingTotals(3), 2))
                        sb.Append("</td>")

                        sb.Append("<td align=""right"" class=""total"">")
                        sb.Append(FormatCurrency(aPostingTotals(0), 2))
                        sb.Append("</td>")

                        sb.Append("<td align=""right"" class=""total"">")
                        sb.Append(FormatCurrency(aPostingTotals(1), 2))
                        sb.Append("</td>")

                        sb.Append("<td align=""right"" class=""total"">")
                        sb.Append(FormatCurrency(aPostingTotals(2), 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")

                        sb.Append("</td></tr></table>")
                        sb.Append("</table>")
                        sb.Append(vbNewLine)
                        ' This script refers to the spans by their bare id names; the fixed
                        ' heading always writes all four spans.
                        If ShowCounts Then
                            sb.Append("</body>")
                            sb.Append("<script type=""text/javascript"" language=""javascript"">")
                            sb.Append("   sCur.innerText = ' (")
                            sb.Append(mCurrcount)
                            sb.Append(")';")
                            sb.Append("   s30.innerText = ' (")
                            sb.Append(m30count)
                            sb.Append(")';")
                            sb.Append("   s60.innerText = ' (")
                            sb.Append(m60count)
                            sb.Append(")';")
                            sb.Append("   s90.innerText = ' (")
                            sb.Append(m90count)
                            sb.Append(")';")
                            sb.Append("</script>")
                            sb.Append("</html>")
                        Else
                            sb.Append("</body></html>")
                        End If

                        mHTML = sb.ToString
                    Catch ex As Exception
                        erMsg = ex.Message
                        Return False
                    End Try
' Both layouts arrive here when they finish without an exception, and both report success.
exit_proc:
                    Return True
                End If
            Catch ex As Exception
                ' Exceptions reaching here are logged as faults and rethrown. The inner handlers
                ' already turn most failures into a False result with erMsg set.
                LoggingService.MethodTimeLogger.Fault(method, ex)
                Throw
            Finally
                ' Runs on every exit, including early Return statements, so each call logs its
                ' elapsed time exactly once.
                .Stop()
                LoggingService.MethodTimeLogger.Log(method, .ElapsedMilliseconds, "Shared.Report Execution")
            End Try
        End With
    End Function
    '*************************************************************************
    'Name:   Run criteria reports
    'Desc:   
    'Rev:    [mm/dd/yyyy] - [name/company]
    '         - [description]
    '*************************************************************************

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Dim method = System.Reflection.MethodBase.GetCurrentMethod
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        With System.Diagnostics.Stopwatch.StartNew
            Try
                Dim er As String = ""
                mTestingStyle = 1
                ' With mTestingStyle 0, each aging range is fetched by its own query and merged in
                ' its own pass; the Else branch fetches all ranges in one combined call.
                If mTestingStyle = 0 Then
                    'load the data and totals data
                    Try
                        Dim bLatesOnly As Boolean = False
                        ' Delegation for the multi cost center report. A new ARAgingReportByCC is
                        ' built on the current global connection, with or without the report
                        ' definition, and its RunReport produces the page that is copied into
                        ' mHTML.
                        If mByCostCenter Then
                            If mURD Is Nothing Then
                                mARCC = New ARAgingReportByCC(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), ClientID, ReportTitle, ClientName, mASOfDate, ShowCounts)
                            Else
                                mARCC = New ARAgingReportByCC(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), ClientID, ReportTitle, ClientName, mASOfDate, mURD, ShowCounts)
                            End If
                            Dim bRetVal = mARCC.RunReport(erMsg)
                            mHTML = mARCC.ReportHTML
                            Return bRetVal
                        End If
                        ' bLatesOnly becomes True when any column in the definition, included or
                        ' not, is the last payment amount or last payment date. It is then passed
                        ' to the balance queries.
                        If mURD IsNot Nothing Then
                            For Each uc As UserReportDefinition.URDCol In mURD.URDColumns1
                                If uc.ColumnType = UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount Or uc.ColumnType = UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate Then
                                    bLatesOnly = True
                                    Exit For
                                End If
                            Next
                        End If

                        ' Pushes the as-of time to the last second of the day so that every range
                        ' ending on it covers the whole day.
                        mASOfDate = New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59) 'last second of day
                        mDS = New DataSet
                        'go get the data
                        er = "EXEC [GetLateClientOpenBalancesByTAcctSingleCC] " & AlmeVo.xNullFunctions.iNull(ClientID) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1) & "," & AlmeVo.xNullFunctions.bNull(mIncludeCurrent, 1) & "," & AlmeVo.xNullFunctions.dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1) & ", " & AlmeVo.xNullFunctions.bNull(bLatesOnly, 1) & "," & mCostCenterID
                        If Not Globals.DT.SelectFill(er, "total", mDS, erMsg) Then
                            Return False
                        End If

                        ' Loads posting code totals for the same client, owners, day and cost
                        ' center into "PCtotal"; bLatesOnly is not passed to this call.
                        er = "EXEC [GetLateClientOpenBalancesPCSummarySingleCC] " & AlmeVo.xNullFunctions.iNull(ClientID) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1) & "," & AlmeVo.xNullFunctions.bNull(mIncludeCurrent, 1) & "," & AlmeVo.xNullFunctions.dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1) & "," & mCostCenterID
                        If Not Globals.DT.SelectFill(er, "PCtotal", mDS, erMsg) Then
                            Return False
                        End If

                        ' 90 day range: from a fixed start in the year 1800 up to 23:59:59 of the
                        ' day 90 days before the as-of day, so it takes every older balance.
                        Dim oleStartDateLate90 As New DateTime(1800, 1, 1)
                        Dim oleEndDateLate90 As DateTime = mASOfDate.AddDays(-90)
                        oleEndDateLate90 = New Date(oleEndDateLate90.Year, oleEndDateLate90.Month, oleEndDateLate90.Day, 23, 59, 59)
                        ' The range queries receive the range, the as-of time, bLatesOnly and the
                        ' cost center; the posting code versions receive the owner switches in
                        ' place of bLatesOnly.
                        er = "EXEC [GetLateClientOpenBalancesByRangeTAcctSingleCC] " & AlmeVo.xNullFunctions.iNull(ClientID) & "," & AlmeVo.xNullFunctions.dNull(oleStartDateLate90, 1) & "," & AlmeVo.xNullFunctions.dNull(oleEndDateLate90, 1) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1) & "," & AlmeVo.xNullFunctions.bNull(bLatesOnly, 1) & "," & mCostCenterID
                        If Not Globals.DT.SelectFill(er, "late90", mDS, erMsg) Then
                            Return False
                        End If

                        er = "EXEC [GetLateClientOpenBalancesByRangePCSummarySingleCC] " & AlmeVo.xNullFunctions.iNull(ClientID) & "," & AlmeVo.xNullFunctions.dNull(oleStartDateLate90, 1) & "," & AlmeVo.xNullFunctions.dNull(oleEndDateLate90, 1) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1) & "," & AlmeVo.xNullFunctions.bNull(mIncludeCurrent, 1) & "," & mCostCenterID
                        If Not Globals.DT.SelectFill(er, "PClate90", mDS, erMsg) Then
                            Return False
                        End If


                        ' The start variable is reused for each later range. Where D is the as-of
                        ' day, the 60 day range runs from the start of D-89 to the end of D-60.
                        ' That is 30 whole days, meeting the 90 day range without overlap.
                        oleStartDateLate90 = mASOfDate.AddDays(-89)
                        oleStartDateLate90 = New Date(oleStartDateLate90.Year, oleStartDateLate90.Month, oleStartDateLate90.Day, 0, 0, 0)
                        oleEndDateLate90 = mASOfDate.AddDays(-60)
                        oleEndDateLate90 = New Date(oleEndDateLate90.Year, oleEndDateLate90.Month, oleEndDateLate90.Day, 23, 59, 59)
                        er = "EXEC  [GetLateClientOpenBalancesByRangeTAcctSingleCC] " & AlmeVo.xNullFunctions.iNull(ClientID) & "," & AlmeVo.xNullFunctions.dNull(oleStartDateLate90, 1) & "," & AlmeVo.xNullFunctions.dNull(oleEndDateLate90, 1) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1) & "," & AlmeVo.xNullFunctions.bNull(bLatesOnly, 1) & "," & mCostCenterID
                        If Not Globals.DT.SelectFill(er, "late60", mDS, erMsg) Then
                            Return False
                        End If

                        er = "EXEC [GetLateClientOpenBalancesByRangePCSummarySingleCC] " & AlmeVo.xNullFunctions.iNull(ClientID) & "," & AlmeVo.xNullFunctions.dNull(oleStartDateLate90, 1) & "," & AlmeVo.xNullFunctions.dNull(oleEndDateLate90, 1) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1) & "," & AlmeVo.xNullFunctions.bNull(mIncludeCurrent, 1) & "," & mCostCenterID
                        If Not Globals.DT.SelectFill(er, "PClate60", mDS, erMsg) Then
                            Return False
                        End If

                        ' 30 day range: from the start of D-59 to the end of D-30, again 30 whole
                        ' days following the 60 day range.
                        oleStartDateLate90 = mASOfDate.AddDays(-59)
                        oleStartDateLate90 = New Date(oleStartDateLate90.Year, oleStartDateLate90.Month, oleStartDateLate90.Day, 0, 0, 0)
                        oleEndDateLate90 = mASOfDate.AddDays(-30)
                        oleEndDateLate90 = New Date(oleEndDateLate90.Year, oleEndDateLate90.Month, oleEndDateLate90.Day, 23, 59, 59)
                        er = "EXEC  [GetLateClientOpenBalancesByRangeTAcctSingleCC] " & AlmeVo.xNullFunctions.iNull(ClientID) & "," & AlmeVo.xNullFunctions.dNull(oleStartDateLate90, 1) & "," & AlmeVo.xNullFunctions.dNull(oleEndDateLate90, 1) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1) & "," & AlmeVo.xNullFunctions.bNull(bLatesOnly, 1) & "," & mCostCenterID
                        If Not Globals.DT.SelectFill(er, "late30", mDS, erMsg) Then
                            Return False
                        End If

                        er = "EXEC [GetLateClientOpenBalancesByRangePCSummarySingleCC] " & AlmeVo.xNullFunctions.iNull(ClientID) & "," & AlmeVo.xNullFunctions.dNull(oleStartDateLate90, 1) & "," & AlmeVo.xNullFunctions.dNull(oleEndDateLate90, 1) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1) & "," & AlmeVo.xNullFunctions.bNull(mIncludeCurrent, 1) & "," & mCostCenterID
                        If Not Globals.DT.SelectFill(er, "PClate30", mDS, erMsg) Then
                            Return False
                        End If

                        ' Current range: from the start of D-29 to the end of D itself, the last
                        ' 30 days up to and including the as-of day.
                        oleStartDateLate90 = mASOfDate.AddDays(-29)
                        oleStartDateLate90 = New Date(oleStartDateLate90.Year, oleStartDateLate90.Month, oleStartDateLate90.Day, 0, 0, 0)
                        oleEndDateLate90 = mASOfDate
                        oleEndDateLate90 = New Date(oleEndDateLate90.Year, oleEndDateLate90.Month, oleEndDateLate90.Day, 23, 59, 59)
                        er = "EXEC  [GetLateClientOpenBalancesByRangeTAcctSingleCC] " & AlmeVo.xNullFunctions.iNull(ClientID) & "," & AlmeVo.xNullFunctions.dNull(oleStartDateLate90, 1) & "," & AlmeVo.xNullFunctions.dNull(oleEndDateLate90, 1) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1) & "," & AlmeVo.xNullFunctions.bNull(bLatesOnly, 1) & "," & mCostCenterID
                        If Not Globals.DT.SelectFill(er, "current", mDS, erMsg) Then
                            Return False
                        End If

                        er = "EXEC [GetLateClientOpenBalancesByRangePCSummarySingleCC] " & AlmeVo.xNullFunctions.iNull(ClientID) & "," & AlmeVo.xNullFunctions.dNull(oleStartDateLate90, 1) & "," & AlmeVo.xNullFunctions.dNull(oleEndDateLate90, 1) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1) & "," & AlmeVo.xNullFunctions.bNull(mIncludeCurrent, 1) & "," & mCostCenterID
                        If Not Globals.DT.SelectFill(er, "PCcurrent", mDS, erMsg) Then
                            Return False
                        End If

                        ' Loads the posting code list for the client. Its rows decide which
                        ' PostingCodeTotals are built and in what order.
                        er = "EXEC [LoadReportingPostingCodes] " & AlmeVo.xNullFunctions.iNull(ClientID, 1)
                        If Not Globals.DT.SelectFill(er, "PCS", mDS, erMsg) Then
                            Return False
                        End If

                        'merge late data with total
                        mDS.Tables("total").Columns.Add("current", GetType(Decimal))
                        mDS.Tables("total").Columns.Add("late30", GetType(Decimal))
                        mDS.Tables("total").Columns.Add("late60", GetType(Decimal))
                        mDS.Tables("total").Columns.Add("late90", GetType(Decimal))
                        For Each r As DataRow In mDS.Tables("total").Rows
                            Dim bIsPriorOwner As Boolean = False
                            ' A result without a PriorOwner column treats every row as a current
                            ' owner row.
                            If r.Table.Columns.Contains("PriorOwner") Then
                                bIsPriorOwner = AlmeVo.xNullFunctions.bNull(r.Item("PriorOwner"))
                            End If
                            'we either want both owners, onlyprior owners (the rows that have it), or onlyt the regular owners
                            If (bIsPriorOwner And mIncludePrior) Or Not bIsPriorOwner Then
                                ' Matches range rows on both UnitAccountID and TAcctID, so an
                                ' account with balances on several transaction accounts gets
                                ' separate figures for each.
                                Dim aLates() As DataRow = mDS.Tables("late90").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(r("UnitAccountID"), 1) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(r("TAcctID")))
                                For Each rLate As DataRow In aLates
                                    ' Only positive range balances are added; credits are ignored,
                                    ' so the four buckets of a row need not sum to its balance. A
                                    ' null bucket is set to 0 before its first addition so the sum
                                    ' starts from zero.
                                    If AlmeVo.xNullFunctions.decNull(rLate("Balance")) > 0 Then
                                        If r("late90") Is DBNull.Value Then r("late90") = 0
                                        r("late90") += rLate("Balance")
                                    End If
                                Next
                                Dim aLates60() As DataRow = mDS.Tables("late60").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(r("UnitAccountID"), 1) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(r("TAcctID")))
                                For Each rLate As DataRow In aLates60
                                    If AlmeVo.xNullFunctions.decNull(rLate("Balance")) > 0 Then
                                        If r("late60") Is DBNull.Value Then r("late60") = 0
                                        r("late60") += rLate("Balance")
                                    End If
                                Next
                                Dim aLates30() As DataRow = mDS.Tables("late30").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(r("UnitAccountID"), 1) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(r("TAcctID")))
                                For Each rLate As DataRow In aLates30
                                    If AlmeVo.xNullFunctions.decNull(rLate("Balance")) > 0 Then
                                        If r("late30") Is DBNull.Value Then r("late30") = 0
                                        r("late30") += rLate("Balance")
                                    End If
                                Next
                                Dim aCurrent() As DataRow = mDS.Tables("current").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(r("UnitAccountID"), 1) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(r("TAcctID")))
                                For Each rLate As DataRow In aCurrent
                                    If AlmeVo.xNullFunctions.decNull(rLate("Balance")) > 0 Then
                                        If r("current") Is DBNull.Value Then r("current") = 0
                                        r("current") += rLate("Balance")
                                    End If
                                Next

                            End If
                        Next
                        ' The per-range tables are not needed once their amounts are on "total";
                        ' RunHTMLReport reads only "total" and mPostingCodeObjects.
                        mDS.Tables.Remove("current")
                        mDS.Tables.Remove("late30")
                        mDS.Tables.Remove("late60")
                        mDS.Tables.Remove("late90")
                        mPostingCodeObjects = New ArrayList
                        ' The Used column marks each summary row that was matched to a posting
                        ' code from "PCS". Rows left with Used null belong to codes that are not
                        ' in that list.
                        mDS.Tables("PCtotal").Columns.Add("Used", GetType(String))
                        mDS.Tables("PCLate90").Columns.Add("Used", GetType(String))
                        mDS.Tables("PCLate60").Columns.Add("Used", GetType(String))
                        mDS.Tables("PCLate30").Columns.Add("Used", GetType(String))
                        mDS.Tables("PCcurrent").Columns.Add("Used", GetType(String))
                        For Each dr As DataRow In mDS.Tables("PCS").Rows
                            Dim PCT As New PostingCodeTotals
                            PCT.PostingCode = AlmeVo.xNullFunctions.sNull(dr("PostingCode"))
                            PCT.PostingCodeID = AlmeVo.xNullFunctions.iNull(dr("PostingCodeID"))
                            mPostingCodeObjects.Add(PCT)
                            ' Each summary row with this posting code adds its Balance to the
                            ' matching total of the PostingCodeTotals object. For example, two
                            ' PCtotal rows of 100 and 50 give a TotalSum of 150.
                            For Each r As DataRow In mDS.Tables("PCtotal").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(PCT.PostingCodeID, 1))
                                PCT.TotalSum += AlmeVo.xNullFunctions.decNull(r("Balance"))
                                r("Used") = "X"
                            Next
                            For Each r As DataRow In mDS.Tables("PCLate90").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(PCT.PostingCodeID, 1))
                                PCT.Total90 += AlmeVo.xNullFunctions.decNull(r("Balance"))
                                r("Used") = "X"
                            Next
                            For Each r As DataRow In mDS.Tables("PCLate60").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(PCT.PostingCodeID, 1))
                                PCT.Total60 += AlmeVo.xNullFunctions.decNull(r("Balance"))
                                r("Used") = "X"
                            Next
                            For Each r As DataRow In mDS.Tables("PCLate30").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(PCT.PostingCodeID, 1))
                                PCT.Total30 += AlmeVo.xNullFunctions.decNull(r("Balance"))
                                r("Used") = "X"
                            Next
                            For Each r As DataRow In mDS.Tables("PCcurrent").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(PCT.PostingCodeID, 1))
                                PCT.TotalCurrent += AlmeVo.xNullFunctions.decNull(r("Balance"))
                                r("Used") = "X"
                            Next
                        Next
                        Dim x1 As Integer = mDS.Tables("PCtotal").Select("Used IS NULL").Length
                        Dim x2 As Integer = mDS.Tables("PCLate90").Select("Used IS NULL").Length
                        Dim x3 As Integer = mDS.Tables("PCLate60").Select("Used IS NULL").Length
                        Dim x4 As Integer = mDS.Tables("PCLate30").Select("Used IS NULL").Length
                        Dim x5 As Integer = mDS.Tables("PCcurrent").Select("Used IS NULL").Length
                        ' Builds the page from the merged data; a False result and erMsg pass
                        ' straight back to the caller.
                        If Not RunHTMLReport(erMsg) Then Return False
                    Catch ex As Exception
                        ' Any failure while loading or merging becomes the error text and a False
                        ' result.
                        erMsg = ex.Message
                        Return False
                    End Try
                    Return True
                Else    'new one test behaving like global rev report
                    Try
                        ' Combined path: the four aging ranges are computed first and sent in one
                        ' call, which returns all four bucket amounts side by side for each
                        ' account.
                        Dim bLatesOnly As Boolean = False
                        If mByCostCenter Then
                            If mURD Is Nothing Then
                                mARCC = New ARAgingReportByCC(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), ClientID, ReportTitle, ClientName, mASOfDate, ShowCounts)
                            Else
                                mARCC = New ARAgingReportByCC(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), ClientID, ReportTitle, ClientName, mASOfDate, mURD, ShowCounts)
                            End If
                            Dim bRetVal = mARCC.RunReport(erMsg)
                            mHTML = mARCC.ReportHTML
                            Return bRetVal
                        End If
                        If mURD IsNot Nothing Then
                            For Each uc As UserReportDefinition.URDCol In mURD.URDColumns1
                                If uc.ColumnType = UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount Or uc.ColumnType = UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate Then
                                    bLatesOnly = True
                                    Exit For
                                End If
                            Next
                        End If
                        mASOfDate = New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59) 'last second of day
                        mDS = New DataSet
                        'go get the data
                        er = "EXEC [GetLateClientOpenBalancesByTAcctSingleCC] " & AlmeVo.xNullFunctions.iNull(ClientID) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1) & "," & AlmeVo.xNullFunctions.bNull(mIncludeCurrent, 1) & "," & AlmeVo.xNullFunctions.dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1) & ", " & AlmeVo.xNullFunctions.bNull(bLatesOnly, 1) & "," & mCostCenterID
                        If Not Globals.DT.SelectFill(er, "total", mDS, erMsg) Then
                            Return False
                        End If

                        er = "EXEC [GetLateClientOpenBalancesPCSummarySingleCC] " & AlmeVo.xNullFunctions.iNull(ClientID) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1) & "," & AlmeVo.xNullFunctions.bNull(mIncludeCurrent, 1) & "," & AlmeVo.xNullFunctions.dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1) & "," & mCostCenterID
                        If Not Globals.DT.SelectFill(er, "PCtotal", mDS, erMsg) Then
                            Return False
                        End If

                        ' oleStartDateLate90 is reused as scratch for every range start, so each
                        ' range is copied into its own pair of variables before the next one
                        ' overwrites it. With as-of day D, the bounds are: 90 day from the 1800
                        ' start to the end of D-90, 60 day from D-89 to D-60, 30 day from D-59 to
                        ' D-30, and current from D-29 to D.
                        Dim oleStartDateLate90 As New DateTime(1800, 1, 1)
                        Dim oleEndDateLate90 As DateTime = mASOfDate.AddDays(-90)
                        oleEndDateLate90 = New Date(oleEndDateLate90.Year, oleEndDateLate90.Month, oleEndDateLate90.Day, 23, 59, 59)
                        Dim oleStartDateL90 As Date = oleStartDateLate90
                        Dim oleEndDateL90 As Date = oleEndDateLate90
                        oleStartDateLate90 = mASOfDate.AddDays(-89)
                        oleStartDateLate90 = New Date(oleStartDateLate90.Year, oleStartDateLate90.Month, oleStartDateLate90.Day, 0, 0, 0)
                        Dim oleEndDateLate60 As DateTime = mASOfDate.AddDays(-60)
                        oleEndDateLate60 = New Date(oleEndDateLate60.Year, oleEndDateLate60.Month, oleEndDateLate60.Day, 23, 59, 59)
                        Dim oleStartDateL60 = oleStartDateLate90
                        Dim oleEndDateL60 = oleEndDateLate60

                        oleStartDateLate90 = mASOfDate.AddDays(-59)
                        oleStartDateLate90 = New Date(oleStartDateLate90.Year, oleStartDateLate90.Month, oleStartDateLate90.Day, 0, 0, 0)
                        Dim oleEndDateLate30 As DateTime = mASOfDate.AddDays(-30)
                        oleEndDateLate30 = New Date(oleEndDateLate30.Year, oleEndDateLate30.Month, oleEndDateLate30.Day, 23, 59, 59)
                        Dim oleStartDateL30 = oleStartDateLate90
                        Dim oleEndDateL30 = oleEndDateLate30

                        oleStartDateLate90 = mASOfDate.AddDays(-29)
                        oleStartDateLate90 = New Date(oleStartDateLate90.Year, oleStartDateLate90.Month, oleStartDateLate90.Day, 0, 0, 0)
                        Dim oleEndDateCur As DateTime = mASOfDate
                        oleEndDateCur = New Date(oleEndDateCur.Year, oleEndDateCur.Month, oleEndDateCur.Day, 23, 59, 59)
                        Dim oleStartDateLcur = oleStartDateLate90
                        Dim oleEndDateLcur = oleEndDateCur

                        ' Loaded before the combined queries; it is read only after both of them
                        ' finish.
                        er = "EXEC [LoadReportingPostingCodes] " & AlmeVo.xNullFunctions.iNull(ClientID, 1)
                        If Not Globals.DT.SelectFill(er, "PCS", mDS, erMsg) Then
                            Return False
                        End If

                        ' Sends the client, the eight range bounds in 90, 60, 30 and current
                        ' order, the as-of time, bLatesOnly and the cost center. The result,
                        ' "Lates", carries Late90, Late60, Late30 and current columns per
                        ' UnitAccountID and TAcctID.
                        er = "EXEC [GetLateClientOpenBalancesByRangeTAcctCombinedSingleCC] " & AlmeVo.xNullFunctions.iNull(ClientID, 1) & "," & AlmeVo.xNullFunctions.dNull(oleStartDateL90, 1) & "," & AlmeVo.xNullFunctions.dNull(oleEndDateL90, 1) & "," & AlmeVo.xNullFunctions.dNull(oleStartDateL60, 1) & "," & AlmeVo.xNullFunctions.dNull(oleEndDateL60, 1) & "," & AlmeVo.xNullFunctions.dNull(oleStartDateL30, 1) & "," & AlmeVo.xNullFunctions.dNull(oleEndDateL30, 1) & "," & AlmeVo.xNullFunctions.dNull(oleStartDateLcur, 1) & "," & AlmeVo.xNullFunctions.dNull(oleEndDateLcur, 1) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1) & "," & AlmeVo.xNullFunctions.bNull(bLatesOnly, 1) & "," & mCostCenterID
                        If Not Globals.DT.SelectFill(er, "Lates", mDS, erMsg) Then
                            Return False
                        End If

                        ' The posting code version takes the same range bounds plus the owner
                        ' switches. Its "PCLates" rows carry PCLate30, PCLate60, PCLate90,
                        ' PCCurrent and PCTotal per PostingCodeID.
                        er = "EXEC [GetLateClientOpenBalancesByRangePCSummaryCombinedSingleCC] " & AlmeVo.xNullFunctions.iNull(ClientID, 1) & "," & AlmeVo.xNullFunctions.dNull(oleStartDateL90, 1) & "," & AlmeVo.xNullFunctions.dNull(oleEndDateL90, 1) & "," & AlmeVo.xNullFunctions.dNull(oleStartDateL60, 1) & "," & AlmeVo.xNullFunctions.dNull(oleEndDateL60, 1) & "," & AlmeVo.xNullFunctions.dNull(oleStartDateL30, 1) & "," & AlmeVo.xNullFunctions.dNull(oleEndDateL30, 1) & "," & AlmeVo.xNullFunctions.dNull(oleStartDateLcur, 1) & "," & AlmeVo.xNullFunctions.dNull(oleEndDateLcur, 1) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1) & "," & AlmeVo.xNullFunctions.bNull(mIncludeCurrent, 1) & "," & mCostCenterID
                        If Not Globals.DT.SelectFill(er, "PCLates", mDS, erMsg) Then
                            Return False
                        End If

                        ' Bucket columns are added as in the per-range path; they stay DBNull
                        ' until a positive amount arrives.
                        mDS.Tables("total").Columns.Add("current", GetType(Decimal))
                        mDS.Tables("total").Columns.Add("late30", GetType(Decimal))
                        mDS.Tables("total").Columns.Add("late60", GetType(Decimal))
                        mDS.Tables("total").Columns.Add("late90", GetType(Decimal))
                        For Each r As DataRow In mDS.Tables("total").Rows
                            Dim bIsPriorOwner As Boolean = False
                            If r.Table.Columns.Contains("PriorOwner") Then
                                bIsPriorOwner = AlmeVo.xNullFunctions.bNull(r.Item("PriorOwner"))
                            End If
                            'we either want both owners, onlyprior owners (the rows that have it), or onlyt the regular owners
                            If (bIsPriorOwner And mIncludePrior) Or Not bIsPriorOwner Then
                                ' A matching "Lates" row fills all four buckets at once, and each
                                ' bucket adds only a positive value, set to 0 from DBNull first.
                                ' For example, Late90 80, Late60 0 and current 20 set late90 to 80
                                ' and current to 20, and leave late60 as DBNull.
                                Dim aLates() As DataRow = mDS.Tables("Lates").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(r("UnitAccountID"), 1) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(r("TAcctID")))
                                For Each rLate As DataRow In aLates
                                    If AlmeVo.xNullFunctions.decNull(rLate("Late90")) > 0 Then
                                        If r("late90") Is DBNull.Value Then r("late90") = 0
                                        r("late90") += rLate("Late90")
                                    End If
                                    If AlmeVo.xNullFunctions.decNull(rLate("Late60")) > 0 Then
                                        If r("late60") Is DBNull.Value Then r("late60") = 0
                                        r("late60") += rLate("Late60")
                                    End If
                                    If AlmeVo.xNullFunctions.decNull(rLate("Late30")) > 0 Then
                                        If r("late30") Is DBNull.Value Then r("late30") = 0
                                        r("late30") += rLate("Late30")
                                    End If
                                    If AlmeVo.xNullFunctions.decNull(rLate("current")) > 0 Then
                                        If r("current") Is DBNull.Value Then r("current") = 0
                                        r("current") += rLate("current")
                                    End If
                                Next
                            End If
                        Next
                        ' Only "Lates" is removed; "PCtotal", "PCLates" and "PCS" stay in mDS
                        ' after the run.
                        mDS.Tables.Remove("Lates")
                        mPostingCodeObjects = New ArrayList
                        mDS.Tables("PCtotal").Columns.Add("Used", GetType(String))
                        mDS.Tables("PCLates").Columns.Add("Used", GetType(String))
                        For Each dr As DataRow In mDS.Tables("PCS").Rows
                            Dim PCT As New PostingCodeTotals
                            PCT.PostingCode = AlmeVo.xNullFunctions.sNull(dr("PostingCode"))
                            PCT.PostingCodeID = AlmeVo.xNullFunctions.iNull(dr("PostingCodeID"))
                            mPostingCodeObjects.Add(PCT)
                            ' Every bucket sum and TotalSum come from PCLates in this path;
                            ' PCtotal is not read for them.
                            For Each r As DataRow In mDS.Tables("PCLates").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(PCT.PostingCodeID, 1))
                                PCT.Total30 += AlmeVo.xNullFunctions.decNull(r("PCLate30"))
                                PCT.Total60 += AlmeVo.xNullFunctions.decNull(r("PCLate60"))
                                PCT.Total90 += AlmeVo.xNullFunctions.decNull(r("PCLate90"))
                                PCT.TotalCurrent += AlmeVo.xNullFunctions.decNull(r("PCCurrent"))
                                PCT.TotalSum += AlmeVo.xNullFunctions.decNull(r("PCTotal"))
                                r("Used") = "X"
                            Next
                        Next
                        ' Same handoff to RunHTMLReport as in the per-range path.
                        If Not RunHTMLReport(erMsg) Then Return False
                    Catch ex As Exception
                        erMsg = ex.Message
                        Return False
                    End Try
                    Return True
                End If
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(method, ex)
                Throw
            Finally
                .Stop()
                LoggingService.MethodTimeLogger.Log(method, .ElapsedMilliseconds, "Shared.Report Execution")
            End Try
        End With
    End Function

    Private Function GetAddress(ByVal dr As DataRow) As String
        ' Starts empty, so a row whose Address1 reads as empty yields an empty string.
        GetAddress = ""
        If AlmeVo.xNullFunctions.sNull(dr("Address1")) <> "" Then
            GetAddress &= AlmeVo.xNullFunctions.sNull(dr("Address1"))
        End If
        If AlmeVo.xNullFunctions.sNull(dr("Address1")) <> "" Then
            ' The IIf inserts a separating space only when the result already holds text.
            GetAddress &= IIf(GetAddress = "", "", " ") & AlmeVo.xNullFunctions.sNull(dr("Address1"))

        End If
    End Function
End Class
