' Builds a detailed knowledge-base usage report as an HTML page, with violation and work-order
' categories, their items, usage counts and last-used dates. RunReport calls GetReportData, which
' runs two stored procedures into the shared DataSet mDS as tables "KBCat" and "KBItem" and then
' calls RunHTMLReport. RunHTMLReport reads those two tables and writes the finished page into the
' inherited mHTML field. The filter fields set in the constructor drive both the procedure
' arguments and which rows and sections are rendered. Errors come back as False with the message
' in the ByRef erMsg, while timing is logged around both public entry points.
Imports CaliberData
Imports AlmeVo

Public Class KnowledgeBaseDetailedReport 
    Inherits CommonClasses.ReportBase
    ''' <summary>
    ''' Decides whether the VIOLATIONS section (categories with KBCatType 0) is rendered, and is
    ''' also passed to both stored procedures.
    ''' </summary>
    Private mShowViolation As Boolean = True
    ''' <summary>
    ''' Decides whether the WORK ORDERS section (categories with KBCatType 1) is rendered, and is
    ''' also passed to both stored procedures.
    ''' </summary>
    Private mShowMaint As Boolean = True
    ''' <summary>
    ''' When False, inactive categories and items are skipped during rendering; when True they are
    ''' shown, with inactive items prefixed by "***".
    ''' </summary>
    Private mShowInactive As Boolean = False
    ''' <summary>
    ''' A value above 0 puts mClientName in the page header; 0 or less prints "All Clients" instead.
    ''' </summary>
    Private mClientID As Integer = 0
    Private mClientName As String = ""
    ''' <summary>
    ''' When True, the header reads "All Time" instead of the start-end range, though both dates are
    ''' still passed to the procedures.
    ''' </summary>
    Private mAllTime As Boolean = True
    Private mStartDate As Date = #1/1/2000#
    Private mEndDate As Date = #1/1/2000#

    ''' <summary>
    ''' Holds the "KBCat" and "KBItem" result tables; it stays Nothing until GetReportData runs, so
    ''' RunHTMLReport depends on being called after it.
    ''' </summary>
    Private mDS As DataSet = Nothing

    ''' <summary>
    ''' Only stores the filter values; no data is fetched until RunReport is called.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters,
                   ByVal iClientID As Integer,
                   ByVal sClientName As String,
                   ByVal bShowViolation As Boolean,
                   ByVal bShowMaint As Boolean,
                   bShowInactive As Boolean,
                   ByVal bAllTime As Boolean,
                   ByVal dStartDate As Date,
                   ByVal dEndDate As Date)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.KnowledgeBaseDetailed)

        ' The client id is set both on the inherited ClientID property and on the private copy
        ' that the queries and header read.
        ClientID = iClientID
        mClientID = iClientID
        mClientName = sClientName
        mShowViolation = bShowViolation
        mShowMaint = bShowMaint
        mShowInactive = bShowInactive
        mAllTime = bAllTime
        mStartDate = dStartDate
        mEndDate = dEndDate

        ' The title is used for the HTML title element and again as a header row on the page.
        ReportTitle = "Knowledge Base Report - Detailed"
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return ("KnowledgeBaseDetailedReport")
        End Get
    End Property

    ''' <summary>
    ''' Runs the category query, then the item query, then the HTML build, and stops at the first
    ''' step that returns False, so erMsg describes the first failure. Exceptions are caught here
    ''' and reported through erMsg, so callers only ever get False in that case.
    ''' </summary>
    Private Function GetReportData(ByRef erMsg As String) As Boolean
        Try
            ' A fresh DataSet on each run keeps tables from an earlier run from being reused.
            mDS = New DataSet

            ' The seven arguments go in a fixed order: client id, show-violation,
            ' show-maintenance, show-inactive, all-time flag, start date, end date. The item query
            ' below uses the same order, so a change to one procedure's signature must be matched
            ' in both strings.
            Dim sSQL As String = "EXEC [RPT_GetKBCatStats] " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True) & ", " & AlmeVo.xNullFunctions.bNull(mShowViolation, 1, True) & ", " & AlmeVo.xNullFunctions.bNull(mShowMaint, 1, True) & ", " & AlmeVo.xNullFunctions.bNull(mShowInactive, 1, True) & ", " & AlmeVo.xNullFunctions.bNull(mAllTime, 1, True) & ", " & AlmeVo.xNullFunctions.dNull(mStartDate, 1, True) & ", " & AlmeVo.xNullFunctions.dNull(mEndDate, 1, True)
            ' The table name "KBCat" must match the name that RunHTMLReport looks up.
            Dim bRet As Boolean = DT.SelectFill(sSQL, "KBCat", mDS, erMsg)
            If Not bRet Then
                Return False
            End If

            ' The item rows are later matched to their category through KBCatID, so this result
            ' must share KBCatID values with the category result.
            sSQL = "EXEC [RPT_GetKBItemStats] " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True) & ", " & AlmeVo.xNullFunctions.bNull(mShowViolation, 1, True) & ", " & AlmeVo.xNullFunctions.bNull(mShowMaint, 1, True) & ", " & AlmeVo.xNullFunctions.bNull(mShowInactive, 1, True) & ", " & AlmeVo.xNullFunctions.bNull(mAllTime, 1, True) & ", " & AlmeVo.xNullFunctions.dNull(mStartDate, 1, True) & ", " & AlmeVo.xNullFunctions.dNull(mEndDate, 1, True)
            ' The table name "KBItem" must match the name that RunHTMLReport looks up.
            bRet = DT.SelectFill(sSQL, "KBItem", mDS, erMsg)
            If Not bRet Then
                Return False
            End If

            ' The HTML is built only after both tables have loaded, so a failed query never leaves
            ' a page made from partial data.
            bRet = RunHTMLReport(erMsg)
            If Not bRet Then
                Return False
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Builds the whole page in one StringBuilder: head and print script, inline CSS, a thead
    ''' holding the client, title and date-range rows, then one nested table per enabled section. A
    ''' category row is followed by its item rows and a spacer row. Any exception inside the body,
    ''' including a missing table when GetReportData has not run, comes back as False with its
    ''' message in erMsg.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' The method is looked up by reflection with a ByRef String parameter type because erMsg
        ' is declared ByRef, and GetMethod only matches that signature with MakeByRefType.
        LoggingService.MethodTimeLogger.Enter(GetType(KnowledgeBaseDetailedReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' Seven columns match the seven header cells: Category, spacer, Item, spacer,
                ' Count, spacer, Last Used. A category row spans 3 + 1 + 1 + 1 + 1 = 7, and an
                ' item row has 7 single cells, so this must change together with those rows.
                Dim iNumCols As Integer = 7

                Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(ReportTitle)
                sb.Append("</title>")

                ' fPrint hides the print and close controls, prints the window, then makes them
                ' visible again, so the controls do not show up on paper.
                sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                sb.Append("function fPrint()")
                sb.Append("{")
                sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sb.Append(" window.print();")
                sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                sb.Append("}")
                sb.Append("</script> </head><body>")

                ' The CSS classes defined here (header, category, categoryHead, count, countHead,
                ' blank) are the ones the rows below refer to by name.
                sb.Append("<style type=""text/css"">")
                sb.Append(vbCrLf)
                sb.Append("table.headerStyle {")
                sb.Append(vbCrLf)
                sb.Append("background-color: white;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.headerStyle th {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;")
                sb.Append(vbCrLf)
                sb.Append("font-size:10pt;")
                sb.Append(vbCrLf)
                sb.Append("font-weight:bold;")
                sb.Append(vbCrLf)
                sb.Append("text-align:center;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.headerStyle td {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;")
                sb.Append(vbCrLf)
                sb.Append("font-size:9pt;")
                sb.Append(vbCrLf)
                sb.Append("font-weight:bold;")
                sb.Append(vbCrLf)
                sb.Append("text-align:center;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle {")
                sb.Append(vbCrLf)
                sb.Append("background-color: white;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle th {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;")
                sb.Append(vbCrLf)
                sb.Append("font-size:8pt;")
                sb.Append(vbCrLf)
                sb.Append("font-weight:bold;")
                sb.Append(vbCrLf)
                sb.Append("text-align:left;")
                sb.Append(vbCrLf)
                sb.Append("cellpadding:0;")
                sb.Append(vbCrLf)
                sb.Append("cellspacing:0;")
                sb.Append(vbCrLf)
                sb.Append("border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:2px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle th.count {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;")
                sb.Append(vbCrLf)
                sb.Append("font-size:8pt;")
                sb.Append(vbCrLf)
                sb.Append("font-weight:bold;")
                sb.Append(vbCrLf)
                sb.Append("text-align:left;")
                sb.Append(vbCrLf)
                sb.Append("cellpadding:0;")
                sb.Append(vbCrLf)
                sb.Append("cellspacing:0;")
                sb.Append(vbCrLf)
                sb.Append("border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:2px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;")
                sb.Append(vbCrLf)
                sb.Append("font-size:8pt;")
                sb.Append(vbCrLf)
                sb.Append("cellpadding:0;")
                sb.Append(vbCrLf)
                sb.Append("cellspacing:0;")
                sb.Append(vbCrLf)
                ' The mso-number-format text hint asks Excel to keep cell values as text when the
                ' HTML is opened there.
                sb.Append("mso-number-format:\@;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.count {")
                sb.Append(vbCrLf)
                sb.Append("font-family: Arial;")
                sb.Append(vbCrLf)
                sb.Append("font-size:8pt;")
                sb.Append(vbCrLf)
                sb.Append("font-weight:bold;")
                sb.Append(vbCrLf)
                sb.Append("text-align:left;")
                sb.Append(vbCrLf)
                sb.Append("cellpadding:0;")
                sb.Append(vbCrLf)
                sb.Append("cellspacing:0;")
                sb.Append(vbCrLf)
                sb.Append("mso-number-format:\@;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.countHead {")
                sb.Append(vbCrLf)
                sb.Append("font-family: Arial;")
                sb.Append(vbCrLf)
                sb.Append("font-size:10pt;")
                sb.Append(vbCrLf)
                sb.Append("font-weight:bold;")
                sb.Append(vbCrLf)
                sb.Append("text-align:left;")
                sb.Append(vbCrLf)
                sb.Append("cellpadding:0;")
                sb.Append(vbCrLf)
                sb.Append("cellspacing:0;")
                sb.Append(vbCrLf)
                sb.Append("border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:2px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("mso-number-format:\@;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.header {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;")
                sb.Append(vbCrLf)
                sb.Append("font-size:10pt;")
                sb.Append(vbCrLf)
                sb.Append("font-weight:bold;")
                sb.Append(vbCrLf)
                sb.Append("text-align:center;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.category {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;")
                sb.Append(vbCrLf)
                sb.Append("font-size:10pt;")
                sb.Append(vbCrLf)
                sb.Append("font-weight:bold;")
                sb.Append(vbCrLf)
                sb.Append("text-align:left;")
                sb.Append(vbCrLf)
                sb.Append("cellpadding:0;")
                sb.Append(vbCrLf)
                sb.Append("cellspacing:0;")
                sb.Append(vbCrLf)
                sb.Append("border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:2px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.categoryHead {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;")
                sb.Append(vbCrLf)
                sb.Append("font-size:12pt;")
                sb.Append(vbCrLf)
                sb.Append("font-weight:bold;")
                sb.Append(vbCrLf)
                sb.Append("text-align:left;")
                sb.Append(vbCrLf)
                sb.Append("cellpadding:0;")
                sb.Append(vbCrLf)
                sb.Append("cellspacing:0;")
                sb.Append(vbCrLf)
                sb.Append("border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:2px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.blank {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;")
                sb.Append(vbCrLf)
                sb.Append("font-size:12pt;")
                sb.Append(vbCrLf)
                sb.Append("font-weight:bold;")
                sb.Append(vbCrLf)
                sb.Append("text-align:left;")
                sb.Append(vbCrLf)
                sb.Append("cellpadding:0;")
                sb.Append(vbCrLf)
                sb.Append("cellspacing:0;")
                sb.Append(vbCrLf)
                sb.Append("border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle tf {")
                sb.Append(vbCrLf)
                sb.Append("font-family: Arial;")
                sb.Append(vbCrLf)
                sb.Append("font-size:8pt;")
                sb.Append(vbCrLf)
                sb.Append("font-color:red;")
                sb.Append(vbCrLf)
                sb.Append("} ")
                sb.Append(vbCrLf)
                ' Showing thead as a table-header-group when printing makes browsers repeat the
                ' client, title and date rows on every printed page.
                sb.Append("@media print {")
                sb.Append(vbCrLf)
                sb.Append("thead {display: table-header-group;}")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("p {font-size:10pt;}")
                sb.Append(vbCrLf)
                sb.Append("p.big {font-size:11pt; font-style:bold}")
                sb.Append(vbCrLf)
                sb.Append("</style>")

                sb.Append(vbCrLf)
                ' The outer table wraps the thead and each section's nested table, each of which
                ' goes in a row of its own.
                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbCrLf)
                sb.Append("<thead>")
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""0"">")
                ' Only the client name, which comes from the caller, is HTML-encoded here; the
                ' "All Clients" text is a literal.
                If mClientID > 0 Then
                    sb.Append("<tr><td colspan=""")
                    sb.Append(iNumCols.ToString)
                    sb.Append(""" class=""header"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(mClientName))
                    sb.Append("</td></tr>")
                    sb.Append(vbCrLf)
                Else
                    sb.Append("<tr><td colspan=""")
                    sb.Append(iNumCols.ToString)
                    sb.Append(""" class=""header"">All Clients</td></tr>")
                    sb.Append(vbCrLf)
                End If
                sb.Append("<tr><td colspan=""")
                sb.Append(iNumCols.ToString)
                sb.Append(""" class=""header"">")
                sb.Append(ReportTitle)
                sb.Append("</td></tr>")
                sb.Append(vbCrLf)

                ' Dates are formatted as two-digit month, two-digit day and four-digit year; the
                ' "/" in the format string is replaced by the current culture's date separator.
                Dim sDateRange As String = "All Time"
                If (mAllTime = False) Then
                    sDateRange = mStartDate.ToString("MM/dd/yyyy") & " - " & mEndDate.ToString("MM/dd/yyyy")
                End If
                sb.Append("<tr><td colspan=""")
                sb.Append(iNumCols.ToString)
                sb.Append(""" class=""header"">")
                sb.Append(sDateRange)
                sb.Append("</td></tr>")
                sb.Append(vbCrLf)

                sb.Append("</table></td></tr>")
                sb.Append(vbCrLf)

                sb.Append("</thead>")
                sb.Append(vbCrLf)


                ' The same format is used for every Last Used cell in both sections.
                Dim sDFormat As String = "MM/dd/yyyy"

                ' When the flag is off, the whole VIOLATIONS block is skipped, including its
                ' heading and nested table.
                If mShowViolation = True Then
                    sb.Append("<tr><td class=""categoryHead"" colspan=""")
                    sb.Append(iNumCols.ToString)
                    sb.Append(""">" & "<b>VIOLATIONS</b>" & "</td></tr>")
                    sb.Append(vbCrLf)

                    ' Each section gets its own nested bodyStyle table, which is closed after its
                    ' category loop.
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""0"">")
                    sb.Append(vbCrLf)

                    sb.Append("<tr><th>Category</th><th>&nbsp;</th><th>Item</th><th>&nbsp;</th><th class=""count"">Count</th><th>&nbsp;</th><th>Last Used</th></tr>")
                    sb.Append(vbCrLf)

                    ' Category rows with KBCatType 0 belong to this section; they are rendered in
                    ' the order Select returns them.
                    For Each dRw As DataRow In mDS.Tables("KBCat").Select("KBCatType = 0")
                        ' A category is shown when it is not inactive or when inactive rows were
                        ' requested; its items are only reached through this check, so a hidden
                        ' category hides all of its items too.
                        If Not xNullFunctions.bNull(dRw("Inactive"), 0, True) Or mShowInactive Then
                            ' The Last Used value is read once and used both in the comparison and
                            ' in the formatting below.
                            Dim dLastUsedDate As Date = xNullFunctions.dNull(dRw("LastUsedDate"), 0, True)

                            ' The category name spans the first three columns, the Category spacer
                            ' and Item columns, so item names line up underneath it.
                            sb.Append("<tr><td colspan=""3"" class=""category"">")
                            sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dRw("CategoryName"), 0, True)))
                            sb.Append("</td><td class=""category"">&nbsp;</td><td class=""countHead"">")
                            ' The category count is read with iNull, while the item count below is
                            ' read with sNull; both are appended as text.
                            sb.Append(xNullFunctions.iNull(dRw("Count"), 0, True))
                            sb.Append("</td><td class=""category"">&nbsp;</td><td class=""category"">")
                            ' A date is printed only when it is later than what dNull returns for
                            ' Nothing; any other value prints "-".
                            sb.Append(IIf(dLastUsedDate > xNullFunctions.dNull(Nothing, 0, True), dLastUsedDate.ToString(sDFormat), "-"))
                            sb.Append("</td></tr>")
                            sb.Append(vbCrLf)

                            ' The filter string is built from the category's id; for example
                            ' KBCatID 12 gives Select("KBCatID = 12"), which returns only that
                            ' category's items.
                            For Each dRwItem As DataRow In mDS.Tables("KBItem").Select("KBCatID = " & xNullFunctions.iNull(dRw("KBCatID"), 0, True))
                                ' Items use the same inactive rule as categories, so an active
                                ' item under a shown category is always listed.
                                If Not xNullFunctions.bNull(dRwItem("Inactive"), 0, True) Or mShowInactive Then
                                    Dim dItemLastUsed As Date = xNullFunctions.dNull(dRwItem("LastUsedDate"), 0, True)
                                    sb.Append("<tr><td class=""blank"">&nbsp;</td><td class=""blank"">&nbsp;</td><td>")
                                    ' The "***" marker only shows for inactive items, which can
                                    ' only appear when mShowInactive is True.
                                    sb.Append(IIf(xNullFunctions.bNull(dRwItem("Inactive"), 0, True), "***", ""))
                                    sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dRwItem("ItemName"), 0, True)))
                                    sb.Append("</td><td class=""blank"">&nbsp;</td><td class=""count"">")
                                    ' The item count is written as text without encoding.
                                    sb.Append(xNullFunctions.sNull(dRwItem("Count"), 0, True))

                                    sb.Append("</td><td class=""blank"">&nbsp;</td><td>")
                                    sb.Append(IIf(dItemLastUsed > xNullFunctions.dNull(Nothing, 0, True), dItemLastUsed.ToString(sDFormat), "-"))
                                    sb.Append("</td></tr>")
                                    sb.Append(vbCrLf)
                                End If
                            Next

                            ' An empty full-width row separates one category's block from the
                            ' next.
                            sb.Append("<tr><td colspan=""")
                            sb.Append(iNumCols.ToString)
                            sb.Append(""">&nbsp;</td></tr>")
                            sb.Append(vbCrLf)
                        End If
                    Next

                    ' Closes the nested section table and its wrapping row, which were opened
                    ' before the category loop.
                    sb.Append("</table></td></tr>")
                    sb.Append(vbCrLf)

                End If

                ' Same layout and filtering as the violations block, applied to categories with
                ' KBCatType 1.
                If mShowMaint Then
                    sb.Append("<tr><td class=""categoryHead"" colspan=""")
                    sb.Append(iNumCols.ToString)
                    sb.Append(""">" & "<b>WORK ORDERS</b>" & "</td></tr>")
                    sb.Append(vbCrLf)

                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""0"">")
                    sb.Append(vbCrLf)

                    sb.Append("<tr><th>Category</th><th>&nbsp;</th><th>Item</th><th>&nbsp;</th><th class=""count"">Count</th><th>&nbsp;</th><th>Last Used</th></tr>")
                    sb.Append(vbCrLf)

                    ' Only categories with KBCatType 1 are listed here, so a category appears in
                    ' at most one section.
                    For Each dRw As DataRow In mDS.Tables("KBCat").Select("KBCatType = 1")
                        If Not xNullFunctions.bNull(dRw("Inactive"), 0, True) Or mShowInactive Then
                            Dim dLastUsedDate As Date = xNullFunctions.dNull(dRw("LastUsedDate"), 0, True)
                            sb.Append("<tr><td colspan=""3"" class=""category"">")
                            sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dRw("CategoryName"), 0, True)))
                            sb.Append("</td><td class=""category"">&nbsp;</td><td class=""countHead"">")
                            sb.Append(xNullFunctions.iNull(dRw("Count"), 0, True))
                            sb.Append("</td><td class=""category"">&nbsp;</td><td class=""category"">")
                            sb.Append(IIf(dLastUsedDate > xNullFunctions.dNull(Nothing, 0, True), dLastUsedDate.ToString(sDFormat), "-"))
                            sb.Append("</td></tr>")
                            sb.Append(vbCrLf)

                            ' Items are matched to the current work-order category through
                            ' KBCatID, the same way as in the violations block.
                            For Each dRwItem As DataRow In mDS.Tables("KBItem").Select("KBCatID = " & xNullFunctions.iNull(dRw("KBCatID"), 0, True))
                                ' Inactive items are skipped here unless mShowInactive is True,
                                ' matching the category check.
                                If Not xNullFunctions.bNull(dRwItem("Inactive"), 0, True) Or mShowInactive Then
                                    Dim dItemLastUsed As Date = xNullFunctions.dNull(dRwItem("LastUsedDate"), 0, True)
                                    sb.Append("<tr><td class=""blank"">&nbsp;</td><td class=""blank"">&nbsp;</td><td>")
                                    sb.Append(IIf(xNullFunctions.bNull(dRwItem("Inactive"), 0, True), "***", ""))
                                    sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dRwItem("ItemName"), 0, True)))
                                    sb.Append("</td><td class=""blank"">&nbsp;</td><td class=""count"">")
                                    sb.Append(xNullFunctions.sNull(dRwItem("Count"), 0, True))

                                    sb.Append("</td><td class=""blank"">&nbsp;</td><td>")
                                    sb.Append(IIf(dItemLastUsed > xNullFunctions.dNull(Nothing, 0, True), dItemLastUsed.ToString(sDFormat), "-"))
                                    sb.Append("</td></tr>")
                                    sb.Append(vbCrLf)
                                End If
                            Next

                            ' Spacer row after each work-order category, as in the violations
                            ' block.
                            sb.Append("<tr><td colspan=""")
                            sb.Append(iNumCols.ToString)
                            sb.Append(""">&nbsp;</td></tr>")
                            sb.Append(vbCrLf)
                        End If
                    Next

                    sb.Append("</table></td></tr>")
                    sb.Append(vbCrLf)
                End If

                ' Closes the outer table and the document; if both flags are False the page has
                ' only the header rows.
                sb.Append("</table></body></html>")

                ' The finished page goes into the inherited mHTML field; this is the only output,
                ' since the method returns only a success flag.
                mHTML = sb.ToString

            Catch ex As Exception
                ' The inner Catch turns body failures into a False result, so the outer Catch only
                ' logs exceptions that escape it.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch exTimed As Exception
            ' Records the fault against the same method signature used at Enter and then rethrows,
            ' so the caller still sees the exception.
            LoggingService.MethodTimeLogger.Fault(GetType(KnowledgeBaseDetailedReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), exTimed)
            Throw
        Finally
            swTimer.Stop()
            ' Runs in Finally so the elapsed milliseconds are logged on success, on False and on a
            ' thrown exception alike.
            LoggingService.MethodTimeLogger.Log(GetType(KnowledgeBaseDetailedReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), swTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' The public entry point; its only work is GetReportData, which also builds the HTML, so a
    ''' True result means mHTML has been filled.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(KnowledgeBaseDetailedReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try

            ' GetReportData already catches its own exceptions, so a failure normally shows up
            ' here as False with erMsg set.
            If Not GetReportData(erMsg) Then
                Return False
            Else
                Return True
            End If

        Catch exTimed As Exception
            ' Logs the fault with the ByRef String signature and rethrows, leaving the handling to
            ' the caller.
            LoggingService.MethodTimeLogger.Fault(GetType(KnowledgeBaseDetailedReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), exTimed)
            Throw
        Finally
            swTimer.Stop()
            ' Logged in Finally so each RunReport call records its duration, including runs that
            ' fail.
            LoggingService.MethodTimeLogger.Log(GetType(KnowledgeBaseDetailedReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), swTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
End Class
