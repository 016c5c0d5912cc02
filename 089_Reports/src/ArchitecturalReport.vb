' Produces the architectural-request report as one HTML string. RunReport writes the page head and
' style block through RunHTMLStyleSection, turns the chosen statuses and request types into
' one-column tables, and passes them with nine scalar parameters to the stored procedure
' [LoadArchitecturalItemsReport], keeping the result in mDS. RunHTMLReport then walks
' mDS.Tables(0), opening a unit or lot block each time UnitID changes and writing one row per
' request. LoadActionsNotesAndPictures closes each request row and adds notes and pictures rows,
' fed by DisplayActions, DisplayNotes and DisplayPictures, which look up data for that one
' request. mDS must be filled before RunHTMLReport reads it.
Imports CommonClasses
Imports CaliberData
Imports AlmeVo
Imports System.IO
Imports DevExpress.Utils
Imports System.Drawing.Imaging

''' <summary>
''' Each instance holds the filters fixed by its constructor, the DataSet from its own query, and a
''' running picture counter used for image ids.
''' </summary>
Public Class ArchitecturalReport
    Inherits ReportBase


    Dim _iClientID As Int32
    Dim _userID As Int32
    Dim _primaryStatuses As List(Of Int32)
    Dim _requestTypes As List(Of Int32)
    Dim _showCalUserEntries As Boolean
    Dim _showHomeOwnerEntries As Boolean
    ''' <summary>
    ''' Not sent with the main query; DisplayNotes places it in the EXEC text it builds for each
    ''' request's notes.
    ''' </summary>
    Dim _showNonBoardMemberOkNotes As Boolean
    ''' <summary>
    ''' Printed in the report title after HTML encoding.
    ''' </summary>
    Dim _clientName As String
    Private ReadOnly _dateOption As Common_Objects.ViewerSettings.DateOptions
    Private ReadOnly _startDate As Date?
    Private ReadOnly _endDate As Date?
    Private ReadOnly _dateFromOptions As Common_Objects.ViewerSettings.DateFromOptions
    Private ReadOnly _sortOrder As Common_Objects.ViewerSettings.DateSortOption = Common_Objects.ViewerSettings.DateSortOption.Asc
    ''' <summary>
    ''' Replaced by a new DataSet on each RunReport call and read by RunHTMLReport; if RunHTMLReport
    ''' runs while this is still Nothing, the NullReferenceException is caught by its inner handler,
    ''' which returns False with the message in erMsg.
    ''' </summary>
    Private mDS As DataSet

    ''' <summary>
    ''' Fixed display name for this report type.
    ''' </summary>
    Public ReadOnly Overrides Property ReportName As String
        Get
            Return "Architectural Report"
        End Get
    End Property

    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Int32, ByVal userID As Int32, ByVal primaryStatuses As List(Of Int32), ByVal requestTypes As List(Of Int32), ByVal showCalUserEntries As Boolean, ByVal showHomeOwnerEntries As Boolean, ByVal showNonBoardMemberOkNotes As Boolean, ByVal clientName As String, ByVal dateOption As Common_Objects.ViewerSettings.DateOptions, ByVal startDate As Nullable(Of DateTime), ByVal endDate As Nullable(Of DateTime), ByVal dateFromOptions As Common_Objects.ViewerSettings.DateFromOptions, Optional ByVal sortOrder As Common_Objects.ViewerSettings.DateSortOption = Nothing)
        MyBase.New(_cp, Enums.ReportTypes.Architectural)
        ClientID = iClientID
        _userID = userID
        _primaryStatuses = primaryStatuses
        _requestTypes = requestTypes
        _showCalUserEntries = showCalUserEntries
        _showHomeOwnerEntries = showHomeOwnerEntries
        _showNonBoardMemberOkNotes = showNonBoardMemberOkNotes
        _clientName = clientName
        _dateOption = dateOption
        _startDate = startDate
        _endDate = endDate
        _dateFromOptions = dateFromOptions
        _sortOrder = sortOrder
    End Sub

    ''' <summary>
    ''' Runs three steps in order: style section, stored-procedure query into mDS, then HTML body. A
    ''' False step ends the run with False; an exception is logged as a fault and rethrown with
    ''' Throw, which keeps its stack trace, and the Finally block logs the elapsed time on every
    ''' exit, including the early returns.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            ' A failure here stops the run before any database work, with erMsg already set by
            ' RunHTMLStyleSection.
            If RunHTMLStyleSection(erMsg) = False Then
                Return False
            End If

            ' A new DataSet per run keeps tables from an earlier run out of this one.
            mDS = New DataSet

            Dim sSQL As String = String.Empty
            Dim sExceptionMessage As String = String.Empty
            ' Keys are written as parameter names, "@" prefix included.
            Dim dataTablesDictionary As New Dictionary(Of String, DataTable)
            Dim dataIntListDictionary As New Dictionary(Of String, DataTable)

            ' Each table has the single Int32 column "ID" and one row per selected value, so
            ' choosing statuses 2 and 5 gives a two-row table.
            Dim dtPrimaryStatuses As New DataTable("PrimaryStatuses")
            dtPrimaryStatuses.Columns.Add("ID", GetType(Int32))

            Dim dtRequestTypes As New DataTable("RequestTypes")
            dtRequestTypes.Columns.Add("ID", GetType(Int32))

            For Each Status In _primaryStatuses
                dtPrimaryStatuses.Rows.Add(Status)
            Next

            For Each RequestType In _requestTypes
                dtRequestTypes.Rows.Add(RequestType)
            Next

            dataTablesDictionary.Add("@PrimaryStatuses", dtPrimaryStatuses)
            dataTablesDictionary.Add("@RequestTypes", dtRequestTypes)

            ' VB array bounds are inclusive, so Params(8) holds nine slots, indexes 0 through 8,
            ' and each is filled below.
            Dim Params(8) As System.Data.OleDb.OleDbParameter

            Params(0) = AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0)
            Params(1) = AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, _userID, "@UserID", ParameterDirection.Input, 0)
            Params(2) = AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Boolean, _showCalUserEntries, "@ShowCalUserEntries", ParameterDirection.Input, 0)
            Params(3) = AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Boolean, _showHomeOwnerEntries, "@ShowHomeownerEntries", ParameterDirection.Input, 0)
            ' @TakeAllDates is built from the comparison with DateOptions.All, so only that option
            ' sets it apart from the rest.
            Params(4) = AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Boolean, AlmeVo.xNullFunctions.bNull(_dateOption = Common_Objects.ViewerSettings.DateOptions.All, 1, True), "@TakeAllDates", ParameterDirection.Input, 0)
            Params(5) = AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Date, _startDate, "@StartDate", ParameterDirection.Input, 0)
            Params(6) = AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Date, _endDate, "@EndDate", ParameterDirection.Input, 0)
            ' Any date-from option other than CreatedDate produces the same comparison result
            ' here.
            Params(7) = AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Boolean, AlmeVo.xNullFunctions.bNull(_dateFromOptions = Common_Objects.ViewerSettings.DateFromOptions.CreatedDate, 1, True), "@DateFromOption", ParameterDirection.Input, 0)
            ' Only Desc makes this comparison True; Asc and any other sort value are sent alike.
            Params(8) = AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Boolean, AlmeVo.xNullFunctions.bNull(_sortOrder = Common_Objects.ViewerSettings.DateSortOption.Desc, 1, True), "@Sort", ParameterDirection.Input, 0)

            ' On a False result a message box appears only if sExceptionMessage is non-empty, and
            ' the method returns False without writing erMsg.
            If DT.ExecuteSPFillWithTableInputs(dataTablesDictionary, Params, "[LoadArchitecturalItemsReport]", mDS, sExceptionMessage) = False Then
                If sExceptionMessage <> "" Then
                    MsgBox("An error occurred while loading maintenance problems.  The error message was:  " & sExceptionMessage, MsgBoxStyle.Exclamation, "Error Loading Maintenance Problems")
                End If
                Return False
            End If

            ' Builds the body from mDS; its False result, with its erMsg, becomes this method's
            ' result.
            If RunHTMLReport(erMsg) = False Then
                Return False
            End If

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Writes the doctype, the html and head elements with ReportTitle, the opening body tag, and a
    ''' CSS block for table.bodyStyle cells and print layout, then stores the markup in AddHTML.
    ''' Only an exception makes it return False, with its message in erMsg.
    ''' </summary>
    Public Function RunHTMLStyleSection(ByRef erMsg As String) As Boolean

        Dim sb As New System.Text.StringBuilder
        Try
            sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")

            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sb.Append("<head><title>")
            sb.Append(ReportTitle)
            sb.Append("</title>")
            sb.Append("</head><body>")
            ' The style element is emitted after the opening body tag, inside the body.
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
            sb.Append("table.bodyStyle td.headerSec {")
            sb.Append(vbNewLine)
            sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
            sb.Append("}")
            sb.Append(vbNewLine)
            sb.Append("table.bodyStyle td {")
            sb.Append(vbNewLine)
            sb.Append("font-family:Arial;font-size:8pt;")
            ' The mso-number-format value marks each cell as text for spreadsheet software that
            ' reads this property.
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
            ' In print, any thead repeats at the top of each page.
            sb.Append("@media print {")
            sb.Append("thead {display: table-header-group;}")
            sb.Append("}")
            sb.Append(vbNewLine)
            sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold;}")
            ' An element with class "break" forces a page break after itself when printed.
            sb.Append("p.break { page-break-after: always; }")
            sb.Append(vbNewLine)
            sb.Append("</style>")
            sb.Append(vbNewLine)
            AddHTML = sb.ToString

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' The outer Try logs and rethrows; the inner Try turns a rendering failure into erMsg and
    ''' False. CloseStream runs on both the success and the error path, and the same markup is
    ''' stored in AddHTML and ReportHTML.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Dim sb As New System.Text.StringBuilder
            Try
                Dim bIsLenderLoan As Boolean = True
                ' Counts request rows across the whole report; it drives the row shading and is
                ' passed on so notes and pictures rows match their request's shade.
                Dim ivioCount As Int32 = 0
                Dim ivioThisClientCount As Int32 = 0
                Dim iProblemID As Int32 = 0
                Dim iLoanProblemID As Int32 = 0
                ' UnitID of the previous row; starting at 0 means a first row whose UnitID comes
                ' out as 0 opens no unit header.
                Dim iBCID As Int32 = 0
                Dim iThisClientID As Int32 = 0

                sb.AppendLine("<table border=""0"" valign=""top"" align=""left"" cellspacing=""0"" cellpadding=""0"" style=""font-family: Calibri; font-size: 11pt; color: #000000; width:1050px"">")
                ' A 1px spacer row fixes the 13 column widths:
                ' 24+49+43+77+72+60+59+43+200+80+241+51+51 sums to the 1050px table width.
                sb.AppendLine("   <tr height=""1px"">")
                sb.AppendLine("      <td width=""24px"">&nbsp;</td>")
                sb.AppendLine("      <td width=""49px"">&nbsp;</td>")
                sb.AppendLine("      <td width=""43px"">&nbsp;</td>")
                sb.AppendLine("      <td width=""77px"">&nbsp;</td>")
                sb.AppendLine("      <td width=""72px"">&nbsp;</td>")
                sb.AppendLine("      <td width=""60px"">&nbsp;</td>")
                sb.AppendLine("      <td width=""59px"">&nbsp;</td>")
                sb.AppendLine("      <td width=""43px"">&nbsp;</td>")
                sb.AppendLine("      <td width=""200px"">&nbsp;</td>")
                sb.AppendLine("      <td width=""80px"">&nbsp;</td>")
                sb.AppendLine("      <td width=""241px"">&nbsp;</td>")
                sb.AppendLine("      <td width=""51px"">&nbsp;</td>")
                sb.AppendLine("      <td width=""51px"">&nbsp;</td>")
                sb.AppendLine("   </tr>")
                sb.AppendLine("   <tr>")
                sb.AppendLine("      <td colspan=""13"" align=""center"" style=""font-family: Calibri; font-size: 14pt; color: #0000FF;"">")
                ' The client name is HTML-encoded so characters such as "&" or "<" print as text.
                sb.AppendLine("         Architectural Report - " & HtmlText(_clientName))
                sb.AppendLine("      </td>")
                sb.AppendLine("   </tr>")
                sb.AppendLine("   <tr>")
                sb.AppendLine("      <td colspan=""13"" align=""center"" style=""font-family: Calibri; font-size: 11pt; color: #000000;"">")
                sb.AppendLine("      <br />")
                sb.AppendLine("      </td>")
                sb.AppendLine("   </tr>")

                ' Lets the blank separator row appear between unit blocks but not before the
                ' first.
                Dim bFirstLot As Boolean = True

                ' The column header is written once, above all blocks; the same flag picks the
                ' column read at each unit header.
                sb.Append(DrawMainHeaderUnit(bShowUnitNumber))

                ' Grouping compares each row's UnitID with the previous row only, so the query's
                ' row order decides the blocks: rows of one unit that are not adjacent produce a
                ' second block with its own header.
                For Each row As DataRow In mDS.Tables(0).Rows
                    iThisClientID = iNull(row.Item("UnitID"), 0, True)
                    iLoanProblemID = iNull(row.Item("ArchitecturalID"), 0, True)
                    ivioCount += 1
                    ivioThisClientCount += 1
                    If iThisClientID <> iBCID Then
                        If bFirstLot = True Then
                            bFirstLot = False
                        Else
                            sb.AppendLine("   <tr>")
                            sb.AppendLine("      <td valign=""top"" colspan=""13"">")
                            sb.AppendLine("         &nbsp;")
                            sb.AppendLine("      </td>")
                            sb.AppendLine("   </tr>")
                        End If
                        ' Unit header cells span 2+4+3+4 = 13 columns, matching
                        ' DrawMainHeaderUnit.
                        sb.AppendLine("   <tr height=""25px"" style=""color: #0000FF; font-weight: bold"">")
                        sb.AppendLine("      <td valign=""top"" colspan=""2"">")
                        ' Only the chosen column, UnitNumber or LotNumber, is read, so only that
                        ' one must exist in the result; a missing column throws and ends the
                        ' report through the inner Catch.
                        sb.AppendLine("         " & HtmlText(sNull(row.Item(IIf(bShowUnitNumber, "UnitNumber", "LotNumber")), 0, True)))
                        sb.AppendLine("      </td>")
                        sb.AppendLine("      <td valign=""top"" colspan=""4"">")
                        sb.AppendLine("         " & HtmlText(sNull(row.Item("Address"), 0, True)))
                        sb.AppendLine("      </td>")
                        sb.AppendLine("      <td valign=""top"" colspan=""3"">")
                        sb.AppendLine("         " & HtmlText(sNull(row.Item("DisplayName"), 0, True)))
                        sb.AppendLine("      </td>")
                        sb.AppendLine("      <td valign=""top"" colspan=""4"">")
                        sb.AppendLine("         " & HtmlText(sNull(row.Item("GroupName"), 0, True)))
                        sb.AppendLine("      </td>")
                        sb.AppendLine("   </tr>")

                        ' The request column header repeats under every unit header.
                        sb.Append(DrawSubHeaderArchitectural())
                    End If

                    iBCID = iThisClientID
                    ' Shading alternates on the report-wide count, not per unit: request 1 is
                    ' white (#FFFFFF), request 2 light blue (#F0F8FF), and the pattern carries
                    ' across unit blocks. This row's cells span 2+2+1+2+2 = 9 columns;
                    ' LoadActionsNotesAndPictures adds the last 4.
                    sb.AppendLine("   <tr style=""height: 16px; font-size:9pt; color:#8B0000; background-color:" & IIf(ivioCount Mod 2 = 0, "#F0F8FF", "#FFFFFF") & """ > ")
                    sb.AppendLine("      <td valign=""top"" colspan=""2"">")
                    sb.AppendLine("         " & HtmlText(sNull(row.Item("ApplicationNumber"), 0, True)))
                    sb.AppendLine("      </td>")
                    sb.AppendLine("      <td valign=""top"" colspan=""2"">")
                    sb.AppendLine("         " & HtmlText(sNull(row.Item("StatusText"), 0, True)))
                    sb.AppendLine("      </td>")
                    sb.AppendLine("      <td valign=""top"" align=""center"">")
                    ' A start date at or below the value dNull gives for Nothing prints as an
                    ' empty cell.
                    sb.AppendLine("         " & IIf(dNull(row.Item("ProcessStartDate"), 0, True) <= dNull(Nothing, 0, True), "", Format(dNull(row.Item("ProcessStartDate"), 0, True), "M/d/yy")))
                    sb.AppendLine("      </td>")
                    sb.AppendLine("      <td valign=""top"" align=""center"" colspan=""2"">")
                    ' Same test as the start date, but a missing next action date prints "N/A".
                    sb.AppendLine("         " & IIf(dNull(row.Item("NextActionDate"), 0, True) <= dNull(Nothing, 0, True), "N/A", Format(dNull(row.Item("NextActionDate"), 0, True), "M/d/yy")))
                    sb.AppendLine("      </td>")
                    sb.AppendLine("      <td valign=""top"" colspan=""2"">")
                    sb.AppendLine("         " & HtmlText(sNull(row.Item("RequestType"), 0, True)))
                    sb.AppendLine("      </td>")
                    ' bPics is False here, so DisplayPictures returns "&nbsp;" with a count of 0
                    ' and no pictures row is written.
                    sb.Append(LoadActionsNotesAndPictures(iLoanProblemID, ivioCount, False))
                Next
                ' The table closes after the loop, so an empty result still yields the title rows
                ' and column header.
                sb.AppendLine("</table>")
                AddHTML = sb.ToString
                ReportHTML = sb.ToString
            Catch ex As Exception
                erMsg = ex.Message
                ' CloseStream runs here too, since the Return skips the call after the Try.
                CloseStream()
                Return False
            End Try
            CloseStream()
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Encodes text with WebUtility.HtmlEncode, so "A &amp; B" becomes "A &amp;amp; B"; database
    ''' text written into the report passes through it.
    ''' </summary>
    Private Shared Function HtmlText(ByVal value As String) As String
        Return System.Net.WebUtility.HtmlEncode(value)
    End Function

    ''' <summary>
    ''' Writes the top column header; its spans 2, 4, 3 and 4 total the table's 13 columns, and
    ''' bUnit picks the "Unit" or "Lot" label.
    ''' </summary>
    Private Function DrawMainHeaderUnit(ByVal bUnit As Boolean) As String

        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("   <tr>")
        sb.AppendLine("      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        sb.AppendLine("         " & IIf(bUnit, "Unit", "Lot"))
        sb.AppendLine("      </td>")
        sb.AppendLine("      <td colspan=""4"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        sb.AppendLine("         Address")
        sb.AppendLine("      </td>")
        sb.AppendLine("      <td colspan=""3"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        sb.AppendLine("         Owner")
        sb.AppendLine("      </td>")
        sb.AppendLine("      <td colspan=""4"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        sb.AppendLine("         Group")
        sb.AppendLine("      </td>")
        sb.AppendLine("   </tr>")
        Return sb.ToString

    End Function

    ''' <summary>
    ''' Column header for request rows: spans 2+2+1+2+2+3+1 = 13, where the three-column Action
    ''' heading and the blank last cell sit over the four-column actions cell of each request row.
    ''' </summary>
    Private Function DrawSubHeaderArchitectural() As String
        Dim sb As New System.Text.StringBuilder

        'Sub Header
        sb.AppendLine("   <tr style=""font-size:9pt"">")
        sb.AppendLine("      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        sb.AppendLine("         Request #")
        sb.AppendLine("      </td>")
        sb.AppendLine("      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        sb.AppendLine("         Status")
        sb.AppendLine("      </td>")
        sb.AppendLine("      <td align=""center"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        sb.AppendLine("         Start Date")
        sb.AppendLine("      </td>")
        sb.AppendLine("      <td align=""center"" colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        sb.AppendLine("         Next Action Date")
        sb.AppendLine("      </td>")
        sb.AppendLine("      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        sb.AppendLine("         Request Type")
        sb.AppendLine("      </td>")
        sb.AppendLine("      <td colspan=""3"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        sb.AppendLine("         Action")
        sb.AppendLine("      </td>")
        sb.AppendLine("      <td align=""center"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
        sb.AppendLine("         &nbsp;")
        sb.AppendLine("      </td>")
        sb.AppendLine("   </tr>")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Loads the steps of one request through [LoadArchitecturalStepActions] into table "AA" and
    ''' returns them as a nested table, one bulleted line with its date per step. rows receives the
    ''' number of returned rows; on a failed call it is left unchanged and "&amp;nbsp;" is returned
    ''' after a message box shows the text left in sSQL.
    ''' </summary>
    Private Function DisplayActions(ByVal ArchitecturalID As Int32, ByRef rows As Int32) As String
        Dim sRetVal As String = ""

        Dim ds As New DataSet
        Dim sSQL As String = ""
        ' A one-element parameter array; the ArrayList round trip ends as an OleDbParameter array.
        Dim params As System.Data.OleDb.OleDbParameter() = New ArrayList(New System.Data.OleDb.OleDbParameter() _
            {AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, ArchitecturalID, "@ArchitecturalID", ParameterDirection.Input, 0)} _
        ).ToArray(GetType(System.Data.OleDb.OleDbParameter))

        If Not DT.ExecuteSPFill("[LoadArchitecturalStepActions]", params, "AA", ds, sSQL) Then
            MsgBox(sSQL, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return "&nbsp;"
        End If

        ' The inner table opens only when rows exist, and "&nbsp;" replaces an empty result so the
        ' cell is never blank.
        If ds.Tables("AA").Rows.Count > 0 Then
            sRetVal += "<table border=""0"" width=""100%"" cellpadding=""0"" cellspacing=""0"" style=""color:#8B0000; font-size:9pt;"">" & vbCrLf
        End If

        ' rows counts every returned row, including ones skipped below for empty StepText, so the
        ' caller's span arithmetic can count more steps than appear.
        rows = ds.Tables("AA").Rows.Count

        For Each row As DataRow In ds.Tables("AA").Rows
            If sNull(row.Item("StepText"), 0, True) <> "" Then
                sRetVal += "   <tr>" & vbCrLf
                sRetVal += "      <td valign=""top"" align=""center"" width=""10px"">" & vbCrLf
                ' A bare li element, outside any list, serves only as a bullet mark.
                sRetVal += "         <li></li>" & vbCrLf
                sRetVal += "      </td>" & vbCrLf
                sRetVal += "      <td colspan=""3"" valign=""top"" width=""231px"">" & vbCrLf
                sRetVal += "         " & HtmlText(sNull(row.Item("StepText"), 0, True)) & vbCrLf
                sRetVal += "      </td>" & vbCrLf
                sRetVal += "      <td valign=""top"" width=""51px"" align=""right"">" & vbCrLf
                ' Dates at or below the dNull(Nothing) value show as a blank cell.
                sRetVal += "         " & IIf(dNull(row.Item("ActionDate"), 0, True) <= dNull(Nothing, 0, True), "&nbsp;", Format(dNull(row.Item("ActionDate"), 0, True), "M/d/yy")) & vbCrLf
                sRetVal += "      </td>" & vbCrLf
                sRetVal += "   </tr>" & vbCrLf

            End If
        Next
        If ds.Tables("AA").Rows.Count > 0 Then
            sRetVal += "</table>" & vbCrLf
        End If


        If sRetVal = "" Then
            sRetVal = "&nbsp;"
        End If

        Return sRetVal
    End Function

    ''' <summary>
    ''' Loads the notes of one record and returns them as a nested table, one row per note formatted
    ''' as "(M/d/yy) text." rows receives the note count; when the "Notes" table is missing after
    ''' the call, "&amp;nbsp;" is returned and rows is left unchanged.
    ''' </summary>
    Private Function DisplayNotes(ByVal ArchitecturalID As Int32, ByVal Type As Int32, ByRef rows As Int32) As String
        Dim sRetVal As String = ""
        Dim sb As String = ""

        Dim ds As New DataSet
        ' The procedure call is built as text: note type, record ID, then the non-board-member
        ' flag, each wrapped in iNull or bNull before concatenation.
        Dim sSQL As String = "EXEC [GetViewerLogNotes] " & iNull(Type, 1, True) & ", " & iNull(ArchitecturalID, 1, True) & ", " & bNull(_showNonBoardMemberOkNotes, 1, True)
        DT.SelectFill(sSQL, "Notes", ds, sb)
        If ds.Tables("Notes") Is Nothing Then
            Return "&nbsp;"
        End If

        If ds.Tables("Notes").Rows.Count > 0 Then
            sRetVal += "<table border=""0"" width=""100%"" cellspacing=""0"" style=""color:#000000; font-size:9pt;"">" & vbCrLf
        End If

        rows = ds.Tables("Notes").Rows.Count

        For Each row As DataRow In ds.Tables("Notes").Rows
            Dim note As String = sNull(row.Item("Note"), 0, True)
            ' A note without a usable date gets an empty prefix, so its text starts with the
            ' separating space.
            Dim date1 As String = IIf(dNull(row.Item("NoteDate"), 0, True) <= dNull(Nothing, 0, True), "", "(" & Format(dNull(row.Item("NoteDate"), 0, True), "M/d/yy") & ")")
            Dim sbNote As String = ""
            ' A period is added unless the raw note already ends with one: "Approved" becomes
            ' "Approved." and "Done." stays as is. An empty note still yields a row reading " ."
            ' because the space and the period are both present.
            sbNote = IIf(sbNote <> "", " ", "") & date1 & " " & HtmlText(note) & IIf(note.EndsWith("."), "", ".")

            If sbNote <> "" Then
                sRetVal += "   <tr>" & vbCrLf
                sRetVal += "      <td valign=""top"" style=""font-size:9pt;"">" & vbCrLf
                sRetVal += "         " & sbNote & vbCrLf
                sRetVal += "      </td>" & vbCrLf
                sRetVal += "   </tr>" & vbCrLf
            End If
        Next
        If ds.Tables("Notes").Rows.Count > 0 Then
            ' A 4px spacer row follows the notes before the nested table closes.
            sRetVal += "<tr style=""height:4px""><td>&nbsp;</td></tr>" & vbCrLf
            sRetVal += "</table>" & vbCrLf
        End If


        If sRetVal = "" Then
            sRetVal = "&nbsp;"
        End If

        Return sRetVal
    End Function

    ''' <summary>
    ''' Returns "&amp;nbsp;" with numPics 0 unless bPics is True. Otherwise it reads non-deleted
    ''' PicsAndRecs rows of PicRecType 0 for the given RefType and RefID, oldest first, decodes each
    ''' stored blob as a Bitmap, saves a JPEG copy named by PicRecID in the PicRecs folder under
    ''' gUserSettingsPath, and emits an img tag pointing at that file, scaled to fit a 100-pixel
    ''' box. An exception ends the loop; its message stays in the local sb, and numPics counts the
    ''' images emitted before it.
    ''' </summary>
    Private Function DisplayPictures(ByVal ProblemID As Int32, Type As Int32, ByVal bPics As Boolean, ByRef numPics As Int32) As String
        Dim sRetVal As String = ""
        Dim sb As String = ""
        Dim iPicsCount As Int32 = 0

        Dim sSQL As String = ""
        Dim picSize As Decimal
        Dim frmHeight As Decimal
        Dim frmFinalWidth As Decimal
        If bPics Then
            picSize = 100
            Dim ds As New DataSet
            Try
                sSQL = "SELECT * FROM PicsAndRecs WHERE IsDeleted = 0 AND PicRecType = 0 AND RefType = " & CType(Type, String) & " AND RefID = " & iNull(ProblemID, 1, True) & " ORDER BY DateCreated"
                DT.SelectFill(sSQL, "Pics", ds, sb)

                For Each row As DataRow In ds.Tables("Pics").Rows


                    Dim p As Byte() = Nothing
                    Dim ms As New MemoryStream
                    Dim bmp As Bitmap = Nothing

                    DT.DownloadObject(p, "PicsandRecs", "PicRecID", "PicRecBLOB", iNull(row("PicRecID"), 0, True), sb)

                    ' A row whose blob comes back as Nothing is skipped and not counted.
                    If p IsNot Nothing Then
                        ms.Write(p, 0, p.Length)
                        bmp = New Bitmap(ms)
                        ms.Close()
                        ms.Dispose()
                        ms = Nothing
                        ' The longer side becomes 100 and the shorter keeps the ratio: 300 wide by
                        ' 200 high gives width 100 and height about 66.67; 200 by 400 gives width
                        ' 50 and height 100; a square takes the Else branch at 100 by 100.
                        If bmp.Height > bmp.Width Then
                            frmFinalWidth = (bmp.Width / bmp.Height) * picSize
                            frmHeight = picSize
                        Else
                            frmHeight = (bmp.Height / bmp.Width) * picSize
                            frmFinalWidth = picSize
                        End If
                        ' The folder is created on first use.
                        If Directory.Exists(gUserSettingsPath & "PicRecs") = False Then
                            Directory.CreateDirectory(gUserSettingsPath & "PicRecs")
                        End If
                        Call New Bitmap(bmp).Save(gUserSettingsPath & "PicRecs\" & iNull(row("PicRecID"), 0, True) & ".jpg", ImageFormat.Jpeg)
                        ' picCount gives each img an id unique within this instance, since it is
                        ' not reset between requests.
                        sRetVal += "&nbsp;&nbsp;<img src=""file://" & gUserSettingsPath & "PicRecs\" & iNull(row("PicRecID"), 0, True) & ".jpg"" style=""border: 1px solid #777777;"" height=""" & frmHeight & """ width=""" & frmFinalWidth & """ id=""pic" & picCount & """>"
                        picCount += 1
                        iPicsCount += 1
                    End If

                Next
            Catch ex As Exception
                sb = ex.Message
            End Try
        End If
        numPics = iPicsCount

        If sRetVal = "" Then
            sRetVal = "&nbsp;"
        End If

        Return sRetVal
    End Function

    ''' <summary>
    ''' Instance-wide picture counter used for img ids.
    ''' </summary>
    Private picCount As Int32 = 0
    ''' <summary>
    ''' Picks the "Unit" or "Lot" header label and the UnitNumber or LotNumber column; with its
    ''' initial False value the report shows lots.
    ''' </summary>
    Private bShowUnitNumber As Boolean = False
    ''' <summary>
    ''' Finishes a request row started by RunHTMLReport with its actions cell, closes that row, then
    ''' adds a notes row when notes exist and a pictures row when pictures exist. c is the
    ''' report-wide request count, so the added rows take the request row's shade.
    ''' </summary>
    Private Function LoadActionsNotesAndPictures(ByVal ViolationID As Int32, ByVal c As Int32, ByVal bPics As Boolean) As String

        ' The actions cell spans its own row plus one for each extra row: notes present and no
        ' pictures gives rowspan 2, both present gives 3.
        Dim rowCount As Int32 = 1
        Dim sb As New System.Text.StringBuilder
        Dim actionsRows As Int32 = 0
        Dim notesRows As Int32 = 0
        Dim picsRows As Int32 = 0

        Dim actions As String = DisplayActions(ViolationID, actionsRows)

        ' Notes are requested with type 53 and pictures with reference type 0; ViolationID is the
        ' request's ArchitecturalID.
        Dim notes As String = DisplayNotes(ViolationID, 53, notesRows)
        Dim pictures As String = DisplayPictures(ViolationID, 0, bPics, picsRows)

        If notesRows > 0 Then
            rowCount += 1
        End If
        If picsRows > 0 Then
            rowCount += 1
        End If
        ' Colspan 4 completes the 13 columns after the request row's 9.
        sb.AppendLine("      <td valign=""top"" colspan=""4"" rowspan=""" & rowCount & """>")
        sb.AppendLine("         " & actions)
        sb.AppendLine("      </td>")
        sb.AppendLine("   </tr>")

        If notesRows > 0 Then
            sb.AppendLine("   <tr style=""height: 100%; background-color:" & IIf(c Mod 2 = 0, "#F0F8FF", "#FFFFFF") & """ rowspan=""" & rowCount & """>")
            sb.AppendLine("      <td>&nbsp;</td>")
            sb.AppendLine("      <td align=""right"" valign=""top"" style=""font-size:9pt;"">")
            sb.AppendLine("         Notes:&nbsp;&nbsp;")
            sb.AppendLine("      </td>")
            ' The notes cell spans 7 columns when there are at least two actions, else 10; with 7,
            ' the row's 1+1+7 = 9 columns leave the last 4 to the actions cell spanning down from
            ' the request row.
            sb.AppendLine("      <td style=""height: 100%;"" valign=""top"" colspan=""" & IIf((actionsRows >= 2), 7, 10) & """>")
            sb.AppendLine("         " & notes)
            sb.AppendLine("      </td>")
            ' A three-column filler closes the row when notes outnumber actions minus one: 3 notes
            ' against 2 actions gives 3 > 1, so it is added.
            If notesRows > (actionsRows - 1) Then
                sb.AppendLine("<td colspan=""3"">&nbsp;</td>")
            End If
            sb.AppendLine("   </tr>")
        End If

        ' The pictures row opens with two blank cells and a label cell, so a 7-column span plus
        ' the three-column filler added at three or more actions gives 1+1+1+7+3 = 13.
        If picsRows > 0 Then
            sb.AppendLine("   <tr style=""height: 100%; background-color:" & IIf(c Mod 2 = 0, "#F0F8FF", "#FFFFFF") & """>")
            sb.AppendLine("      <td>&nbsp;</td>")
            sb.AppendLine("      <td>&nbsp;</td>")
            sb.AppendLine("      <td align=""right"" valign=""top"" style=""font-size:9pt;"">")
            sb.AppendLine("         Pictures:&nbsp;&nbsp;")
            sb.AppendLine("      </td>")
            sb.AppendLine("      <td valign=""top"" colspan=""" & IIf((actionsRows >= 3), 7, 10) & """>")
            sb.AppendLine("         " & pictures)
            sb.AppendLine("      </td>")
            If (actionsRows >= 3) Then
                sb.AppendLine("      <td colspan=""3"">&nbsp;</td>")
            End If
            sb.AppendLine("   </tr>")
        End If

        Return sb.ToString
    End Function

End Class
