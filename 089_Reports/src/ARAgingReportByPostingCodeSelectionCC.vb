' Produces an HTML accounts-receivable aging report with one page per cost center, limited to a
' caller-chosen set of posting code IDs. RunReport fills a DataSet from stored procedures: cost
' centers, per-account balances, four date-range tables and matching posting-code summaries. It
' writes each account's range balances into added current/late30/late60/late90 columns, then for
' each cost center builds posting-code totals and calls RunHTMLReportPage to render that page.
' RunHTMLReport must run first because it replaces mHTML with the document head and opens the
' outer table; RunReport then appends the pages and the closing tags. The running sums and counts
' are class fields that RunReport zeroes before each page and RunHTMLReportPage accumulates. A
' UserReportDefinition, when given, switches each rendering step from a fixed layout to its
' configured columns, sort and styles.
Imports System.Text
Imports DevExpress.XtraEditors.Filtering.Templates
Imports DocumentFormat.OpenXml.Drawing.Charts
Imports CommonClasses
Imports CaliberData

''' <summary>
''' ClientID, ReportTitle, ClientName, DT and mHTML are used here without being declared in this
''' class; ReportBase is constructed with the accounts-receivable-aged report type.
''' </summary>
Public Class ARAgingReportByPostingCodeSelectionCC
    Inherits CommonClasses.ReportBase
    ''' <summary>
    ''' Filled by RunReport with the tables "CC", "total", "PCtotal", "late90", "PClate90",
    ''' "late60", "PClate60", "late30", "PClate30", "current", "PCcurrent" and "PCS".
    ''' RunHTMLReportPage reads only "total" from it, so it depends on RunReport having run first.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Set by the constructors, then moved by RunReport to 23:59:59 of the same day before any
    ''' query uses it; the page headers print only its short date.
    ''' </summary>
    Private mASOfDate As Date
    ''' <summary>
    ''' Both include flags start True and stay True with the first constructor; the second copies
    ''' them from the definition, and RunReport passes them to the total and posting-code summary
    ''' procedures.
    ''' </summary>
    Private mIncludePrior As Boolean = True
    Private mIncludeCurrent As Boolean = True
    ''' <summary>
    ''' Counts every listed row across all pages, since RunReport does not zero it with the other
    ''' running values.
    ''' </summary>
    Private mTotalCount As Integer = 0
    ''' <summary>
    ''' Page running sums. RunReport zeroes them before each cost center and RunHTMLReportPage adds
    ''' each listed row's balance and bucket amounts, so the totals row covers only that cost
    ''' center.
    ''' </summary>
    Private mTotalSum As Decimal = 0
    Private mCurrSum As Decimal = 0
    Private m30Sum1 As Decimal = 0
    Private m60Sum As Decimal = 0
    Private m90Sum As Decimal = 0
    ''' <summary>
    ''' Bucket counts are held as Decimal; each counts listed rows whose bucket amount is nonzero,
    ''' not the amounts themselves.
    ''' </summary>
    Private mCurrcount As Decimal = 0
    Private m30count As Decimal = 0
    Private m60count As Decimal = 0
    Private m90count As Decimal = 0
    ''' <summary>
    ''' Rebuilt by RunReport for each cost center, holding one PostingCodeTotals per selected
    ''' posting code, and read by RunHTMLReportPage for the posting code summary rows.
    ''' </summary>
    Private mPostingCodeObjects As ArrayList
    ''' <summary>
    ''' Starts as the client's cost centers plus a "NONE" entry with ID 0, then is cut down to those
    ''' with rows in "total"; its order sets the page order.
    ''' </summary>
    Private mCostCenters As ArrayList
    ''' <summary>
    ''' Nothing when the first constructor is used; the page, head and data methods all branch on it
    ''' to choose between the fixed layout and the configured one.
    ''' </summary>
    Private mURD As UserReportDefinition
    ''' <summary>
    ''' When True the bucket counts go into the header spans through FillCountSpans; when False a
    ''' separate counts row is written under the totals row.
    ''' </summary>
    Private ShowCounts As Boolean
    ''' <summary>
    ''' Comma-joined posting code IDs built by the constructors. It is sent as the last argument to
    ''' the total and range procedures and split again in RunReport to pick which posting codes get
    ''' summary totals.
    ''' </summary>
    Private mPCIDS As String = ""
    Private mARPCIDS As ArrayList
    ''' <summary>
    ''' Fixed report key, returned regardless of the title passed to the constructors.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "ARAgingReportByCC"
        End Get
    End Property
    ''' <summary>
    ''' Used without a report definition, so the report renders the fixed eight-column layout and
    ''' includes both prior and current owners.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As DateTime, ByVal bShowCounts As Boolean, ByVal PCIDS As ArrayList)
        MyBase.New(_cp, Enums.ReportTypes.AccountsReceivableAged)
        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        mIncludePrior = True
        mIncludeCurrent = True
        mASOfDate = dAsOfDate
        ShowCounts = bShowCounts
        ' Joins the IDs with commas, e.g. {3, 7, 12} gives "3,7,12" and an empty list gives "".
        ' The comma test uses IndexOf, which finds the first equal element, so for {5, 5} the
        ' second 5 is found at index 0 and the result is "5,5,". Each element must convert to
        ' Integer or the loop throws.
        For Each i As Integer In PCIDS
            mPCIDS += i.ToString
            If PCIDS.IndexOf(i) < PCIDS.Count - 1 Then mPCIDS += ","
        Next
        mARPCIDS = PCIDS
    End Sub
    ''' <summary>
    ''' Takes the layout, sort, styles and owner filters from udr, which must not be Nothing since
    ''' its include flags are read right away.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As DateTime, ByVal udr As UserReportDefinition, ByVal bShowCounts As Boolean, ByVal PCIDS As ArrayList)
        MyBase.New(_cp, Enums.ReportTypes.AccountsReceivableAged)
        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        mASOfDate = dAsOfDate
        mURD = udr
        mIncludePrior = udr.IncludePriorOwners
        mIncludeCurrent = udr.IncludeCurrentOwners
        ShowCounts = bShowCounts
        ' Same ID join as the other constructor, with the same result for repeated IDs.
        For Each i As Integer In PCIDS
            mPCIDS += i.ToString
            If PCIDS.IndexOf(i) < PCIDS.Count - 1 Then mPCIDS += ","
        Next
        mARPCIDS = PCIDS
    End Sub
    ''' <summary>
    ''' Renders one cost center's page as a fragment of rows that RunReport places inside the outer
    ''' table opened by RunHTMLReport. It reads the "total" rows whose CostCenterID matches CCID and
    ''' adds them into the class running sums and counts, which the caller must zero first. It then
    ''' writes the header, line items, totals, counts and the posting code summary from
    ''' mPostingCodeObjects, with CCName appended to the report title line. Errors are reported by
    ''' setting erMsg, which RunReport tests after each call.
    ''' </summary>
    Public Function RunHTMLReportPage(ByVal CCID As Integer, ByVal CCName As String, ByRef erMsg As String) As String
        If Not mURD Is Nothing Then
            Try
                mURD.SortColumns()
                'Put Column Header information into the HTML
                Dim MySB As New Text.StringBuilder
                MySB.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                MySB.Append("<thead>")
                MySB.Append(vbNewLine)
                'Put Client Name in
                MySB.Append("<tr><td class=""header"" colspan=""")
                ' The three title rows span as many cells as the definition has columns, e.g.
                ' seven columns give colspan="7".
                MySB.Append(mURD.URDColumns1.Count * 1)
                MySB.Append(""">")
                MySB.Append(ClientName)
                MySB.Append("</td></tr>")
                'Put Report Name in
                MySB.Append("<tr><td class=""header"" colspan=""")
                MySB.Append(mURD.URDColumns1.Count * 1)
                MySB.Append(""">")
                MySB.Append(ReportTitle)
                MySB.Append(": ")
                MySB.Append(CCName)
                MySB.Append("</td></tr>")
                'Put Date Range in
                MySB.Append("<tr><td class=""header"" colspan=""")
                MySB.Append(mURD.URDColumns1.Count * 1)
                MySB.Append(""">Period Through: ")
                MySB.Append(mASOfDate.ToShortDateString)
                MySB.Append("</td></tr>")
                ' Empty spacer row between the title rows and the column header row.
                MySB.Append("<tr><td>&nbsp;</td></tr>")
                MySB.Append("<tr>")
                ' lt carries the type of the last non-blank column, so a blank spacer column
                ' takes the style class of the column to its left. A blank in the first
                ' position keeps the Blank class. Blank columns also get "&nbsp;" as display
                ' name, which changes the column object held by mURD itself.
                Dim lt As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                For Each oCol As UserReportDefinition.URDCol In mURD.URDColumns1
                    If oCol.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                        lt = oCol.ColumnType
                    Else
                        oCol.DisplayName = "&nbsp;"
                    End If
                    ' Only the four aging bucket headers carry the sCur, s30, s60 and s90 spans.
                    ' Each header cell takes the class of lt, so a Blank column shows the class of
                    ' its nearest non-blank left neighbour.
                    Select Case oCol.ColumnType
                        Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                            MySB.Append("<th class=""")
                            MySB.Append(lt.ToString)
                            MySB.Append(""" align=""")
                            MySB.Append(oCol.HeaderAlign)
                            MySB.Append(""">")
                            MySB.Append(oCol.DisplayName)
                            ' The empty spans with ids sCur, s30, s60 and s90 are filled with
                            ' this page's counts when ShowCounts is set.
                            MySB.Append("<span id=""sCur""></span></th>")
                        Case UserReportDefinition.ColumnTypes.ARAging30day
                            MySB.Append("<th class=""")
                            MySB.Append(lt.ToString)
                            MySB.Append(""" align=""")
                            MySB.Append(oCol.HeaderAlign)
                            MySB.Append(""">")
                            MySB.Append(oCol.DisplayName)
                            MySB.Append("<span id=""s30""></span></th>")
                        Case UserReportDefinition.ColumnTypes.ARAging60day
                            MySB.Append("<th class=""")
                            MySB.Append(lt.ToString)
                            MySB.Append(""" align=""")
                            MySB.Append(oCol.HeaderAlign)
                            MySB.Append(""">")
                            MySB.Append(oCol.DisplayName)
                            MySB.Append("<span id=""s60""></span></th>")
                        Case UserReportDefinition.ColumnTypes.ARAging90day
                            MySB.Append("<th class=""")
                            MySB.Append(lt.ToString)
                            MySB.Append(""" align=""")
                            MySB.Append(oCol.HeaderAlign)
                            MySB.Append(""">")
                            MySB.Append(oCol.DisplayName)
                            MySB.Append("<span id=""s90""></span></th>")
                        Case Else
                            MySB.Append("<th class=""")
                            MySB.Append(lt.ToString)
                            MySB.Append(""" align=""")
                            MySB.Append(oCol.HeaderAlign)
                            MySB.Append(""">")
                            MySB.Append(oCol.DisplayName)
                            MySB.Append("</th>")
                    End Select
                Next
                MySB.Append("</tr>")
                MySB.Append("</thead>")
                MySB.Append(vbNewLine)
                'Now do the Line Items
                'Build Sort for line items
                Dim lTotalSort As String = ""
                Dim bIsUnit As Boolean = False
                Dim bIsAddress As Boolean = False
                Select Case mURD.SortColumn
                    Case UserReportDefinition.ColumnTypes.ARAging30day
                        lTotalSort = "late30"
                    Case UserReportDefinition.ColumnTypes.ARAging60day
                        lTotalSort = "late60"
                    Case UserReportDefinition.ColumnTypes.ARAging90day
                        lTotalSort = "late90"
                    Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate
                        lTotalSort = "LastPaymentDate"
                    Case UserReportDefinition.ColumnTypes.ARAgingAccountNumber
                        lTotalSort = "AccountNumber"
                    Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                        lTotalSort = "current"
                    Case UserReportDefinition.ColumnTypes.ARAgingDisplayName
                        lTotalSort = "displayname"
                    Case UserReportDefinition.ColumnTypes.ARAgingLastName1
                        lTotalSort = "lastname1"
                    Case UserReportDefinition.ColumnTypes.ARAgingFirstName1
                        lTotalSort = "firstname1"
                    Case UserReportDefinition.ColumnTypes.ARAgingStatus1
                        lTotalSort = "processname"
                    Case UserReportDefinition.ColumnTypes.ARAgingAlternateStatus
                        lTotalSort = "alternatestatus"
                    Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                        lTotalSort = "balance"
                    Case UserReportDefinition.ColumnTypes.ARAgingUnitNumber
                        bIsUnit = True
                        lTotalSort = ""
                    Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressOriginal
                        lTotalSort = "address1"
                    Case UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
                        lTotalSort = "tacctname"
                    Case UserReportDefinition.ColumnTypes.GroupCode
                        lTotalSort = "GroupCode"
                    Case UserReportDefinition.ColumnTypes.GroupName
                        lTotalSort = "GroupName"
                    Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressStreetNameFirst
                        lTotalSort = ""
                        bIsAddress = True
                End Select
                ' The direction is added only to a non-empty expression, e.g. late30 with DESC
                ' gives "late30 DESC"; a sort order that is neither ASC nor DESC leaves the bare
                ' name, which Select sorts ascending.
                If lTotalSort <> "" Then
                    If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                        lTotalSort = lTotalSort & " ASC"
                    ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                        lTotalSort = lTotalSort & " DESC"
                    End If
                End If


                ' Picks this cost center's account rows from "total", ordered by lTotalSort when
                ' it is not empty.
                Dim drr() As DataRow = mDS.Tables("total").Select("CostCenterID = " & AlmeVo.xNullFunctions.iNull(CCID, 1, True), lTotalSort)

                ' The comparers reorder the selected array in place, ascending when the definition
                ' says ASC and descending for any other sort order.
                If bIsUnit Then
                    Array.Sort(drr, New Sorters.UnitLotNumberSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                ElseIf bIsAddress Then
                    Array.Sort(drr, New Sorters.AddressSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                End If

                ' Rows listed on this page only; the counts row shows it under Total Due.
                Dim sCount As Integer = 0
                For Each dr As DataRow In drr
                    ' Rows whose balance is not above zero are left out of the lines, the sums and
                    ' the counts.
                    If xNullFunctions.decNull(dr("balance"), 0, True) > 0 Then
                        sCount += 1
                        mTotalCount += 1
                        mTotalSum += xNullFunctions.decNull(dr("balance"), 0, True)
                        mCurrSum += xNullFunctions.decNull(dr("current"), 0, True)
                        m30Sum1 += xNullFunctions.decNull(dr("late30"), 0, True)
                        m60Sum += xNullFunctions.decNull(dr("late60"), 0, True)
                        m90Sum += xNullFunctions.decNull(dr("late90"), 0, True)
                        ' A bucket count goes up for any nonzero amount, including negatives; e.g.
                        ' current 50, late30 0, late60 20 adds one to mCurrcount and one to
                        ' m60count.
                        If xNullFunctions.decNull(dr("current"), 0, True) <> 0 Then
                            mCurrcount += 1
                        End If
                        If xNullFunctions.decNull(dr("late30"), 0, True) <> 0 Then
                            m30count += 1
                        End If
                        If xNullFunctions.decNull(dr("late60"), 0, True) <> 0 Then
                            m60count += 1
                        End If
                        If xNullFunctions.decNull(dr("late90"), 0, True) <> 0 Then
                            m90count += 1
                        End If

                        MySB.Append("<tr>")
                        ' lt2 restarts at Blank for each row, so body cells follow the same class
                        ' rule as the header and line up with its classes.
                        Dim lt2 As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                        For Each oCol As UserReportDefinition.URDCol In mURD.URDColumns1
                            If oCol.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                lt2 = oCol.ColumnType
                            End If
                            MySB.Append("<td class=""")
                            MySB.Append(lt2.ToString)
                            MySB.Append(""" align=""")
                            MySB.Append(oCol.TextAlign)
                            MySB.Append(""">")
                            ' The cell text comes from the column object itself, given the row,
                            ' the definition's prior-owner field and Blank.
                            MySB.Append(oCol.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                            MySB.Append("</td>")
                        Next
                        MySB.Append("</tr>")
                    End If
                Next
                ' Totals row: amount columns show the page sums, Blank columns a styled space and
                ' other columns an empty cell.
                MySB.Append("<tr><td>&nbsp;</td></tr>")
                MySB.Append("<tr>")
                lt = UserReportDefinition.ColumnTypes.Blank
                For Each oCol As UserReportDefinition.URDCol In mURD.URDColumns1
                    If oCol.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                        lt = oCol.ColumnType
                    End If
                    Select Case oCol.ColumnType
                        Case UserReportDefinition.ColumnTypes.ARAging30day
                            ' The class joins "total" with the column type name, e.g. ARAging30day
                            ' gives "totalARAging30day".
                            MySB.Append("<td class=""total")
                            MySB.Append(oCol.ColumnType.ToString)
                            MySB.Append("""")
                            MySB.Append("align=""")
                            MySB.Append(oCol.TextAlign)
                            MySB.Append(""">")
                            MySB.Append(FormatCurrency(m30Sum1, 2))
                            MySB.Append("</td>")
                        Case UserReportDefinition.ColumnTypes.ARAging60day
                            MySB.Append("<td class=""total")
                            MySB.Append(oCol.ColumnType.ToString)
                            MySB.Append("""")
                            MySB.Append("align=""")
                            MySB.Append(oCol.TextAlign)
                            MySB.Append(""">")
                            MySB.Append(FormatCurrency(m60Sum, 2))
                            MySB.Append("</td>")
                        Case UserReportDefinition.ColumnTypes.ARAging90day
                            MySB.Append("<td class=""total")
                            MySB.Append(oCol.ColumnType.ToString)
                            MySB.Append("""")
                            MySB.Append("align=""")
                            MySB.Append(oCol.TextAlign)
                            MySB.Append(""">")
                            MySB.Append(FormatCurrency(m90Sum, 2))
                            MySB.Append("</td>")
                        Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                            MySB.Append("<td class=""total")
                            MySB.Append(oCol.ColumnType.ToString)
                            MySB.Append("""")
                            MySB.Append("align=""")
                            MySB.Append(oCol.TextAlign)
                            MySB.Append(""">")
                            MySB.Append(FormatCurrency(mCurrSum, 2))
                            MySB.Append("</td>")
                        Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                            MySB.Append("<td class=""total")
                            MySB.Append(oCol.ColumnType.ToString)
                            MySB.Append(""" align=""")
                            MySB.Append(oCol.TextAlign)
                            MySB.Append(""">")
                            MySB.Append(FormatCurrency(mTotalSum, 2))
                            MySB.Append("</td>")
                        ' Blank columns take "total" plus the type of the last non-blank column to
                        ' the left, or "totalBlank" when no non-blank column precedes them.
                        Case UserReportDefinition.ColumnTypes.Blank
                            MySB.Append("<td class=""total")
                            MySB.Append(lt.ToString)
                            MySB.Append(""" align=""")
                            MySB.Append(oCol.TextAlign)
                            MySB.Append(""">&nbsp;</td>")
                        Case Else
                            MySB.Append("<td class=""total")
                            MySB.Append(oCol.ColumnType.ToString)
                            MySB.Append(""">")
                            MySB.Append("</td>")
                    End Select
                Next
                MySB.Append("</tr>")
                ' Counts row, written only when the counts are not shown in the header spans. The
                ' Total Due column shows sCount, the number of listed rows, while the bucket
                ' columns show their nonzero-row counts.
                If Not ShowCounts Then
                    MySB.Append("<tr>")
                    lt = UserReportDefinition.ColumnTypes.Blank
                    For Each oCol As UserReportDefinition.URDCol In mURD.URDColumns1
                        If oCol.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                            lt = oCol.ColumnType
                        End If
                        Select Case oCol.ColumnType
                            Case UserReportDefinition.ColumnTypes.ARAging30day
                                MySB.Append("<td class=""total")
                                MySB.Append(oCol.ColumnType.ToString)
                                MySB.Append("""")
                                MySB.Append("align=""")
                                MySB.Append(oCol.TextAlign)
                                MySB.Append(""">")
                                MySB.Append(m30count)
                                MySB.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.ARAging60day
                                MySB.Append("<td class=""total")
                                MySB.Append(oCol.ColumnType.ToString)
                                MySB.Append("""")
                                MySB.Append("align=""")
                                MySB.Append(oCol.TextAlign)
                                MySB.Append(""">")
                                MySB.Append(m60count)
                                MySB.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.ARAging90day
                                MySB.Append("<td class=""total")
                                MySB.Append(oCol.ColumnType.ToString)
                                MySB.Append("""")
                                MySB.Append("align=""")
                                MySB.Append(oCol.TextAlign)
                                MySB.Append(""">")
                                MySB.Append(m90count)
                                MySB.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                MySB.Append("<td class=""total")
                                MySB.Append(oCol.ColumnType.ToString)
                                MySB.Append("""")
                                MySB.Append("align=""")
                                MySB.Append(oCol.TextAlign)
                                MySB.Append(""">")
                                MySB.Append(mCurrcount)
                                MySB.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                MySB.Append("<td class=""total")
                                MySB.Append(oCol.ColumnType.ToString)
                                MySB.Append(""" align=""")
                                MySB.Append(oCol.TextAlign)
                                MySB.Append(""">")
                                MySB.Append(sCount)
                                MySB.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.Blank
                                MySB.Append("<td class=""total")
                                MySB.Append(lt.ToString)
                                MySB.Append(""" align=""")
                                MySB.Append(oCol.TextAlign)
                                MySB.Append(""">&nbsp;</td>")
                            Case Else
                                MySB.Append("<td class=""total")
                                MySB.Append(oCol.ColumnType.ToString)
                                MySB.Append(""">")
                                MySB.Append("</td>")
                        End Select
                    Next
                    MySB.Append("</tr>")
                Else
                    ' Runs after the line-item loop, so the spans receive this page's final bucket
                    ' counts.
                    FillCountSpans(MySB, mCurrcount, m30count, m60count, m90count)
                End If
                MySB.Append("<tr><td>&nbsp;</td></tr>")
                ' Posting code summary: one row per selected code with a nonzero TotalSum, then a
                ' row of their totals. TotalsForCC holds five slots filled by the Do loop (i from
                ' 0 to 4): 0 = 30 days, 1 = 60 days, 2 = 90 days, 3 = current, 4 = total.
                If mURD.ShowPostingCodeSummary Then
                    Dim TotalsForCC As New ArrayList
                    Dim i As Integer = 0
                    Do
                        TotalsForCC.Add(0)
                        i = i + 1
                    Loop While i <= 4
                    For Each pct As PostingCodeTotals In mPostingCodeObjects
                        ' Converting the total to Boolean gives False only for zero. Codes whose
                        ' total is zero get no row even when a bucket amount is nonzero, while
                        ' negative totals still get one.
                        If CType(pct.TotalSum, Boolean) Then
                            MySB.Append("<tr>")
                            If mURD.ShowPostingCodeSummary Then

                                For Each oCol As UserReportDefinition.URDCol In mURD.URDColumns1()
                                    Select Case oCol.ColumnType
                                        Case UserReportDefinition.ColumnTypes.ARAging30day
                                            MySB.Append("<td class=""")
                                            MySB.Append(oCol.ColumnType.ToString)
                                            MySB.Append("""")
                                            MySB.Append("align=""")
                                            MySB.Append(oCol.TextAlign)
                                            MySB.Append(""">")
                                            MySB.Append(FormatCurrency(pct.Total30, 2))
                                            MySB.Append("</td>")
                                            ' A slot only grows while its column is in the
                                            ' definition, so a bucket without a column keeps 0 in
                                            ' TotalsForCC; its total is not printed anyway, since
                                            ' the totals row uses the same columns.
                                            TotalsForCC(0) += pct.Total30
                                        Case UserReportDefinition.ColumnTypes.ARAging60day
                                            MySB.Append("<td class=""")
                                            MySB.Append(oCol.ColumnType.ToString)
                                            MySB.Append("""")
                                            MySB.Append("align=""")
                                            MySB.Append(oCol.TextAlign)
                                            MySB.Append(""">")
                                            MySB.Append(FormatCurrency(pct.Total60, 2))
                                            MySB.Append("</td>")
                                            TotalsForCC(1) += pct.Total60
                                        Case UserReportDefinition.ColumnTypes.ARAging90day
                                            MySB.Append("<td class=""")
                                            MySB.Append(oCol.ColumnType.ToString)
                                            MySB.Append("""")
                                            MySB.Append("align=""")
                                            MySB.Append(oCol.TextAlign)
                                            MySB.Append(""">")
                                            MySB.Append(FormatCurrency(pct.Total90, 2))
                                            MySB.Append("</td>")
                                            TotalsForCC(2) += pct.Total90
                                        Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                            MySB.Append("<td class=""")
                                            MySB.Append(oCol.ColumnType.ToString)
                                            MySB.Append("""")
                                            MySB.Append("align=""")
                                            MySB.Append(oCol.TextAlign)
                                            MySB.Append(""">")
                                            MySB.Append(FormatCurrency(pct.TotalCurrent, 2))
                                            MySB.Append("</td>")
                                            TotalsForCC(3) += pct.TotalCurrent
                                        Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                            MySB.Append("<td class=""")
                                            MySB.Append(oCol.ColumnType.ToString)
                                            MySB.Append(""" align=""")
                                            MySB.Append(oCol.TextAlign)
                                            MySB.Append(""">")
                                            MySB.Append(FormatCurrency(pct.TotalSum, 2))
                                            MySB.Append("</td>")
                                            TotalsForCC(4) += pct.TotalSum
                                        ' The transaction account column serves as the label
                                        ' column, showing the posting code name on each summary
                                        ' row.
                                        Case UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
                                            MySB.Append("<td class=""")
                                            MySB.Append(oCol.ColumnType.ToString)
                                            MySB.Append(""" align=""")
                                            MySB.Append(oCol.TextAlign)
                                            MySB.Append(""">")
                                            MySB.Append(pct.PostingCode)
                                            MySB.Append("</td>")
                                        Case Else
                                            MySB.Append("<td class=""")
                                            MySB.Append(oCol.ColumnType.ToString)
                                            MySB.Append(""">")
                                            MySB.Append("</td>")
                                    End Select
                                Next
                            End If
                            MySB.Append("</tr>")
                        End If
                    Next
                    ' Grand total row of the summary: each amount column shows the sum of its slot
                    ' over the printed codes, and the label column is left empty.
                    MySB.Append("<tr>")


                    For Each oCol As UserReportDefinition.URDCol In mURD.URDColumns1()
                        Select Case oCol.ColumnType
                            Case UserReportDefinition.ColumnTypes.ARAging30day
                                MySB.Append("<td class=""total")
                                MySB.Append(oCol.ColumnType.ToString)
                                MySB.Append("""")
                                MySB.Append("align=""")
                                MySB.Append(oCol.TextAlign)
                                MySB.Append(""">")
                                MySB.Append(FormatCurrency(TotalsForCC(0), 2))
                                MySB.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.ARAging60day
                                MySB.Append("<td class=""total")
                                MySB.Append(oCol.ColumnType.ToString)
                                MySB.Append("""")
                                MySB.Append("align=""")
                                MySB.Append(oCol.TextAlign)
                                MySB.Append(""">")
                                MySB.Append(FormatCurrency(TotalsForCC(1), 2))
                                MySB.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.ARAging90day
                                MySB.Append("<td class=""total")
                                MySB.Append(oCol.ColumnType.ToString)
                                MySB.Append("""")
                                MySB.Append("align=""")
                                MySB.Append(oCol.TextAlign)
                                MySB.Append(""">")
                                MySB.Append(FormatCurrency(TotalsForCC(2), 2))
                                MySB.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                MySB.Append("<td class=""total")
                                MySB.Append(oCol.ColumnType.ToString)
                                MySB.Append("""")
                                MySB.Append("align=""")
                                MySB.Append(oCol.TextAlign)
                                MySB.Append(""">")
                                MySB.Append(FormatCurrency(TotalsForCC(3), 2))
                                MySB.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                MySB.Append("<td class=""total")
                                MySB.Append(oCol.ColumnType.ToString)
                                MySB.Append(""" align=""")
                                MySB.Append(oCol.TextAlign)
                                MySB.Append(""">")
                                MySB.Append(FormatCurrency(TotalsForCC(4), 2))
                                MySB.Append("</td>")


                            Case UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
                                MySB.Append("<td class=""")
                                MySB.Append(oCol.ColumnType.ToString)
                                MySB.Append(""" align=""")
                                MySB.Append(oCol.TextAlign)
                                MySB.Append(""">")
                                MySB.Append("")
                                MySB.Append("</td>")
                            Case Else
                                MySB.Append("<td class=""")
                                MySB.Append(oCol.ColumnType.ToString)
                                MySB.Append(""">")
                                MySB.Append("</td>")
                        End Select
                    Next
                    MySB.Append("</tr>")

                End If
                MySB.Append("</td></tr></table>")
                ' The finished fragment goes back to RunReport, which appends it to the pages
                ' built so far.
                Return MySB.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        End If
        ' No definition: fixed columns Unit, Account Number, Account, Total Due, Current, 30, 60
        ' and 90 days, with rows sorted by balance, largest first.
        Try
            Dim MySB As New Text.StringBuilder
            MySB.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
            MySB.Append("<thead>")
            MySB.Append(vbNewLine)
            'Put Client Name in
            MySB.Append("<tr><td class=""header"" colspan=""9"">")
            MySB.Append(ClientName)
            MySB.Append("</td></tr>")
            'Put Report Name in
            MySB.Append("<tr><td class=""header"" colspan=""9"">")
            MySB.Append(ReportTitle)
            MySB.Append(": ")
            MySB.Append(CCName)
            MySB.Append("</td></tr>")
            'Put Date Range in
            MySB.Append("<tr><td class=""header"" colspan=""9"">Period Through: ")
            MySB.Append(mASOfDate.ToShortDateString)
            MySB.Append("</td></tr>")
            MySB.Append("<tr><td>&nbsp;</td></tr>")
            MySB.Append("<tr>")
            MySB.Append("<th align=""left"">Unit</th>")
            MySB.Append("<th align=""left"">Account Number</th>")
            MySB.Append("<th align=""left"">Account</th>")
            MySB.Append("<th align=""right"">Total Due</th>")
            MySB.Append("<th align=""right"">Current<span id=""sCur""></span></th>")
            MySB.Append("<th align=""right"">30 Days<span id=""s30""></span></th>")
            MySB.Append("<th align=""right"">60 Days<span id=""s60""></span></th>")
            MySB.Append("<th align=""right"">90 Days<span id=""s90""></span></th>")
            MySB.Append("</tr>")
            MySB.Append("</thead>")
            MySB.Append(vbNewLine)
            'Now do the Line Items
            Dim sCount As Integer = 0
            ' The sort here is fixed to Balance DESC; the definition's sort only applies in the
            ' branch above.
            For Each dr As DataRow In mDS.Tables("total").Select("CostCenterID = " & AlmeVo.xNullFunctions.iNull(CCID, 1, True), "Balance DESC")
                If xNullFunctions.decNull(dr("balance"), 0, True) > 0 Then
                    mTotalCount += 1
                    sCount += 1
                    mTotalSum += xNullFunctions.decNull(dr("balance"), 0, True)
                    mCurrSum += xNullFunctions.decNull(dr("current"), 0, True)
                    m30Sum1 += xNullFunctions.decNull(dr("late30"), 0, True)
                    m60Sum += xNullFunctions.decNull(dr("late60"), 0, True)
                    m90Sum += xNullFunctions.decNull(dr("late90"), 0, True)
                    If xNullFunctions.decNull(dr("current"), 0, True) <> 0 Then
                        mCurrcount += 1
                    End If
                    If xNullFunctions.decNull(dr("late30"), 0, True) <> 0 Then
                        m30count += 1
                    End If
                    If xNullFunctions.decNull(dr("late60"), 0, True) <> 0 Then
                        m60count += 1
                    End If
                    If xNullFunctions.decNull(dr("late90"), 0, True) <> 0 Then
                        m90count += 1
                    End If
                    MySB.Append("<tr>")
                    'Fix for unit
                    Dim sUnit As String = ""
                    If xNullFunctions.sNull(dr("UnitNumber"), 0, True) = "" Then
                        sUnit = xNullFunctions.sNull(dr("LotNumber"), 0, True)
                    Else
                        sUnit = xNullFunctions.sNull(dr("UnitNumber"), 0, True)
                    End If
                    If sUnit = "0" Then
                        sUnit = ""
                    End If
                    MySB.Append("<td>")
                    MySB.Append(sUnit)
                    MySB.Append("</td>")
                    Dim AccountNumber As String = ""
                    AccountNumber = xNullFunctions.sNull(dr("AccountNumber"), 0, True)
                    ' The PriorOwner column is optional in the result set, and the Contains check
                    ' keeps rows readable when it is absent. Flagged rows get a " * " prefix, e.g.
                    ' "1234" becomes " * 1234".
                    If dr.Table.Columns.Contains("PriorOwner") AndAlso
                        (xNullFunctions.bNull(dr("PriorOwner"), 0, True) = True) Then
                        AccountNumber = " * " & xNullFunctions.sNull(dr("AccountNumber"), 0, True)
                    End If
                    MySB.Append("<td>")
                    MySB.Append(AccountNumber)
                    MySB.Append("</td>")
                    MySB.Append("<td align=""left"">")
                    MySB.Append(xNullFunctions.sNull(dr("TAcctName"), 0, True))
                    MySB.Append("</td>")
                    MySB.Append("<td align=""right"">")
                    ' Each amount cell shows a value only when it is above zero, but the sums and
                    ' counts above use the raw amount. For example, a late30 of -15 prints as a
                    ' blank cell, lowers m30Sum1 by 15 and adds one to m30count.
                    MySB.Append(IIf(xNullFunctions.decNull(dr("balance"), 0, True) > 0, FormatCurrency(xNullFunctions.decNull(dr("balance"), 0, True), 2), ""))
                    MySB.Append("</td>")
                    MySB.Append("<td align=""right"">")
                    MySB.Append(IIf(xNullFunctions.decNull(dr("current"), 0, True) > 0, FormatCurrency(xNullFunctions.decNull(dr("current"), 0, True), 2), ""))
                    MySB.Append("</td>")
                    MySB.Append("<td align=""right"">")
                    MySB.Append(IIf(xNullFunctions.decNull(dr("late30"), 0, True) > 0, FormatCurrency(xNullFunctions.decNull(dr("late30"), 0, True), 2), ""))
                    MySB.Append("</td>")
                    MySB.Append("<td align=""right"">")
                    MySB.Append(IIf(xNullFunctions.decNull(dr("late60"), 0, True) > 0, FormatCurrency(xNullFunctions.decNull(dr("late60"), 0, True), 2), ""))
                    MySB.Append("</td>")
                    MySB.Append("<td align=""right"">")
                    MySB.Append(IIf(xNullFunctions.decNull(dr("late90"), 0, True) > 0, FormatCurrency(xNullFunctions.decNull(dr("late90"), 0, True), 2), ""))
                    MySB.Append("</td>")
                    MySB.Append("</tr>")
                End If
            Next
            MySB.Append("<tr><td>&nbsp;</td></tr>")
            MySB.Append("<tr>")
            ' The label spans the first three columns so the five totals line up under Total Due
            ' through 90 Days.
            MySB.Append("<td colspan=""3"" align=""right""><b>Totals:</b></td>")
            MySB.Append("<td class=""total"" align=""right"">")
            MySB.Append(FormatCurrency(mTotalSum, 2))
            MySB.Append("</td>")
            MySB.Append("<td class=""total"" align=""right"">")
            MySB.Append(FormatCurrency(mCurrSum, 2))
            MySB.Append("</td>")
            MySB.Append("<td class=""total"" align=""right"">")
            MySB.Append(FormatCurrency(m30Sum1, 2))
            MySB.Append("</td>")
            MySB.Append("<td class=""total"" align=""right"">")
            MySB.Append(FormatCurrency(m60Sum, 2))
            MySB.Append("</td>")
            MySB.Append("<td class=""total"" align=""right"">")
            MySB.Append(FormatCurrency(m90Sum, 2))
            MySB.Append("</td>")
            MySB.Append("</tr>")
            ' The first count is sCount, the rows listed on this page; the bucket counts follow in
            ' the same order as the header.
            If Not ShowCounts Then
                MySB.Append("<tr>")
                MySB.Append("<td colspan=""3"" align=""right""><b>Counts:</b></td>")
                MySB.Append("<td class=""total"" align=""right"">")
                MySB.Append(sCount)
                MySB.Append("</td>")
                MySB.Append("<td class=""total"" align=""right"">")
                MySB.Append(mCurrcount)
                MySB.Append("</td>")
                MySB.Append("<td class=""total"" align=""right"">")
                MySB.Append(m30count)
                MySB.Append("</td>")
                MySB.Append("<td class=""total"" align=""right"">")
                MySB.Append(m60count)
                MySB.Append("</td>")
                MySB.Append("<td class=""total"" align=""right"">")
                MySB.Append(m90count)
                MySB.Append("</td>")
                MySB.Append("</tr>")
            Else
                FillCountSpans(MySB, mCurrcount, m30count, m60count, m90count)
            End If

            MySB.Append("<tr><td>&nbsp;</td></tr>")
            ' Five Decimal slots: 0 = 30 days, 1 = 60 days, 2 = 90 days, 3 = current, 4 = total.
            ' Unlike the configured branch, every printed code adds to all five slots.
            Dim TotalsForCC As New ArrayList
            Dim i As Integer = 0
            Do
                TotalsForCC.Add(0D)
                i = i + 1
            Loop While i <= 4
            For Each pct As PostingCodeTotals In mPostingCodeObjects
                ' As in the configured branch, only codes with a nonzero TotalSum get a row and
                ' count toward the slots.
                If CType(pct.TotalSum, Boolean) Then
                    MySB.Append("<tr>")


                    TotalsForCC(0) += pct.Total30
                    TotalsForCC(1) += pct.Total60
                    TotalsForCC(2) += pct.Total90
                    TotalsForCC(3) += pct.TotalCurrent
                    TotalsForCC(4) += pct.TotalSum



                    ' The posting code name is the row label across the first three columns.
                    MySB.Append("<td colspan=""3"" align=""right""><b>")
                    MySB.Append(pct.PostingCode)
                    MySB.Append(":</b></td>")

                    MySB.Append("<td align=""right"">")
                    MySB.Append(FormatCurrency(pct.TotalSum, 2))
                    MySB.Append("</td>")

                    MySB.Append("<td align=""right"">")
                    MySB.Append(FormatCurrency(pct.TotalCurrent, 2))
                    MySB.Append("</td>")

                    MySB.Append("<td align=""right"">")
                    MySB.Append(FormatCurrency(pct.Total30, 2))
                    MySB.Append("</td>")

                    MySB.Append("<td align=""right"">")
                    MySB.Append(FormatCurrency(pct.Total60, 2))
                    MySB.Append("</td>")

                    MySB.Append("<td align=""right"">")
                    MySB.Append(FormatCurrency(pct.Total90, 2))
                    MySB.Append("</td>")

                    MySB.Append("</tr>")
                End If
            Next
            ' Summary total row: the slots are printed in the order 4, 3, 0, 1, 2 to match the
            ' Total Due, Current, 30, 60 and 90 Days columns.
            MySB.Append("<tr>")

            MySB.Append("<td class=""total"" colspan=""3"" align=""right""><b></b></td>")
            MySB.Append("<td align=""right"">")
            MySB.Append(FormatCurrency(TotalsForCC(4), 2))
            MySB.Append("</td>")

            MySB.Append("<td align=""right"">")
            MySB.Append(FormatCurrency(TotalsForCC(3), 2))
            MySB.Append("</td>")

            MySB.Append("<td align=""right"">")
            MySB.Append(FormatCurrency(TotalsForCC(0), 2))
            MySB.Append("</td>")

            MySB.Append("<td align=""right"">")
            MySB.Append(FormatCurrency(TotalsForCC(1), 2))
            MySB.Append("</td>")

            MySB.Append("<td align=""right"">")
            MySB.Append(FormatCurrency(TotalsForCC(2), 2))
            MySB.Append("</td>")

            MySB.Append("</tr>")
            MySB.Append("</td></tr></table>")

            Return MySB.ToString
        Catch ex As Exception
            erMsg = ex.Message
            ' On failure the page is an empty string and erMsg holds the exception message, which
            ' makes RunReport stop.
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Replaces mHTML with the document head, a print script and styles, and opens the outer table
    ''' that RunReport fills with pages and closes. It returns False with erMsg set if building
    ''' fails. The Finally block logs the elapsed time on every exit, including the early returns.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If Not mURD Is Nothing Then
                Try
                    'Column Header is done at the page level - this is inserted every page
                    mURD.SortColumns()
                    ' The print script hides the elements with ids lPrint and lClose, prints the
                    ' window and shows them again.
                    Dim MySB As New Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    MySB.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    MySB.Append("<head><title>")
                    MySB.Append(ReportTitle)
                    MySB.Append("</title>")
                    MySB.Append("<script language=""javascript"" type=""text/javascript""> ")
                    MySB.Append("function fPrint()")
                    MySB.Append("{")
                    MySB.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                    MySB.Append(" document.all.lClose.style.visibility = ""hidden"";")
                    MySB.Append(" window.print();")
                    MySB.Append(" document.all.lPrint.style.visibility = ""visible"";")
                    MySB.Append(" document.all.lClose.style.visibility = ""visible"";")
                    MySB.Append("}")
                    MySB.Append("</script> </head><body>")
                    ' With a definition, the style block comes from Functions.BuildStyleSection,
                    ' which is given the definition.
                    MySB.Append(Functions.BuildStyleSection(mURD, True, 0))
                    MySB.Append("<table width = ""100%"" border = ""0"">")
                    MySB.Append(vbNewLine)
                    ' Assigning rather than appending drops any earlier content of mHTML;
                    ' RunReport later appends the pages with +=.
                    mHTML = MySB.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
                Return True
            End If
            Try
                'Column Header is done at the page level - this is inserted every page
                Dim MySB As New Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                MySB.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                MySB.Append("<head><title>")
                MySB.Append(ReportTitle)
                MySB.Append("</title>")
                MySB.Append("<script language=""javascript"" type=""text/javascript""> ")
                MySB.Append("function fPrint()")
                MySB.Append("{")
                MySB.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                MySB.Append(" document.all.lClose.style.visibility = ""hidden"";")
                MySB.Append(" window.print();")
                MySB.Append(" document.all.lPrint.style.visibility = ""visible"";")
                MySB.Append(" document.all.lClose.style.visibility = ""visible"";")
                MySB.Append("}")
                MySB.Append("</script> </head><body>")
                ' Fixed styles for the no-definition layout. The style block sits at the start of
                ' the body, after the head closes.
                MySB.Append("<style type=""text/css"">")
                MySB.Append("table.bodyStyle {")
                MySB.Append(vbNewLine)
                MySB.Append("background-color: white;")
                MySB.Append(vbNewLine)
                MySB.Append("cellpadding:0;cellspacing:0;")
                MySB.Append("}")
                MySB.Append(vbNewLine)
                MySB.Append("table.bodyStyle th {")
                MySB.Append(vbNewLine)
                MySB.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                MySB.Append("cellpadding:0;cellspacing:0;")
                MySB.Append("border-style:groove;")
                MySB.Append(vbNewLine)
                MySB.Append("border-bottom-width:2px;")
                MySB.Append(vbNewLine)
                MySB.Append("border-top-width:0px;")
                MySB.Append(vbNewLine)
                MySB.Append("border-right-width:0px;")
                MySB.Append(vbNewLine)
                MySB.Append("border-left-width:0px;}")
                MySB.Append(vbNewLine)
                MySB.Append("table.bodyStyle td.header {")
                MySB.Append(vbNewLine)
                MySB.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                MySB.Append("}")
                MySB.Append(vbNewLine)
                MySB.Append("table.bodyStyle td {")
                MySB.Append(vbNewLine)
                MySB.Append("font-family:Arial;font-size:8pt;")
                ' The mso-number-format property marks cell content as text for spreadsheet
                ' programs that read it, so cell values are not converted to numbers.
                MySB.Append("mso-number-format:\@;")
                MySB.Append(vbNewLine)
                MySB.Append("}")
                MySB.Append("table.bodyStyle td.total {")
                MySB.Append(vbNewLine)
                MySB.Append("font-family:Arial;font-size:8pt;")
                MySB.Append("cellpadding:0;")
                MySB.Append("border-style:groove;")
                MySB.Append(vbNewLine)
                MySB.Append("border-bottom-width:0px;")
                MySB.Append(vbNewLine)
                MySB.Append("border-top-width:1px;")
                MySB.Append(vbNewLine)
                MySB.Append("border-right-width:0px;")
                MySB.Append(vbNewLine)
                MySB.Append("border-left-width:0px;}")
                MySB.Append(vbNewLine)
                ' In print, thead shows as a table header group, so a page's header rows repeat on
                ' each printed sheet that the table spans.
                MySB.Append("@media print {")
                MySB.Append("thead {display: table-header-group;}")
                MySB.Append("}")
                MySB.Append(vbNewLine)
                ' RunReport inserts a paragraph of class break between cost centers so each one
                ' starts on a new printed page.
                MySB.Append("p.break { page-break-before: always; }")
                MySB.Append(vbNewLine)
                MySB.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                MySB.Append("</style>")
                MySB.Append(vbNewLine)
                MySB.Append("<table width = ""100%"" border = ""0"">")
                MySB.Append(vbNewLine)
                mHTML = MySB.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
    ''' <summary>
    ''' Main entry: loads the data, fills the aging buckets, writes the head through RunHTMLReport
    ''' and appends one page per cost center that has account rows. A failing query or page stops
    ''' the run with False and erMsg set. The running fields shared with RunHTMLReportPage are reset
    ''' here for each page, and elapsed time is logged in Finally on every exit.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            'First build the dataset
            Dim sql As String = ""
            Dim bNeedsLastPayment As Boolean = False
            If Not mURD Is Nothing Then
                ' A last payment amount or date column in the definition makes the total procedure
                ' return last payment data; without a definition the flag stays False.
                For Each oItem As UserReportDefinition.URDCol In mURD.URDColumns1
                    If oItem.ColumnType = UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount Or oItem.ColumnType = UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate Then
                        bNeedsLastPayment = True
                        Exit For
                    End If
                Next
            End If
            ' Moves the as-of time to the end of its day, e.g. day D at 10:30 becomes day D at
            ' 23:59:59, so the ranges below end on that day's last second.
            mASOfDate = New DateTime(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59)
            mDS = New DataSet
            ' Cost centers go into "CC", then become ComboObj items of ID and "Number-Name" text,
            ' e.g. number 12 with name North gives "12-North".
            sql = "EXEC LoadCostCenters " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True)
            If Not DT.SelectFill(sql, "CC", mDS, erMsg) Then
                Return False
            End If
            mCostCenters = New ArrayList
            For Each drCC As DataRow In mDS.Tables("CC").Rows
                Dim obj As New SharedObjects.ComboObj(AlmeVo.xNullFunctions.iNull(drCC("CostCenterID"), 0, True), AlmeVo.xNullFunctions.sNull(drCC("CostCenterNumber"), 0, True) & "-" & AlmeVo.xNullFunctions.sNull(drCC("CostCenterName"), 0, True))
                mCostCenters.Add(obj)
            Next
            ' Added last, so its page, if kept by the filter below, comes after the named cost
            ' centers.
            mCostCenters.Add(New SharedObjects.ComboObj(0, "NONE"))

            ' Account balances by transaction account, cost center and posting code, filtered by
            ' the posting code list. The SQL text is built by joining each value as converted by
            ' the null helpers.
            sql = "EXEC  [GetLateClientOpenBalancesByTAcctCCPC] " & AlmeVo.xNullFunctions.iNull(ClientID, 0, True) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1, True) & "," & AlmeVo.xNullFunctions.bNull(mIncludeCurrent, 1, True) & ", " & AlmeVo.xNullFunctions.dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1, True) & ", " & AlmeVo.xNullFunctions.bNull(bNeedsLastPayment, 1, True) & ", " & AlmeVo.xNullFunctions.sNull(mPCIDS, 1, True)
            If Not DT.SelectFill(sql, "total", mDS, erMsg) Then
                Return False
            End If

            ' Posting code totals per cost center. This call is not given the posting code list,
            ' so the selection is applied later against the "PCS" rows.
            sql = "EXEC [GetLateClientOpenBalancesPCSummaryCC] " & AlmeVo.xNullFunctions.iNull(ClientID, 0, True) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1, True) & "," & AlmeVo.xNullFunctions.bNull(mIncludeCurrent, 1, True) & "," & AlmeVo.xNullFunctions.dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1, True)
            If Not DT.SelectFill(sql, "PCtotal", mDS, erMsg) Then
                Return False
            End If
            ' Keeps, in order, only cost centers with at least one "total" row. This does not look
            ' at balances, so a cost center whose rows all have zero balance still gets a page
            ' with no line items.
            Dim tmpCC As New ArrayList
            For Each obj As SharedObjects.ComboObj In mCostCenters
                If mDS.Tables("total").Select("CostCenterID = " & AlmeVo.xNullFunctions.iNull(obj.ID, 1, True)).Length > 0 Then
                    tmpCC.Add(obj)
                End If
            Next
            mCostCenters = tmpCC
            ' Bucket ranges for an as-of day D: 90+ days runs from a far-past start date to the
            ' end of D-90, 60 days from D-89 to D-60, 30 days from D-59 to D-30, and current from
            ' D-29 to D. Each lower bound is set to midnight and each upper bound to 23:59:59, so
            ' the four ranges cover consecutive days without overlap.
            Dim TempDate As New DateTime(1800, 1, 1)
            Dim TempDate2 As Date = mASOfDate.AddDays(-90)
            TempDate2 = New Date(TempDate2.Year, TempDate2.Month, TempDate2.Day, 23, 59, 59)
            'late 90
            sql = "EXEC [GetLateClientOpenBalancesByRangeTAcctCCPC] " & AlmeVo.xNullFunctions.iNull(ClientID, 0, True) & "," & AlmeVo.xNullFunctions.dNull(TempDate, 1, True) & "," & AlmeVo.xNullFunctions.dNull(TempDate2, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1, True) & ", " & AlmeVo.xNullFunctions.sNull(mPCIDS, 1, True)
            ' Each range query fills an account-level table and a matching posting-code summary
            ' table; the as-of date is passed alongside the range.
            If Not DT.SelectFill(sql, "late90", mDS, erMsg) Then
                Return False
            End If
            sql = "EXEC [GetLateClientOpenBalancesByRangePCSummaryCC] " & AlmeVo.xNullFunctions.iNull(ClientID, 0, True) & "," & AlmeVo.xNullFunctions.dNull(TempDate, 1, True) & "," & AlmeVo.xNullFunctions.dNull(TempDate2, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1, True) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1, True) & "," & AlmeVo.xNullFunctions.bNull(mIncludeCurrent, 1, True)
            If Not DT.SelectFill(sql, "PClate90", mDS, erMsg) Then
                Return False
            End If

            'Late 60 (What is due for days 60-89)
            TempDate = mASOfDate.AddDays(-89)
            TempDate = New Date(TempDate.Year, TempDate.Month, TempDate.Day, 0, 0, 0)
            TempDate2 = mASOfDate.AddDays(-60)
            TempDate2 = New Date(TempDate2.Year, TempDate2.Month, TempDate2.Day, 23, 59, 59)

            sql = "EXEC  [GetLateClientOpenBalancesByRangeTAcctCCPC] " & AlmeVo.xNullFunctions.iNull(ClientID, 0, True) & "," & AlmeVo.xNullFunctions.dNull(TempDate, 1, True) & "," & AlmeVo.xNullFunctions.dNull(TempDate2, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1, True) & ", " & AlmeVo.xNullFunctions.sNull(mPCIDS, 1, True)
            If Not DT.SelectFill(sql, "late60", mDS, erMsg) Then
                Return False
            End If
            sql = "EXEC [GetLateClientOpenBalancesByRangePCSummaryCC] " & AlmeVo.xNullFunctions.iNull(ClientID, 0, True) & "," & AlmeVo.xNullFunctions.dNull(TempDate, 1, True) & "," & AlmeVo.xNullFunctions.dNull(TempDate2, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1, True) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1, True) & "," & AlmeVo.xNullFunctions.bNull(mIncludeCurrent, 1, True)
            If Not DT.SelectFill(sql, "PClate60", mDS, erMsg) Then
                Return False
            End If
            'late 30(what is due for days 30-59)
            TempDate = mASOfDate.AddDays(-59)
            TempDate = New Date(TempDate.Year, TempDate.Month, TempDate.Day, 0, 0, 0)
            TempDate2 = mASOfDate.AddDays(-30)
            TempDate2 = New Date(TempDate2.Year, TempDate2.Month, TempDate2.Day, 23, 59, 59)
            sql = "EXEC  [GetLateClientOpenBalancesByRangeTAcctCCPC] " & AlmeVo.xNullFunctions.iNull(ClientID, 0, True) & "," & AlmeVo.xNullFunctions.dNull(TempDate, 1, True) & "," & AlmeVo.xNullFunctions.dNull(TempDate2, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1, True) & ", " & AlmeVo.xNullFunctions.sNull(mPCIDS, 1, True)
            If Not DT.SelectFill(sql, "late30", mDS, erMsg) Then
                Return False
            End If
            sql = "EXEC [GetLateClientOpenBalancesByRangePCSummaryCC] " & AlmeVo.xNullFunctions.iNull(ClientID, 0, True) & "," & AlmeVo.xNullFunctions.dNull(TempDate, 1, True) & "," & AlmeVo.xNullFunctions.dNull(TempDate2, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1, True) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1, True) & "," & AlmeVo.xNullFunctions.bNull(mIncludeCurrent, 1, True)
            If Not DT.SelectFill(sql, "PClate30", mDS, erMsg) Then
                Return False
            End If
            'Current
            TempDate = mASOfDate.AddDays(-29)
            TempDate = New Date(TempDate.Year, TempDate.Month, TempDate.Day, 0, 0, 0)
            TempDate2 = mASOfDate
            TempDate2 = New Date(TempDate2.Year, TempDate2.Month, TempDate2.Day, 23, 59, 59)


            sql = "EXEC  [GetLateClientOpenBalancesByRangeTAcctCCPC] " & AlmeVo.xNullFunctions.iNull(ClientID, 0, True) & "," & AlmeVo.xNullFunctions.dNull(TempDate, 1, True) & "," & AlmeVo.xNullFunctions.dNull(TempDate2, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1, True) & ", " & AlmeVo.xNullFunctions.sNull(mPCIDS, 1, True)
            If Not DT.SelectFill(sql, "current", mDS, erMsg) Then
                Return False
            End If
            sql = "EXEC [GetLateClientOpenBalancesByRangePCSummaryCC] " & AlmeVo.xNullFunctions.iNull(ClientID, 0, True) & "," & AlmeVo.xNullFunctions.dNull(TempDate, 1, True) & "," & AlmeVo.xNullFunctions.dNull(TempDate2, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1, True) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1, True) & "," & AlmeVo.xNullFunctions.bNull(mIncludeCurrent, 1, True)
            If Not DT.SelectFill(sql, "PCcurrent", mDS, erMsg) Then
                Return False
            End If

            ' Reporting posting codes for the client; only those whose ID is in mPCIDS get summary
            ' totals.
            sql = "EXEC [LoadReportingPostingCodes] " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True)
            If Not DT.SelectFill(sql, "PCS", mDS, erMsg) Then
                Return False
            End If

            ' The bucket columns start as DBNull on every row and are filled below;
            ' RunHTMLReportPage sorts and sums on these names.
            mDS.Tables("total").Columns.Add("current", GetType(Decimal))
            mDS.Tables("total").Columns.Add("late30", GetType(Decimal))
            mDS.Tables("total").Columns.Add("late60", GetType(Decimal))
            mDS.Tables("total").Columns.Add("late90", GetType(Decimal))
            Dim MySB As New Text.StringBuilder
            ' The head must be written before the pages, since its assignment replaces mHTML.
            If Not RunHTMLReport(erMsg) Then Return False

            For Each CC As SharedObjects.ComboObj In mCostCenters
                For Each dr As DataRow In mDS.Tables("total").Select("CostCenterID = " & AlmeVo.xNullFunctions.iNull(CC.ID, 1, True))
                    'late 90
                    For Each drlate90 As DataRow In mDS.Tables("late90").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(dr("UnitAccountID"), 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(dr("TAcctID"), 0, True) & " AND CostCenterID = " & AlmeVo.xNullFunctions.iNull(CC.ID, 1, True))
                        If xNullFunctions.decNull(drlate90("Balance"), 0, True) > 0 Then
                            If dr("late90") Is DBNull.Value Then dr("late90") = 0
                            dr("late90") += drlate90("Balance")
                        End If
                    Next
                    'late 60
                    For Each drlate60 As DataRow In mDS.Tables("late60").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(dr("UnitAccountID"), 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(dr("TAcctID"), 0, True) & " AND CostCenterID = " & AlmeVo.xNullFunctions.iNull(CC.ID, 1, True))
                        If xNullFunctions.decNull(drlate60("Balance"), 0, True) > 0 Then
                            If dr("late60") Is DBNull.Value Then dr("late60") = 0
                            dr("late60") += drlate60("Balance")
                        End If
                    Next
                    'late 30
                    For Each drlate30 As DataRow In mDS.Tables("late30").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(dr("UnitAccountID"), 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(dr("TAcctID"), 0, True) & " AND CostCenterID = " & AlmeVo.xNullFunctions.iNull(CC.ID, 1, True))
                        If xNullFunctions.decNull(drlate30("Balance"), 0, True) > 0 Then
                            If dr("late30") Is DBNull.Value Then dr("late30") = 0
                            dr("late30") += drlate30("Balance")
                        End If
                    Next
                    'current
                    For Each drcurrent As DataRow In mDS.Tables("current").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(dr("UnitAccountID"), 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(dr("TAcctID"), 0, True) & " AND CostCenterID = " & AlmeVo.xNullFunctions.iNull(CC.ID, 1, True))
                        If xNullFunctions.decNull(drcurrent("Balance"), 0, True) > 0 Then
                            If dr("current") Is DBNull.Value Then dr("current") = 0
                            dr("current") += drcurrent("Balance")
                        End If
                    Next
                Next
                ' A fresh list per cost center, so the summary on each page covers only that cost
                ' center.
                mPostingCodeObjects = New ArrayList
                ' The "Used" columns are added once per DataSet, and the check on "PCcurrent"
                ' decides for all five tables. Table names are looked up without regard to case
                ' here, so "PCLate90" finds "PClate90".
                If Not mDS.Tables("PCcurrent").Columns.Contains("Used") Then
                    mDS.Tables("PCtotal").Columns.Add("Used", GetType(String))
                    mDS.Tables("PCLate90").Columns.Add("Used", GetType(String))
                    mDS.Tables("PCLate60").Columns.Add("Used", GetType(String))
                    mDS.Tables("PCLate30").Columns.Add("Used", GetType(String))
                    mDS.Tables("PCcurrent").Columns.Add("Used", GetType(String))
                End If
                'For each CC add the posting codes
                For Each drPC As DataRow In mDS.Tables("PCS").Rows
                    ' The ID is matched as text against the split list, e.g. "3,7" contains ID 7
                    ' as "7". An empty list splits to a single empty string, which no ID matches,
                    ' so no summary rows are built.
                    If mPCIDS.Split(","c).Contains(CStr(xNullFunctions.iNull(drPC("PostingCodeID"), 0, True))) Then
                        Dim pct As New PostingCodeTotals
                        pct.PostingCode = xNullFunctions.sNull(drPC("PostingCode"), 0, True)
                        pct.PostingCodeID = xNullFunctions.iNull(drPC("PostingCodeID"), 0, True)
                        mPostingCodeObjects.Add(pct)
                        ' Each summary table adds this code's balances for this cost center into
                        ' one field of pct, and each row used is marked "X".
                        For Each dr As DataRow In mDS.Tables("PCtotal").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(pct.PostingCodeID, 1, True) & " AND CostCenterID = " & AlmeVo.xNullFunctions.iNull(CC.ID, 1, True))
                            pct.TotalSum += xNullFunctions.decNull(dr.Item("Balance"), 0, True)
                            dr.Item("Used") = "X"
                        Next
                        'late 90
                        For Each drlate90 As DataRow In mDS.Tables("PCLate90").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(pct.PostingCodeID, 1, True) & " AND CostCenterID = " & AlmeVo.xNullFunctions.iNull(CC.ID, 1, True))
                            pct.Total90 += xNullFunctions.decNull(drlate90.Item("Balance"), 0, True)
                            drlate90.Item("Used") = "X"
                        Next
                        'late 60
                        For Each drlate60 As DataRow In mDS.Tables("PCLate60").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(pct.PostingCodeID, 1, True) & " AND CostCenterID = " & AlmeVo.xNullFunctions.iNull(CC.ID, 1, True))
                            pct.Total60 += xNullFunctions.decNull(drlate60.Item("Balance"), 0, True)
                            drlate60.Item("Used") = "X"
                        Next
                        'late 30
                        For Each drlate30 As DataRow In mDS.Tables("PCLate30").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(pct.PostingCodeID, 1, True) & " AND CostCenterID = " & AlmeVo.xNullFunctions.iNull(CC.ID, 1, True))
                            pct.Total30 += xNullFunctions.decNull(drlate30.Item("Balance"), 0, True)
                            drlate30.Item("Used") = "X"
                        Next
                        'current
                        For Each drcurrent As DataRow In mDS.Tables("PCcurrent").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(pct.PostingCodeID, 1, True) & " AND CostCenterID = " & AlmeVo.xNullFunctions.iNull(CC.ID, 1, True))
                            pct.TotalCurrent += xNullFunctions.decNull(drcurrent.Item("Balance"), 0, True)
                            drcurrent.Item("Used") = "X"
                        Next
                    End If
                Next
                ' Zeroed before each page so that page's totals and counts cover only its own cost
                ' center.
                mCurrSum = 0
                mTotalSum = 0
                m30Sum1 = 0
                m60Sum = 0
                m90Sum = 0
                m30count = 0
                m60count = 0
                m90count = 0
                mCurrcount = 0
                ' CC.Text, "Number-Name" or "NONE", goes into the page's title line.
                MySB.Append(RunHTMLReportPage(CC.ID, CC.Text, erMsg))
                ' erMsg must be empty when RunReport is called, since any text in it here stops
                ' the run after the first page.
                If erMsg <> "" Then
                    Return False
                End If
                ' Page breaks go between pages only. IndexOf finds this entry's position in the
                ' filtered list, so no break follows the last one.
                If mCostCenters.IndexOf(CC) < mCostCenters.Count - 1 Then
                    MySB.Append("<p class=""break"">&nbsp;</p>")
                End If
            Next

            MySB.Append("</table>")
            MySB.Append(vbNewLine)
            MySB.Append("</body>")
            MySB.Append("</html>")
            ' Appended after the head written by RunHTMLReport, completing the document.
            mHTML += MySB.ToString
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
        Return True
    End Function
    Private Function GetAddress(ByVal dr As DataRow) As String
        GetAddress = ""
        If xNullFunctions.sNull(dr("Address1"), 0, True) <> "" Then
            GetAddress = GetAddress & xNullFunctions.sNull(dr("Address1"), 0, True)
        End If
        If xNullFunctions.sNull(dr("Address1"), 0, True) <> "" Then
            GetAddress = GetAddress & IIf(GetAddress = "", "", " ") & xNullFunctions.sNull(dr("Address1"), 0, True)
        End If
    End Function
End Class
