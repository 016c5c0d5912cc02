' Builds an accounts-receivable aging report as HTML for one client, limited to a single cost
' center. RunReport must run first. It loads the open-balance and aging-bucket tables into mDS and
' keeps each open transaction only in its oldest bucket. When the summary is on, it also sums
' balances per posting code into mPostingCodeObjects, then calls RunHTMLReport. RunHTMLReport
' reads that shared state and renders one of two layouts: one driven by the user report definition
' mURD, or a fixed eight-column layout when mURD is Nothing. Both layouts count accounts per
' bucket into shared counters, which a trailing script writes into the column headers.
Imports CaliberData.Data
Imports AlmeVo.xNullFunctions
Imports System.Data.OleDb
Imports CaliberData
Imports AlmeVo
Imports CommonClasses
Imports AlmeVo.Enums
Imports CaliberData.Helper
Imports System.Text
Imports LoggingService


''' <summary>
''' Each instance is built for one client, one as-of date and one cost center. RunReport refills the
''' instance's DataSet and then renders it, so an instance holds the results of its latest run only.
''' </summary>
Public Class ArAgingReportDetailBySingleCC
    Inherits ReportBase

    ''' <summary>
    ''' Passed to the open-balance and posting-code summary procedures as the include-prior-owners
    ''' flag. The first constructor forces it to True and the second copies the definition's
    ''' IncludePriorOwners. The configured layout filters printed rows again against the
    ''' definition's own owner flags, so this field shapes what is fetched, not what is finally
    ''' shown.
    ''' </summary>
    Private mIncludePrior As Boolean = False
    ''' <summary>
    ''' Anchor for every aging window in RunReport. Its time of day does not matter there, because
    ''' each window boundary is rebuilt from its year, month and day at either midnight or 23:59:59.
    ''' </summary>
    Private mAsOfDate As Date


    ''' <summary>
    ''' Holds the tables RunReport loads, looked up by name: total, late90, late60, late30, current
    ''' and PCS. When the posting code summary is on it also holds PClate90, PClate60, PClate30,
    ''' PCcurrent and PCtotal. It is Nothing until RunReport runs, so rendering before that throws
    ''' inside RunHTMLReport's handler and returns False.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Nothing selects the fixed eight-column layout in RunHTMLReport. Otherwise the definition's
    ''' columns, sort column and order, owner filters and style section drive the whole output.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' When True, the page ends with a script that writes the per-bucket account counts into the
    ''' header spans; when False, those spans stay empty.
    ''' </summary>
    Private ShowCounts As Boolean
    ''' <summary>
    ''' These counts are set back to zero at the start of each render, so each run counts only
    ''' its own accounts.
    ''' </summary>
    Private countCurrent As Integer
    Private count30 As Integer
    Private count60 As Integer
    Private count90 As Integer
    ''' <summary>
    ''' Holds one PostingCodeTotals per row of the PCS table, in that table's order, each with
    ''' bucket sums taken from the PC summary tables. RunReport recreates it on every run and fills
    ''' it only when mBShowPostingCodeSummary is True. Both summary renderers iterate it.
    ''' </summary>
    Private mPostingCodeObjects As ArrayList
    ''' <summary>
    ''' Decides whether RunReport fetches the five posting-code summary tables and also whether
    ''' RunHTMLReport renders the summary block. Both uses read the same field, so the renderer
    ''' never looks for summary data that was not built.
    ''' </summary>
    Private mBShowPostingCodeSummary As Boolean = False
    ''' <summary>
    ''' Passed as the last argument to every cost-center procedure in RunReport. Zero makes
    ''' CheckCostCenterName label the report NONE instead of looking a name up.
    ''' </summary>
    Private mCostCenterID As Integer = 0
    ''' <summary>
    ''' Shown HTML-encoded after the report title in the second header line of both layouts.
    ''' </summary>
    Private mCostCenterName As String = ""

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "ARAgingReportDetail"
        End Get
    End Property

    ''' <summary>
    ''' Builds the report without a user definition, so RunHTMLReport takes the fixed layout. Prior
    ''' owners are always fetched here, and the posting code summary choice comes from the caller.
    ''' CheckCostCenterName runs last because it reads the id and name fields set just above it.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal bShowCounts As Boolean, ByVal bShowPostingCodeSummary As Boolean, ByVal iCostCenterID As Integer, ByVal sCostCenterName As String)
        MyBase.New(_cp, ReportTypes.ARAgingReportDetail)
        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        mIncludePrior = True
        mAsOfDate = dAsOfDate
        Me.ShowCounts = bShowCounts
        mBShowPostingCodeSummary = bShowPostingCodeSummary
        mCostCenterID = iCostCenterID
        mCostCenterName = sCostCenterName
        CheckCostCenterName()
    End Sub


    ''' <summary>
    ''' Builds the report from a user definition. urd must not be Nothing, since its
    ''' IncludePriorOwners and ShowPostingCodeSummary are read at once. Storing it in mURD makes
    ''' RunHTMLReport take the configured branch, and the summary flag follows the definition rather
    ''' than a separate argument.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal urd As UserReportDefinition, ByVal bShowCounts As Boolean, ByVal iCostCenterID As Integer, ByVal sCostCenterName As String)
        MyBase.New(_cp, ReportTypes.ARAgingReportDetail)
        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        mIncludePrior = urd.IncludePriorOwners
        mAsOfDate = dAsOfDate
        mURD = urd
        Me.ShowCounts = bShowCounts
        mBShowPostingCodeSummary = mURD.ShowPostingCodeSummary
        mCostCenterID = iCostCenterID
        mCostCenterName = sCostCenterName
        CheckCostCenterName()
    End Sub


    Public Sub CheckCostCenterName()
        If mCostCenterID = 0 Then
            mCostCenterName = "NONE"
        Else
            If mCostCenterName = "" Then
                Dim oParams As New ArrayList
                oParams.Add(BuildParam(OleDbType.Integer, mCostCenterID, "@CostCenterID"))
                Dim params() As OleDbParameter = oParams.ToArray(GetType(OleDbParameter))
                Dim erMsg As String = ""
                Dim bOK As Boolean = DT.ExecuteSPScalarObject("[GetCostCenterName]", params, mCostCenterName, erMsg)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Renders the tables in mDS into one HTML page. It resets the four counters, then takes the
    ''' configured branch when mURD is set and the fixed branch when it is not. An exception while
    ''' building the page becomes a False result with its message in erMsg, and CloseStream runs on
    ''' both the success and failure paths. Exceptions that escape, such as one from CloseStream,
    ''' are logged as faults and rethrown. The finally block logs the elapsed milliseconds whether
    ''' the method returns or throws.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim watch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try
                Dim sb As StringBuilder = New StringBuilder()
                countCurrent = 0
                count30 = 0
                count60 = 0
                count90 = 0
                If Not mURD Is Nothing Then
                    mURD.SortColumns()

                    ' An empty definition name keeps the title passed to the constructor. A
                    ' non-empty one replaces ReportTitle on the instance, so it also shows in the
                    ' page title and header.
                    If mURD.ReportName <> "" Then
                        ReportTitle = mURD.ReportName
                    End If
                    sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>")
                    sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                    sb.Append("</title>")
                    ' fPrint hides the elements with ids lPrint and lClose while window.print
                    ' runs, then shows them again, so those controls do not appear on paper.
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
                    ' The cell classes written below are built from column type names, with
                    ' Amount, amounttotal or total prefixes on money and totals cells; the style
                    ' section produced here is what styles them in this layout.
                    sb.Append(Functions.BuildStyleSection(mURD, True))
                    sb.Append("<table width = ""100%"" border = ""0"">")
                    sb.Append(vbCrLf)
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""4""  border=""0"">")
                    sb.Append("<thead>")
                    ' Each title row is one cell whose colspan equals the visible column count, so
                    ' the client name, title and period line stretch across the whole table.
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append((mURD.VisibleColumnCount * 1).ToString())
                    sb.Append(""">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append((mURD.VisibleColumnCount * 1).ToString())
                    sb.Append(""">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                    sb.Append(": ")
                    sb.Append(System.Net.WebUtility.HtmlEncode(mCostCenterName))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append((mURD.VisibleColumnCount * 1).ToString())
                    sb.Append(""">Period Through: ")
                    ' ToShortDateString formats with the current culture's short date pattern, so
                    ' the period line follows the server's regional settings.
                    sb.Append(mAsOfDate.ToShortDateString)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td>&nbsp;</td></tr>")

                    sb.Append("<tr>")
                    ' Carries the type of the most recent non-blank included column, so a Blank
                    ' column's header takes the class of the column to its left. Example: included
                    ' ARAgingDetailTotalDue, Blank, ARAgingDetailCurrentDue give header classes
                    ' ARAgingDetailTotalDue, ARAgingDetailTotalDue, ARAgingDetailCurrentDue. A
                    ' Blank column that comes first gets class Blank.
                    Dim lastCT As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank

                    For Each col As UserReportDefinition.URDCol In mURD.URDColumns1

                        If col.Include Then
                            If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                lastCT = col.ColumnType
                            Else
                                ' Blank columns get a non-breaking space as their header text,
                                ' which keeps their header cell from collapsing to nothing.
                                col.DisplayName = "&nbsp;"
                            End If

                            ' Each of the four bucket headers carries an empty span with a fixed
                            ' id (sCur, s30, s60, s90) that the count script fills at the end.
                            ' Other headers get no span, so leaving a bucket column out also
                            ' leaves its count unwritten.
                            Select Case col.ColumnType
                                Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                    sb.Append("<th class=""")

                                    sb.Append(lastCT.ToString)
                                    sb.Append(""" align=""")
                                    sb.Append(col.HeaderAlign)
                                    sb.Append(""">")
                                    ' DisplayName is written without encoding, which is what
                                    ' lets the &nbsp; placeholder render as a space.
                                    sb.Append(col.DisplayName)
                                    sb.Append("<span id=""sCur""></span></th>")
                                Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                    sb.Append("<th class=""")
                                    sb.Append(lastCT.ToString)
                                    sb.Append(""" align=""")
                                    sb.Append(col.HeaderAlign)
                                    sb.Append(""">")
                                    sb.Append(col.DisplayName)
                                    sb.Append("<span id=""s30""></span></th>")
                                Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                    sb.Append("<th class=""")
                                    sb.Append(lastCT.ToString)
                                    sb.Append(""" align=""")
                                    sb.Append(col.HeaderAlign)
                                    sb.Append(""">")
                                    sb.Append(col.DisplayName)
                                    sb.Append("<span id=""s60""></span></th>")
                                Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                    sb.Append("<th class=""")
                                    sb.Append(lastCT.ToString)

                                    sb.Append(""" align=""")
                                    sb.Append(col.HeaderAlign)
                                    sb.Append(""">")
                                    sb.Append(col.DisplayName)
                                    sb.Append("<span id=""s90""></span></th>")
                                Case Else
                                    sb.Append("<th class=""")

                                    sb.Append(lastCT.ToString)

                                    sb.Append(""" align=""")

                                    sb.Append(col.HeaderAlign)

                                    sb.Append(""">")

                                    sb.Append(col.DisplayName)

                                    sb.Append("</th>")
                            End Select
                        End If
                    Next
                    sb.Append("</tr>")
                    sb.Append("</thead>")


                    ' Running totals for the totals row. currentTotal, due30, due60 and due90 add
                    ' every row of their bucket for the printed accounts, including rows at or
                    ' below zero that get no detail line. totalBalance adds each printed account's
                    ' balance.
                    Dim currentTotal As Decimal = 0
                    Dim due30 As Decimal = 0
                    Dim due60 As Decimal = 0
                    Dim due90 As Decimal = 0
                    Dim totalBalance As Decimal = 0
                    Dim sort As String = ""
                    Dim sortBy As UserReportDefinition.ColumnTypes
                    Dim b7 As Boolean = False
                    ' Maps the chosen sort column to a column name of the total table. The four
                    ' bucket amount columns map to an empty sort, as does any column type not
                    ' listed. A unit number sort also leaves the sort empty but sets b7, so the
                    ' custom sorter below orders the rows instead.
                    sortBy = mURD.SortColumn
                    Select Case sortBy
                        Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                            sort = ""
                        Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                            sort = ""
                        Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                            sort = ""
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailAccountNumber
                            sort = "AccountNumber"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                            sort = ""
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailDisplayName
                            sort = "displayname"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailLastName1
                            sort = "lastname1"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailFirstName1
                            sort = "firstname1"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                            sort = "balance"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailUnitNumber
                            b7 = True
                            sort = ""
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailUnitAddress
                            sort = "address1"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                            sort = "postingcode"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailDelinquencyStatus
                            sort = "status"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCAlternateStatus
                            sort = "alt status"
                        Case UserReportDefinition.ColumnTypes.GroupCode
                            sort = "GroupCode"
                        Case UserReportDefinition.ColumnTypes.GroupName
                            sort = "GroupName"
                    End Select
                    If sort <> "" Then
                        ' SortORder ASC adds ASC, and only the DESC value adds DESC. Any other
                        ' value leaves the sort without a direction, which DataTable.Select
                        ' treats as ascending.
                        If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                            sort += " ASC"
                        ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                            sort += " DESC"
                        End If
                    End If
                    ' Default column for the posting code label in the summary block. Only the
                    ' summary block replaces it, and it keeps this type when the first included
                    ' column is already an amount column.
                    Dim ctToAdd As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.ARAgingTransactionAccount

                    ' Select with an empty filter returns every row of the total table as an
                    ' array, ordered by the sort string when one was built.
                    Dim dra() As DataRow = mDS.Tables("total").Select("", sort)
                    ' For a unit number sort, the array is reordered with UnitLotNumberSorter. Its
                    ' ascending flag is True only when SortORder is ASC.
                    If b7 Then
                        Array.Sort(dra, New Sorters.UnitLotNumberSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                    End If
                    ' lastCT is reset to Blank here and nothing in the account loop reassigns it,
                    ' so detail filler cells that use it get class Blank.
                    lastCT = UserReportDefinition.ColumnTypes.Blank
                    ' The anchor column where each detail line's date and description go. It is
                    ' chosen while writing the first printed account row and then kept for every
                    ' later account and for the totals row.
                    Dim lastCol As UserReportDefinition.URDCol = Nothing
                    Dim colSpan As Integer = 0
                    ' Set to True once the walk reaches lastCol, marking the columns that the
                    ' description cell covers or that follow it.
                    Dim b14 As Boolean = False
                    For Each dr As DataRow In dra
                        Dim bIncludeCurrent As Boolean = False
                        Dim bIncludeThirty As Boolean = False
                        Dim bIncludeSixty As Boolean = False
                        Dim bIncludeNinety As Boolean = False
                        Dim bIncludeByPC As Boolean = False
                        ' A row counts as a prior-owner row only when the total table has a
                        ' PriorOwner column; without that column every row is treated as a current
                        ' owner. The account is printed when the definition switches its owner
                        ' kind on, so with both flags off no account is printed.
                        If dr.Table.Columns.Contains("PriorOwner") Then
                            bIncludeByPC = bNull(dr("PriorOwner"))
                        End If
                        If (bIncludeByPC And mURD.IncludePriorOwners) Or (Not bIncludeByPC And mURD.IncludeCurrentOwners) Then
                            ' Only accounts with a positive balance are printed or totalled. Zero
                            ' and credit balances are skipped together with all of their detail
                            ' rows and bucket counts.
                            If decNull(dr("balance")) > 0 Then
                                totalBalance += decNull(dr("balance"))

                                Dim sMJT As String = If(sNull(dr("UnitNumber")) = "", sNull(dr("LotNumber")), sNull(dr("UnitNumber")))

                                sb.Append("<tr>")
                                ' Writes the account's summary row. TotalDue gets an
                                ' Amount-prefixed class, Blank gets an empty cell, and group name,
                                ' group code and capital status cells are written empty. Every
                                ' other included column shows GetColumnValue for the row, which
                                ' also receives the definition's prior-owner field.
                                For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If col.Include Then
                                        Select Case col.ColumnType
                                            Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                                                sb.Append("<td class=""Amount")
                                                sb.Append(col.ColumnType.ToString)
                                                sb.Append(""" align=""")
                                                sb.Append(col.TextAlign)
                                                sb.Append(""">")
                                                sb.Append(col.GetColumnValue(dr, mURD.PriorOwnerField))
                                                sb.Append("</td>")
                                            Case UserReportDefinition.ColumnTypes.Blank
                                                sb.Append("<td>&nbsp;</td>")

                                            Case UserReportDefinition.ColumnTypes.GroupName, UserReportDefinition.ColumnTypes.GroupCode, UserReportDefinition.ColumnTypes.CapitalStatus
                                                sb.Append("<td class=""")
                                                sb.Append(col.ColumnType.ToString)
                                                sb.Append(""" align=""")
                                                sb.Append(col.TextAlign)
                                                sb.Append("""></td>")

                                            Case Else
                                                sb.Append("<td class=""")
                                                sb.Append(col.ColumnType.ToString)
                                                sb.Append(""" align=""")
                                                sb.Append(col.TextAlign)
                                                sb.Append(""">")
                                                sb.Append(col.GetColumnValue(dr, mURD.PriorOwnerField))
                                                sb.Append("</td>")
                                        End Select
                                        ' lastCol takes the first included column of a name,
                                        ' account, address or status kind, and the check on
                                        ' Nothing keeps that first choice. Unit number, amount and
                                        ' posting code columns are never candidates here, so they
                                        ' never receive the description.
                                        If lastCol Is Nothing AndAlso _
                                                (col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailAccountNumber Or _
                                                col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailDisplayName Or _
                                                col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailFirstName1 Or _
                                                col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailLastName1 Or _
                                                col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailUnitAddress Or _
                                                col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailDelinquencyStatus Or _
                                                col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailAlternateStatus) Then
                                            lastCol = col
                                        End If

                                    End If
                                Next
                                sb.Append("</tr>")

                                ' When no included column is one of those kinds, the first
                                ' included column of any type becomes the anchor instead.
                                If lastCol Is Nothing Then
                                    For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                        If col.Include Then
                                            lastCol = col
                                            Exit For
                                        End If
                                    Next
                                End If

                                ' Counts how many columns the description cell must cover: from
                                ' lastCol up to, but not including, the first CurrentDue or
                                ' PostingCode column after it. Example: included Unit,
                                ' AccountNumber, DisplayName, TotalDue, PostingCode, CurrentDue,
                                ' with lastCol AccountNumber. colSpan goes 1 to 2 to 3 to 4 over
                                ' AccountNumber, DisplayName and TotalDue, stops at PostingCode,
                                ' and the subtraction below leaves 3.
                                colSpan = 1
                                b14 = False
                                For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If col.Include Then
                                        If col Is lastCol Then
                                            b14 = True
                                        End If
                                        If b14 Then
                                            Select Case col.ColumnType
                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue, UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                    Exit For
                                                Case Else
                                                    colSpan += 1
                                            End Select

                                        End If
                                    End If

                                Next
                                ' Starting at 1 makes the count one too high, so one is taken off.
                                ' Math.Max keeps the span at 1 when lastCol is itself the stopping
                                ' column, which can happen when the fallback picked CurrentDue and
                                ' the count ends at 0.
                                colSpan = Math.Max(1, colSpan - 1)

                                ' Current-bucket rows for this account, matched on UnitAccountID.
                                ' Only positive rows get a line, and the first such row raises
                                ' countCurrent once per account through bIncludeCurrent.
                                For Each r As DataRow In mDS.Tables("current").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1))
                                    b14 = False
                                    Dim bal As Decimal = decNull(r("Balance"))
                                    If bal > 0 Then
                                        If Not bIncludeCurrent Then
                                            countCurrent += 1
                                            bIncludeCurrent = True
                                        End If
                                        sb.Append("<tr>")

                                        ' Columns before lastCol get filler cells. lastCol writes
                                        ' the spanning date and description cell and sets b14,
                                        ' which suppresses cells until a PostingCode or CurrentDue
                                        ' column clears it. Outside the span, PostingCode gets its
                                        ' own cell with the row's code and CurrentDue gets the
                                        ' amount. Later included columns get filler. In the
                                        ' example above the row is: filler, a span of 3, the code,
                                        ' then the amount.
                                        For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                            If col.Include Then
                                                If col Is lastCol Then
                                                    sb.Append("<td colspan=""")
                                                    sb.Append(colSpan.ToString)
                                                    sb.Append(""" class=""")
                                                    sb.Append(col.ColumnType.ToString)
                                                    sb.Append(""" align=""")
                                                    sb.Append(col.TextAlign)
                                                    sb.Append(""">")
                                                    sb.Append(CDate(dNull(r("PostingDate"))).ToShortDateString)
                                                    sb.Append(" - ")
                                                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("Description"))))
                                                    sb.Append("</td>")
                                                    b14 = True
                                                Else
                                                    If col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue Then
                                                        b14 = False
                                                    End If
                                                    If col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode Then
                                                        sb.Append("<td class=""")
                                                        sb.Append(col.ColumnType.ToString)
                                                        sb.Append(""" align=""")
                                                        sb.Append(col.TextAlign)
                                                        sb.Append(""">")
                                                        sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("PostingCode"))))
                                                        sb.Append("</td>")
                                                        b14 = False
                                                    End If
                                                    If Not b14 Then
                                                        Select Case col.ColumnType
                                                            Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                                ' Continue For stops the PostingCode column, already
                                                                ' written just above, from also receiving a filler
                                                                ' cell.
                                                                Continue For
                                                            Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                                                sb.Append("<td class=""Amount")
                                                                sb.Append(col.ColumnType.ToString)
                                                                sb.Append(""" align=""")
                                                                sb.Append(col.TextAlign)
                                                                sb.Append(""">")
                                                                sb.Append(FormatCurrency(bal, 2))
                                                                sb.Append("</td>")
                                                            Case Else
                                                                sb.Append("<td class=""")
                                                                sb.Append(lastCT.ToString)
                                                                sb.Append(""" align=""")
                                                                sb.Append(col.TextAlign)
                                                                sb.Append(""">&nbsp;</td>")
                                                        End Select
                                                    End If
                                                End If
                                            End If
                                        Next
                                        sb.Append("</tr>")
                                    End If
                                    currentTotal += bal
                                Next
                                ' Same span count as for the current bucket, but it stops at the
                                ' 30-day column or PostingCode. The description therefore also
                                ' covers a CurrentDue column that sits between lastCol and the
                                ' 30-day amount, leaving that column visually empty on 30-day
                                ' lines.
                                colSpan = 1
                                b14 = False
                                For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If col.Include Then
                                        If col Is lastCol Then
                                            b14 = True
                                        End If
                                        If b14 Then
                                            Select Case col.ColumnType
                                                Case UserReportDefinition.ColumnTypes.ARAgingDetail30day, UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                    Exit For
                                                Case Else
                                                    colSpan += 1
                                            End Select
                                        End If
                                    End If
                                Next
                                colSpan = Math.Max(1, colSpan - 1)
                                ' 30-day rows for the account. count30 rises once per account with
                                ' a positive row, and the cell walk mirrors the current-bucket
                                ' one, with the 30-day column receiving the amount.
                                For Each r As DataRow In mDS.Tables("late30").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1))
                                    b14 = False
                                    Dim bal As Decimal = decNull(r("Balance"))
                                    If bal > 0 Then
                                        If Not bIncludeThirty Then
                                            count30 += 1
                                            bIncludeThirty = True
                                        End If
                                        sb.Append("<tr>")


                                        For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                            If Not col.Include Then Continue For
                                            If col Is lastCol Then
                                                sb.Append("<td colspan=""")
                                                sb.Append(colSpan.ToString)
                                                sb.Append(""" class=""")
                                                sb.Append(col.ColumnType.ToString)
                                                sb.Append(""" align=""")
                                                sb.Append(col.TextAlign)
                                                sb.Append(""">")
                                                sb.Append(CDate(dNull(r("PostingDate"))).ToShortDateString)
                                                sb.Append(" - ")
                                                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("Description"))))
                                                sb.Append("</td>")
                                                b14 = True
                                            Else
                                                If col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetail30day Then
                                                    b14 = False
                                                End If
                                                If col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode Then
                                                    sb.Append("<td class=""")
                                                    sb.Append(col.ColumnType.ToString)
                                                    sb.Append(""" align=""")
                                                    sb.Append(col.TextAlign)
                                                    sb.Append(""">")
                                                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("PostingCode"))))
                                                    sb.Append("</td>")
                                                    b14 = False
                                                End If
                                                If Not b14 Then
                                                    Select Case col.ColumnType
                                                        Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                            Continue For
                                                        Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                                            sb.Append("<td class=""Amount")
                                                            sb.Append(col.ColumnType.ToString)
                                                            sb.Append(""" align=""")
                                                            sb.Append(col.TextAlign)
                                                            sb.Append(""">")
                                                            sb.Append(FormatCurrency(bal, 2))
                                                            sb.Append("</td>")
                                                        Case Else
                                                            sb.Append("<td class=""")
                                                            sb.Append(lastCT.ToString)
                                                            sb.Append(""" align=""")
                                                            sb.Append(col.TextAlign)
                                                            sb.Append(""">&nbsp;</td>")
                                                    End Select
                                                End If
                                            End If
                                        Next
                                        sb.Append("</tr>")
                                    End If
                                    due30 += bal
                                Next
                                colSpan = 1
                                b14 = False
                                ' Here the lastCol test comes after the count, so counting starts
                                ' at the column after lastCol from a start of 1, and no
                                ' subtraction follows. With lastCol, A, B, then the 60-day column,
                                ' colSpan goes 1 to 2 to 3 and stops, the same 3 the other buckets
                                ' reach. It starts at 1 and only grows, so it never drops below 1.
                                For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If col.Include Then
                                        If b14 Then
                                            Select Case col.ColumnType
                                                Case UserReportDefinition.ColumnTypes.ARAgingDetail60day, UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                    Exit For
                                                Case Else
                                                    colSpan += 1
                                            End Select
                                        End If
                                    End If
                                    If col Is lastCol Then
                                        b14 = True
                                    End If
                                Next
                                ' 60-day rows, handled like the 30-day ones, with count60 raised
                                ' once per account and the amount placed in the 60-day column.
                                For Each r As DataRow In mDS.Tables("late60").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1))
                                    b14 = False
                                    Dim bal As Decimal = decNull(r("Balance"))
                                    If bal > 0 Then
                                        If Not bIncludeSixty Then
                                            count60 += 1
                                            bIncludeSixty = True
                                        End If
                                        sb.Append("<tr>")


                                        For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                            If col.Include Then
                                                If col Is lastCol Then
                                                    sb.Append("<td colspan=""")
                                                    sb.Append(colSpan.ToString)
                                                    sb.Append(""" class=""")
                                                    sb.Append(col.ColumnType.ToString)
                                                    sb.Append(""" align=""")
                                                    sb.Append(col.TextAlign)
                                                    sb.Append(""">")
                                                    sb.Append(CDate(dNull(r("PostingDate"))).ToShortDateString)
                                                    sb.Append(" - ")
                                                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("Description"))))
                                                    sb.Append("</td>")
                                                    b14 = True
                                                Else
                                                    If col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetail60day Then
                                                        b14 = False
                                                    End If
                                                    If col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode Then
                                                        sb.Append("<td class=""")
                                                        sb.Append(col.ColumnType.ToString)
                                                        sb.Append(""" align=""")
                                                        sb.Append(col.TextAlign)
                                                        sb.Append(""">")
                                                        sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("PostingCode"))))
                                                        sb.Append("</td>")
                                                        b14 = False
                                                    End If
                                                    If Not b14 Then
                                                        Select Case col.ColumnType
                                                            Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                                Continue For
                                                            Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                                                sb.Append("<td class=""Amount")
                                                                sb.Append(col.ColumnType.ToString)
                                                                sb.Append(""" align=""")
                                                                sb.Append(col.TextAlign)
                                                                sb.Append(""">")
                                                                sb.Append(FormatCurrency(bal, 2))
                                                                sb.Append("</td>")
                                                            Case Else
                                                                sb.Append("<td class=""")
                                                                sb.Append(lastCT.ToString)
                                                                sb.Append(""" align=""")
                                                                sb.Append(col.TextAlign)
                                                                sb.Append(""">&nbsp;</td>")
                                                        End Select

                                                    End If
                                                End If
                                            End If
                                        Next
                                        sb.Append("</tr>")
                                    End If
                                    due60 += bal
                                Next
                                colSpan = 1
                                b14 = False
                                ' Span for 90-day lines, counted as for the current and 30-day
                                ' buckets, stopping at the 90-day column or PostingCode.
                                For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If col.Include Then
                                        If col Is lastCol Then
                                            b14 = True
                                        End If
                                        If b14 Then
                                            Select Case col.ColumnType
                                                Case UserReportDefinition.ColumnTypes.ARAgingDetail90day, UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                    Exit For
                                                Case Else
                                                    colSpan += 1
                                            End Select

                                        End If
                                    End If
                                Next
                                colSpan = Math.Max(1, colSpan - 1)

                                ' 90-day rows, handled like the other buckets, except that filler
                                ' cells take the column's own type as their class rather than
                                ' lastCT.
                                For Each r As DataRow In mDS.Tables("late90").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1))
                                    b14 = False
                                    Dim bal As Decimal = decNull(r("Balance"))
                                    If bal > 0 Then
                                        If Not bIncludeNinety Then
                                            count90 += 1
                                            bIncludeNinety = True
                                        End If
                                        sb.Append("<tr>")


                                        For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                            If col.Include Then
                                                If col Is lastCol Then
                                                    sb.Append("<td colspan=""")
                                                    sb.Append(colSpan.ToString)
                                                    sb.Append(""" class=""")
                                                    sb.Append(col.ColumnType.ToString)
                                                    sb.Append(""" align=""")
                                                    sb.Append(col.TextAlign)
                                                    sb.Append(""">")
                                                    sb.Append(CDate(dNull(r("PostingDate"))).ToShortDateString)
                                                    sb.Append(" - ")
                                                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("Description"))))
                                                    sb.Append("</td>")
                                                    b14 = True
                                                Else
                                                    If col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetail90day Then
                                                        b14 = False
                                                    End If
                                                    If col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode Then
                                                        sb.Append("<td class=""")
                                                        sb.Append(col.ColumnType.ToString)
                                                        sb.Append(""" align=""")
                                                        sb.Append(col.TextAlign)
                                                        sb.Append(""">")
                                                        sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("PostingCode"))))
                                                        sb.Append("</td>")
                                                        b14 = False
                                                    End If
                                                    If Not b14 Then
                                                        Select Case col.ColumnType
                                                            Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                                Continue For
                                                            Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                                                sb.Append("<td class=""Amount")
                                                                sb.Append(col.ColumnType.ToString)
                                                                sb.Append(""" align=""")
                                                                sb.Append(col.TextAlign)
                                                                sb.Append(""">")
                                                                sb.Append(FormatCurrency(bal, 2))
                                                                sb.Append("</td>")
                                                            Case Else
                                                                sb.Append("<td class=""")
                                                                sb.Append(col.ColumnType.ToString.ToString)
                                                                sb.Append(""" align=""")
                                                                sb.Append(col.TextAlign)
                                                                sb.Append(""">&nbsp;</td>")
                                                        End Select
                                                    End If
                                                End If
                                            End If
                                        Next
                                        sb.Append("</tr>")
                                    End If
                                    due90 += bal
                                Next
                                ' A blank row separates one account's block from the next.
                                sb.Append("<tr><td>&nbsp;</td></tr>")
                            End If
                        End If
                    Next
                    'Insert totals row here
                    sb.Append("<tr>")
                    ' Totals row. The lastCol cell shows the label, each amount column shows its
                    ' running total with an amounttotal class and the header alignment, and other
                    ' columns get filler. lastColTD is empty until lastCol is reached and then
                    ' holds the quoted total class, which later filler cells reuse. If no account
                    ' was printed, lastCol is Nothing, so no label is written.
                    b14 = False
                    Dim lastColTD As String = ""
                    For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                        If col.Include Then
                            If col Is lastCol Then
                                lastColTD = """total" & col.ColumnType.ToString & """"
                                sb.Append("<td colspan=""1"" class=")
                                sb.Append(lastColTD)
                                sb.Append(""" align=""")
                                sb.Append(col.TextAlign)
                                sb.Append(""">Totals: </td>")
                                b14 = True
                            Else

                                Select Case col.ColumnType
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                        sb.Append("<td class=""amounttotal")
                                        sb.Append(col.ColumnType.ToString)
                                        sb.Append(""" align=""")
                                        sb.Append(col.HeaderAlign)
                                        sb.Append(""">")
                                        sb.Append(FormatCurrency(due30, 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                        sb.Append("<td class=""amounttotal")
                                        sb.Append(col.ColumnType.ToString)
                                        sb.Append(""" align=""")
                                        sb.Append(col.HeaderAlign)
                                        sb.Append(""">")
                                        sb.Append(FormatCurrency(due60, 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                        sb.Append("<td class=""amounttotal")
                                        sb.Append(col.ColumnType.ToString)
                                        sb.Append(""" align=""")
                                        sb.Append(col.HeaderAlign)
                                        sb.Append(""">")
                                        sb.Append(FormatCurrency(due90, 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                        sb.Append("<td class=""amounttotal")
                                        sb.Append(col.ColumnType.ToString)
                                        sb.Append(""" align=""")
                                        sb.Append(col.HeaderAlign)
                                        sb.Append(""">")
                                        sb.Append(FormatCurrency(currentTotal, 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                                        sb.Append("<td class=""amounttotal")
                                        sb.Append(col.ColumnType.ToString)
                                        sb.Append(""" align=""")
                                        sb.Append(col.HeaderAlign)
                                        sb.Append(""">")
                                        sb.Append(FormatCurrency(totalBalance, 2))
                                        sb.Append("</td>")
                                    Case Else
                                        sb.Append("<td class=")
                                        sb.Append(lastColTD)
                                        sb.Append(">&nbsp;</td>")
                                End Select
                            End If
                        End If
                    Next
                    sb.Append("</tr>")
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    ' The posting code summary is a nested right-aligned table inside one row that
                    ' spans all visible columns. It repeats the report's column order so each
                    ' bucket sum lines up under its column type.
                    If mBShowPostingCodeSummary Then
                        sb.Append("<tr>")
                        sb.Append("<td colspan=""")
                        sb.Append(mURD.VisibleColumnCount)
                        sb.Append(""" align=""right"">")
                        sb.Append("<table class=""none"" border=""0"" align=""right"">")
                        ' Grand totals by slot: 0 for 30 days, 1 for 60, 2 for 90, 3 for current
                        ' and 4 for the overall sum. The items are boxed Decimals, so the
                        ' additions below go through late binding and still yield Decimal values.
                        Dim totals As New ArrayList
                        For i1 As Integer = 0 To 4
                            totals.Add(CDec(0))
                        Next

                        Dim firstType As UserReportDefinition.ColumnTypes
                        ' Picks the label column: the last included column before the first amount
                        ' column. Example: included Unit, AccountNumber, TotalDue, CurrentDue give
                        ' ctToAdd = AccountNumber, so each posting code name prints under that
                        ' column. A Blank column in that position can become the label column as
                        ' well.
                        For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                            If col.Include Then
                                firstType = col.ColumnType
                                Select Case col.ColumnType
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue, UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue, _
                                        UserReportDefinition.ColumnTypes.ARAgingDetail30day, UserReportDefinition.ColumnTypes.ARAgingDetail60day, _
                                        UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                        Exit For
                                    Case Else
                                        ctToAdd = col.ColumnType
                                End Select
                            End If
                        Next
                        ' Only posting codes whose overall sum is positive get a row. Their bucket
                        ' sums are added into totals only as the matching amount columns are
                        ' written, so a bucket column left out of the definition adds nothing.
                        For Each pcTotal As PostingCodeTotals In mPostingCodeObjects

                            If pcTotal.TotalSum > 0 Then
                                sb.Append("<tr>")

                                If mBShowPostingCodeSummary Then
                                    lastCT = UserReportDefinition.ColumnTypes.Blank
                                    For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                        If col.Include Then
                                            If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                                lastCT = col.ColumnType
                                            End If
                                            Select Case col.ColumnType
                                                ' Case ctToAdd is tested first, so the label column
                                                ' takes the posting code name. Columns matching no
                                                ' case get an empty cell classed by their type.
                                                Case ctToAdd
                                                    sb.Append("<td class=""Amount")
                                                    sb.Append(col.ColumnType.ToString)
                                                    sb.Append(""" align=""right"">")
                                                    sb.Append(System.Net.WebUtility.HtmlEncode(pcTotal.PostingCode))
                                                    sb.Append(":&nbsp;</td>")
                                                Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                                    sb.Append("<td class=""Amount")
                                                    sb.Append(col.ColumnType.ToString)
                                                    sb.Append("""align=""right"">")
                                                    sb.Append(FormatCurrency(pcTotal.Total30, 2))
                                                    sb.Append("</td>")
                                                    totals(0) += pcTotal.Total30
                                                Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                                    sb.Append("<td class=""Amount")
                                                    sb.Append(col.ColumnType.ToString)
                                                    sb.Append("""align=""right"">")
                                                    sb.Append(FormatCurrency(pcTotal.Total60, 2))
                                                    sb.Append("</td>")
                                                    totals(1) += pcTotal.Total60
                                                Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                                    sb.Append("<td class=""Amount")
                                                    sb.Append(col.ColumnType.ToString)
                                                    sb.Append("""align=""right"">")
                                                    sb.Append(FormatCurrency(pcTotal.Total90, 2))
                                                    sb.Append("</td>")
                                                    totals(2) += pcTotal.Total90
                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                                    sb.Append("<td class=""Amount")
                                                    sb.Append(col.ColumnType.ToString)
                                                    sb.Append("""align=""right"">")
                                                    sb.Append(FormatCurrency(pcTotal.TotalCurrent, 2))
                                                    sb.Append("</td>")
                                                    totals(3) += pcTotal.TotalCurrent
                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                                                    sb.Append("<td class=""Amount")
                                                    sb.Append(col.ColumnType.ToString)
                                                    sb.Append("""align=""right"">")
                                                    sb.Append(FormatCurrency(pcTotal.TotalSum, 2))
                                                    sb.Append("</td>")
                                                    totals(4) += pcTotal.TotalSum
                                                Case Else
                                                    sb.Append("<td class=""")
                                                    sb.Append(col.ColumnType.ToString)
                                                    sb.Append("""></td>")
                                            End Select
                                        End If
                                    Next
                                End If
                                sb.Append("</tr>")
                            End If
                        Next
                        ' Grand total row of the summary, under the same columns. lastCT is
                        ' tracked afresh here, so a Blank column takes the class of the nearest
                        ' non-blank column to its left.
                        sb.Append("<tr>")
                        lastCT = UserReportDefinition.ColumnTypes.Blank

                        For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                            If col.Include Then

                                If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                    lastCT = col.ColumnType
                                End If
                                Select Case col.ColumnType
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                        sb.Append("<td class=""amounttotal")
                                        sb.Append(col.ColumnType.ToString)
                                        sb.Append("""align=""right"">")
                                        sb.Append(FormatCurrency(totals(0), 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                        sb.Append("<td class=""amounttotal")
                                        sb.Append(col.ColumnType.ToString)
                                        sb.Append("""align=""right"">")
                                        sb.Append(FormatCurrency(totals(1), 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                        sb.Append("<td class=""amounttotal")
                                        sb.Append(col.ColumnType.ToString)
                                        sb.Append("""align=""right"">")
                                        sb.Append(FormatCurrency(totals(2), 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                        sb.Append("<td class=""amounttotal")
                                        sb.Append(col.ColumnType.ToString)
                                        sb.Append("""align=""right"">")
                                        sb.Append(FormatCurrency(totals(3), 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                                        sb.Append("<td class=""amounttotal")
                                        sb.Append(col.ColumnType.ToString)
                                        sb.Append(""" align=""right"">")
                                        sb.Append(FormatCurrency(totals(4), 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.Blank
                                        sb.Append("<td class=""")
                                        sb.Append(lastCT.ToString)
                                        sb.Append(""" align=""right"">&nbsp;</td>")
                                    Case Else
                                        sb.Append("<td class=""")
                                        sb.Append(col.ColumnType.ToString)
                                        sb.Append("""></td>")
                                End Select
                            End If
                        Next
                        sb.Append("</tr>")
                        sb.Append("</table>")
                        sb.Append("</td>")
                        sb.Append("</tr>")
                    End If
                    sb.Append("</td></tr></table>")
                    sb.Append("</table>")
                    sb.Append(vbCrLf)
                    ' The count script goes after </body>, so the header spans already exist
                    ' when it runs. It looks up each span by id, skipping any span that was not
                    ' written. When ShowCounts is off, the spans stay empty.
                    If ShowCounts Then
                        sb.Append("</body>")
                        sb.Append("<script type=""text/javascript"" language=""javascript"">")
                        sb.Append("   if (document.getElementById('sCur')) document.getElementById('sCur').innerText = ' (")
                        sb.Append(countCurrent)
                        sb.Append(")';")

                        sb.Append("   if (document.getElementById('s30')) document.getElementById('s30').innerText = ' (")
                        sb.Append(count30)
                        sb.Append(")';")

                        sb.Append("   if (document.getElementById('s60')) document.getElementById('s60').innerText = ' (")
                        sb.Append(count60)
                        sb.Append(")';")
                        sb.Append("   if (document.getElementById('s90')) document.getElementById('s90').innerText = ' (")
                        sb.Append(count90)
                        sb.Append(")';")

                        sb.Append("</script>")
                        sb.Append("</html>")
                    Else
                        sb.Append("</body></html>")
                    End If
                Else
                    ' Fixed layout used when there is no definition. It has eight columns: unit,
                    ' account number over two columns, total due, and the four buckets. It uses a
                    ' built-in style block, prints every account with a positive balance
                    ' regardless of owner kind, and keeps the total table's own row order.
                    sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>")
                    sb.Append("AR Aging Detail Report")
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
                    sb.Append("</script></head><body>")
                    ' Built-in style: Arial 8pt table text, bold header cells with a grooved
                    ' bottom border, italic desc cells for detail lines, and bold right-aligned
                    ' total cells with a top border.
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
                    sb.Append("table.bodyStyle td.desc {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt;font-style:italic;")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("table.bodyStyle td {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt;")
                    sb.Append("mso-number-format:\@;")
                    sb.Append(vbCrLf)
                    sb.Append("}")
                    sb.Append("table.bodyStyle td.total {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt;font-weight:bold;text-align:right;")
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
                    ' Displaying thead as a table-header-group makes the titles and column headers
                    ' repeat at the top of each printed page.
                    sb.Append("@media print {")
                    sb.Append("thead {display: table-header-group;}")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    sb.Append("</style>")
                    sb.Append(vbCrLf)
                    sb.Append("<table width = ""100%"" border = ""0"">")
                    sb.Append(vbCrLf)
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    sb.Append("<thead>")
                    ' colspan 8 matches the header row below: one unit column, two account number
                    ' columns, one total column and four bucket columns.
                    sb.Append("<tr><td class=""header"" colspan=""8"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""8"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                    sb.Append(": ")
                    sb.Append(System.Net.WebUtility.HtmlEncode(mCostCenterName))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""8"">Period Through: ")
                    sb.Append(mAsOfDate.ToShortDateString)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td>&nbsp;</td></tr>")

                    sb.Append("<tr>")
                    sb.Append("<th align=""left"">Unit</th>")
                    sb.Append("<th align=""left"" colspan=""2"">Account Number</th>")
                    sb.Append("<th align=""right"">Total Due</th>")
                    sb.Append("<th align=""right"">Current<span id=""sCur""></span></th>")
                    sb.Append("<th align=""right"">30 Days<span id=""s30""></span></th>")
                    sb.Append("<th align=""right"">60 Days<span id=""s60""></span></th>")
                    sb.Append("<th align=""right"">90 Days<span id=""s90""></span></th>")

                    sb.Append("</tr>")
                    sb.Append("</thead>")


                    Dim dTotalCurrent As Decimal = 0
                    Dim dTotal30 As Decimal = 0
                    Dim dTotal60 As Decimal = 0
                    Dim dTotal90 As Decimal = 0
                    Dim dTotalTotal As Decimal = 0

                    ' Each printed account gets a row with its unit (the lot number when the unit
                    ' is empty), account number and balance, with the four bucket cells left
                    ' empty. Its detail rows follow bucket by bucket from current to 90 days, each
                    ' counted once per account like the configured layout.
                    For Each dr As DataRow In mDS.Tables("total").Rows
                        If decNull(dr("balance")) > 0 Then
                            dTotalTotal += decNull(dr("balance"))
                            Dim bInclude30 As Boolean = False
                            Dim bInclude60 As Boolean = False
                            Dim bInclude90 As Boolean = False
                            Dim bIncludeCurrent As Boolean = False
                            sb.Append("<tr>")
                            Dim sMJT As String = ""
                            If sNull(dr("UnitNumber")) = "" Then
                                sMJT = sNull(dr("LotNumber"))
                            Else
                                sMJT = sNull(dr("UnitNumber"))
                            End If

                            sb.Append("<td>")
                            sb.Append(System.Net.WebUtility.HtmlEncode(sMJT))
                            sb.Append("</td>")
                            sb.Append("<td colspan=""2"">")
                            sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("AccountNumber"))))
                            sb.Append("</td>")
                            sb.Append("<td align=""right"">")
                            sb.Append(FormatCurrency(decNull(dr("balance")), 2))
                            sb.Append("</td>")
                            sb.Append("<td></td>")
                            sb.Append("<td></td>")
                            sb.Append("<td></td>")
                            sb.Append("<td></td>")
                            sb.Append("</tr>")
                            'Insert Current Row here
                            For Each r As DataRow In mDS.Tables("current").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1))
                                Dim bal As Decimal = decNull(r("Balance"))
                                If bal > 0 Then
                                    If Not bIncludeCurrent Then
                                        countCurrent += 1
                                        bIncludeCurrent = True
                                    End If
                                    sb.Append("<tr>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td colspan=""2"" class=""desc"">")
                                    sb.Append(CDate(dNull(r("PostingDate"))).ToShortDateString)
                                    sb.Append(" ")
                                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("Description"))))
                                    sb.Append("</td>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td align=""right"">")
                                    sb.Append(FormatCurrency(bal, 2))
                                    sb.Append("</td>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td></td>")
                                    sb.Append("</tr>")
                                End If
                                ' The bucket total also takes rows at or below zero, which print
                                ' no line.
                                dTotalCurrent += bal
                            Next

                            For Each r As DataRow In mDS.Tables("late30").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1))
                                Dim bal As Decimal = decNull(r("Balance"))
                                If bal > 0 Then
                                    If Not bInclude30 Then
                                        count30 += 1
                                        bInclude30 = True
                                    End If
                                    sb.Append("<tr>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td colspan=""2"" class=""desc"">")
                                    sb.Append(CDate(dNull(r("PostingDate"))).ToShortDateString)
                                    sb.Append(" ")
                                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("Description"))))
                                    sb.Append("</td>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td align=""right"">")
                                    ' A digit count of -1 leaves the decimal places to the
                                    ' regional settings, while the current column and the totals
                                    ' use exactly two.
                                    sb.Append(FormatCurrency(bal, -1))
                                    sb.Append("</td>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td></td>")
                                    sb.Append("</tr>")
                                End If
                                dTotal30 += bal
                            Next

                            For Each r As DataRow In mDS.Tables("late60").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1))
                                Dim bal As Decimal = decNull(r("Balance"))
                                If bal > 0 Then
                                    If Not bInclude60 Then
                                        count60 += 1
                                        bInclude60 = True
                                    End If
                                    sb.Append("<tr>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td colspan=""2"" class=""desc"">")
                                    sb.Append(CDate(dNull(r("PostingDate"))).ToShortDateString)
                                    sb.Append(" ")
                                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("Description"))))
                                    sb.Append("</td>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td align=""right"">")
                                    sb.Append(FormatCurrency(bal, -1))
                                    sb.Append("</td>")
                                    sb.Append("<td></td>")
                                    sb.Append("</tr>")
                                End If
                                dTotal60 += bal
                            Next
                            For Each r As DataRow In mDS.Tables("late90").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1))
                                Dim bal As Decimal = decNull(r("Balance"))
                                If bal > 0 Then
                                    If Not bInclude90 Then
                                        count90 += 1
                                        bInclude90 = True
                                    End If
                                    sb.Append("<tr>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td colspan=""2"" class=""desc"">")
                                    sb.Append(CDate(dNull(r("PostingDate"))).ToShortDateString)
                                    sb.Append(" ")
                                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("Description"))))
                                    sb.Append("</td>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td align=""right"">")
                                    sb.Append(FormatCurrency(bal, -1))
                                    sb.Append("</td>")
                                    sb.Append("</tr>")
                                End If
                                dTotal90 += bal
                            Next
                        End If
                    Next
                    'Insert totals row here
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    ' Totals row with the label over the two account number columns and each total
                    ' under its column; class total gives it the bold top-bordered style.
                    sb.Append("<tr>")
                    sb.Append("<td class=""total""></td>")
                    sb.Append("<td class=""total"" colspan=""2"" align=""right"">Totals:</td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(dTotalTotal, 2))
                    sb.Append("</td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(dTotalCurrent, 2))
                    sb.Append("</td>")
                    sb.Append("<td class=""total"">")
                    sb.Append(FormatCurrency(dTotal30, 2))
                    sb.Append("</td>")
                    sb.Append("<td class=""total"">")
                    sb.Append(FormatCurrency(dTotal60, 2))
                    sb.Append("</td>")
                    sb.Append("<td class=""total"">")
                    sb.Append(FormatCurrency(dTotal90, 2))
                    sb.Append("</td>")
                    sb.Append("</tr>")
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    If mBShowPostingCodeSummary Then
                        'post code summary
                        Dim totals As New ArrayList
                        For i As Integer = 0 To 4
                            totals.Add(CDec(0))
                        Next
                        For Each pcTotal As PostingCodeTotals In mPostingCodeObjects

                            ' Converting a Decimal to Boolean gives True for any nonzero value, so
                            ' negative posting code sums also get a row here, unlike the
                            ' configured layout, which needs a positive sum. The totals slots
                            ' match the configured summary: 0 for 30 days through 4 for the
                            ' overall sum.
                            If CType(pcTotal.TotalSum, Boolean) = True Then
                                sb.Append("<tr>")
                                totals(0) += pcTotal.Total30
                                totals(1) += pcTotal.Total60
                                totals(2) += pcTotal.Total90
                                totals(3) += pcTotal.TotalCurrent
                                totals(4) += pcTotal.TotalSum
                                ' The label spans the first three columns so the five amounts fall
                                ' under Total Due, Current, 30, 60 and 90 in header order.
                                sb.Append("<td colspan=""3"" align=""right""><b>")
                                sb.Append(System.Net.WebUtility.HtmlEncode(pcTotal.PostingCode))
                                sb.Append(":</b></td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(pcTotal.TotalSum, 2))
                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(pcTotal.TotalCurrent, 2))
                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(pcTotal.Total30, 2))
                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(pcTotal.Total60, 2))
                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(pcTotal.Total90, 2))
                                sb.Append("</td>")
                                sb.Append("</tr>")
                            End If

                        Next
                        sb.Append("<tr>")
                        sb.Append("<td class=""total"" colspan=""3"" align=""right""><b></b></td>")
                        sb.Append("<td align=""right"" class=""total"">")
                        sb.Append(FormatCurrency(totals(4), 2))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"" class=""total"">")
                        sb.Append(FormatCurrency(totals(3), 2))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"" class=""total"">")
                        sb.Append(FormatCurrency(totals(0), 2))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"" class=""total"">")
                        sb.Append(FormatCurrency(totals(1), 2))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"" class=""total"">")
                        sb.Append(FormatCurrency(totals(2), 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")
                    End If
                    sb.Append("</td></tr></table>")
                    sb.Append("</table>")
                    sb.Append(vbCrLf)
                    ' This script uses the span ids as global names without existence checks. All
                    ' four spans are always written in this layout's header, so each name refers
                    ' to an element in browsers that expose element ids that way.
                    If ShowCounts Then
                        sb.Append("</body>")
                        sb.Append("<script type=""text/javascript"" language=""javascript"">")
                        sb.Append("   sCur.innerText = ' (")
                        sb.Append(countCurrent)
                        sb.Append(")';")

                        sb.Append("   s30.innerText = ' (")
                        sb.Append(count30)
                        sb.Append(")';")

                        sb.Append("   s60.innerText = ' (")
                        sb.Append(count60)
                        sb.Append(")';")
                        sb.Append("   s90.innerText = ' (")
                        sb.Append(count90)
                        sb.Append(")';")

                        sb.Append("</script>")
                        sb.Append("</html>")
                    Else
                        sb.Append("</body></html>")
                    End If
                End If

                ' The page is handed to AddHTML only when building succeeds; an exception skips
                ' this and returns False instead.
                AddHTML = sb.ToString
            Catch ex As Exception
                erMsg = ex.Message
                CloseStream()
                Return False
            End Try
            CloseStream()
            Return True

        Catch faultEx As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), faultEx)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function


    ''' <summary>
    ''' Loads every table the renderer needs, then renders. A fill that reports failure returns
    ''' False at once with its message in erMsg, leaving mDS partly filled, and exceptions also
    ''' become False with their message. The order is fixed because later steps look tables up by
    ''' the names given here, and pruning needs all four bucket tables plus totalBalances.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim watch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try
                ' A fixed True value, passed as the sixth argument of the range summary calls and
                ' the third of the overall summary call.
                Dim b As Boolean = True
                Dim sql As String = ""
                ' A new DataSet on each run drops the tables of any earlier run; adding a second
                ' table with an existing name would throw instead.
                mDS = New DataSet
                Dim dst As New DataSet
                ' Open balances per account as of the end of the as-of day. The date is rebuilt at
                ' 23:59:59 so that postings from any time that day count.
                sql = "EXEC  [GetLateClientOpenBalancesSingleCC] " & iNull(ClientID) & "," & bNull(mIncludePrior, 1) & "," & dNull(New Date(mAsOfDate.Year, mAsOfDate.Month, mAsOfDate.Day, 23, 59, 59), 1) & "," & Me.mCostCenterID
                If Not DT.SelectFill(sql, "total", dst, erMsg) Then
                    Return False
                End If
                ' Each detail window is filled into a scratch DataSet and its first table copied
                ' into mDS. The later name lookups rely on the name given to the fill. dst is
                ' replaced afterward so the next Tables(0) is the next result.
                mDS.Tables.Add(dst.Tables(0).Copy)
                dst = New DataSet
                ' Aging windows relative to the as-of day D, each running from midnight to
                ' 23:59:59 so they touch without overlapping. The 90-day window holds everything
                ' from a fixed early start through D-90, 60 days covers D-89 to D-60, 30 days
                ' covers D-59 to D-30, and current covers D-29 to D. Example: a posting 45 days
                ' before D falls in the 30-day window.
                Dim dFrom As New Date(1800, 1, 1)
                Dim dTo As Date = mAsOfDate.AddDays(-90)
                dTo = New Date(dTo.Year, dTo.Month, dTo.Day, 23, 59, 59)
                sql = "EXEC  [GetLateClientAccountBalancesByRangeDetailCC] " & iNull(ClientID) & "," & dNull(dFrom, 1) & "," & dNull(dTo, 1) & "," & dNull(mAsOfDate, 1) & "," & Me.mCostCenterID
                If Not DT.SelectFill(sql, "late90", dst, erMsg) Then
                    Return False
                End If
                mDS.Tables.Add(dst.Tables(0).Copy)
                dst = New DataSet
                ' The posting code summary for the same window is filled straight into mDS under
                ' its own name, with the same bounds as the detail call above it.
                If mBShowPostingCodeSummary Then
                    sql = "EXEC [GetLateClientOpenBalancesByRangePCSummarySingleCC] " & iNull(ClientID) & "," & dNull(dFrom, 1) & "," & dNull(dTo, 1) & "," & dNull(mAsOfDate, 1) & "," & bNull(mIncludePrior, 1) & "," & bNull(b, 1) & "," & Me.mCostCenterID
                    If Not DT.SelectFill(sql, "PClate90", mDS, erMsg) Then
                        Return False
                    End If
                End If

                dFrom = mAsOfDate.AddDays(-89)
                dFrom = New Date(dFrom.Year, dFrom.Month, dFrom.Day, 0, 0, 0)
                dTo = mAsOfDate.AddDays(-60)
                dTo = New Date(dTo.Year, dTo.Month, dTo.Day, 23, 59, 59)
                sql = "EXEC  [GetLateClientAccountBalancesByRangeDetailCC] " & iNull(ClientID) & "," & dNull(dFrom, 1) & "," & dNull(dTo, 1) & "," & dNull(mAsOfDate, 1) & "," & Me.mCostCenterID
                If Not DT.SelectFill(sql, "late60", dst, erMsg) Then
                    Return False
                End If
                mDS.Tables.Add(dst.Tables(0).Copy)
                dst = New DataSet
                If mBShowPostingCodeSummary Then
                    sql = "EXEC [GetLateClientOpenBalancesByRangePCSummarySingleCC] " & iNull(ClientID) & "," & dNull(dFrom, 1) & "," & dNull(dTo, 1) & "," & dNull(mAsOfDate, 1) & "," & bNull(mIncludePrior, 1) & "," & bNull(b, 1) & "," & Me.mCostCenterID
                    If Not DT.SelectFill(sql, "PClate60", mDS, erMsg) Then
                        Return False
                    End If
                End If

                dFrom = mAsOfDate.AddDays(-59)
                dFrom = New Date(dFrom.Year, dFrom.Month, dFrom.Day, 0, 0, 0)
                dTo = mAsOfDate.AddDays(-30)
                dTo = New Date(dTo.Year, dTo.Month, dTo.Day, 23, 59, 59)
                sql = "EXEC  [GetLateClientAccountBalancesByRangeDetailCC] " & iNull(ClientID) & "," & dNull(dFrom, 1) & "," & dNull(dTo, 1) & "," & dNull(mAsOfDate, 1) & "," & Me.mCostCenterID
                If Not DT.SelectFill(sql, "late30", dst, erMsg) Then
                    Return False
                End If
                mDS.Tables.Add(dst.Tables(0).Copy)
                dst = New DataSet
                If mBShowPostingCodeSummary Then
                    sql = "EXEC [GetLateClientOpenBalancesByRangePCSummarySingleCC] " & iNull(ClientID) & "," & dNull(dFrom, 1) & "," & dNull(dTo, 1) & "," & dNull(mAsOfDate, 1) & "," & bNull(mIncludePrior, 1) & "," & bNull(b, 1) & "," & Me.mCostCenterID
                    If Not DT.SelectFill(sql, "PClate30", mDS, erMsg) Then
                        Return False
                    End If
                End If

                dFrom = mAsOfDate.AddDays(-29)
                dFrom = New Date(dFrom.Year, dFrom.Month, dFrom.Day, 0, 0, 0)
                dTo = mAsOfDate
                dTo = New Date(dTo.Year, dTo.Month, dTo.Day, 23, 59, 59)
                dst = New DataSet
                sql = "EXEC  [GetLateClientAccountBalancesByRangeDetailCC] " & iNull(ClientID) & "," & dNull(dFrom, 1) & "," & dNull(dTo, 1) & "," & dNull(mAsOfDate, 1) & "," & Me.mCostCenterID
                If Not DT.SelectFill(sql, "current", dst, erMsg) Then
                    Return False
                End If
                mDS.Tables.Add(dst.Tables(0).Copy)
                dst = New DataSet
                If mBShowPostingCodeSummary Then
                    sql = "EXEC [GetLateClientOpenBalancesByRangePCSummarySingleCC] " & iNull(ClientID) & "," & dNull(dFrom, 1) & "," & dNull(dTo, 1) & "," & dNull(mAsOfDate, 1) & "," & bNull(mIncludePrior, 1) & "," & bNull(b, 1) & "," & Me.mCostCenterID
                    If Not DT.SelectFill(sql, "PCcurrent", mDS, erMsg) Then
                        Return False
                    End If
                End If


                ' A fifth detail window, from a century before D through the end of D. Its rows
                ' carry the balances that decide which bucket rows survive below, and the table is
                ' dropped once pruning is done.
                dFrom = mAsOfDate.AddYears(-100)
                dFrom = New Date(dFrom.Year, dFrom.Month, dFrom.Day, 0, 0, 0)
                dTo = mAsOfDate
                dTo = New Date(dTo.Year, dTo.Month, dTo.Day, 23, 59, 59)
                dst = New DataSet
                sql = "EXEC  [GetLateClientAccountBalancesByRangeDetailCC] " & iNull(ClientID) & "," & dNull(dFrom, 1) & "," & dNull(dTo, 1) & "," & dNull(mAsOfDate, 1) & "," & Me.mCostCenterID
                If Not DT.SelectFill(sql, "totalBalances", dst, erMsg) Then
                    Return False
                End If
                mDS.Tables.Add(dst.Tables(0).Copy)
                dst = New DataSet
                If mBShowPostingCodeSummary Then
                    ' Overall posting code sums as of the end of the as-of day, kept as PCtotal
                    ' and later summed into each code's TotalSum.
                    sql = "EXEC [GetLateClientOpenBalancesPCSummarySingleCC] " & iNull(ClientID) & "," & bNull(mIncludePrior, 1) & "," & bNull(b, 1) & "," & dNull(New Date(mAsOfDate.Year, mAsOfDate.Month, mAsOfDate.Day, 23, 59, 59), 1) & "," & Me.mCostCenterID
                    If Not DT.SelectFill(sql, "PCtotal", mDS, erMsg) Then
                        Return False
                    End If
                End If

                ' Posting codes listed for the client; each becomes one PostingCodeTotals entry in
                ' the summary, in this table's order.
                sql = "EXEC [LoadReportingPostingCodes] " & iNull(ClientID, 1)
                If Not DT.SelectFill(sql, "PCS", mDS, erMsg) Then
                    Return False
                End If

                ' A marker column on each bucket table; rows still lacking an X after the loop
                ' below are removed.
                mDS.Tables("late90").Columns.Add("Valid", GetType(String))
                mDS.Tables("late60").Columns.Add("Valid", GetType(String))
                mDS.Tables("late30").Columns.Add("Valid", GetType(String))
                mDS.Tables("current").Columns.Add("Valid", GetType(String))

                ' For each transaction with a nonzero balance in totalBalances, only the oldest
                ' bucket containing it keeps a row. late90 marks every match, while in later
                ' buckets bHasOne, once set by any earlier match, blocks marking, even for a
                ' second match in the same table. Example: a transaction in both late60 and late30
                ' keeps its late60 row and loses the late30 row. Zero-balance transactions are
                ' marked nowhere.
                For Each drL As DataRow In mDS.Tables("totalBalances").Select("Balance <> 0")
                    Dim bHasOne As Boolean = False
                    For Each ld As DataRow In mDS.Tables("late90").Select("ARTransactionID = " & iNull(drL("ARTransactionID"), 1))
                        ld("Valid") = "X"
                        bHasOne = True
                    Next
                    For Each ld As DataRow In mDS.Tables("late60").Select("ARTransactionID = " & iNull(drL("ARTransactionID"), 1))
                        If Not bHasOne Then
                            ld("Valid") = "X"
                        End If
                        bHasOne = True
                    Next
                    For Each ld As DataRow In mDS.Tables("late30").Select("ARTransactionID = " & iNull(drL("ARTransactionID"), 1))
                        If Not bHasOne Then
                            ld("Valid") = "X"
                        End If
                        bHasOne = True
                    Next
                    For Each ld As DataRow In mDS.Tables("current").Select("ARTransactionID = " & iNull(drL("ARTransactionID"), 1))
                        If Not bHasOne Then
                            ld("Valid") = "X"
                        End If
                        bHasOne = True
                    Next
                Next
                ' Select returns a separate array, so removing rows while walking it is allowed.
                ' AcceptChanges then accepts the edits still pending on the remaining rows.
                For Each dr As DataRow In mDS.Tables("late90").Select("Valid IS NULL")
                    dr.Table.Rows.Remove(dr)
                Next
                mDS.Tables("late90").AcceptChanges()
                For Each dr As DataRow In mDS.Tables("late60").Select("Valid IS NULL")
                    dr.Table.Rows.Remove(dr)
                Next
                mDS.Tables("late60").AcceptChanges()
                For Each dr As DataRow In mDS.Tables("late30").Select("Valid IS NULL")
                    dr.Table.Rows.Remove(dr)
                Next
                mDS.Tables("late30").AcceptChanges()

                For Each dr As DataRow In mDS.Tables("current").Select("Valid IS NULL")
                    dr.Table.Rows.Remove(dr)
                Next
                mDS.Tables("current").AcceptChanges()

                ' totalBalances is only needed for pruning, so it is dropped before rendering.
                mDS.Tables.Remove("totalBalances")

                'Add posting code objects.

                mPostingCodeObjects = New ArrayList
                If mBShowPostingCodeSummary Then
                    ' The Used marks record which summary rows matched a posting code from PCS.
                    mDS.Tables("PCtotal").Columns.Add("Used", GetType(String))
                    ' These names differ in case from PClate90 and the others used when filling.
                    ' DataSet table lookup falls back to a case-insensitive match, so they reach
                    ' the same tables.
                    mDS.Tables("PCLate90").Columns.Add("Used", GetType(String))
                    mDS.Tables("PCLate60").Columns.Add("Used", GetType(String))
                    mDS.Tables("PCLate30").Columns.Add("Used", GetType(String))
                    mDS.Tables("PCcurrent").Columns.Add("Used", GetType(String))
                    ' Each posting code sums Balance over its matching rows in every summary
                    ' table: PCtotal into TotalSum, PCLate90 into Total90, PCLate60 into Total60,
                    ' PCLate30 into Total30 and PCcurrent into TotalCurrent. Codes without matches
                    ' keep zero sums, so both renderers skip their rows.
                    For Each dr As DataRow In mDS.Tables("PCS").Rows
                        Dim pcTotal As New PostingCodeTotals
                        pcTotal.PostingCode = sNull(dr("PostingCode"))
                        pcTotal.PostingCodeID = iNull(dr("PostingCodeID"))
                        mPostingCodeObjects.Add(pcTotal)
                        For Each drPC As DataRow In mDS.Tables("PCtotal").Select("PostingCodeID = " & iNull(pcTotal.PostingCodeID, 1))
                            pcTotal.TotalSum += decNull(drPC("Balance"))
                            drPC("Used") = "X"
                        Next
                        For Each drPC As DataRow In mDS.Tables("PCLate90").Select("PostingCodeID = " & iNull(pcTotal.PostingCodeID, 1))
                            pcTotal.Total90 += decNull(drPC("Balance"))
                            drPC("Used") = "X"
                        Next
                        For Each drPC As DataRow In mDS.Tables("PCLate60").Select("PostingCodeID = " & iNull(pcTotal.PostingCodeID, 1))
                            pcTotal.Total60 += decNull(drPC("Balance"))
                            drPC("Used") = "X"
                        Next
                        For Each drPC As DataRow In mDS.Tables("PCLate30").Select("PostingCodeID = " & iNull(pcTotal.PostingCodeID, 1))
                            pcTotal.Total30 += decNull(drPC("Balance"))
                            drPC("Used") = "X"
                        Next
                        For Each drPC As DataRow In mDS.Tables("PCcurrent").Select("PostingCodeID = " & iNull(pcTotal.PostingCodeID, 1))
                            pcTotal.TotalCurrent += decNull(drPC("Balance"))
                            drPC("Used") = "X"
                        Next
                    Next
                    Dim k9 As Integer = mDS.Tables("PCtotal").Select("Used IS NULL").Length
                    Dim k90 As Integer = mDS.Tables("PCLate90").Select("Used IS NULL").Length
                    Dim k60 As Integer = mDS.Tables("PCLate60").Select("Used IS NULL").Length
                    Dim k30 As Integer = mDS.Tables("PCLate30").Select("Used IS NULL").Length
                    Dim kc As Integer = mDS.Tables("PCcurrent").Select("Used IS NULL").Length

                End If

                ' Rendering runs only after every table is loaded and pruned. Its False result
                ' returns here with erMsg as the renderer set it.
                If Not RunHTMLReport(erMsg) Then
                    Return False
                End If


            Catch ex As Exception
                erMsg = ex.Message

                Return False
            End Try

            Return True

        Catch faultEx As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), faultEx)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

    ''' <summary>
    ''' Joins Address1 and Address2 with one space, dropping Address2 when it is empty or equal to
    ''' Address1. Example: "10 Main" and "Apt 2" give "10 Main Apt 2", while two equal lines give
    ''' the first alone. An empty Address1 yields Address2 with no leading space.
    ''' </summary>
    Private Function GetAddress(ByVal dr As DataRow) As String
        Dim sAddr As String = ""

        If sNull(dr("Address1")) <> "" Then
            sAddr += sNull(dr("Address1"))
        End If
        If sNull(dr("Address2")) <> "" And Not sNull(dr("Address1")) = sNull(dr("Address2")) Then
            sAddr = sAddr & IIf(sAddr = "", "", " ") & sNull(dr("Address2"))
        End If
        Return sAddr

    End Function

End Class
