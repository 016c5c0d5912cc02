' Builds an accounts-receivable aging report as an HTML page, limited to a chosen set of TAcct IDs
' and to one cost center. RunReport runs a fixed series of stored procedures that fill mDS with an
' account-level "total" table and four dated detail tables (current, 30, 60 and 90 days), plus
' per-posting-code tables when the summary is wanted, folds those into PostingCodeTotals objects
' and then calls RunHTMLReport. RunHTMLReport walks the "total" rows and writes, for each selected
' account with a positive balance, an account row followed by its detail rows bucket by bucket,
' then a totals row and an optional posting-code summary, and hands the page to AddHTML. The
' layout follows the UserReportDefinition when the constructor was given one, and a fixed
' eight-column layout otherwise. Both constructors resolve the cost center name that appears in
' the report title.
Imports CommonClasses
Imports System.Data.OleDb
Imports System.Net
Imports Caliber.Base
Imports AlmeVo
Imports CaliberData
Imports LoggingService

''' <summary>
''' AR aging detail report for selected TAcct IDs within a single cost center. State set by the
''' constructors drives both the queries in RunReport and the rendering in RunHTMLReport, and
''' RunHTMLReport depends on the tables RunReport leaves in mDS.
''' </summary>
Public Class ArAgingReportDetailbyTAcctAndSingleCC : Inherits CommonClasses.ReportBase
    ''' <summary>
    ''' TAcct IDs the report is limited to. RunHTMLReport shows only "total" rows whose TAcctID is
    ''' in this list, and RunReport sums posting-code rows only for these IDs. ArrayList.Contains
    ''' compares boxed values with Equals, so the list has to hold Integer values to match the
    ''' Integer that iNull returns; a boxed Long or String with the same number would not match. It
    ''' must be set before a report is run.
    ''' </summary>
    Private mAcctIDs As ArrayList
    ''' <summary>
    ''' Passed to the balance and summary procedures as the include-prior-owners flag. The first
    ''' constructor always sets it True and the second copies it from the report definition. It
    ''' shapes only the queries; the per-row owner filter in the definition layout reads mURD
    ''' instead.
    ''' </summary>
    Private mIncludePrior As Boolean = False
    ''' <summary>
    ''' Day the aging is measured to. RunReport derives every bucket's date range from it, taking
    ''' the end of that day (23:59:59) as the upper bound, and it is shown in the "Period Through"
    ''' title row.
    ''' </summary>
    Private mAsOfDate As Date
    ''' <summary>
    ''' Holds every table RunReport loads, looked up by name afterwards: "total", "late90",
    ''' "late60", "late30", "current" and, with the posting-code summary, "PCtotal", "PClate90",
    ''' "PClate60", "PClate30", "PCcurrent" and "PCS". RunHTMLReport only reads it, so RunReport has
    ''' to fill it first.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Column layout, sort and owner filters for the report. When it is Nothing, RunHTMLReport uses
    ''' the fixed eight-column layout; the first constructor never sets it.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' When True, the page ends with a script that appends each bucket's account count to its
    ''' column header.
    ''' </summary>
    Private ShowCounts As Boolean
    ''' <summary>
    ''' The four counters are set back to zero at the start of each render, so each run counts
    ''' only its own accounts. When ShowCounts is set, they are written into the
    ''' bucket headers.
    ''' </summary>
    Private countCurrent As Integer
    Private count30 As Integer
    Private count60 As Integer
    Private count90 As Integer
    ''' <summary>
    ''' Decides whether RunReport loads the posting-code tables and builds mPostingCodeObjects, and
    ''' whether RunHTMLReport appends the posting-code summary rows. RunHTMLReport reads
    ''' mPostingCodeObjects only under this flag, so the flag must not change between the two calls.
    ''' </summary>
    Private mbShowPostingCodeSummary As Boolean = False
    ''' <summary>
    ''' One PostingCodeTotals per row of the "PCS" table, in that table's order, each holding five
    ''' sums (total, current, 30, 60, 90) over the selected TAcct IDs. It is created in RunReport
    ''' only when the summary is on and stays Nothing otherwise.
    ''' </summary>
    Private mPostingCodeObjects As ArrayList
    ''' <summary>
    ''' Cost center the report is limited to; it is appended as the last argument of every stored
    ''' procedure call in RunReport. Zero makes CheckCostCenterName set the name to "NONE".
    ''' </summary>
    Private mCostCenterID As Integer = 0
    ''' <summary>
    ''' Shown after the report title in both layouts, HTML-encoded. Filled in by CheckCostCenterName
    ''' when the caller passes an empty string with a nonzero cost center ID.
    ''' </summary>
    Private mCostCenterName As String = ""
    ''' <summary>
    ''' Fixed identifier of this report type, independent of the title the caller passes in.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "ARAgingReportDetailByTAcctAndSingleCC"
        End Get
    End Property
    ''' <summary>
    ''' Builds a report without a report definition, so RunHTMLReport will always use the fixed
    ''' layout. Prior owners are always included in the queries, and whether the posting-code
    ''' summary is shown comes straight from the caller.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, _
        ByVal sReportName As String, ByVal sClientName As String, _
        ByVal dAsOfDate As Date, ByVal bShowCounts As Boolean, ByVal tAcctIDs As ArrayList, ByVal bShowPostingCodeSummary As Boolean, ByVal iCostCenterID As Integer, ByVal sCostCenterName As String)
        ' The base class gets the AR aging detail report type, the same as in the other
        ' constructor.
        MyBase.New(_cp, Enums.ReportTypes.ARAgingDetailReport)
        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        ' Fixed to True here, since there is no definition to read the setting from.
        mIncludePrior = True
        mAsOfDate = dAsOfDate
        Me.ShowCounts = bShowCounts
        Me.mAcctIDs = tAcctIDs
        mbShowPostingCodeSummary = bShowPostingCodeSummary


        Me.mCostCenterID = iCostCenterID
        Me.mCostCenterName = sCostCenterName
        ' Called last so both cost center fields are set first; it may query the database when the
        ' name is empty and the ID is nonzero.
        CheckCostCenterName()
    End Sub

    ''' <summary>
    ''' Builds a report that follows the given report definition. Prior-owner inclusion and the
    ''' posting-code summary flag are both read from urd, so urd must not be Nothing; the first
    ''' access would fail otherwise.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer,
                   ByVal sReportName As String, ByVal sClientName As String,
                   ByVal dAsOfDate As Date, ByVal urd As UserReportDefinition, ByVal bShowCounts As Boolean, ByVal tAcctIDs As ArrayList, ByVal iCostCenterID As Integer, ByVal sCostCenterName As String)
        MyBase.New(_cp, Enums.ReportTypes.ARAgingDetailReport)
        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        ' Drives only the queries; the rendering filter reads IncludePriorOwners and
        ' IncludeCurrentOwners from mURD again for each account row.
        mIncludePrior = urd.IncludePriorOwners
        mAsOfDate = dAsOfDate
        mURD = urd
        Me.ShowCounts = bShowCounts
        Me.mAcctIDs = tAcctIDs
        ' Read from the definition here rather than taken as an argument, unlike the other
        ' constructor.
        mbShowPostingCodeSummary = mURD.ShowPostingCodeSummary

        Me.mCostCenterID = iCostCenterID
        Me.mCostCenterName = sCostCenterName
        CheckCostCenterName()
    End Sub

    ''' <summary>
    ''' Makes sure mCostCenterName has something to show. An ID of 0 always yields "NONE", even when
    ''' the caller passed a name; a nonzero ID with a non-empty name keeps the caller's name and
    ''' skips the lookup.
    ''' </summary>
    Public Sub CheckCostCenterName()

        'This method checks for CostCenterName, but if it receives just "" as mCostCenterName
        'it will attempt to query table to see what the Name is for provided mCostCenterID
        If mCostCenterID = 0 Then
            mCostCenterName = "NONE"
        Else
            If mCostCenterName = "" Then
                Dim ls As New ArrayList
                ' A single integer input parameter, built through BuildParam; the trailing 0 is
                ' passed through as it stands.
                ls.Add(BuildParam.BuildParam(OleDbType.Integer, mCostCenterID, "@CostCenterID", ParameterDirection.Input, 0))
                ' ToArray with a type returns a typed Array, which DirectCast turns into the
                ' OleDbParameter() array the call takes.
                Dim lp() As OleDb.OleDbParameter = DirectCast(ls.ToArray(GetType(OleDbParameter)), OleDbParameter())
                ' mCostCenterName is handed to ExecuteSPScalarObject as the place for the
                ' looked-up name, with an empty string as the last argument.
                Globals.DT.ExecuteSPScalarObject("[GetCostCenterName]", lp, mCostCenterName, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renders the page from mDS into AddHTML and returns True, or puts the exception message into
    ''' erMsg and returns False. It relies on RunReport having loaded mDS (and mPostingCodeObjects
    ''' when the summary is on) and on mAcctIDs being set. The definition layout and the fixed
    ''' layout are separate branches that share only the four counters and the closing count script.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

        ' Timing is logged around the whole method; the Finally block records elapsed time on
        ' every exit, including early returns and rethrown exceptions.
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim MethodTimer As Stopwatch = Stopwatch.StartNew()

        Dim sb As System.Text.StringBuilder
        Try

            sb = New System.Text.StringBuilder
            countCurrent = 0
            count30 = 0
            count60 = 0
            count90 = 0
            ' Any exception while building the page is reported through erMsg instead of being
            ' thrown, and CloseStream runs on both the failure path and the success path.
            Try
                ' Build the HTML

                'If there is no URD defined use OLD FORMAT
                If Not mURD Is Nothing Then
                    'Start Check for new report
                    mURD.SortColumns()

                    ' The head carries a print function that hides the elements with ids lPrint
                    ' and lClose while window.print runs and shows them again afterwards; this
                    ' method writes no elements with those ids.
                    sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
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
                    sb.Append("</script>")

                    sb.Append("</head><body>")
                    ' Style rules come from the report definition here, while the fixed layout
                    ' writes its own style block.
                    sb.Append(Functions.BuildStyleSection(mURD, True, 0))

                    sb.Append("<table width = ""100%"" border = ""0"">")
                    sb.Append(vbCrLf)
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""4""  border=""0"">")
                    sb.Append("<thead>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    ' Each title row spans all visible columns of the definition so it stretches
                    ' across the whole table.
                    sb.Append((mURD.VisibleColumnCount * 1).ToString)
                    sb.Append(""">")
                    sb.Append(ClientName)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append((mURD.VisibleColumnCount * 1).ToString)
                    sb.Append(""">")
                    sb.Append(ReportTitle)
                    sb.Append(": ")
                    sb.Append(WebUtility.HtmlEncode(mCostCenterName))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append((mURD.VisibleColumnCount * 1).ToString)
                    sb.Append(""">Period Through: ")
                    sb.Append(mAsOfDate.ToShortDateString)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    sb.Append("<tr>")
                    ' Tracks the last non-blank column type so a blank spacer column takes the CSS
                    ' class of the column before it. It starts as Blank, so a spacer that comes
                    ' first gets class "Blank".
                    Dim vPrevColType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank

                    ' One header cell per included column, in URDColumns1 order; excluded columns
                    ' get no cell here or in any later row, which keeps every row the same width
                    ' as the header.
                    For Each URDCol As UserReportDefinition.URDCol In mURD.URDColumns1
                        If URDCol.Include Then
                            If Not URDCol.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                vPrevColType = URDCol.ColumnType
                            Else
                                ' This writes into the definition's column object, so the blank
                                ' column's display name stays "&nbsp;" after this method returns.
                                URDCol.DisplayName = "&nbsp;"
                            End If
                            Select Case URDCol.ColumnType
                                ' The four bucket headers each carry an empty span with a fixed id
                                ' (sCur, s30, s60, s90); the closing script fills these with
                                ' account counts when ShowCounts is on.
                                Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                    sb.Append("<th class=""")
                                    sb.Append(vPrevColType.ToString)
                                    sb.Append(""" align=""")
                                    sb.Append(URDCol.HeaderAlign)
                                    sb.Append(""">")
                                    sb.Append(URDCol.DisplayName)
                                    sb.Append("<span id=""sCur""></span></th>")
                                Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                    sb.Append("<th class=""")
                                    sb.Append(vPrevColType.ToString)
                                    sb.Append(""" align=""")
                                    sb.Append(URDCol.HeaderAlign)
                                    sb.Append(""">")
                                    sb.Append(URDCol.DisplayName)
                                    sb.Append("<span id=""s30""></span></th>")
                                Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                    sb.Append("<th class=""")
                                    sb.Append(vPrevColType.ToString)
                                    sb.Append(""" align=""")
                                    sb.Append(URDCol.HeaderAlign)
                                    sb.Append(""">")
                                    sb.Append(URDCol.DisplayName)
                                    sb.Append("<span id=""s60""></span></th>")
                                Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                    sb.Append("<th class=""")
                                    sb.Append(vPrevColType.ToString)
                                    sb.Append(""" align=""")
                                    sb.Append(URDCol.HeaderAlign)
                                    sb.Append(""">")
                                    sb.Append(URDCol.DisplayName)
                                    sb.Append("<span id=""s90""></span></th>")
                                Case Else
                                    sb.Append("<th class=""")
                                    sb.Append(vPrevColType.ToString)
                                    sb.Append(""" align=""")
                                    sb.Append(URDCol.HeaderAlign)
                                    sb.Append(""">")
                                    sb.Append(URDCol.DisplayName)
                                    sb.Append("</th>")
                            End Select
                        End If
                    Next
                    sb.Append("</tr>")
                    sb.Append("</thead>")

                    ' Grand totals for the four bucket columns and the total-due column; they are
                    ' written in the Totals row after the account loop.
                    Dim Tcurrent As Decimal
                    Dim Cur30 As Decimal
                    Dim Cur60 As Decimal
                    Dim Cur90 As Decimal
                    Dim TSum As Decimal

                    Tcurrent = 0
                    Cur30 = 0
                    Cur60 = 0
                    Cur90 = 0
                    TSum = 0

                    ' AcctLookup becomes the sort argument of DataTable.Select: a column name of
                    ' the "total" table, optionally followed by ASC or DESC. A sort column with no
                    ' case below leaves it empty, so the rows keep the order of the table.
                    Dim AcctLookup As String = ""
                    Dim sort_byUnitLotNumber As Boolean = False
                    Dim sort_byAddressStreetNameFirst As Boolean = False

                    'This code will use STANDARD SQL sort
                    Select Case mURD.SortColumn
                        Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                            AcctLookup = "late30"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                            AcctLookup = "late60"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                            AcctLookup = "late90"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailAccountNumber
                            AcctLookup = "AccountNumber"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                            AcctLookup = "current"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailDisplayName
                            AcctLookup = "displayname"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailLastName1
                            AcctLookup = "lastname1"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailFirstName1
                            AcctLookup = "firstname1"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                            AcctLookup = "balance"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailUnitNumber
                            'This sort uses Sorters.UnitLotNumberSorter
                            sort_byUnitLotNumber = True
                            AcctLookup = ""
                        Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressStreetNameFirst
                            'This will use Sorters.AddressSorter
                            sort_byAddressStreetNameFirst = True
                            AcctLookup = ""

                        Case UserReportDefinition.ColumnTypes.ARAgingDetailUnitAddress
                            AcctLookup = "address1"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                            AcctLookup = "postingcode"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailDelinquencyStatus
                            AcctLookup = "status"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailAlternateStatus
                            AcctLookup = "alt status"
                        Case UserReportDefinition.ColumnTypes.GroupCode
                            AcctLookup = "GroupCode"
                        Case UserReportDefinition.ColumnTypes.GroupName
                            AcctLookup = "GroupName"
                    End Select

                    If AcctLookup <> "" Then
                        ' Sort order ASC gives ascending and DESC gives descending. Any other
                        ' value leaves the field without a direction, and DataTable sorting
                        ' then treats it as ascending.
                        If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                            AcctLookup = AcctLookup & " ASC"
                        ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                            AcctLookup = AcctLookup & " DESC"
                        End If
                    End If

                    ' The unit/lot and street-name sorts need a comparer, so the Select sort
                    ' string is cleared and Array.Sort does the ordering below instead.
                    If sort_byUnitLotNumber Or sort_byAddressStreetNameFirst Then
                        AcctLookup = ""
                    End If

                    ' An empty filter returns every row of "total"; the TAcct and owner filtering
                    ' happens row by row in the loop below.
                    Dim aRows As DataRow() = mDS.Tables("total").Select("", AcctLookup)

                    If sort_byUnitLotNumber = True Then
                        ' The comparer receives True only for ascending order, so any sort order
                        ' other than ASC, not only DESC, gives the descending comparer. IIf
                        ' returns Object, which is converted to the comparer's Boolean argument.
                        Array.Sort(aRows, New Sorters.UnitLotNumberSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                    ElseIf sort_byAddressStreetNameFirst = True Then
                        Array.Sort(aRows, New Sorters.AddressSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                    End If

                    ' Reset to Blank and not changed again in the account loop, so the empty
                    ' filler cells in detail rows get class "Blank".
                    vPrevColType = UserReportDefinition.ColumnTypes.Blank

                    ' vNameCol is the column where each detail row's date and description start.
                    ' It is fixed from the first rendered account row and then reused for every
                    ' later row, the totals row and the posting-code summary.
                    Dim vNameCol As UserReportDefinition.URDCol = Nothing
                    ' Recomputed before each bucket: the number of columns the detail text spans,
                    ' so the amount still lands under its own bucket column.
                    Dim Colspan As Integer = 0
                    Dim IncludeColumn As Boolean = False
                    ' The first included TAcct account-number or TAcct display-name column; it is
                    ' passed to GetColumnValue for ordinary cells. Like vNameCol it is fixed once
                    ' found, and it stays Blank if neither type is included.
                    Dim vFirstColType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank

                    ' Rows are visited in sorted order. Each kept account produces its own row,
                    ' then detail rows for current, 30, 60 and 90 days in that order, then a
                    ' spacer row.
                    For Each dr In aRows
                        ' Only accounts whose TAcctID is in the selected list are shown; a null
                        ' TAcctID goes through iNull before the lookup.
                        If mAcctIDs.Contains(xNullFunctions.iNull(dr("TAcctID"))) Then
                            Dim bHasCurAccounts As Boolean = False
                            Dim bHas30Accounts As Boolean = False
                            Dim bHas60Accounts As Boolean = False
                            Dim bHas90Accounts As Boolean = False

                            ' A "total" table without a PriorOwner column leaves every row treated
                            ' as a current owner.
                            Dim bPriorOwner As Boolean = False
                            If dr.Table.Columns.Contains("PriorOwner") Then
                                bPriorOwner = xNullFunctions.bNull(dr("PriorOwner"))
                            End If

                            If dr.Table.Columns.Contains("PriorOwner") Then
                                bPriorOwner = xNullFunctions.bNull(dr("PriorOwner"))
                            End If


                            ' Prior-owner rows are shown only when the definition includes prior
                            ' owners, other rows only when it includes current owners; with both
                            ' flags off no account is rendered and every total stays zero.
                            If (bPriorOwner And mURD.IncludePriorOwners) Or (Not bPriorOwner And mURD.IncludeCurrentOwners) Then

                                ' Accounts whose total balance is zero or negative are skipped
                                ' entirely: no account row, no detail rows, and no part in any
                                ' total or count.
                                If xNullFunctions.decNull(dr("balance")) > 0 Then
                                    ' TSum adds the account-level balance from "total", while the
                                    ' bucket totals add detail rows from the bucket tables, so the
                                    ' footer's total-due and bucket sums come from different
                                    ' tables.
                                    TSum = TSum + xNullFunctions.decNull(dr("balance"))

                                    Dim sIndicator As String
                                    If xNullFunctions.sNull(dr("UnitNumber")) = "" Then
                                        sIndicator = xNullFunctions.sNull(dr("LotNumber"))
                                    Else
                                        sIndicator = xNullFunctions.sNull(dr("UnitNumber"))
                                    End If

                                    sb.Append("<tr>")

                                    ' The account row: one cell per included column, with values
                                    ' taken from the "total" row through GetColumnValue.
                                    For Each URDCol As UserReportDefinition.URDCol In mURD.URDColumns1
                                        If URDCol.Include Then
                                            ' Set while walking the first rendered account row;
                                            ' since columns are walked in order, it is the
                                            ' earliest matching column.
                                            If vFirstColType = UserReportDefinition.ColumnTypes.Blank AndAlso (URDCol.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailTAcctAccountNumber Or URDCol.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailTAcctDisplayName) Then
                                                vFirstColType = URDCol.ColumnType
                                            End If
                                            Select Case URDCol.ColumnType
                                                ' The total-due cell gets an "Amount" class prefix
                                                ' and passes Blank as the third argument of
                                                ' GetColumnValue, unlike the other value cells.
                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                                                    sb.Append("<td class=""Amount")
                                                    sb.Append(URDCol.ColumnType.ToString)
                                                    sb.Append(""" align=""")
                                                    sb.Append(URDCol.TextAlign)
                                                    sb.Append(""">")
                                                    sb.Append(URDCol.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                                                    sb.Append("</td>")
                                                Case UserReportDefinition.ColumnTypes.Blank
                                                    sb.Append("<td>&nbsp;</td>")
                                                ' Transaction-level columns stay empty on the
                                                ' account row; their content appears only on the
                                                ' detail rows.
                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailTransaction, UserReportDefinition.ColumnTypes.ARAgingDetailDescription, UserReportDefinition.ColumnTypes.ARAgingDetailAmount, UserReportDefinition.ColumnTypes.ARAgingDetailBalance
                                                    sb.Append("<td class=""")
                                                    sb.Append(URDCol.ColumnType.ToString)
                                                    sb.Append(""" align=""")
                                                    sb.Append(URDCol.TextAlign)
                                                    sb.Append(""">")
                                                    sb.Append("</td>")
                                                Case Else
                                                    sb.Append("<td class=""")
                                                    sb.Append(URDCol.ColumnType.ToString)
                                                    sb.Append(""" align=""")
                                                    sb.Append(URDCol.TextAlign)
                                                    sb.Append(""">")
                                                    ' Ordinary columns get their value from
                                                    ' GetColumnValue with the definition's prior-owner
                                                    ' field and the TAcct column type found so far.
                                                    sb.Append(URDCol.GetColumnValue(dr, mURD.PriorOwnerField, vFirstColType))
                                                    sb.Append("</td>")
                                            End Select
                                            ' Picks the first included column of a name-like type:
                                            ' TAcct account number or display name, first or last
                                            ' name, unit address, delinquency or alternate status,
                                            ' or posting code. Once set it is not changed for the
                                            ' rest of the run.
                                            If vNameCol Is Nothing Then
                                                If URDCol.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailTAcctAccountNumber Or URDCol.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailTAcctDisplayName Or URDCol.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailFirstName1 Or URDCol.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailLastName1 Or URDCol.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailUnitAddress Or URDCol.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailDelinquencyStatus Or URDCol.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailAlternateStatus Or URDCol.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode Then
                                                    vNameCol = URDCol
                                                End If
                                            End If
                                        End If
                                    Next
                                    sb.Append("</tr>")

                                    ' With no name-like column included, the first included column
                                    ' takes the role, so vNameCol is set from the first rendered
                                    ' account onward; it stays Nothing only when no column is
                                    ' included at all.
                                    If vNameCol Is Nothing Then
                                        For Each URDCol As UserReportDefinition.URDCol In mURD.URDColumns1
                                            If URDCol.Include Then
                                                vNameCol = URDCol
                                                Exit For
                                            End If
                                        Next
                                    End If

                                    ' Colspan counts the included columns from vNameCol up to, but
                                    ' not including, the current-due column. Example: included
                                    ' columns Unit, DisplayName (vNameCol), PostingCode, TotalDue,
                                    ' CurrentDue, 30 Days. Unit comes before vNameCol and is not
                                    ' counted; DisplayName, PostingCode and TotalDue raise Colspan
                                    ' from 1 to 4; CurrentDue exits the loop; 4 - 1 gives 3, so
                                    ' the description spans DisplayName through TotalDue.
                                    Colspan = 1
                                    IncludeColumn = False

                                    For Each URDCol As UserReportDefinition.URDCol In mURD.URDColumns1
                                        If URDCol.Include Then
                                            If URDCol Is vNameCol Then
                                                IncludeColumn = True
                                            End If
                                            If IncludeColumn Then
                                                Select Case URDCol.ColumnType
                                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                                        Exit For
                                                    Case Else
                                                        Colspan = Colspan + 1

                                                End Select
                                            End If
                                        End If
                                    Next
                                    ' Math.Max keeps the span at least 1, for example when
                                    ' vNameCol is itself the current-due column and the loop exits
                                    ' at once.
                                    Colspan = Math.Max(1, Colspan - 1)

                                    ' Detail rows for this account are found by UnitAccountID and
                                    ' TAcctID together; the filter is built from integer values,
                                    ' so it compares against numeric columns.
                                    Dim CurDR() As DataRow = mDS.Tables("current").Select("UnitAccountID = " & xNullFunctions.iNull(dr("UnitAccountID"), 1) & " AND TAcctID = " & xNullFunctions.iNull(dr("TAcctID")))
                                    ' Each detail row with a positive balance is written; zero or
                                    ' negative rows are not shown but are still added to the
                                    ' bucket total below.
                                    For curcount As Integer = 0 To CurDR.Length - 1
                                        Dim TotalCurrent As DataRow = CurDR(curcount)
                                        ' Reset for each detail row so the span logic starts
                                        ' fresh.
                                        IncludeColumn = False
                                        Dim dAmount As Decimal = xNullFunctions.decNull(TotalCurrent("Balance"))
                                        If dAmount > 0 Then
                                            ' countCurrent rises once per account that has at
                                            ' least one positive current row, not once per row.
                                            If Not bHasCurAccounts Then
                                                countCurrent += 1
                                            End If
                                            bHasCurAccounts = True
                                            sb.Append("<tr>")
                                            ' Columns before vNameCol get empty filler cells.
                                            ' vNameCol gets the date and description spanning
                                            ' Colspan columns, after which IncludeColumn
                                            ' suppresses the columns it covers until the
                                            ' current-due column switches output back on.
                                            For Each URDCol As UserReportDefinition.URDCol In mURD.URDColumns1
                                                If URDCol.Include Then
                                                    If URDCol Is vNameCol Then
                                                        sb.Append("<td colspan=""")
                                                        sb.Append(Colspan.ToString)
                                                        sb.Append(""" class=""")
                                                        sb.Append(URDCol.ColumnType.ToString)
                                                        sb.Append(""" align=""")
                                                        sb.Append(URDCol.TextAlign)
                                                        sb.Append(""">")
                                                        ' A null PostingDate goes through dNull before it is
                                                        ' shown as a short date.
                                                        sb.Append(CDate(xNullFunctions.dNull(TotalCurrent("PostingDate"))).ToShortDateString)
                                                        sb.Append(" - ")
                                                        sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(TotalCurrent("Description"))))
                                                        sb.Append("</td>")
                                                        IncludeColumn = True
                                                    Else
                                                        ' Reaching the bucket column ends the span, so that
                                                        ' column and every one after it get their own cell.
                                                        If URDCol.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue Then
                                                            IncludeColumn = False
                                                        End If
                                                        If Not IncludeColumn Then
                                                            Select Case URDCol.ColumnType
                                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                                                    sb.Append("<td class=""Amount")
                                                                    sb.Append(URDCol.ColumnType.ToString)
                                                                    sb.Append(""" align=""")
                                                                    sb.Append(URDCol.TextAlign)
                                                                    sb.Append(""">")
                                                                    sb.Append(FormatCurrency(dAmount, 2))
                                                                    sb.Append("</td>")
                                                                ' A posting-code column after the span shows the
                                                                ' detail row's own posting code; one inside the span
                                                                ' is covered by the description.
                                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                                    sb.Append("<td class=""Amount")
                                                                    sb.Append(URDCol.ColumnType.ToString)
                                                                    sb.Append(""" align=""")
                                                                    sb.Append(URDCol.TextAlign)
                                                                    sb.Append(""">")
                                                                    sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(TotalCurrent("PostingCode"))))
                                                                    sb.Append("</td>")
                                                                Case Else
                                                                    sb.Append("<td class=""")
                                                                    sb.Append(vPrevColType.ToString)
                                                                    sb.Append(""" align=""")
                                                                    sb.Append(URDCol.TextAlign)
                                                                    sb.Append(""">&nbsp;</td>")
                                                            End Select
                                                        End If
                                                    End If
                                                End If
                                            Next
                                            sb.Append("</tr>")
                                        End If
                                        ' Added outside the positive check, so the footer total
                                        ' also includes non-positive detail amounts that are not
                                        ' shown.
                                        Tcurrent = Tcurrent + dAmount
                                    Next

                                    ' Same span calculation as for the current bucket, but ending
                                    ' at the 30-day column; detail rows are then written the same
                                    ' way with their amount in that column.
                                    Colspan = 1
                                    IncludeColumn = False

                                    For Each URDCol As UserReportDefinition.URDCol In mURD.URDColumns1
                                        If URDCol.Include Then
                                            If URDCol Is vNameCol Then
                                                IncludeColumn = True
                                            End If
                                            If IncludeColumn Then
                                                Select Case URDCol.ColumnType
                                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                                        Exit For
                                                    Case Else
                                                        Colspan = Colspan + 1
                                                End Select
                                            End If
                                        End If
                                    Next
                                    Colspan = Math.Max(1, Colspan - 1)

                                    ' CurDR is reused for each bucket's lookup with the same
                                    ' UnitAccountID and TAcctID filter.
                                    CurDR = mDS.Tables("late30").Select("UnitAccountID = " & xNullFunctions.iNull(dr("UnitAccountID"), 1) & " AND TAcctID = " & xNullFunctions.iNull(dr("TAcctID")))
                                    For curcount As Integer = 0 To CurDR.Length - 1
                                        Dim TotalCurrent As DataRow = CurDR(curcount)
                                        IncludeColumn = False
                                        Dim dAmount As Decimal = xNullFunctions.decNull(TotalCurrent("Balance"))
                                        If dAmount > 0 Then
                                            ' count30 counts accounts with at least one positive
                                            ' 30-day row.
                                            If Not bHas30Accounts Then
                                                count30 += 1
                                            End If
                                            bHas30Accounts = True
                                            sb.Append("<tr>")
                                            For Each URDCol As UserReportDefinition.URDCol In mURD.URDColumns1
                                                If URDCol.Include Then
                                                    If URDCol Is vNameCol Then
                                                        sb.Append("<td colspan=""")
                                                        sb.Append(Colspan.ToString)
                                                        sb.Append(""" class=""")
                                                        sb.Append(URDCol.ColumnType.ToString)
                                                        sb.Append(""" align=""")
                                                        sb.Append(URDCol.TextAlign)
                                                        sb.Append(""">")
                                                        sb.Append(CDate(xNullFunctions.dNull(TotalCurrent("PostingDate"))).ToShortDateString)
                                                        sb.Append(" - ")
                                                        sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(TotalCurrent("Description"))))
                                                        sb.Append("</td>")
                                                        IncludeColumn = True
                                                    Else
                                                        If URDCol.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetail30day Then
                                                            IncludeColumn = False
                                                        End If
                                                        If Not IncludeColumn Then
                                                            Select Case URDCol.ColumnType
                                                                Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                                                    sb.Append("<td class=""Amount")
                                                                    sb.Append(URDCol.ColumnType.ToString)
                                                                    sb.Append(""" align=""")
                                                                    sb.Append(URDCol.TextAlign)
                                                                    sb.Append(""">")
                                                                    sb.Append(FormatCurrency(dAmount, 2))
                                                                    sb.Append("</td>")
                                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                                    sb.Append("<td class=""Amount")
                                                                    sb.Append(URDCol.ColumnType.ToString)
                                                                    sb.Append(""" align=""")
                                                                    sb.Append(URDCol.TextAlign)
                                                                    sb.Append(""">")
                                                                    sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(TotalCurrent("PostingCode"))))
                                                                    sb.Append("</td>")
                                                                Case Else
                                                                    sb.Append("<td class=""")
                                                                    sb.Append(vPrevColType.ToString)
                                                                    sb.Append(""" align=""")
                                                                    sb.Append(URDCol.TextAlign)
                                                                    sb.Append(""">&nbsp;</td>")
                                                            End Select
                                                        End If
                                                    End If
                                                End If
                                            Next
                                            sb.Append("</tr>")
                                        End If
                                        ' Non-positive rows are added too, as in the current
                                        ' bucket.
                                        Cur30 = Cur30 + dAmount
                                    Next

                                    ' Here IncludeColumn is switched on after the check, so
                                    ' counting starts with the column after vNameCol and no
                                    ' subtraction follows. When vNameCol comes before the 60-day
                                    ' column this gives the same span as the other buckets: 1 plus
                                    ' the included columns between vNameCol and the 60-day column.
                                    Colspan = 1
                                    IncludeColumn = False

                                    For Each URDCol As UserReportDefinition.URDCol In mURD.URDColumns1
                                        If URDCol.Include Then
                                            If IncludeColumn Then
                                                Select Case URDCol.ColumnType
                                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                                        Exit For
                                                    Case Else
                                                        Colspan = Colspan + 1
                                                End Select
                                            End If
                                        End If
                                        If URDCol Is vNameCol Then
                                            IncludeColumn = True
                                        End If
                                    Next

                                    ' 60-day detail rows, written like the other buckets with the
                                    ' amount under the 60-day column.
                                    CurDR = mDS.Tables("late60").Select("UnitAccountID = " & xNullFunctions.iNull(dr("UnitAccountID"), 1) & " AND TAcctID = " & xNullFunctions.iNull(dr("TAcctID")))
                                    For curcount As Integer = 0 To CurDR.Length - 1
                                        Dim TotalCurrent As DataRow = CurDR(curcount)
                                        IncludeColumn = False
                                        Dim dAmount As Decimal = xNullFunctions.decNull(TotalCurrent("Balance"))
                                        If dAmount > 0 Then
                                            If Not bHas60Accounts Then
                                                ' count60 counts accounts with at least one positive
                                                ' 60-day row.
                                                count60 += 1
                                            End If
                                            bHas60Accounts = True
                                            sb.Append("<tr>")
                                            For Each URDCol As UserReportDefinition.URDCol In mURD.URDColumns1
                                                If URDCol.Include Then
                                                    If URDCol Is vNameCol Then
                                                        sb.Append("<td colspan=""")
                                                        sb.Append(Colspan.ToString)
                                                        sb.Append(""" class=""")
                                                        sb.Append(URDCol.ColumnType.ToString)
                                                        sb.Append(""" align=""")
                                                        sb.Append(URDCol.TextAlign)
                                                        sb.Append(""">")
                                                        sb.Append(CDate(xNullFunctions.dNull(TotalCurrent("PostingDate"))).ToShortDateString)
                                                        sb.Append(" - ")
                                                        sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(TotalCurrent("Description"))))
                                                        sb.Append("</td>")
                                                        IncludeColumn = True
                                                    Else
                                                        If URDCol.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetail60day Then
                                                            IncludeColumn = False
                                                        End If
                                                        If Not IncludeColumn Then
                                                            Select Case URDCol.ColumnType
                                                                Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                                                    sb.Append("<td class=""Amount")
                                                                    sb.Append(URDCol.ColumnType.ToString)
                                                                    sb.Append(""" align=""")
                                                                    sb.Append(URDCol.TextAlign)
                                                                    sb.Append(""">")
                                                                    sb.Append(FormatCurrency(dAmount, 2))
                                                                    sb.Append("</td>")
                                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                                    sb.Append("<td class=""Amount")
                                                                    sb.Append(URDCol.ColumnType.ToString)
                                                                    sb.Append(""" align=""")
                                                                    sb.Append(URDCol.TextAlign)
                                                                    sb.Append(""">")
                                                                    sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(TotalCurrent("PostingCode"))))
                                                                    sb.Append("</td>")
                                                                Case Else
                                                                    sb.Append("<td class=""")
                                                                    sb.Append(vPrevColType.ToString)
                                                                    sb.Append(""" align=""")
                                                                    sb.Append(URDCol.TextAlign)
                                                                    sb.Append(""">&nbsp;</td>")
                                                            End Select
                                                        End If
                                                    End If
                                                End If
                                            Next
                                            sb.Append("</tr>")
                                        End If
                                        Cur60 = Cur60 + dAmount
                                    Next

                                    ' Span ending at the 90-day column, computed the same way as
                                    ' for the current and 30-day buckets.
                                    Colspan = 1
                                    IncludeColumn = False

                                    For Each URDCol As UserReportDefinition.URDCol In mURD.URDColumns1
                                        If URDCol.Include Then
                                            If URDCol Is vNameCol Then
                                                IncludeColumn = True
                                            End If
                                            If IncludeColumn Then
                                                Select Case URDCol.ColumnType
                                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                                        Exit For
                                                    Case Else
                                                        Colspan = Colspan + 1
                                                End Select
                                            End If
                                        End If
                                    Next
                                    Colspan = Math.Max(1, Colspan - 1)

                                    ' 90-day detail rows, the last bucket before the account's
                                    ' spacer row.
                                    CurDR = mDS.Tables("late90").Select("UnitAccountID = " & xNullFunctions.iNull(dr("UnitAccountID"), 1) & " AND TAcctID = " & xNullFunctions.iNull(dr("TAcctID")))
                                    For curcount As Integer = 0 To CurDR.Length - 1
                                        Dim TotalCurrent As DataRow = CurDR(curcount)
                                        IncludeColumn = False
                                        Dim dAmount As Decimal = xNullFunctions.decNull(TotalCurrent("Balance"))
                                        If dAmount > 0 Then
                                            If Not bHas90Accounts Then
                                                ' count90 counts accounts with at least one positive
                                                ' 90-day row.
                                                count90 += 1
                                            End If
                                            bHas90Accounts = True
                                            sb.Append("<tr>")
                                            For Each URDCol As UserReportDefinition.URDCol In mURD.URDColumns1
                                                If URDCol.Include Then
                                                    If URDCol Is vNameCol Then
                                                        sb.Append("<td colspan=""")
                                                        sb.Append(Colspan.ToString)
                                                        sb.Append(""" class=""")
                                                        sb.Append(URDCol.ColumnType.ToString)
                                                        sb.Append(""" align=""")
                                                        sb.Append(URDCol.TextAlign)
                                                        sb.Append(""">")
                                                        sb.Append(CDate(xNullFunctions.dNull(TotalCurrent("PostingDate"))).ToShortDateString)
                                                        sb.Append(" - ")
                                                        sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(TotalCurrent("Description"))))
                                                        sb.Append("</td>")
                                                        IncludeColumn = True
                                                    Else
                                                        If URDCol.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetail90day Then
                                                            IncludeColumn = False
                                                        End If
                                                        If Not IncludeColumn Then
                                                            Select Case URDCol.ColumnType
                                                                Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                                                    sb.Append("<td class=""Amount")
                                                                    sb.Append(URDCol.ColumnType.ToString)
                                                                    sb.Append(""" align=""")
                                                                    sb.Append(URDCol.TextAlign)
                                                                    sb.Append(""">")
                                                                    sb.Append(FormatCurrency(dAmount, 2))
                                                                    sb.Append("</td>")
                                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                                    sb.Append("<td class=""Amount")
                                                                    sb.Append(URDCol.ColumnType.ToString)
                                                                    sb.Append(""" align=""")
                                                                    sb.Append(URDCol.TextAlign)
                                                                    sb.Append(""">")
                                                                    sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(TotalCurrent("PostingCode"))))
                                                                    sb.Append("</td>")
                                                                Case Else
                                                                    sb.Append("<td class=""")
                                                                    sb.Append(vPrevColType.ToString)
                                                                    sb.Append(""" align=""")
                                                                    sb.Append(URDCol.TextAlign)
                                                                    sb.Append(""">&nbsp;</td>")
                                                            End Select
                                                        End If
                                                    End If
                                                End If
                                            Next
                                            sb.Append("</tr>")
                                        End If
                                        Cur90 = Cur90 + dAmount
                                    Next
                                    ' Spacer row after each rendered account; it has a single
                                    ' cell.
                                    sb.Append("<tr><td>&nbsp;</td></tr>")
                                End If
                            End If
                        End If
                    Next

                    ' Totals row: vNameCol holds the label in a one-column cell, each bucket
                    ' column and the total-due column hold the running sums, and other columns are
                    ' blank. If no account was rendered, vNameCol is still Nothing, no label is
                    ' written and every sum is zero.
                    sb.Append("<tr>")
                    IncludeColumn = False
                    For Each URDCol As UserReportDefinition.URDCol In mURD.URDColumns1
                        If URDCol.Include Then
                            If URDCol Is vNameCol Then
                                sb.Append("<td colspan=""1"" class=""total")
                                sb.Append(URDCol.ColumnType.ToString)
                                sb.Append(""" align=""")
                                sb.Append(URDCol.TextAlign)
                                sb.Append(""">Totals: </td>")
                                IncludeColumn = True
                            Else
                                Select Case URDCol.ColumnType
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                        ' Total cells are aligned with HeaderAlign, while detail
                                        ' cells use TextAlign.
                                        sb.Append("<td class=""amounttotal")
                                        sb.Append(URDCol.ColumnType.ToString)
                                        sb.Append(""" align=""")
                                        sb.Append(URDCol.HeaderAlign)
                                        sb.Append(""">")
                                        sb.Append(FormatCurrency(Cur30, 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                        sb.Append("<td class=""amounttotal")
                                        sb.Append(URDCol.ColumnType.ToString)
                                        sb.Append(""" align=""")
                                        sb.Append(URDCol.HeaderAlign)
                                        sb.Append(""">")
                                        sb.Append(FormatCurrency(Cur60, 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                        sb.Append("<td class=""amounttotal")
                                        sb.Append(URDCol.ColumnType.ToString)
                                        sb.Append(""" align=""")
                                        sb.Append(URDCol.HeaderAlign)
                                        sb.Append(""">")
                                        sb.Append(FormatCurrency(Cur90, 2))
                                        sb.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                        sb.Append("<td class=""amounttotal")
                                        sb.Append(URDCol.ColumnType.ToString)
                                        sb.Append(""" align=""")
                                        sb.Append(URDCol.HeaderAlign)
                                        sb.Append(""">")
                                        sb.Append(FormatCurrency(Tcurrent, 2))
                                        sb.Append("</td>")

                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                                        sb.Append("<td class=""amounttotal")
                                        sb.Append(URDCol.ColumnType.ToString)
                                        sb.Append(""" align=""")
                                        sb.Append(URDCol.HeaderAlign)
                                        sb.Append(""">")
                                        sb.Append(FormatCurrency(TSum, 2))
                                        sb.Append("</td>")
                                    Case Else
                                        sb.Append("<td>&nbsp;</td>")
                                End Select
                            End If
                        End If
                    Next
                    sb.Append("</tr>")

                    sb.Append("<tr><td>&nbsp;</td></tr>")

                    ' The posting-code summary uses the same columns: vNameCol's column gets the
                    ' code name and the amount columns get that code's totals.
                    If mbShowPostingCodeSummary Then
                        ' Needed when no account row was rendered, so the Case on
                        ' vNameCol.ColumnType below has a column to compare.
                        If vNameCol Is Nothing Then
                            For Each URDCol As UserReportDefinition.URDCol In mURD.URDColumns1
                                If URDCol.Include Then
                                    vNameCol = URDCol
                                    Exit For
                                End If
                            Next
                        End If
                        ' Five running sums, indexed 0 = 30 days, 1 = 60 days, 2 = 90 days, 3 =
                        ' current, 4 = total. The ArrayList holds boxed Decimals, so the additions
                        ' below go through late binding.
                        Dim AgingTotals As New ArrayList
                        For x As Integer = 0 To 4
                            AgingTotals.Add(New Decimal(0))
                        Next
                        ' Summary rows follow the order of mPostingCodeObjects, which is the order
                        ' of the "PCS" table.
                        For Each oPCT As PostingCodeTotals In mPostingCodeObjects
                            ' Codes whose total is zero or negative are skipped, with no row and
                            ' no part in the summary totals; a code with a positive total is
                            ' written even when all its bucket sums are zero.
                            If oPCT.TotalSum > 0 Then
                                sb.Append("<tr>")
                            Else
                                Continue For
                            End If

                            If mbShowPostingCodeSummary Then
                                vPrevColType = UserReportDefinition.ColumnTypes.Blank
                                For Each URDCol As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If URDCol.Include Then
                                        If Not URDCol.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                            vPrevColType = URDCol.ColumnType
                                        End If
                                        Select Case URDCol.ColumnType
                                            ' Each amount cell also adds into its AgingTotals
                                            ' slot, so a bucket is summed only when its column is
                                            ' included.
                                            Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                                sb.Append("<td class=""")
                                                sb.Append(URDCol.ColumnType.ToString)
                                                sb.Append("""align=""")
                                                sb.Append(URDCol.TextAlign)
                                                sb.Append(""">")
                                                sb.Append(FormatCurrency(oPCT.Total30, 2))
                                                sb.Append("</td>")
                                                AgingTotals(0) = AgingTotals(0) + oPCT.Total30
                                            Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                                sb.Append("<td class=""")
                                                sb.Append(URDCol.ColumnType.ToString)
                                                sb.Append("""align=""")
                                                sb.Append(URDCol.TextAlign)
                                                sb.Append(""">")
                                                sb.Append(FormatCurrency(oPCT.Total60, 2))
                                                sb.Append("</td>")
                                                AgingTotals(1) = AgingTotals(1) + oPCT.Total60
                                            Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                                sb.Append("<td class=""")
                                                sb.Append(URDCol.ColumnType.ToString)
                                                sb.Append("""align=""")
                                                sb.Append(URDCol.TextAlign)
                                                sb.Append(""">")
                                                sb.Append(FormatCurrency(oPCT.Total90, 2))
                                                sb.Append("</td>")
                                                AgingTotals(2) = AgingTotals(2) + oPCT.Total90
                                            Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                                sb.Append("<td class=""")
                                                sb.Append(URDCol.ColumnType.ToString)
                                                sb.Append("""align=""")
                                                sb.Append(URDCol.TextAlign)
                                                sb.Append(""">")
                                                sb.Append(FormatCurrency(oPCT.TotalCurrent, 2))
                                                sb.Append("</td>")
                                                AgingTotals(3) = AgingTotals(3) + oPCT.TotalCurrent

                                            Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                                                sb.Append("<td class=""")
                                                sb.Append(URDCol.ColumnType.ToString)
                                                sb.Append(""" align=""")
                                                sb.Append(URDCol.TextAlign)
                                                sb.Append(""">")
                                                sb.Append(FormatCurrency(oPCT.TotalSum, 2))
                                                sb.Append("</td>")
                                                AgingTotals(4) = AgingTotals(4) + oPCT.TotalSum
                                            ' The posting code name goes into the column whose
                                            ' type matches vNameCol. This Case reads vNameCol,
                                            ' which the account loop sets, or the first included
                                            ' column when no account row was rendered. Because cases
                                            ' are tried in order, an amount type listed above
                                            ' takes priority over this one.
                                            Case vNameCol.ColumnType
                                                sb.Append("<td class=""")
                                                sb.Append(URDCol.ColumnType.ToString)
                                                sb.Append(""" align=""")
                                                sb.Append(URDCol.TextAlign)
                                                sb.Append(""">")
                                                sb.Append(WebUtility.HtmlEncode(oPCT.PostingCode))
                                                sb.Append("</td>")
                                            Case Else
                                                sb.Append("<td class=""")
                                                sb.Append(URDCol.ColumnType.ToString)
                                                sb.Append("""></td>")
                                        End Select
                                    End If
                                Next
                            End If


                            sb.Append("</tr>")
                        Next
                        ' Summary totals row built from AgingTotals; blank columns take the class
                        ' of the last non-blank column and any other column is left empty.
                        If mbShowPostingCodeSummary Then
                            sb.Append("<tr>")
                            vPrevColType = UserReportDefinition.ColumnTypes.Blank
                            For Each URDCol As UserReportDefinition.URDCol In mURD.URDColumns1
                                If URDCol.Include Then
                                    If Not URDCol.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                        vPrevColType = URDCol.ColumnType
                                    End If
                                    Select Case URDCol.ColumnType
                                        Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                            sb.Append("<td class=""total")
                                            sb.Append(URDCol.ColumnType.ToString)
                                            sb.Append("""align=""")
                                            sb.Append(URDCol.TextAlign)
                                            sb.Append(""">")
                                            sb.Append(FormatCurrency(AgingTotals(0), 2))
                                            sb.Append("</td>")

                                        Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                            sb.Append("<td class=""total")
                                            sb.Append(URDCol.ColumnType.ToString)
                                            sb.Append("""align=""")
                                            sb.Append(URDCol.TextAlign)
                                            sb.Append(""">")
                                            sb.Append(FormatCurrency(AgingTotals(1), 2))
                                            sb.Append("</td>")
                                        Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                            sb.Append("<td class=""total")
                                            sb.Append(URDCol.ColumnType.ToString)
                                            sb.Append("""align=""")
                                            sb.Append(URDCol.TextAlign)
                                            sb.Append(""">")
                                            sb.Append(FormatCurrency(AgingTotals(2), 2))
                                            sb.Append("</td>")

                                        Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                            sb.Append("<td class=""total")
                                            sb.Append(URDCol.ColumnType.ToString)
                                            sb.Append("""align=""")
                                            sb.Append(URDCol.TextAlign)
                                            sb.Append(""">")
                                            sb.Append(FormatCurrency(AgingTotals(3), 2))
                                            sb.Append("</td>")

                                        Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                                            sb.Append("<td class=""total")
                                            sb.Append(URDCol.ColumnType.ToString)
                                            sb.Append(""" align=""")
                                            sb.Append(URDCol.TextAlign)
                                            sb.Append(""">")
                                            sb.Append(FormatCurrency(AgingTotals(4), 2))
                                            sb.Append("</td>")
                                        Case UserReportDefinition.ColumnTypes.Blank
                                            sb.Append("<td class=""")
                                            sb.Append(vPrevColType.ToString)
                                            sb.Append(""" align=""")
                                            sb.Append(URDCol.TextAlign)
                                            sb.Append(""">&nbsp;</td>")
                                        Case Else
                                            sb.Append("<td class=""")
                                            sb.Append(URDCol.ColumnType.ToString)
                                            sb.Append("""></td>")
                                    End Select
                                End If
                            Next
                            sb.Append("</tr>")
                        End If
                    End If
                    ' Closes the inner table with its wrapping cell and row, then the outer table.
                    sb.Append("</td></tr></table>")
                    sb.Append("</table>")
                    sb.Append(vbCrLf)

                    ' The script runs after the table has been parsed and looks up each span
                    ' by id, skipping any span that was not written. It appends each bucket's
                    ' account count in brackets to the header text, for example " (12)".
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
                    ' Fixed layout, used when no report definition was given: unit, account number
                    ' over two columns, total due and the four buckets, eight columns in all. Rows
                    ' are taken in the order of the "total" table, with no sorting and no owner
                    ' filter.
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
                    ' The style block is written inside the body, after the head has closed.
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
                    ' mso-number-format:\@ makes Excel treat cell contents as text when the page
                    ' is opened there.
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
                    ' In print, thead repeats the title and column headers on every page.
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
                    ' The title rows span 8 columns, matching the eight header cells below.
                    sb.Append("<tr><td class=""header"" colspan=""8"">")
                    sb.Append(ClientName)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""8"">")
                    sb.Append(ReportTitle)
                    sb.Append(": ")
                    sb.Append(WebUtility.HtmlEncode(mCostCenterName))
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

                    Dim Ttotal As Decimal
                    Dim Tcurrent As Decimal
                    Dim Cur30 As Decimal
                    Dim Cur60 As Decimal
                    Dim Cur90 As Decimal
                    Ttotal = 0
                    Tcurrent = 0
                    Cur30 = 0
                    Cur60 = 0
                    Cur90 = 0
                    ' Same TAcct and positive-balance checks as in the definition layout, but
                    ' without the owner filter.
                    For Each dr As DataRow In mDS.Tables("total").Rows
                        If mAcctIDs.Contains(xNullFunctions.iNull(dr("TAcctID"))) Then
                            If xNullFunctions.decNull(dr("balance")) > 0 Then
                                ' Ttotal is the total-due footer sum, taken from the account-level
                                ' balances only.
                                Ttotal = Ttotal + xNullFunctions.decNull(dr("balance"))

                                Dim bHasCurAccounts As Boolean = False
                                Dim bHas30Accounts As Boolean = False
                                Dim bHas60Accounts As Boolean = False
                                Dim bHas90Accounts As Boolean = False

                                sb.Append("<tr>")
                                ' The unit number is shown; when it is empty, the lot number is
                                ' shown instead.
                                Dim sIndicator As String = ""
                                If xNullFunctions.sNull(dr("UnitNumber")) = "" Then
                                    sIndicator = xNullFunctions.sNull(dr("LotNumber"))
                                Else
                                    sIndicator = xNullFunctions.sNull(dr("UnitNumber"))
                                End If
                                sb.Append("<td>")
                                sb.Append(WebUtility.HtmlEncode(sIndicator))
                                sb.Append("</td>")

                                sb.Append("<td colspan=""2"">")
                                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("AccountNumber"))))
                                sb.Append(" (")
                                ' The account is labelled with its account number, then the
                                ' TAcctID passed through Ensure2Digits and the TAcct name, in
                                ' brackets.
                                sb.Append(xNullFunctions.Ensure2Digits(xNullFunctions.iNull(dr("TAcctID"))))
                                sb.Append("-")
                                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("TAcctName"))))
                                sb.Append(")</td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(xNullFunctions.decNull(dr("balance")), 2))
                                sb.Append("</td>")
                                ' Four empty cells keep the account row at eight columns.
                                sb.Append("<td></td>")
                                sb.Append("<td></td>")
                                sb.Append("<td></td>")
                                sb.Append("<td></td>")
                                sb.Append("</tr>")

                                ' Each bucket's detail rows place their amount by padding: one
                                ' empty cell, the two-column description, empty cells up to the
                                ' bucket's column, the amount, then empty cells to reach eight
                                ' columns. A current row has one empty cell before its amount and
                                ' three after.
                                Dim CurDR() As DataRow = mDS.Tables("current").Select("UnitAccountID = " & xNullFunctions.iNull(dr("UnitAccountID"), 1) & " AND TAcctID = " & xNullFunctions.iNull(dr("TAcctID")))
                                For curcount As Integer = 0 To CurDR.Length - 1
                                    Dim TotalCurrent As DataRow = CurDR(curcount)
                                    Dim dAmount As Decimal = xNullFunctions.decNull(TotalCurrent("Balance"))
                                    If dAmount > 0 Then
                                        If Not bHasCurAccounts Then
                                            ' Counted once per account with any positive current
                                            ' row.
                                            countCurrent += 1
                                        End If
                                        bHasCurAccounts = True
                                        sb.Append("<tr>")
                                        sb.Append("<td></td>")
                                        sb.Append("<td colspan=""2"" class=""desc"">")
                                        sb.Append(CDate(xNullFunctions.dNull(TotalCurrent("PostingDate"))).ToShortDateString)
                                        sb.Append(" " & WebUtility.HtmlEncode(xNullFunctions.sNull(TotalCurrent("Description"))))
                                        sb.Append("</td>")
                                        sb.Append("<td></td>")
                                        sb.Append("<td align=""right"">")
                                        sb.Append(FormatCurrency(dAmount, 2))
                                        sb.Append("</td>")
                                        sb.Append("<td></td>")
                                        sb.Append("<td></td>")
                                        sb.Append("<td></td>")
                                        sb.Append("</tr>")
                                    End If
                                    ' Non-positive detail amounts are added to the footer sum even
                                    ' though they are not shown.
                                    Tcurrent = Tcurrent + dAmount
                                Next
                                CurDR = mDS.Tables("late30").Select("UnitAccountID = " & xNullFunctions.iNull(dr("UnitAccountID"), 1) & " AND TAcctID = " & xNullFunctions.iNull(dr("TAcctID")))
                                For curcount As Integer = 0 To CurDR.Length - 1
                                    Dim TotalCurrent As DataRow = CurDR(curcount)
                                    Dim dAmount As Decimal = xNullFunctions.decNull(TotalCurrent("Balance"))
                                    If dAmount > 0 Then
                                        If Not bHas30Accounts Then
                                            count30 += 1
                                        End If
                                        bHas30Accounts = True
                                        sb.Append("<tr>")
                                        sb.Append("<td></td>")
                                        sb.Append("<td colspan=""2"" class=""desc"">")
                                        sb.Append(CDate(xNullFunctions.dNull(TotalCurrent("PostingDate"))).ToShortDateString)
                                        sb.Append(" ")
                                        sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(TotalCurrent("Description"))))
                                        sb.Append("</td>")
                                        sb.Append("<td></td>")
                                        sb.Append("<td></td>")
                                        sb.Append("<td align=""right"">")
                                        ' -1 as the digits argument makes FormatCurrency use the
                                        ' regional setting for decimal places, where the current
                                        ' bucket and the totals fix two.
                                        sb.Append(FormatCurrency(dAmount, -1))
                                        sb.Append("</td>")
                                        sb.Append("<td></td>")
                                        sb.Append("<td></td>")
                                        sb.Append("</tr>")
                                    End If
                                    Cur30 = Cur30 + dAmount
                                Next
                                CurDR = mDS.Tables("late60").Select("UnitAccountID = " & xNullFunctions.iNull(dr("UnitAccountID"), 1) & " AND TAcctID = " & xNullFunctions.iNull(dr("TAcctID")))
                                For curcount As Integer = 0 To CurDR.Length - 1
                                    Dim TotalCurrent As DataRow = CurDR(curcount)
                                    Dim dAmount As Decimal = xNullFunctions.decNull(TotalCurrent("Balance"))
                                    If dAmount > 0 Then
                                        If Not bHas60Accounts Then
                                            count60 += 1
                                        End If
                                        bHas60Accounts = True
                                        sb.Append("<tr>")
                                        sb.Append("<td></td>")
                                        sb.Append("<td colspan=""2"" class=""desc"">")
                                        sb.Append(CDate(xNullFunctions.dNull(TotalCurrent("PostingDate"))).ToShortDateString)
                                        sb.Append(" " & WebUtility.HtmlEncode(xNullFunctions.sNull(TotalCurrent("Description"))))
                                        sb.Append("</td>")
                                        sb.Append("<td></td>")
                                        sb.Append("<td></td>")
                                        sb.Append("<td></td>")
                                        sb.Append("<td align=""right"">")
                                        sb.Append(FormatCurrency(dAmount, -1))
                                        sb.Append("</td>")
                                        sb.Append("<td></td>")
                                        sb.Append("</tr>")
                                    End If
                                    Cur60 = Cur60 + dAmount
                                Next
                                CurDR = mDS.Tables("late90").Select("UnitAccountID = " & xNullFunctions.iNull(dr("UnitAccountID"), 1) & " AND TAcctID = " & xNullFunctions.iNull(dr("TAcctID")))
                                For curcount As Integer = 0 To CurDR.Length - 1
                                    Dim TotalCurrent As DataRow = CurDR(curcount)
                                    Dim dAmount As Decimal = xNullFunctions.decNull(TotalCurrent("Balance"))
                                    If dAmount > 0 Then
                                        If Not bHas90Accounts Then
                                            count90 += 1
                                        End If
                                        bHas90Accounts = True
                                        sb.Append("<tr>")
                                        sb.Append("<td></td>")
                                        sb.Append("<td colspan=""2"" class=""desc"">")
                                        sb.Append(CDate(xNullFunctions.dNull(TotalCurrent("PostingDate"))).ToShortDateString)
                                        sb.Append(" ")
                                        sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(TotalCurrent("Description"))))
                                        sb.Append("</td>")
                                        sb.Append("<td></td>")
                                        sb.Append("<td></td>")
                                        sb.Append("<td></td>")
                                        sb.Append("<td></td>")
                                        sb.Append("<td align=""right"">")
                                        sb.Append(FormatCurrency(dAmount, -1))
                                        sb.Append("</td>")
                                        sb.Append("</tr>")
                                    End If
                                    Cur90 = Cur90 + dAmount
                                Next
                            End If
                            ' The spacer is written for every selected account, including those
                            ' with no positive balance that got no rows above.
                            sb.Append("<tr><td>&nbsp;</td></tr>")
                        End If
                    Next
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    sb.Append("<tr>")
                    ' Footer row lines up with the header: empty unit cell, the label over the two
                    ' account-number columns, then total due and the four buckets.
                    sb.Append("<td class=""total""></td>")
                    sb.Append("<td class=""total"" colspan=""2"" align=""right"">Totals:</td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(Ttotal, 2))
                    sb.Append("</td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(Tcurrent, 2))
                    sb.Append("</td>")
                    sb.Append("<td class=""total"">")
                    sb.Append(FormatCurrency(Cur30, 2))
                    sb.Append("</td>")
                    sb.Append("<td class=""total"">")
                    sb.Append(FormatCurrency(Cur60, 2))
                    sb.Append("</td>")
                    sb.Append("<td class=""total"">")
                    sb.Append(FormatCurrency(Cur90, 2))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    If mbShowPostingCodeSummary Then
                        Dim AgingTotals As New ArrayList
                        For z As Integer = 0 To 4
                            AgingTotals.Add(New Decimal(0))
                        Next
                        For Each oPCT As PostingCodeTotals In mPostingCodeObjects
                            ' The Decimal total converts to Boolean, so any nonzero total,
                            ' negative ones included, writes a row; the definition layout writes
                            ' only positive totals.
                            If oPCT.TotalSum Then
                                sb.Append("<tr>")
                                ' Slots have the same meaning as in the definition layout: 0 = 30,
                                ' 1 = 60, 2 = 90, 3 = current, 4 = total.
                                AgingTotals(0) += oPCT.Total30
                                AgingTotals(1) += oPCT.Total60
                                AgingTotals(2) += oPCT.Total90
                                AgingTotals(3) += oPCT.TotalCurrent
                                AgingTotals(4) += oPCT.TotalSum
                                sb.Append("<td colspan=""3"" align=""right""><b>")
                                sb.Append(WebUtility.HtmlEncode(oPCT.PostingCode))
                                sb.Append(":</b></td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(oPCT.TotalSum, 2))
                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(oPCT.TotalCurrent, 2))
                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(oPCT.Total30, 2))
                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(oPCT.Total60, 2))
                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(oPCT.Total90, 2))
                                sb.Append("</td>")
                                sb.Append("</tr>")
                            End If


                        Next
                        ' Summary totals row, cells in header order: total, current, 30, 60, 90.
                        sb.Append("<tr>")
                        sb.Append("<td class=""total"" colspan=""3"" align=""right""><b></b></td>")
                        sb.Append("<td align=""right"" class=""total"">")
                        sb.Append(FormatCurrency(AgingTotals(4), 2))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"" class=""total"">")
                        sb.Append(FormatCurrency(AgingTotals(3), 2))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"" class=""total"">")
                        sb.Append(FormatCurrency(AgingTotals(0), 2))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"" class=""total"">")
                        sb.Append(FormatCurrency(AgingTotals(1), 2))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"" class=""total"">")
                        sb.Append(FormatCurrency(AgingTotals(2), 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")
                    End If
                    sb.Append("</td></tr></table>")
                    sb.Append("</table>")
                    sb.Append(vbCrLf)

                    If ShowCounts Then
                        sb.Append("</body>")
                        sb.Append("<script type=""text/javascript"" language=""javascript"">")
                        ' These lines reach the spans by id as global names, which browsers
                        ' provide for elements with an id; the fixed layout always writes all four
                        ' spans.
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
                ' The finished page is handed to the base class through AddHTML.
                AddHTML = sb.ToString

            Catch ex As Exception
                ' CloseStream runs here too before returning False.
                erMsg = ex.Message
                CloseStream()
                Return False
            End Try
            CloseStream()
            Return True
        Catch logEx As Exception
            ' Reached only by exceptions outside the inner handler, such as one from CloseStream;
            ' they are logged as faults and rethrown.
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), logEx)
            Throw
        Finally
            MethodTimer.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), MethodTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
    ''' <summary>
    ''' Loads all data for the report and then renders it, returning False with erMsg set as soon as
    ''' any query fails; the HTML is then not built. Queries run in a fixed order: account totals,
    ''' then the 90-, 60-, 30-day and current buckets, each followed by its posting-code query when
    ''' the summary is on, then the overall balances. Each result lands in mDS under the name
    ''' RunHTMLReport looks it up by.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim MethodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                Dim sql As String = ""

                ' A fresh DataSet per run, so tables from an earlier run cannot clash with the
                ' names added below; adding a second table with an existing name would throw.
                mDS = New DataSet()
                ' td is a scratch DataSet; each query fills a new one so that Tables(0) is the
                ' result just loaded.
                Dim td As New DataSet


                ' Account-level balances as of the end of the as-of day for this client and cost
                ' center. The argument after the prior-owner flag is fixed to 1, and a 0 follows
                ' the date.
                sql = "EXEC  [GetLateClientOpenBalancesByTAcctSingleCC] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.bNull(mIncludePrior, 1) & ", 1," & xNullFunctions.dNull(New DateTime(mAsOfDate.Year, mAsOfDate.Month, mAsOfDate.Day, 23, 59, 59), 1) & ",0" & "," & mCostCenterID

                ' SelectFill reports failure through its return value and erMsg; the method stops
                ' at the first failing query and leaves mDS partly filled.
                If Not Globals.DT.SelectFill(sql, "total", td, erMsg) Then
                    Return False
                End If

                ' Copy is needed because a DataTable can belong to only one DataSet; later lookups
                ' rely on the copy carrying the name given to SelectFill.
                mDS.Tables.Add(td.Tables(0).Copy)

                td = New DataSet
                If mbShowPostingCodeSummary Then
                    sql = "EXEC [GetLateClientOpenBalancesPCSummaryByTacctSingleCC] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.bNull(mIncludePrior, 1) & "," & xNullFunctions.bNull(True, 1) & "," & xNullFunctions.dNull(New DateTime(mAsOfDate.Year, mAsOfDate.Month, mAsOfDate.Day, 23, 59, 59), 1) & "," & mCostCenterID
                    If Not Globals.DT.SelectFill(sql, "PCtotal", td, erMsg) Then
                        Return False
                    End If
                    mDS.Tables.Add(td.Tables(0).Copy)
                    td = New DataSet
                End If


                ' Bucket ranges for an as-of day D: 90 days covers everything from a fixed early
                ' start to the end of D-90; 60 days from the start of D-89 to the end of D-60; 30
                ' days from D-59 to D-30; current from D-29 to the end of D. The ranges meet at
                ' whole days without gaps or overlap.
                Dim SDate As DateTime
                Dim EDate As DateTime
                SDate = New Date(1800, 1, 1)
                EDate = mAsOfDate.AddDays(-90)
                EDate = New DateTime(EDate.Year, EDate.Month, EDate.Day, 23, 59, 59)
                ' Every bucket uses the same procedure with its own start and end; the as-of date
                ' is also passed unchanged, and the cost center comes last.
                sql = "EXEC  [GetLateClientAccountBalancesByRangeDetailTAcctCC] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.dNull(SDate, 1) & "," & xNullFunctions.dNull(EDate, 1) & "," & xNullFunctions.dNull(mAsOfDate, 1) & "," & mCostCenterID
                If Not Globals.DT.SelectFill(sql, "late90", td, erMsg) Then
                    Return False
                End If
                mDS.Tables.Add(td.Tables(0).Copy)

                td = New DataSet
                If mbShowPostingCodeSummary Then
                    ' The posting-code query takes the same range, then the prior-owner flag and a
                    ' fixed True flag, then the cost center.
                    sql = "EXEC [GetLateClientOpenBalancesByRangePCSummaryTAcctIDCC] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.dNull(SDate, 1) & "," & xNullFunctions.dNull(EDate, 1) & "," & xNullFunctions.dNull(mAsOfDate, 1) & "," & xNullFunctions.bNull(mIncludePrior, 1) & "," & xNullFunctions.bNull(True, 1) & "," & mCostCenterID
                    If Not Globals.DT.SelectFill(sql, "PClate90", td, erMsg) Then
                        Return False
                    End If
                    mDS.Tables.Add(td.Tables(0).Copy)
                    td = New DataSet
                End If

                ' The 60-day range starts at midnight of D-89, one day after the 90-day range
                ' ends, so each transaction day falls in one bucket only. Example: with D as day
                ' 100, the 90-day range ends with day 10 and the 60-day range covers days 11 to
                ' 40.
                SDate = mAsOfDate.AddDays(-89)
                SDate = New DateTime(SDate.Year, SDate.Month, SDate.Day, 0, 0, 0)
                EDate = mAsOfDate.AddDays(-60)
                EDate = New DateTime(EDate.Year, EDate.Month, EDate.Day, 23, 59, 59)
                sql = "EXEC [GetLateClientAccountBalancesByRangeDetailTAcctCC] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.dNull(SDate, 1) & "," & xNullFunctions.dNull(EDate, 1) & "," & xNullFunctions.dNull(mAsOfDate, 1) & "," & mCostCenterID
                If Not Globals.DT.SelectFill(sql, "late60", td, erMsg) Then
                    Return False
                End If
                mDS.Tables.Add(td.Tables(0).Copy)

                td = New DataSet
                If mbShowPostingCodeSummary Then
                    sql = "EXEC [GetLateClientOpenBalancesByRangePCSummaryTAcctIDCC] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.dNull(SDate, 1) & "," & xNullFunctions.dNull(EDate, 1) & "," & xNullFunctions.dNull(mAsOfDate, 1) & "," & xNullFunctions.bNull(mIncludePrior, 1) & "," & xNullFunctions.bNull(True, 1) & "," & mCostCenterID
                    If Not Globals.DT.SelectFill(sql, "PClate60", td, erMsg) Then
                        Return False
                    End If
                    mDS.Tables.Add(td.Tables(0).Copy)
                    td = New DataSet
                End If

                ' 30-day range: midnight of D-59 to the end of D-30; with D as day 100, days 41 to
                ' 70.
                SDate = mAsOfDate.AddDays(-59)
                SDate = New DateTime(SDate.Year, SDate.Month, SDate.Day, 0, 0, 0)
                EDate = mAsOfDate.AddDays(-30)
                EDate = New DateTime(EDate.Year, EDate.Month, EDate.Day, 23, 59, 59)
                sql = "EXEC [GetLateClientAccountBalancesByRangeDetailTAcctCC] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.dNull(SDate, 1) & "," & xNullFunctions.dNull(EDate, 1) & "," & xNullFunctions.dNull(mAsOfDate, 1) & "," & mCostCenterID
                If Not Globals.DT.SelectFill(sql, "late30", td, erMsg) Then
                    Return False
                End If
                mDS.Tables.Add(td.Tables(0).Copy)

                td = New DataSet
                If mbShowPostingCodeSummary Then
                    sql = "EXEC [GetLateClientOpenBalancesByRangePCSummaryTAcctIDCC] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.dNull(SDate, 1) & "," & xNullFunctions.dNull(EDate, 1) & "," & xNullFunctions.dNull(mAsOfDate, 1) & "," & xNullFunctions.bNull(mIncludePrior, 1) & "," & xNullFunctions.bNull(True, 1) & "," & mCostCenterID
                    If Not Globals.DT.SelectFill(sql, "PClate30", td, erMsg) Then
                        Return False
                    End If
                    mDS.Tables.Add(td.Tables(0).Copy)
                    td = New DataSet
                End If

                ' Current range: midnight of D-29 to the end of D; with D as day 100, days 71 to
                ' 100.
                SDate = mAsOfDate.AddDays(-29)
                SDate = New DateTime(SDate.Year, SDate.Month, SDate.Day, 0, 0, 0)
                EDate = mAsOfDate
                EDate = New DateTime(EDate.Year, EDate.Month, EDate.Day, 23, 59, 59)

                td = New DataSet
                sql = "EXEC [GetLateClientAccountBalancesByRangeDetailTAcctCC] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.dNull(SDate, 1) & "," & xNullFunctions.dNull(EDate, 1) & "," & xNullFunctions.dNull(mAsOfDate, 1) & "," & mCostCenterID
                If Not Globals.DT.SelectFill(sql, "current", td, erMsg) Then
                    Return False
                End If
                mDS.Tables.Add(td.Tables(0).Copy)


                td = New DataSet
                If mbShowPostingCodeSummary Then
                    sql = "EXEC [GetLateClientOpenBalancesByRangePCSummaryTAcctIDCC] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.dNull(SDate, 1) & "," & xNullFunctions.dNull(EDate, 1) & "," & xNullFunctions.dNull(mAsOfDate, 1) & "," & xNullFunctions.bNull(mIncludePrior, 1) & "," & xNullFunctions.bNull(True, 1) & "," & mCostCenterID
                    If Not Globals.DT.SelectFill(sql, "PCcurrent", td, erMsg) Then
                        Return False
                    End If
                    mDS.Tables.Add(td.Tables(0).Copy)
                    td = New DataSet
                End If

                ' A range reaching back 100 years to the end of D, loaded as "totalBalances"; the
                ' table is removed again before rendering.
                SDate = mAsOfDate.AddYears(-100)
                SDate = New DateTime(SDate.Year, SDate.Month, SDate.Day, 0, 0, 0)
                EDate = mAsOfDate
                EDate = New DateTime(EDate.Year, EDate.Month, EDate.Day, 23, 59, 59)

                td = New DataSet


                sql = "EXEC [GetLateClientAccountBalancesByRangeDetailTAcctCC] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.dNull(SDate, 1) & "," & xNullFunctions.dNull(EDate, 1) & "," & xNullFunctions.dNull(mAsOfDate, 1) & "," & mCostCenterID

                If Not Globals.DT.SelectFill(sql, "totalBalances", td, erMsg) Then
                    Return False
                End If
                mDS.Tables.Add(td.Tables(0).Copy)

                td = New DataSet

                ' Each detail table gets an extra string column named Valid.
                mDS.Tables("late90").Columns.Add("Valid", GetType(String))
                mDS.Tables("late60").Columns.Add("Valid", GetType(String))
                mDS.Tables("late30").Columns.Add("Valid", GetType(String))
                mDS.Tables("current").Columns.Add("Valid", GetType(String))

                If mbShowPostingCodeSummary Then
                    sql = "EXEC [LoadReportingPostingCodes] " & xNullFunctions.iNull(ClientID, 1)
                    ' Posting codes are loaded directly into mDS as "PCS"; they set the list and
                    ' order of the summary rows.
                    If Not Globals.DT.SelectFill(sql, "PCS", mDS, erMsg) Then
                        Return False
                    End If
                    mPostingCodeObjects = New ArrayList
                    ' Used is set to "X" on every posting-code row that goes into a total. Some
                    ' names here differ in letter case from the ones given when loading
                    ' ("PClate90" and "PCLate90"); DataSet table lookup by name ignores case when
                    ' only one table matches.
                    mDS.Tables("PCtotal").Columns.Add("Used", GetType(String))
                    mDS.Tables("PCLate90").Columns.Add("Used", GetType(String))
                    mDS.Tables("PCLate60").Columns.Add("Used", GetType(String))
                    mDS.Tables("PCLate30").Columns.Add("Used", GetType(String))
                    mDS.Tables("PCcurrent").Columns.Add("Used", GetType(String))
                    ' For every posting code, Balance is summed over each selected TAcct in each
                    ' of the five tables. Codes with no matching rows still get an object with all
                    ' sums zero, and a TAcctID listed twice in mAcctIDs is summed twice. Example:
                    ' a code with PCtotal rows of 40 for TAcct 1 and 60 for TAcct 2, both
                    ' selected, ends with TotalSum 100.
                    For Each dr As DataRow In mDS.Tables("PCS").Rows
                        Dim oPCT As New PostingCodeTotals
                        oPCT.PostingCode = xNullFunctions.sNull(dr("PostingCode"))
                        oPCT.PostingCodeID = xNullFunctions.iNull(dr("PostingCodeID"))
                        mPostingCodeObjects.Add(oPCT)
                        ' For Each casts each element to Integer; an element that cannot convert
                        ' throws, and the message comes back through erMsg.
                        For Each iTacctID As Integer In mAcctIDs
                            Dim drsPC As DataRow() = mDS.Tables("PCtotal").Select("TAcctID = " & xNullFunctions.iNull(iTacctID, 1) & " AND PostingCodeID = " & xNullFunctions.iNull(oPCT.PostingCodeID, 1))
                            For Each r As DataRow In drsPC
                                oPCT.TotalSum += xNullFunctions.decNull(r("Balance"))
                                r("Used") = "X"
                            Next
                            drsPC = mDS.Tables("PCLate90").Select("TAcctID = " & xNullFunctions.iNull(iTacctID, 1) & " AND PostingCodeID = " & xNullFunctions.iNull(oPCT.PostingCodeID, 1))
                            For Each r As DataRow In drsPC
                                oPCT.Total90 += xNullFunctions.decNull(r("Balance"))
                                r("Used") = "X"
                            Next
                            drsPC = mDS.Tables("PCLate60").Select("TAcctID = " & xNullFunctions.iNull(iTacctID, 1) & " AND PostingCodeID = " & xNullFunctions.iNull(oPCT.PostingCodeID, 1))
                            For Each r As DataRow In drsPC
                                oPCT.Total60 += xNullFunctions.decNull(r("Balance"))
                                r("Used") = "X"
                            Next
                            drsPC = mDS.Tables("PCLate30").Select("TAcctID = " & xNullFunctions.iNull(iTacctID, 1) & " AND PostingCodeID = " & xNullFunctions.iNull(oPCT.PostingCodeID, 1))
                            For Each r As DataRow In drsPC
                                oPCT.Total30 += xNullFunctions.decNull(r("Balance"))
                                r("Used") = "X"
                            Next
                            drsPC = mDS.Tables("PCcurrent").Select("TAcctID = " & xNullFunctions.iNull(iTacctID, 1) & " AND PostingCodeID = " & xNullFunctions.iNull(oPCT.PostingCodeID, 1))
                            For Each r As DataRow In drsPC
                                oPCT.TotalCurrent += xNullFunctions.decNull(r("Balance"))
                                r("Used") = "X"
                            Next
                        Next
                    Next
                End If

                ' Removed before rendering; RunHTMLReport does not read it.
                mDS.Tables.Remove("totalBalances")

                ' Rendering runs only after every query has succeeded, and its failure message
                ' comes back through the same erMsg.
                If Not RunHTMLReport(erMsg) Then
                    Return False
                End If


            Catch ex As Exception
                ' A failure in the queries or the aggregation is reported through erMsg, not
                ' thrown.
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch logEx As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), logEx)
            Throw
        Finally
            MethodTimer.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), MethodTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function
    ''' <summary>
    ''' Joins Address1 and Address2 with one space. Address2 is left out when it is empty or equals
    ''' Address1; when Address1 is empty the result is Address2 alone with no leading space.
    ''' Example: "A" and "B" give "A B", "A" and "A" give "A", and "" and "B" give "B".
    ''' </summary>
    Private Function GetAddress(ByVal dr As DataRow) As String
        Dim sAddress As String = ""
        If xNullFunctions.sNull(dr("Address1")) <> "" Then
            sAddress = sAddress & xNullFunctions.sNull(dr("Address1"))
        End If
        If xNullFunctions.sNull(dr("Address2")) <> "" And xNullFunctions.sNull(dr("Address1")) <> xNullFunctions.sNull(dr("Address2")) Then
            sAddress = sAddress & IIf(sAddress = "", "", " ") & xNullFunctions.sNull(dr("Address2"))
        End If

        Return sAddress
    End Function

End Class
