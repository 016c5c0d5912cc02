' Builds an HTML maintenance log from problems returned by the MaintenanceReport stored procedure,
' grouped by client, then group, then location. RunReport drives the work in a fixed order.
' RunHTMLStyleSection writes the document head and style sheet first. RunReport then fills the
' shared DataSet mDS with a "Problems" table, and RunHTMLReport walks those rows once, comparing
' each row with the one before it to decide when to start a client page, a group heading, or a
' unit, common area or ad-hoc section. For every problem row, LoadActionsNotesAndPictures runs
' further lookups for actions, notes and, when requested, picture files, and appends them as an
' extra cell and extra rows.
Imports CommonClasses.Common_Classes
Imports CommonClasses.Common_Functions
Imports Common_Objects.ViewerSettings
Imports AlmeVo
Imports AlmeVo.Converts
Imports AlmeVo.Enums
Imports AlmeVo.Formatting
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Web
Imports System.Web.UI

''' <summary>
''' Every filter is a private field assigned only in the constructor, so one instance always renders
''' with the same settings. mDS and _picCount carry state from one method call to the next.
''' </summary>
Public Class MaintenanceReport
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' _refType and _refId are the first two procedure arguments. They are separate from the
    ''' per-row RefType and RefID columns that RunHTMLReport reads to tell unit rows (3) from common
    ''' area rows (4).
    ''' </summary>
    Private _refType As Integer
    Private _refId As Integer
    Private _groupId As Integer
    Private _divisionId As Integer
    ''' <summary>
    ''' Each status flag goes to the procedure as its own argument, in declaration order from
    ''' _statusAll to _StatusClosed. None of them is read while rendering.
    ''' </summary>
    Private _statusAll As Boolean
    Private _statusAwaitingPrinting As Boolean
    Private _statusOpen As Boolean
    Private _statusPastDue As Boolean
    Private _statusMonitored As Boolean
    Private _StatusServiceRequests As Boolean
    Private _StatusClosed As Boolean
    ''' <summary>
    ''' _DateOption reaches the procedure only as a yes/no for All. RunHTMLReport also uses it to
    ''' choose the date caption printed under each client name.
    ''' </summary>
    Private _DateOption As Common_Objects.ViewerSettings.DateOptions
    ''' <summary>
    ''' Both dates are nullable. The caption code reads them with ?., so a missing date adds nothing
    ''' to the caption instead of raising an error.
    ''' </summary>
    Private _dateStart As Date?
    Private _dateEnd As Date?
    Private _inspectorId As Integer
    Private _categoryId As Integer
    Private _itemId As Integer
    Private _vendorId As Integer
    Private _Invoiced As Integer
    Private _assignedTo As Integer
    ''' <summary>
    ''' _DateFromOption reaches the procedure only as a yes/no for CreatedDate.
    ''' </summary>
    Private _DateFromOption As Common_Objects.ViewerSettings.DateFromOptions
    ''' <summary>
    ''' _ShowInactiveClients is the second-to-last procedure argument, placed after the current
    ''' user's RefID.
    ''' </summary>
    Private _ShowInactiveClients As Boolean
    ''' <summary>
    ''' _ShowNonBoardOK is not part of the main query. DisplayNotes passes it to GetViewerLogNotes
    ''' once for every problem row.
    ''' </summary>
    Private _ShowNonBoardOK As Boolean
    ''' <summary>
    ''' _ShowLatestActionOnly makes DisplayActions select TOP 1 in descending ActionDate order, so
    ''' each problem shows only its newest action.
    ''' </summary>
    Private _ShowLatestActionOnly As Boolean
    ''' <summary>
    ''' _picCount supplies the numeric part of each img id, for example pic0, pic1. Nothing resets
    ''' it, so the ids keep increasing across every problem and every run of this instance.
    ''' </summary>
    Private _picCount As Integer = 0
    ''' <summary>
    ''' _IncludePics decides whether DisplayPictures queries and writes any pictures at all. When it
    ''' is False, no problem gets a Pictures row.
    ''' </summary>
    Private _IncludePics As Boolean = False
    ''' <summary>
    ''' _sortOrder is the last procedure argument. When the optional constructor parameter is
    ''' omitted it stays at Desc.
    ''' </summary>
    Private _sortOrder As Common_Objects.ViewerSettings.DateSortOption = DateSortOption.Desc
    ''' <summary>
    ''' Only stores its arguments; no query runs until RunReport. iClientID goes to the base
    ''' ClientID property, which the procedure call sends as its fourth argument, after groupId
    ''' rather than in constructor order.
    ''' </summary>
    Public Sub New(
           ByVal _cp As CaliberData.ConnectionParameters,
           ByVal iClientID As Integer,
           ByVal refType As Integer,
           ByVal refId As Integer,
           ByVal groupId As Integer,
           ByVal divisionId As Integer,
           ByVal statusAll As Boolean,
           ByVal statusAwaitingPrinting As Boolean,
           ByVal statusOpen As Boolean,
           ByVal statusPastDue As Boolean,
           ByVal statusMonitored As Boolean,
           ByVal StatusServiceRequests As Boolean,
           ByVal StatusClosed As Boolean,
           ByVal DateOption As DateOptions,
           ByVal dateStart As Date?,
           ByVal dateEnd As Date?,
           ByVal inspectorId As Integer,
           ByVal categoryId As Integer,
           ByVal itemId As Integer,
           ByVal vendorId As Integer,
           ByVal Invoiced As Integer,
           ByVal assignedTo As Integer,
           ByVal DateFromOption As DateFromOptions,
           ByVal ShowInactiveClients As Boolean,
           ByVal ShowNonBoardOK As Boolean,
           ByVal ShowLatestActionOnly As Boolean,
           ByVal IncludePics As Boolean,
           Optional sortOrder As DateSortOption = DateSortOption.Desc)
        ' MyBase.New has to be the first statement of a VB constructor, so ClientID and all the
        ' filters are assigned after it.
        MyBase.New(_cp, ReportTypes.MaintenanceReport)
        Me.ClientID = iClientID
        Me._refType = refType
        Me._refId = refId
        Me._groupId = groupId
        Me._divisionId = divisionId
        Me._statusAll = statusAll
        Me._statusAwaitingPrinting = statusAwaitingPrinting
        Me._statusOpen = statusOpen
        Me._statusPastDue = statusPastDue
        Me._statusMonitored = statusMonitored
        Me._StatusServiceRequests = StatusServiceRequests
        Me._StatusClosed = StatusClosed
        Me._DateOption = DateOption
        Me._dateStart = dateStart
        Me._dateEnd = dateEnd
        Me._inspectorId = inspectorId
        Me._categoryId = categoryId
        Me._itemId = itemId
        Me._vendorId = vendorId
        Me._Invoiced = Invoiced
        Me._assignedTo = assignedTo
        Me._DateFromOption = DateFromOption
        Me._ShowInactiveClients = ShowInactiveClients
        Me._ShowNonBoardOK = ShowNonBoardOK
        Me._ShowLatestActionOnly = ShowLatestActionOnly
        Me._IncludePics = IncludePics
        Me._sortOrder = sortOrder
    End Sub

    ''' <summary>
    ''' Fixed display name of the report; it does not depend on any filter.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "Maintenance Report"
        End Get
    End Property


    ''' <summary>
    ''' RunReport fills mDS and RunHTMLReport reads it, so RunHTMLReport must not run first. If it
    ''' does, mDS is Nothing, the Tables lookup throws, and the outer handler logs the error and
    ''' rethrows it.
    ''' </summary>
    Dim mDS As DataSet


    ''' <summary>
    ''' Runs three steps in order: head and styles, procedure call, then body. It returns False as
    ''' soon as one step fails. Exceptions are logged as faults and rethrown, and the Finally block
    ''' logs the elapsed time whether the run succeeds, fails or throws.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Global.LoggingService.MethodTimeLogger.Enter([MethodBase].GetCurrentMethod, "Shared.Report Execution", True)
        ' The stopwatch covers the style section, the procedure call and the whole rendering pass,
        ' including every per-problem lookup.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The style section must come first because it writes the html head that the body
            ' follows. On False, erMsg already holds the message set by that method.
            If Me.RunHTMLStyleSection(erMsg) = False Then Return False

            ' A new DataSet on every run keeps rows from an earlier run out of this run's
            ' "Problems" table.
            mDS = New DataSet
            Dim SQL As String = String.Empty
            ' Arguments are positional and must stay in the order the procedure declares.
            ' DateOption and DateFromOption go in only as flags for All and CreatedDate, and the
            ' sort order is appended as the enum's numeric value. gUsr.RefID is always sent along
            ' with the filters.
            Dim SelectCmd As String = "EXEC MaintenanceReport " & xNullFunctions.iNull(Me._refType, 1, True) & ", " & xNullFunctions.iNull(Me._refId, 1, True) & ", " &
                xNullFunctions.iNull(Me._groupId, 1, True) & ", " & xNullFunctions.iNull(Me.ClientID, 1, True) & ", " &
                xNullFunctions.iNull(Me._divisionId, 1, True) & ", " & xNullFunctions.bNull(Me._statusAll, 1, True) & ", " &
                xNullFunctions.bNull(Me._statusAwaitingPrinting, 1, True) & ", " & xNullFunctions.bNull(Me._statusOpen, 1, True) & ", " &
                xNullFunctions.bNull(Me._statusPastDue, 1, True) & ", " & xNullFunctions.bNull(Me._statusMonitored, 1, True) & ", " &
                xNullFunctions.bNull(Me._StatusServiceRequests, 1, True) & ", " & xNullFunctions.bNull(Me._StatusClosed, 1, True) & ", " &
                xNullFunctions.bNull(Me._DateOption = Common_Objects.ViewerSettings.DateOptions.All, 1, True) & ", " & xNullFunctions.dNull(Me._dateStart, 1, False) & ", " &
                xNullFunctions.dNull(xNullFunctions.dNull(Me._dateEnd, 0, True), 1, False) & ", " & xNullFunctions.iNull(Me._inspectorId, 1, True) & ", " & xNullFunctions.iNull(Me._categoryId, 1, True) & ", " &
                xNullFunctions.iNull(Me._itemId, 1, True) & ", " & xNullFunctions.iNull(xNullFunctions.iNull(Me._vendorId, 0, True), 1, True) & ", " & xNullFunctions.iNull(Me._Invoiced, 1, True) & ", " &
                xNullFunctions.iNull(Me._assignedTo, 1, True) & ", " & xNullFunctions.bNull(Me._DateFromOption = Common_Objects.ViewerSettings.DateFromOptions.CreatedDate, 1, True) & ", " &
                xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ", " & xNullFunctions.bNull(Me._ShowInactiveClients, 1, True) & ", " & Me._sortOrder
            ' SelectFill reports its error text through SQL. A failure with text shows a message
            ' box and returns False. A failure with empty text falls through to rendering; if no
            ' "Problems" table exists then, the row loop throws and RunHTMLReport returns False
            ' with that exception's message.
            If Not Globals.DT.SelectFill(SelectCmd, "Problems", mDS, SQL) Then
                If Not SQL = "" Then
                    MsgBox("An error occurred while loading maintenance problems.  The error message was:  " & SQL, MsgBoxStyle.Exclamation, "Error Loading Maintenance Problems")
                    Return False
                End If
            End If

            ' Rendering reads mDS, so it is called only after the fill above.
            If Me.RunHTMLReport(erMsg) = False Then Return False
            Return True
        Catch ex As Exception
            ' The fault is logged before Throw, which rethrows the original exception with its
            ' stack for the caller.
            Global.LoggingService.MethodTimeLogger.Fault([MethodBase].GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            Global.LoggingService.MethodTimeLogger.Log([MethodBase].GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Writes the DOCTYPE, the html and head elements with the report title, opens body, adds a
    ''' style block, and assigns the finished string to AddHTML. Any exception becomes erMsg and a
    ''' False result. AddHTML is set only once the string is complete, so it never receives a
    ''' partial header.
    ''' </summary>
    Public Function RunHTMLStyleSection(ByRef erMsg As String) As Boolean
        Dim sb As StringBuilder = New StringBuilder
        Try
            sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            ' HTML header
            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sb.Append("<head><title>")
            sb.Append(Me.ReportTitle)
            sb.Append("</title>")
            sb.Append("</head><body>")

            ' The style element is appended after the body tag opens, so it sits inside body, not
            ' inside head.
            sb.Append("<style type=""text/css"">")

            ' Style sheet
            sb.Append("table.bodyStyle {")
            sb.Append(vbNewLine)
            sb.Append("background-color: white;")
            sb.Append(vbNewLine)
            sb.Append("cellpadding:0;cellspacing:0;")
            sb.Append("}")
            sb.Append(vbNewLine)

            ' column heading style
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

            ' column heading style
            sb.Append("table.bodyStyle td.header {")
            sb.Append(vbNewLine)
            sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
            sb.Append("}")
            sb.Append(vbNewLine)

            ' section header style
            sb.Append("table.bodyStyle td.headerSec {")
            sb.Append(vbNewLine)
            sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
            sb.Append("}")
            sb.Append(vbNewLine)

            ' Data Style
            sb.Append("table.bodyStyle td {")
            sb.Append(vbNewLine)
            sb.Append("font-family:Arial;font-size:8pt;")
            ' mso-number-format:\@ is the Office HTML property that makes Excel treat these cells
            ' as text when the page is opened there, so values are not reformatted as numbers or
            ' dates.
            sb.Append("mso-number-format:\@;")
            sb.Append(vbNewLine)
            sb.Append("}")

            ' Total-cell style: a single 1px top rule and no other borders.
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

            ' Print settings
            sb.Append("@media print {")
            ' display: table-header-group on thead makes a browser repeat table headers on each
            ' printed page.
            sb.Append("thead {display: table-header-group;}")
            sb.Append("}")
            sb.Append(vbNewLine)
            sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold;}")
            ' p.break forces a printed page break after any paragraph that carries that class.
            sb.Append("p.break { page-break-after: always; }")
            sb.Append(vbNewLine)
            sb.Append("</style>")
            sb.Append(vbNewLine)
            ' AddHTML receives only the head and style text here; RunHTMLReport assigns the
            ' rendered body later in the run.
            Me.AddHTML = sb.ToString

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Renders the "Problems" rows into one HTML string, in the order the procedure returns them.
    ''' Each row is compared only with the previous one, so sections are grouped correctly only when
    ''' rows arrive sorted by client, then group, then location. For example, the same unit
    ''' appearing again after a common area row gets a second header. The result goes to AddHTML and
    ''' ReportHTML. Rendering errors return False with erMsg set; errors outside the inner Try are
    ''' logged and rethrown.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Global.LoggingService.MethodTimeLogger.Enter([MethodBase].GetCurrentMethod, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sb As StringBuilder = New StringBuilder
            ' Tables("Problems") returns Nothing rather than throwing when the table is absent.
            ' The first use of mdt, inside the inner Try, then fails, and the method returns
            ' False.
            Dim mdt As DataTable = mDS.Tables("Problems")
            Dim sDate As String = ""

            ' Set to True whenever a location header is drawn, so DrawSubHeaderProblem writes the
            ' column subheader once, directly after that header, before the first problem row
            ' under it. It is cleared again straight afterwards.
            Dim bNewReportSection As Boolean = True

            ' Values for the current row. UnitID and CommonAreaID are derived from RefType and
            ' RefID, and at most one of the two is nonzero for any row.
            Dim ClientID As Integer
            Dim UnitID As Integer = 0
            Dim GroupID As Integer
            Dim CommonAreaID As Integer = 0

            ' Check for change in client
            Dim iClientID As Integer = 0

            ' Check for change in group
            Dim iGroupId As Integer = 0

            ' Check for change in unit
            Dim iUnitCheck As Integer = 0

            ' Check for change in common area
            Dim iCommonAreaCheck As Integer = 0

            ' Start new page by client
            Dim alClientChecker As New ArrayList
            ' Start new section by group
            Dim alGroupChecker As New ArrayList
            ' Start new section by unit
            Dim alUnitChecker As New ArrayList
            ' Start new section by common area
            Dim alCommonAreaChecker As New ArrayList

            ' Count of ad-hoc problems in the current group
            Dim ctrAdhoc As Integer = 0

            ' Counts every row processed, not only ad-hoc ones. Its parity sets the alternating
            ' background of a problem row and of that problem's notes and pictures rows.
            Dim incAdhoc As Integer

            ' Inner handler: a rendering error calls CloseStream and returns False with the
            ' message in erMsg, instead of being logged and rethrown like errors in the outer
            ' handler.
            Try
                ' setup date field for detail section
                If Me._DateOption = Common_Objects.ViewerSettings.DateOptions.All Then
                    ' Caption printed under each client's name. The All option needs no dates at
                    ' all.
                    sDate = "All"
                ElseIf Me._DateOption = Common_Objects.ViewerSettings.DateOptions.Since Then
                    ' With no start date, ?. yields Nothing, which concatenation treats as empty
                    ' text, so the caption is just "Since ".
                    sDate = "Since " & Me._dateStart?.ToShortDateString
                Else
                    ' An end date that is absent, or at or below the value dNull returns for
                    ' Nothing, counts as open-ended, so only the start date is printed. Otherwise
                    ' the caption reads start " to " end, both as short dates.
                    If Not Me._dateEnd.HasValue OrElse Me._dateEnd.Value <= xNullFunctions.dNull(Nothing, 0, True) Then
                        sDate = Me._dateStart?.ToShortDateString()
                    Else
                        sDate = Me._dateStart?.ToShortDateString() & " to " & Me._dateEnd?.ToShortDateString()
                    End If
                End If

                ' --------    begin report ------- 

                sb.AppendLine("<table>")

                ' One pass over the problems. For each row the code works out the location kind,
                ' checks in turn for a new client, a new group and a new unit, common area or
                ' ad-hoc section, and then writes the problem row. LoadActionsNotesAndPictures
                ' supplies that row's last cell and closes it.
                For Each row As DataRow In mdt.Rows
                    ' The counter is incremented before anything is drawn. The first row therefore
                    ' has incAdhoc 1 (odd) and a white background, and the second has 2 (even) and
                    ' a light blue one.
                    incAdhoc = incAdhoc + 1

                    ' A ClientID equal to the starting iClientID of 0 does not trigger the client
                    ' block below, and a GroupID equal to the current iGroupId (0 after a reset)
                    ' draws no group heading.
                    ClientID = xNullFunctions.iNull(row("ClientID"), 0, True)
                    GroupID = xNullFunctions.iNull(row("GroupID"), 0, True)
                    Dim RefType = xNullFunctions.iNull(row("RefType"), 0, True)
                    ' RefType 3 is rendered as a unit problem and RefType 4 as a common area
                    ' problem. Any other value is rendered as ad-hoc, with both IDs left at 0.
                    If RefType = 3 Then
                        UnitID = xNullFunctions.iNull(row("RefID"), 0, True)
                        CommonAreaID = 0
                        ' Zeroing the common area check means a common area that reappears after
                        ' unit rows is treated as new and gets its header again.
                        iCommonAreaCheck = 0
                    ElseIf RefType = 4 Then
                        UnitID = 0
                        CommonAreaID = xNullFunctions.iNull(row("RefID"), 0, True)
                        ' Zeroing the unit check means a unit that reappears after common area
                        ' rows is treated as new and gets its header again.
                        iUnitCheck = 0
                    Else
                        ' Ad-hoc rows have neither ID. Zeroing both checks makes the next unit or
                        ' common area row always start a fresh header.
                        UnitID = 0
                        CommonAreaID = 0
                        iUnitCheck = 0
                        iCommonAreaCheck = 0
                    End If

                    ' On a client change, the first client only opens a row and cell inside the
                    ' outer table. Each later client first closes the previous client's inner
                    ' table, cell and row, then opens a row with page-break-before, so every
                    ' client after the first starts on a new printed page.
                    If ClientID <> iClientID Then
                        iClientID = ClientID
                        ' only start a new page for this client if we have already started a page
                        If alClientChecker.Count Then
                            sb.AppendLine("</table>")
                            sb.AppendLine("      </td>")
                            sb.AppendLine("   </tr>")
                            sb.AppendLine("   <tr style=""page-break-before: always;"">")
                            sb.AppendLine("      <td>")
                        Else ' no new page, just adjust tr to compensate for no table start tag
                            sb.AppendLine("   <tr>")
                            sb.AppendLine("      <td>")
                        End If
                        ' add this client id to the alclientchecker array
                        alClientChecker.Add(ClientID)

                        ' Each client gets its own fixed-width inner table with 12 columns. Every
                        ' header and detail row below adds its colspans up to 12; for example, the
                        ' unit header uses 2+3+2+2+3.
                        sb.AppendLine("<table border=""0"" valign=""top"" align=""left"" cellspacing=""0"" cellpadding=""0"" style=""font-family: Calibri; font-size:11pt; color: #000000; width:1050px"">")
                        ' This 1px-high row of blank cells fixes the width of each of the 12
                        ' columns, because every later row uses colspans rather than widths.
                        sb.AppendLine("   <tr height=""1px"">") ' this row will be used to set column widths
                        sb.AppendLine("      <td width=""24px"">&nbsp;</td>")
                        sb.AppendLine("      <td width=""49px"">&nbsp;</td>")
                        sb.AppendLine("      <td width=""43px"">&nbsp;</td>")
                        sb.AppendLine("      <td width=""77px"">&nbsp;</td>")
                        sb.AppendLine("      <td width=""72px"">&nbsp;</td>")
                        sb.AppendLine("      <td width=""59px"">&nbsp;</td>")
                        sb.AppendLine("      <td width=""43px"">&nbsp;</td>")
                        sb.AppendLine("      <td width=""230px"">&nbsp;</td>")
                        sb.AppendLine("      <td width=""80px"">&nbsp;</td>")
                        sb.AppendLine("      <td width=""157px"">&nbsp;</td>")
                        sb.AppendLine("      <td width=""81px"">&nbsp;</td>")
                        sb.AppendLine("      <td width=""81px"">&nbsp;</td>")
                        sb.AppendLine("   </tr>")
                        ' Client Name Header
                        sb.AppendLine("   <tr>")
                        sb.AppendLine("      <td colspan=""12"" align=""center"" style=""font-family: Calibri; font-size:14pt; color: #0000FF;"">")
                        ' The client name is HTML-encoded, as are the other database strings
                        ' written into the report.
                        sb.AppendLine("         Maintenance Log - " & HttpUtility.HtmlEncode(xNullFunctions.sNull(row("ClientName"), 0, True)))
                        sb.AppendLine("      </td>")
                        sb.AppendLine("   </tr>")

                        ' Date Range
                        sb.AppendLine("   <tr>")
                        sb.AppendLine("      <td colspan=""12"" align=""center"" style=""font-family: Calibri; font-size:11pt; color: #000000;"">")
                        ' sDate goes in without encoding. It is built only from fixed captions and
                        ' formatted dates.
                        sb.AppendLine("         " & sDate & "<br />")
                        sb.AppendLine("      </td>")
                        sb.AppendLine("   </tr>")

                        ' clear group array and the group, unit and common area checks
                        alGroupChecker.Clear()
                        ' Zeroing iGroupId guarantees a group heading for the new client, even
                        ' when its first GroupID equals the previous client's last one. The unit
                        ' and common area checks are zeroed for the same reason.
                        iGroupId = 0
                        iUnitCheck = 0
                        iCommonAreaCheck = 0
                    End If

                    ' On a group change within a client, a blank spacer row separates this group
                    ' from the previous one, except before a client's first group. The group name
                    ' then follows as a centred green heading.
                    If GroupID <> iGroupId Then
                        iGroupId = GroupID
                        ' alGroupChecker is cleared on every client change, so its count tells
                        ' whether this client already has a group drawn above.
                        If alGroupChecker.Count > 0 Then
                            sb.AppendLine("   <tr>")
                            sb.AppendLine("      <td colspan=""12"">&nbsp;</td>")
                            sb.AppendLine("   </tr>")
                        End If
                        ' add this group id to the alGroupChecker array
                        alGroupChecker.Add(GroupID)

                        sb.AppendLine("   <tr>")
                        sb.AppendLine("      <td colspan=""12"" align=""center"" style=""font-family: Calibri; font-size:13pt; color: #006400;"">")
                        sb.AppendLine("         " & HttpUtility.HtmlEncode(xNullFunctions.sNull(row("GroupName"), 0, True)) & "<br /><br />")
                        sb.AppendLine("      </td>")
                        sb.AppendLine("   </tr>")

                        ' clear common area and unit array
                        alUnitChecker.Clear()
                        ' Clearing both lists and the check values makes the first unit, common
                        ' area or ad-hoc row of the new group draw its section title again.
                        alCommonAreaChecker.Clear()
                        iUnitCheck = 0
                        iCommonAreaCheck = 0
                        ' ctrAdhoc counts ad-hoc rows within the current group. Resetting it to 0
                        ' makes the group's first ad-hoc row draw the ad-hoc title and headers.
                        ctrAdhoc = 0
                    End If

                    ' Unit branch. The unit section title is drawn when the unit list is empty: at
                    ' the first unit row of a group, or after any common area or ad-hoc row has
                    ' cleared the list.
                    If UnitID > 0 Then
                        ' Clearing the common area list means a common area row that follows later
                        ' will draw its section title again.
                        alCommonAreaChecker.Clear() ' changed from a common area problem to a unit problem
                        If alUnitChecker.Count = 0 Then
                            sb.AppendLine("   <tr>")
                            sb.AppendLine("      <td colspan=""12"">&nbsp;</td>")
                            sb.AppendLine("   </tr>")
                            sb.AppendLine("   <tr>")
                            sb.AppendLine("      <td colspan=""12"" align=""left"" style=""font-family: Calibri; font-size:12pt; color: #000000;"">")
                            sb.AppendLine("         <b>Unit Maintenance Problems</b>")
                            sb.AppendLine("      </td>")
                            sb.AppendLine("   </tr>")
                        End If
                        ' A unit different from the previous row's gets, in order: a spacer if the
                        ' section already holds a unit, the column header, the unit's own detail
                        ' line, and a request for the problem subheader. The row's IsCurrent value
                        ' makes the header say Owner or Previous Owner.
                        If UnitID <> iUnitCheck Then
                            iUnitCheck = UnitID
                            ' The spacer goes only between units of the same section; the first
                            ' unit sits directly under the section title.
                            If alUnitChecker.Count > 0 Then
                                sb.AppendLine("   <tr>")
                                sb.AppendLine("      <td colspan=""12"">&nbsp;</td>")
                                sb.AppendLine("   </tr>")
                            End If
                            ' add this unit id to array
                            alUnitChecker.Add(UnitID)

                            ' call procedure to draw the top header
                            DrawMainHeaderUnit(xNullFunctions.bNull(row("IsCurrent"), 0, True), sb)

                            ' display problems subheader
                            bNewReportSection = True

                            ' Unit line in bold blue: lot (2 columns), address (3), unit number
                            ' (2), display name (2) and group (3). This matches the column layout
                            ' of DrawMainHeaderUnit.
                            sb.AppendLine("   <tr height=""25px"" style=""color: #0000FF; font-weight: bold"">")
                            sb.AppendLine("      <td valign=""top"" colspan=""2"">")
                            sb.AppendLine("         " & HttpUtility.HtmlEncode(xNullFunctions.sNull(row("LotNumber"), 0, True)))
                            sb.AppendLine("      </td>")
                            sb.AppendLine("      <td valign=""top"" colspan=""3"">")
                            sb.AppendLine("         " & HttpUtility.HtmlEncode(xNullFunctions.sNull(row("UnitAddress"), 0, True)))
                            sb.AppendLine("      </td>")
                            sb.AppendLine("      <td valign=""top"" colspan=""2"">")
                            sb.AppendLine("         " & HttpUtility.HtmlEncode(xNullFunctions.sNull(row("UnitNumber"), 0, True)))
                            sb.AppendLine("      </td>")
                            sb.AppendLine("      <td valign=""top"" colspan=""2"">")
                            sb.AppendLine("         " & HttpUtility.HtmlEncode(xNullFunctions.sNull(row("DisplayName"), 0, True)))
                            sb.AppendLine("      </td>")
                            sb.AppendLine("      <td valign=""top"" colspan=""3"">")
                            sb.AppendLine("         " & HttpUtility.HtmlEncode(xNullFunctions.sNull(row("GroupName"), 0, True)))
                            sb.AppendLine("      </td>")
                            sb.AppendLine("   </tr>")

                        End If

                    ElseIf CommonAreaID > 0 Then
                        ' Common area rows follow the same pattern as unit rows. Clearing the unit
                        ' list here means a later unit row draws its section title again.
                        alUnitChecker.Clear() ' changed from a unit problem to a common area problem
                        If alCommonAreaChecker.Count = 0 Then
                            sb.AppendLine("   <tr>")
                            sb.AppendLine("      <td colspan=""12"">&nbsp;</td>")
                            sb.AppendLine("   </tr>")
                            sb.AppendLine("   <tr>")
                            sb.AppendLine("      <td colspan=""12"" align=""left"" style=""font-family: Calibri; font-size:12pt; color: #000000;"">")
                            sb.AppendLine("         <b>Common Area Maintenance Problems</b>")
                            sb.AppendLine("      </td>")
                            sb.AppendLine("   </tr>")
                        End If
                        ' A common area different from the previous row's gets the Area,
                        ' Description and Group header, a spacer when it is not the first in the
                        ' section, and a detail line spanning 4, 5 and 3 columns.
                        If CommonAreaID <> iCommonAreaCheck Then
                            iCommonAreaCheck = CommonAreaID
                            If alCommonAreaChecker.Count > 0 Then
                                sb.AppendLine("   <tr>")
                                sb.AppendLine("      <td colspan=""12"">&nbsp;</td>")
                                sb.AppendLine("   </tr>")
                            End If
                            ' add this common area id to array
                            alCommonAreaChecker.Add(CommonAreaID)
                            ' call procedure to draw the top header
                            DrawMainHeaderCommonArea(sb)
                            ' display problems subheader
                            bNewReportSection = True
                            sb.AppendLine("   <tr height=""25px"" style=""color: #0000FF; font-weight: bold"">")
                            sb.AppendLine("      <td valign=""top"" colspan=""4"">")
                            sb.AppendLine("         " & HttpUtility.HtmlEncode(xNullFunctions.sNull(row("CommonArea"), 0, True)))
                            sb.AppendLine("      </td>")
                            sb.AppendLine("      <td valign=""top"" colspan=""5"">")
                            sb.AppendLine("         " & HttpUtility.HtmlEncode(xNullFunctions.sNull(row("CommonAreaDescription"), 0, True)))
                            sb.AppendLine("      </td>")
                            sb.AppendLine("      <td valign=""top"" colspan=""3"">")
                            sb.AppendLine("         " & HttpUtility.HtmlEncode(xNullFunctions.sNull(row("GroupName"), 0, True)))
                            sb.AppendLine("      </td>")
                            sb.AppendLine("   </tr>")
                        End If
                    Else ' ad-hoc
                        ' Ad-hoc rows clear both lists, so any unit or common area row after them
                        ' starts a new titled section.
                        alUnitChecker.Clear() ' changed to an ad-hoc problem
                        alCommonAreaChecker.Clear()
                        ' The ad-hoc title, header and "Ad-Hoc" location line are drawn only for a
                        ' group's first ad-hoc row. Unit and common area rows do not reset
                        ' ctrAdhoc, so later ad-hoc rows in the same group are listed under no new
                        ' title.
                        If ctrAdhoc = 0 Then
                            sb.AppendLine("   <tr>")
                            sb.AppendLine("      <td colspan=""12"">&nbsp;</td>")
                            sb.AppendLine("   </tr>")
                            sb.AppendLine("   <tr>")
                            sb.AppendLine("      <td colspan=""12"" align=""left"" style=""font-family: Calibri; font-size:12pt; color: #000000;"">")
                            sb.AppendLine("         <b>Ad-hoc Maintenance Problems</b>")
                            sb.AppendLine("      </td>")
                            sb.AppendLine("   </tr>")
                            DrawMainHeaderAdhoc(sb)
                            bNewReportSection = True

                            ' Location line: the literal "Ad-Hoc" across 9 columns and the group
                            ' name across the remaining 3.
                            sb.AppendLine("   <tr height=""25px"" style=""color: #0000FF; font-weight: bold"">")
                            sb.AppendLine("      <td valign=""top"" colspan=""9"">")
                            sb.AppendLine("         Ad-Hoc")
                            sb.AppendLine("      </td>")
                            sb.AppendLine("      <td valign=""top"" colspan=""3"">")
                            sb.AppendLine("         " & HttpUtility.HtmlEncode(xNullFunctions.sNull(row("GroupName"), 0, True)))
                            sb.AppendLine("      </td>")
                            sb.AppendLine("   </tr>")
                        End If
                        ctrAdhoc += 1
                    End If

                    ' display problems subheader
                    If bNewReportSection Then
                        ' Column subheader for problems. It is written once after each location
                        ' header and then switched off until the next header is drawn.
                        DrawSubHeaderProblem(sb)
                        bNewReportSection = False
                    End If

                    ' Problem row in dark red text: white background for odd incAdhoc, #F0F8FF for
                    ' even. The same counter is passed on later, so the notes and pictures rows
                    ' match this colour.
                    sb.AppendLine("   <tr style=""font-size:9pt; color:#8B0000; background-color:" & IIf(incAdhoc Mod 2 = 0, "#F0F8FF", "#FFFFFF") & """ > ")
                    ' problem status
                    sb.AppendLine("      <td valign=""top"">")
                    ' Status 0 to 3 prints as O, C, M or S. Choose is 1-based, hence the +1. A
                    ' status outside 0 to 3 makes Choose return Nothing, which prints as an empty
                    ' cell.
                    sb.AppendLine("         " & Choose((xNullFunctions.iNull(row("Status"), 0, True) + 1), "O", "C", "M", "S"))
                    sb.AppendLine("      </td>")
                    ' problem work order #
                    sb.AppendLine("      <td valign=""top"" colspan=""2"">")
                    ' The work order number is HTML-encoded and spans two columns, under the "WO
                    ' #" subheader cell.
                    sb.AppendLine("         " & HttpUtility.HtmlEncode(xNullFunctions.sNull(row("WorkOrderNumber"), 0, True)))
                    sb.AppendLine("      </td>")
                    ' problem date
                    sb.AppendLine("      <td valign=""top"" align=""center"">")
                    ' A problem date at or below the empty-date value from dNull(Nothing, 0, True)
                    ' prints blank. Any other date uses the short M/d/yy form, without leading
                    ' zeros.
                    sb.AppendLine("         " & IIf(xNullFunctions.dNull(row("ProblemDate"), 0, True) <= xNullFunctions.dNull(Nothing, 0, True), "", Format(xNullFunctions.dNull(row("ProblemDate"), 0, True), "M/d/yy")))
                    sb.AppendLine("      </td>")
                    ' problem category
                    sb.AppendLine("      <td valign=""top"" colspan=""3"">")
                    ' Category spans three columns, item one and vendor one. The vendor cell has
                    ' nowrap, so a long vendor name stays on one line.
                    sb.AppendLine("         " & HttpUtility.HtmlEncode(xNullFunctions.sNull(row("CategoryName"), 0, True)))
                    sb.AppendLine("      </td>")
                    ' problem item
                    sb.AppendLine("      <td valign=""top"" colspan=""1"">")
                    sb.AppendLine("         " & HttpUtility.HtmlEncode(xNullFunctions.sNull(row("ItemName"), 0, True)))
                    sb.AppendLine("      </td>")
                    ' Vendor fills the ninth column. The problem row is left open because
                    ' LoadActionsNotesAndPictures adds the three-column actions cell and then
                    ' closes the row.
                    sb.AppendLine("      <td valign=""top"" colspan=""1"" nowrap=""nowrap"">")
                    sb.AppendLine("         " & HttpUtility.HtmlEncode(xNullFunctions.sNull(row("Vendor"), 0, True)))
                    sb.AppendLine("      </td>")

                    ' problem actions, notes and pictures
                    LoadActionsNotesAndPictures(xNullFunctions.iNull((row("ProblemID")), 0, True), incAdhoc, _IncludePics, sb)

                Next

                ' Closes the table opened before the loop. With no rows at all, the body is just
                ' this empty table.
                sb.AppendLine("</table>")

                ' The same finished body string goes to both AddHTML and ReportHTML.
                Me.AddHTML = sb.ToString
                Me.ReportHTML = sb.ToString

            Catch ex As Exception
                erMsg = ex.Message
                ' CloseStream is called on this failure path and again on the success path below,
                ' so it runs before every return from the inner block.
                CloseStream()
                Return False
            End Try

            CloseStream()

            Return True
        Catch ex As Exception
            Global.LoggingService.MethodTimeLogger.Fault([MethodBase].GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            Global.LoggingService.MethodTimeLogger.Log([MethodBase].GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function


    ' top header when doing unit maintenance problems
    Private Sub DrawMainHeaderUnit(ByVal bCurrent As Boolean, ByRef HTML As StringBuilder)
        ' Header row placed above each unit. bCurrent comes from the row's IsCurrent column and
        ' switches the fourth label between Owner and Previous Owner.
        HTML.AppendLine("   <tr>")
        HTML.AppendLine("      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        HTML.AppendLine("         Lot")
        HTML.AppendLine("      </td>")
        HTML.AppendLine("      <td colspan=""3"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        HTML.AppendLine("         Address")
        HTML.AppendLine("      </td>")
        HTML.AppendLine("      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        HTML.AppendLine("         Unit")
        HTML.AppendLine("      </td>")
        HTML.AppendLine("      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        HTML.AppendLine("         " & IIf(bCurrent, "Owner", "Previous Owner"))
        HTML.AppendLine("      </td>")
        HTML.AppendLine("      <td colspan=""3"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        HTML.AppendLine("         Group")
        HTML.AppendLine("      </td>")
        HTML.AppendLine("   </tr>")
    End Sub

    ' top header when doing common area problems
    Private Sub DrawMainHeaderCommonArea(ByRef HTML As StringBuilder)
        ' Common area header: Area over 4 columns, Description over 5, Group over 3, totalling the
        ' table's 12.
        HTML.AppendLine("   <tr>")
        HTML.AppendLine("      <td colspan=""4"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        HTML.AppendLine("         Area")
        HTML.AppendLine("      </td>")
        HTML.AppendLine("      <td colspan=""5"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        HTML.AppendLine("         Description")
        HTML.AppendLine("      </td>")
        HTML.AppendLine("      <td colspan=""3"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        HTML.AppendLine("         Group")
        HTML.AppendLine("      </td>")
        HTML.AppendLine("   </tr>")
    End Sub

    ' top header when doing adhoc problems
    Private Sub DrawMainHeaderAdhoc(ByRef HTML As StringBuilder)
        ' Ad-hoc header: a single Location label over 9 columns and Group over 3.
        HTML.AppendLine("   <tr>")
        HTML.AppendLine("      <td colspan=""9"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        HTML.AppendLine("         Location")
        HTML.AppendLine("      </td>")
        HTML.AppendLine("      <td colspan=""3"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        HTML.AppendLine("         Group")
        HTML.AppendLine("      </td>")
        HTML.AppendLine("   </tr>")
    End Sub

    ' problem header when doing unit, common area or adhoc problems
    Private Sub DrawSubHeaderProblem(ByRef HTML As StringBuilder)
        ' Problem subheader cells span 1, 2, 1, 3, 1, 1, 2 and 1 columns, 12 in all. The actions
        ' cell below spans 3 columns, so it lies under both Action and Sent.
        HTML.AppendLine("   <tr style=""font-size:9pt"">")
        ' Problem Status
        HTML.AppendLine("      <td style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        HTML.AppendLine("         St")
        HTML.AppendLine("      </td>")
        ' Problem WorkOrderNumber
        HTML.AppendLine("      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        HTML.AppendLine("         WO #")
        HTML.AppendLine("      </td>")
        ' Problem Date
        HTML.AppendLine("      <td style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        HTML.AppendLine("         Prob Date")
        HTML.AppendLine("      </td>")
        ' Problem Category
        HTML.AppendLine("      <td colspan=""3"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        HTML.AppendLine("         Category")
        HTML.AppendLine("      </td>")
        ' Problem Item
        HTML.AppendLine("      <td colspan=""1"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        HTML.AppendLine("         Problem")
        HTML.AppendLine("      </td>")
        ' Problem Vendor
        HTML.AppendLine("      <td colspan=""1"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        HTML.AppendLine("         Vendor")
        HTML.AppendLine("      </td>")
        ' Problem Actions, Notes and Pictures
        HTML.AppendLine("      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        HTML.AppendLine("         Action")
        HTML.AppendLine("      </td>")
        HTML.AppendLine("      <td align=""right"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        HTML.AppendLine("         Sent")
        HTML.AppendLine("      </td>")
        HTML.AppendLine("   </tr>")
    End Sub

    ''' <summary>
    ''' Completes a problem row that the caller left open. All three lookups run before anything is
    ''' written, because their counts decide how many rows the actions cell must span. It then
    ''' writes that cell, closes the row, and adds a Notes row and a Pictures row only when each has
    ''' content. c is the caller's row counter, reused so the extra rows share the problem row's
    ''' background colour.
    ''' </summary>
    Private Sub LoadActionsNotesAndPictures(ProblemID As Integer, c As Integer, bPics As Boolean, ByRef HTML As StringBuilder)
        Dim sActions As String
        Dim actionRows As Integer
        Dim sNotes As String
        Dim noteRows As Integer
        Dim sPics As String
        Dim picRows As Integer
        ' TRs starts at 1 for the problem row itself and grows by one per extra row. For example,
        ' a problem with notes and pictures gets rowspan 3, so its actions cell runs down beside
        ' both extra rows.
        Dim TRs As Integer = 1

        sActions = DisplayActions(ProblemID, actionRows)
        sNotes = DisplayNotes(ProblemID, 6, noteRows)
        ' picRows stays 0 when bPics is False or nothing is written, so in that case no Pictures
        ' row is added.
        sPics = DisplayPictures(ProblemID, 1, bPics, picRows)
        ' Only zero versus nonzero matters here: any number of notes or pictures adds exactly one
        ' extra row each.
        If noteRows > 0 Then TRs += 1
        If picRows > 0 Then TRs += 1

        ' now add actions
        HTML.AppendLine("      <td valign=""top"" colspan=""3"" rowspan=""" & TRs & """>")
        ' The actions cell is the last three columns of the problem row. Its rowspan keeps those
        ' columns occupied in the notes and pictures rows, which therefore lay out only nine
        ' columns of their own.
        HTML.AppendLine("         " & sActions)
        HTML.AppendLine("      </td>")
        HTML.AppendLine("   </tr>")
        If noteRows > 0 Then
            ' Notes row: two empty cells, a right-aligned label, and the notes across six columns.
            ' That makes 1+1+1+6 = 9, with the remaining three taken by the actions cell above.
            HTML.AppendLine("   <tr style=""height: 100%; background-color:" & IIf(c Mod 2 = 0, "#F0F8FF", "#FFFFFF") & """ rowspan=""" & TRs & """>")
            HTML.AppendLine("      <td>&nbsp;</td>")
            HTML.AppendLine("      <td>&nbsp;</td>")
            HTML.AppendLine("      <td align=""right"" valign=""top"" style=""font-size:9pt;"">")
            HTML.AppendLine("         Notes:&nbsp;&nbsp;")
            HTML.AppendLine("      </td>")
            HTML.AppendLine("      <td style=""height: 100%;"" valign=""top"" colspan=""" & IIf(actionRows >= 2, 6, 6) & """>")
            HTML.AppendLine("         " & sNotes)
            HTML.AppendLine("      </td>")
            HTML.AppendLine("   </tr>")
        End If
        If picRows > 0 Then
            ' The Pictures row uses the same nine-column layout, with DisplayPictures' img tags in
            ' the six-column cell.
            HTML.AppendLine("   <tr style=""height: 100%; background-color:" & IIf(c Mod 2 = 0, "#F0F8FF", "#FFFFFF") & """>")
            HTML.AppendLine("      <td>&nbsp;</td>")
            HTML.AppendLine("      <td>&nbsp;</td>")
            HTML.AppendLine("      <td align=""right"" valign=""top"" style=""font-size:9pt;"">")
            HTML.AppendLine("         Pictures:&nbsp;&nbsp;")
            HTML.AppendLine("      </td>")
            HTML.AppendLine("      <td valign=""top"" colspan=""6"">")
            HTML.AppendLine("         " & sPics)
            HTML.AppendLine("      </td>")
            HTML.AppendLine("   </tr>")
        End If
    End Sub

    ''' <summary>
    ''' Returns the problem's non-deleted actions as a nested table with one row per action: bullet,
    ''' text and date. rows is set to the number of rows returned, including rows whose blank Action
    ''' text is not drawn. Actions are listed oldest first unless _ShowLatestActionOnly is set. An
    ''' empty result returns "&amp;nbsp;" so the cell still has content.
    ''' </summary>
    Private Function DisplayActions(ProblemID As Integer, ByRef rows As Integer) As String
        Dim mstrActions As String = ""
        Dim ds As New DataSet
        Dim sCmd As String = ""
        ' TOP 1 and DESC are added together. TOP 1 with the default ascending order would keep the
        ' oldest action instead of the newest.
        Dim selectCmd As String = "SELECT " & IIf(_ShowLatestActionOnly, "TOP 1", "") & " pa.* FROM ProblemActions pa WHERE pa.IsDeleted = 0 AND pa.ProblemID = " & xNullFunctions.iNull(ProblemID, 1, True) & " ORDER BY pa.ActionDate" & IIf(_ShowLatestActionOnly, " DESC", "")
        Globals.DT.SelectFill(selectCmd, "PA", ds, sCmd)

        ' The wrapper table is opened and closed based on the row count, not on the actions
        ' written. A problem whose only actions have blank text therefore returns an empty table
        ' rather than "&nbsp;".
        If ds.Tables("PA").Rows.Count > 0 Then
            mstrActions &= "<table width=""100%"" cellspacing=""0"" style=""color:#8B0000; font-size:9pt;"">" & vbCrLf
        End If

        rows = ds.Tables("PA").Rows.Count

        For Each dr As DataRow In ds.Tables("PA").Rows
            If xNullFunctions.sNull(dr("Action"), 0, True) <> "" Then
                ' ----- begin action ------- 
                mstrActions &= "   <tr>" & vbCrLf
                mstrActions &= "      <td valign=""top"" align=""center"" width=""10px"">" & vbCrLf
                mstrActions &= "         <li></li>" & vbCrLf
                mstrActions &= "      </td>" & vbCrLf
                mstrActions &= "      <td valign=""top"" width=""231px"">" & vbCrLf
                mstrActions &= "         " & HttpUtility.HtmlEncode(xNullFunctions.sNull(dr("Action"), 0, True)) & vbCrLf
                mstrActions &= "      </td>" & vbCrLf
                mstrActions &= "      <td valign=""top"" width=""51px"" align=""right"">" & vbCrLf
                ' An action date at or below the empty-date value prints as &nbsp;; any other date
                ' prints as M/d/yy.
                mstrActions &= "         " & IIf(xNullFunctions.dNull(dr("ActionDate"), 0, True) <= xNullFunctions.dNull(Nothing, 0, True), "&nbsp;", Format(xNullFunctions.dNull(dr("ActionDate"), 0, True), "M/d/yy")) & vbCrLf
                mstrActions &= "      </td>" & vbCrLf
                mstrActions &= "   </tr>" & vbCrLf
                ' ----- end action -------
            End If
        Next dr

        If ds.Tables("PA").Rows.Count > 0 Then
            mstrActions &= "</table>" & vbCrLf
        End If

        If mstrActions = "" Then mstrActions = "&nbsp;"
        Return mstrActions
    End Function

    ''' <summary>
    ''' Builds a problem's notes from GetViewerLogNotes, called with Type, the problem ID and
    ''' _ShowNonBoardOK, as a one-column nested table with a row per note. rows receives the note
    ''' count. If no "Notes" table comes back, it returns "&amp;nbsp;" without touching rows, so the
    ''' caller's value of 0 stays.
    ''' </summary>
    Private Function DisplayNotes(ProblemID As Integer, Type As Integer, ByRef rows As Integer) As String
        Dim mstrNotes As String = ""
        Dim sCmd As String = ""
        Dim ds As New DataSet
        Dim SelectCmd As String = "EXEC [GetViewerLogNotes] " & xNullFunctions.iNull(Type, 1, True) & ", " & xNullFunctions.iNull(ProblemID, 1, True) & ", " & xNullFunctions.bNull(_ShowNonBoardOK, 1, True)
        Globals.DT.SelectFill(SelectCmd, "Notes", ds, sCmd)
        If ds.Tables("Notes") Is Nothing Then Return "&nbsp;"

        If ds.Tables("Notes").Rows.Count > 0 Then
            mstrNotes &= "<table border=""0"" width=""100%"" cellspacing=""0"" style=""color:#000000; font-size:9pt;"">" & vbCrLf
        End If

        rows = ds.Tables("Notes").Rows.Count

        For Each dr As DataRow In ds.Tables("Notes").Rows
            Dim sNote As String = xNullFunctions.sNull(dr("Note"), 0, True)
            ' A dated note becomes "(M/d/yy) text." and an undated one " text.". The full stop is
            ' added only when the raw text lacks one; for example, "Roof checked" ends as "Roof
            ' checked.".
            Dim sNoteAuthorAndDate As String = IIf(xNullFunctions.dNull(dr("NoteDate"), 0, True) <= xNullFunctions.dNull(Nothing, 0, True), "", "(" & Format(xNullFunctions.dNull(dr("NoteDate"), 0, True), "M/d/yy") & ")")
            Dim sFullNote As String = ""
            sFullNote = IIf(sFullNote <> "", " ", "") & sNoteAuthorAndDate & " " & HttpUtility.HtmlEncode(sNote) & IIf(sNote.EndsWith("."), "", ".")
            If sFullNote <> "" Then
                ' ----- begin note ------- 
                mstrNotes &= "   <tr>" & vbCrLf
                mstrNotes &= "      <td valign=""top"" style=""font-size:9pt;"">" & vbCrLf
                mstrNotes &= "         " & sFullNote & vbCrLf
                mstrNotes &= "      </td>" & vbCrLf
                mstrNotes &= "   </tr>" & vbCrLf
            End If
            ' ----- end note -------
        Next dr

        If ds.Tables("Notes").Rows.Count > 0 Then
            mstrNotes &= "</table>" & vbCrLf
        End If

        If mstrNotes = "" Then mstrNotes = "&nbsp;"
        Return mstrNotes
    End Function

    Private Function DisplayPictures(ProblemID As Integer, Type As Integer, bPics As Boolean, ByRef numPics As Integer) As String
        Dim mstrPictures As String = ""
        Dim sCmd As String = ""
        Dim ctrPics As Integer = 0
        If bPics Then
            Dim imgSize As Decimal = 100 ' the desired target size
            Dim ds As New DataSet
            Try
                Dim selectCmd As String = "SELECT PicRecID, PicRecType, RefType, RefID, [FileName], Author, [Version] FROM PicsAndRecs WHERE IsDeleted = 0 AND PicRecType = 0 AND RefType = " & Type & " AND RefID = " & xNullFunctions.iNull(ProblemID, 1, True) & " ORDER BY DateCreated"
                Globals.DT.SelectFill(selectCmd, "Pics", ds, sCmd)

                For Each dr As DataRow In ds.Tables("Pics").Rows
                    Dim Bytes As Byte() = Nothing
                    Dim objStream As MemoryStream = New MemoryStream
                    Dim bmp As System.Drawing.Bitmap = Nothing
                    Dim b As System.Drawing.Bitmap = Nothing

                    Globals.DT.DownloadObject(Bytes, "PicsandRecs", "PicRecID", "PicRecBLOB", xNullFunctions.iNull(dr("PicRecID"), 0, True), sCmd)
                    ' A record whose download yields no bytes is skipped and not counted in
                    ' numPics.
                    If Bytes Is Nothing Then Continue For
                    objStream.Write(Bytes, 0, Bytes.Length)
                    Dim H As Decimal
                    Dim W As Decimal
                    Try
                    bmp = New System.Drawing.Bitmap(objStream)

                    GCwrap.Collect()

                    ' If the bitmap is taller than it is wide then scale it down according
                    ' to its Height or Else scale it down as per the width.
                    ' The longer side becomes imgSize and the other keeps the ratio: 400 wide by
                    ' 300 high gives W 100 and H 75; 300 wide by 600 high gives W 50 and H 100; a
                    ' square image takes the Else branch and gives 100 by 100.
                    If bmp.Height > bmp.Width Then
                        W = CDec(bmp.Width / bmp.Height * imgSize)
                        H = imgSize
                    Else
                        H = CDec(bmp.Height / bmp.Width * imgSize)
                        W = imgSize
                    End If

                    ' Save the scaled down image (In JPEG format) to the client
                    If Not IO.Directory.Exists(AlmeVo.Globals.gUserSettingsPath & "PicRecs") Then IO.Directory.CreateDirectory(AlmeVo.Globals.gUserSettingsPath & "PicRecs")
                    ' The JPEG is written from a copy of the decoded bitmap at its full decoded
                    ' size. The 100-pixel limit is applied only through the img tag's height and
                    ' width attributes.
                    b = New System.Drawing.Bitmap(bmp)

                    ' The file name depends only on PicRecID, so the same picture maps to the same
                    ' path in every report.
                    b.Save(AlmeVo.Globals.gUserSettingsPath & "PicRecs\" & xNullFunctions.iNull(dr("PicRecID"), 0, True) & ".jpg", System.Drawing.Imaging.ImageFormat.Jpeg)
                    Finally
                        ' These disposals run whether decoding or saving succeeds or throws. A
                        ' throw still reaches the outer Catch, which ends the loop.
                        If b IsNot Nothing Then b.Dispose()
                        If bmp IsNot Nothing Then bmp.Dispose()
                        If objStream IsNot Nothing Then objStream.Dispose()
                    End Try

                    GCwrap.Collect()

                    ' ----- begin adding image object for report ------- 
                    mstrPictures &= "&nbsp;&nbsp;<img src=""file:///" & AlmeVo.Globals.gUserSettingsPath & "PicRecs\" & xNullFunctions.iNull(dr("PicRecID"), 0, True) & ".jpg"" style=""border: 1px solid #777777;"" height=""" & H & """ width=""" & W & """ id=""pic" & _picCount & """>"
                    _picCount += 1
                    ' ------ end adding image object for report ------- 

                    ctrPics += 1
                Next
            Catch ex As Exception
                sCmd = ex.Message
            End Try
        End If
        ' numPics counts only images actually written. It is 0 when bPics is False, when no
        ' records match, or when the first picture fails.
        numPics = ctrPics

        If mstrPictures = "" Then mstrPictures = "&nbsp;"
        Return mstrPictures
    End Function


End Class
