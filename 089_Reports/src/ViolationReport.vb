' Produces an HTML violation report. RunReport first writes the document head and CSS through
' RunHTMLStyleSection, then runs the ViolationsReport stored procedure into mDS using the filters
' captured by the constructor, then calls RunHTMLReport to walk the returned rows. Rows are
' grouped into unit blocks whenever UnitID changes, and each block gets a blue heading and a
' column sub-header. For every violation, LoadActionsNotesAndPictures runs further queries through
' DisplayActions and DisplayPictures and returns the trailing actions cell plus optional notes and
' picture rows. All rows share a fixed 15-column grid set by an invisible sizing row, so each
' row's colspans must add up to 15.
Imports System.Text
Imports Common_Objects.ViewerSettings
Imports CommonClasses
Imports DevExpress.Data
Imports AlmeVo
Imports AlmeVo.DateFunctions
Imports AlmeVo.Enums
Imports SharesCalcs.Shares
Imports SharedObjects
Imports TimeCalcs
Imports CaliberData
Imports Common_Objects
Imports System.Text.RegularExpressions
Imports System.Data.SqlTypes
Imports Integrations
Imports Caliber.Base
Imports BankIntegration.Loans.Banks
Imports Caliber.BankingIntegration.Services.Common
Imports LoggingService

''' <summary>
''' Report object built once per run from the caller's filter choices; query, layout and picture
''' options are fixed at construction and read throughout rendering.
''' </summary>
Public Class ViolationReport
    Inherits ReportBase

    Private _curUnitId As Integer
    Private _refId As Integer
    Private _groupId As Integer
    Private _divisionId As Integer
    Private _statusAllExceptClosed As Boolean
    Private _statusAwaitingPrinting As Boolean
    Private _statusOpen As Boolean
    Private _statusPastDue As Boolean
    Private _statusMonitored As Boolean
    Private _statusByPassed As Boolean
    Private _statusClosed As Boolean
    ''' <summary>
    ''' _dateOption reaches the query only as a yes/no flag for whether DateOptions.All was chosen;
    ''' the start and end dates are sent either way.
    ''' </summary>
    Private _dateOption As DateOptions
    Private _dateStart As Nullable(Of Date)
    Private _dateEnd As Nullable(Of Date)
    Private _inspectorId As Integer
    Private _categoryId As Integer
    Private _itemId As Integer
    Private _dateFromOption As DateFromOptions
    Private _showInactiveClients As Boolean
    Private _showNonBoardOK As Boolean
    ''' <summary>
    ''' _showLatestActionOnly narrows DisplayActions to the newest action per violation, but it has
    ''' no effect when _showLastStatusChangeOrLetter is set, because that branch builds its own TOP
    ''' 1 query.
    ''' </summary>
    Private _showLatestActionOnly As Boolean
    ''' <summary>
    ''' _picCount numbers img ids across the whole report: RunHTMLReport resets it to 0 and
    ''' DisplayPictures adds one per thumbnail written, so ids run pic0, pic1, ... without
    ''' restarting per violation.
    ''' </summary>
    Private _picCount As Integer = 0
    ''' <summary>
    ''' _includePics gates every picture query and file write in DisplayPictures; when it is False
    ''' no thumbnails are produced and no pictures row appears.
    ''' </summary>
    Private _includePics As Boolean = False
    ''' <summary>
    ''' _showRequiredAction adds a one-column Required Action cell and shrinks Item from 3 columns
    ''' to 2, in both the sub-header and each detail row, so the total stays at 15.
    ''' </summary>
    Private _showRequiredAction As Boolean = False
    ''' <summary>
    ''' _showLastStatusChangeOrLetter switches DisplayActions to a query that returns only the
    ''' latest action of type 1 or 2, together with the creating employee's name.
    ''' </summary>
    Private _showLastStatusChangeOrLetter As Boolean = False
    ''' <summary>
    ''' _showLastActionPerson appends the Employee value in parentheses after each action; only the
    ''' status-change query fills that value with a name.
    ''' </summary>
    Private _showLastActionPerson As Boolean = False
    ''' <summary>
    ''' _showUnitNumber decides both the first caption (Unit or Lot) and which column, UnitNumber or
    ''' LotNumber, fills each unit heading.
    ''' </summary>
    Private _showUnitNumber As Boolean = False
    ''' <summary>
    ''' _sortOrder is the last procedure argument and the only one appended without an
    ''' xNullFunctions helper; it defaults to descending when the caller omits it.
    ''' </summary>
    Private _sortOrder As DateSortOption = DateSortOption.Desc

    ''' <summary>
    ''' Copies every filter and display option into fields unchanged; no query runs until RunReport,
    ''' so constructing the object does no database work.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters,
                   ByVal iClientID As Integer,
                   ByVal curUnitId As Integer,
                   ByVal refId As Integer,
                   ByVal groupId As Integer,
                   ByVal divisionId As Integer,
                   ByVal statusAllExceptClosed As Boolean,
                   ByVal statusAwaitingPrinting As Boolean,
                   ByVal statusOpen As Boolean,
                   ByVal statusPastDue As Boolean,
                   ByVal statusMonitored As Boolean,
                   ByVal statusByPassed As Boolean,
                   ByVal statusClosed As Boolean,
                   ByVal dateOption As DateOptions,
                   ByVal dateStart As Nullable(Of Date),
                   ByVal dateEnd As Nullable(Of Date),
                   ByVal inspectorId As Integer,
                   ByVal categoryId As Integer,
                   ByVal itemId As Integer,
                   ByVal dateFromOption As DateFromOptions,
                   ByVal showInactiveClients As Boolean,
                   ByVal showNonBoardOK As Boolean,
                   ByVal showLatestActionOnly As Boolean,
                   ByVal includePics As Boolean,
                   ByVal showRequiredAction As Boolean,
                   ByVal showLastStatusChangeOrLetter As Boolean,
                   ByVal showLastActionPerson As Boolean,
                   ByVal showUnitNumber As Boolean,
                   Optional ByVal sortOrder As DateSortOption = DateSortOption.Desc)

        ' The base class receives the connection and report type; ClientID is a base-class member,
        ' set here so the query in RunReport can read it.
        MyBase.New(_cp, ReportTypes.sbTitle)
        Me.ClientID = iClientID
        Me._curUnitId = curUnitId
        Me._refId = refId
        Me._groupId = groupId
        Me._divisionId = divisionId
        Me._statusAllExceptClosed = statusAllExceptClosed
        Me._statusAwaitingPrinting = statusAwaitingPrinting
        Me._statusOpen = statusOpen
        Me._statusPastDue = statusPastDue
        Me._statusMonitored = statusMonitored
        Me._statusClosed = statusClosed
        Me._statusByPassed = statusByPassed
        Me._dateOption = dateOption
        Me._dateStart = dateStart
        Me._dateEnd = dateEnd
        Me._inspectorId = inspectorId
        Me._categoryId = categoryId
        Me._itemId = itemId
        Me._dateFromOption = dateFromOption
        Me._showInactiveClients = showInactiveClients
        Me._showNonBoardOK = showNonBoardOK
        Me._showLatestActionOnly = showLatestActionOnly
        Me._includePics = includePics
        Me._showRequiredAction = showRequiredAction
        Me._showLastStatusChangeOrLetter = showLastStatusChangeOrLetter
        Me._showLastActionPerson = showLastActionPerson
        Me._showUnitNumber = showUnitNumber
        Me._sortOrder = sortOrder
    End Sub

    ''' <summary>
    ''' Fixed display name, independent of any filter.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "Violation Report"
        End Get
    End Property

    ''' <summary>
    ''' mDS holds the procedure result in a table named Violations; RunReport creates and fills it
    ''' and RunHTMLReport reads it, so RunReport must run first on the same object.
    ''' </summary>
    Private mDS As DataSet

    ''' <summary>
    ''' Entry point: writes the style section, fills mDS, then renders the body. It returns False
    ''' with erMsg set when the style section fails, and False after a message box when the load
    ''' fails. Unexpected exceptions are logged as faults and rethrown, and the Finally block logs
    ''' elapsed milliseconds in every case.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()
        Try
            ' The head and CSS are built before the query, so a failure here stops the run before
            ' any database work.
            If Not RunHTMLStyleSection(erMsg) Then Return False
            Dim bResult As Boolean
            mDS = New DataSet
            Dim tempErMsg As String = String.Empty
            ' EXEC passes arguments by position, so their order must match the procedure's
            ' parameter list exactly. Note that _statusClosed is sent before _statusByPassed, and
            ' _dateOption is reduced to a Boolean meaning all dates. The end date is wrapped in
            ' dNull twice before being written.
            Dim sql As String = "EXEC ViolationsReport " & xNullFunctions.iNull(_curUnitId, 1) & ", " &
                      xNullFunctions.iNull(_groupId, 1) & ", " &
                      xNullFunctions.iNull(ClientID, 1) & ", " &
                      xNullFunctions.iNull(_divisionId, 1) & ", " &
                      xNullFunctions.bNull(_statusAllExceptClosed, 1) & ", " &
                      xNullFunctions.bNull(_statusAwaitingPrinting, 1) & ", " &
                      xNullFunctions.bNull(_statusOpen, 1) & ", " &
                      xNullFunctions.bNull(_statusPastDue, 1) & ", " &
                      xNullFunctions.bNull(_statusMonitored, 1) & ", " &
                      xNullFunctions.bNull(_statusClosed, 1) & ", " &
                      xNullFunctions.bNull(_statusByPassed, 1) & ", " &
                      xNullFunctions.bNull(_dateOption = DateOptions.All, 1) & ", " &
                      xNullFunctions.dNull(_dateStart, 1, False) & ", " &
                      xNullFunctions.dNull(xNullFunctions.dNull(_dateEnd), 1, False) & ", " &
                      xNullFunctions.iNull(_inspectorId, 1) & ", " &
                      xNullFunctions.iNull(_categoryId, 1) & ", " &
                      xNullFunctions.iNull(_itemId, 1) & ", " &
                      xNullFunctions.iNull(_dateFromOption, 1) & ", " &
                      xNullFunctions.iNull(_refId, 1) & ", " &
                      xNullFunctions.bNull(_showInactiveClients, 1) & ", " &
                      xNullFunctions.bNull(_showNonBoardOK, 1) & ", " &
                      _sortOrder
            ' The load counts as successful when SelectFill returns True, or when it returns False
            ' without an error message; only a reported message blocks the report. Example: False
            ' with tempErMsg empty still goes on to rendering.
            bResult = DT.SelectFill(sql, "Violations", mDS, tempErMsg) OrElse tempErMsg = ""
            If Not bResult Then
                MsgBox("An error occurred while loading the violations. The error message was:  " & tempErMsg,
                       MsgBoxStyle.Exclamation, "Error Loading Violations")
                Return False
            End If
            ' Rendering reads the mDS table filled just above.
            If Not RunHTMLReport(erMsg) Then Return False
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Starts the XHTML document, writes the head with the report title and a UTF-8 meta tag, opens
    ''' the body and appends the CSS block. The body opened here is closed at the end of
    ''' RunHTMLReport. Returns False with erMsg set to the exception message if building fails.
    ''' </summary>
    Public Function RunHTMLStyleSection(ByRef erMsg As String) As Boolean
        Dim sHTML As New StringBuilder
        Try
            sHTML.Append("<!DOCTYPE html PUBLIC " & Chr(34) & "-//W3C//DTD XHTML 1.0 Transitional//EN" & Chr(34) & " " & Chr(34) & "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd" & Chr(34) & ">")
            sHTML.Append("<html xmlns=" & Chr(34) & "http://www.w3.org/1999/xhtml" & Chr(34) & ">")
            sHTML.Append("<head><title>" & Me.ReportTitle & "</title>")
            sHTML.AppendLine("<meta charset=" & Chr(34) & "UTF-8" & Chr(34) & ">")
            sHTML.Append("</head><body>")

            ' The style element is written after the body tag; its rules target tables with class
            ' bodyStyle and general p elements.
            sHTML.Append("<style type=""text/css"">")

            'table style
            sHTML.AppendLine("table.bodyStyle {")
            sHTML.Append("background-color: white;")
            sHTML.Append(vbCrLf)
            sHTML.Append("cellpadding:0;cellspacing:0;")
            sHTML.Append("}")
            sHTML.Append(vbCrLf)

            'main header style
            sHTML.Append("table.bodyStyle th {")
            sHTML.Append(vbCrLf)
            sHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
            sHTML.Append("cellpadding:0;cellspacing:0;")
            sHTML.Append("border-style:groove;")
            sHTML.Append(vbCrLf)
            sHTML.Append("border-bottom-width:2px;")
            sHTML.Append(vbCrLf)
            sHTML.Append("border-top-width:0px;")
            sHTML.Append(vbCrLf)
            sHTML.Append("border-right-width:0px;")
            sHTML.Append(vbCrLf)
            sHTML.Append("border-left-width:0px;}")
            sHTML.Append(vbCrLf)

            'detail header style
            sHTML.Append("table.bodyStyle td.header {")
            sHTML.Append(vbCrLf)
            sHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
            sHTML.Append("}")
            sHTML.Append(vbCrLf)

            'subheader
            sHTML.Append("table.bodyStyle td.headerSec {")
            sHTML.Append(vbCrLf)
            sHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
            sHTML.Append("}")
            sHTML.Append(vbCrLf)


            'detail cells style
            sHTML.Append("table.bodyStyle td {")
            sHTML.Append(vbCrLf)
            sHTML.Append("font-family:Arial;font-size:8pt;")
            ' mso-number-format with \@ asks Office applications opening the HTML to treat cell
            ' content as text, so values such as violation numbers are not reformatted as numbers
            ' or dates.
            sHTML.Append("mso-number-format:\@;")
            sHTML.Append(vbCrLf)
            sHTML.Append("}")

            'total style
            sHTML.Append("table.bodyStyle td.total {")
            sHTML.Append(vbCrLf)
            sHTML.Append("font-family:Arial;font-size:8pt;")
            sHTML.Append("cellpadding:0;")
            sHTML.Append("border-style:groove;")
            sHTML.Append(vbCrLf)
            sHTML.Append("border-bottom-width:0px;")
            sHTML.Append(vbCrLf)
            sHTML.Append("border-top-width:1px;")
            sHTML.Append(vbCrLf)
            sHTML.Append("border-right-width:0px;")
            sHTML.Append(vbCrLf)
            sHTML.Append("border-left-width:0px;}")

            'repeat header
            sHTML.Append("@media print {")
            sHTML.Append("thead {display: table-header-group;}")
            sHTML.Append("}")
            'body style
            sHTML.Append(vbCrLf)
            sHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold;}")
            sHTML.Append("p.break { page-break-after: always; }")
            sHTML.Append(vbCrLf)
            sHTML.Append("</style>")
            sHTML.Append(vbCrLf)
            ' The finished head and style markup is handed to the base class through AddHTML.
            Me.AddHTML = sHTML.ToString
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Turns the Violations table into one HTML table and stores it in AddHTML and ReportHTML. Rows
    ''' must arrive grouped by UnitID: a heading block is drawn whenever UnitID differs from the
    ''' previous row, so a unit appearing in two separate runs gets two headings. Inner failures
    ''' close the stream, show a message box and return False; anything that escapes is logged and
    ''' rethrown by the outer handler.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()
        Try
            ' mDS must already contain the Violations table filled by RunReport.
            Dim dt As DataTable = mDS.Tables("Violations")
            Dim UnitID As Integer = 0
            Dim sHeader As String = ""
            Dim bFirstPass As Boolean = True

            'keep track of the number of violations
            Dim count As Integer = 0
            Dim countIfSameViolation As Integer = 0

            'keep track of last unit id
            Dim lastUnitID As Integer = 0

            'keep track of the height of the picture so we can set the height on the row.
            Dim picRowHeight As Integer

            Dim sHTML As New StringBuilder

            'Reset pictures count.  Every page has a unique set of numbers.
            _picCount = 0

            '************************************************************************************************
            'Add rows and columns
            Try
                ' 15 matches the number of width cells in the sizing row below, so the title and
                ' spacer rows span the full table.
                Dim mainColumnSpan As Integer = 15
                If _showRequiredAction Then
                    mainColumnSpan = 15
                End If

                sHTML.AppendLine("<table border=" & Chr(34) & "0" & Chr(34) &
                                 " valign=" & Chr(34) & "top" & Chr(34) &
                                 " align=" & Chr(34) & "left" & Chr(34) _
                                 & " cellspacing=" & Chr(34) & "0" & Chr(34) _
                                 & " cellpadding=" & Chr(34) & "0" & Chr(34) _
                                 & " style=" & Chr(34) & "font-family: Calibri; " &
                                 "font-size: 11pt; color: #000000; width:1050px" & Chr(34) & ">")
                ' Invisible 1px sizing row: its 15 percentages add up to exactly 100 (2.28 + 4.66
                ' + 4.09 + ... + 6.00) and fix the column grid that every later colspan relies on.
                sHTML.AppendLine("   <tr height=" & Chr(34) & "1px" & Chr(34) & ">")
                sHTML.AppendLine("      <td width=" & Chr(34) & "2.28%" & Chr(34) & ">&nbsp;</td>")
                sHTML.AppendLine("      <td width=" & Chr(34) & "4.66%" & Chr(34) & ">&nbsp;</td>")
                sHTML.AppendLine("      <td width=" & Chr(34) & "4.09%" & Chr(34) & ">&nbsp;</td>")
                sHTML.AppendLine("      <td width=" & Chr(34) & "6.00%" & Chr(34) & ">&nbsp;</td>")
                sHTML.AppendLine("      <td width=" & Chr(34) & "6.00%" & Chr(34) & ">&nbsp;</td>")
                sHTML.AppendLine("      <td width=" & Chr(34) & "5.71%" & Chr(34) & ">&nbsp;</td>")
                sHTML.AppendLine("      <td width=" & Chr(34) & "5.61%" & Chr(34) & ">&nbsp;</td>")
                sHTML.AppendLine("      <td width=" & Chr(34) & "4.09%" & Chr(34) & ">&nbsp;</td>")
                sHTML.AppendLine("      <td width=" & Chr(34) & "13.00%" & Chr(34) & ">&nbsp;</td>")
                sHTML.AppendLine("      <td width=" & Chr(34) & "1.00%" & Chr(34) & ">&nbsp;</td>")
                sHTML.AppendLine("      <td width=" & Chr(34) & "16.00%" & Chr(34) & ">&nbsp;</td>")
                sHTML.AppendLine("      <td width=" & Chr(34) & "4.56%" & Chr(34) & ">&nbsp;</td>")
                sHTML.AppendLine("      <td width=" & Chr(34) & "15.00%" & Chr(34) & ">&nbsp;</td>")
                sHTML.AppendLine("      <td width=" & Chr(34) & "6.00%" & Chr(34) & ">&nbsp;</td>")
                sHTML.AppendLine("      <td width=" & Chr(34) & "6.00%" & Chr(34) & ">&nbsp;</td>")
                sHTML.AppendLine("   </tr>")
                sHTML.AppendLine("   <tr>")
                ' Title row spanning all 15 columns.
                sHTML.AppendLine("      <td colspan=" & ChrW(34) & mainColumnSpan.ToString() & ChrW(34) &
                             " align=" & Chr(34) & "center" & Chr(34) &
                             " style=" & Chr(34) & "font-family: Calibri; " &
                             "font-size: 14pt; color: #0000FF;" & Chr(34) & ">")
                sHTML.AppendLine("         Violation Report")
                sHTML.AppendLine("      </td>")
                sHTML.AppendLine("   </tr>")
                sHTML.AppendLine("   <tr>")
                sHTML.AppendLine("      <td colspan=" & ChrW(34) & mainColumnSpan.ToString() & ChrW(34) &
                             " align=" & Chr(34) & "center" & Chr(34) &
                             " style=" & Chr(34) & "font-family: Calibri; " &
                             "font-size: 11pt; color: #000000;" & Chr(34) & ">")
                ' sHeader is still the empty string set above, so this row holds only a line
                ' break.
                sHTML.Append("         " & sHeader)
                sHTML.AppendLine("<br />")
                sHTML.AppendLine("      </td>")
                sHTML.AppendLine("   </tr>")

                ' Column captions are drawn only when at least one row came back, so an empty
                ' result shows just the title.
                If dt.Rows.Count > 0 Then
                    bFirstPass = True

                    'main column headings
                    DrawMainHeaderUnit(_showUnitNumber, sHTML)
                End If

                For Each dr As DataRow In dt.Rows()
                    ' lastUnitID starts at 0, so a first row whose UnitID comes back as 0 draws no
                    ' unit heading or sub-header.
                    UnitID = xNullFunctions.iNull(dr("UnitID"))
                    Dim ViolationID As Integer = xNullFunctions.iNull(dr("ViolationID"))
                    ' count numbers the violations from 1 and drives the alternating background:
                    ' odd counts are white and even ones are #F0F8FF.
                    count = count + 1
                    countIfSameViolation = countIfSameViolation + 1

                    'If UnitID changes, it's a new Problem
                    If UnitID <> lastUnitID Then
                        'draw sub headings if the unit id has changed
                        If bFirstPass Then
                            'Don't add the row when it is the first row.
                            bFirstPass = False
                        Else
                            'add a blank row before the unit heading to separate the units.
                            sHTML.AppendLine("   <tr>")
                            ' The spacer cell spans all 15 columns, giving a full-width blank row
                            ' between unit blocks.
                            sHTML.AppendLine("      <td valign=" & ChrW(34) & "top" & ChrW(34) &
                                         " colspan=" & ChrW(34) & mainColumnSpan.ToString() & ChrW(34) & ">")
                            sHTML.AppendLine("&nbsp;")
                            sHTML.AppendLine("      </td>")
                            sHTML.AppendLine("   </tr>")

                        End If

                        ' Unit heading row; its cell spans 2 + 4 + 3 + 3 + 3 = 15 match the
                        ' captions drawn by DrawMainHeaderUnit.
                        sHTML.AppendLine("   <tr height=" & ChrW(34) & "25px" & ChrW(34) &
                                         " style=" & ChrW(34) & "color: #0000FF; font-weight: bold" & ChrW(34) & ">")
                        sHTML.AppendLine("      <td valign=" & ChrW(34) & "top" & ChrW(34) &
                                         " colspan=" & ChrW(34) & "2" & ChrW(34) & ">")
                        ' The column read follows _showUnitNumber: UnitNumber when it is set,
                        ' otherwise LotNumber, matching the Unit or Lot caption.
                        sHTML.AppendLine("         " & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr(IIf(_showUnitNumber, "UnitNumber", "LotNumber")))))
                        sHTML.AppendLine("      </td>")
                        sHTML.AppendLine("      <td valign=" & ChrW(34) & "top" & ChrW(34) &
                                         " colspan=" & ChrW(34) & "4" & ChrW(34) & ">")
                        ' ViolationAddressFormatter combines the address with UnitNumber before
                        ' the result is HTML-encoded.
                        sHTML.Append("         " & System.Net.WebUtility.HtmlEncode(ViolationAddressFormatter.AppendUnitNumber(xNullFunctions.sNull(dr("Address")), xNullFunctions.sNull(dr("UnitNumber")))))
                        sHTML.AppendLine("      </td>")
                        sHTML.AppendLine("      <td valign=" & ChrW(34) & "top" & ChrW(34) &
                                         " colspan=" & ChrW(34) & "3" & ChrW(34) & ">")
                        sHTML.Append("         " & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("DisplayName"))))
                        sHTML.AppendLine("      </td>")
                        sHTML.AppendLine("      <td valign=" & ChrW(34) & "top" & ChrW(34) &
                                         " colspan=" & ChrW(34) & "3" & ChrW(34) & ">")
                        sHTML.Append("         " & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("GroupName"))))
                        sHTML.AppendLine("      </td>")
                        sHTML.AppendLine("      <td valign=" & ChrW(34) & "top" & ChrW(34) &
                                         " colspan=" & ChrW(34) & "3" & ChrW(34) & ">")
                        sHTML.Append("         " & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("PreferredLanguage"))))
                        sHTML.AppendLine("      </td>")
                        sHTML.AppendLine("   </tr>")
                        ' Each unit block gets its own violation sub-header directly after its
                        ' heading.
                        DrawSubHeaderViolation(sHTML)
                    End If

                    ' Remembering the last UnitID is what lets later rows of the same unit skip
                    ' the heading.
                    lastUnitID = UnitID
                    'Load action, notes, and pictures
                    Dim lbHeader = LoadActionsNotesAndPictures(ViolationID, count, _includePics,
                                                               xNullFunctions.sNull(dr("AllNotes")), picRowHeight)

                    ' Actions, notes and pictures are built before this row is opened because
                    ' their height is needed here. Height is 20px per action record, so three
                    ' actions give a 60px row, and zero actions leave the height unset.
                    If picRowHeight > 0 Then
                        sHTML.Append("   <tr style=" & ChrW(34) & "font-size:9pt; height:" & picRowHeight & "px; color:#8B0000; background-color:")
                    Else
                        sHTML.Append("   <tr style=" & ChrW(34) & "font-size:9pt; color:#8B0000; background-color:")
                    End If

                    ' The stripe colour comes from count; LoadActionsNotesAndPictures receives the
                    ' same count, so its extra rows get the same colour.
                    sHTML.Append(IIf(count Mod 2 = 0, "#F0F8FF", "#FFFFFF"))

                    sHTML.AppendLine(ChrW(34) & " > ")
                    sHTML.AppendLine("      <td valign=" & ChrW(34) & "top" & ChrW(34) & ">")
                    ' Status is shifted by one for Choose: 0 gives O, 1 gives C, 2 gives M. Any
                    ' other value makes Choose return Nothing, which leaves the cell blank.
                    sHTML.AppendLine("         " & Choose((xNullFunctions.iNull(dr("Status")) + 1), "O", "C", "M"))
                    sHTML.AppendLine("      </td>")
                    sHTML.AppendLine("      <td valign=" & ChrW(34) & "top" & ChrW(34) &
                                         " colspan=" & ChrW(34) & "2" & ChrW(34) & ">")
                    sHTML.AppendLine("         " & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("ViolationNumber"))))
                    sHTML.AppendLine("      </td>")
                    sHTML.AppendLine("      <td valign=" & ChrW(34) & "top" & ChrW(34) &
                                         " align=" & ChrW(34) & "center" & ChrW(34) & ">")
                    ' A ViolationDate at or below what dNull returns for Nothing counts as missing
                    ' and is shown blank. IIf evaluates both branches, so the Format call runs
                    ' either way.
                    sHTML.AppendLine("         " & IIf(xNullFunctions.dNull(dr("ViolationDate")) <= xNullFunctions.dNull(Nothing), "",
                                                   Format(xNullFunctions.dNull(dr("ViolationDate")), "M/d/yy")))
                    sHTML.AppendLine("      </td>")
                    sHTML.AppendLine("      <td valign=" & ChrW(34) & "top" & ChrW(34) &
                                         " align=" & ChrW(34) & "center" & ChrW(34) & ">")
                    ' A missing due date shows N/A instead of a blank, using the same comparison.
                    sHTML.AppendLine("         " & IIf(xNullFunctions.dNull(dr("DueDate")) <= xNullFunctions.dNull(Nothing), "N/A",
                                                   Format(xNullFunctions.dNull(dr("DueDate")), "M/d/yy")))
                    sHTML.AppendLine("      </td>")
                    sHTML.AppendLine("      <td valign=" & ChrW(34) & "top" & ChrW(34) &
                                     " colspan=" & ChrW(34) & "3" & ChrW(34) & ">")
                    sHTML.AppendLine("         " & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("CategoryName"))))
                    sHTML.AppendLine("      </td>")
                    ' Item spans 2 columns when the Required Action cell follows and 3 otherwise.
                    ' With the 4-column actions cell, the detail row totals 1 + 2 + 1 + 1 + 3 + 3
                    ' + 4 = 15 either way.
                    sHTML.AppendLine("      <td valign=" & ChrW(34) & "top" & ChrW(34) &
                                         " colspan=" & ChrW(34) & IIf(_showRequiredAction, 2, 3) & ChrW(34) & ">")
                    sHTML.AppendLine("         " & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("ItemName"))))
                    sHTML.AppendLine("      </td>")
                    'Required Action Column

                    If _showRequiredAction Then
                        sHTML.AppendLine("      <td valign=" & ChrW(34) & "top" & ChrW(34) & ">")
                        sHTML.AppendLine("         " & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("RequiredAction"))))
                        sHTML.AppendLine("      </td>")
                    End If

                    ' lbHeader supplies the actions cell and the closing tr of this row, plus any
                    ' notes and picture rows, so it must be appended last.
                    sHTML.Append(lbHeader)

                Next

                ' The body and html elements opened in RunHTMLStyleSection are closed here.
                sHTML.AppendLine("</table>")
                sHTML.Append("</body></html>")

                ' Both properties get the same full markup, and the stream is closed on success as
                ' well as on failure.
                Me.AddHTML = sHTML.ToString
                Me.ReportHTML = sHTML.ToString
                Me.CloseStream()

                Return True
            Catch ex As Exception
                ' Errors inside rendering are shown to the user and turned into a False result
                ' rather than reaching the outer handler.
                Me.CloseStream()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Violation Log Error")
                Return False
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Builds the trailing cells for one violation. It calls DisplayActions, FormatNotes and
    ''' DisplayPictures (with reference type 0), then emits the actions cell that ends the caller's
    ''' open row, followed by optional notes and pictures rows. height is returned as 20px per
    ''' action record.
    ''' </summary>
    Private Function LoadActionsNotesAndPictures(ByVal ViolationID As Integer, ByVal c As Integer, ByVal bPics As Boolean, ByVal allNotes As String, ByRef height As Integer)

        ' rowSpan counts the main row plus one for notes and one for pictures, giving 1 to 3; the
        ' actions cell spans that many rows so it sits beside the extra rows.
        Dim rowSpan As Integer = 1

        'Load actions
        Dim actionsAndNotes As String
        Dim numRows As Integer

        ' numRows receives the number of action records found, including any whose Action text is
        ' empty.
        actionsAndNotes = Me.DisplayActions(ViolationID, numRows)

        'Format Notes
        Dim notes = Me.FormatNotes(allNotes)

        'Pictures
        Dim numPics As Integer

        Dim picsTitle As Decimal = 0

        ' picsTitle receives the tallest thumbnail height, at most 100, which later sets the
        ' pictures row height.
        Dim pictures As String = Me.DisplayPictures(ViolationID, 0, bPics, numPics, picsTitle)

        ' Example: 2 actions give height 40, while zero actions give 0 and the caller then omits
        ' the height style.
        height = numRows * 20

        'Show Notes Row
        If Not String.IsNullOrEmpty(notes) Then
            rowSpan = rowSpan + 1
        End If

        'Show Pictures Row
        If numPics > 0 Then
            rowSpan = rowSpan + 1
        End If

        ' The actions cell spans 4 columns, lying under the Action, Action Date and Fine captions
        ' (2 + 1 + 1), and its closing tr ends the row the caller opened.
        Dim sHTML As New StringBuilder
        'Actions
        sHTML.Append("      <td valign=" & ChrW(34) & "top" & ChrW(34) &
                             " colspan=" & ChrW(34) & "4" & ChrW(34) &
                             " rowspan=" & ChrW(34) & rowSpan & ChrW(34) & ">")
        sHTML.AppendLine()
        sHTML.AppendLine("         " & actionsAndNotes)
        sHTML.AppendLine("      </td>")
        sHTML.AppendLine("   </tr>")

        'offset
        Dim offset As Integer = 8

        'Now draw out notes
        If Not String.IsNullOrEmpty(notes) Then
            ' The notes row reuses c for the same stripe colour as its violation row; offset 8 is
            ' the notes cell width in grid columns when actions fill two or more lines.
            sHTML.Append("   <tr style=" & ChrW(34) & "height: 100%; background-color:")
            sHTML.Append(IIf(c Mod 2 = 0, "#F0F8FF", "#FFFFFF"))
            sHTML.AppendLine(ChrW(34) & " rowspan=" & ChrW(34) & rowSpan & ChrW(34) & ">")
            sHTML.AppendLine("      <td>&nbsp;</td>")
            sHTML.AppendLine("      <td>&nbsp;</td>")
            ' Two blank cells and a right-aligned caption take 3 columns before the content cell,
            ' so 3 + 8 = 11 columns sit beside the 4-column actions cell above.
            sHTML.AppendLine("      <td align=" & Chr(34) & "right" & Chr(34) & " valign=" &
                                 Chr(34) & "top" & Chr(34) & " style=" & Chr(34) &
                                 "font-size:9pt;" & Chr(34) & ">")
            sHTML.AppendLine("         Notes:&nbsp;&nbsp;")
            sHTML.AppendLine("      </td>")
            'If 2 or more rows are used for actions, the notes column stays narrower; otherwise it spans the action columns too.
            sHTML.Append("      <td style=" & Chr(34) & "height: 100%;" & Chr(34) &
                                 " valign=" & ChrW(34) & "top" & ChrW(34) &
                                 " colspan=" & ChrW(34) & IIf(numRows >= 2, offset, offset + 4) & ChrW(34) & ">")
            sHTML.AppendLine()
            ' notes is the table built by FormatNotes and is placed in the cell as markup.
            sHTML.AppendLine("         " & notes)
            sHTML.AppendLine("      </td>")
            sHTML.AppendLine("   </tr>")
        End If

        'now draw out pictures
        If numPics > 0 Then
            sHTML.Append("   <tr style=" & ChrW(34) & "background-color:")
            sHTML.Append(IIf(c Mod 2 = 0, "#F0F8FF", "#FFFFFF"))
            ' A thin separator row; colspan 100 exceeds the grid, so the cell reaches the last
            ' column.
            sHTML.Append(ChrW(34) & ">" &
                         "<td colspan=""100""></td></tr>")
            ' The row height comes from the tallest thumbnail reported by DisplayPictures.
            sHTML.Append("   <tr style=" & ChrW(34) & "height: " & picsTitle & "; background-color:")
            sHTML.Append(IIf(c Mod 2 = 0, "#F0F8FF", "#FFFFFF"))
            sHTML.AppendLine(ChrW(34) & ">")
            sHTML.AppendLine("      <td>&nbsp;</td>")
            sHTML.AppendLine("      <td>&nbsp;</td>")
            sHTML.AppendLine("      <td align=" & Chr(34) & "right" & Chr(34) & " valign=" &
                                 Chr(34) & "top" & Chr(34) & " style=" & Chr(34) &
                                 "font-size:9pt;" & Chr(34) & ">")
            sHTML.AppendLine("         Pictures:&nbsp;&nbsp;")
            sHTML.AppendLine("      </td>")
            ' With three or more action records, the pictures cell spans 8 columns and a 4-column
            ' filler follows (3 + 8 + 4 = 15); otherwise it spans 12 columns (3 + 12 = 15).
            sHTML.Append("      <td valign=" & ChrW(34) & "top" & ChrW(34) &
                                 " colspan=" & ChrW(34) & IIf(numRows >= 3, 8, 8 + 4) & ChrW(34) & ">")
            sHTML.AppendLine()
            sHTML.AppendLine("         " & pictures)
            sHTML.AppendLine("      </td>")
            If numRows >= 3 Then
                sHTML.AppendLine("      <td colspan=""4"">&nbsp;</td>")
            End If
            sHTML.AppendLine("   </tr>")
        End If

        Return sHTML.ToString

    End Function

    ''' <summary>
    ''' Emits the captions for unit headings: Unit or Lot, Address, Owner, Group and Preferred
    ''' Language, spanning 2, 4, 3, 3 and 3 columns, then writes the closing tr. These spans must
    ''' stay in step with the unit heading row in RunHTMLReport.
    ''' </summary>
    Private Sub DrawMainHeaderUnit(ByVal bUnit As Boolean, ByRef HTML As StringBuilder)
        HTML.AppendLine("      <td colspan=" & Chr(34) & "2" & Chr(34) & " style=" & Chr(34) &
                             "border-bottom-style: solid; border-bottom-width: 1px; " &
                             "border-bottom-color: #000000" & Chr(34) & ">")
        HTML.AppendLine("         " & IIf(bUnit, "Unit", "Lot"))
        HTML.AppendLine("      </td>")
        HTML.AppendLine("      <td colspan=" & Chr(34) & "4" & Chr(34) & " style=" & Chr(34) &
                             "border-bottom-style: solid; border-bottom-width: 1px; " &
                             "border-bottom-color: #000000" & Chr(34) & ">")
        HTML.AppendLine("         Address")
        HTML.AppendLine("      </td>")
        HTML.AppendLine("      <td colspan=" & Chr(34) & "3" & Chr(34) & " style=" & Chr(34) &
                             "border-bottom-style: solid; border-bottom-width: 1px; " &
                             "border-bottom-color: #000000" & Chr(34) & ">")
        HTML.Append("         Owner")
        HTML.AppendLine("      </td>")
        HTML.AppendLine("      <td colspan=" & Chr(34) & "3" & Chr(34) & " style=" & Chr(34) &
                             "border-bottom-style: solid; border-bottom-width: 1px; " &
                             "border-bottom-color: #000000" & Chr(34) & ">")
        HTML.AppendLine("         Group")
        HTML.AppendLine("      </td>")
        HTML.AppendLine("      <td colspan=" & Chr(34) & "3" & Chr(34) & " style=" & Chr(34) &
                             "border-bottom-style: solid; border-bottom-width: 1px; " &
                             "border-bottom-color: #000000" & Chr(34) & ">")
        HTML.AppendLine("         Preferred Language")
        HTML.AppendLine("      </td>")
        HTML.AppendLine("   </tr>")
    End Sub

    ''' <summary>
    ''' Emits the per-unit caption row for violation lines. Its spans follow _showRequiredAction in
    ''' the same way the detail rows do: St 1, Viol # 2, Viol Date 1, Due Date 1, Category 3, Item 3
    ''' or 2, Required Action 0 or 1, Action 2, Action Date 1 and Fine 1, totalling 15.
    ''' </summary>
    Private Sub DrawSubHeaderViolation(ByRef HTML As StringBuilder)

        HTML.AppendLine("   <tr style=" & Chr(34) & "font-size:9pt" & Chr(34) & ">")
        HTML.AppendLine("      <td style=" & Chr(34) & "border-bottom-style: solid; border-bottom-width: 1px; " &
                                             "border-bottom-color: #000000" & Chr(34) & ">")
        HTML.AppendLine("         St")
        HTML.AppendLine("      </td>")
        HTML.AppendLine("      <td colspan=" & Chr(34) & "2" & Chr(34) & " style=" & Chr(34) &
                             "border-bottom-style: solid; border-bottom-width: 1px; " &
                             "border-bottom-color: #000000" & Chr(34) & ">")
        HTML.AppendLine("         Viol #")
        HTML.AppendLine("      </td>")
        HTML.AppendLine("      <td align=" & Chr(34) & "center" & Chr(34) & " style=" & Chr(34) &
                             "border-bottom-style: solid; border-bottom-width: 1px; " &
                             "border-bottom-color: #000000" & Chr(34) & ">")
        HTML.AppendLine("         Viol Date")
        HTML.AppendLine("      </td>")
        HTML.AppendLine("      <td align=" & Chr(34) & "center" & Chr(34) & " style=" & Chr(34) &
                             "border-bottom-style: solid; border-bottom-width: 1px; " &
                             "border-bottom-color: #000000" & Chr(34) & ">")
        HTML.AppendLine("         Due Date")
        HTML.AppendLine("      </td>")
        HTML.AppendLine("      <td colspan=" & Chr(34) & "3" & Chr(34) & " style=" & Chr(34) &
                             "border-bottom-style: solid; border-bottom-width: 1px; " &
                             "border-bottom-color: #000000" & Chr(34) & ">")
        HTML.AppendLine("         Category")
        HTML.AppendLine("      </td>")
        ' The Item colspan is written in three pieces so its value can depend on
        ' _showRequiredAction.
        HTML.AppendLine("      <td colspan=" & Chr(34))
        HTML.Append(IIf(_showRequiredAction, 2, 3))
        HTML.AppendLine(Chr(34) & " style=" & Chr(34) & "border-bottom-style: solid; border-bottom-width: 1px; " &
                             "border-bottom-color: #000000" & Chr(34) & ">")
        HTML.AppendLine("         Item")
        HTML.AppendLine("      </td>")

        If _showRequiredAction Then
            HTML.AppendLine("      <td style=" & Chr(34) & "border-bottom-style: solid; border-bottom-width: 1px; " &
                                             "border-bottom-color: #000000" & Chr(34) & " nowrap=" & Chr(34) & "true" & Chr(34) & ">")
            HTML.AppendLine("         Required Action")
            HTML.AppendLine("      </td>")
        End If

        ' Action, Action Date and Fine sit above the 4-column actions cell, whose nested table
        ' splits that space as bullet, text, date and amount.
        HTML.AppendLine("      <td colspan=" & Chr(34) & "2" & Chr(34) & " style=" & Chr(34) &
                             "border-bottom-style: solid; border-bottom-width: 1px; " &
                             "border-bottom-color: #000000" & Chr(34) & ">")
        HTML.AppendLine("         Action")
        HTML.AppendLine("      </td>")

        HTML.AppendLine("      <td align=" & Chr(34) & "center" & Chr(34) & " style=" & Chr(34) &
                             "border-bottom-style: solid; border-bottom-width: 1px; " &
                             "border-bottom-color: #000000" & Chr(34) & " nowrap=" & Chr(34) & "true" & Chr(34) & ">")
        HTML.AppendLine("         Action Date")
        HTML.AppendLine("      </td>")

        HTML.AppendLine("      <td align=" & Chr(34) & "center" & Chr(34) & " style=" & Chr(34) &
                             "border-bottom-style: solid; border-bottom-width: 1px; " &
                             "border-bottom-color: #000000" & Chr(34) & ">")
        HTML.AppendLine("         Fine")
        HTML.AppendLine("      </td>")

        HTML.AppendLine("   </tr>")
    End Sub

    ''' <summary>
    ''' Queries the actions of one violation and renders them as a nested table, one bullet line per
    ''' action with its date and fine amount. rows reports how many records came back, and the
    ''' caller uses it for row height and colspans. A fresh DataSet is used for each call.
    ''' </summary>
    Private Function DisplayActions(ByVal ViolationID As Integer, ByRef rows As Integer) As String

        Dim actionHTML As New StringBuilder("")
        Dim ds As New DataSet
        Dim sError As String = ""

        Dim sql As String = ""
        ' Status-change mode: only the newest action of type 1 or 2, joined to Employees for the
        ' creator's name. The inner join drops any action whose CreatedBy has no employee row.
        If _showLastStatusChangeOrLetter = True Then
            sql = "SELECT TOP 1 va.*, f.Amount, e.FirstName + ' ' + e.LastName AS Employee " &
                  "FROM ViolationActions va " &
                  "INNER JOIN Employees e ON va.CreatedBy = e.EmployeeID " &
                  "LEFT JOIN Fines f ON va.ActionType = 4 AND va.RefType = 1 AND va.RefID = f.FineID " &
                  "WHERE va.IsDeleted = 0 AND va.ViolationID = " &
                  xNullFunctions.iNull(ViolationID, 1) & " AND (va.ActionType = 1 OR va.ActionType = 2) " &
                  "ORDER BY va.ActionDate DESC"
        Else
            ' Otherwise every non-deleted action is listed in date order, or just the newest when
            ' _showLatestActionOnly is set (TOP 1 with DESC). Fines are joined only for ActionType
            ' 4 with RefType 1. Employee is an empty string here, so the person suffix appears as
            ' empty parentheses.
            sql = "SELECT " & IIf(_showLatestActionOnly = True, "TOP 1", "") &
                  " va.*, f.Amount, '' AS Employee " &
                  "FROM ViolationActions va " &
                  "LEFT JOIN Fines f ON va.ActionType = 4 AND va.RefType = 1 AND va.RefID = f.FineID " &
                  "WHERE va.IsDeleted = 0 AND va.ViolationID = " &
                  xNullFunctions.iNull(ViolationID, 1) &
                  " ORDER BY va.ActionDate" & IIf(_showLatestActionOnly = True, " DESC", "")
        End If

        DT.SelectFill(sql, "VA", ds, sError)

        ' The inner table is opened only when records exist, and it is closed under the same test
        ' below.
        If ds.Tables("VA").Rows.Count > 0 Then
            actionHTML.Append("<table border=" & Chr(34) & "0" & Chr(34) &
                          " width=" & Chr(34) & "100%" & Chr(34) &
                          " cellpadding=" & Chr(34) & "0" & Chr(34) &
                          " cellspacing=" & Chr(34) & "0" & Chr(34) &
                          " style=" & Chr(34) & "color:#8B0000; font-size:9pt;" & Chr(34) & ">")
            actionHTML.Append(vbCrLf)
        End If

        ' rows counts all records, including those skipped below for empty Action text, so the row
        ' height can exceed the number of visible lines.
        rows = ds.Tables("VA").Rows.Count
        For Each dr As DataRow In ds.Tables("VA").Rows
            If xNullFunctions.sNull(dr("Action")) <> "" Then
                actionHTML.AppendLine("   <tr>")
                actionHTML.AppendLine("      <td valign=" & Chr(34) & "top" & Chr(34) & " align=" & ChrW(34) & "center" & ChrW(34) & " width=" & ChrW(34) & "10px" & ChrW(34) & ">&bull;&nbsp;</td>")
                actionHTML.AppendLine("      <td valign=" & Chr(34) & "top" & Chr(34) & " width=" & ChrW(34) & "63.05%" & ChrW(34) & ">")
                actionHTML.AppendLine("         " & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Action"))) & IIf(_showLastActionPerson, " (" & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Employee"))) & ")", ""))
                actionHTML.AppendLine("      </td>")
                actionHTML.AppendLine("      <td valign=" & Chr(34) & "top" & Chr(34) & " width=" & ChrW(34) & "17%" & ChrW(34) & " align=" & ChrW(34) & "right" & ChrW(34) & ">")
                ' Dates at or below dNull(Nothing) are shown as a non-breaking space.
                actionHTML.AppendLine("         " & IIf(xNullFunctions.dNull(dr("ActionDate")) <= xNullFunctions.dNull(Nothing), "&nbsp;",
                                               Format(xNullFunctions.dNull(dr("ActionDate")), "M/d/yy")))
                actionHTML.AppendLine("      </td>")
                actionHTML.AppendLine("      <td valign=" & Chr(34) & "top" & Chr(34) & " width=" & ChrW(34) & "19%" & ChrW(34) & " align=" & ChrW(34) & "right" & ChrW(34) & ">")
                ' A zero Amount, including actions with no joined fine, shows blank; otherwise
                ' FormatCurrency applies the current culture's currency format.
                actionHTML.AppendLine("         " & IIf(xNullFunctions.decNull(dr("Amount")) = 0, "&nbsp;",
                                                                    FormatCurrency(xNullFunctions.decNull(dr("Amount")))))
                actionHTML.AppendLine("      </td>")
                actionHTML.AppendLine("   </tr>")
            End If
        Next
        If ds.Tables("VA").Rows.Count > 0 Then
            actionHTML.Append("</table>")
        End If
        actionHTML.Append(vbCrLf)

        If actionHTML.ToString() = "" Then
            Return "&nbsp;"
        Else
            Return actionHTML.ToString
        End If
    End Function

    ''' <summary>
    ''' Wraps the note text in a one-cell table. Null or empty input returns String.Empty, which the
    ''' caller uses to skip the notes row and leave rowSpan unchanged.
    ''' </summary>
    Private Function FormatNotes(ByVal allNotes As String) As String

        If String.IsNullOrEmpty(allNotes) Then
            Return String.Empty
        End If

        Dim notes As New StringBuilder("")

        notes.AppendLine("<table border=" & Chr(34) & "0" & Chr(34) &
                         " width=" & Chr(34) & "100%" & Chr(34) &
                         " cellspacing=" & Chr(34) & "0" & Chr(34) &
                         " style=" & Chr(34) & "color:#000000; font-size:9pt;" & Chr(34) & ">")

        notes.AppendLine("   <tr>")
        notes.AppendLine("      <td valign=" &
                         Chr(34) & "top" & Chr(34) _
                         & " style=" & Chr(34) & "font-size:9pt;" & Chr(34) & ">")
        notes.AppendLine(allNotes)
        notes.AppendLine("      </td>")
        notes.AppendLine("   </tr>")

        notes.AppendLine("</table>")


        Return notes.ToString

    End Function

    ''' <summary>
    ''' When bPics is True, loads the non-deleted picture records (PicRecType 0) for the given
    ''' reference type and id in creation order and downloads each BLOB. For each one it writes a
    ''' thumbnail, whose longer side is 100, into PicRecs under gUserSettingsPath and appends an img
    ''' tag pointing at that file. numPics receives the number of thumbnails written and picsHeight
    ''' the tallest height. Returns a non-breaking space when nothing was added.
    ''' </summary>
    Private Function DisplayPictures(ByVal ProblemID As Integer, ByVal [Type] As Integer,
                                      ByVal bPics As Boolean, ByRef numPics As Integer, ByRef picsHeight As Decimal) As String


        Dim pics As New StringBuilder("")

        Dim sError As String = ""

        Dim numberOfPictures As Integer = 0


        Dim sSQL As String = ""


        If bPics Then

            ' iMaxHeight caps the longer side of every thumbnail.
            Const iMaxHeight As Decimal = 100

            Dim ds As New DataSet
            Try
                sSQL = "SELECT PicRecID, PicRecType, RefType, RefID, [FileName], Author, [Version] " &
                       "FROM PicsAndRecs " &
                       "WHERE IsDeleted = 0 AND PicRecType = 0 AND RefType = " & [Type] &
                       " AND RefID = " & xNullFunctions.iNull(ProblemID, 1) &
                       " ORDER BY DateCreated"

                DT.SelectFill(sSQL, "Pics", ds, sError)

                For Each dr As DataRow In ds.Tables("Pics").Rows
                    Dim bytBLOB As Byte() = Nothing
                    Dim stmBLOBData As New System.IO.MemoryStream
                    Dim imgPic As Bitmap = Nothing
                    ' A record that yields no BLOB leaves bytBLOB as Nothing and is skipped
                    ' without changing the counts.
                    DT.DownloadObject(bytBLOB, "PicsandRecs", "PicRecID", "PicRecBLOB", xNullFunctions.iNull(dr("PicRecID")), sError)


                    If Not bytBLOB Is Nothing Then

                        stmBLOBData.Write(bytBLOB, 0, bytBLOB.Length)

                        imgPic = New Bitmap(stmBLOBData)
                        GCwrap.Collect()

                        Dim width As Decimal
                        Dim height As Decimal

                        ' Scaling keeps the aspect ratio. Example: 400x300 gives width 100 and
                        ' height 75; 300x400 gives width 75 and height 100; a square image falls
                        ' into the Else branch and gives 100x100.
                        If imgPic.Height > imgPic.Width Then
                            width = CType((((imgPic.Width) / (imgPic.Height)) * iMaxHeight), Decimal)
                            height = iMaxHeight
                        Else
                            height = CType((((imgPic.Height) / (imgPic.Width)) * iMaxHeight), Decimal)
                            width = iMaxHeight
                        End If

                        ' picsHeight only grows, so it ends as the tallest thumbnail of this
                        ' violation; it starts from the value the caller passed in.
                        If picsHeight < height Then
                            picsHeight = height
                        End If

                        ' The folder is created on demand; the path is built by plain
                        ' concatenation, so gUserSettingsPath needs a trailing separator.
                        If Not System.IO.Directory.Exists(gUserSettingsPath & "PicRecs") Then
                            System.IO.Directory.CreateDirectory(gUserSettingsPath & "PicRecs")
                        End If


                        Using myBitmap As Bitmap = New Bitmap(imgPic)
                            Dim ia As System.Drawing.Image.GetThumbnailImageAbort
                            ' GetThumbnailImage requires an abort delegate; ThumbnailCallback
                            ' returns False, so it never asks to stop.
                            ia = New System.Drawing.Image.GetThumbnailImageAbort(AddressOf Me.ThumbnailCallback)
                            Using thumb As System.Drawing.Image = myBitmap.GetThumbnailImage(Convert.ToInt32(width), Convert.ToInt32(height), ia, System.IntPtr.Zero)
                                ' The file is named after PicRecID, so a later run writes to the
                                ' same file for the same picture.
                                thumb.Save(gUserSettingsPath & "PicRecs\" & xNullFunctions.iNull(dr("PicRecID")) & ".jpg", System.Drawing.Imaging.ImageFormat.Jpeg)
                            End Using
                        End Using
                        imgPic.Dispose()
                        imgPic = Nothing
                        stmBLOBData.Close()
                        stmBLOBData.Dispose()
                        stmBLOBData = Nothing
                        GCwrap.Collect()

                        ' The img tag uses a file URI with backslashes turned into forward
                        ' slashes, so the browser loads the thumbnail from the local folder just
                        ' written.
                        pics.Append("&nbsp;&nbsp;<img src=" & Chr(34) & "file:///")
                        pics.Append(gUserSettingsPath.Replace("\", "/"))

                        pics.Append("PicRecs/")
                        pics.Append(xNullFunctions.iNull(dr("PicRecID")))
                        ' The width and height attributes repeat the computed size, and the id
                        ' uses _picCount so ids stay unique within the report.
                        pics.Append(".jpg" & Chr(34) & " style=" & Chr(34) & "border: 1px solid #777777;" & Chr(34) & " height=" & Chr(34) & height.ToString() & Chr(34) & " width=" & Chr(34) & width.ToString() & Chr(34) & " id=" & Chr(34) & "pic" & _picCount.ToString & Chr(34) & ">")

                        _picCount += 1

                        numberOfPictures += 1

                    End If

                Next


            Catch ex As Exception

                ' Any failure ends the loop; thumbnails already added stay in the output, and
                ' numPics counts only those.
                sError = ex.Message
                MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)

            End Try

        End If

        numPics = numberOfPictures

        Dim final As String = pics.ToString

        If final = "" Then
            Return "&nbsp;"
        Else
            Return final
        End If

    End Function

    ''' <summary>
    ''' Abort callback for GetThumbnailImage; returning False means thumbnail creation is never
    ''' cancelled.
    ''' </summary>
    Public Function ThumbnailCallback() As Boolean
        Return False
    End Function


End Class
