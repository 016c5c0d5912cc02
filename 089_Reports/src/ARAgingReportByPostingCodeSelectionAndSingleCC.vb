' Builds an HTML accounts-receivable aging report for one client, limited to a chosen list of
' posting code IDs and one cost center ID. RunReport must run first. It loads five result sets
' from stored procedures into mDS, folds the per-account aging amounts of the Lates table into the
' total table's current, late30, late60 and late90 columns, and builds one PostingCodeTotals per
' selected posting code. It then calls RunHTMLReport, which reads mDS and mPostingCodeObjects and
' writes the page to mHTML. The page uses the columns, sort and style of a UserReportDefinition
' when one was given, and a fixed eight-column layout otherwise. Both methods hand the work to an
' ARAgingReportByPostingCodeSelectionCC when mByCostCenter is True, which both constructors here
' set to False.
Imports CaliberData
Imports System.Text
Imports System.Reflection
Imports AlmeVo
Imports CommonClasses
Imports SharedObjects
Imports System.Data.OleDb

Public Class ARAgingReportByPostingCodeSelectionAndSingleCC
    Inherits ReportBase
    ''' <summary>
    ''' Filled by RunReport with the total, PCtotal, PCS and PCLates tables, after Lates has been
    ''' merged and removed. RunHTMLReport reads only the total table from it, so calling
    ''' RunHTMLReport on a fresh instance finds mDS still Nothing.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' End of the report period. RunReport moves it to 23:59:59 of the same day before any query or
    ''' bucket boundary is computed from it.
    ''' </summary>
    Private mASOfDate As Date
    ''' <summary>
    ''' Both owner flags are passed to the stored procedures. mIncludePrior also decides in
    ''' RunReport whether prior-owner rows of total receive aging amounts. The first constructor
    ''' leaves both flags True; the second copies them from the report definition.
    ''' </summary>
    Private mIncludePrior As Boolean = True
    Private mIncludeCurrent As Boolean = True
    ''' <summary>
    ''' The running sums and counts below are instance fields and are reset at the start of
    ''' RunHTMLReport, so each call starts from zero.
    ''' </summary>
    Private mTotalCount As Integer = 0
    ''' <summary>
    ''' These grand sums cover printed rows only, because a row adds to them just when its balance
    ''' is above zero.
    ''' </summary>
    Private mTotalSum As Decimal = 0
    Private mCurrSum As Decimal = 0
    Private m30Sum1 As Decimal = 0
    Private m60Sum As Decimal = 0
    Private m90Sum As Decimal = 0
    ''' <summary>
    ''' Each count is the number of printed rows whose amount in that bucket is above zero, not the
    ''' number of rows printed.
    ''' </summary>
    Private m30count As Integer = 0
    Private m60count As Integer = 0
    Private m90count As Integer = 0
    Private mCurrcount As Integer = 0
    ''' <summary>
    ''' One PostingCodeTotals per selected posting code, in PCS row order. RunReport rebuilds it on
    ''' every run, and both layouts read it for the per-posting-code rows.
    ''' </summary>
    Private mPostingCodeObjects As ArrayList
    ''' <summary>
    ''' Optional user report definition. When it is set, RunHTMLReport takes its columns, sort and
    ''' style. When it is Nothing, the fixed layout is used. Its columns also decide whether
    ''' RunReport asks the database for payment data.
    ''' </summary>
    Private mURD As UserReportDefinition
    ''' <summary>
    ''' When True, both Run methods delegate to mARCC and copy its HTML into mHTML. Both
    ''' constructors here set it to False.
    ''' </summary>
    Private mByCostCenter As Boolean = False
    ''' <summary>
    ''' Delegate report, built in RunReport with this report's client, title, as-of date, counts
    ''' flag and posting code list, but without the cost center ID.
    ''' </summary>
    Private mARCC As ARAgingReportByPostingCodeSelectionCC
    ''' <summary>
    ''' Chooses where the bucket counts appear. True puts them in parentheses after the Current, 30,
    ''' 60 and 90 headers through a script at the end of the page. False adds a separate Counts row
    ''' under the totals instead.
    ''' </summary>
    Private ShowCounts As Boolean
    ''' <summary>
    ''' Comma-separated posting code IDs built by the constructors, passed as text to two of the
    ''' stored procedures.
    ''' </summary>
    Private mPCIDS As String = ""
    ''' <summary>
    ''' The caller's ArrayList of posting code IDs. It is used for membership tests against PCS rows
    ''' and is passed to the delegate report.
    ''' </summary>
    Private mARPCIDS As ArrayList
    ''' <summary>
    ''' The single cost center, passed as the last argument of four stored procedures. The value 0
    ''' makes CheckCostCenterName show NONE.
    ''' </summary>
    Private mCostCenterID As Integer = 0
    ''' <summary>
    ''' Printed after the report title in the second header line. It is looked up in the database
    ''' when it is empty and the ID is nonzero.
    ''' </summary>
    Private mCostCenterName As String = ""
    ''' <summary>
    ''' Fixed display name of the report type, separate from the ReportTitle passed to the
    ''' constructors.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "AR Aging Report by Posting Code And Single Cost Center"
        End Get
    End Property
    ''' <summary>
    ''' Builds the report without a user definition, so RunHTMLReport takes the fixed layout and
    ''' both prior and current owners are included. mCostCenterID and mCostCenterName must be stored
    ''' before CheckCostCenterName reads them, which is why that call comes last.
    ''' </summary>
    Public Sub New(_cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal bShowCounts As Boolean, ByVal PCIDS As ArrayList, iCostCenterID As Integer, ByVal sCostCenterName As String)
        MyBase.New(_cp, Enums.ReportTypes.AccountReceivableAgingByPostingCodeSelectionAndSingleCostCenter)
        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        mIncludePrior = True
        mIncludeCurrent = True
        mASOfDate = dAsOfDate
        mByCostCenter = False
        ShowCounts = bShowCounts
        ' Joins the IDs into mPCIDS with a comma after each element that is not the last. For
        ' example, {4, 7, 9} gives "4,7,9". IndexOf returns the first match, so a repeated ID is
        ' judged by its first position: {3, 5, 3} gives "3,5,3,". An empty list leaves mPCIDS
        ' empty.
        For Each i As Integer In PCIDS
            mPCIDS &= i.ToString
            If PCIDS.IndexOf(i) < PCIDS.Count - 1 Then
                mPCIDS &= ","
            End If
        Next
        ' Assigning the ArrayList stores a reference, so RunReport sees any later change the
        ' caller makes to the same list.
        mARPCIDS = PCIDS
        mCostCenterID = iCostCenterID
        mCostCenterName = sCostCenterName
        ' Runs once the ID and any given name are stored, so the name can be settled from both.
        CheckCostCenterName()
    End Sub

    ''' <summary>
    ''' Same as the first constructor, but it keeps the user definition, which switches
    ''' RunHTMLReport to the configurable layout, and it takes the prior and current owner flags
    ''' from that definition. udr is read directly, so this constructor needs a definition object.
    ''' </summary>
    Public Sub New(_cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, udr As UserReportDefinition, ByVal bShowCounts As Boolean, ByVal PCIDS As ArrayList, iCostCenterID As Integer, ByVal sCostCenterName As String)
        MyBase.New(_cp, Enums.ReportTypes.AccountReceivableAgingByPostingCodeSelectionAndSingleCostCenter)
        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        mASOfDate = dAsOfDate
        mURD = udr
        mIncludePrior = udr.IncludePriorOwners
        mIncludeCurrent = udr.IncludeCurrentOwners
        mByCostCenter = False
        ShowCounts = bShowCounts
        For Each i As Integer In PCIDS
            mPCIDS &= i.ToString
            If PCIDS.IndexOf(i) < PCIDS.Count - 1 Then
                mPCIDS &= ","
            End If
        Next
        mARPCIDS = PCIDS
        mCostCenterID = iCostCenterID
        mCostCenterName = sCostCenterName
        CheckCostCenterName()
    End Sub

    ''' <summary>
    ''' Settles mCostCenterName for the header. ID 0 always becomes NONE, overriding any name that
    ''' was passed. A nonzero ID with an empty name is looked up through the GetCostCenterName
    ''' procedure. A nonzero ID with a given name keeps that name, and no lookup is made.
    ''' </summary>
    Sub CheckCostCenterName()
        If mCostCenterID = 0 Then
            mCostCenterName = "NONE"
        ElseIf mCostCenterName = "" Then
            Dim al As New ArrayList
            ' The ID is sent as a typed OleDb integer input parameter named @CostCenterID.
            al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mCostCenterID, "@CostCenterID", ParameterDirection.Input, 0))
            Dim prms() As System.Data.OleDb.OleDbParameter = al.ToArray(GetType(OleDb.OleDbParameter))
            ' ersp receives the call's error text but is not read afterwards. The header uses
            ' whatever mCostCenterName holds after the call.
            Dim ersp As String = ""
            DT.ExecuteSPScalarObject("[GetCostCenterName]", prms, mCostCenterName, ersp)
        End If
    End Sub

    ''' <summary>
    ''' Writes the page into mHTML from mDS and mPostingCodeObjects, so RunReport must have filled
    ''' them; RunReport calls this method itself at its end. If building fails, it returns False
    ''' with erMsg set. The grand totals are summed while the detail rows are written, so the total
    ''' rows must follow the detail loop.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' Timing entry, paired with the Log call in Finally so that every exit, including the
        ' early Returns, is timed.
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw = System.Diagnostics.Stopwatch.StartNew
        Try
            mTotalCount = 0
            mTotalSum = 0
            mCurrSum = 0
            m30Sum1 = 0
            m60Sum = 0
            m90Sum = 0
            m30count = 0
            m60count = 0
            m90count = 0
            mCurrcount = 0
            ' Delegation: the delegate report produces the whole page, and its HTML is copied into
            ' mHTML.
            If mByCostCenter Then

                ' mARCC is assigned only in RunReport, so this branch needs RunReport to have run
                ' on this instance.
                Dim ret As Boolean = mARCC.RunHTMLReport(erMsg)
                mHTML = mARCC.ReportHTML
                Return ret
            End If

            ' User-defined layout. The column set, order, alignment, sort and style all come from
            ' mURD. When this branch is done it jumps to SuccessExit, past the fixed layout.
            If Not mURD Is Nothing Then
                Try
                    ' Called before any loop reads URDColumns1. Every loop below walks that list
                    ' in the same order, so header, detail and total cells line up column for
                    ' column.
                    mURD.SortColumns()
                    Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>")
                    sb.Append(Me.ReportTitle)
                    sb.Append("</title>")
                    ' fPrint hides the elements with ids lPrint and lClose while the page prints,
                    ' then shows them again. This method does not emit those elements.
                    sb.Append("<script language=""javascript"" type=""text/javascript""> ")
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
                    ' The style rules come from the definition here, not from the fixed style
                    ' block that the other layout writes.
                    sb.Append(Functions.BuildStyleSection(mURD, True, 0))
                    sb.Append("<table width = ""100%"" border = ""0"">")
                    sb.Append(ControlChars.NewLine)

                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    sb.Append("<thead>")
                    ' Each header line spans as many columns as the definition shows, so the title
                    ' lines centre over the visible columns.
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append((mURD.VisibleColumnCount * 1).ToString)
                    sb.Append(""">")
                    sb.Append(Me.ClientName)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append((mURD.VisibleColumnCount * 1).ToString)
                    sb.Append(""">")
                    sb.Append(Me.ReportTitle)
                    sb.Append(": ")
                    sb.Append(mCostCenterName)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append((mURD.VisibleColumnCount * 1).ToString)
                    sb.Append(""">Period Through: ")
                    ' Only the date part is printed, so the 23:59:59 time set by RunReport does
                    ' not show.
                    sb.Append(mASOfDate.ToShortDateString)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td>&nbsp;</td></tr>")

                    sb.Append("<tr>")
                    ' lct holds the type of the latest non-blank included column and names the CSS
                    ' class of each header cell. A Blank column therefore takes the class of the
                    ' nearest non-blank column to its left, or Blank if no such column comes
                    ' before it.
                    Dim lct As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                    For Each urdC As UserReportDefinition.URDCol In mURD.URDColumns1
                        If urdC.Include Then
                            ' The blank column's DisplayName is overwritten with &nbsp; on the
                            ' shared mURD object itself.
                            If urdC.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then lct = urdC.ColumnType Else urdC.DisplayName = "&nbsp;"
                            ' Only the four bucket headers carry an empty span with a fixed id.
                            ' The closing script writes the counts into these spans when
                            ' ShowCounts is True. Total Due gets no span.
                            Select Case urdC.ColumnType
                                Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                    sb.Append("<th class=""")
                                    sb.Append(lct.ToString)
                                    sb.Append(""" align=""")
                                    sb.Append(urdC.HeaderAlign)
                                    sb.Append(""">")
                                    sb.Append(urdC.DisplayName)
                                    sb.Append("<span id=""sCur""></span></th>")
                                Case UserReportDefinition.ColumnTypes.ARAging30day
                                    sb.Append("<th class=""")
                                    sb.Append(lct.ToString)
                                    sb.Append(""" align=""")
                                    sb.Append(urdC.HeaderAlign)
                                    sb.Append(""">")
                                    sb.Append(urdC.DisplayName)
                                    sb.Append("<span id=""s30""></span></th>")
                                Case UserReportDefinition.ColumnTypes.ARAging60day
                                    sb.Append("<th class=""")
                                    sb.Append(lct.ToString)
                                    sb.Append(""" align=""")
                                    sb.Append(urdC.HeaderAlign)
                                    sb.Append(""">")
                                    sb.Append(urdC.DisplayName)
                                    sb.Append("<span id=""s60""></span></th>")
                                Case UserReportDefinition.ColumnTypes.ARAging90day
                                    sb.Append("<th class=""")
                                    sb.Append(lct.ToString)
                                    sb.Append(""" align=""")
                                    sb.Append(urdC.HeaderAlign)
                                    sb.Append(""">")
                                    sb.Append(urdC.DisplayName)
                                    sb.Append("<span id=""s90""></span></th>")
                                Case Else
                                    sb.Append("<th class=""")
                                    sb.Append(lct.ToString)
                                    sb.Append(""" align=""")
                                    sb.Append(urdC.HeaderAlign)
                                    sb.Append(""">")
                                    sb.Append(urdC.DisplayName)
                                    sb.Append("</th>")
                            End Select
                        End If
                    Next
                    sb.Append("</tr>")
                    sb.Append("</thead>")
                    Dim sort As String = ""
                    Dim sortByUnit As Boolean = False
                    Dim sortByAddress As Boolean = False
                    ' Maps the chosen sort column to a column name of the total table for
                    ' DataTable.Select. Unit number and street-name-first address leave the sort
                    ' string empty and set a flag for a custom sort instead. Any column type not
                    ' listed also leaves it empty, which keeps the table's row order.
                    Select Case mURD.SortColumn
                        Case UserReportDefinition.ColumnTypes.ARAging30day
                            sort = "late30"
                        Case UserReportDefinition.ColumnTypes.ARAging60day
                            sort = "late60"
                        Case UserReportDefinition.ColumnTypes.ARAging90day
                            sort = "late90"
                        Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate
                            sort = "LastPaymentDate"
                        Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount
                            sort = "LastPaymentAmount"
                        Case UserReportDefinition.ColumnTypes.ARAgingAccountNumber
                            sort = "AccountNumber"
                        Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                            sort = "current"
                        Case UserReportDefinition.ColumnTypes.ARAgingDisplayName
                            sort = "displayname"
                        Case UserReportDefinition.ColumnTypes.ARAgingLastName1
                            sort = "lastname1"
                        Case UserReportDefinition.ColumnTypes.ARAgingFirstName1
                            sort = "firstname1"
                        Case UserReportDefinition.ColumnTypes.ARAgingStatus1
                            sort = "processname"
                        Case UserReportDefinition.ColumnTypes.ARAgingAlternateStatus
                            sort = "alternatestatus"
                        Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                            sort = "balance"
                        Case UserReportDefinition.ColumnTypes.ARAgingUnitNumber
                            sortByUnit = True
                            sort = ""
                        Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressOriginal
                            sort = "address1"
                        Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressStreetNameFirst
                            sort = ""
                            sortByAddress = True
                        Case UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
                            sort = "tacctname"
                        Case UserReportDefinition.ColumnTypes.GroupCode
                            sort = "GroupCode"
                        Case UserReportDefinition.ColumnTypes.GroupName
                            sort = "GroupName"
                    End Select
                    ' A direction suffix is added only for ASC or DESC. Any other SortORder value
                    ' leaves the bare column name, which Select sorts ascending.
                    If sort <> "" Then
                        If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                            sort &= " ASC"
                        ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                            sort &= " DESC"
                        End If
                    End If
                    ' totLct is the column type under which posting code names are printed later.
                    ' It starts as the transaction account column and may be replaced once, during
                    ' the first printed detail row.
                    Dim totLct As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
                    Dim totalFound As Boolean = False
                    ' An empty filter selects every row. Sorting happens here, or just below for
                    ' the two flagged cases.
                    Dim rows As DataRow() = mDS.Tables("total").Select("", sort)
                    If sortByUnit Then
                        ' The custom sorters receive an ascending flag: True for ASC and False for
                        ' any other order.
                        Array.Sort(rows, New Sorters.UnitLotNumberSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                    ElseIf sortByAddress Then
                        Array.Sort(rows, New Sorters.AddressSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                    End If
                    lct = UserReportDefinition.ColumnTypes.Blank
                    For Each dr As DataRow In rows
                        ' Rows with a balance of zero or below are neither printed, counted nor
                        ' summed. For example, balances of 100, 0 and 250 give mTotalCount 2 and
                        ' mTotalSum 350.
                        If xNullFunctions.decNull(dr("balance"), 0, True, Nothing) > 0 Then
                            If Not dr("LastPaymentDate") Is DBNull.Value Then
                                Dim tmp As Date
                                tmp = xNullFunctions.dNull(dr("LastPaymentDate"), 0, True)
                                Dim s As String = tmp.ToShortDateString
                            End If
                            mTotalCount += 1
                            mTotalSum += xNullFunctions.decNull(dr("balance"), 0, True, Nothing)
                            mCurrSum += xNullFunctions.decNull(dr("current"), 0, True, Nothing)
                            m30Sum1 += xNullFunctions.decNull(dr("late30"), 0, True, Nothing)
                            m60Sum += xNullFunctions.decNull(dr("late60"), 0, True, Nothing)
                            m90Sum += xNullFunctions.decNull(dr("late90"), 0, True, Nothing)
                            ' A row counts toward a bucket only when that bucket's amount is above
                            ' zero. A row with late30 of 15 and late60 of 0 raises m30count but
                            ' not m60count.
                            If xNullFunctions.decNull(dr("late30"), 0, True, Nothing) > 0 Then m30count += 1
                            If xNullFunctions.decNull(dr("late60"), 0, True, Nothing) > 0 Then m60count += 1
                            If xNullFunctions.decNull(dr("late90"), 0, True, Nothing) > 0 Then m90count += 1
                            If xNullFunctions.decNull(dr("current"), 0, True, Nothing) > 0 Then mCurrcount += 1

                            sb.Append("<tr>")
                            ' lct restarts at Blank for every row, so each row's class names match
                            ' the header's.
                            lct = UserReportDefinition.ColumnTypes.Blank
                            For Each urdC As UserReportDefinition.URDCol In mURD.URDColumns1
                                If urdC.Include Then
                                    If urdC.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then lct = urdC.ColumnType
                                    ' This runs only once: the first included money column found
                                    ' at a list index above zero, in the first printed row, fixes
                                    ' totLct. A money column at index 0 is passed over. If no row
                                    ' is printed, totLct keeps its starting value.
                                    If Not totalFound AndAlso (urdC.ColumnType = UserReportDefinition.ColumnTypes.ARAging30day Or urdC.ColumnType = UserReportDefinition.ColumnTypes.ARAging60day Or urdC.ColumnType = UserReportDefinition.ColumnTypes.ARAging90day Or urdC.ColumnType = UserReportDefinition.ColumnTypes.ARAgingCurrentDue Or urdC.ColumnType = UserReportDefinition.ColumnTypes.ARAgingTotalDue) AndAlso mURD.URDColumns1.IndexOf(urdC) > 0 Then
                                        ' The walk moves left past Blank and hidden columns, so the
                                        ' label lands in a visible column. If none other lies to the
                                        ' left, totLct falls back to ARAgingTransactionAccount.
                                        totLct = mURD.IncludedTypeBefore(urdC)
                                        totalFound = True
                                    End If
                                    Select Case urdC.ColumnType
                                        ' Money cells get the class Amount followed by the column
                                        ' type name, for example AmountARAging30day, so the style
                                        ' section can format them apart from text cells.
                                        Case UserReportDefinition.ColumnTypes.ARAging30day, UserReportDefinition.ColumnTypes.ARAging60day, UserReportDefinition.ColumnTypes.ARAging90day, UserReportDefinition.ColumnTypes.ARAgingTotalDue, UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                            sb.Append("<td class=""Amount")
                                            sb.Append(urdC.ColumnType.ToString)
                                            sb.Append(""" align=""")
                                            sb.Append(urdC.TextAlign)
                                            sb.Append(""">")
                                            ' Each detail value is rendered by the column's own
                                            ' GetColumnValue, given the definition's
                                            ' PriorOwnerField; this method adds no formatting of
                                            ' its own.
                                            sb.Append(urdC.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                                            sb.Append("</td>")
                                        Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount
                                            sb.Append("<td class=""Amount")
                                            sb.Append(urdC.ColumnType.ToString)
                                            sb.Append(""" align=""")
                                            sb.Append(urdC.TextAlign)
                                            sb.Append(""">")
                                            sb.Append(urdC.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                                            sb.Append("</td>")
                                        ' Non-money cells use lct as their class, so a Blank
                                        ' column is styled like the non-blank column before it.
                                        Case Else
                                            sb.Append("<td class=""")
                                            sb.Append(lct.ToString)
                                            sb.Append(""" align=""")
                                            sb.Append(urdC.TextAlign)
                                            sb.Append(""">")
                                            sb.Append(urdC.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                                            sb.Append("</td>")
                                    End Select
                                End If
                            Next
                            sb.Append("</tr>")
                        End If
                    Next
                    ' A spacer row, then the grand total row. Each bucket column and Total Due
                    ' shows its sum. Every other included column gets an empty cell whose class is
                    ' total followed by the column type.
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    sb.Append("<tr>")
                    lct = UserReportDefinition.ColumnTypes.Blank
                    For Each urdC As UserReportDefinition.URDCol In mURD.URDColumns1
                        If urdC.Include Then
                            If urdC.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then lct = urdC.ColumnType
                            Select Case urdC.ColumnType
                                Case UserReportDefinition.ColumnTypes.ARAging30day
                                    sb.Append("<td class=""total")
                                    sb.Append(urdC.ColumnType.ToString)
                                    sb.Append("""align=""")
                                    sb.Append(urdC.TextAlign)
                                    sb.Append(""">")
                                    ' FormatCurrency applies the current culture's currency format
                                    ' with two decimals, so 1234.5 shows as $1,234.50 under en-US.
                                    sb.Append(FormatCurrency(m30Sum1, 2))
                                    sb.Append("</td>")
                                Case UserReportDefinition.ColumnTypes.ARAging60day
                                    sb.Append("<td class=""total")
                                    sb.Append(urdC.ColumnType.ToString)
                                    sb.Append("""align=""")
                                    sb.Append(urdC.TextAlign)
                                    sb.Append(""">")
                                    sb.Append(FormatCurrency(m60Sum, 2))
                                    sb.Append("</td>")
                                Case UserReportDefinition.ColumnTypes.ARAging90day
                                    sb.Append("<td class=""total")
                                    sb.Append(urdC.ColumnType.ToString)
                                    sb.Append("""align=""")
                                    sb.Append(urdC.TextAlign)
                                    sb.Append(""">")
                                    sb.Append(FormatCurrency(m90Sum, 2))
                                    sb.Append("</td>")
                                Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                    sb.Append("<td class=""total")
                                    sb.Append(urdC.ColumnType.ToString)
                                    sb.Append("""align=""")
                                    sb.Append(urdC.TextAlign)
                                    sb.Append(""">")
                                    sb.Append(FormatCurrency(mCurrSum, 2))
                                    sb.Append("</td>")
                                Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                    sb.Append("<td class=""total")
                                    sb.Append(urdC.ColumnType.ToString)
                                    sb.Append(""" align=""")
                                    sb.Append(urdC.TextAlign)
                                    sb.Append(""">")
                                    sb.Append(FormatCurrency(mTotalSum, 2))
                                    sb.Append("</td>")
                                Case Else
                                    sb.Append("<td class=""total")
                                    sb.Append(urdC.ColumnType.ToString)
                                    sb.Append(""">")
                                    sb.Append("</td>")
                            End Select
                        End If
                    Next
                    sb.Append("</tr>")
                    ' Counts row, written only when ShowCounts is False. The Total Due cell shows
                    ' a non-breaking space here, because mTotalCount is not printed in this
                    ' layout.
                    If Not ShowCounts Then
                        sb.Append("<tr>")
                        lct = UserReportDefinition.ColumnTypes.Blank
                        For Each urdC As UserReportDefinition.URDCol In mURD.URDColumns1
                            If urdC.Include Then
                                If urdC.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then lct = urdC.ColumnType
                                Select Case urdC.ColumnType
                                    Case UserReportDefinition.ColumnTypes.ARAging30day
                                        sb.Append("<td class=""total")
                                        sb.Append(urdC.ColumnType.ToString)
                                        sb.Append("""align=""")
                                        sb.Append(urdC.TextAlign)
                                        sb.Append(""">")
                                        sb.Append(m30count)
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAging60day
                                        sb.Append("<td class=""total")
                                        sb.Append(urdC.ColumnType.ToString)
                                        sb.Append("""align=""")
                                        sb.Append(urdC.TextAlign)
                                        sb.Append(""">")
                                        sb.Append(m60count)
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAging90day
                                        sb.Append("<td class=""total")
                                        sb.Append(urdC.ColumnType.ToString)
                                        sb.Append("""align=""")
                                        sb.Append(urdC.TextAlign)
                                        sb.Append(""">")
                                        sb.Append(m90count)
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                        sb.Append("<td class=""total")
                                        sb.Append(urdC.ColumnType.ToString)
                                        sb.Append("""align=""")
                                        sb.Append(urdC.TextAlign)
                                        sb.Append(""">")
                                        sb.Append(mCurrcount)
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                        sb.Append("<td class=""total")
                                        sb.Append(urdC.ColumnType.ToString)
                                        sb.Append(""" align=""")
                                        sb.Append(urdC.TextAlign)
                                        sb.Append(""">&nbsp;</td>")
                                    Case Else
                                        sb.Append("<td class=""total")
                                        sb.Append(urdC.ColumnType.ToString)
                                        sb.Append("""></td>")
                                End Select
                            End If
                        Next

                        sb.Append("</tr>")
                    End If
                    ' A spacer row before the per-posting-code section.
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    'Need to loop yet again for posting code totals here.....
                    Dim PCTOTS As New ArrayList
                    Dim ii As Integer = 0
                    Do
                        PCTOTS.Add(0D)  '30,60,90, current, total
                        ii += 1
                    Loop Until ii > 4
                    ' Only posting codes with a TotalSum above zero get a row. When
                    ' ShowPostingCodeSummary is False, the row is still opened and closed but
                    ' holds no cells, and PCTOTS stays at zero.
                    For Each ot As PostingCodeTotals In mPostingCodeObjects
                        If ot.TotalSum > 0 Then
                            sb.Append("<tr>")
                            If mURD.ShowPostingCodeSummary Then
                                lct = UserReportDefinition.ColumnTypes.Blank
                                ' The accumulators grow only when the matching column is included,
                                ' because each addition sits inside that column's Case. With the
                                ' 60 day column hidden, PCTOTS(1) stays 0, and it is never shown
                                ' either.
                                For Each urdC As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If urdC.Include Then
                                        If urdC.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then lct = urdC.ColumnType

                                        Select Case urdC.ColumnType
                                            Case UserReportDefinition.ColumnTypes.ARAging30day
                                                sb.Append("<td class=""")
                                                sb.Append(urdC.ColumnType.ToString)
                                                sb.Append("""align=""")
                                                sb.Append(urdC.TextAlign)
                                                sb.Append(""">")
                                                sb.Append(FormatCurrency(ot.Total30, 2))
                                                sb.Append("</td>")
                                                ' PCTOTS holds Objects, so += is resolved at run
                                                ' time on the boxed Decimal values.
                                                PCTOTS(0) += ot.Total30
                                            Case UserReportDefinition.ColumnTypes.ARAging60day
                                                sb.Append("<td class=""")
                                                sb.Append(urdC.ColumnType.ToString)
                                                sb.Append("""align=""")
                                                sb.Append(urdC.TextAlign)
                                                sb.Append(""">")
                                                sb.Append(FormatCurrency(ot.Total60, 2))
                                                sb.Append("</td>")
                                                PCTOTS(1) += ot.Total60
                                            Case UserReportDefinition.ColumnTypes.ARAging90day
                                                sb.Append("<td class=""")
                                                sb.Append(urdC.ColumnType.ToString)
                                                sb.Append("""align=""")
                                                sb.Append(urdC.TextAlign)
                                                sb.Append(""">")
                                                sb.Append(FormatCurrency(ot.Total90, 2))
                                                sb.Append("</td>")
                                                PCTOTS(2) += ot.Total90
                                            Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                                sb.Append("<td class=""")
                                                sb.Append(urdC.ColumnType.ToString)
                                                sb.Append("""align=""")
                                                sb.Append(urdC.TextAlign)
                                                sb.Append(""">")
                                                sb.Append(FormatCurrency(ot.TotalCurrent, 2))
                                                sb.Append("</td>")
                                                PCTOTS(3) += ot.TotalCurrent
                                            Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                                sb.Append("<td class=""")
                                                sb.Append(urdC.ColumnType.ToString)
                                                sb.Append(""" align=""")
                                                sb.Append(urdC.TextAlign)
                                                sb.Append(""">")
                                                sb.Append(FormatCurrency(ot.TotalSum, 2))
                                                sb.Append("</td>")
                                                PCTOTS(4) += ot.TotalSum
                                            ' Case clauses are tested top to bottom, so the
                                            ' posting code name appears in the totLct column only
                                            ' when totLct is none of the five money types above.
                                            ' All other columns stay empty.
                                            Case totLct
                                                sb.Append("<td class=""")
                                                sb.Append(urdC.ColumnType.ToString)
                                                sb.Append(""" align=""")
                                                sb.Append(urdC.TextAlign)
                                                sb.Append(""">")
                                                sb.Append(ot.PostingCode)
                                                sb.Append("</td>")
                                            Case Else
                                                sb.Append("<td class=""")
                                                sb.Append(urdC.ColumnType.ToString)
                                                sb.Append("""></td>")
                                        End Select
                                    End If
                                Next
                            End If
                            sb.Append("</tr>")
                        End If
                    Next
                    ' Grand row of the posting code section, summing only the codes shown above.
                    ' As in the header, Blank columns take the class of the nearest non-blank
                    ' column to their left.
                    If mURD.ShowPostingCodeSummary Then
                        sb.Append("<tr>")
                        lct = UserReportDefinition.ColumnTypes.Blank
                        For Each urdC As UserReportDefinition.URDCol In mURD.URDColumns1
                            If urdC.Include Then
                                If urdC.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then lct = urdC.ColumnType
                                Select Case urdC.ColumnType
                                    Case UserReportDefinition.ColumnTypes.ARAging30day
                                        sb.Append("<td class=""total")
                                        sb.Append(urdC.ColumnType.ToString)
                                        sb.Append("""align=""")
                                        sb.Append(urdC.TextAlign)
                                        sb.Append(""">")
                                        sb.Append(FormatCurrency(PCTOTS(0), 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAging60day
                                        sb.Append("<td class=""total")
                                        sb.Append(urdC.ColumnType.ToString)
                                        sb.Append("""align=""")
                                        sb.Append(urdC.TextAlign)
                                        sb.Append(""">")
                                        sb.Append(FormatCurrency(PCTOTS(1), 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAging90day
                                        sb.Append("<td class=""total")
                                        sb.Append(urdC.ColumnType.ToString)
                                        sb.Append("""align=""")
                                        sb.Append(urdC.TextAlign)
                                        sb.Append(""">")
                                        sb.Append(FormatCurrency(PCTOTS(2), 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                        sb.Append("<td class=""total")
                                        sb.Append(urdC.ColumnType.ToString)
                                        sb.Append("""align=""")
                                        sb.Append(urdC.TextAlign)
                                        sb.Append(""">")
                                        sb.Append(FormatCurrency(PCTOTS(3), 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                        sb.Append("<td class=""total")
                                        sb.Append(urdC.ColumnType.ToString)
                                        sb.Append(""" align=""")
                                        sb.Append(urdC.TextAlign)
                                        sb.Append(""">")
                                        sb.Append(FormatCurrency(PCTOTS(4), 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.Blank
                                        sb.Append("<td class=""")
                                        sb.Append(lct.ToString)
                                        sb.Append(""" align=""")
                                        sb.Append(urdC.TextAlign)
                                        sb.Append(""">&nbsp;</td>")
                                    Case Else
                                        sb.Append("<td class=""")
                                        sb.Append(urdC.ColumnType.ToString)
                                        sb.Append("""></td>")
                                End Select
                            End If
                        Next
                        sb.Append("</tr>")
                    End If
                    ' Closes the inner table, the cell and row that hold it, and then the outer
                    ' table.
                    sb.Append("</td></tr></table>")
                    sb.Append("</table>")
                    sb.Append(ControlChars.NewLine)
                    ' With ShowCounts, the script fills each bucket header span with its count in
                    ' parentheses, such as ' (12)'. Each lookup is guarded because a span exists
                    ' only when its bucket column is included.
                    If ShowCounts Then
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
                    ' mHTML is replaced only on success. On failure, erMsg holds the exception
                    ' message and mHTML keeps its earlier value.
                    mHTML = sb.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
                ' Skips the fixed layout once the user-defined page is built.
                GoTo SuccessExit
            End If

            ' Fixed layout, used when no definition was given. Its columns are Unit, Account
            ' Number, Account, Total Due, Current, 30 Days, 60 Days and 90 Days, and its rows come
            ' in descending balance order.
            Try
                Dim sb1 As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb1.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb1.Append("<head><title>")
                sb1.Append(Me.ReportTitle)
                sb1.Append("</title>")
                sb1.Append("<script language=""javascript"" type=""text/javascript""> ")
                sb1.Append("function fPrint()")
                sb1.Append("{")
                sb1.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sb1.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sb1.Append(" window.print();")
                sb1.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sb1.Append(" document.all.lClose.style.visibility = ""visible"";")
                sb1.Append("}")
                sb1.Append("</script> </head><body>")
                ' Inline style block for this layout. mso-number-format marks body cells as text,
                ' so a spreadsheet that opens the page keeps the values as written.
                sb1.Append("<style type=""text/css"">")
                sb1.Append("table.bodyStyle {")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("background-color: white;")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("cellpadding:0;cellspacing:0;")
                sb1.Append("}")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("table.bodyStyle th {")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sb1.Append("cellpadding:0;cellspacing:0;")
                sb1.Append("border-style:groove;")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("border-bottom-width:2px;")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("border-top-width:0px;")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("border-right-width:0px;")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("border-left-width:0px;}")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("table.bodyStyle td.header {")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sb1.Append("}")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("table.bodyStyle td {")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("font-family:Arial;font-size:8pt;")
                sb1.Append("mso-number-format:\@;")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("}")
                sb1.Append("table.bodyStyle td.total {")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("font-family:Arial;font-size:8pt;")
                sb1.Append("cellpadding:0;")
                sb1.Append("border-style:groove;")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("border-bottom-width:0px;")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("border-top-width:1px;")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("border-right-width:0px;")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("border-left-width:0px;}")
                ' When printed, thead is shown as a table header group, so the column header rows
                ' repeat on each printed page.
                sb1.Append("@media print {")
                sb1.Append("thead {display: table-header-group;}")
                sb1.Append("}")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb1.Append("</style>")
                sb1.Append(ControlChars.NewLine)
                sb1.Append("<table width = ""100%"" border = ""0"">")
                sb1.Append(ControlChars.NewLine)

                sb1.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                sb1.Append("<thead>")
                sb1.Append("<tr><td class=""header"" colspan=""9"">")
                sb1.Append(Me.ClientName)
                sb1.Append("</td></tr>")
                sb1.Append("<tr><td class=""header"" colspan=""9"">")
                sb1.Append(Me.ReportTitle)
                sb1.Append(": ")
                sb1.Append(mCostCenterName)
                sb1.Append("</td></tr>")
                sb1.Append("<tr><td class=""header"" colspan=""9"">Period Through: ")
                sb1.Append(mASOfDate.ToShortDateString)
                sb1.Append("</td></tr>")
                sb1.Append("<tr><td>&nbsp;</td></tr>")
                ' The four bucket headers carry the same span ids as in the other layout, for the
                ' closing count script.
                sb1.Append("<tr>")
                sb1.Append("<th align=""left"">Unit</th>")
                sb1.Append("<th align=""left"">Account Number</th>")
                sb1.Append("<th align=""left"">Account</th>")
                sb1.Append("<th align=""right"">Total Due</th>")
                sb1.Append("<th align=""right"">Current<span id=""sCur""></span></th>")
                sb1.Append("<th align=""right"">30 Days<span id=""s30""></span></th>")
                sb1.Append("<th align=""right"">60 Days<span id=""s60""></span></th>")
                sb1.Append("<th align=""right"">90 Days<span id=""s90""></span></th>")
                sb1.Append("</tr>")
                sb1.Append("</thead>")
                ' cnt is local to this call. The Counts row therefore shows only the rows printed
                ' now.
                Dim cnt As Integer = 0
                ' An empty filter with "Balance DESC" lists every row, largest balance first. Only
                ' rows with a positive balance are printed and summed.
                For Each dr As DataRow In mDS.Tables("total").Select("", "Balance DESC")
                    If xNullFunctions.decNull(dr("balance"), 0, True, Nothing) > 0 Then
                        mTotalCount += 1
                        cnt += 1
                        mTotalSum += xNullFunctions.decNull(dr("balance"), 0, True, Nothing)
                        mCurrSum += xNullFunctions.decNull(dr("current"), 0, True, Nothing)
                        m30Sum1 += xNullFunctions.decNull(dr("late30"), 0, True, Nothing)
                        m60Sum += xNullFunctions.decNull(dr("late60"), 0, True, Nothing)
                        m90Sum += xNullFunctions.decNull(dr("late90"), 0, True, Nothing)
                        If xNullFunctions.decNull(dr("late30"), 0, True, Nothing) > 0 Then m30count += 1
                        If xNullFunctions.decNull(dr("late60"), 0, True, Nothing) > 0 Then m60count += 1
                        If xNullFunctions.decNull(dr("late90"), 0, True, Nothing) > 0 Then m90count += 1
                        If xNullFunctions.decNull(dr("current"), 0, True, Nothing) > 0 Then mCurrcount += 1

                        sb1.Append("<tr>")
                        Dim sUnitNumber As String = ""
                        ' The unit column falls back to LotNumber when UnitNumber is empty. It
                        ' shows nothing when the chosen value is the text "0".
                        If xNullFunctions.sNull(dr("UnitNumber"), 0, True) = "" Then
                            sUnitNumber = xNullFunctions.sNull(dr("LotNumber"), 0, True)
                        Else
                            sUnitNumber = xNullFunctions.sNull(dr("UnitNumber"), 0, True)
                        End If
                        If sUnitNumber = "0" Then
                            sUnitNumber = ""
                        End If
                        sb1.Append("<td>")
                        sb1.Append(sUnitNumber)
                        sb1.Append("</td>")
                        Dim acct As String = ""
                        acct = xNullFunctions.sNull(dr("AccountNumber"), 0, True)
                        ' A prior-owner row is marked with a leading " * " before the account
                        ' number, but only when the total table has a PriorOwner column.
                        If dr.Table.Columns.Contains("PriorOwner") AndAlso xNullFunctions.bNull(dr("PriorOwner"), 0, True) = True Then
                            acct = " * " & xNullFunctions.sNull(dr("AccountNumber"), 0, True)
                        End If
                        sb1.Append("<td>")
                        sb1.Append(acct)
                        sb1.Append("</td>")
                        sb1.Append("<td align=""left"">")
                        sb1.Append(xNullFunctions.sNull(dr("TAcctName"), 0, True))
                        sb1.Append("</td>")
                        sb1.Append("<td align=""right"">")
                        ' Each amount cell stays blank unless its value is above zero. RunReport
                        ' fills the bucket columns only with positive amounts, so a blank bucket
                        ' cell means the row has nothing in that bucket.
                        sb1.Append(IIf(xNullFunctions.decNull(dr("balance"), 0, True, Nothing) > 0, FormatCurrency(xNullFunctions.decNull(dr("balance"), 0, True, Nothing), 2), ""))
                        sb1.Append("</td>")
                        sb1.Append("<td align=""right"">")
                        sb1.Append(IIf(xNullFunctions.decNull(dr("current"), 0, True, Nothing) > 0, FormatCurrency(xNullFunctions.decNull(dr("current"), 0, True, Nothing), 2), ""))
                        sb1.Append("</td>")
                        sb1.Append("<td align=""right"">")
                        sb1.Append(IIf(xNullFunctions.decNull(dr("late30"), 0, True, Nothing) > 0, FormatCurrency(xNullFunctions.decNull(dr("late30"), 0, True, Nothing), 2), ""))
                        sb1.Append("</td>")
                        sb1.Append("<td align=""right"">")
                        sb1.Append(IIf(xNullFunctions.decNull(dr("late60"), 0, True, Nothing) > 0, FormatCurrency(xNullFunctions.decNull(dr("late60"), 0, True, Nothing), 2), ""))
                        sb1.Append("</td>")
                        sb1.Append("<td align=""right"">")
                        sb1.Append(IIf(xNullFunctions.decNull(dr("late90"), 0, True, Nothing) > 0, FormatCurrency(xNullFunctions.decNull(dr("late90"), 0, True, Nothing), 2), ""))
                        sb1.Append("</td>")
                        sb1.Append("</tr>")
                    End If
                Next
                sb1.Append("<tr><td>&nbsp;</td></tr>")
                sb1.Append("<tr>")
                ' Totals row: a label spanning the three text columns, then the sums in header
                ' order Total, Current, 30, 60, 90.
                sb1.Append("<td colspan=""3"" align=""right""><b>Totals:</b></td>")
                sb1.Append("<td class=""total"" align=""right"">")
                sb1.Append(FormatCurrency(mTotalSum, 2))
                sb1.Append("</td>")
                sb1.Append("<td class=""total"" align=""right"">")
                sb1.Append(FormatCurrency(mCurrSum, 2))
                sb1.Append("</td>")
                sb1.Append("<td class=""total"" align=""right"">")
                sb1.Append(FormatCurrency(m30Sum1, 2))
                sb1.Append("</td>")
                sb1.Append("<td class=""total"" align=""right"">")
                sb1.Append(FormatCurrency(m60Sum, 2))
                sb1.Append("</td>")
                sb1.Append("<td class=""total"" align=""right"">")
                sb1.Append(FormatCurrency(m90Sum, 2))
                sb1.Append("</td>")
                sb1.Append("</tr>")
                ' Counts row, written when ShowCounts is False. The Total Due cell shows cnt, the
                ' number of rows printed.
                If Not ShowCounts Then
                    sb1.Append("<tr>")
                    sb1.Append("<td colspan=""3"" align=""right""><b>Counts:</b></td>")
                    sb1.Append("<td class=""total"" align=""right"">")
                    sb1.Append(cnt)
                    sb1.Append("</td>")
                    sb1.Append("<td class=""total"" align=""right"">")
                    sb1.Append(mCurrcount)
                    sb1.Append("</td>")
                    sb1.Append("<td class=""total"" align=""right"">")
                    sb1.Append(m30count)
                    sb1.Append("</td>")
                    sb1.Append("<td class=""total"" align=""right"">")
                    sb1.Append(m60count)
                    sb1.Append("</td>")
                    sb1.Append("<td class=""total"" align=""right"">")
                    sb1.Append(m90count)
                    sb1.Append("</td>")
                    sb1.Append("</tr>")
                End If
                sb1.Append("<tr><td>&nbsp;</td></tr>")
                'Need to loop yet again for posting code totals here.....
                Dim PCSUMS As New ArrayList
                Dim io As Integer = 0
                Do
                    PCSUMS.Add(0D)  '30,60,90, current, total
                    io += 1
                Loop Until io > 4
                For Each ot As PostingCodeTotals In mPostingCodeObjects
                    ' The Decimal TotalSum is converted to Boolean, so any nonzero total, negative
                    ' ones included, gets a row. The other layout requires a total above zero.
                    If ot.TotalSum Then
                        sb1.Append("<tr>")
                        PCSUMS(0) += ot.Total30  '30,60,90, current, total
                        PCSUMS(1) += ot.Total60
                        PCSUMS(2) += ot.Total90
                        PCSUMS(3) += ot.TotalCurrent
                        PCSUMS(4) += ot.TotalSum

                        sb1.Append("<td colspan=""3"" align=""right""><b>")
                        sb1.Append(ot.PostingCode)
                        sb1.Append(":</b></td>")
                        sb1.Append("<td align=""right"">")
                        sb1.Append(FormatCurrency(ot.TotalSum, 2))
                        sb1.Append("</td>")
                        sb1.Append("<td align=""right"">")
                        sb1.Append(FormatCurrency(ot.TotalCurrent, 2))
                        sb1.Append("</td>")
                        sb1.Append("<td align=""right"">")
                        sb1.Append(FormatCurrency(ot.Total30, 2))
                        sb1.Append("</td>")
                        sb1.Append("<td align=""right"">")
                        sb1.Append(FormatCurrency(ot.Total60, 2))
                        sb1.Append("</td>")
                        sb1.Append("<td align=""right"">")
                        sb1.Append(FormatCurrency(ot.Total90, 2))
                        sb1.Append("</td>")
                        sb1.Append("</tr>")
                    End If
                Next
                ' Grand row of the posting code section. The indexes are read as 4, 3, 0, 1, 2 to
                ' match the column order Total, Current, 30, 60, 90. For example, PCSUMS of 10,
                ' 20, 30, 40, 100 prints 100, 40, 10, 20, 30.
                sb1.Append("<tr>")
                sb1.Append("<td class=""total"" colspan=""3"" align=""right""><b></b></td>")
                sb1.Append("<td align=""right"" class=""total"">")
                sb1.Append(FormatCurrency(PCSUMS(4), 2))
                sb1.Append("</td>")
                sb1.Append("<td align=""right"" class=""total"">")
                sb1.Append(FormatCurrency(PCSUMS(3), 2))
                sb1.Append("</td>")
                sb1.Append("<td align=""right"" class=""total"">")
                sb1.Append(FormatCurrency(PCSUMS(0), 2))
                sb1.Append("</td>")
                sb1.Append("<td align=""right"" class=""total"">")
                sb1.Append(FormatCurrency(PCSUMS(1), 2))
                sb1.Append("</td>")
                sb1.Append("<td align=""right"" class=""total"">")
                sb1.Append(FormatCurrency(PCSUMS(2), 2))
                sb1.Append("</td>")
                sb1.Append("</tr>")
                sb1.Append("</td></tr></table>")
                sb1.Append("</table>")
                sb1.Append(ControlChars.NewLine)
                ' The spans always exist in this layout, so the script refers to them by id
                ' directly. This relies on the browser exposing elements that have an id as global
                ' names.
                If ShowCounts Then
                    sb1.Append("</body>")
                    sb1.Append("<script type=""text/javascript"" language=""javascript"">")
                    sb1.Append("   sCur.innerText = ' (")
                    sb1.Append(mCurrcount)
                    sb1.Append(")';")
                    sb1.Append("   s30.innerText = ' (")
                    sb1.Append(m30count)
                    sb1.Append(")';")
                    sb1.Append("   s60.innerText = ' (")
                    sb1.Append(m60count)
                    sb1.Append(")';")
                    sb1.Append("   s90.innerText = ' (")
                    sb1.Append(m90count)
                    sb1.Append(")';")
                    sb1.Append("</script>")
                    sb1.Append("</html>")
                Else
                    sb1.Append("</body></html>")
                End If
                mHTML = sb1.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
' Both layouts reach this label after writing mHTML.
SuccessExit:
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs on every exit path, including the early Returns, so each call logs its elapsed
            ' milliseconds.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Loads and shapes the data, then builds the page by calling RunHTMLReport, so one call
    ''' produces the finished HTML in mHTML. It returns False with erMsg set when a query fails or
    ''' any step throws.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw = System.Diagnostics.Stopwatch.StartNew
        Try
            Try
                Dim sSQL As String = ""
                Dim bNeedsPayments As Boolean = False
                ' Delegation branch. mARCC is built with or without the definition, matching how
                ' this report was constructed. Its RunReport result is returned, and its HTML is
                ' copied into mHTML.
                If mByCostCenter Then
                    If mURD Is Nothing Then
                        ' A new ConnectionParameters is assembled from this report's DT connection
                        ' settings and gUsr.
                        mARCC = New ARAgingReportByPostingCodeSelectionCC(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), ClientID, ReportTitle, ClientName, mASOfDate, ShowCounts, mARPCIDS)
                    Else
                        mARCC = New ARAgingReportByPostingCodeSelectionCC(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), ClientID, ReportTitle, ClientName, mASOfDate, mURD, ShowCounts, mARPCIDS)
                    End If
                    Dim ret As Boolean = mARCC.RunReport(erMsg)
                    mHTML = mARCC.ReportHTML
                    Return ret
                End If
                ' Payment data is requested only when the definition includes the last payment
                ' amount or last payment date column. Without a definition, bNeedsPayments stays
                ' False.
                If Not mURD Is Nothing Then
                    For Each urdC As UserReportDefinition.URDCol In mURD.URDColumns1
                        If urdC.ColumnType = UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount Or urdC.ColumnType = UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate Then
                            bNeedsPayments = True
                            Exit For
                        End If
                    Next
                End If
                ' Moves the as-of moment to 23:59:59 of the same day, so activity at any time that
                ' day is included. The bucket boundaries below are derived from this value.
                mASOfDate = New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59)
                ' A fresh DataSet on each run, so tables from an earlier run never collide with
                ' the fills below, which add tables by name.
                mDS = New DataSet

                ' First query, filling total. The arguments are, in order: client ID, include
                ' prior, include current, as-of end of day, needs payments, the comma list of
                ' posting codes, and the cost center ID. Later code reads balance, UnitAccountID,
                ' TAcctID, UnitNumber, LotNumber, AccountNumber, TAcctName and, if present,
                ' PriorOwner from this table.
                sSQL = "EXEC [GetLateClientOpenBalancesByPCCC] " & xNullFunctions.iNull(ClientID, 0, True) & "," & xNullFunctions.bNull(mIncludePrior, 1, True) & "," & xNullFunctions.bNull(mIncludeCurrent, 1, True) & "," & xNullFunctions.dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1, True) & ", " & xNullFunctions.bNull(bNeedsPayments, 1, True) & "," & xNullFunctions.sNull(mPCIDS, 1, True) & "," & mCostCenterID
                ' A failed fill returns False at once, with erMsg passed through SelectFill.
                ' Tables that already loaded stay in mDS.
                If Not DT.SelectFill(sSQL, "total", mDS, erMsg) Then
                    Return False
                End If

                ' Second query, filling PCtotal. It takes the same client, owner flags and as-of
                ' moment plus the single cost center, but no posting code list.
                sSQL = "EXEC [GetLateClientOpenBalancesPCSummarySingleCC] " & xNullFunctions.iNull(ClientID, 0, True) & "," & xNullFunctions.bNull(mIncludePrior, 1, True) & "," & xNullFunctions.bNull(mIncludeCurrent, 1, True) & "," & xNullFunctions.dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1, True) & "," & mCostCenterID
                If Not DT.SelectFill(sSQL, "PCtotal", mDS, erMsg) Then
                    Return False
                End If

                ' Bucket boundaries. Each is a whole-day range that ends at 23:59:59 and starts at
                ' 00:00:00 on the day after the previous range ends, so no moment falls between
                ' two ranges. For as-of day D, the ranges run from a fixed early date to D-90,
                ' then D-89 to D-60, D-59 to D-30, and D-29 to D.
                Dim dAZeroL As Date = New Date(1800, 1, 1)
                Dim dAZeroH As Date = mASOfDate.AddDays(-90)
                dAZeroH = New Date(dAZeroH.Year, dAZeroH.Month, dAZeroH.Day, 23, 59, 59)

                Dim dA90l As Date = mASOfDate.AddDays(-90 + 1)
                dA90l = New Date(dA90l.Year, dA90l.Month, dA90l.Day, 0, 0, 0)
                Dim dA90h As Date = mASOfDate.AddDays(-60)
                dA90h = New Date(dA90h.Year, dA90h.Month, dA90h.Day, 23, 59, 59)

                Dim dA60l As Date = mASOfDate.AddDays(-60 + 1)
                dA60l = New Date(dA60l.Year, dA60l.Month, dA60l.Day, 0, 0, 0)
                Dim dA60h As Date = mASOfDate.AddDays(-30)
                dA60h = New Date(dA60h.Year, dA60h.Month, dA60h.Day, 23, 59, 59)

                Dim dA30l As Date = mASOfDate.AddDays(-30 + 1)
                dA30l = New Date(dA30l.Year, dA30l.Month, dA30l.Day, 0, 0, 0)
                Dim dA30h As Date = mASOfDate
                dA30h = New Date(dA30h.Year, dA30h.Month, dA30h.Day, 23, 59, 59)

                ' PCS lists the client's posting codes with PostingCodeID and PostingCode. It
                ' decides which selected codes get a PostingCodeTotals, and in what order.
                sSQL = "EXEC [LoadReportingPostingCodes] " & xNullFunctions.iNull(ClientID, 1, True)
                If Not DT.SelectFill(sSQL, "PCS", mDS, erMsg) Then
                    Return False
                End If

                ' Lates holds aging amounts per UnitAccountID and TAcctID for the ranges above. It
                ' is merged into total below and then dropped. The needs-payments flag, the
                ' posting code list and the cost center follow the dates.
                sSQL = "EXEC [GetLateClientOpenBalancesByRangeTAcctCombinedPCCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.dNull(dAZeroL, 1, True) & "," & xNullFunctions.dNull(dAZeroH, 1, True) & "," & xNullFunctions.dNull(dA90l, 1, True) & "," & xNullFunctions.dNull(dA90h, 1, True) & "," & xNullFunctions.dNull(dA60l, 1, True) & "," & xNullFunctions.dNull(dA60h, 1, True) & "," & xNullFunctions.dNull(dA30l, 1, True) & "," & xNullFunctions.dNull(dA30h, 1, True) & "," & xNullFunctions.dNull(mASOfDate, 1, True) & "," & xNullFunctions.bNull(bNeedsPayments, 1, True) & "," & xNullFunctions.sNull(mPCIDS, 1, True) & "," & mCostCenterID
                If Not DT.SelectFill(sSQL, "Lates", mDS, erMsg) Then
                    Return False
                End If
                ' PCLates holds aging amounts per posting code for the same ranges. It is filtered
                ' by the owner flags and the cost center instead of the posting code list.
                sSQL = "EXEC [GetLateClientOpenBalancesByRangePCSummaryCombinedSingleCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.dNull(dAZeroL, 1, True) & "," & xNullFunctions.dNull(dAZeroH, 1, True) & "," & xNullFunctions.dNull(dA90l, 1, True) & "," & xNullFunctions.dNull(dA90h, 1, True) & "," & xNullFunctions.dNull(dA60l, 1, True) & "," & xNullFunctions.dNull(dA60h, 1, True) & "," & xNullFunctions.dNull(dA30l, 1, True) & "," & xNullFunctions.dNull(dA30h, 1, True) & "," & xNullFunctions.dNull(mASOfDate, 1, True) & "," & xNullFunctions.bNull(mIncludePrior, 1, True) & "," & xNullFunctions.bNull(mIncludeCurrent, 1, True) & "," & mCostCenterID
                If Not DT.SelectFill(sSQL, "PCLates", mDS, erMsg) Then
                    Return False
                End If

                ' The bucket columns are added empty, so every value starts as DBNull. A value
                ' becomes a number only when a matching Lates row has a positive amount.
                mDS.Tables("total").Columns.Add("current", GetType(System.Decimal))
                mDS.Tables("total").Columns.Add("late30", GetType(System.Decimal))
                mDS.Tables("total").Columns.Add("late60", GetType(System.Decimal))
                mDS.Tables("total").Columns.Add("late90", GetType(System.Decimal))
                ' The four bucket columns that both layouts read are filled only in this loop.
                For Each dr As DataRow In mDS.Tables("total").Rows
                    Dim bPriorOwner As Boolean = False
                    If dr.Table.Columns.Contains("PriorOwner") Then
                        bPriorOwner = xNullFunctions.bNull(dr("PriorOwner"), 0, True)
                    End If
                    ' Prior-owner rows are merged only when mIncludePrior is True; all other rows
                    ' are always merged. A skipped row keeps DBNull buckets. When the table has no
                    ' PriorOwner column, every row is treated as not prior-owner.
                    If (bPriorOwner And mIncludePrior) Or bPriorOwner = False Then
                        ' Matches Lates rows on both UnitAccountID and TAcctID, so several Lates
                        ' rows can add into one total row. For example, matching Late30 values of
                        ' 40, 25 and -10 give late30 65, because only positive amounts are added.
                        For Each drLate As DataRow In mDS.Tables("Lates").Select("UnitAccountID = " & xNullFunctions.iNull(dr("UnitAccountID"), 1, True) & " AND TAcctID = " & xNullFunctions.iNull(dr("TAcctID"), 0, True))
                            If xNullFunctions.decNull(drLate("Late90"), 0, True, Nothing) > 0 Then
                                ' The cell is set to 0 first, so the first positive amount starts
                                ' a sum on a numeric value rather than on DBNull.
                                If dr("late90") Is System.DBNull.Value Then dr("late90") = 0
                                dr("late90") += drLate("Late90")
                            End If
                            If xNullFunctions.decNull(drLate("Late60"), 0, True, Nothing) > 0 Then
                                If dr("late60") Is System.DBNull.Value Then dr("late60") = 0
                                dr("late60") += drLate("Late60")
                            End If
                            If xNullFunctions.decNull(drLate("Late30"), 0, True, Nothing) > 0 Then
                                If dr("late30") Is System.DBNull.Value Then dr("late30") = 0
                                dr("late30") += drLate("Late30")
                            End If
                            If xNullFunctions.decNull(drLate("current"), 0, True, Nothing) > 0 Then
                                If dr("current") Is System.DBNull.Value Then dr("current") = 0
                                dr("current") += drLate("current")
                            End If


                        Next
                    End If
                Next
                ' Lates is no longer needed once its amounts sit in total; neither layout reads
                ' it.
                mDS.Tables.Remove("Lates")
                ' Rebuilt on each run, so repeated runs do not pile up earlier posting code
                ' totals.
                mPostingCodeObjects = New ArrayList
                mDS.Tables("PCtotal").Columns.Add("Used", GetType(System.String))
                ' PCLates rows that are folded into a posting code are marked with X in the Used
                ' column.
                mDS.Tables("PCLates").Columns.Add("Used", GetType(System.String))
                For Each dr As DataRow In mDS.Tables("PCS").Rows
                    ' Only codes whose ID appears in the caller's list get an object. They follow
                    ' PCS row order, not the order of that list.
                    If mARPCIDS.Contains(xNullFunctions.iNull(dr("PostingCodeID"), 0, True)) Then
                        Dim PCTot As New PostingCodeTotals
                        PCTot.PostingCode = xNullFunctions.sNull(dr("PostingCode"), 0, True)
                        PCTot.PostingCodeID = CInt(xNullFunctions.iNull(dr("PostingCodeID"), 0, True))
                        mPostingCodeObjects.Add(PCTot)
                        ' Sums every PCLates row for this code. For example, two rows with
                        ' PCLate30 of 100 and 50 add 150 to Total30, and the other four totals add
                        ' up the same way.
                        Dim tdr As DataRow() = mDS.Tables("PCLates").Select("PostingCodeID = " & xNullFunctions.iNull(PCTot.PostingCodeID, 1, True))
                        For Each r As DataRow In tdr
                            PCTot.Total30 += xNullFunctions.decNull(r("PCLate30"), 0, True, Nothing)
                            PCTot.Total60 += xNullFunctions.decNull(r("PCLate60"), 0, True, Nothing)
                            PCTot.Total90 += xNullFunctions.decNull(r("PCLate90"), 0, True, Nothing)
                            PCTot.TotalCurrent += xNullFunctions.decNull(r("PCCurrent"), 0, True, Nothing)
                            PCTot.TotalSum += xNullFunctions.decNull(r("PCTotal"), 0, True, Nothing)
                            r("Used") = "X"
                        Next
                    End If
                Next
                ' Builds the page from the data just loaded. A False result and its erMsg pass
                ' straight back to the caller.
                If Not RunHTMLReport(erMsg) Then Return False
            Catch ex As Exception
                ' Any exception from loading, merging or page building ends here as a False
                ' result, with the message in erMsg.
                erMsg = ex.Message
                Return False
            End Try
SuccessExit:
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Returns an address string assembled from the row's Address1 column. A space separator is
    ''' inserted only when sAddress already holds text.
    ''' </summary>
    Private Function GetAddress(ByVal dr As DataRow) As String
        Dim sAddress As String = ""
        If xNullFunctions.sNull(dr("Address1"), 0, True) <> "" Then sAddress &= xNullFunctions.sNull(dr("Address1"), 0, True)
        If xNullFunctions.sNull(dr("Address1"), 0, True) <> "" Then sAddress &= IIf(sAddress = "", "", " ") & xNullFunctions.sNull(dr("Address1"), 0, True)
        Return sAddress
    End Function

End Class
