' Builds one self-contained HTML board packet for a single community and date range, with inline
' CSS and a fixed order of sections. RunReport first loads every result set into one DataSet
' through the stored-procedure wrappers and keeps it in _reportDataSet. It then calls
' RunHTMLReport, which renders each section from that DataSet and puts the finished markup in
' mHTML; when called on its own, RunHTMLReport loads the data itself. Wrappers and section
' builders are linked only by DataSet table names such as ViolationBreakdown. Missing tables,
' columns or nulls fall back to zeros, blanks or empty-state notes.
Imports System.Data.OleDb
Imports System.Text
Imports System.Web
Imports System.Reflection
Imports CaliberData
Imports AlmeVo
Imports SharedObjects
Imports Out_Common = SharedObjects
Imports Common_Objects
Imports Enums = AlmeVo.Enums
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports CommonClasses
Imports LoggingService

''' <summary>
''' Each instance is tied to one community, one date range and one set of options, all fixed in the
''' constructor. Every query parameter below is read from those read-only fields, so building a
''' packet for another community or period needs a new instance.
''' </summary>
Public Class BoardPacketReport
    Inherits ReportBase
    'class to build data and HTML for Board Packet Report
    'Mimics the layout of HOA_Board_Packet_Sample.html template

    Private ReadOnly _communityId As Integer
    Private ReadOnly _startDate As Date
    Private ReadOnly _endDate As Date
    Private ReadOnly _maintenanceDateFromOption As ViewerSettings.DateFromOptions
    Private ReadOnly _violationDateFromOption As ViewerSettings.DateFromOptions
    Private ReadOnly _architecturalDateFromOption As ViewerSettings.DateFromOptions
    Private ReadOnly _includeDelinquencyNotes As Boolean
    ''' <summary>
    ''' Decides only whether the four detail queries run. The appendix section is rendered either
    ''' way and shows empty-state rows when those tables were not loaded.
    ''' </summary>
    Private ReadOnly _includeAppendixDetails As Boolean
    Private ReadOnly _userId As Integer
    ''' <summary>
    ''' Carries the loaded data from RunReport to RunHTMLReport. It is reset to Nothing once HTML
    ''' has been built, so a later direct call to RunHTMLReport loads fresh data.
    ''' </summary>
    Private _reportDataSet As DataSet
    ''' <summary>
    ''' Fixed culture for currency, counts, percentages and CSS bar widths, so that text does not
    ''' change with the server's culture. Date and month text elsewhere still uses the current
    ''' culture because no culture is passed there.
    ''' </summary>
    Private Shared ReadOnly UsCulture As CultureInfo = New CultureInfo("en-US")

    Public Sub New(
        ByVal cp As ConnectionParameters,
        ByVal clientID As Integer,
        ByVal clientName As String,
        ByVal startDate As Date,
        ByVal endDate As Date,
        ByVal userId As Integer,
        ByVal includeDelinquencyNotes As Boolean,
        Optional includeAppendixDetails As Boolean = True,
        Optional ByVal maintenanceDateFromOption As ViewerSettings.DateFromOptions = Nothing,
        Optional ByVal violationDateFromOption As ViewerSettings.DateFromOptions = Nothing,
        Optional ByVal architecturalDateFromOption As ViewerSettings.DateFromOptions = Nothing)
        ' The base constructor receives the connection parameters and this report's type value.
        MyBase.New(cp, Enums.ReportTypes.BoardPacketReport)
        clientID = clientID
        clientName = clientName
        _communityId = clientID
        ' Start is moved to 00:00:00 and end to 23:59:59 of their days, whatever times the caller
        ' passed. A range whose start and end fall on the same day therefore still covers that
        ' full day in every query.
        _startDate = New Date(startDate.Year, startDate.Month, startDate.Day, 0, 0, 0)
        _endDate = New Date(endDate.Year, endDate.Month, endDate.Day, 23, 59, 59)
        _maintenanceDateFromOption = maintenanceDateFromOption
        _violationDateFromOption = violationDateFromOption
        _architecturalDateFromOption = architecturalDateFromOption
        _userId = userId
        _includeDelinquencyNotes = includeDelinquencyNotes
        _includeAppendixDetails = includeAppendixDetails
        ' ReportTitle is also written into the HTML title element by BuildDocumentHead, without
        ' encoding.
        ReportTitle = "Board Packet Report"
    End Sub

    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "BoardPacketReport"
        End Get
    End Property

    'Orchestrator for data collection tabs
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' The reflection lookup names the overload with a ByRef String parameter, so
        ' MethodTimeLogger gets the MethodBase of this exact method to record timings against.
        Dim method As MethodBase = GetType(BoardPacketReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()})
        MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()
        ' There are two try levels. The inner one turns any exception into a False result and puts
        ' its message in erMsg. The outer one reports anything that escapes to
        ' MethodTimeLogger.Fault and rethrows it. Finally logs the elapsed milliseconds on every
        ' exit, including the early Return False paths.
        Try
            Try
                Dim ds As New DataSet
                ' A load failure ends the run before any HTML is built. erMsg already holds the
                ' message set by the failing wrapper.
                If Not LoadAllReportData(ds, erMsg) Then Return False
                ' The data goes in a field rather than an argument because RunHTMLReport overrides
                ' a base method whose signature carries only erMsg.
                _reportDataSet = ds
                If Not RunHTMLReport(erMsg) Then Return False
                ' Cleared here as well, so the DataSet is not held by the instance once the run
                ' has finished.
                _reportDataSet = Nothing
                Return True
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    'Builds HTML report from collected data
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Dim method As MethodBase = GetType(BoardPacketReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()})
        MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                ' Reuses the data RunReport loaded. When the method is called directly and the
                ' field is still Nothing, it loads everything itself, so both entry points give
                ' the same packet.
                Dim ds = _reportDataSet
                If ds Is Nothing Then
                    ds = New DataSet
                    If Not LoadAllReportData(ds, erMsg) Then Return False
                End If

                ' Sections are appended in a fixed order. Every builder after BuildReportHeader
                ' starts its fragment with a SectionHeader bar and returns fully closed markup, so
                ' moving a section means moving its line.
                Dim sb As New StringBuilder()
                sb.AppendLine(BuildDocumentHead())
                sb.AppendLine("<body>")
                sb.AppendLine("<div class=""report-container"">")

                'Report header (title, meta, prepared-by)
                sb.Append(BuildReportHeader(ds))

                'Executive Summary
                sb.Append(BuildExecutiveSummary(ds))

                'Community Overview
                sb.Append(BuildCommunityOverview(ds))

                'Board Members table
                sb.Append(BuildBoardMembers(ds))

                'Financial Summary & Collections
                sb.Append(BuildFinancialSummaryAndCollections(ds))

                'Delinquencies (Executive Summary + Stage Table)
                sb.Append(BuildDelinquencies(ds))

                'Violations (Summary + Category Breakdown)
                sb.Append(BuildViolations(ds))

                'Maintenance & Work Orders
                sb.Append(BuildMaintenanceAndWorkOrders(ds))

                'Architectural Requests (ARC/ACC)
                sb.Append(BuildArchitecturalRequests(ds))

                'Invoices
                sb.Append(BuildInvoices(ds))

                'Insurance
                sb.Append(BuildInsurance(ds))

                'Appendix: Detail Tables (Violations, Work Orders, Architectural, Delinquencies)
                sb.Append(BuildAppendixDetailTables(ds))

                ' These closing tags match the body, the report-container div and the html element
                ' opened here and in BuildDocumentHead.
                sb.AppendLine("</div>") ' report-container
                sb.AppendLine("</body>")
                sb.AppendLine("</html>")

                ' mHTML is assigned only after every section has been built, so a failure partway
                ' through leaves its earlier value untouched.
                mHTML = sb.ToString()
                _reportDataSet = Nothing
                Return True
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

#Region " Data Collection Orchestration "

    ''' <summary>
    ''' Runs the wrappers in sequence against one DataSet and stops at the first that returns False,
    ''' with erMsg left as that wrapper set it. Tables loaded before the failure are thrown away
    ''' with the local DataSet by the caller. The breakdown queries always run because the executive
    ''' summary reads them as well as their own sections.
    ''' </summary>
    Private Function LoadAllReportData(ByRef ds As DataSet, ByRef erMsg As String) As Boolean
        'Community header data
        If Not ExecuteGetClientInfo(ds, erMsg) Then Return False

        'Board Members table
        If Not ExecuteGetBoardMembers(ds, erMsg) Then Return False

        'Financial summary with collection subsections
        If Not ExecuteGetFinancialSummary(ds, erMsg) Then Return False

        'Delinquencies
        If Not ExecuteGetDelinquencyStageSummary(ds, erMsg) Then Return False

        'Violations category breakdown (same sp drives executive summary counts and Violations section)
        If Not ExecuteGetViolationCategoryBreakdown(ds, erMsg) Then Return False

        'Maintenance category breakdown (drives exec summary work order counts and Maintenance section)
        If Not ExecuteGetMaintenanceCategoryBreakdown(ds, erMsg) Then Return False

        'Architectural category breakdown (drives Architectural Requests section counts)
        If Not ExecuteGetArchitecturalCategoryBreakdown(ds, erMsg) Then Return False

        'Appendix Detail Tables
        If _includeAppendixDetails Then
            ' The four detail queries run only when appendix details were requested. Otherwise
            ' BuildAppendixDetailTables finds none of these tables and prints its empty-state
            ' rows.
            If Not ExecuteGetDelinquencyDetail(ds, erMsg) Then Return False
            If Not ExecuteGetViolationDetail(ds, erMsg) Then Return False
            If Not ExecuteGetMaintenanceDetail(ds, erMsg) Then Return False
            If Not ExecuteGetArchitecturalDetail(ds, erMsg) Then Return False
        End If

        'Invoices
        If Not ExecuteGetInvoiceStatusSummary(ds, erMsg) Then Return False

        'Insurance
        If Not ExecuteLoadInsurance(ds, erMsg) Then Return False

        Return True
    End Function

#End Region

#Region " Data Collection - SP Wrappers "

    ''' <summary>
    ''' Fills ClientInfo. Only its first row is ever read, by BuildReportHeader and
    ''' BuildCommunityOverview through GetFirstRow.
    ''' </summary>
    Private Function ExecuteGetClientInfo(ByRef ds As DataSet, ByRef erMsg As String) As Boolean
        Dim p() = {
            BuildParam(OleDbType.Integer, _communityId, "@ClientID")
        }
        Return Globals.DT.ExecuteSPFill("BoardPacket_GetClientInfo", p, "ClientInfo", ds, erMsg)
    End Function

    Private Function ExecuteGetBoardMembers(ByRef ds As DataSet, ByRef erMsg As String) As Boolean
        Dim p() = {
            BuildParam(OleDbType.Integer, _communityId, "@ClientID"),
            BuildParam(OleDbType.Integer, 0, "@ContactGroupID"),
            BuildParam(OleDbType.Boolean, True, "@CurrentOnly")
        }
        Return Globals.DT.ExecuteSPFill("BoardPacket_GetBoardMembers", p, "BoardMembers", ds, erMsg)
    End Function

    ''' <summary>
    ''' Fills FinancialSummary, one row per category, which BuildFinancialSummaryAndCollections
    ''' turns into bars.
    ''' </summary>
    Private Function ExecuteGetFinancialSummary(ByRef ds As DataSet, ByRef erMsg As String) As Boolean
        Dim p() = {
            BuildParam(OleDbType.Integer, _communityId, "@ClientID"),
            BuildParam(OleDbType.Integer, _userId, "@UserID"),
            BuildParam(OleDbType.Date, _startDate, "@StartDate"),
            BuildParam(OleDbType.Date, _endDate, "@EndDate")
        }
        Return Globals.DT.ExecuteSPFill("BoardPacket_GetFinancialSummary", p, "FinancialSummary", ds, erMsg)
    End Function

    ''' <summary>
    ''' Fills DelinquencySummary. Both the executive summary and the Delinquencies section read it,
    ''' and each skips any row whose Stage is Total.
    ''' </summary>
    Private Function ExecuteGetDelinquencyStageSummary(ByRef ds As DataSet, ByRef erMsg As String) As Boolean
        Dim p() = {
            BuildParam(OleDbType.Integer, _communityId, "@ClientID"),
            BuildParam(OleDbType.Integer, _userId, "@UserID"),
            BuildParam(OleDbType.Date, _startDate, "@StartDate"),
            BuildParam(OleDbType.Date, _endDate, "@EndDate"),
            BuildParam(OleDbType.Boolean, _includeDelinquencyNotes, "@IncludeNotes")
        }
        Return Globals.DT.ExecuteSPFill("BoardPacket_GetDelinquencyStageSummary", p, "DelinquencySummary", ds, erMsg)
    End Function

    ''' <summary>
    ''' Takes the same parameter list as the stage summary but fills DelinquencyDetail, which only
    ''' the appendix reads.
    ''' </summary>
    Private Function ExecuteGetDelinquencyDetail(ByRef ds As DataSet, ByRef erMsg As String) As Boolean
        Dim p() = {
            BuildParam(OleDbType.Integer, _communityId, "@ClientID"),
            BuildParam(OleDbType.Integer, _userId, "@UserID"),
            BuildParam(OleDbType.Date, _startDate, "@StartDate"),
            BuildParam(OleDbType.Date, _endDate, "@EndDate"),
            BuildParam(OleDbType.Boolean, _includeDelinquencyNotes, "@IncludeNotes")
        }
        Return Globals.DT.ExecuteSPFill("BoardPacket_GetDelinquencyDetail", p, "DelinquencyDetail", ds, erMsg)
    End Function

    ''' <summary>
    ''' Fills ViolationBreakdown. Its per-category count columns are summed for the executive
    ''' summary and the Violations boxes, and its CategoryName and CategoryCount pairs drive the
    ''' category bars.
    ''' </summary>
    Private Function ExecuteGetViolationCategoryBreakdown(ByRef ds As DataSet, ByRef erMsg As String) As Boolean
        Dim p() = {
            BuildParam(OleDbType.Integer, _communityId, "@ClientID"),
            BuildParam(OleDbType.Integer, _userId, "@UserID"),
            BuildParam(OleDbType.Date, _startDate, "@StartDate"),
            BuildParam(OleDbType.Date, _endDate, "@EndDate"),
            BuildParam(OleDbType.Integer, CInt(_violationDateFromOption), "@DateFromOption")
        }
        Return Globals.DT.ExecuteSPFill("BoardPacket_GetViolationCategoryBreakdown", p, "ViolationBreakdown", ds, erMsg)
    End Function

    Private Function ExecuteGetViolationDetail(ByRef ds As DataSet, ByRef erMsg As String) As Boolean
        Dim p() = {
            BuildParam(OleDbType.Integer, _communityId, "@ClientID"),
            BuildParam(OleDbType.Integer, _userId, "@UserID"),
            BuildParam(OleDbType.Date, _startDate, "@StartDate"),
            BuildParam(OleDbType.Date, _endDate, "@EndDate"),
            BuildParam(OleDbType.Integer, CInt(_violationDateFromOption), "@DateFromOption")
        }
        Return Globals.DT.ExecuteSPFill("BoardPacket_GetViolationDetail", p, "ViolationDetail", ds, erMsg)
    End Function

    Private Function ExecuteGetMaintenanceCategoryBreakdown(ByRef ds As DataSet, ByRef erMsg As String) As Boolean
        Dim p() = {
            BuildParam(OleDbType.Integer, _communityId, "@ClientID"),
            BuildParam(OleDbType.Date, _startDate, "@StartDate"),
            BuildParam(OleDbType.Date, _endDate, "@EndDate"),
            BuildParam(OleDbType.Integer, _userId, "@UserID"),
            BuildParam(OleDbType.Integer, CInt(_maintenanceDateFromOption), "@DateFromOption")
        }
        Return Globals.DT.ExecuteSPFill("BoardPacket_GetMaintenanceCategoryBreakdown", p, "MaintenanceBreakdown", ds, erMsg)
    End Function

    ''' <summary>
    ''' Fills MaintenanceDetail for the appendix work order table. It uses the same maintenance date
    ''' option as the breakdown.
    ''' </summary>
    Private Function ExecuteGetMaintenanceDetail(ByRef ds As DataSet, ByRef erMsg As String) As Boolean
        Dim p() = {
            BuildParam(OleDbType.Integer, _communityId, "@ClientID"),
            BuildParam(OleDbType.Integer, _userId, "@UserID"),
            BuildParam(OleDbType.Date, _startDate, "@StartDate"),
            BuildParam(OleDbType.Date, _endDate, "@EndDate"),
            BuildParam(OleDbType.Integer, CInt(_maintenanceDateFromOption), "@DateFromOption")
        }
        Return Globals.DT.ExecuteSPFill("BoardPacket_GetMaintenanceDetail", p, "MaintenanceDetail", ds, erMsg)
    End Function

    Private Function ExecuteGetArchitecturalCategoryBreakdown(ByRef ds As DataSet, ByRef erMsg As String) As Boolean
        Dim p() = {
            BuildParam(OleDbType.Integer, _communityId, "@ClientID"),
            BuildParam(OleDbType.Date, _startDate, "@StartDate"),
            BuildParam(OleDbType.Date, _endDate, "@EndDate"),
            BuildParam(OleDbType.Integer, _userId, "@UserID"),
            BuildParam(OleDbType.Integer, CInt(_architecturalDateFromOption), "@DateFromOption")
        }
        Return Globals.DT.ExecuteSPFill("BoardPacket_GetArchitecturalCategoryBreakdown", p, "ArchitecturalBreakdown", ds, erMsg)
    End Function

    ''' <summary>
    ''' Fills ArchitecturalDetail for the appendix, using the architectural date option.
    ''' </summary>
    Private Function ExecuteGetArchitecturalDetail(ByRef ds As DataSet, ByRef erMsg As String) As Boolean
        Dim p() = {
            BuildParam(OleDbType.Integer, _communityId, "@ClientID"),
            BuildParam(OleDbType.Integer, _userId, "@UserID"),
            BuildParam(OleDbType.Date, _startDate, "@StartDate"),
            BuildParam(OleDbType.Date, _endDate, "@EndDate"),
            BuildParam(OleDbType.Integer, CInt(_architecturalDateFromOption), "@DateFromOption")
        }
        Return Globals.DT.ExecuteSPFill("BoardPacket_GetArchitecturalDetail", p, "ArchitecturalDetail", ds, erMsg)
    End Function

    ''' <summary>
    ''' Fills InvoiceStatusSummary with StatusText and StatusCount rows, which BuildInvoices splits
    ''' into awaiting statuses and all others.
    ''' </summary>
    Private Function ExecuteGetInvoiceStatusSummary(ByRef ds As DataSet, ByRef erMsg As String) As Boolean
        Dim p() = {
            BuildParam(OleDbType.Integer, _communityId, "@ClientID"),
            BuildParam(OleDbType.Integer, _userId, "@UserID"),
            BuildParam(OleDbType.Date, _startDate, "@StartDate"),
            BuildParam(OleDbType.Date, _endDate, "@EndDate")
        }
        Return Globals.DT.ExecuteSPFill("BoardPacket_GetInvoiceStatusSummary", p, "InvoiceStatusSummary", ds, erMsg)
    End Function

    Private Function ExecuteLoadInsurance(ByRef ds As DataSet, ByRef erMsg As String) As Boolean
        Dim p() = {
            BuildParam(OleDbType.Integer, 1, "@RefType"),
            BuildParam(OleDbType.Integer, _communityId, "@RefID")
        }
        Return Globals.DT.ExecuteSPFill("LoadInsurance", p, "Insurance", ds, erMsg)
    End Function

#End Region

#Region " Document Head & Styles "

    ''' <summary>
    ''' Produces everything up to and including the closing head tag. RunHTMLReport opens body and
    ''' closes the document.
    ''' </summary>
    Private Function BuildDocumentHead() As String
        Dim sb As New StringBuilder()
        sb.AppendLine("<!DOCTYPE html>")
        sb.AppendLine("<html lang=""en"">")
        sb.AppendLine("<head>")
        sb.AppendLine("<meta charset=""UTF-8"">")
        sb.AppendLine("<meta name=""viewport"" content=""width=device-width, initial-scale=1.0"">")
        sb.AppendLine("<title>" & ReportTitle & "</title>")
        sb.AppendLine("<style type=""text/css"">")
        ' Styles are placed inline in the head, so the saved HTML renders without any external
        ' stylesheet.
        sb.Append(BuildStyles())
        sb.AppendLine("</style>")
        sb.AppendLine("</head>")
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Declared Shared because the styles depend on nothing per instance. Class names here must
    ''' match the ones the builders emit, such as summary-box, empty-note and category-bar-fill, or
    ''' those elements lose their styling.
    ''' </summary>
    Private Shared Function BuildStyles() As String
        Dim sb As New StringBuilder()

        'Base / Reset
        sb.AppendLine("/* Base / Reset */")
        sb.AppendLine("body { font-family: 'Segoe UI', Arial, Helvetica, sans-serif; margin: 0; padding: 0; color: #333333; background-color: #FFFFFF; font-size: 10pt; line-height: 1.4; }")
        ' Centres the report and caps its width at 800px.
        sb.AppendLine(".report-container { max-width: 800px; margin: 0 auto; padding: 0; }")

        '1. Title Section
        sb.AppendLine(".report-title-section { width: 100%; border-collapse: collapse; background-color: #1B2A4A; color: #FFFFFF; }")
        ' The !important padding on community-name and report-meta-last overrides this td padding,
        ' adding space above the first title row and below the last.
        sb.AppendLine(".report-title-section td { text-align: center; padding: 4px 15px; }")
        sb.AppendLine(".community-name { font-size: 18pt; font-weight: bold; letter-spacing: 1px; padding-top: 18px !important; }")
        sb.AppendLine(".report-subtitle { font-size: 11pt; font-weight: normal; }")
        sb.AppendLine(".report-meta { font-size: 8pt; color: #B0BEC5; }")
        sb.AppendLine(".report-meta-last { font-size: 8pt; color: #B0BEC5; padding-bottom: 14px !important; }")

        '2. Section Header Bars
        sb.AppendLine(".section-header-bar { width: 100%; border-collapse: collapse; margin-top: 14px; }")
        sb.AppendLine(".section-header-bar td { background-color: #1E3A5F; color: #FFFFFF; font-weight: bold; font-size: 9pt; padding: 7px 12px; letter-spacing: 0.5px; }")

        '3. KPI Summary Boxes
        sb.AppendLine(".summary-boxes { width: 100%; border-collapse: collapse; margin-top: 6px; margin-bottom: 10px; }")
        sb.AppendLine(".summary-box { background-color: #F5F7FA; border: 1px solid #E2E8F0; text-align: center; padding: 10px 6px; vertical-align: top; }")
        sb.AppendLine(".summary-box .box-label { font-size: 7.5pt; color: #718096; font-weight: 600; text-transform: uppercase; margin-bottom: 2px; }")
        sb.AppendLine(".summary-box .box-value { font-size: 20pt; font-weight: bold; color: #1A202C; padding: 4px 0; }")
        sb.AppendLine(".summary-box .box-sub { font-size: 7pt; color: #A0AEC0; }")

        '4. Data Table
        sb.AppendLine(".data-table { width: 100%; border-collapse: collapse; margin-top: 6px; margin-bottom: 10px; }")
        sb.AppendLine(".data-table th { background-color: #D9F2FA; color: #1A202C; font-size: 8pt; font-weight: 600; padding: 5px 8px; text-align: left; border: 1px solid #B9E4F1; }")
        sb.AppendLine(".data-table td { font-size: 9pt; padding: 4px 8px; border-bottom: 1px solid #E2E8F0; }")
        sb.AppendLine(".data-table .total-row td { font-weight: bold; border-top: 2px solid #B9E4F1; }")
        ' Helper classes that data tables use on numeric and date cells for right or centre
        ' alignment.
        sb.AppendLine(".data-table .align-right { text-align: right; } .data-table .align-center { text-align: center; }")

        '5. Board Members
        sb.AppendLine(".board-members-table { margin-top: 10px; }")

        '6. Info Section (key-value rows)
        sb.AppendLine(".info-section { width: 100%; border-collapse: collapse; }")
        sb.AppendLine(".info-section td { font-size: 9pt; padding: 2px 12px; vertical-align: top; }")
        sb.AppendLine(".info-label { font-weight: bold; color: #2D3748; } .info-value { color: #4A5568; }")
        sb.AppendLine(".category-label { font-size: 8pt; font-weight: bold; color: #2D3748; padding: 6px 12px 2px 12px; }")

        'HTML category bars
        sb.AppendLine(".category-bar-title { font-size: 16px; font-weight: 700; color: #1F2937; margin: 10px 0 8px 0; }")
        sb.AppendLine(".category-bars { width: 100%; }")
        sb.AppendLine(".category-bar-row { width: 100%; border-collapse: collapse; margin: 0 0 10px 0; page-break-inside: avoid; }")
        sb.AppendLine(".category-bar-row td { padding: 0; border: none; }")
        sb.AppendLine(".category-bar-text { font-size: 8pt; color: #1F2937; margin: 0 0 2px 0; }")
        sb.AppendLine(".category-bar-track { width: 100%; height: 12px; background-color: #E5E7EB; border-radius: 0; overflow: hidden; }")
        ' Each bar-list builder sets the fill width inline as a percentage, and the track's hidden
        ' overflow clips anything past its edge.
        sb.AppendLine(".category-bar-fill { height: 100%; background-color: #66C56B; }")
        sb.AppendLine(".category-bar-sub { font-size: 7pt; color: #6B7280; margin-top: 2px; }")

        'Concentration tables
        sb.AppendLine(".concentration-table { width: 100%; border-collapse: collapse; margin-top: 6px; margin-bottom: 10px; }")
        sb.AppendLine(".concentration-table th { background-color: #D9F2FA; color: #1A202C; font-size: 8pt; font-weight: 600; padding: 5px 8px; text-align: left; border: 1px solid #B9E4F1; }")
        sb.AppendLine(".concentration-table td { font-size: 8.5pt; color: #4A5568; padding: 3px 12px; border-bottom: 1px solid #E2E8F0; }")
        sb.AppendLine(".concentration-table .align-right { text-align: right; }")
        sb.AppendLine(".concentration-table .total-row td { font-weight: bold; border-top: 2px solid #B9E4F1; }")
        ' empty-note is used both as a standalone div and as a td spanning every column of an
        ' empty table.
        sb.AppendLine(".empty-note { font-size: 8pt; color: #718096; font-style: italic; padding: 4px 12px; }")

        '7. Print Styles
        sb.AppendLine("@media print { .section-header-bar { page-break-inside: avoid; } .summary-boxes { page-break-inside: avoid; } .data-table thead { display: table-header-group; } .data-table tr { page-break-inside: avoid; } .page-break-before { page-break-before: always; } .category-bars { page-break-inside: avoid; } .category-bar-row { page-break-inside: avoid; } .category-bar-title { page-break-after: avoid; } }")

        Return sb.ToString()
    End Function

#End Region

#Region " New Section Builders "

    ''' <summary>
    ''' The title falls back to Community when ClientInfo has no row or no LegalName, and is
    ''' upper-cased before encoding.
    ''' </summary>
    Private Function BuildReportHeader(ds As DataSet) As String
        Dim row = GetFirstRow(ds, "ClientInfo")
        Dim communityName = SafeStr(row, "LegalName", "Community")
        Dim managerName = SafeStr(row, "ManagerName")
        Dim managerCredential = SafeStr(row, "ManagerCredential")

        'Build "Prepared by" string: "<Manager>, <Credential>, Community Manager"
        Dim preparedBy = managerName
        ' With a name and a credential this gives "Name, Credential, Community Manager". With
        ' neither, preparedBy stays empty and a blank row is written instead, which keeps the
        ' title block's bottom padding.
        If Not String.IsNullOrEmpty(managerCredential) Then
            preparedBy &= ", " & managerCredential
        End If
        If Not String.IsNullOrEmpty(preparedBy) Then
            preparedBy &= ", Community Manager"
        End If

        'Title: community legal name in upper case
        'Subtitle: "Manager's Board Report - <Month Year>"
        Dim title = communityName.ToUpperInvariant()
        ' The month and date text use the current culture. The subtitle holds a raw &ndash;
        ' entity, so it is written without encoding, while title and preparedBy pass through Enc.
        Dim subtitle = "Manager's Board Report &ndash; " & _endDate.ToString("MMMM yyyy")
        Dim periodText = _startDate.ToString("MMM d, yyyy") & " - " & _endDate.ToString("MMM d, yyyy")

        Dim sb As New StringBuilder()
        sb.AppendLine("<table class=""report-title-section"">")
        sb.AppendLine("  <tr><td class=""community-name"">" & Enc(title) & "</td></tr>")
        sb.AppendLine("  <tr><td class=""report-subtitle"">" & subtitle & "</td></tr>")
        sb.AppendLine("  <tr><td class=""report-meta"">Period: " & periodText & "</td></tr>")
        If Not String.IsNullOrEmpty(preparedBy) Then
            sb.AppendLine("  <tr><td class=""report-meta-last"">Prepared by " & Enc(preparedBy) & "</td></tr>")
        Else
            sb.AppendLine("  <tr><td class=""report-meta-last"">&nbsp;</td></tr>")
        End If
        sb.AppendLine("</table>")

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Recomputes the same figures the Violations, Maintenance and Architectural sections show,
    ''' straight from the breakdown tables, rather than sharing them. Each derived count therefore
    ''' has to be changed in both places.
    ''' </summary>
    Private Function BuildExecutiveSummary(ds As DataSet) As String
        'Violations
        Dim violationTable = If(ds.Tables.Contains("ViolationBreakdown"), ds.Tables("ViolationBreakdown"), Nothing)
        Dim violOpenCount = SumColumn(violationTable, "OpenCount")
        Dim violPastDueCount = SumColumn(violationTable, "PastDueCount")
        Dim violCategoryCount = SumColumn(violationTable, "CategoryCount")
        ' Closed is found by subtraction. For example, CategoryCount 20 minus Open 5, PastDue 3,
        ' Monitored 2, Request 1 and OtherStatus 1 gives 8. A missing column sums to 0 and so
        ' subtracts nothing.
        Dim violClosedCount = violCategoryCount - violOpenCount - violPastDueCount -
                              SumColumn(violationTable, "MonitoredCount") - SumColumn(violationTable, "RequestCount") -
                              SumColumn(violationTable, "OtherStatusCount")

        'Maintenance
        Dim maintenanceTable = If(ds.Tables.Contains("MaintenanceBreakdown"), ds.Tables("MaintenanceBreakdown"), Nothing)
        Dim maintOpenCount = SumColumn(maintenanceTable, "OpenCount")
        Dim maintPastDueCount = SumColumn(maintenanceTable, "PastDueCount")
        ' Same subtraction as for violations, except that ServiceRequestCount takes the place of
        ' RequestCount.
        Dim maintClosedCount = SumColumn(maintenanceTable, "CategoryCount") - maintOpenCount - maintPastDueCount - SumColumn(maintenanceTable, "MonitoredCount") - SumColumn(maintenanceTable, "ServiceRequestCount") - SumColumn(maintenanceTable, "OtherStatusCount")

        'Architectural
        Dim architecturalTable = If(ds.Tables.Contains("ArchitecturalBreakdown"), ds.Tables("ArchitecturalBreakdown"), Nothing)
        Dim archApprovedCount = SumColumn(architecturalTable, "ApprovedCount")
        Dim archInProcessCount = SumColumn(architecturalTable, "InProcessCount")
        Dim archRejectedCount = SumColumn(architecturalTable, "RejectedCount")

        'Delinquency summary
        Dim delinquencyTable = If(ds.Tables.Contains("DelinquencySummary"), ds.Tables("DelinquencySummary"), Nothing)
        Dim delinqAccounts As Integer = 0
        Dim delinqTotalBalance As Decimal = 0
        ' Skipping the Total row stops a summary line being added on top of its stages. Stages of
        ' 4 and 6 accounts give 10, not the 20 a Total row of 10 would add up to.
        If delinquencyTable IsNot Nothing Then
            For Each row As DataRow In delinquencyTable.Rows
                Dim stage = SafeStr(row, "Stage")
                If Not String.Equals(stage, "Total", StringComparison.OrdinalIgnoreCase) Then
                    delinqAccounts += SafeInt(row, "TotalAccounts")
                    delinqTotalBalance += SafeDec(row, "Balance")
                End If
            Next
        End If

        Dim sb As New StringBuilder()
        sb.Append(SectionHeader("EXECUTIVE SUMMARY"))
        sb.AppendLine("<table class=""summary-boxes"">")
        sb.AppendLine("  <tr>")
        ' Sub-text counts are joined as plain integers, not through FmtNum, so they show no
        ' thousands separator. Labels carry raw &mdash; entities, which SummaryBox writes
        ' unencoded.
        sb.Append(SummaryBox("Violations &mdash; Open", FmtNum(violOpenCount), "Closed: " & violClosedCount & " | Past Due: " & violPastDueCount & " | Total: " & violCategoryCount))
        sb.Append(SummaryBox("Work Orders &mdash; Open", FmtNum(maintOpenCount), "Closed: " & maintClosedCount & " | Past Due: " & maintPastDueCount))
        sb.Append(SummaryBox("ARC &mdash; Approved", FmtNum(archApprovedCount), "Pending: " & archInProcessCount & " | Denied: " & archRejectedCount))
        sb.Append(SummaryBox("Delinquencies &mdash; Accounts", FmtNum(delinqAccounts), "Total Balance: " & FmtCur(delinqTotalBalance)))
        sb.AppendLine("  </tr>")
        sb.AppendLine("</table>")
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Reads the same first ClientInfo row as the header but falls back to N/A where values are
    ''' missing.
    ''' </summary>
    Private Function BuildCommunityOverview(ds As DataSet) As String
        Dim row = GetFirstRow(ds, "ClientInfo")
        Dim legalName = SafeStr(row, "LegalName", "N/A")
        Dim city = SafeStr(row, "City")
        Dim state = SafeStr(row, "State")
        ' City and state are joined and then trimmed of commas and spaces. A city alone shows just
        ' the city, a state alone just the state, and both empty gives N/A.
        Dim location = If(Not String.IsNullOrEmpty(city) Or Not String.IsNullOrEmpty(state), (city & ", " & state).Trim(","c, " "c), "N/A")
        Dim communityType = SafeStr(row, "CommunityType", "N/A")
        Dim managerName = SafeStr(row, "ManagerName", "N/A")
        Dim managerCredential = SafeStr(row, "ManagerCredential")
        Dim assistantName = SafeStr(row, "AssistantName")
        Dim dueDay = SafeInt(row, "AssessmentDueDay")
        Dim lateDays = SafeInt(row, "LateAfterDays")

        Dim managerFull = managerName
        If Not String.IsNullOrEmpty(managerCredential) Then managerFull &= ", " & managerCredential

        '"Monthly assessments due on the 1st, late after the 5th. Late fee policy applies;
        Dim assessmentNotes = ""
        ' Notes appear only when a positive due day is set. For example, due day 1 and late days
        ' 15 give "Monthly assessments due on the 1st, late after the 15th", followed by the fixed
        ' policy sentence.
        If dueDay > 0 Then
            assessmentNotes = "Monthly assessments due on the " & OrdinalSuffix(dueDay)
            If lateDays > 0 Then
                assessmentNotes &= ", late after the " & OrdinalSuffix(lateDays)
            End If
            assessmentNotes &= ". Late fee policy applies; accounts move to attorney per collection policy."
        End If

        Dim sb As New StringBuilder()
        sb.Append(SectionHeader("COMMUNITY OVERVIEW"))
        sb.AppendLine("<table class=""info-section"">")
        sb.Append(InfoRow("Legal Name:", legalName))
        sb.Append(InfoRow("Location:", location))
        sb.Append(InfoRow("Community Type:", communityType))
        sb.Append(InfoRow("Manager:", managerFull))
        ' The assistant and notes rows are left out entirely when empty, while the other rows show
        ' N/A.
        If Not String.IsNullOrEmpty(assistantName) Then sb.Append(InfoRow("Assistant:", assistantName))
        If Not String.IsNullOrEmpty(assessmentNotes) Then sb.Append(InfoRow("Assessment &amp; Collections Notes:", assessmentNotes))
        sb.AppendLine("</table>")
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' The table skeleton and header row are always written. When there is no BoardMembers table,
    ''' the body stays empty.
    ''' </summary>
    Private Function BuildBoardMembers(ds As DataSet) As String
        Dim table = If(ds.Tables.Contains("BoardMembers"), ds.Tables("BoardMembers"), Nothing)
        Dim sb As New StringBuilder()
        sb.Append(SectionHeader("BOARD MEMBERS"))

        sb.AppendLine("<table class=""data-table board-members-table"">")
        sb.AppendLine("  <thead><tr><th>Name</th><th>Role</th><th>Term</th><th>Contact</th></tr></thead>")
        sb.AppendLine("  <tbody>")
        If table IsNot Nothing Then
            For Each row As DataRow In table.Rows
                Dim name = SafeStr(row, "Name")
                ' Title is used only when the Role column is absent or null. An empty Role string
                ' is kept as it is and does not fall back.
                Dim role = SafeStr(row, "Role", SafeStr(row, "Title"))
                Dim term = SafeStr(row, "Term")
                Dim contact = SafeStr(row, "Email")

                'Build term from start/end dates if not provided
                If String.IsNullOrEmpty(term) Then
                    ' SafeStr turns a date column into current-culture text, which Date.TryParse
                    ' reads back under the same culture before reformatting it as MMM yyyy. Text
                    ' that does not parse is kept unchanged.
                    Dim startDate = SafeStr(row, "StartDate")
                    Dim endDate = SafeStr(row, "EndDate")
                    If Not String.IsNullOrEmpty(startDate) Or Not String.IsNullOrEmpty(endDate) Then
                        'Try to parse and format dates
                        Dim parsedStart As Date
                        If Date.TryParse(startDate, parsedStart) Then
                            startDate = parsedStart.ToString("MMM yyyy")
                        End If
                        Dim parsedEnd As Date
                        If Date.TryParse(endDate, parsedEnd) Then
                            endDate = parsedEnd.ToString("MMM yyyy")
                        End If
                        ' Trimming spaces and dashes removes the separator when one side is
                        ' missing, so a row with only a start date shows just its MMM yyyy.
                        term = (startDate & " - " & endDate).Trim(" "c, "-"c)
                    End If
                End If

                'If Term is still blank, check role field for embedded dates
                If String.IsNullOrEmpty(term) Then
                    ' As a last resort, dates embedded in the role text are moved into the term
                    ' and removed from the role. The role is replaced only when a term was
                    ' actually extracted.
                    Dim extracted = ExtractTermFromRole(role)
                    If Not String.IsNullOrEmpty(extracted.Item2) Then
                        role = extracted.Item1
                        term = extracted.Item2
                    End If
                End If

                sb.AppendLine("  <tr>")
                ' Every cell is encoded because all four values come from the database.
                sb.AppendLine("    <td>" & Enc(name) & "</td><td>" & Enc(role) & "</td><td>" & Enc(term) & "</td><td>" & Enc(contact) & "</td>")
                sb.AppendLine("  </tr>")
            Next
        End If
        sb.AppendLine("  </tbody></table>")
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Builds one tuple per FinancialSummary row, deriving the variance and its percentage where
    ''' needed, then renders the sorted list as proportional bars.
    ''' </summary>
    Private Function BuildFinancialSummaryAndCollections(ds As DataSet) As String
        Dim table = If(ds.Tables.Contains("FinancialSummary"), ds.Tables("FinancialSummary"), Nothing)
        Dim allRows As New List(Of (Name As String, AccountType As String, Actual As Decimal, Budget As Decimal, Variance As Decimal, VariancePct As Decimal, SortAmount As Decimal))()
        If table IsNot Nothing Then
            For Each row As DataRow In table.Rows
                Dim name = SafeStr(row, "CategoryName", "Unknown")
                Dim accountType = SafeStr(row, "AccountType", "").Trim()
                Dim actual = SafeDec(row, "ActualAmount")
                Dim budget = SafeDec(row, "BudgetAmount")
                ' VarianceAmount from the procedure is used when that column exists. Otherwise the
                ' variance is actual minus budget.
                Dim variance = If(row.Table.Columns.Contains("VarianceAmount"),
                                  SafeDec(row, "VarianceAmount"),
                                  actual - budget)
                ' A zero budget avoids division: an actual of 0 gives 0%, and any other actual
                ' gives 100%. Otherwise, for example, actual 1200 and budget 1000 give variance
                ' 200 and 20%.
                Dim variancePct = If(budget = 0,
                                     If(actual = 0, 0D, 100D),
                                     (variance / budget) * 100D)
                ' SortAmount is the absolute actual, so a large credit ranks next to a large
                ' charge and bar widths are never negative.
                allRows.Add((name, accountType, actual, budget, variance, variancePct, Math.Abs(actual)))
            Next
        End If

        ' Rows are ordered by absolute actual, then by the size of the variance percentage, then
        ' by name, so ties always render in the same order.
        Dim displayRows = allRows.OrderByDescending(Function(r) r.SortAmount).ThenByDescending(Function(r) Math.Abs(r.VariancePct)).ThenBy(Function(r) r.Name).ToList()

        Dim sb As New StringBuilder()
        sb.Append(SectionHeader("FINANCIAL SUMMARY &amp; COLLECTIONS"))

        If displayRows.Count = 0 Then
            sb.AppendLine("<div class=""empty-note"">No financial summary data available for this period.</div>")
        Else
            sb.Append(BuildFinancialAmountBarList("Financial Categories by Total Amount", displayRows))
        End If

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Totals leave out any row whose Stage is Total, and the kept rows feed the concentration
    ''' table. The Total line at the bottom is therefore summed here, not read from the procedure.
    ''' </summary>
    Private Function BuildDelinquencies(ds As DataSet) As String
        Dim table = If(ds.Tables.Contains("DelinquencySummary"), ds.Tables("DelinquencySummary"), Nothing)
        Dim totalAccounts As Integer = 0
        Dim totalBalance As Decimal = 0
        Dim rows As New List(Of DataRow)()

        If table IsNot Nothing Then
            For Each row As DataRow In table.Rows
                If String.Equals(SafeStr(row, "Stage"), "Total", StringComparison.OrdinalIgnoreCase) Then Continue For
                totalAccounts += SafeInt(row, "TotalAccounts")
                totalBalance += SafeDec(row, "Balance")
                rows.Add(row)
            Next
        End If

        ' Stages with neither accounts nor balance are dropped. The rest are ordered by balance,
        ' then by account count, both descending.
        Dim concentrationRows = rows.Select(Function(row) (Stage:=SafeStr(row, "Stage"), Accounts:=SafeInt(row, "TotalAccounts"), Balance:=SafeDec(row, "Balance"))).Where(Function(stageRow) stageRow.Accounts > 0 Or stageRow.Balance <> 0D).OrderByDescending(Function(stageRow) stageRow.Balance).ThenByDescending(Function(stageRow) stageRow.Accounts).ToList()

        Dim sb As New StringBuilder()
        sb.Append(SectionHeader("DELINQUENCIES"))

        'Summary stats for delinquencies
        sb.AppendLine("<table class=""summary-boxes""><tr>")
        sb.Append(SummaryBox("Accounts", FmtNum(totalAccounts)))
        sb.Append(SummaryBox("Total Balance", FmtCur(totalBalance)))
        sb.AppendLine("</tr></table>")

        'Concentration table (balance breakdown by stage)
        sb.AppendLine("<div class=""category-label"">Delinquency Concentration</div>")
        sb.AppendLine("<table class=""concentration-table"">")
        sb.AppendLine("  <thead><tr><th>Stage</th><th class=""align-right""># Accounts</th><th class=""align-right"">Balance</th><th class=""align-right"">% of Total Balance</th></tr></thead>")
        sb.AppendLine("  <tbody>")
        If concentrationRows.Count = 0 Then
            sb.AppendLine("  <tr><td colspan=""4"" class=""empty-note"">No concentration data available for this period.</td></tr>")
        Else
            For Each stageRow In concentrationRows
                ' Each stage's share of the summed balance. Stages of 3000 and 1000 show 75.0% and
                ' 25.0%, and a zero total shows 0.0% instead of dividing.
                Dim pctBalance = If(totalBalance = 0D, 0D, (stageRow.Balance / totalBalance) * 100D)
                sb.AppendLine("  <tr>")
                sb.AppendLine("    <td>" & Enc(stageRow.Stage) & "</td><td class=""align-right"">" & FmtNum(stageRow.Accounts) & "</td><td class=""align-right"">" & FmtCurDet(stageRow.Balance) & "</td><td class=""align-right"">" & pctBalance.ToString("N1") & "%</td>")
                sb.AppendLine("  </tr>")
            Next
        End If
        ' The Total row is written even when no stage row is. It shows 0.0% when the balance total
        ' is zero and 100.0% otherwise.
        sb.AppendLine("  <tr class=""total-row""><td>Total</td><td class=""align-right"">" & FmtNum(totalAccounts) & "</td><td class=""align-right"">" & FmtCurDet(totalBalance) & "</td><td class=""align-right"">" & If(totalBalance = 0D, "0.0%", "100.0%") & "</td></tr>")
        sb.AppendLine("  </tbody></table>")

        Return sb.ToString()
    End Function

    Private Function BuildViolations(ds As DataSet) As String
        Dim table = If(ds.Tables.Contains("ViolationBreakdown"), ds.Tables("ViolationBreakdown"), Nothing)
        'Use specific columns matching old report's Violation Closed logic (ClosedCount misses some closed statuses)
        Dim openCount = SumColumn(table, "OpenCount")
        Dim pastDueCount = SumColumn(table, "PastDueCount")
        Dim categoryCount = SumColumn(table, "CategoryCount") 'New Violations (all violations received in period)
        ' Must stay identical to the violation closed formula in BuildExecutiveSummary so both
        ' places report the same number.
        Dim closedCount = categoryCount - openCount - pastDueCount -
                          SumColumn(table, "MonitoredCount") - SumColumn(table, "RequestCount") -
                          SumColumn(table, "OtherStatusCount")

        Dim sb As New StringBuilder()
        sb.Append(SectionHeader("VIOLATIONS"))

        'Summary stats: Open, Closed, Past Due, New This Period (CategoryCount = total violations received in period)
        sb.AppendLine("<table class=""summary-boxes""><tr>")
        sb.Append(SummaryBox("Open", FmtNum(openCount)))
        sb.Append(SummaryBox("Closed", FmtNum(closedCount)))
        sb.Append(SummaryBox("Past Due", FmtNum(pastDueCount)))
        ' New This Period shows the raw CategoryCount sum, the same total the closed figure was
        ' subtracted from.
        sb.Append(SummaryBox("New This Period", FmtNum(categoryCount)))
        sb.AppendLine("</tr></table>")

        ' Bars are scaled against the largest CategoryCount in this same breakdown table.
        sb.Append(BuildCategoryList("Top Categories by Count", table, "CategoryName", "CategoryCount"))
        Return sb.ToString()
    End Function

    Private Function BuildMaintenanceAndWorkOrders(ds As DataSet) As String
        Dim table = If(ds.Tables.Contains("MaintenanceBreakdown"), ds.Tables("MaintenanceBreakdown"), Nothing)
        Dim openCount = SumColumn(table, "OpenCount")
        Dim pastDueCount = SumColumn(table, "PastDueCount")

        'New work orders this period (total received in period)
        Dim categoryCount = SumColumn(table, "CategoryCount")
        ' Mirrors the violation formula, but with ServiceRequestCount, and must match the work
        ' order closed count in BuildExecutiveSummary.
        Dim closedCount = categoryCount - openCount - pastDueCount - SumColumn(table, "MonitoredCount") - SumColumn(table, "ServiceRequestCount") - SumColumn(table, "OtherStatusCount")

        Dim sb As New StringBuilder()
        sb.Append(SectionHeader("MAINTENANCE &amp; WORK ORDERS"))

        'Summary stats for work orders
        sb.AppendLine("<table class=""summary-boxes""><tr>")
        sb.Append(SummaryBox("Open", FmtNum(openCount)))
        sb.Append(SummaryBox("Closed", FmtNum(closedCount)))
        sb.Append(SummaryBox("Past Due", FmtNum(pastDueCount)))
        sb.AppendLine("</tr></table>")

        'Category breakdown chart
        sb.Append(BuildCategoryList("Work Orders by Category", table, "CategoryName", "CategoryCount"))
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Only the three status sums are shown. This section lists no categories from the breakdown.
    ''' </summary>
    Private Function BuildArchitecturalRequests(ds As DataSet) As String
        Dim table = If(ds.Tables.Contains("ArchitecturalBreakdown"), ds.Tables("ArchitecturalBreakdown"), Nothing)
        'Use status-type counts: Approved, InProcess (Pending), Rejected (Denied)
        Dim approvedCount = SumColumn(table, "ApprovedCount")
        Dim inProcessCount = SumColumn(table, "InProcessCount")
        Dim rejectedCount = SumColumn(table, "RejectedCount")

        Dim sb As New StringBuilder()
        sb.Append(SectionHeader("ARCHITECTURAL REQUESTS (ARC/ACC)"))

        'Summary stats for architectural requests
        sb.AppendLine("<table class=""summary-boxes""><tr>")
        sb.Append(SummaryBox("Approved", FmtNum(approvedCount)))
        sb.Append(SummaryBox("Pending", FmtNum(inProcessCount)))
        sb.Append(SummaryBox("Denied", FmtNum(rejectedCount)))
        sb.AppendLine("</tr></table>")

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' A missing or empty InvoiceStatusSummary yields only the empty note, with no title for either
    ''' group.
    ''' </summary>
    Private Function BuildInvoices(ds As DataSet) As String
        Dim table = If(ds.Tables.Contains("InvoiceStatusSummary"), ds.Tables("InvoiceStatusSummary"), Nothing)

        Dim sb As New StringBuilder()
        sb.Append(SectionHeader("INVOICES"))

        If table Is Nothing OrElse table.Rows.Count = 0 Then
            sb.AppendLine("<div class=""empty-note"">No invoice status activity for this period.</div>")
        Else
            'Group awaiting statuses first, then uncommon statuses
            Dim awaitingRows As New List(Of (Status As String, Count As Integer))()
            For Each row As DataRow In table.Rows
                Dim statusText = SafeStr(row, "StatusText")
                Dim statusCount = SafeInt(row, "StatusCount")
                awaitingRows.Add((statusText, statusCount))
            Next

            ' A status goes to the awaiting group when it contains Awaiting anywhere, in any case,
            ' or equals one of the two Ready literals. The next query uses the exact negation, so
            ' each status lands in exactly one group. Both groups sort by count descending, then
            ' by status text.
            Dim awaitingStatuses = awaitingRows.
                Where(Function(s) s.Status.IndexOf("Awaiting", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
                                  String.Equals(s.Status, "Ready to Pay", StringComparison.OrdinalIgnoreCase) OrElse
                                  String.Equals(s.Status, "Ready to Paid", StringComparison.OrdinalIgnoreCase)).
                OrderByDescending(Function(item) item.Count).ThenBy(Function(item) item.Status).ToList()
            Dim otherStatuses = awaitingRows.
                Where(Function(s) s.Status.IndexOf("Awaiting", StringComparison.OrdinalIgnoreCase) < 0 AndAlso Not String.Equals(s.Status, "Ready to Pay", StringComparison.OrdinalIgnoreCase) AndAlso Not String.Equals(s.Status, "Ready to Paid", StringComparison.OrdinalIgnoreCase)).
                OrderByDescending(Function(item) item.Count).ThenBy(Function(item) item.Status).ToList()

            'Awaiting Statuses: summary boxes with longer labels
            If awaitingStatuses.Count > 0 Then
                sb.AppendLine("<div class=""category-bar-title"">Awaiting Statuses</div>")
                sb.AppendLine("<table class=""summary-boxes""><tr>")
                For Each item In awaitingStatuses
                    ' SummaryBox writes labels raw so that entities such as &mdash; work. Status
                    ' text from the database must therefore be encoded here.
                    sb.Append(SummaryBox(Enc(item.Status), FmtNum(item.Count)))
                Next
                sb.AppendLine("</tr></table>")
            End If

            'Other Statuses: one bar per row, only for uncommon statuses
            If otherStatuses.Count > 0 Then
                ' Other statuses are drawn as bars scaled to the largest count within that group
                ' only, not across all invoice statuses.
                sb.Append(BuildInvoiceStatusBarList("Other Statuses", otherStatuses))
            End If
        End If

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' The header row is always written. The body has one row per policy, or a single six-column
    ''' empty-state row.
    ''' </summary>
    Private Function BuildInsurance(ds As DataSet) As String
        Dim table = If(ds.Tables.Contains("Insurance"), ds.Tables("Insurance"), Nothing)
        Dim sb As New StringBuilder()
        sb.Append(SectionHeader("INSURANCE"))
        'Policy table

        sb.AppendLine("<table class=""data-table"">")
        sb.AppendLine("  <thead><tr><th>Type</th><th>Policy Name</th><th>Carrier</th><th>Policy Number</th><th class=""align-center"">Expiration</th><th class=""align-right"">Amount</th></tr></thead>")
        sb.AppendLine("  <tbody>")
        If table Is Nothing OrElse table.Rows.Count = 0 Then
            sb.AppendLine("  <tr><td colspan=""6"" class=""empty-note"">No insurance policies found.</td></tr>")
        Else
            For Each row As DataRow In table.Rows
                Dim amount As String = ""
                ' Amount stays blank when the column is missing or null, rather than showing the
                ' $0.00 that SafeDec's default would give.
                If row.Table.Columns.Contains("Amount") AndAlso row("Amount") IsNot DBNull.Value Then
                    amount = FmtCurDet(SafeDec(row, "Amount"))
                End If
                sb.AppendLine("  <tr>")
                sb.AppendLine("    <td>" & Enc(SafeStr(row, "InsuranceType")) & "</td><td>" & Enc(SafeStr(row, "Name")) & "</td><td>" & Enc(SafeStr(row, "InsuranceCompany")) & "</td>")
                ' The expiration text passes through FmtDate, so a value that is not a date shows
                ' as stored, encoded.
                sb.AppendLine("    <td>" & Enc(SafeStr(row, "PolicyNumber")) & "</td><td class=""align-center"">" & Enc(FmtDate(row, "ExpirationDate")) & "</td><td class=""align-right"">" & Enc(amount) & "</td>")
                sb.AppendLine("  </tr>")
            Next
        End If
        sb.AppendLine("  </tbody></table>")
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Always renders all four detail tables in this order. Tables that were not loaded, for
    ''' example when appendix details are off, arrive as Nothing and render as empty-state rows.
    ''' </summary>
    Private Function BuildAppendixDetailTables(ds As DataSet) As String
        Dim sb As New StringBuilder()
        sb.Append(SectionHeader("APPENDIX - DETAIL TABLES"))

        'Violations detail
        sb.Append(BuildViolationsDetailTable(If(ds.Tables.Contains("ViolationDetail"), ds.Tables("ViolationDetail"), Nothing)))
        'Maintenance & work orders detail
        sb.Append(BuildWorkOrdersDetailTable(If(ds.Tables.Contains("MaintenanceDetail"), ds.Tables("MaintenanceDetail"), Nothing)))
        'Architectural detail
        sb.Append(BuildArchitecturalRequestsDetailTable(If(ds.Tables.Contains("ArchitecturalDetail"), ds.Tables("ArchitecturalDetail"), Nothing)))
        'Delinquency detail
        sb.Append(BuildDelinquencyDetailTable(If(ds.Tables.Contains("DelinquencyDetail"), ds.Tables("DelinquencyDetail"), Nothing)))
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Column names such as Latest Status Date contain spaces and must match the procedure's result
    ''' exactly. A missing column renders as a blank cell, not an error.
    ''' </summary>
    Private Shared Function BuildViolationsDetailTable(table As DataTable) As String
        Dim sb As New StringBuilder()
        sb.AppendLine("<div class=""category-label"">Violations Detail</div>")
        sb.AppendLine("<table class=""data-table""><thead><tr><th>Violation Number</th><th>Date</th><th>Latest Status Date</th><th>Category</th><th>Location</th><th>Status</th><th>Notes</th></tr></thead><tbody>")
        If table Is Nothing OrElse table.Rows.Count = 0 Then
            sb.AppendLine("  <tr><td colspan=""7"" class=""empty-note"">No violation detail records for this period.</td></tr>")
        Else
            For Each row As DataRow In table.Rows
                sb.AppendLine("  <tr>")
                sb.AppendLine("    <td>" & Enc(SafeStr(row, "ViolationNumber")) & "</td><td>" & Enc(FmtDate(row, "Date")) & "</td><td>" & Enc(FmtDate(row, "Latest Status Date")) & "</td><td>" & Enc(SafeStr(row, "Category")) & "</td><td>" & Enc(SafeStr(row, "Location")) & "</td><td>" & Enc(SafeStr(row, "Status")) & "</td><td>" & Enc(SafeStr(row, "Notes")) & "</td>")
                sb.AppendLine("  </tr>")
            Next
        End If
        sb.AppendLine("  </tbody></table>")
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Columns of MaintenanceDetail are read by name. The empty row's colspan of 7 matches the
    ''' seven headers.
    ''' </summary>
    Private Shared Function BuildWorkOrdersDetailTable(table As DataTable) As String
        Dim sb As New StringBuilder()
        sb.AppendLine("<div class=""category-label"">Work Orders Detail</div>")
        sb.AppendLine("<table class=""data-table""><thead><tr><th>Work Order Number</th><th>Opened</th><th>Latest Status Date</th><th>Category</th><th>Location</th><th>Problem Status</th><th>Status</th></tr></thead><tbody>")
        If table Is Nothing OrElse table.Rows.Count = 0 Then
            sb.AppendLine("  <tr><td colspan=""7"" class=""empty-note"">No work order detail records for this period.</td></tr>")
        Else
            For Each row As DataRow In table.Rows
                sb.AppendLine("  <tr>")
                sb.AppendLine("    <td>" & Enc(SafeStr(row, "WorkOrderNumber")) & "</td><td>" & Enc(FmtDate(row, "Opened")) & "</td><td>" & Enc(FmtDate(row, "Latest Status Date")) & "</td><td>" & Enc(SafeStr(row, "Category")) & "</td><td>" & Enc(SafeStr(row, "Location")) & "</td><td>" & Enc(SafeStr(row, "ProblemStatusText")) & "</td><td>" & Enc(SafeStr(row, "Status")) & "</td>")
                sb.AppendLine("  </tr>")
            Next
        End If
        sb.AppendLine("  </tbody></table>")
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Submitted and Next Action Date go through FmtDate and show as MMM d, yyyy when they parse.
    ''' Other cells are plain encoded text.
    ''' </summary>
    Private Shared Function BuildArchitecturalRequestsDetailTable(table As DataTable) As String
        Dim sb As New StringBuilder()
        sb.AppendLine("<div class=""category-label"">Architectural Requests Detail</div>")
        sb.AppendLine("<table class=""data-table""><thead><tr><th>Application Number</th><th>Submitted</th><th>Next Action Date</th><th>Type</th><th>Location</th><th>Status</th><th>Notes</th></tr></thead><tbody>")
        If table Is Nothing OrElse table.Rows.Count = 0 Then
            sb.AppendLine("  <tr><td colspan=""7"" class=""empty-note"">No architectural detail records for this period.</td></tr>")
        Else
            For Each row As DataRow In table.Rows
                sb.AppendLine("  <tr>")
                sb.AppendLine("    <td>" & Enc(SafeStr(row, "ApplicationNumber")) & "</td><td>" & Enc(FmtDate(row, "Submitted")) & "</td><td>" & Enc(FmtDate(row, "Next Action Date")) & "</td><td>" & Enc(SafeStr(row, "Type")) & "</td><td>" & Enc(SafeStr(row, "Location")) & "</td><td>" & Enc(SafeStr(row, "Status")) & "</td><td>" & Enc(SafeStr(row, "Notes")) & "</td>")
                sb.AppendLine("  </tr>")
            Next
        End If
        sb.AppendLine("  </tbody></table>")
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Balance is formatted with cents by FmtCurDet and, unlike the text cells, is not encoded
    ''' because its text is produced locally.
    ''' </summary>
    Private Shared Function BuildDelinquencyDetailTable(table As DataTable) As String
        Dim sb As New StringBuilder()
        sb.AppendLine("<div class=""category-label"">Delinquency Detail</div>")
        sb.AppendLine("<table class=""data-table""><thead><tr><th>Account Number</th><th>Location</th><th>Stage</th><th class=""align-right"">Balance</th><th>Stage Date</th><th>Notes</th></tr></thead><tbody>")
        If table Is Nothing OrElse table.Rows.Count = 0 Then
            sb.AppendLine("  <tr><td colspan=""6"" class=""empty-note"">No delinquency detail records for this period.</td></tr>")
        Else
            For Each row As DataRow In table.Rows
                sb.AppendLine("  <tr>")
                sb.AppendLine("    <td>" & Enc(SafeStr(row, "AccountNumber")) & "</td><td>" & Enc(SafeStr(row, "Location")) & "</td><td>" & Enc(SafeStr(row, "Stage")) & "</td><td class=""align-right"">" & FmtCurDet(SafeDec(row, "Balance")) & "</td><td>" & Enc(FmtDate(row, "StageDate")) & "</td><td>" & Enc(SafeStr(row, "Notes")) & "</td>")
                sb.AppendLine("  </tr>")
            Next
        End If
        sb.AppendLine("  </tbody></table>")
        Return sb.ToString()
    End Function

#End Region

#Region " Layout Helpers "

    Private Shared Function SectionHeader(ByVal title As String) As String
        ' The title is written raw, so callers pass literal text and write "&" as &amp;
        ' themselves.
        Return "<table class=""section-header-bar""><tr><td>" & title & "</td></tr></table>" & vbLf
    End Function

    ''' <summary>
    ''' Label, value and sub-text are all written raw, so callers must encode any database text
    ''' themselves, as BuildInvoices does. Values passed in here are already formatted numbers.
    ''' </summary>
    Private Shared Function SummaryBox(ByVal label As String, ByVal value As String, ByVal subText As String) As String
        Dim sb As New StringBuilder()
        sb.AppendLine("    <td class=""summary-box"">")
        sb.AppendLine("      <div class=""box-label"">" & label & "</div>")
        sb.AppendLine("      <div class=""box-value"">" & value & "</div>")
        ' The sub-text div is left out when it is empty, which is what the two-argument overload
        ' relies on.
        If Not String.IsNullOrEmpty(subText) Then
            sb.AppendLine("      <div class=""box-sub"">" & subText & "</div>")
        End If
        sb.AppendLine("    </td>")
        Return sb.ToString()
    End Function

    Private Shared Function SummaryBox(ByVal label As String, ByVal value As String) As String
        Return SummaryBox(label, value, "")
    End Function

    Private Shared Function InfoRow(ByVal label As String, ByVal value As String) As String
        ' The label may hold entities such as &amp; and is written raw. Only the value is encoded.
        Return "  <tr><td class=""info-label"">" & label & "</td><td class=""info-value"">" & Enc(value) & "</td></tr>" & vbLf
    End Function

    ''' <summary>
    ''' If the role field has embedded dates (e.g. "President (4/6/2025 - 4/6/2027))"),
    ''' splits it into role name and formatted term. Otherwise returns role as-is with empty term.
    ''' </summary>
    Private Shared Function ExtractTermFromRole(ByVal role As String) As (String, String)
        ' An empty role returns an empty role and term; If(role, "") turns Nothing into an empty
        ' string.
        If String.IsNullOrEmpty(role) Then Return (If(role, ""), "")

        'Match date patterns: M/d/yyyy or MM/dd/yyyy
        Dim datePattern = New Regex("\d{1,2}/\d{1,2}/\d{4}")
        Dim match = datePattern.Match(role)
        If Not match.Success Then Return (role, "")

        'Extract the date range from the match position
        Dim start = match.Index
        'Find end of date range: look for closing paren or end of string
        Dim closeParenIdx = role.IndexOf(")"c, start)
        If closeParenIdx < 0 Then closeParenIdx = role.Length
        Dim rangeLen = Math.Min(closeParenIdx, role.Length) - start
        Dim rawTerm = role.Substring(start, rangeLen).Trim()

        'Strip the date range and any surrounding parens/separators from the role
        Dim cleanRole As String
        'Check if there's a " - " separator right before the date
        If start >= 3 AndAlso role.Substring(start - 3, 3) = " - " Then
            cleanRole = role.Substring(0, start - 3) & If(closeParenIdx < role.Length, role.Substring(closeParenIdx), "")
        ElseIf start >= 1 AndAlso role(start - 1) = "("c Then
            cleanRole = role.Substring(0, start - 1) & If(closeParenIdx + 1 <= role.Length, role.Substring(closeParenIdx + 1), "")
        Else
            cleanRole = role.Substring(0, start) & If(closeParenIdx + 1 <= role.Length, role.Substring(closeParenIdx + 1), "")
        End If
        cleanRole = cleanRole.Trim()

        'Format the raw term: reformat dates
        Dim term = FormatRawTerm(rawTerm)

        Return (cleanRole, term)
    End Function

    ''' <summary>
    ''' Takes a raw term string like "4/6/2025-4/6/2027" and formats dates as "Apr 2025".
    ''' </summary>
    Private Shared Function FormatRawTerm(ByVal rawTerm As String) As String
        If String.IsNullOrEmpty(rawTerm) Then Return ""

        'Split on the dash that follows the start date
        Dim rangeMatch = Regex.Match(rawTerm, "^(\d{1,2}/\d{1,2}/\d{4})-(.+)$")

        If rangeMatch.Success Then
            Dim startPart = rangeMatch.Groups(1).Value
            Dim endPart = rangeMatch.Groups(2).Value.Trim()
            Dim parsedStart As Date
            Dim formattedStart = If(Date.TryParse(startPart, parsedStart), parsedStart.ToString("MMM yyyy"), startPart)
            Dim parsedEnd As Date
            Dim formattedEnd = If(Date.TryParse(endPart, parsedEnd), parsedEnd.ToString("MMM yyyy"), endPart)
            Return formattedStart & " - " & formattedEnd
        End If

        'Single date
        Dim parsedSingle As Date
        ' Without a range match, the whole text is tried as one date; if that fails, it is
        ' returned unchanged. TryParse uses the current culture, so day-first cultures read the
        ' digits differently.
        If Date.TryParse(rawTerm, parsedSingle) Then
            Return parsedSingle.ToString("MMM yyyy")
        End If

        Return rawTerm
    End Function

    ''' <summary>
    ''' Used for violation and work order categories. The title is written raw, while item names are
    ''' encoded.
    ''' </summary>
    Private Function BuildCategoryList(ByVal title As String, ByVal table As DataTable, ByVal nameCol As String, ByVal countCol As String) As String
        Dim sb As New StringBuilder()
        sb.AppendLine("<div class=""category-bar-title"">" & title & "</div>")

        If table Is Nothing OrElse table.Rows.Count = 0 Then
            sb.AppendLine("<div class=""empty-note"">No data available.</div>")
            Return sb.ToString()
        End If

        Dim items As New List(Of (Name As String, Count As Integer))()
        For Each row As DataRow In table.Rows
            ' Missing or null names show as Unknown, and missing or unconvertible counts as 0.
            items.Add((SafeStr(row, nameCol, "Unknown"), SafeInt(row, countCol)))
        Next

        Dim topItems = items.OrderByDescending(Function(i) i.Count).ThenBy(Function(i) i.Name).ToList()
        ' The largest count, floored at 1, sets the 100% width: counts 12, 6 and 0 give 100, 50
        ' and 0. The floor keeps an all-zero table from dividing by zero.
        Dim maxCount = Math.Max(1, If(topItems.Count <> 0, topItems.Max(Function(i) i.Count), 1))
        sb.AppendLine("<div class=""category-bars"">")
        For Each item In topItems
            ' In VB, / on integers is Double division, and the result is converted to Decimal for
            ' formatting. The 0.## format with en-US always writes a period, so 1 of 3 gives
            ' width:33.33%.
            Dim pct = CDec(If(maxCount = 0, 0, (item.Count / maxCount) * 100))

            sb.AppendLine("  <table class=""category-bar-row""><tr><td>")
            sb.AppendLine("    <div class=""category-bar-text"">" & Enc(item.Name) & " (" & FmtNum(item.Count) & ")</div>")
            sb.AppendLine("    <div class=""category-bar-track"">")
            sb.AppendLine("      <div class=""category-bar-fill"" style=""width:" & pct.ToString("0.##", UsCulture) & "%;""></div>")
            sb.AppendLine("    </div>")
            sb.AppendLine("  </td></tr></table>")
        Next
        sb.AppendLine("</div>")
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Bar width is each SortAmount over the largest, floored at 1, so amounts of 5000 and 1250
    ''' give 100% and 25%. The label shows the name, the account type or Unspecified, and the signed
    ''' actual with cents.
    ''' </summary>
    Private Function BuildFinancialAmountBarList(ByVal title As String, rows As List(Of (Name As String, AccountType As String, Actual As Decimal, Budget As Decimal, Variance As Decimal, VariancePct As Decimal, SortAmount As Decimal))) As String
        Dim sb As New StringBuilder()
        sb.AppendLine("<div class=""category-bar-title"">" & title & "</div>")

        If rows.Count = 0 Then
            sb.AppendLine("<div class=""empty-note"">No additional categories.</div>")
            Return sb.ToString()
        End If

        ' The 1 floor also means that when every amount is below one, bars are measured against 1
        ' itself. An amount of 0.5 then fills half the track.
        Dim maxActual As Decimal = Math.Max(1D, rows.Max(Function(r) r.SortAmount))

        sb.AppendLine("<div class=""category-bars"">")
        For Each item In rows
            Dim pct = (item.SortAmount / maxActual) * 100D
            Dim accountType = If(String.IsNullOrWhiteSpace(item.AccountType), "Unspecified", item.AccountType)
            Dim labelText As String = item.Name & " (" & accountType & ") - " & FmtCurDet(item.Actual)

            sb.AppendLine("  <table class=""category-bar-row""><tr><td>")
            sb.AppendLine("    <div class=""category-bar-text"">" & Enc(labelText) & "</div>")
            sb.AppendLine("    <div class=""category-bar-track"">")
            sb.AppendLine("      <div class=""category-bar-fill"" style=""width:" & pct.ToString("0.##", UsCulture) & "%;""></div>")
            sb.AppendLine("    </div>")
            ' The sub-line shows the variance with cents, FmtPct's signed percentage such as
            ' +20.0%, and the budget with cents.
            sb.AppendLine("    <div class=""category-bar-sub"">Variance: " & FmtCurDet(item.Variance) & " (" & FmtPct(item.VariancePct) & ") | Budget: " & FmtCurDet(item.Budget) & "</div>")
            sb.AppendLine("  </td></tr></table>")
        Next
        sb.AppendLine("</div>")
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Same bar layout as BuildCategoryList, scaled to the largest count among the given statuses.
    ''' Counts 8 and 2 give 100% and 25%.
    ''' </summary>
    Private Function BuildInvoiceStatusBarList(ByVal title As String, ByVal statuses As List(Of (Status As String, Count As Integer))) As String
        Dim sb As New StringBuilder()
        sb.AppendLine("<div class=""category-bar-title"">" & title & "</div>")

        If statuses.Count = 0 Then
            sb.AppendLine("<div class=""empty-note"">No additional statuses.</div>")
            Return sb.ToString()
        End If

        ' The floor of 1 keeps an all-zero list from dividing by zero; every bar then has zero
        ' width.
        Dim maxCount = Math.Max(1, statuses.Max(Function(s) s.Count))

        sb.AppendLine("<div class=""category-bars"">")
        For Each item In statuses
            Dim pct = CDec((item.Count / maxCount) * 100)

            sb.AppendLine("  <table class=""category-bar-row""><tr><td>")
            sb.AppendLine("    <div class=""category-bar-text"">" & Enc(item.Status) & " (" & FmtNum(item.Count) & ")</div>")
            sb.AppendLine("    <div class=""category-bar-track"">")
            sb.AppendLine("      <div class=""category-bar-fill"" style=""width:" & pct.ToString("0.##", UsCulture) & "%;""></div>")
            sb.AppendLine("    </div>")
            sb.AppendLine("  </td></tr></table>")
        Next
        sb.AppendLine("</div>")
        Return sb.ToString()
    End Function

#End Region

#Region " Formatting Helpers "

    ''' <summary>
    ''' All database text passes through here. Nothing becomes an empty string before HTML encoding,
    ''' so callers need no null checks.
    ''' </summary>
    Private Shared Function Enc(ByVal value As String) As String
        Return HttpUtility.HtmlEncode(If(value, ""))
    End Function

    ''' <summary>
    ''' Whole dollars in en-US format: 1234.4 shows as $1,234. Used for headline balances, while
    ''' tables use FmtCurDet with cents.
    ''' </summary>
    Private Shared Function FmtCur(ByVal value As Decimal) As String
        Return value.ToString("C0", UsCulture)
    End Function

    ''' <summary>
    ''' Two-decimal en-US currency, for example 1234.5 shows as $1,234.50. Used in detail and
    ''' concentration tables and bar labels.
    ''' </summary>
    Private Shared Function FmtCurDet(ByVal value As Decimal) As String
        Return value.ToString("C2", UsCulture)
    End Function

    ''' <summary>
    ''' The three-section format always shows a sign: 20 gives +20.0%, -5 gives -5.0%, and zero
    ''' gives 0.0%.
    ''' </summary>
    Private Shared Function FmtPct(ByVal value As Decimal) As String
        Return value.ToString("+0.0;-0.0;0.0", UsCulture) & "%"
    End Function

    ''' <summary>
    ''' Whole numbers with thousands separators: 1200 shows as 1,200.
    ''' </summary>
    Private Shared Function FmtNum(ByVal value As Integer) As String
        Return value.ToString("N0", UsCulture)
    End Function

    ''' <summary>
    ''' Date values are formatted directly as MMM d, yyyy. Other values are parsed as text first,
    ''' and text that does not parse is returned as is for the caller to encode. A missing row, a
    ''' missing column or DBNull gives an empty string.
    ''' </summary>
    Private Shared Function FmtDate(ByVal row As DataRow, ByVal columnName As String) As String
        If row Is Nothing Then Return ""
        If Not row.Table.Columns.Contains(columnName) Then Return ""
        If row(columnName) Is DBNull.Value Then Return ""
        Dim value = row(columnName)
        If TypeOf value Is Date Then
            Return CType(value, Date).ToString("MMM d, yyyy")
        End If
        Dim rawText = If(value Is Nothing, Nothing, value.ToString())
        rawText = If(rawText, "")
        Dim parsed As Date
        If Date.TryParse(rawText, parsed) Then
            Return parsed.ToString("MMM d, yyyy")
        End If
        Return rawText
    End Function

    ''' <summary>
    ''' The Mod 100 check gives the teens th, so 1 is 1st, 11 is 11th, 22 is 22nd and 113 is 113th.
    ''' Zero and negative values return the bare number.
    ''' </summary>
    Private Shared Function OrdinalSuffix(ByVal day As Integer) As String
        If day <= 0 Then Return day.ToString()
        Dim suffix As String
        Select Case day Mod 100
            Case 11, 12, 13
                suffix = "th"
            Case Else
                Select Case day Mod 10
                    Case 1 : suffix = "st"
                    Case 2 : suffix = "nd"
                    Case 3 : suffix = "rd"
                    Case Else : suffix = "th"
                End Select
        End Select
        Return day & suffix
    End Function

#End Region

#Region " Safe Accessor Helpers "

    ''' <summary>
    ''' Returns Nothing for a missing or empty table. SafeStr and SafeInt turn that into their
    ''' defaults, so the header and overview still render.
    ''' </summary>
    Private Shared Function GetFirstRow(ByVal ds As DataSet, ByVal tableName As String) As DataRow
        If Not ds.Tables.Contains(tableName) Then Return Nothing
        Dim table As DataTable = ds.Tables(tableName)
        If table Is Nothing OrElse table.Rows.Count = 0 Then Return Nothing
        Return table.Rows(0)
    End Function

    ''' <summary>
    ''' The default applies for a Nothing row, a missing column or DBNull. Any other value uses
    ''' ToString under the current culture.
    ''' </summary>
    Private Shared Function SafeStr(ByVal row As DataRow, ByVal columnName As String, Optional ByVal defaultValue As String = "") As String
        If row Is Nothing Then Return defaultValue
        If Not row.Table.Columns.Contains(columnName) Then Return defaultValue
        If row(columnName) Is DBNull.Value Then Return defaultValue
        Return If(row(columnName)?.ToString(), defaultValue)
    End Function

    ''' <summary>
    ''' Convert.ToInt32 rounds fractional values to the nearest whole number, halves to even, and
    ''' accepts numeric strings. Anything it rejects gives the default rather than an exception.
    ''' </summary>
    Private Shared Function SafeInt(ByVal row As DataRow, ByVal columnName As String, Optional ByVal defaultValue As Integer = 0) As Integer
        If row Is Nothing Then Return defaultValue
        If Not row.Table.Columns.Contains(columnName) Then Return defaultValue
        If row(columnName) Is DBNull.Value Then Return defaultValue
        Try
            Return Convert.ToInt32(row(columnName))
        Catch
            Return defaultValue
        End Try
    End Function

    ''' <summary>
    ''' Works like SafeInt for decimals, so a value that cannot be converted yields 0 unless another
    ''' default is given.
    ''' </summary>
    Private Shared Function SafeDec(ByVal row As DataRow, ByVal columnName As String, Optional ByVal defaultValue As Decimal = 0D) As Decimal
        If row Is Nothing Then Return defaultValue
        If Not row.Table.Columns.Contains(columnName) Then Return defaultValue
        If row(columnName) Is DBNull.Value Then Return defaultValue
        Try
            Return Convert.ToDecimal(row(columnName))
        Catch
            Return defaultValue
        End Try
    End Function

    ''' <summary>
    ''' Sums one column across every row. A missing table or column gives 0, and DBNull or
    ''' unconvertible cells are skipped, so a bad row lowers the sum rather than failing the
    ''' section.
    ''' </summary>
    Private Shared Function SumColumn(ByVal table As DataTable, ByVal columnName As String) As Integer
        If table Is Nothing OrElse Not table.Columns.Contains(columnName) Then Return 0
        Dim total As Integer = 0
        For Each row As DataRow In table.Rows
            If row(columnName) IsNot DBNull.Value Then
                Try
                    total += Convert.ToInt32(row(columnName))
                Catch
                    'Ignore conversion errors on individual rows
                End Try
            End If
        Next
        Return total
    End Function

#End Region

End Class
