' Builds an HTML listing of ACH payment plan records. RunReport fills a DataSet table named "ACH"
' by running GetACHReportData with the client id, five filter flags and the current user's RefID.
' It can overwrite the bank and routing numbers with an encoded "***" marker, then calls
' RunHTMLReport. RunHTMLReport renders one of two layouts: a definition-driven layout when a
' UserReportDefinition was supplied, which takes columns, sort order and owner filtering from it,
' or a fixed 23-column layout grouped by ClientID with page breaks between clients. The finished
' markup goes to AddHTML before CloseStream, and RunHTMLReport reads mDS, so RunReport must fill
' it first.
Imports AlmeVo
Imports CommonClasses
Imports CaliberData
Imports System.Text
Imports System.Data.OleDb
Imports System.ComponentModel
Imports DataCore
Imports DataCore.Units
Imports System.Security
Imports DevExpress.Utils
Imports SharedObjects

'---------------------------------------------------------
'This version of the report requires a clientid
'to use when querying the database for transactions only 
'---------------------------------------------------------    
Public Class ACHReport
    Inherits ReportBase
    ''' <summary>
    ''' Labels the client section and the count row of the definition-driven layout; only the second
    ''' constructor sets it, so it stays empty otherwise.
    ''' </summary>
    Private mClientName As String = ""
    ''' <summary>
    ''' Filled by RunReport and read by RunHTMLReport; it is Nothing until RunReport has run, and
    ''' RunHTMLReport would then fail into its Catch.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Optional definition; when Nothing, RunHTMLReport takes its fixed-layout branch instead.
    ''' </summary>
    Private mURD As UserReportDefinition
    ''' <summary>
    ''' When False, RunReport overwrites BankAccountNumber and RoutingNumber in every row before any
    ''' rendering happens.
    ''' </summary>
    Private mViewAcctNumbers As Boolean = False
    ''' <summary>
    ''' These five flags are read only by RunReport, which passes them in this order to
    ''' GetACHReportData.
    ''' </summary>
    Private mRecurring As Boolean
    Private mManual As Boolean
    Private mOneTime As Boolean
    Private mActive As Boolean
    Private mInactive As Boolean

    ''' <summary>
    ''' Leaves mURD as Nothing and mClientName empty, so reports built this way always use the fixed
    ''' layout.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sReportTitle As String, ByVal bAllowViewingAcctNumbers As Boolean, bRecurring As Boolean, bManual As Boolean, bOneTime As Boolean, bActive As Boolean, bInactive As Boolean)
        MyBase.New(_cp, Enums.ReportTypes.ACHReport)
        ClientID = iClientID
        ReportTitle = sReportTitle
        mViewAcctNumbers = bAllowViewingAcctNumbers
        mRecurring = bRecurring
        mManual = bManual
        mOneTime = bOneTime
        mActive = bActive
        mInactive = bInactive
    End Sub
    ''' <summary>
    ''' Passing a non-Nothing urd selects the definition-driven layout; sClientName then labels that
    ''' layout's single client section and its count row.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sReportTitle As String, urd As UserReportDefinition, sClientName As String, bAllowViewingAccountNumbers As Boolean, bRecurring As Boolean, bManual As Boolean, bOneTime As Boolean, bActive As Boolean, bInactive As Boolean)
        MyBase.New(_cp, Enums.ReportTypes.ACHReport)
        ClientID = iClientID
        mClientName = sClientName
        ReportTitle = sReportTitle
        mURD = urd
        mViewAcctNumbers = bAllowViewingAccountNumbers
        mRecurring = bRecurring
        mManual = bManual
        mOneTime = bOneTime
        mActive = bActive
        mInactive = bInactive
    End Sub

    ''' <summary>
    ''' Fixed name returned for every instance, whatever title or definition was supplied.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "ACHReport"
        End Get
    End Property
    ''' <summary>
    ''' Returns True once AddHTML has the full document, or False with erMsg set to the exception
    ''' message when any step throws, such as a missing "ACH" table or column; Return False leaves
    ''' the method before the Return True that follows the Try.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' The Using block disposes the timer at End Using on every exit, including the early
        ' Return False from the Catch.
        Using _MTL As New LoggingService.MethodTimeLogger("Shared.Report Execution")
            Try
                Dim html As System.Text.StringBuilder
                If Not mURD Is Nothing Then 'if we have a urd report definition
                    mURD.SortColumns() 'sort the columns into the master column id
                    html = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    html.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    html.Append("<head><title>")
                    html.Append(ReportTitle)
                    html.Append("</title>")
                    'Append the script to be used if printing
                    html.Append("<script language=""javascript"" type=""text/javascript""> ")
                    ' fPrint hides the elements with ids lPrint and lClose, prints the window,
                    ' then shows them again so they do not appear on paper.
                    html.Append("function fPrint()")
                    html.Append("{")
                    html.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                    html.Append(" document.all.lClose.style.visibility = ""hidden"";")
                    html.Append(" window.print();")
                    html.Append(" document.all.lPrint.style.visibility = ""visible"";")
                    html.Append(" document.all.lClose.style.visibility = ""visible"";")
                    html.Append("}")
                    html.Append("</script> ")

                    ' In this layout the style section comes from the definition, whereas the
                    ' fixed layout writes its own style block.
                    html.Append(Functions.BuildStyleSection(mURD, True, 0))
                    html.Append("</head><body>")

                    html.Append("<table width = ""100%"" border = ""0"">")
                    html.Append(ControlChars.CrLf)
                    html.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")

                    html.Append("<thead>")
                    ' VisibleColumnCount * 1 equals the visible column count, so both the title
                    ' row and the date row span every visible column.
                    html.Append("<tr><td class=""header"" colspan=""" & (mURD.VisibleColumnCount * 1).ToString & """>")
                    html.Append(ReportTitle)
                    html.Append("</td></tr>")

                    html.Append("<tr><td class=""header"" colspan=""" & (mURD.VisibleColumnCount * 1).ToString & """>")
                    html.Append(Date.Today.ToShortDateString)
                    html.Append("</td></tr>")

                    html.Append("<tr><td>&nbsp;</td></tr>")

                    ' Counts only rows that pass the owner filter in the row loop, not every row
                    ' in the table.
                    Dim TotalRecs As Integer = 0

                    'display clientname
                    html.Append("<tr>")
                    ' The client name is HTML-encoded, while column display names below are
                    ' appended raw, which lets the "&nbsp;" given to blank columns render as a
                    ' space.
                    html.Append("<th colspan=""" & mURD.VisibleColumnCount.ToString & """ align=""left"">")
                    html.Append(System.Net.WebUtility.HtmlEncode(mClientName))
                    html.Append("</th>")
                    html.Append("</tr>")


                    'display actual column names
                    mURD.PriorOwnerField = -1
                    ' PriorOwnerField is set to -1 just before this loop, so each run records the
                    ' first owner-type column afresh; that value is then handed to GetColumnValue
                    ' for every body cell.
                    html.Append("<tr>")
                    ' odf keeps the last non-blank column type, so a Blank column takes the class
                    ' of the column before it; e.g. included columns Owner, Blank, StartDate get
                    ' classes ACHOwner, ACHOwner, ACHStartDate, and a leading Blank column gets
                    ' class Blank.
                    Dim odf As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                    For Each ucol As UserReportDefinition.URDCol In mURD.URDColumns1
                        If ucol.Include Then 'only show this column if it was checked to be included
                            If ucol.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                odf = ucol.ColumnType
                                ' Only the first included column whose type is one of these five
                                ' is recorded; e.g. with PlanName listed before Owner,
                                ' PriorOwnerField becomes ACHPaymentPlanName and the later Owner
                                ' column does not change it.
                                If mURD.PriorOwnerField = -1 AndAlso (odf = UserReportDefinition.ColumnTypes.ACHOwner Or odf = UserReportDefinition.ColumnTypes.ACHPaymentPlanName Or odf = UserReportDefinition.ColumnTypes.ACHPriorAccountNumber Or odf = UserReportDefinition.ColumnTypes.ACHUnitAccountNumber Or odf = UserReportDefinition.ColumnTypes.ACHUnitAddress1) Then
                                    'this is an owner field...note it so the column will display nothing if the owner has not changed. If blank show nothing for that column, not all fields look to populate the owner fields, maybe in the future
                                    '-1 means no owner fields assigned yet.
                                    mURD.PriorOwnerField = odf
                                End If
                            Else
                                ' This writes onto the definition's column object itself, so the
                                ' "&nbsp;" display name stays on that column after the report
                                ' runs.
                                ucol.DisplayName = "&nbsp;"
                            End If
                            html.Append("<th class=""" & odf.ToString & """ align=""" & ucol.HeaderAlign & """>")
                            html.Append(ucol.DisplayName)
                            html.Append("</th>")
                        End If
                    Next
                    html.Append("</tr>")

                    html.Append("</thead>")

                    ' Column types that map to a DataTable field become a Select sort expression;
                    ' four types set a flag for a comparer sort instead; routing and bank account
                    ' numbers, and any type not listed, keep Select's default order.
                    Dim SortColumn As String = ""
                    Dim bSortByUnitAddress As Boolean = False
                    Dim bSortByUnitNumber As Boolean = False
                    Dim bSortByUnitAcctNumber As Boolean = False
                    Dim bSortByLot As Boolean = False

                    Select Case mURD.SortColumn
                        Case UserReportDefinition.ColumnTypes.ACHActive
                            SortColumn = "Active"
                        Case UserReportDefinition.ColumnTypes.ACHEndDate
                            SortColumn = "EndDate"
                        ' Lot number sorting is done later by Sorter on its ID column, while unit
                        ' number uses Sorter's LotNumber column.
                        Case UserReportDefinition.ColumnTypes.ACHLotNumber
                            SortColumn = ""
                            bSortByLot = True
                        Case UserReportDefinition.ColumnTypes.ACHRecurring
                            SortColumn = "Recurring"
                        Case UserReportDefinition.ColumnTypes.ACHManual
                            SortColumn = "Manual"
                        Case UserReportDefinition.ColumnTypes.ACHOneTime
                            SortColumn = "OneTime"
                        Case UserReportDefinition.ColumnTypes.ACHOwner
                            SortColumn = "Name"
                        Case UserReportDefinition.ColumnTypes.ACHPaymentPlanName
                            SortColumn = "PlanName"
                        Case UserReportDefinition.ColumnTypes.ACHPriorAccountNumber
                            SortColumn = "PriorAccountNumber"
                        Case UserReportDefinition.ColumnTypes.ACHStartDate
                            SortColumn = "StartDate"
                        Case UserReportDefinition.ColumnTypes.ACHUnitAccountNumber
                            SortColumn = ""
                            bSortByUnitAcctNumber = True
                        Case UserReportDefinition.ColumnTypes.ACHUnitAddress1
                            SortColumn = ""
                            bSortByUnitAddress = True
                        Case UserReportDefinition.ColumnTypes.ACHUnitAddress2
                            SortColumn = "Address2"
                        Case UserReportDefinition.ColumnTypes.ACHUnitNumber
                            SortColumn = ""
                            bSortByUnitNumber = True
                        Case UserReportDefinition.ColumnTypes.ACHRoutingNumber
                        Case UserReportDefinition.ColumnTypes.ACHBankAccountNumber

                    End Select


                    ' The direction is appended only when a field name was chosen; e.g.
                    ' "StartDate" becomes "StartDate DESC", and a SortORder that is neither ASC
                    ' nor DESC leaves the expression without a direction, which DataTable treats
                    ' as ascending.
                    If SortColumn <> "" Then
                        If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                            SortColumn = SortColumn & " ASC"
                        ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                            SortColumn = SortColumn & " DESC"
                        End If
                    End If

                    ' An empty filter returns every row of the "ACH" table, ordered by SortColumn
                    ' when it is not empty.
                    Dim rows() As DataRow = mDS.Tables("ACH").Select("", SortColumn)
                    ' The four flags come from one Select Case, so at most one Array.Sort runs and
                    ' it reorders the Select result; here any SortORder other than ASC maps to
                    ' Descending, unlike the text sort above.
                    If bSortByUnitAddress Then
                        Array.Sort(rows, New Sorter(Sorter.SortColumns.UnitAddress1, IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, Sorter.SortDirections.Ascending, Sorter.SortDirections.Descending), False))
                    End If
                    If bSortByUnitNumber Then
                        Array.Sort(rows, New Sorter(Sorter.SortColumns.LotNumber, IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, Sorter.SortDirections.Ascending, Sorter.SortDirections.Descending), False))
                    End If
                    If bSortByLot Then
                        Array.Sort(rows, New Sorter(Sorter.SortColumns.ID, IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, Sorter.SortDirections.Ascending, Sorter.SortDirections.Descending), False))
                    End If
                    If bSortByUnitAcctNumber Then
                        ' AccountNumSorter receives the definition's SortORder unchanged rather
                        ' than a Sorter direction.
                        Array.Sort(Of DataRow)(rows, New HomeownerReport.AccountNumSorter(mURD.SortORder))
                    End If
                    ' A row is output when it is a prior owner and prior owners are requested, or
                    ' a current owner and current owners are requested; e.g. with only
                    ' IncludeCurrentOwners set, a row whose IsCurrent reads False is skipped and
                    ' not counted, and with neither set no rows appear and the count is 0.
                    Dim bAddThisRecord As Boolean = True
                    Dim odtype As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                    For Each dr As DataRow In rows
                        bAddThisRecord = False
                        If Not bAddThisRecord AndAlso (mURD.IncludePriorOwners And bNull(dr("IsCurrent"), 0, True) = False) Then bAddThisRecord = True
                        If Not bAddThisRecord AndAlso (mURD.IncludeCurrentOwners And bNull(dr("IsCurrent"), 0, True) = True) Then bAddThisRecord = True
                        If bAddThisRecord Then
                            html.Append("<tr>")
                            odtype = UserReportDefinition.ColumnTypes.Blank
                            TotalRecs += 1 'increment totals 
                            'display each column
                            For Each ucol As UserReportDefinition.URDCol In mURD.URDColumns1
                                If ucol.Include Then 'if to be included
                                    ' odtype is reset to Blank at the start of each row, so its
                                    ' value carries from one cell to the next within a row only,
                                    ' matching the header classes.
                                    If ucol.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then odtype = ucol.ColumnType Else odtype = odtype
                                    html.Append("<td class=""" & odtype.ToString & """ align=""" & ucol.TextAlign & """>")
                                    ' Each cell's value comes from GetColumnValue, which is given
                                    ' the owner column recorded during the header pass, while the
                                    ' cell class follows odtype.
                                    html.Append(ucol.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                                    html.Append("</td>")
                                End If
                            Next
                            html.Append("</tr>")
                        End If
                    Next
                    ' The label cell spans VisibleColumnCount - 2 columns and the count spans 2,
                    ' so the row fills the table width; e.g. 8 visible columns give colspans of 6
                    ' and 2.
                    html.Append("<tr>")
                    html.Append("<td class=""AmountACHPaymentPlanName"" align=""right"" colspan=""" & (mURD.VisibleColumnCount - 2).ToString & """ height=""22"">")
                    html.Append(System.Net.WebUtility.HtmlEncode(mClientName))
                    html.Append(" Count: ")
                    html.Append("</td>")
                    html.Append("<td align=""left"" colspan=""2"">&nbsp;&nbsp;")
                    html.Append(TotalRecs.ToString)
                    html.Append("</td>")
                    html.Append("</tr>")

                    html.Append("</td></tr></table>")

                    html.Append("</table>")
                    html.Append(ControlChars.CrLf)
                    html.Append("</body></html>")

                Else : html = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")


                    ' Fixed layout: it ignores sorting and owner filters and writes rows in the
                    ' order GetACHReportData returned them, starting a new client section each
                    ' time ClientID differs from the previous row.
                    html.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    html.Append("<head><title>")
                    html.Append(ReportTitle)
                    html.Append("</title>")

                    html.Append("<script language=""javascript"" type=""text/javascript""> ")
                    html.Append("function fPrint()")
                    html.Append("{")
                    html.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                    html.Append(" document.all.lClose.style.visibility = ""hidden"";")
                    html.Append(" window.print();")
                    html.Append(" document.all.lPrint.style.visibility = ""visible"";")
                    html.Append(" document.all.lClose.style.visibility = ""visible"";")
                    html.Append("}")
                    html.Append("</script> </head><body>")

                    ' Defines the bodyStyle table, header and total cells, the p.break class used
                    ' for page breaks between clients, and a print rule that repeats thead on each
                    ' printed page; mso-number-format:\@ marks cells as text for Office
                    ' applications that open the HTML.
                    html.Append("<style type=""text/css"">")
                    html.Append("table.bodyStyle {")
                    html.Append(ControlChars.CrLf)
                    html.Append("page-break-after:auto; ")
                    html.Append(ControlChars.CrLf)
                    html.Append("background-color: white;")
                    html.Append(ControlChars.CrLf)
                    html.Append("cellpadding:0;cellspacing:0;")
                    html.Append("}")
                    html.Append(ControlChars.CrLf)
                    html.Append("table.bodyStyle th {")
                    html.Append(ControlChars.CrLf)
                    html.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    html.Append("cellpadding:0;cellspacing:0;")
                    html.Append("border-style:groove;")
                    html.Append(ControlChars.CrLf)
                    html.Append("border-bottom-width:2px;")
                    html.Append(ControlChars.CrLf)
                    html.Append("border-top-width:0px;")
                    html.Append(ControlChars.CrLf)
                    html.Append("border-right-width:0px;")
                    html.Append(ControlChars.CrLf)
                    html.Append("border-left-width:0px;}")
                    html.Append(ControlChars.CrLf)
                    html.Append("table.bodyStyle td.header {")
                    html.Append(ControlChars.CrLf)
                    html.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    html.Append("}")
                    html.Append(ControlChars.CrLf)
                    html.Append("table.bodyStyle td {")
                    html.Append(ControlChars.CrLf)
                    html.Append("font-family:Arial;font-size:8pt;")
                    html.Append("mso-number-format:\@;")
                    html.Append(ControlChars.CrLf)
                    html.Append("}")
                    html.Append("table.bodyStyle td.total {")
                    html.Append(ControlChars.CrLf)
                    html.Append("font-family:Arial;font-size:8pt;")
                    html.Append("cellpadding:0;")
                    html.Append("border-style:groove;")
                    html.Append(ControlChars.CrLf)
                    html.Append("border-bottom-width:0px;")
                    html.Append(ControlChars.CrLf)
                    html.Append("border-top-width:1px;")
                    html.Append(ControlChars.CrLf)
                    html.Append("border-right-width:0px;")
                    html.Append(ControlChars.CrLf)
                    html.Append("border-left-width:0px;}")
                    html.Append("@media print {")
                    html.Append("thead {display: table-header-group;}")
                    html.Append("}")
                    html.Append(ControlChars.CrLf)
                    html.Append("p.break { page-break-before: always; }")
                    html.Append(ControlChars.CrLf)
                    html.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    html.Append("</style>")
                    html.Append(ControlChars.CrLf)
                    html.Append("<table width = ""100%"" border = ""0"">")
                    html.Append(ControlChars.CrLf)
                    html.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""20"" border=""0"">")

                    ' 23 columns are 12 data columns plus 11 spacer columns between them, matching
                    ' the header row written for each client.
                    Dim TotalColumns As Integer = 23
                    html.Append("<thead>")

                    html.Append("<tr><td class=""header"" colspan=""" & TotalColumns.ToString & """>")
                    html.Append(ReportTitle)
                    html.Append("</td></tr>")

                    html.Append("<tr><td class=""header"" colspan=""" & TotalColumns.ToString & """>")
                    html.Append(Date.Today.ToShortDateString)
                    html.Append("</td></tr>")

                    html.Append("<tr><td>&nbsp;</td></tr>")

                    ' These track the open client section; because CurClientID starts at 0, the
                    ' first row opens a section without closing one, and a first row whose
                    ' ClientID reads as 0 gets no section header.
                    Dim ClientName As String = ""
                    Dim CurClientID As Integer = 0
                    Dim ClientTotalRecs As Integer = 0

                    ' Read once and applied to both the routing and bank account number of every
                    ' row.
                    Dim bShowOnlyLast4Digits As Boolean = GetOnlyShowLast4Digits()

                    For Each dr As DataRow In mDS.Tables("ACH").Rows
                        ' A change of ClientID closes the previous section with its count row
                        ' (label colspan 16 plus count colspan 3), a page-break paragraph and a
                        ' new table; e.g. ClientIDs 5, 5, 7 give a section for 5 with count 2, a
                        ' break, then a section for 7 with count 1.
                        If iNull(dr("ClientID"), 0, True) <> CurClientID Then

                            If CurClientID <> 0 Then
                                html.Append("</thead>")

                                html.Append("<tr>")
                                html.Append("<td align=""right"" colspan=""16"" height=""22"">")
                                html.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                                html.Append(" Count: ")
                                html.Append("</td>")
                                html.Append("<td align=""left"" colspan=""3"">&nbsp;&nbsp;")
                                html.Append(ClientTotalRecs.ToString)
                                html.Append("</td>")
                                html.Append("</tr>")

                                html.Append("</td></tr></table>")

                                html.Append("</table>")
                                html.Append(ControlChars.CrLf)
                                '***************insert page break tag after displaying totals
                                html.Append("<p class=""break"">&nbsp;</p>")

                                html.Append("<table width = ""100%"" border = ""0"">")
                                html.Append(ControlChars.CrLf)
                                html.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""20"" border=""0"">")

                                html.Append("<tr><td colspan=""" & TotalColumns.ToString & """>&nbsp;</td></tr>")

                                html.Append("<thead>")
                            End If

                            ' Each section's header holds the client name row and the column
                            ' titles; with the print rule above, it repeats on printed pages.
                            html.Append("<tr>")
                            html.Append("<th colspan=""" & TotalColumns.ToString & """ align=""left"">")
                            html.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("ClientName"), 0, True)))
                            html.Append("</th>")
                            html.Append("</tr>")

                            html.Append("<tr>")
                            html.Append("<th align=""left"">Account #</th>")
                            html.Append("<th align=""left"">&nbsp;</th>")
                            html.Append("<th align=""left"">Owner</th>")
                            html.Append("<th align=""left"">&nbsp;</th>")
                            html.Append("<th align=""left"">Name</th>")
                            html.Append("<th align=""left"">&nbsp;</th>")
                            html.Append("<th align=""left"">Unit Address</th>")
                            html.Append("<th align=""left"">&nbsp;</th>")
                            html.Append("<th align=""left"">Routing #</th>")
                            html.Append("<th align=""left"">&nbsp;</th>")
                            html.Append("<th align=""left"">Account #</th>")
                            html.Append("<th align=""left"">&nbsp;</th>")
                            html.Append("<th align=""left"">Start Date</th>")
                            html.Append("<th align=""left"">&nbsp;</th>")
                            html.Append("<th align=""left"">End Date</th>")
                            html.Append("<th align=""left"">&nbsp;</th>")
                            html.Append("<th align=""center"">Recurring</th>")
                            html.Append("<th align=""left"">&nbsp;</th>")
                            html.Append("<th align=""center"">Manual</th>")
                            html.Append("<th align=""left"">&nbsp;</th>")
                            html.Append("<th align=""center"">One-Time</th>")
                            html.Append("<th align=""left"">&nbsp;</th>")
                            html.Append("<th align=""center"">Active</th>")
                            html.Append("</tr>")

                            html.Append("</thead>")

                            ' Section state is updated after the headers are written, so the count
                            ' starts at 0 and the closing count row for this client shows the name
                            ' taken here.
                            CurClientID = iNull(dr("ClientID"), 0, True)
                            ClientName = sNull(dr("ClientName"), 0, True)
                            ClientTotalRecs = 0
                        End If

                        html.Append("<tr>")

                        html.Append("<td align=""left"">")
                        html.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("AccountNumber"), 0, True)))
                        html.Append("</td>")
                        html.Append("<td align=""left"">&nbsp;</td>")

                        html.Append("<td align=""left"">")
                        html.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("Name"), 0, True)))
                        html.Append("</td>")
                        html.Append("<td align=""left"">&nbsp;</td>")

                        html.Append("<td align=""left"">")
                        html.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("PlanName"), 0, True)))
                        html.Append("</td>")
                        html.Append("<td align=""left"">&nbsp;</td>")

                        html.Append("<td align=""left"">")
                        html.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("Address1"), 0, True)))
                        html.Append("</td>")
                        html.Append("<td align=""left"">&nbsp;</td>")

                        html.Append("<td align=""left"">")
                        ' Routing and bank account numbers go through DECRYPT64 and then
                        ' ValidateToShowLast4Digits with the flag read before the loop; when
                        ' RunReport replaced them, its ENCRYPT64 marker goes through this same
                        ' decoding.
                        html.Append(ValidateToShowLast4Digits(bShowOnlyLast4Digits, SharedObjects.Functions.DECRYPT64(sNull(dr("RoutingNumber"), 0, True))))
                        html.Append("</td>")
                        html.Append("<td align=""left"">&nbsp;</td>")

                        html.Append("<td align=""left"">")
                        html.Append(ValidateToShowLast4Digits(bShowOnlyLast4Digits, SharedObjects.Functions.DECRYPT64(sNull(dr("BankAccountNumber"), 0, True))))
                        html.Append("</td>")
                        html.Append("<td align=""left"">&nbsp;</td>")

                        html.Append("<td align=""left"">")
                        ' StartDate passes through dNull and CDate; ToShortDateString formats it
                        ' with the current culture.
                        html.Append(CDate(dNull(dr("StartDate"), 0, True)).ToShortDateString)
                        html.Append("</td>")
                        html.Append("<td align=""left"">&nbsp;</td>")

                        Dim strdate As String = ""
                        ' End dates earlier than January 1, 2002 print as an empty cell; anything
                        ' on or after it prints as a short date.
                        If CDate(dNull(dr("EndDate"), 0, True)) < #1/1/2002# Then
                            strdate = ""
                        Else
                            strdate = CDate(dNull(dr("EndDate"), 0, True)).ToShortDateString
                        End If
                        html.Append("<td align=""left"">")
                        html.Append(strdate)
                        html.Append("</td>")
                        html.Append("<td align=""left"">&nbsp;</td>")

                        html.Append("<td align=""center"">")
                        ' Each flag prints "X" when true and an empty cell otherwise; IIf returns
                        ' an Object that Append writes in its string form.
                        html.Append(IIf(bNull(dr("Recurring"), 0, True), "X", ""))
                        html.Append("</td>")
                        html.Append("<td align=""left"">&nbsp;</td>")

                        html.Append("<td align=""center"">")
                        html.Append(IIf(bNull(dr("Manual"), 0, True), "X", ""))
                        html.Append("</td>")
                        html.Append("<td align=""left"">&nbsp;</td>")

                        html.Append("<td align=""center"">")
                        html.Append(IIf(bNull(dr("OneTime"), 0, True), "X", ""))
                        html.Append("</td>")
                        html.Append("<td align=""left"">&nbsp;</td>")

                        html.Append("<td align=""center"">")
                        html.Append(IIf(bNull(dr("Active"), 0, True), "X", ""))
                        html.Append("</td>")

                        html.Append("</tr>")

                        ' Every row of the section is counted, since this layout applies no
                        ' filter.
                        ClientTotalRecs = ClientTotalRecs + 1
                    Next
                    ' The last section is closed after the loop, because the closing logic inside
                    ' it runs only on a ClientID change; with an empty table this still writes a
                    ' count row with an empty name and 0.
                    html.Append("<tr>")
                    html.Append("<td align=""right"" colspan=""16"" height=""22"">")
                    html.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                    html.Append(" Count: ")
                    html.Append("</td>")
                    html.Append("<td align=""left"" colspan=""3"">&nbsp;&nbsp;")
                    html.Append(ClientTotalRecs.ToString)
                    html.Append("</td>")
                    html.Append("</tr>")

                    html.Append("</td></tr></table>")

                    html.Append("</table>")
                    html.Append(ControlChars.CrLf)
                    html.Append("</body></html>")
                End If
                ' AddHTML receives the document only once it is complete; if anything above
                ' throws, neither this nor CloseStream runs.
                AddHTML = html.ToString
                CloseStream()
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True


        End Using
    End Function
    ''' <summary>
    ''' Returns False without rendering when SelectFill fails, with erMsg as SelectFill set it;
    ''' otherwise returns whatever RunHTMLReport returns.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Using _MTL As New LoggingService.MethodTimeLogger("Shared.Report Execution")
            Dim prams() As OleDbParameter = (New ArrayList From { _
                                              BuildParam.BuildParam(OleDbType.Integer, "@ClientID", CStr(ClientID), ParameterDirection.Input, 0) _
                                            }).ToArray(GetType(OleDbParameter))
            ' A new DataSet on each run keeps a rerun from mixing rows from a previous "ACH"
            ' table.
            mDS = New DataSet
            ' Arguments are concatenated into the EXEC text in this order: ClientID, Recurring,
            ' Manual, OneTime, Active, Inactive, then the current user's RefID, each passed
            ' through iNull or bNull with the same extra arguments.
            Dim sqlstr As String = "EXEC [GetACHReportData] " & xNullFunctions.iNull(ClientID, 1, True) & ", " & xNullFunctions.bNull(mRecurring, 1, True) & ", " & xNullFunctions.bNull(mManual, 1, True) & ", " & xNullFunctions.bNull(mOneTime, 1, True) & ", " & xNullFunctions.bNull(mActive, 1, True) & ", " & xNullFunctions.bNull(mInactive, 1, True) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)

            If Not Globals.DT.SelectFill(sqlstr, "ACH", mDS, erMsg) Then Return False
            ' Masking changes the rows themselves before rendering, so both layouts read the
            ' replaced values; one encoded marker is computed once and reused for every row.
            If mViewAcctNumbers = False Then
                Dim sAsterisk As String = SharedObjects.Functions.ENCRYPT64("***")
                For Each dr As DataRow In mDS.Tables("ACH").Rows
                    dr("BankAccountNumber") = sAsterisk
                    dr("RoutingNumber") = sAsterisk
                Next
            End If
            ' The rendering result and any erMsg it sets are passed straight back to the caller.
            Return RunHTMLReport(erMsg)
        End Using
    End Function
End Class
