' Builds an HTML transaction report for one client and a date range, with one section per posting
' code, each followed by a subtotal, and a grand total after the last section. RunReport runs a
' stored procedure once per posting code and collects the results in the shared DataSet mDS. It
' then calls RunHTMLReport, which walks those tables, resolves each section title through
' GetPCName and stores the finished page in mHTML. If no UserReportDefinition reaches the
' constructor, the page uses a fixed five-column layout built from RunHTMLStyleSection and the
' first GenerateTableHeader. Otherwise the definition sets which columns appear, their order,
' their alignment and the row sort. Failures come back as a False return with the text in the
' ByRef erMsg.
Option Strict Off
Imports CommonClasses
Imports CaliberData
Imports AlmeVo
Imports System.Text
Imports System.Net
Imports DocumentFormat.OpenXml.Wordprocessing
Imports CommonObjects
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports LoggingService
Imports System.Reflection

''' <summary>
''' Business logic that creates the report.
''' </summary>
Public Class ARTransactionReport
    Inherits ReportBase

    ''' <summary>
    ''' Identifies the report.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            ' The returned text is fixed. It does not depend on the title passed to the
            ' constructors, which goes to ReportTitle instead.
            Return "ARTransactionReport"
        End Get
    End Property

    ''' <summary>
    ''' Holds the posting code IDs to report on. RunReport replaces Nothing with an empty list and
    ''' reads each element as an Integer, so each element must convert to Integer under Option
    ''' Strict Off.
    ''' </summary>
    Private mPostingCodes As ArrayList
    ''' <summary>
    ''' PostingCodes to be selected by client
    ''' </summary>
    Public Property PostingCodes() As ArrayList
        Get
            Return mPostingCodes
        End Get
        Set(ByVal Value As ArrayList)
            mPostingCodes = Value
        End Set
    End Property

    ''' <summary>
    ''' Sent as the first procedure argument and printed in the header through ToShortDateString, so
    ''' the header follows the current culture while row dates use a fixed pattern.
    ''' </summary>
    Private mStartDate As Date
    ''' <summary>
    ''' Start date which posting dates need to range from.
    ''' </summary>
    Public Property StartDate() As Date
        Get
            Return mStartDate
        End Get
        Set(ByVal Value As Date)
            mStartDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Sent as the second procedure argument and printed as the right side of the header date
    ''' range.
    ''' </summary>
    Private mEndDate As Date
    ''' <summary>
    ''' End date which posting dates need to go up to.
    ''' </summary>
    Public Property EndDate() As Date
        Get
            Return mEndDate
        End Get
        Set(ByVal Value As Date)
            mEndDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Filled by RunReport and read by RunHTMLReport. If RunHTMLReport is called on its own before
    ''' any RunReport, this is Nothing, and reading its Tables throws inside the inner Try, so the
    ''' call returns False with the exception message.
    ''' </summary>
    Private mDS As DataSet

    ''' <summary>
    ''' RunHTMLReport clears the list at its start and then appends one subtotal per posting code
    ''' table, so the grand total holds only the tables of the current run.
    ''' </summary>
    Private mSubTotals As ArrayList
    ''' <summary>
    ''' An arraylist of subtotals
    ''' </summary>
    Public Property SubTotals() As ArrayList
        Get
            ' Callers can read the per-table subtotals of the last run here, in the order the
            ' tables were rendered.
            Return mSubTotals
        End Get
        Set(ByVal Value As ArrayList)
            ' A list set here does not survive a run, because RunHTMLReport replaces mSubTotals
            ' with a new list before rendering.
            mSubTotals = Value
        End Set
    End Property

    ''' <summary>
    ''' While this stays Nothing, RunHTMLReport uses the fixed layout. Only the second constructor
    ''' can set it.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing

    ''' <summary>
    ''' Leaves mURD as Nothing, so the report renders with the fixed five-column layout.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal aPostingCodes As ArrayList, ByVal dStart As Date, ByVal dEnd As Date)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ARTransactionReport)

        ' ClientID, ReportTitle and ClientName are inherited from ReportBase. They are set after
        ' the base constructor has received the connection parameters and the report type.
        Me.ClientID = iClientID
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        Me.mPostingCodes = aPostingCodes
        Me.mStartDate = dStart
        Me.mEndDate = dEnd
    End Sub

    ''' <summary>
    ''' Same as the first constructor, but it also keeps a user report definition. Passing Nothing
    ''' for urd gives the same behaviour as the first constructor.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal aPostingCodes As ArrayList, ByVal dStart As Date, ByVal dEnd As Date, ByVal urd As UserReportDefinition)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ARTransactionReport)

        Me.ClientID = iClientID
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        Me.mPostingCodes = aPostingCodes
        Me.mStartDate = dStart
        Me.mEndDate = dEnd
        Me.mURD = urd
    End Sub

    ''' <summary>
    ''' Executes the sql statements necessary for the business logic.
    ''' </summary>
    ''' <param name="erMsg">An error message returned if there is an error</param>
    ''' <returns>True for success,  false for error</returns>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        ' The Finally block stops this watch and logs the elapsed time on every exit, including
        ' the early Return False paths.
        Dim watch = Stopwatch.StartNew()
        Try
            Try
                ' A new DataSet on each run discards the tables of any previous run, so only this
                ' run's posting codes are rendered.
                mDS = New DataSet()
                Dim sSQL As String = ""
                Dim iPostingCode As Integer
                ' With Nothing or an empty list, no procedure runs. RunHTMLReport then finds no
                ' tables and produces a page with the header but no sections.
                If Me.mPostingCodes Is Nothing Then
                    Me.mPostingCodes = New ArrayList()
                End If
                ' Each element is converted to Integer here. A non-numeric element throws, and the
                ' inner Catch turns that into erMsg and a False return.
                For Each iPostingCode In Me.mPostingCodes
                    ' The command is built by concatenation in the order start date, end date,
                    ' client ID, posting code. Each value is formatted by xNullFunctions first, so
                    ' the command text depends on that formatting.
                    sSQL = "Exec [RPT_ARTransactionBasedReport] " & xNullFunctions.dNull(Me.mStartDate, 1, True) & ", " & xNullFunctions.dNull(Me.mEndDate, 1, True) & ", " & xNullFunctions.iNull(Me.ClientID, 1, True) & ", " & xNullFunctions.iNull(iPostingCode, 1, True)

                    ' The posting code text is passed along with mDS. RunHTMLReport renders only
                    ' tables whose names are numeric and converts each name back to an ID for
                    ' GetPCName, so the table names must stay numeric posting code IDs. A failed
                    ' call returns at once, and later codes and the HTML step are skipped.
                    If Not DT.SelectFillDataset(sSQL, iPostingCode.ToString(), mDS, erMsg) Then
                        Return False
                    End If
                Next

                ' The HTML is built in the same call, so a successful RunReport leaves mHTML
                ' holding the complete page.
                If Not RunHTMLReport(erMsg) Then Return False
            Catch ex As Exception
                ' Exceptions from the queries or the rendering are not rethrown here. They become
                ' the error message and a False return.
                erMsg = ex.Message
                Return False
            End Try
            ' Reached only when every posting code was queried and the HTML was built without
            ' error.
            Return True
        Catch exc As Exception
            ' The fault is logged before the exception is rethrown unchanged to the caller.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            watch.[Stop]()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    '''    Creates the HTML Style Section
    ''' </summary>
    ''' <param name="HTML">The html string to add the datagrid html to.</param>
    ''' <param name="erMsg">An error message returned if there is an error</param>
    ''' <returns>True for success,  false for error</returns>
    Public Function RunHTMLStyleSection(ByRef HTML As StringBuilder, ByRef erMsg As String) As Boolean

        ' Only the fixed-layout path calls this. It writes the document start, so the builder must
        ' be empty. The user-definition path writes its own head and gets its styles from
        ' Functions.BuildStyleSection.
        Try

            HTML.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            HTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            HTML.Append("<head><title></title>")
            HTML.Append("<script language=""javascript"" type=""text/javascript""> ")
            ' The head closes and the body opens before the style element, so the style block sits
            ' inside the body. The fixed-layout path closes the body only when it writes the grand
            ' total.
            HTML.Append("</script></head><body>")

            HTML.Append("<style type=""text/css"">")

                'Table styles
                HTML.Append(vbCrLf)
                HTML.Append("table.headerStyle {")
                HTML.Append(vbCrLf)
                HTML.Append("background-color: white;")
                HTML.Append(vbCrLf)
                HTML.Append("}")

                'Table style - header.
                HTML.Append(vbCrLf)
                HTML.Append("table.headerStyle th {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;")
                HTML.Append("}")

                'Table style - header.
                HTML.Append(vbCrLf)
                HTML.Append("table.headerStyle td {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
                HTML.Append("}")

                'Table styles
                HTML.Append(vbCrLf)
                HTML.Append("table.bodyStyle {")
                HTML.Append(vbCrLf)
                HTML.Append("background-color: white;")
                HTML.Append(vbCrLf)
                HTML.Append("}")

                'Table style - header.
                HTML.Append(vbCrLf)
                HTML.Append("table.bodyStyle th {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                HTML.Append("cellpadding:0;")
                HTML.Append("border-style:groove;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:2px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:0px;}")

                HTML.Append(vbCrLf)
                ' Matches the client name, title and date range cells that GenerateTableHeader
                ' writes with class header across the full column span.
                HTML.Append("table.bodyStyle td.header {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                HTML.Append("}")


                'Table style - column of GridItems
                HTML.Append(vbCrLf)
                HTML.Append("table.bodyStyle td {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:8pt;")
                ' mso-number-format is a Microsoft Office CSS property. The value \@ asks Excel to
                ' treat cell contents as text when this HTML is opened there, so values such as
                ' account numbers are not reinterpreted as numbers.
                HTML.Append("mso-number-format:\@;")
                HTML.Append(vbCrLf)
                HTML.Append("}")

                'Prevents top header row from repearing in each printed page
                HTML.Append("@media print {")
                ' This applies only when printing. It covers the thead that GenerateTableHeader
                ' writes, which holds the three title rows, the spacer row and the column
                ' headings.
                HTML.Append("thead {display: table-header-group;}")
                HTML.Append("}")

                'Table style - footer of group cell.
                HTML.Append(vbCrLf)
                ' The fixed layout gives each subtotal cell the class total. Only the top border
                ' has width, which draws a line above the subtotal.
                HTML.Append("table.bodyStyle td.total {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:8pt;")
                HTML.Append("cellpadding:0;")
                HTML.Append("border-style:groove;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:0px;}")

                'Table style - footer of grand cell.
                HTML.Append("table.bodyStyle td.grand {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:8pt;")
                HTML.Append("cellpadding:0;")
                HTML.Append("border-style:groove;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:0px;}")

                'paragraph definitions
                HTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")

                'special paragraph definitions
                HTML.Append("p.BorderAround {")
                HTML.Append("font-family:Arial;font-size:8pt;text-align:center;")
                HTML.Append("border-style:groove;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:2px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:2px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:1px;}")

                'special paragraph definitions
                HTML.Append("p.underline {")
                HTML.Append("cellpadding:0;")
                HTML.Append("border-style:groove;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:2px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:0px;}")
                HTML.Append(vbCrLf)

                'paragraph definitions
                HTML.Append("p.break { page-break-before: always; }")
                HTML.Append(vbCrLf)

                'end style tag
                HTML.Append("</style>")
                HTML.Append(vbCrLf)

        Catch ex As Exception
            ' After an exception the builder may already hold part of the style section. The
            ' caller only checks the False return.
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Opens the bodyStyle table and its thead for the fixed layout. It writes three title rows
    ''' spanning columnCount columns, a spacer row and five fixed headings, and leaves the table
    ''' open for the rows that RunHTMLReport appends. RunHTMLReport passes 5, matching the five
    ''' headings, so the title rows span the full width.
    ''' </summary>
    Public Function GenerateTableHeader(ByVal columnCount As Integer, ByRef HTML As StringBuilder, ByRef erMsg As String) As Boolean
        Try
            HTML.Append("<table width=""100%"" border=""0"" class=""bodyStyle"" cellspacing=""0"">")
            HTML.Append(vbCrLf)
            HTML.Append("<thead>")
            HTML.Append(vbCrLf)
            ' Client name and title come from the caller and are HTML-encoded. The dates below are
            ' not encoded, because ToShortDateString produces them.
            HTML.Append("<tr><td class=""header"" colspan=""" & columnCount.ToString() & """ class=""header"">" & WebUtility.HtmlEncode(Me.ClientName) & "</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<tr><td class=""header"" colspan=""" & columnCount.ToString() & """ class=""header""> " & WebUtility.HtmlEncode(Me.ReportTitle) & " </td>")
            HTML.Append(vbCrLf)
            ' Uses the current culture's short date pattern. Rows in RunHTMLReport use a fixed
            ' M/d/yyyy pattern instead.
            HTML.Append("<tr><td class=""header"" colspan=""" & columnCount.ToString() & """ class=""header"">" & Me.StartDate.ToShortDateString() & " - " & Me.EndDate.ToShortDateString() & "</td>")
            HTML.Append(vbCrLf)
            ' A one-cell empty row separates the title rows from the column headings.
            HTML.Append("<tr><td>&nbsp;</td></tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            ' The headings follow the cell order that RunHTMLReport writes for each row: account
            ' number, name, address, posting date, amount. Changing one means changing both.
            HTML.Append("<th align=""left"">Account Number</th>")
            HTML.Append(vbCrLf)
            HTML.Append("<th align=""left"">Name</th>")
            HTML.Append(vbCrLf)
            HTML.Append("<th align=""left"">Address</th>")
            HTML.Append(vbCrLf)
            HTML.Append("<th align=""right"">Posting Date</th>")
            HTML.Append(vbCrLf)
            HTML.Append("<th align=""right"">Amount</th>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            ' The thead is closed but the table is not. RunHTMLReport writes the body rows and,
            ' after the last table, the closing tags.
            HTML.Append("</thead>")
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    '''    Creates the generic html table header html.
    ''' </summary>
    ''' <param name="HTML">The html string to add the datagrid html to.</param>
    ''' <param name="erMsg">An error message returned if there is an error</param>
    ''' <returns>True for success,  false for error</returns>
    Public Function GenerateTableHeader(ByVal URDCols As ArrayList, ByVal columnCount As Integer, ByRef HTML As StringBuilder, ByRef erMsg As String) As Boolean
        ' Writes the same title rows as the fixed version, then one heading per included column of
        ' mURD.URDColumns1 in list order. It reads mURD directly, so with mURD Nothing the loop
        ' throws and the method returns False with the message. RunHTMLReport calls SortColumns
        ' first, so the heading order matches the cell order of each data row.
        Try
            HTML.Append("<table width=""100%"" border=""0"" class=""bodyStyle"" cellspacing=""0"">")
            HTML.Append("<thead>")
            HTML.Append("<tr><td class=""header"" colspan=""" & columnCount.ToString() & """>" & WebUtility.HtmlEncode(Me.ClientName) & "</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<tr><td class=""header"" colspan=""" & columnCount.ToString() & """> " & WebUtility.HtmlEncode(Me.ReportTitle) & " </td>")
            HTML.Append(vbCrLf)
            HTML.Append("<tr><td class=""header"" colspan=""" & columnCount.ToString() & """>" & Me.StartDate.ToShortDateString() & " - " & Me.EndDate.ToShortDateString() & "</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<tr><td>&nbsp;</td></tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            ' Carries the type of the last included non-blank column. A blank column's heading
            ' therefore takes the class of the nearest included non-blank column before it, or
            ' Blank if none precedes it. For example, included columns Name, Blank, Amount give
            ' the classes ARTransName, ARTransName, ARTransAmount.
            Dim [cType] As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
            For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                If urdc.Include = True Then
                    If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                        [cType] = urdc.ColumnType
                    Else
                        ' This writes into the shared column object, so an included blank column
                        ' keeps "&nbsp;" as its DisplayName in mURD after this call. DisplayName
                        ' is not encoded, so the entity renders as a space.
                        urdc.DisplayName = "&nbsp;"
                    End If
                    Select Case urdc.ColumnType
                        Case UserReportDefinition.ColumnTypes.ARTransAccountNumber
                            ' Each known column type gets an empty span with its own fixed id
                            ' after the display name. Nothing in this class puts content into
                            ' these spans.
                            HTML.Append("<th class=""" & [cType].ToString() & """ align=""" & urdc.HeaderAlign & """>" & urdc.DisplayName & "<span id=""acctNum""></span></th>")
                        Case UserReportDefinition.ColumnTypes.ARTransAddress
                            HTML.Append("<th class=""" & [cType].ToString() & """ align=""" & urdc.HeaderAlign & """>" & urdc.DisplayName & "<span id=""address""></span></th>")
                        Case UserReportDefinition.ColumnTypes.ARTransName
                            HTML.Append("<th class=""" & [cType].ToString() & """ align=""" & urdc.HeaderAlign & """>" & urdc.DisplayName & "<span id=""name""></span></th>")
                        Case UserReportDefinition.ColumnTypes.ARTransLotNumber
                            HTML.Append("<th class=""" & [cType].ToString() & """ align=""" & urdc.HeaderAlign & """>" & urdc.DisplayName & "<span id=""lotNum""></span></th>")
                        Case UserReportDefinition.ColumnTypes.ARTransUnitNumber
                            HTML.Append("<th class=""" & [cType].ToString() & """ align=""" & urdc.HeaderAlign & """>" & urdc.DisplayName & "<span id=""unitNum""></span></th>")
                        Case UserReportDefinition.ColumnTypes.ARTransAmount
                            HTML.Append("<th class=""" & [cType].ToString() & """ align=""" & urdc.HeaderAlign & """>" & urdc.DisplayName & "<span id=""amt""></span></th>")
                        Case UserReportDefinition.ColumnTypes.ARTransPostingDate
                            HTML.Append("<th class=""" & [cType].ToString() & """ align=""" & urdc.HeaderAlign & """>" & urdc.DisplayName & "<span id=""pDate""></span></th>")
                        Case Else
                            ' Any other type, including Blank, gets a heading with no span. The
                            ' class still comes from cType.
                            HTML.Append("<th class=""" & [cType].ToString() & """ align=""" & urdc.HeaderAlign & """>" & urdc.DisplayName & "</th>")
                    End Select
                End If
            Next
            ' Only the heading row and the thead are closed. The report table stays open for the
            ' rows RunHTMLReport writes.
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            HTML.Append("</thead>")
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Creates the Html
    ''' </summary>
    ''' <param name="erMsg">An error message returned if there is an error</param>
    ''' <returns>True for success,  false for error</returns>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim watch = Stopwatch.StartNew()
        Try
            Try
                mSubTotals = New ArrayList()
                ' The presence of a user report definition selects the layout. Both branches read
                ' the same tables from mDS and keep subtotals the same way.
                If mURD Is Nothing Then

                    Dim HTML As New StringBuilder("")
                    If Not RunHTMLStyleSection(HTML, erMsg) Then Return False
                    ' The fixed header always has five columns, matching the five cells written
                    ' for each data row below.
                    If Not GenerateTableHeader(5, HTML, erMsg) Then Return False

                    Dim dTable As DataTable
                    For Each dTable In mDS.Tables
                        ' Only tables with numeric names are rendered, and their names are read as
                        ' posting code IDs. Any other table in mDS is skipped, with no title, rows
                        ' or subtotal.
                        If IsNumeric(dTable.TableName) Then
                            Dim sName As String = ""
                            ' One name lookup runs per rendered table. A failure aborts the whole
                            ' report and returns False before mHTML is assigned, so mHTML keeps
                            ' whatever it held before.
                            If Not GetPCName(CInt(dTable.TableName), sName, erMsg) Then Return False
                            ' The section title row has a single cell and no colspan.
                            HTML.Append("<tr><td align=""left""><b><u>" & WebUtility.HtmlEncode(sName) & "</u></b></td></tr>")
                            HTML.Append(vbCrLf)
                            Dim subTotal As Decimal = 0
                            For Each dr As DataRow In dTable.Rows

                                ' Every row must contain the columns DisplayName, PostingDate,
                                ' Amount, AccountNumber and Address1. A missing column makes the
                                ' DataRow indexer throw, which ends as erMsg and a False return.
                                ' Each value goes through xNullFunctions before use.
                                Dim sName1 As String = AlmeVo.xNullFunctions.sNull(dr("DisplayName"), 0, True)
                                Dim dtPostingDate As Date = xNullFunctions.dNull(dr("PostingDate"), 0, True)
                                Dim dAmount As Decimal = xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)
                                Dim sAccountNumber As String = xNullFunctions.sNull(dr("AccountNumber"), 0, True)
                                Dim sAddress As String = xNullFunctions.sNull(dr("Address1"), 0, True)

                                HTML.Append("<tr>")
                                HTML.Append(vbCrLf)
                                HTML.Append("<td align=""left"">" & WebUtility.HtmlEncode(sAccountNumber) & "</td>")
                                HTML.Append(vbCrLf)
                                HTML.Append("<td align=""left"">" & WebUtility.HtmlEncode(sName1) & "</td>")
                                HTML.Append(vbCrLf)
                                HTML.Append("<td align=""left"">" & WebUtility.HtmlEncode(sAddress) & "</td>")
                                HTML.Append(vbCrLf)
                                ' The explicit M/d/yyyy pattern makes row dates independent of
                                ' culture, unlike the header dates.
                                HTML.Append("<td align=""right"">" & dtPostingDate.ToString("M/d/yyyy") & "</td>")
                                HTML.Append(vbCrLf)
                                ' FormatCurrency uses the current culture's currency format. Only
                                ' the text shown is formatted; the Decimal value is what gets
                                ' added to the subtotal.
                                HTML.Append("<td align=""right"">" & FormatCurrency(dAmount) & "</td>")
                                HTML.Append(vbCrLf)
                                HTML.Append("</tr>")
                                HTML.Append(vbCrLf)
                                ' The sum is kept as an unrounded Decimal, so the subtotal is the
                                ' exact sum of the row amounts, not of their displayed text.
                                subTotal = subTotal + dAmount

                            Next dr
                            ' Adds one entry per rendered table, in the order of mDS.Tables. The
                            ' grand total below is summed from these entries.
                            mSubTotals.Add(subTotal)
                            ' The four empty cells push the subtotal into the fifth column, under
                            ' the Amount heading.
                            HTML.Append("<tr>")
                            HTML.Append(vbCrLf)
                            HTML.Append("<td></td>")
                            HTML.Append(vbCrLf)
                            HTML.Append("<td></td>")
                            HTML.Append(vbCrLf)
                            HTML.Append("<td></td>")
                            HTML.Append(vbCrLf)
                            HTML.Append("<td></td>")
                            HTML.Append(vbCrLf)
                            HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(xNullFunctions.decNull(subTotal, 0, True, Nothing)) & "</td>")
                            HTML.Append(vbCrLf)
                            HTML.Append("</tr>")
                            HTML.Append(vbCrLf)
                            ' The test uses the table's position among all tables in mDS, not only
                            ' the numeric ones. If the final table has a non-numeric name, this
                            ' block never runs, and the page gets no grand total and no closing
                            ' tags.
                            If mDS.Tables.IndexOf(dTable) = mDS.Tables.Count - 1 Then
                                If mSubTotals.Count > 0 Then
                                    Dim grandTotal As Decimal = 0
                                    Dim subT As Decimal
                                    ' The grand total is the sum of every entry in mSubTotals,
                                    ' that is, the tables printed in this run. For example,
                                    ' subtotals 120.50 and -20.00 give 100.50.
                                    For Each subT In mSubTotals
                                        grandTotal = grandTotal + subT
                                    Next
                                    ' After a spacer row, the total row has three empty cells, the
                                    ' Total: label in the fourth and the grand total in the fifth,
                                    ' under Amount.
                                    HTML.Append("<tr><td>&nbsp;</td></tr>")
                                    HTML.Append(vbCrLf)
                                    HTML.Append("<tr>")
                                    HTML.Append(vbCrLf)
                                    HTML.Append("<td></td><td></td><td></td>")
                                    HTML.Append(vbCrLf)
                                    HTML.Append("<td align=""right""><b>Total:</b></td>")
                                    HTML.Append(vbCrLf)
                                    HTML.Append("<td class=""grand"" align=""right"">" & FormatCurrency(grandTotal).ToString() & "</td>")
                                    HTML.Append(vbCrLf)
                                    ' In the fixed layout, the table, body and html closing tags
                                    ' are written only here, inside the last-table branch.
                                    HTML.Append("</table>")
                                    HTML.Append(vbCrLf)
                                    HTML.Append("</body>")
                                    HTML.Append(vbCrLf)
                                    HTML.Append("</html>")
                                    HTML.Append(vbCrLf)
                                End If
                            End If
                        End If
                    Next dTable
                    ' mHTML is assigned only after every table has rendered without a failed name
                    ' lookup.
                    mHTML = HTML.ToString
                Else
                    ' Sorting the columns first makes the amount position below, the header order
                    ' and each row's cell order all follow the same sequence.
                    mURD.SortColumns()
                    ' Counts only included columns. For example, with included columns
                    ' AccountNumber, Name, Amount in that order, iAmountColumn ends as 2.
                    Dim iAmountColumn = -1
                    Dim iIncludedCount As Integer = 0
                    For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                        If urdc.Include = True Then
                            If urdc.ColumnType = UserReportDefinition.ColumnTypes.ARTransAmount Then
                                ' This is the position among included columns only. If several
                                ' included amount columns exist, the last one wins. It stays -1
                                ' when no amount column is included.
                                iAmountColumn = iIncludedCount
                            End If
                            iIncludedCount += 1
                        End If
                    Next
                    '* create the HTML
                    Dim html As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    html.Append(vbCrLf)
                    html.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    html.Append(vbCrLf)
                    html.Append("<head>")
                    html.Append(vbCrLf)
                    html.Append("<title>" & WebUtility.HtmlEncode(Me.ReportTitle) & "</title>")
                    html.Append(vbCrLf)
                    html.Append("<script language=""javascript"" type=""text/javascript""> ")
                    html.Append(vbCrLf)
                    html.Append("function fPrint()")
                    html.Append(vbCrLf)
                    html.Append("{")
                    html.Append(vbCrLf)
                    html.Append("  document.all.lPrint.style.visibility = ""hidden"";")
                    html.Append(vbCrLf)
                    html.Append("  documentall.lClose.style.visibility = ""hidden"";")
                    html.Append(vbCrLf)
                    html.Append("  window.print();")
                    html.Append(vbCrLf)
                    html.Append("  document.all.lPrint.style.visibility = ""visible"";")
                    html.Append(vbCrLf)
                    html.Append("  document.all.lClose.style.visibility = ""visibile"";")
                    html.Append(vbCrLf)
                    html.Append("}")
                    html.Append(vbCrLf)
                    html.Append(vbCrLf)
                    html.Append("</script>")
                    html.Append(vbCrLf)
                    html.Append("</head>")
                    html.Append(vbCrLf)
                    html.Append("<body>")
                    html.Append(vbCrLf)
                    ' Styles come from Functions.BuildStyleSection, given the definition, and are
                    ' placed after the opening body tag.
                    html.Append(Functions.BuildStyleSection(mURD, True, 0))
                    ' A one-cell wrapper table holds the report table. Both tables are closed
                    ' after the table loop.
                    html.Append("<table width = ""100%"" border = ""0"">")
                    html.Append(vbCrLf)
                    html.Append("<tr>")
                    html.Append(vbCrLf)
                    html.Append("<td>")
                    html.Append(vbCrLf)
                    ' The title rows span VisibleColumnCount columns, while data rows get one cell
                    ' per included column. The two counts must agree for the title rows to cover
                    ' the data width.
                    Dim cols As Integer = mURD.VisibleColumnCount
                    If Not GenerateTableHeader(mURD.URDColumns1, cols, html, erMsg) Then Return False

                    Dim strSort As String = ""
                    Dim bSortUnitNumber, bSortLotNumber, bSortAddress As Boolean
                    bSortUnitNumber = False : bSortLotNumber = False : bSortAddress = False
                    ' Sort columns that map directly to a data column become a DataTable sort
                    ' string. Address, lot number and unit number are not passed to Select; the
                    ' rows are reordered afterwards with a Sorters comparer. Any other SortColumn
                    ' leaves strSort empty and no flag set, so rows stay in the order Select
                    ' returns.
                    Select Case mURD.SortColumn
                        Case UserReportDefinition.ColumnTypes.ARTransAccountNumber
                            strSort = "AccountNumber"
                        Case UserReportDefinition.ColumnTypes.ARTransAddress
                            strSort = ""
                            bSortAddress = True
                        Case UserReportDefinition.ColumnTypes.ARTransAmount
                            strSort = "Amount"
                        Case UserReportDefinition.ColumnTypes.ARTransLotNumber
                            strSort = ""
                            bSortLotNumber = True
                        Case UserReportDefinition.ColumnTypes.ARTransName
                            strSort = "DisplayName"
                        Case UserReportDefinition.ColumnTypes.ARTransPostingDate
                            strSort = "PostingDate"
                        Case UserReportDefinition.ColumnTypes.ARTransUnitNumber
                            strSort = ""
                            bSortUnitNumber = True
                    End Select
                    ' A direction is added only for ASC or DESC. Any other order leaves the bare
                    ' column name, which DataTable.Select sorts ascending. For example, SortColumn
                    ' Amount with DESC gives "Amount DESC".
                    If Not strSort = "" Then
                        If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                            strSort += " ASC"
                        ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                            strSort += " DESC"
                        End If
                    End If
                    Dim [cType] As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                    Dim dTable As DataTable
                    For Each dTable In mDS.Tables
                        If IsNumeric(dTable.TableName) Then
                            Dim sName As String = ""
                            If Not GetPCName(CInt(dTable.TableName), sName, erMsg) Then Return False
                            ' An empty filter returns every row of the table, ordered by strSort
                            ' when it is not empty.
                            Dim dr() As DataRow = dTable.Select("", strSort)
                            If bSortUnitNumber = True Then
                                ' IIf returns Object, which converts to the comparer's Boolean
                                ' argument under Option Strict Off. Only ASC passes True; every
                                ' other order passes False. Array.Sort is not stable, so rows the
                                ' comparer sees as equal may change their relative order.
                                Array.Sort(dr, New Sorters.UnitNumberSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                            ElseIf bSortLotNumber = True Then
                                Array.Sort(dr, New Sorters.LotNumberSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                            ElseIf bSortAddress = True Then
                                Array.Sort(dr, New Sorters.AddressSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                            End If
                            ' Same single-cell section title as in the fixed layout, encoded
                            ' because the name comes from the database.
                            html.Append("<tr><td align=""left""><b><u>" & WebUtility.HtmlEncode(sName) & "</u></b></td></tr>")
                            html.Append(vbCrLf)
                            Dim subTotal As Decimal = 0
                            For Each rw As DataRow In dr
                                html.Append("<tr>")
                                html.Append(vbCrLf)
                                ' Besides the five fixed-layout columns, each row must also
                                ' contain UnitNumber and LotNumber. They are read for every row,
                                ' whether or not those columns are included.
                                Dim sName1 As String = AlmeVo.xNullFunctions.sNull(rw.Item("DisplayName"), 0, True)
                                Dim dtPostingDate As Date = xNullFunctions.dNull(rw.Item("PostingDate"), 0, True)
                                Dim dAmount As Decimal = xNullFunctions.decNull(rw.Item("Amount"), 0, True, Nothing)
                                Dim sAccountNumber As String = xNullFunctions.sNull(rw.Item("AccountNumber"), 0, True)
                                Dim sAddress As String = xNullFunctions.sNull(rw.Item("Address1"), 0, True)
                                Dim sUnitNumber As String = xNullFunctions.sNull(rw.Item("UnitNumber"), 0, True)
                                Dim sLotNumber As String = xNullFunctions.sNull(rw.Item("LotNumber"), 0, True)
                                [cType] = UserReportDefinition.ColumnTypes.Blank
                                Dim urdc As UserReportDefinition.URDCol
                                ' Walks the sorted column list and emits one cell per included
                                ' column, so the cells line up with the headings
                                ' GenerateTableHeader wrote from the same list.
                                For Each urdc In mURD.URDColumns1
                                    If urdc.Include Then

                                        [cType] = urdc.ColumnType
                                        Select Case [cType]

                                            Case UserReportDefinition.ColumnTypes.ARTransAccountNumber
                                                html.Append("<td class =""" & urdc.ColumnType.ToString & """ align=""" & urdc.TextAlign & """>" & WebUtility.HtmlEncode(sAccountNumber) & "</td>")
                                                html.Append(vbCrLf)

                                            Case UserReportDefinition.ColumnTypes.ARTransAddress
                                                html.Append("<td class =""" & urdc.ColumnType.ToString & """ align=""" & urdc.TextAlign & """>" & WebUtility.HtmlEncode(sAddress) & "</td>")
                                                html.Append(vbCrLf)

                                            Case UserReportDefinition.ColumnTypes.ARTransAmount
                                                html.Append("<td class =""" & urdc.ColumnType.ToString & """ align=""" & urdc.TextAlign & """>" & FormatCurrency(dAmount) & "</td>")
                                                html.Append(vbCrLf)

                                            Case UserReportDefinition.ColumnTypes.ARTransLotNumber
                                                html.Append("<td class =""" & urdc.ColumnType.ToString & """ align=""" & urdc.TextAlign & """>" & WebUtility.HtmlEncode(sLotNumber) & "</td>")
                                                html.Append(vbCrLf)

                                            Case UserReportDefinition.ColumnTypes.ARTransName
                                                html.Append("<td class =""" & urdc.ColumnType.ToString & """ align=""" & urdc.TextAlign & """>" & WebUtility.HtmlEncode(sName1) & "</td>")
                                                html.Append(vbCrLf)

                                            Case UserReportDefinition.ColumnTypes.ARTransPostingDate
                                                html.Append("<td class =""" & urdc.ColumnType.ToString & """ align=""" & urdc.TextAlign & """>" & dtPostingDate.ToString("M/d/yyyy") & "</td>")
                                                html.Append(vbCrLf)

                                            Case UserReportDefinition.ColumnTypes.ARTransUnitNumber
                                                html.Append("<td class =""" & urdc.ColumnType.ToString & """ align=""" & urdc.TextAlign & """>" & WebUtility.HtmlEncode(sUnitNumber) & "</td>")
                                                html.Append(vbCrLf)
                                            Case Else
                                                ' Blank and unrecognised column types produce an
                                                ' empty cell carrying the type name as class but no
                                                ' align attribute.
                                                html.Append("<td class =""" & urdc.ColumnType.ToString & """>" & "</td>")
                                                html.Append(vbCrLf)
                                        End Select
                                    End If
                                Next
                                html.Append("</tr>")
                                html.Append(vbCrLf)
                                ' The subtotal sums Amount for every row, even when no amount
                                ' column is included.
                                subTotal = subTotal + dAmount
                            Next rw
                            mSubTotals.Add(subTotal)
                            html.Append("<tr>")
                            html.Append(vbCrLf)
                            ' When the amount column is not first, a filler cell spans the
                            ' included columns before it, so the subtotal lands under the amount
                            ' heading. With iAmountColumn 2, the filler spans two columns. At 0 or
                            ' -1 there is no filler and the subtotal sits in the first column.
                            If iAmountColumn > 0 Then
                                html.Append("<td class=""totalARTransAmount"" colspan=""" & iAmountColumn.ToString() & """>&nbsp;</td>")
                                html.Append(vbCrLf)
                            End If
                            html.Append("<td class=""amounttotalARTransAmount"">" & FormatCurrency(xNullFunctions.decNull(subTotal, 0, True, Nothing)) & "</td>")
                            html.Append(vbCrLf)
                            html.Append("</tr>")
                            html.Append(vbCrLf)
                            ' The same last-table test as in the fixed layout. Here, though, the
                            ' closing tags are written after the loop whether or not this block
                            ' runs.
                            If mDS.Tables.IndexOf(dTable) = mDS.Tables.Count - 1 Then
                                If mSubTotals.Count > 0 Then
                                    Dim grandTotal As Decimal = 0
                                    Dim subT As Decimal
                                    ' This sums every entry in mSubTotals, all from this run.
                                    ' For example, subtotals 120.50 and -20.00 give a grand
                                    ' total of 100.50.
                                    For Each subT In mSubTotals
                                        grandTotal = grandTotal + subT
                                    Next
                                    html.Append("<tr><td>&nbsp;</td></tr>")
                                    html.Append(vbCrLf)
                                    html.Append("<tr>")
                                    html.Append(vbCrLf)
                                    ' The Total: label spans the columns before the amount column.
                                    ' When the amount column is first or absent, no label is
                                    ' written and the row holds only the grand total cell.
                                    If iAmountColumn > 0 Then
                                        html.Append("<td class=""total"" colspan=""" & iAmountColumn.ToString() & """><b>Total:</b></td>")
                                        html.Append(vbCrLf)
                                    End If
                                    html.Append("<td class=""amounttotal"">" & FormatCurrency(grandTotal).ToString() & "</td>")
                                    html.Append(vbCrLf)
                                    html.Append("</tr>")
                                    html.Append(vbCrLf)
                                End If
                            End If
                        End If

                    Next dTable
                    ' Closes the report table, then the wrapper cell, row and table, then body and
                    ' html. This happens after all tables, even when mDS has none.
                    html.Append("</table>")
                    html.Append(vbCrLf)
                    html.Append("</td>")
                    html.Append(vbCrLf)
                    html.Append("</tr>")
                    html.Append(vbCrLf)
                    html.Append("</table>")
                    html.Append(vbCrLf)
                    html.Append("</body>")
                    html.Append(vbCrLf)
                    html.Append("</html>")
                    html.Append(vbCrLf)
                    ' As in the fixed layout, mHTML changes only after the whole page has been
                    ' built.
                    mHTML = html.ToString()
                End If
            Catch ex As Exception
                ' Any exception while building, such as a missing data column or a Nothing mDS,
                ' leaves mHTML unchanged and reports the message through erMsg.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch exc As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            ' Runs on every exit, including the early Return False after a failed header or name
            ' lookup, so each call is timed.
            watch.[Stop]()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function


    ''' <summary>
    ''' Gets the posting code name from the posting code id.
    ''' </summary>
    ''' <param name="id">PostingCodeID</param>
    ''' <param name="name">Ref to write the Posting Code name to</param>
    ''' <param name="erMsg">An error message returned if there is an error</param>
    ''' <returns>True for success,  false for error</returns>
    Private Function GetPCName(ByVal id As Integer, ByRef name As String, ByRef erMsg As String) As Boolean
        ' Looks up the posting code's display text with one scalar query by ID. Both name and
        ' erMsg are passed on ByRef, so the call's results reach RunHTMLReport directly.
        Try

            Dim strSQL As String = ""

            ' The ID is formatted through xNullFunctions and concatenated into the query. Each
            ' rendered table costs one procedure call in RunReport and one of these lookups.
            strSQL = "SELECT [PostingCode] FROM [PostingCodes] WHERE [PostingCodeID] = " & xNullFunctions.iNull(id, 1, True)
            If Not DT.SelectScalarString(strSQL, name, erMsg) Then Return False

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        ' True means the lookup call reported success. A False from the call, or an exception,
        ' returns False with erMsg set.
        Return True

    End Function
End Class
