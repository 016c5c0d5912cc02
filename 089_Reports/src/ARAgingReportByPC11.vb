' Builds an accounts-receivable aging report for one client as an HTML page, splitting open
' balances into current, 30-, 60- and 90-day buckets as of a chosen day. RunReport must run first.
' It loads stored-procedure results into the shared DataSet mDS, merges four date-window tables
' into extra columns on the "total" table, and rolls posting-code summaries into
' mPostingCodeObjects. It then hands off to RunHTMLReport, or to RunHTMLReportRental for rental
' clients. Each render method follows the column layout of a user report definition (mURD) when
' one was given, or otherwise writes a fixed eight-column table. While writing rows, the render
' methods add into class-level sums and counts that feed the totals row and an optional count
' script, and they leave the finished page in mHTML.
#Region "Imports"
Imports System
Imports System.Text
Imports AlmeVo
Imports LoggingService
#End Region
''' <summary>
''' Report class built on ReportBase. RunReport and RunHTMLReport override the base members, and
''' both constructors pass the same report type to the base constructor.
''' </summary>
Public Class ARAgingReportByPC11
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Holds every table RunReport loads. It stays Nothing until RunReport runs, so a render method
    ''' called on its own fails on its first table lookup and reports that through erMsg.
    ''' </summary>
    Private mDS As System.Data.DataSet
    ''' <summary>
    ''' Set by the constructor and moved to 23:59:59 of the same day by RunReport, so every date
    ''' window is measured from the close of that day. The page header prints only its short date
    ''' part.
    ''' </summary>
    Private mASOfDate As Date
    ''' <summary>
    ''' Passed to the procedures as the prior-owner and current-owner switches together with the
    ''' next field. The first constructor forces both on; the second copies them from the report
    ''' definition.
    ''' </summary>
    Private mIncludePrior As Boolean = True
    Private mIncludeCurrent As Boolean = True
    ''' <summary>
    ''' Incremented once for each rendered row with a positive balance.
    ''' </summary>
    Private mTotalCount As Integer = 0
    ''' <summary>
    ''' Running sums for the totals row: each rendered row adds its balance here and its four bucket
    ''' values to the next four fields. They are fields, not locals, and nothing resets them, so
    ''' they hold the sums of every render made on this instance.
    ''' </summary>
    Private mTotalSum As Decimal = 0
    Private mCurrSum As Decimal = 0
    Private m30Sum As Decimal = 0
    Private m60Sum As Decimal = 0
    Private m90Sum As Decimal = 0
    ''' <summary>
    ''' One PostingCodeTotals per row of the "PCS" table, in that table's row order. RunReport
    ''' builds it, and the render methods list it under the totals row.
    ''' </summary>
    Private mPostingCodeObjects As System.Collections.ArrayList
    ''' <summary>
    ''' Optional report definition. When it is Nothing, both render methods fall back to their fixed
    ''' eight-column layout with a balance sort.
    ''' </summary>
    Private mURD As UserReportDefinition
    ''' <summary>
    ''' When True, a script at the end of the page writes the four bucket counts into the header
    ''' spans sCur, s30, s60 and s90.
    ''' </summary>
    Dim ShowCounts As Boolean
    ''' <summary>
    ''' Number of rendered rows whose current value is above zero; the next three fields do the same
    ''' for their buckets. One row can raise several counts: a row with 50 current and 20 at 30 days
    ''' adds one to countCurrent and one to count30.
    ''' </summary>
    Dim countCurrent As Integer
    Dim count30 As Integer
    Dim count60 As Integer
    Dim count90 As Integer

    ''' <summary>
    ''' Returns a fixed report name string, the same for every instance and independent of the class
    ''' name.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "ARAgingReportByPC"
        End Get
    End Property

    ''' <summary>
    ''' Builds a report with no report definition, so rendering uses the fixed layout, and with both
    ''' owner flags on. bRental later decides in RunReport whether the grouped rental rendering is
    ''' used.
    ''' </summary>
    Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal bShowCounts As Boolean, ByVal bRental As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ARAgingReportByPC)
        Me.ClientID = iClientID
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        mIncludePrior = True
        mIncludeCurrent = True
        mASOfDate = dAsOfDate
        ShowCounts = bShowCounts
        mbRentalClient = bRental
    End Sub

    ''' <summary>
    ''' Same as the other constructor, but keeps udr for the column layout, sort and posting-code
    ''' summary, and takes both owner flags from it. udr is read immediately, so passing Nothing
    ''' throws here instead of falling back to the fixed layout.
    ''' </summary>
    Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal udr As UserReportDefinition, ByVal bShowCounts As Boolean, ByVal bRental As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ARAgingReportByPC)
        Me.ClientID = iClientID
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        mASOfDate = dAsOfDate
        mURD = udr
        mIncludePrior = udr.IncludePriorOwners
        mIncludeCurrent = udr.IncludeCurrentOwners
        ShowCounts = bShowCounts
        mbRentalClient = bRental
    End Sub
    ''' <summary>
    ''' Renders the non-grouped page from mDS, which RunReport must already have filled, and leaves
    ''' it in mHTML. Returns False with erMsg set when building the page throws. True means only
    ''' that the page was built, not that any rows were found. Entry and elapsed time are logged
    ''' whatever the outcome.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        ' Timed separately from RunReport, which calls this method, so the logged times of the two
        ' nest inside each other.
        Dim sw = Stopwatch.StartNew()
        Try
            ' With a definition, the page follows its columns, alignments, sort and posting-code
            ' summary switch. Without one, the fixed table in the Else branch is written.
            If mURD IsNot Nothing Then
                Try

                    mURD.SortColumns()
                    ' The whole page is built in one StringBuilder and assigned to mHTML only at
                    ' the very end, so a failure part way through leaves mHTML as it was.
                    Dim sHTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sHTML.Append("<head><title>")
                    ' Report title and client name come from the caller and are HTML-encoded
                    ' everywhere they are written.
                    sHTML.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                    sHTML.Append("</title>")
                    ' fPrint hides the elements with ids lPrint and lClose while the print dialog
                    ' is open and shows them again afterwards. It finds them through document.all.
                    sHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                    sHTML.Append("function fPrint()")
                    sHTML.Append("{")
                    sHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                    sHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
                    sHTML.Append(" window.print();")
                    sHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
                    sHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
                    sHTML.Append("}")
                    sHTML.Append("</script> </head><body>")
                    ' In this layout the style section comes from the definition; the fixed layout
                    ' writes its own style block instead.
                    sHTML.Append(Functions.BuildStyleSection(mURD, True, 0))
                    sHTML.Append("<table width = ""100%"" border = ""0"">")
                    sHTML.Append(vbCrLf)
                    sHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    ' Each title row is one cell spanning as many columns as the definition has,
                    ' Blank columns included, so the titles stay as wide as the table.
                    sHTML.Append("<tr><td class=""header"" colspan=""")
                    sHTML.Append((mURD.URDColumns1.Count * 1).ToString)
                    sHTML.Append(""">")
                    sHTML.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                    sHTML.Append("</td></tr>")
                    sHTML.Append("<tr><td class=""header"" colspan=""")
                    sHTML.Append((mURD.URDColumns1.Count * 1).ToString)
                    sHTML.Append(""">")
                    sHTML.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                    sHTML.Append("</td></tr>")
                    sHTML.Append("<tr><td class=""header"" colspan=""")
                    sHTML.Append((mURD.URDColumns1.Count * 1).ToString)
                    sHTML.Append(""">Period Through: ")
                    ' ToShortDateString uses the current culture, so the header date follows the
                    ' culture settings of the process that renders the page.
                    sHTML.Append(mASOfDate.ToShortDateString)
                    sHTML.Append("</td></tr>")
                    sHTML.Append("<tr><td>&nbsp;</td></tr>")
                    sHTML.Append("<tr>")
                    ' Blank columns take the class of the nearest non-blank column to their left.
                    ' For example, columns Blank, AccountNumber, Blank, TotalDue get the classes
                    ' Blank, ARAgingAccountNumber, ARAgingAccountNumber, ARAgingTotalDue, because
                    ' the enum's ToString gives the member name.
                    Dim currentType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                    For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                        If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                            currentType = urdc.ColumnType
                        Else
                            ' This writes into the definition's own column object, so the
                            ' heading stays "&nbsp;" for any later use of mURD. DisplayName is
                            ' appended without encoding, so the entity renders as a space.
                            urdc.DisplayName = "&nbsp;"
                        End If
                        ' The four bucket headings get an empty span with a fixed id after their
                        ' text, which the closing script fills with counts when ShowCounts is set.
                        ' Every other column gets its heading only.
                        Select Case urdc.ColumnType
                            Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                sHTML.Append("<th class=""")
                                sHTML.Append(currentType.ToString)
                                sHTML.Append(""" align=""")
                                sHTML.Append(urdc.HeaderAlign)
                                sHTML.Append(""">")
                                sHTML.Append(urdc.DisplayName)
                                sHTML.Append("<span id=""sCur""></span></th>")
                            Case UserReportDefinition.ColumnTypes.ARAging30day
                                sHTML.Append("<th class=""")
                                sHTML.Append(currentType.ToString)
                                sHTML.Append(""" align=""")
                                sHTML.Append(urdc.HeaderAlign)
                                sHTML.Append(""">")
                                sHTML.Append(urdc.DisplayName)
                                sHTML.Append("<span id=""s30""></span></th>")
                            Case UserReportDefinition.ColumnTypes.ARAging60day
                                sHTML.Append("<th class=""")
                                sHTML.Append(currentType.ToString)
                                sHTML.Append(""" align=""")
                                sHTML.Append(urdc.HeaderAlign)
                                sHTML.Append(""">")
                                sHTML.Append(urdc.DisplayName)
                                sHTML.Append("<span id=""s60""></span></th>")
                            Case UserReportDefinition.ColumnTypes.ARAging90day
                                sHTML.Append("<th class=""")
                                sHTML.Append(currentType.ToString)
                                sHTML.Append(""" align=""")
                                sHTML.Append(urdc.HeaderAlign)
                                sHTML.Append(""">")
                                sHTML.Append(urdc.DisplayName)
                                sHTML.Append("<span id=""s90""></span></th>")
                            Case Else
                                sHTML.Append("<th class=""")
                                sHTML.Append(currentType.ToString)
                                sHTML.Append(""" align=""")
                                sHTML.Append(urdc.HeaderAlign)
                                sHTML.Append(""">")
                                sHTML.Append(urdc.DisplayName)
                                sHTML.Append("</th>")
                        End Select

                    Next
                    sHTML.Append("</tr>")

                    ' Maps the definition's sort column to a column name of the "total" table or
                    ' of the bucket columns RunReport added to it. A sort column not listed here
                    ' leaves sortCol empty.
                    Dim sortCol As String = ""
                    Select Case mURD.SortColumn
                        Case UserReportDefinition.ColumnTypes.ARAging30day
                            sortCol = "late30"
                        Case UserReportDefinition.ColumnTypes.ARAging60day
                            sortCol = "late60"
                        Case UserReportDefinition.ColumnTypes.ARAging90day
                            sortCol = "late90"
                        Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate
                            sortCol = "LastPaymentDate"
                        Case UserReportDefinition.ColumnTypes.ARAgingAccountNumber
                            sortCol = "AccountNumber"
                        Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                            sortCol = "current"
                        Case UserReportDefinition.ColumnTypes.ARAgingDisplayName
                            sortCol = "displayname"
                        Case UserReportDefinition.ColumnTypes.ARAgingLastName1
                            sortCol = "lastname1"
                        Case UserReportDefinition.ColumnTypes.ARAgingFirstName1
                            sortCol = "firstname1"
                        Case UserReportDefinition.ColumnTypes.ARAgingStatus1
                            sortCol = "processname"
                        Case UserReportDefinition.ColumnTypes.ARAgingAlternateStatus
                            sortCol = "alternatestatus"
                        Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                            sortCol = "balance"
                        Case UserReportDefinition.ColumnTypes.ARAgingUnitNumber
                            ' In a DataTable sort string each column takes its own direction, so
                            ' the ASC or DESC appended below applies to unitnumber only and
                            ' lotnumber always sorts ascending.
                            sortCol = "lotnumber,unitnumber"
                        Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressOriginal
                            sortCol = "address1"
                        Case UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
                            sortCol = "tacctname"
                        Case UserReportDefinition.ColumnTypes.GroupCode
                            sortCol = "GroupCode"
                        Case UserReportDefinition.ColumnTypes.GroupName
                            sortCol = "GroupName"
                    End Select

                    ' A sort order other than ASC or DESC adds no suffix, and a DataTable sort
                    ' then defaults to ascending.
                    If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                        sortCol += " ASC"
                    ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                        sortCol += " DESC"
                    End If

                    ' The empty filter selects every row of "total". Select returns a new sorted
                    ' array and leaves the table's own row order unchanged.
                    Dim rows() As DataRow = mDS.Tables("total").Select("", sortCol)
                    For j = 0 To rows.Length - 1
                        Dim dr As DataRow = rows(j)
                        ' Only rows whose balance is above zero are shown, summed or counted, so
                        ' credit balances never lower the totals and never appear as lines.
                        If AlmeVo.xNullFunctions.decNull(dr("balance"), 0) > 0 Then
                            mTotalCount += 1
                            mTotalSum += AlmeVo.xNullFunctions.decNull(dr("balance"), 0)
                            ' The bucket columns were built by RunReport from positive amounts
                            ' only, so each holds a positive sum or no value. Because balance and
                            ' the buckets come from separate queries, the four bucket sums need
                            ' not add up to mTotalSum.
                            mCurrSum += AlmeVo.xNullFunctions.decNull(dr("current"), 0)
                            m30Sum += AlmeVo.xNullFunctions.decNull(dr("late30"), 0)
                            m60Sum += AlmeVo.xNullFunctions.decNull(dr("late60"), 0)
                            m90Sum += AlmeVo.xNullFunctions.decNull(dr("late90"), 0)
                            ' Counts are per row of "total", not per distinct account number, and
                            ' a row adds one whatever the size of its amount.
                            If AlmeVo.xNullFunctions.decNull(dr("late30"), 0) > 0 Then
                                count30 += 1
                            End If
                            If AlmeVo.xNullFunctions.decNull(dr("late60"), 0) > 0 Then
                                count60 += 1
                            End If
                            If AlmeVo.xNullFunctions.decNull(dr("late90"), 0) > 0 Then
                                count90 += 1
                            End If
                            If AlmeVo.xNullFunctions.decNull(dr("current"), 0) > 0 Then
                                countCurrent += 1
                            End If
                            sHTML.Append("<tr>")
                            ' currentType restarts at Blank for each row, so a leading Blank
                            ' column never inherits a class from the previous row's last column.
                            currentType = UserReportDefinition.ColumnTypes.Blank
                            For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                                ' Detail cells use the same left-to-right class inheritance as the
                                ' header, so each cell carries the same class as the heading above
                                ' it.
                                If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then currentType = urdc.ColumnType
                                sHTML.Append("<td class=""")
                                sHTML.Append(currentType.ToString)
                                sHTML.Append(""" align=""")
                                sHTML.Append(urdc.TextAlign)
                                sHTML.Append(""">")
                                ' Cell text comes from the column object for this row, with the
                                ' definition's prior-owner field passed along. The returned text
                                ' is appended as it is, with no encoding here.
                                sHTML.Append(urdc.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                                sHTML.Append("</td>")
                            Next
                            sHTML.Append("</tr>")
                        End If
                    Next
                    ' The totals row has one cell per definition column. The five amount columns
                    ' show the sums gathered above, Blank columns show a non-breaking space, and
                    ' every other column gets an empty cell.
                    sHTML.Append("<tr><td>&nbsp;</td></tr>")
                    sHTML.Append("<tr>")
                    currentType = UserReportDefinition.ColumnTypes.Blank
                    For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                        ' Both paths here leave currentType at Blank, so every Blank column's
                        ' total cell gets the class totalBlank. The amount cells take their class
                        ' from their own column type, e.g. totalARAging30day, and a style rule has
                        ' to use that combined name to reach them.
                        If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then currentType = UserReportDefinition.ColumnTypes.Blank
                        Select Case urdc.ColumnType
                            Case UserReportDefinition.ColumnTypes.ARAging30day
                                sHTML.Append("<td class=""total")
                                sHTML.Append(urdc.ColumnType.ToString)
                                sHTML.Append("""align=""")
                                sHTML.Append(urdc.TextAlign)
                                ' FormatCurrency with 2 digits uses the current culture's currency
                                ' format; for example 1234.5 becomes $1,234.50 under an en-US
                                ' culture.
                                sHTML.Append(""">" & FormatCurrency(m30Sum, 2))
                                sHTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.ARAging60day
                                sHTML.Append("<td class=""total")
                                sHTML.Append(urdc.ColumnType.ToString)
                                sHTML.Append("""align=""")
                                sHTML.Append(urdc.TextAlign)
                                sHTML.Append(""">")
                                sHTML.Append(FormatCurrency(m60Sum, 2))
                                sHTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.ARAging90day
                                sHTML.Append("<td class=""total")
                                sHTML.Append(urdc.ColumnType.ToString)
                                sHTML.Append("""align=""")
                                sHTML.Append(urdc.TextAlign)
                                sHTML.Append(""">")
                                sHTML.Append(FormatCurrency(m90Sum, 2))
                                sHTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                sHTML.Append("<td class=""total")
                                sHTML.Append(urdc.ColumnType.ToString)
                                sHTML.Append("""align=""")
                                sHTML.Append(urdc.TextAlign)
                                sHTML.Append(""">")
                                sHTML.Append(FormatCurrency(mCurrSum, 2))
                                sHTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                sHTML.Append("<td class=""total")
                                sHTML.Append(urdc.ColumnType.ToString)
                                sHTML.Append(""" align=""")
                                sHTML.Append(urdc.TextAlign)
                                sHTML.Append(""">")
                                sHTML.Append(FormatCurrency(mTotalSum, 2))
                                sHTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.Blank
                                sHTML.Append("<td class=""total")
                                sHTML.Append(currentType.ToString)
                                sHTML.Append(""" align=""")
                                sHTML.Append(urdc.TextAlign)
                                sHTML.Append(""">&nbsp;</td>")
                            ' Columns with no total, such as names or account numbers, get an
                            ' empty cell so the row keeps one cell per column.
                            Case Else
                                sHTML.Append("<td class=""total")
                                sHTML.Append(urdc.ColumnType.ToString)
                                sHTML.Append("""></td>")
                        End Select

                    Next
                    sHTML.Append("</tr>")
                    sHTML.Append("<tr><td>&nbsp;</td></tr>")
                    ' One row per posting code whose TotalSum is not zero. Convert.ToBoolean turns
                    ' any non-zero number into True, so codes with negative totals are listed and
                    ' codes with zero totals are skipped.
                    For Each pct As PostingCodeTotals In mPostingCodeObjects
                        If Convert.ToBoolean(pct.TotalSum) Then
                            sHTML.Append("<tr>")
                            ' When the definition turns the summary off, the opening and closing
                            ' tr are still written, which leaves an empty row for each listed
                            ' code.
                            If mURD.ShowPostingCodeSummary Then
                                currentType = UserReportDefinition.ColumnTypes.Blank
                                For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then currentType = UserReportDefinition.ColumnTypes.Blank
                                    Select Case urdc.ColumnType
                                        Case UserReportDefinition.ColumnTypes.ARAging30day
                                            sHTML.Append("<td class=""")
                                            sHTML.Append(urdc.ColumnType.ToString)
                                            sHTML.Append("""align=""")
                                            sHTML.Append(urdc.TextAlign)
                                            sHTML.Append(""">")
                                            sHTML.Append(FormatCurrency(pct.Total30, 2))
                                            sHTML.Append("</td>")
                                        Case UserReportDefinition.ColumnTypes.ARAging60day
                                            sHTML.Append("<td class=""")
                                            sHTML.Append(urdc.ColumnType.ToString)
                                            sHTML.Append("""align=""")
                                            sHTML.Append(urdc.TextAlign)
                                            sHTML.Append(""">")
                                            sHTML.Append(FormatCurrency(pct.Total60, 2))
                                            sHTML.Append("</td>")
                                        Case UserReportDefinition.ColumnTypes.ARAging90day
                                            sHTML.Append("<td class=""")
                                            sHTML.Append(urdc.ColumnType.ToString)
                                            sHTML.Append("""align=""")
                                            sHTML.Append(urdc.TextAlign)
                                            sHTML.Append(""">")
                                            sHTML.Append(FormatCurrency(pct.Total90, 2))
                                            sHTML.Append("</td>")
                                        Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                            sHTML.Append("<td class=""")
                                            sHTML.Append(urdc.ColumnType.ToString & """align=""")
                                            sHTML.Append(urdc.TextAlign)
                                            sHTML.Append(""">")
                                            sHTML.Append(FormatCurrency(pct.TotalCurrent, 2))
                                            sHTML.Append("</td>")
                                        Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                            sHTML.Append("<td class=""")
                                            sHTML.Append(urdc.ColumnType.ToString)
                                            sHTML.Append(""" align=""")
                                            sHTML.Append(urdc.TextAlign)
                                            sHTML.Append(""">")
                                            sHTML.Append(FormatCurrency(pct.TotalSum, 2))
                                            sHTML.Append("</td>")
                                        ' The posting code's name fills the transaction-account
                                        ' column, so each summary label sits under the account
                                        ' names of the detail rows.
                                        Case UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
                                            sHTML.Append("<td class=""")
                                            sHTML.Append(urdc.ColumnType.ToString)
                                            sHTML.Append(""" align=""")
                                            sHTML.Append(urdc.TextAlign)
                                            sHTML.Append(""">")
                                            sHTML.Append(System.Net.WebUtility.HtmlEncode(pct.PostingCode))
                                            sHTML.Append("</td>")
                                        ' Blank columns in the summary carry a non-breaking space,
                                        ' the same as in the totals row.
                                        Case UserReportDefinition.ColumnTypes.Blank
                                            sHTML.Append("<td class=""")
                                            sHTML.Append(urdc.ColumnType.ToString)
                                            sHTML.Append(""" align=""")
                                            sHTML.Append(urdc.TextAlign)
                                            sHTML.Append(""">&nbsp;</td>")
                                        Case Else
                                            sHTML.Append("<td class=""")
                                            sHTML.Append(urdc.ColumnType.ToString)
                                            sHTML.Append("""></td>")
                                    End Select

                                Next

                            End If
                            sHTML.Append("</tr>")
                        End If
                    Next
                    ' Closes the inner table, its wrapping cell and row, and then the outer table,
                    ' in the reverse of the order they were opened.
                    sHTML.Append("</td></tr></table>")
                    sHTML.Append("</table>")
                    sHTML.Append(vbCrLf)
                    ' The count script is written after the closing body tag, so the spans already
                    ' exist when it runs. Each line is guarded by a window lookup because a
                    ' definition may leave out any bucket column, and browsers expose elements
                    ' with an id as window properties.
                    If ShowCounts Then
                        sHTML.Append("</body>")
                        sHTML.Append("<script type=""text/javascript"" language=""javascript"">")
                        sHTML.Append("   if (window.sCur) sCur.innerText = ' (")
                        sHTML.Append(countCurrent)
                        sHTML.Append(")';")
                        sHTML.Append("   if (window.s30) s30.innerText = ' (")
                        sHTML.Append(count30)
                        sHTML.Append(")';")
                        sHTML.Append("   if (window.s60) s60.innerText = ' (")
                        sHTML.Append(count60)
                        sHTML.Append(")';")
                        sHTML.Append("   if (window.s90) s90.innerText = ' (")
                        sHTML.Append(count90)
                        sHTML.Append(")';")
                        sHTML.Append("</script>")
                        sHTML.Append("</html>")
                    Else
                        sHTML.Append("</body></html>")
                    End If
                    ' mHTML receives the page only after every part of it was built.
                    mHTML = sHTML.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try

                Return True
            Else
                ' Fixed layout used when no definition was given: eight columns in a set order,
                ' its own style block, and rows sorted by balance from largest to smallest.
                Try

                    Dim sHTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sHTML.Append("<head><title>")
                    sHTML.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                    sHTML.Append("</title>")
                    sHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                    sHTML.Append("function fPrint()")
                    sHTML.Append("{")
                    sHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                    sHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
                    sHTML.Append(" window.print();")
                    sHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
                    sHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
                    sHTML.Append("}")
                    sHTML.Append("</script> </head><body>")
                    ' The style block is written inside the body, after the head has already been
                    ' closed.
                    sHTML.Append("<style type=""text/css"">")
                    sHTML.Append("table.bodyStyle {")
                    sHTML.Append(vbCrLf)
                    sHTML.Append("background-color: white;")
                    sHTML.Append(vbCrLf)
                    sHTML.Append("cellpadding:0;cellspacing:0;")
                    sHTML.Append("}")
                    sHTML.Append(vbCrLf)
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
                    sHTML.Append("table.bodyStyle td.header {")
                    sHTML.Append(vbCrLf)
                    sHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    sHTML.Append("}")
                    sHTML.Append(vbCrLf)
                    sHTML.Append("table.bodyStyle td {")
                    sHTML.Append(vbCrLf)
                    sHTML.Append("font-family:Arial;font-size:8pt;")
                    ' mso-number-format with the text format asks spreadsheet import to treat
                    ' every body cell as text, so values such as account numbers keep their
                    ' leading zeros.
                    sHTML.Append("mso-number-format:\@;")
                    sHTML.Append(vbCrLf)
                    sHTML.Append("}")
                    ' td.total draws only a 1px top border; the five amount cells of the totals
                    ' row use it.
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
                    sHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    sHTML.Append("</style>")
                    sHTML.Append(vbCrLf)
                    sHTML.Append("<table width = ""100%"" border = ""0"">")
                    sHTML.Append(vbCrLf)
                    sHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    sHTML.Append("<tr><td class=""header"" colspan=""9"">")
                    sHTML.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                    sHTML.Append("</td></tr>")
                    sHTML.Append("<tr><td class=""header"" colspan=""9"">")
                    sHTML.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                    sHTML.Append("</td></tr>")
                    sHTML.Append("<tr><td class=""header"" colspan=""9"">Period Through: ")
                    sHTML.Append(mASOfDate.ToShortDateString)
                    sHTML.Append("</td></tr>")
                    sHTML.Append("<tr><td>&nbsp;</td></tr>")
                    sHTML.Append("<tr>")
                    ' Headings run Unit, Account Number, Account, Total Due and then the four
                    ' buckets. The detail, totals and posting-code rows below write their cells in
                    ' this same order.
                    sHTML.Append("<th align=""left"">Unit</th>")
                    sHTML.Append("<th align=""left"">Account Number</th>")
                    sHTML.Append("<th align=""left"">Account</th>")
                    sHTML.Append("<th align=""right"">Total Due</th>")
                    sHTML.Append("<th align=""right"">Current<span id=""sCur""></span></th>")
                    sHTML.Append("<th align=""right"">30 Days<span id=""s30""></span></th>")
                    sHTML.Append("<th align=""right"">60 Days<span id=""s60""></span></th>")
                    sHTML.Append("<th align=""right"">90 Days<span id=""s90""></span></th>")
                    sHTML.Append("</tr>")
                    Dim j As Integer
                    ' Sorted by balance, largest first; there is no definition on this path to
                    ' choose another sort.
                    Dim rows() As DataRow = mDS.Tables("total").Select("", "Balance DESC")
                    For j = 0 To rows.Length - 1
                        Dim dr As DataRow = rows(j)
                        If AlmeVo.xNullFunctions.decNull(dr("balance"), 0) > 0 Then
                            ' Rows are filtered, summed and counted by the same rule as in the
                            ' definition path above.
                            mTotalCount += 1
                            mTotalSum += AlmeVo.xNullFunctions.decNull(dr("balance"), 0)
                            mCurrSum += AlmeVo.xNullFunctions.decNull(dr("current"), 0)
                            m30Sum += AlmeVo.xNullFunctions.decNull(dr("late30"), 0)
                            m60Sum += AlmeVo.xNullFunctions.decNull(dr("late60"), 0)
                            m90Sum += AlmeVo.xNullFunctions.decNull(dr("late90"), 0)
                            If AlmeVo.xNullFunctions.decNull(dr("late30"), 0) > 0 Then
                                count30 += 1
                            End If
                            If AlmeVo.xNullFunctions.decNull(dr("late60"), 0) > 0 Then
                                count60 += 1
                            End If
                            If AlmeVo.xNullFunctions.decNull(dr("late90"), 0) > 0 Then
                                count90 += 1
                            End If
                            If AlmeVo.xNullFunctions.decNull(dr("current"), 0) > 0 Then
                                countCurrent += 1
                            End If
                            sHTML.Append("<tr>")
                            ' Unit shows UnitNumber, or LotNumber when UnitNumber is empty, and a
                            ' value of exactly "0" is shown blank. For example, UnitNumber "" with
                            ' LotNumber "0" gives an empty cell, while UnitNumber "" with
                            ' LotNumber "12" gives 12.
                            Dim acct1 As String = ""
                            If AlmeVo.xNullFunctions.sNull(dr("UnitNumber")) = "" Then
                                acct1 = AlmeVo.xNullFunctions.sNull(dr("LotNumber"))
                            Else
                                acct1 = AlmeVo.xNullFunctions.sNull(dr("UnitNumber"))
                            End If
                            If acct1 = "0" Then
                                acct1 = ""
                            End If
                            sHTML.Append("<td>")
                            sHTML.Append(System.Net.WebUtility.HtmlEncode(acct1))
                            sHTML.Append("</td>")
                            Dim acct2 As String = ""
                            acct2 = AlmeVo.xNullFunctions.sNull(dr("AccountNumber"))
                            ' The PriorOwner column is checked for first because the result may
                            ' not have it. When it is present and true, the account number gets a
                            ' " * " prefix, so 1001 shows as " * 1001".
                            If dr.Table.Columns.Contains("PriorOwner") AndAlso AlmeVo.xNullFunctions.bNull(dr("PriorOwner"), False) = True Then
                                acct2 = " * " & AlmeVo.xNullFunctions.sNull(dr("AccountNumber"))
                            End If
                            sHTML.Append("<td>")
                            sHTML.Append(System.Net.WebUtility.HtmlEncode(acct2))
                            sHTML.Append("</td>")
                            sHTML.Append("<td align=""left"">")
                            ' Account shows the transaction account name, HTML-encoded like the
                            ' other text cells of this layout.
                            sHTML.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(dr("TAcctName"))))
                            sHTML.Append("</td>")
                            sHTML.Append("<td align=""right"">")
                            ' Amounts at zero or below show as an empty cell rather than a zero
                            ' amount. IIf evaluates both branches, so FormatCurrency runs even
                            ' when its result is discarded.
                            sHTML.Append(IIf(AlmeVo.xNullFunctions.decNull(dr("balance"), 0) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(dr("balance"), 0), 2), ""))
                            sHTML.Append("</td>")
                            sHTML.Append("<td align=""right"">")
                            sHTML.Append(IIf(AlmeVo.xNullFunctions.decNull(dr("current"), 0) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(dr("current"), 0), 2), ""))
                            sHTML.Append("</td>")
                            sHTML.Append("<td align=""right"">")
                            sHTML.Append(IIf(AlmeVo.xNullFunctions.decNull(dr("late30"), 0) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(dr("late30"), 0), 2), ""))
                            sHTML.Append("</td>")
                            sHTML.Append("<td align=""right"">")
                            sHTML.Append(IIf(AlmeVo.xNullFunctions.decNull(dr("late60"), 0) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(dr("late60"), 0), 2), ""))
                            sHTML.Append("</td>")
                            sHTML.Append("<td align=""right"">")
                            sHTML.Append(IIf(AlmeVo.xNullFunctions.decNull(dr("late90"), 0) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(dr("late90"), 0), 2), ""))
                            sHTML.Append("</td>")
                            sHTML.Append("</tr>")
                        End If
                    Next

                    sHTML.Append("<tr><td>&nbsp;</td></tr>")
                    sHTML.Append("<tr>")
                    ' The label spans the first three columns, so the five totals sit under Total
                    ' Due and the four bucket headings.
                    sHTML.Append("<td colspan=""3"" align=""right""><b>Totals:</b></td>")
                    sHTML.Append("<td class=""total"" align=""right"">")
                    sHTML.Append(FormatCurrency(mTotalSum, 2))
                    sHTML.Append("</td>")
                    sHTML.Append("<td class=""total"" align=""right"">")
                    sHTML.Append(FormatCurrency(mCurrSum, 2))
                    sHTML.Append("</td>")
                    sHTML.Append("<td class=""total"" align=""right"">")
                    sHTML.Append(FormatCurrency(m30Sum, 2))
                    sHTML.Append("</td>")
                    sHTML.Append("<td class=""total"" align=""right"">")
                    sHTML.Append(FormatCurrency(m60Sum, 2))
                    sHTML.Append("</td>")
                    sHTML.Append("<td class=""total"" align=""right"">")
                    sHTML.Append(FormatCurrency(m90Sum, 2))
                    sHTML.Append("</td>")
                    sHTML.Append("</tr>")
                    sHTML.Append("<tr><td>&nbsp;</td></tr>")
                    For Each pct As PostingCodeTotals In mPostingCodeObjects
                        ' The same non-zero test as in the definition path. Here each listed code
                        ' gets its HTML-encoded name as a bold label across the first three
                        ' columns, followed by its five totals.
                        If Convert.ToBoolean(pct.TotalSum) Then
                            sHTML.Append("<tr>")
                            sHTML.Append("<td colspan=""3"" align=""right""><b>")
                            sHTML.Append(System.Net.WebUtility.HtmlEncode(pct.PostingCode))
                            sHTML.Append(":</b></td>")
                            sHTML.Append("<td align=""right"">")
                            sHTML.Append(FormatCurrency(pct.TotalSum, 2))
                            sHTML.Append("</td>")
                            sHTML.Append("<td align=""right"">")
                            sHTML.Append(FormatCurrency(pct.TotalCurrent, 2))
                            sHTML.Append("</td>")
                            sHTML.Append("<td align=""right"">")
                            sHTML.Append(FormatCurrency(pct.Total30, 2))
                            sHTML.Append("</td>")
                            sHTML.Append("<td align=""right"">")
                            sHTML.Append(FormatCurrency(pct.Total60, 2))
                            sHTML.Append("</td>")
                            sHTML.Append("<td align=""right"">")
                            sHTML.Append(FormatCurrency(pct.Total90, 2))
                            sHTML.Append("</td>")
                            sHTML.Append("</tr>")
                        End If
                    Next
                    sHTML.Append("</td></tr></table>")
                    sHTML.Append("</table>")
                    sHTML.Append(vbCrLf)
                    ' In this layout the four spans are always written in the header, so the
                    ' script sets them without checking that they exist.
                    If ShowCounts Then
                        sHTML.Append("</body>")
                        sHTML.Append("<script type=""text/javascript"" language=""javascript"">")
                        sHTML.Append("   sCur.innerText = ' (")
                        sHTML.Append(countCurrent)
                        sHTML.Append(")';")
                        sHTML.Append("   s30.innerText = ' (")
                        sHTML.Append(count30)
                        sHTML.Append(")';")
                        sHTML.Append("   s60.innerText = ' (")
                        sHTML.Append(count60)
                        sHTML.Append(")';")
                        sHTML.Append("   s90.innerText = ' (")
                        sHTML.Append(count90)
                        sHTML.Append(")';")
                        sHTML.Append("</script>")
                        sHTML.Append("</html>")
                    Else
                        sHTML.Append("</body></html>")
                    End If
                    ' As in the definition path, mHTML is replaced only once the full page exists.
                    mHTML = sHTML.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try

                Return True
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Renders the page for rental clients. It has the same two layouts as RunHTMLReport, but the
    ''' detail rows are grouped under a heading for each row of the "groups" table, which RunReport
    ''' adds to mDS before calling this method. It is public and logs no timing of its own; failures
    ''' inside either layout become erMsg and False.
    ''' </summary>
    Public Function RunHTMLReportRental(ByRef erMsg As String) As Boolean
        If mURD IsNot Nothing Then
            Try

                mURD.SortColumns()
                Dim sHTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sHTML.Append("<head><title>")
                sHTML.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                sHTML.Append("</title>")
                sHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                sHTML.Append("function fPrint()")
                sHTML.Append("{")
                sHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sHTML.Append(" window.print();")
                sHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
                sHTML.Append("}")
                sHTML.Append("</script> </head><body>")
                ' Column headings, classes and bucket spans below are produced exactly as in
                ' RunHTMLReport's definition path, so the same classes and span ids appear.
                sHTML.Append(Functions.BuildStyleSection(mURD, True, 0))
                sHTML.Append("<table width = ""100%"" border = ""0"">")
                sHTML.Append(vbCrLf)
                sHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                sHTML.Append("<tr><td class=""header"" colspan=""")
                sHTML.Append((mURD.URDColumns1.Count * 1).ToString)
                sHTML.Append(""">")
                sHTML.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                sHTML.Append("</td></tr>")
                sHTML.Append("<tr><td class=""header"" colspan=""")
                sHTML.Append((mURD.URDColumns1.Count * 1).ToString)
                sHTML.Append(""">")
                sHTML.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                sHTML.Append("</td></tr>")
                sHTML.Append("<tr><td class=""header"" colspan=""")
                sHTML.Append((mURD.URDColumns1.Count * 1).ToString)
                sHTML.Append(""">Period Through: ")
                sHTML.Append(mASOfDate.ToShortDateString)
                sHTML.Append("</td></tr>")
                sHTML.Append("<tr><td>&nbsp;</td></tr>")
                sHTML.Append("<tr>")
                Dim currentType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                    If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                        currentType = urdc.ColumnType
                    Else
                        urdc.DisplayName = "&nbsp;"
                    End If
                    Select Case urdc.ColumnType
                        Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                            sHTML.Append("<th class=""")
                            sHTML.Append(currentType.ToString)
                            sHTML.Append(""" align=""")
                            sHTML.Append(urdc.HeaderAlign)
                            sHTML.Append(""">")
                            sHTML.Append(urdc.DisplayName)
                            sHTML.Append("<span id=""sCur""></span></th>")
                        Case UserReportDefinition.ColumnTypes.ARAging30day
                            sHTML.Append("<th class=""")
                            sHTML.Append(currentType.ToString)
                            sHTML.Append(""" align=""")
                            sHTML.Append(urdc.HeaderAlign)
                            sHTML.Append(""">")
                            sHTML.Append(urdc.DisplayName)
                            sHTML.Append("<span id=""s30""></span></th>")
                        Case UserReportDefinition.ColumnTypes.ARAging60day
                            sHTML.Append("<th class=""")
                            sHTML.Append(currentType.ToString)
                            sHTML.Append(""" align=""")
                            sHTML.Append(urdc.HeaderAlign)
                            sHTML.Append(""">")
                            sHTML.Append(urdc.DisplayName)
                            sHTML.Append("<span id=""s60""></span></th>")
                        Case UserReportDefinition.ColumnTypes.ARAging90day
                            sHTML.Append("<th class=""")
                            sHTML.Append(currentType.ToString)
                            sHTML.Append(""" align=""")
                            sHTML.Append(urdc.HeaderAlign)
                            sHTML.Append(""">")
                            sHTML.Append(urdc.DisplayName)
                            sHTML.Append("<span id=""s90""></span></th>")
                        Case Else
                            sHTML.Append("<th class=""")
                            sHTML.Append(currentType.ToString)
                            sHTML.Append(""" align=""")
                            sHTML.Append(urdc.HeaderAlign)
                            sHTML.Append(""">")
                            sHTML.Append(urdc.DisplayName)
                            sHTML.Append("</th>")
                    End Select

                Next
                sHTML.Append("</tr>")
                ' Same sort mapping as in RunHTMLReport. The sort orders rows within each group,
                ' while the groups themselves follow the row order of the "groups" table.
                Dim sortCol As String = ""
                Select Case mURD.SortColumn
                    Case UserReportDefinition.ColumnTypes.ARAging30day
                        sortCol = "late30"
                    Case UserReportDefinition.ColumnTypes.ARAging60day
                        sortCol = "late60"
                    Case UserReportDefinition.ColumnTypes.ARAging90day
                        sortCol = "late90"
                    Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate
                        sortCol = "LastPaymentDate"
                    Case UserReportDefinition.ColumnTypes.ARAgingAccountNumber
                        sortCol = "AccountNumber"
                    Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                        sortCol = "current"
                    Case UserReportDefinition.ColumnTypes.ARAgingDisplayName
                        sortCol = "displayname"
                    Case UserReportDefinition.ColumnTypes.ARAgingLastName1
                        sortCol = "lastname1"
                    Case UserReportDefinition.ColumnTypes.ARAgingFirstName1
                        sortCol = "firstname1"
                    Case UserReportDefinition.ColumnTypes.ARAgingStatus1
                        sortCol = "processname"
                    Case UserReportDefinition.ColumnTypes.ARAgingAlternateStatus
                        sortCol = "alternatestatus"
                    Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                        sortCol = "balance"
                    Case UserReportDefinition.ColumnTypes.ARAgingUnitNumber
                        sortCol = "lotnumber,unitnumber"
                    Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressOriginal
                        sortCol = "address1"
                    Case UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
                        sortCol = "tacctname"
                    Case UserReportDefinition.ColumnTypes.GroupCode
                        sortCol = "GroupCode"
                    Case UserReportDefinition.ColumnTypes.GroupName
                        sortCol = "GroupName"
                End Select

                If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                    sortCol += " ASC"
                ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                    sortCol += " DESC"
                End If


                ' isFirst is reset for each group, so each group's heading is written once, just
                ' before its first matching row.
                Dim isFirst As Boolean = True
                ' The outer loop takes the "groups" rows in the order they were loaded; no sort is
                ' applied to them.
                For Each drgrp As DataRow In mDS.Tables("groups").Rows
                    isFirst = True
                    ' The full "total" table is selected and sorted again for every group, so G
                    ' groups over R rows means G×R checks; for example, 20 groups and 500 rows
                    ' give 10,000.
                    Dim rows() As DataRow = mDS.Tables("total").Select("", sortCol)
                    For j = 0 To rows.Length - 1
                        Dim dr As DataRow = rows(j)
                        ' A row is shown only under a group with a non-zero GroupID equal to its
                        ' own. A row whose GroupID is 0, or matches no group, is neither shown nor
                        ' added to the totals. And evaluates both sides, so every row needs a
                        ' GroupID column.
                        If AlmeVo.xNullFunctions.iNull(drgrp("GroupID")) <> 0 And AlmeVo.xNullFunctions.iNull(drgrp("GroupID")) = AlmeVo.xNullFunctions.iNull(dr("GroupID")) Then
                            ' The heading is written on the first matching row even if that row's
                            ' balance is not positive. A group whose rows all have zero or credit
                            ' balances therefore gets a heading with no detail lines under it.
                            If isFirst Then
                                sHTML.Append("<tr><th colspan=""")
                                ' The group heading spans VisibleColumnCount, while the title rows
                                ' above span the full column count.
                                sHTML.Append((mURD.VisibleColumnCount * 1).ToString)
                                sHTML.Append(""" align=""left"">")
                                sHTML.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(drgrp("GroupName"))))
                                sHTML.Append(" </th></tr>")
                                sHTML.Append(vbCrLf)
                                isFirst = False
                            End If
                            ' From here each row is summed, counted and written as in
                            ' RunHTMLReport, and the sums run across all groups, not per group.
                            If AlmeVo.xNullFunctions.decNull(dr("balance"), 0) > 0 Then
                                mTotalCount += 1
                                mTotalSum += AlmeVo.xNullFunctions.decNull(dr("balance"), 0)
                                mCurrSum += AlmeVo.xNullFunctions.decNull(dr("current"), 0)
                                m30Sum += AlmeVo.xNullFunctions.decNull(dr("late30"), 0)
                                m60Sum += AlmeVo.xNullFunctions.decNull(dr("late60"), 0)
                                m90Sum += AlmeVo.xNullFunctions.decNull(dr("late90"), 0)
                                If AlmeVo.xNullFunctions.decNull(dr("late30"), 0) > 0 Then
                                    count30 += 1
                                End If
                                If AlmeVo.xNullFunctions.decNull(dr("late60"), 0) > 0 Then
                                    count60 += 1
                                End If
                                If AlmeVo.xNullFunctions.decNull(dr("late90"), 0) > 0 Then
                                    count90 += 1
                                End If
                                If AlmeVo.xNullFunctions.decNull(dr("current"), 0) > 0 Then
                                    countCurrent += 1
                                End If
                                sHTML.Append("<tr>")
                                currentType = UserReportDefinition.ColumnTypes.Blank
                                For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then currentType = urdc.ColumnType
                                    sHTML.Append("<td class=""")
                                    sHTML.Append(currentType.ToString)
                                    sHTML.Append(""" align=""")
                                    sHTML.Append(urdc.TextAlign)
                                    sHTML.Append(""">")
                                    sHTML.Append(urdc.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                                    sHTML.Append("</td>")
                                Next
                                sHTML.Append("</tr>")
                            End If
                        End If
                    Next
                Next

                ' Totals and posting-code rows follow in the same form as RunHTMLReport. The
                ' totals cover only rows that appeared under some group, while the posting-code
                ' totals come from RunReport and are not filtered by group.
                sHTML.Append("<tr><td>&nbsp;</td></tr>")
                sHTML.Append("<tr>")
                currentType = UserReportDefinition.ColumnTypes.Blank
                For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                    If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then currentType = UserReportDefinition.ColumnTypes.Blank
                    Select Case urdc.ColumnType
                        Case UserReportDefinition.ColumnTypes.ARAging30day
                            sHTML.Append("<td class=""total")
                            sHTML.Append(urdc.ColumnType.ToString)
                            sHTML.Append("""align=""")
                            sHTML.Append(urdc.TextAlign)
                            sHTML.Append(""">")
                            sHTML.Append(FormatCurrency(m30Sum, 2))
                            sHTML.Append("</td>")
                        Case UserReportDefinition.ColumnTypes.ARAging60day
                            sHTML.Append("<td class=""total")
                            sHTML.Append(urdc.ColumnType.ToString)
                            sHTML.Append("""align=""")
                            sHTML.Append(urdc.TextAlign)
                            sHTML.Append(""">")
                            sHTML.Append(FormatCurrency(m60Sum, 2))
                            sHTML.Append("</td>")
                        Case UserReportDefinition.ColumnTypes.ARAging90day
                            sHTML.Append("<td class=""total")
                            sHTML.Append(urdc.ColumnType.ToString)
                            sHTML.Append("""align=""")
                            sHTML.Append(urdc.TextAlign)
                            sHTML.Append(""">")
                            sHTML.Append(FormatCurrency(m90Sum, 2))
                            sHTML.Append("</td>")
                        Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                            sHTML.Append("<td class=""total")
                            sHTML.Append(urdc.ColumnType.ToString)
                            sHTML.Append("""align=""")
                            sHTML.Append(urdc.TextAlign)
                            sHTML.Append(""">")
                            sHTML.Append(FormatCurrency(mCurrSum, 2))
                            sHTML.Append("</td>")
                        Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                            sHTML.Append("<td class=""total")
                            sHTML.Append(urdc.ColumnType.ToString)
                            sHTML.Append(""" align=""")
                            sHTML.Append(urdc.TextAlign)
                            sHTML.Append(""">")
                            sHTML.Append(FormatCurrency(mTotalSum, 2))
                            sHTML.Append("</td>")
                        Case UserReportDefinition.ColumnTypes.Blank
                            sHTML.Append("<td class=""total")
                            sHTML.Append(currentType.ToString)
                            sHTML.Append(""" align=""")
                            sHTML.Append(urdc.TextAlign)
                            sHTML.Append(""">&nbsp;</td>")
                        Case Else
                            sHTML.Append("<td class=""total")
                            sHTML.Append(urdc.ColumnType.ToString)
                            sHTML.Append("""></td>")
                    End Select

                Next
                sHTML.Append("</tr>")
                sHTML.Append("<tr><td>&nbsp;</td></tr>")
                ' The posting-code summary does not depend on groups; it lists the same codes as
                ' the non-rental page would.
                For Each pct As PostingCodeTotals In mPostingCodeObjects
                    If Convert.ToBoolean(pct.TotalSum) Then
                        sHTML.Append("<tr>")
                        If mURD.ShowPostingCodeSummary Then
                            currentType = UserReportDefinition.ColumnTypes.Blank
                            For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                                If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then currentType = UserReportDefinition.ColumnTypes.Blank
                                Select Case urdc.ColumnType
                                    Case UserReportDefinition.ColumnTypes.ARAging30day
                                        sHTML.Append("<td class=""")
                                        sHTML.Append(urdc.ColumnType.ToString)
                                        sHTML.Append("""align=""")
                                        sHTML.Append(urdc.TextAlign)
                                        sHTML.Append(""">")
                                        sHTML.Append(FormatCurrency(pct.Total30, 2))
                                        sHTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAging60day
                                        sHTML.Append("<td class=""")
                                        sHTML.Append(urdc.ColumnType.ToString)
                                        sHTML.Append("""align=""")
                                        sHTML.Append(urdc.TextAlign)
                                        sHTML.Append(""">")
                                        sHTML.Append(FormatCurrency(pct.Total60, 2))
                                        sHTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAging90day
                                        sHTML.Append("<td class=""")
                                        sHTML.Append(urdc.ColumnType.ToString)
                                        sHTML.Append("""align=""")
                                        sHTML.Append(urdc.TextAlign)
                                        sHTML.Append(""">")
                                        sHTML.Append(FormatCurrency(pct.Total90, 2))
                                        sHTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                        sHTML.Append("<td class=""")
                                        sHTML.Append(urdc.ColumnType.ToString)
                                        sHTML.Append("""align=""")
                                        sHTML.Append(urdc.TextAlign)
                                        sHTML.Append(""">")
                                        sHTML.Append(FormatCurrency(pct.TotalCurrent, 2))
                                        sHTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                        sHTML.Append("<td class=""")
                                        sHTML.Append(urdc.ColumnType.ToString)
                                        sHTML.Append(""" align=""")
                                        sHTML.Append(urdc.TextAlign)
                                        sHTML.Append(""">")
                                        sHTML.Append(FormatCurrency(pct.TotalSum, 2))
                                        sHTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
                                        sHTML.Append("<td class=""")
                                        sHTML.Append(urdc.ColumnType.ToString)
                                        sHTML.Append(""" align=""")
                                        sHTML.Append(urdc.TextAlign)
                                        sHTML.Append(""">")
                                        sHTML.Append(System.Net.WebUtility.HtmlEncode(pct.PostingCode))
                                        sHTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.Blank
                                        sHTML.Append("<td class=""")
                                        sHTML.Append(urdc.ColumnType.ToString)
                                        sHTML.Append(""" align=""")
                                        sHTML.Append(urdc.TextAlign)
                                        sHTML.Append(""">&nbsp;</td>")
                                    Case Else
                                        sHTML.Append("<td class=""")
                                        sHTML.Append(urdc.ColumnType.ToString)
                                        sHTML.Append("""></td>")
                                End Select

                            Next

                        End If
                        sHTML.Append("</tr>")
                    End If
                Next
                sHTML.Append("</td></tr></table>")
                sHTML.Append("</table>")
                sHTML.Append(vbCrLf)
                ' Guarded count script, because a definition may omit any of the bucket columns
                ' and with it the span the script targets.
                If ShowCounts Then
                    sHTML.Append("</body>")
                    sHTML.Append("<script type=""text/javascript"" language=""javascript"">")
                    sHTML.Append("   if (window.sCur) sCur.innerText = ' (")
                    sHTML.Append(countCurrent)
                    sHTML.Append(")';")
                    sHTML.Append("   if (window.s30) s30.innerText = ' (")
                    sHTML.Append(count30)
                    sHTML.Append(")';")
                    sHTML.Append("   if (window.s60) s60.innerText = ' (")
                    sHTML.Append(count60)
                    sHTML.Append(")';")
                    sHTML.Append("   if (window.s90) s90.innerText = ' (")
                    sHTML.Append(count90)
                    sHTML.Append(")';")
                    sHTML.Append("</script>")
                    sHTML.Append("</html>")
                Else
                    sHTML.Append("</body></html>")
                End If
                mHTML = sHTML.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Else
            Try

                ' Fixed layout for rental clients: the same eight columns, style block and cells
                ' as RunHTMLReport's fixed layout, with a group heading row before each group's
                ' rows.
                Dim sHTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sHTML.Append("<head><title>")
                sHTML.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                sHTML.Append("</title>")
                sHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                sHTML.Append("function fPrint()")
                sHTML.Append("{")
                sHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sHTML.Append(" window.print();")
                sHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
                sHTML.Append("}")
                sHTML.Append("</script> </head><body>")
                sHTML.Append("<style type=""text/css"">")
                sHTML.Append("table.bodyStyle {")
                sHTML.Append(vbCrLf)
                sHTML.Append("background-color: white;")
                sHTML.Append(vbCrLf)
                sHTML.Append("cellpadding:0;cellspacing:0;")
                sHTML.Append("}")
                sHTML.Append(vbCrLf)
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
                sHTML.Append("table.bodyStyle td.header {")
                sHTML.Append(vbCrLf)
                sHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sHTML.Append("}")
                sHTML.Append(vbCrLf)
                sHTML.Append("table.bodyStyle td {")
                sHTML.Append(vbCrLf)
                sHTML.Append("font-family:Arial;font-size:8pt;")
                sHTML.Append("mso-number-format:\@;")
                sHTML.Append(vbCrLf)
                sHTML.Append("}")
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
                sHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sHTML.Append("</style>")
                sHTML.Append(vbCrLf)
                sHTML.Append("<table width = ""100%"" border = ""0"">")
                sHTML.Append(vbCrLf)
                sHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                sHTML.Append("<tr><td class=""header"" colspan=""9"">")
                sHTML.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                sHTML.Append("</td></tr>")
                sHTML.Append("<tr><td class=""header"" colspan=""9"">")
                sHTML.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                sHTML.Append("</td></tr>")
                sHTML.Append("<tr><td class=""header"" colspan=""9"">Period Through: ")
                sHTML.Append(mASOfDate.ToShortDateString)
                sHTML.Append("</td></tr>")
                sHTML.Append("<tr><td>&nbsp;</td></tr>")
                sHTML.Append("<tr>")
                sHTML.Append("<th align=""left"">Unit</th>")
                sHTML.Append("<th align=""left"">Account Number</th>")
                sHTML.Append("<th align=""left"">Account</th>")
                sHTML.Append("<th align=""right"">Total Due</th>")
                sHTML.Append("<th align=""right"">Current<span id=""sCur""></span></th>")
                sHTML.Append("<th align=""right"">30 Days<span id=""s30""></span></th>")
                sHTML.Append("<th align=""right"">60 Days<span id=""s60""></span></th>")
                sHTML.Append("<th align=""right"">90 Days<span id=""s90""></span></th>")
                sHTML.Append("</tr>")
                Dim j As Integer
                Dim isFirst As Boolean = True
                For Each drgrp As DataRow In mDS.Tables("groups").Rows
                    isFirst = True

                    ' Sorted by balance, largest first, and that order holds within each group.
                    Dim rows() As DataRow = mDS.Tables("total").Select("", "Balance DESC")
                    For j = 0 To rows.Length - 1
                        Dim dr As DataRow = rows(j)
                        ' Same grouping rule as in the definition path: GroupID 0, or a GroupID
                        ' with no group row, keeps the row out of the page and the totals.
                        If AlmeVo.xNullFunctions.iNull(drgrp("GroupID")) <> 0 And AlmeVo.xNullFunctions.iNull(drgrp("GroupID")) = AlmeVo.xNullFunctions.iNull(dr("GroupID")) Then

                            If isFirst Then
                                ' Here the group heading spans nine cells, the same as the title
                                ' rows.
                                sHTML.Append("<tr><th colspan=""9"" align=""left"">")
                                sHTML.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(drgrp("GroupName"))))
                                sHTML.Append(" </th></tr>")
                                sHTML.Append(vbCrLf)
                                isFirst = False
                            End If

                            ' Only positive balances are shown, summed and counted, as in every
                            ' other layout.
                            If AlmeVo.xNullFunctions.decNull(dr("balance"), 0) > 0 Then
                                mTotalCount += 1
                                mTotalSum += AlmeVo.xNullFunctions.decNull(dr("balance"), 0)
                                mCurrSum += AlmeVo.xNullFunctions.decNull(dr("current"), 0)
                                m30Sum += AlmeVo.xNullFunctions.decNull(dr("late30"), 0)
                                m60Sum += AlmeVo.xNullFunctions.decNull(dr("late60"), 0)
                                m90Sum += AlmeVo.xNullFunctions.decNull(dr("late90"), 0)
                                If AlmeVo.xNullFunctions.decNull(dr("late30"), 0) > 0 Then
                                    count30 += 1
                                End If
                                If AlmeVo.xNullFunctions.decNull(dr("late60"), 0) > 0 Then
                                    count60 += 1
                                End If
                                If AlmeVo.xNullFunctions.decNull(dr("late90"), 0) > 0 Then
                                    count90 += 1
                                End If
                                If AlmeVo.xNullFunctions.decNull(dr("current"), 0) > 0 Then
                                    countCurrent += 1
                                End If
                                sHTML.Append("<tr>")
                                Dim acct1 As String = ""
                                If AlmeVo.xNullFunctions.sNull(dr("UnitNumber")) = "" Then
                                    acct1 = AlmeVo.xNullFunctions.sNull(dr("LotNumber"))
                                Else
                                    acct1 = AlmeVo.xNullFunctions.sNull(dr("UnitNumber"))
                                End If
                                If acct1 = "0" Then
                                    acct1 = ""
                                End If
                                sHTML.Append("<td>")
                                sHTML.Append(System.Net.WebUtility.HtmlEncode(acct1))
                                sHTML.Append("</td>")
                                Dim acct2 As String = ""
                                acct2 = AlmeVo.xNullFunctions.sNull(dr("AccountNumber"))
                                ' The optional PriorOwner marker works as in RunHTMLReport: a true
                                ' value prefixes the account number with " * ".
                                If dr.Table.Columns.Contains("PriorOwner") AndAlso AlmeVo.xNullFunctions.bNull(dr("PriorOwner"), False) = True Then
                                    acct2 = " * " & AlmeVo.xNullFunctions.sNull(dr("AccountNumber"))
                                End If
                                sHTML.Append("<td>")
                                sHTML.Append(System.Net.WebUtility.HtmlEncode(acct2))
                                sHTML.Append("</td>")
                                sHTML.Append("<td align=""left"">")
                                sHTML.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(dr("TAcctName"))))
                                sHTML.Append("</td>")
                                sHTML.Append("<td align=""right"">")
                                sHTML.Append(IIf(AlmeVo.xNullFunctions.decNull(dr("balance"), 0) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(dr("balance"), 0), 2), ""))
                                sHTML.Append("</td>")
                                sHTML.Append("<td align=""right"">")
                                sHTML.Append(IIf(AlmeVo.xNullFunctions.decNull(dr("current"), 0) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(dr("current"), 0), 2), ""))
                                sHTML.Append("</td>")
                                sHTML.Append("<td align=""right"">")
                                sHTML.Append(IIf(AlmeVo.xNullFunctions.decNull(dr("late30"), 0) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(dr("late30"), 0), 2), ""))
                                sHTML.Append("</td>")
                                sHTML.Append("<td align=""right"">")
                                sHTML.Append(IIf(AlmeVo.xNullFunctions.decNull(dr("late60"), 0) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(dr("late60"), 0), 2), ""))
                                sHTML.Append("</td>")
                                sHTML.Append("<td align=""right"">")
                                sHTML.Append(IIf(AlmeVo.xNullFunctions.decNull(dr("late90"), 0) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(dr("late90"), 0), 2), ""))
                                sHTML.Append("</td>")
                                sHTML.Append("</tr>")
                            End If
                        End If
                    Next
                Next

                ' The totals row sums only the rows written under a group heading.
                sHTML.Append("<tr><td>&nbsp;</td></tr>")
                sHTML.Append("<tr>")
                sHTML.Append("<td colspan=""3"" align=""right""><b>Totals:</b></td>")
                sHTML.Append("<td class=""total"" align=""right"">")
                sHTML.Append(FormatCurrency(mTotalSum, 2))
                sHTML.Append("</td>")
                sHTML.Append("<td class=""total"" align=""right"">")
                sHTML.Append(FormatCurrency(mCurrSum, 2))
                sHTML.Append("</td>")
                sHTML.Append("<td class=""total"" align=""right"">")
                sHTML.Append(FormatCurrency(m30Sum, 2))
                sHTML.Append("</td>")
                sHTML.Append("<td class=""total"" align=""right"">")
                sHTML.Append(FormatCurrency(m60Sum, 2))
                sHTML.Append("</td>")
                sHTML.Append("<td class=""total"" align=""right"">")
                sHTML.Append(FormatCurrency(m90Sum, 2))
                sHTML.Append("</td>")
                sHTML.Append("</tr>")
                sHTML.Append("<tr><td>&nbsp;</td></tr>")
                For Each pct As PostingCodeTotals In mPostingCodeObjects
                    If Convert.ToBoolean(pct.TotalSum) Then
                        sHTML.Append("<tr>")
                        sHTML.Append("<td colspan=""3"" align=""right""><b>")
                        sHTML.Append(System.Net.WebUtility.HtmlEncode(pct.PostingCode))
                        sHTML.Append(":</b></td>")
                        sHTML.Append("<td align=""right"">")
                        sHTML.Append(FormatCurrency(pct.TotalSum, 2))
                        sHTML.Append("</td>")
                        sHTML.Append("<td align=""right"">")
                        sHTML.Append(FormatCurrency(pct.TotalCurrent, 2))
                        sHTML.Append("</td>")
                        sHTML.Append("<td align=""right"">")
                        sHTML.Append(FormatCurrency(pct.Total30, 2))
                        sHTML.Append("</td>")
                        sHTML.Append("<td align=""right"">")
                        sHTML.Append(FormatCurrency(pct.Total60, 2))
                        sHTML.Append("</td>")
                        sHTML.Append("<td align=""right"">")
                        sHTML.Append(FormatCurrency(pct.Total90, 2))
                        sHTML.Append("</td>")
                        sHTML.Append("</tr>")
                    End If
                Next
                sHTML.Append("</td></tr></table>")
                sHTML.Append("</table>")
                sHTML.Append(vbCrLf)
                ' Unguarded script, since this layout always writes the four spans in its header.
                If ShowCounts Then
                    sHTML.Append("</body>")
                    sHTML.Append("<script type=""text/javascript"" language=""javascript"">")
                    sHTML.Append("   sCur.innerText = ' (")
                    sHTML.Append(countCurrent)
                    sHTML.Append(")';")
                    sHTML.Append("   s30.innerText = ' (")
                    sHTML.Append(count30)
                    sHTML.Append(")';")
                    sHTML.Append("   s60.innerText = ' (")
                    sHTML.Append(count60)
                    sHTML.Append(")';")
                    sHTML.Append("   s90.innerText = ' (")
                    sHTML.Append(count90)
                    sHTML.Append(")';")
                    sHTML.Append("</script>")
                    sHTML.Append("</html>")
                Else
                    sHTML.Append("</body></html>")
                End If
                mHTML = sHTML.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        End If
    End Function
    ''' <summary>
    ''' Set by both constructors from bRental. When True, RunReport loads the rental groups and
    ''' renders through RunHTMLReportRental.
    ''' </summary>
    Private mbRentalClient As Boolean = False
    ''' <summary>
    ''' Loads all data for the report into a new mDS, shapes it, and renders the page. Returns False
    ''' with erMsg set at the first failing query or on any exception in that work. The steps must
    ''' stay in order: the bucket tables are merged into "total" before they are removed, and
    ''' mPostingCodeObjects is built before rendering reads it.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        ' The timing covers loading, shaping and rendering together; the non-rental render logs
        ' its own time inside this span.
        Dim sw = Stopwatch.StartNew()
        Try
            Try

                Dim sSQL As String = ""
                ' Moves the as-of moment to the last second of its day, so the newest window ends
                ' at 23:59:59 and the older window boundaries are counted back from this day.
                mASOfDate = New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59)
                ' A new DataSet on each run, so tables from an earlier run on this instance are
                ' dropped; the render sums and counts are not.
                mDS = New DataSet
                ' Arguments are positional and must follow the procedure's parameter order:
                ' client, include-prior, include-current, as-of moment. Each value goes through
                ' the null helper functions and is joined into the command text.
                sSQL = "EXEC  [GetLateClientOpenBalancesByTAcct] " & xNullFunctions.iNull(Me.ClientID) _
                    & "," & xNullFunctions.bNull(mIncludePrior) _
                    & "," & xNullFunctions.bNull(mIncludeCurrent) _
                    & "," & xNullFunctions.dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59))
                ' Each SelectFill is given a table name, and later steps find the result under
                ' that name in mDS. A False result ends the run at once with erMsg as SelectFill
                ' left it, and the tables loaded so far stay in mDS.
                If Not Globals.DT.SelectFill(sSQL, "total", mDS, erMsg) Then Return False
                ' Same four arguments for the posting-code summary, stored as "PCtotal". It is
                ' used only for each posting code's TotalSum.
                sSQL = "EXEC [GetLateClientOpenBalancesPCSummary] " & xNullFunctions.iNull(Me.ClientID) _
                    & "," & xNullFunctions.bNull(mIncludePrior) _
                    & "," & xNullFunctions.bNull(mIncludeCurrent) _
                    & "," & xNullFunctions.dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59))
                If Not Globals.DT.SelectFill(sSQL, "PCtotal", mDS, erMsg) Then Return False
                ' d holds the start of each window in turn. For the oldest bucket it starts at a
                ' fixed early date, so everything up to the 90-day boundary is included.
                Dim d As Date = New Date(1800, 1, 1)
                ' Counting back in whole days from the as-of day D, the windows are: late90 up to
                ' the end of D−90; late60 from the start of D−89 to the end of D−60; late30 from
                ' the start of D−59 to the end of D−30; current from the start of D−29 to the end
                ' of D. An item 45 days before D lands in late30, and one exactly 90 days before
                ' lands in late90.
                Dim late90 As Date = mASOfDate.AddDays(-90)
                late90 = New Date(late90.Year, late90.Month, late90.Day, 23, 59, 59)
                ' The range procedure for transaction accounts takes client, window start, window
                ' end and the as-of moment, with no owner flags. The posting-code version below
                ' takes the same four plus the two owner flags at the end.
                sSQL = "EXEC [GetLateClientOpenBalancesByRangeTAcct] " & xNullFunctions.iNull(Me.ClientID) _
                  & "," & xNullFunctions.dNull(d) _
                  & "," & xNullFunctions.dNull(late90) _
                  & "," & xNullFunctions.dNull(mASOfDate)
                If Not Globals.DT.SelectFill(sSQL, "late90", mDS, erMsg) Then Return False
                sSQL = "EXEC [GetLateClientOpenBalancesByRangePCSummary] " & xNullFunctions.iNull(Me.ClientID) _
                & "," & xNullFunctions.dNull(d) _
                    & "," & xNullFunctions.dNull(late90) _
                    & "," & xNullFunctions.dNull(mASOfDate) _
                    & "," & xNullFunctions.bNull(mIncludePrior) _
                    & "," & xNullFunctions.bNull(mIncludeCurrent)
                If Not Globals.DT.SelectFill(sSQL, "PClate90", mDS, erMsg) Then Return False
                ' Each window starts on the day after the previous one ended (89 after 90), at
                ' 00:00:00, and ends at 23:59:59. This keeps the windows from overlapping or
                ' leaving a gap.
                d = mASOfDate.AddDays(-89)
                d = New Date(d.Year, d.Month, d.Day, 0, 0, 0)
                Dim late60 As Date = mASOfDate.AddDays(-60)
                late60 = New Date(late60.Year, late60.Month, late60.Day, 23, 59, 59)
                sSQL = "EXEC  [GetLateClientOpenBalancesByRangeTAcct] " & xNullFunctions.iNull(Me.ClientID) _
                    & "," & xNullFunctions.dNull(d) _
                    & "," & xNullFunctions.dNull(late60) _
                    & "," & xNullFunctions.dNull(mASOfDate)
                If Not Globals.DT.SelectFill(sSQL, "late60", mDS, erMsg) Then Return False
                sSQL = "EXEC [GetLateClientOpenBalancesByRangePCSummary] " & xNullFunctions.iNull(Me.ClientID) _
                  & "," & xNullFunctions.dNull(d) _
                    & "," & xNullFunctions.dNull(late60) _
                    & "," & xNullFunctions.dNull(mASOfDate) _
                    & "," & xNullFunctions.bNull(mIncludePrior) _
                    & "," & xNullFunctions.bNull(mIncludeCurrent)
                If Not Globals.DT.SelectFill(sSQL, "PClate60", mDS, erMsg) Then Return False
                ' Same stepping for the 30-day window: it starts the day after the 60-day window
                ' ends.
                d = mASOfDate.AddDays(-59)
                d = New Date(d.Year, d.Month, d.Day, 0, 0, 0)
                Dim late30 As Date = mASOfDate.AddDays(-30)
                late30 = New Date(late30.Year, late30.Month, late30.Day, 23, 59, 59)
                sSQL = "EXEC  [GetLateClientOpenBalancesByRangeTAcct] " & xNullFunctions.iNull(Me.ClientID) _
                   & "," & xNullFunctions.dNull(d) _
                   & "," & xNullFunctions.dNull(late30) _
                   & "," & xNullFunctions.dNull(mASOfDate)
                If Not Globals.DT.SelectFill(sSQL, "late30", mDS, erMsg) Then Return False
                sSQL = "EXEC [GetLateClientOpenBalancesByRangePCSummary] " & xNullFunctions.iNull(Me.ClientID) _
                    & "," & xNullFunctions.dNull(d) _
                    & "," & xNullFunctions.dNull(late30) _
                    & "," & xNullFunctions.dNull(mASOfDate) _
                    & "," & xNullFunctions.bNull(mIncludePrior) _
                    & "," & xNullFunctions.bNull(mIncludeCurrent)
                If Not Globals.DT.SelectFill(sSQL, "PClate30", mDS, erMsg) Then Return False
                ' The current window covers the latest 30 days, D−29 through D.
                d = mASOfDate.AddDays(-29)
                d = New Date(d.Year, d.Month, d.Day, 0, 0, 0)
                Dim current As Date = mASOfDate
                ' current ends at the same second as mASOfDate, because mASOfDate already sits at
                ' 23:59:59.
                current = New Date(current.Year, current.Month, current.Day, 23, 59, 59)
                sSQL = "EXEC  [GetLateClientOpenBalancesByRangeTAcct] " & xNullFunctions.iNull(Me.ClientID) _
                    & "," & xNullFunctions.dNull(d) _
                    & "," & xNullFunctions.dNull(current) _
                    & "," & xNullFunctions.dNull(mASOfDate)
                If Not Globals.DT.SelectFill(sSQL, "current", mDS, erMsg) Then Return False
                sSQL = "EXEC [GetLateClientOpenBalancesByRangePCSummary] " & xNullFunctions.iNull(Me.ClientID) _
              & "," & xNullFunctions.dNull(d) _
                & "," & xNullFunctions.dNull(current) _
                & "," & xNullFunctions.dNull(mASOfDate) _
                & "," & xNullFunctions.bNull(mIncludePrior) _
                & "," & xNullFunctions.bNull(mIncludeCurrent)
                If Not Globals.DT.SelectFill(sSQL, "PCcurrent", mDS, erMsg) Then Return False

                ' The list of posting codes to report. Its rows decide which codes get totals and
                ' the order they are listed in.
                sSQL = "EXEC [LoadReportingPostingCodes] " & AlmeVo.xNullFunctions.iNull(Me.ClientID, 1)
                If Not Globals.DT.SelectFill(sSQL, "PCS", mDS, erMsg) Then Return False
                ' The bucket columns are added to "total" empty. Each stays DBNull on a row until
                ' a positive amount is added, and the render methods read them by these exact
                ' names.
                mDS.Tables("total").Columns.Add("current", GetType(Decimal))
                mDS.Tables("total").Columns.Add("late30", GetType(Decimal))
                mDS.Tables("total").Columns.Add("late60", GetType(Decimal))
                mDS.Tables("total").Columns.Add("late90", GetType(Decimal))
                Dim i As Integer
                ' For each "total" row, positive balances from each bucket table with the same
                ' UnitAccountID and TAcctID are summed into the matching bucket column. For
                ' example, late60 rows of 40, -10 and 25 for that pair give late60 = 65, and a
                ' pair with no positive rows leaves the column empty.
                For Each dr0 As DataRow In mDS.Tables("total").Rows
                    ' The filter joins the two IDs as numbers into the expression text, and each
                    ' bucket table is searched once per "total" row.
                    Dim rows() As DataRow = mDS.Tables("late90").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(dr0("UnitAccountID"), 1) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(dr0("TAcctID")))
                    For i = 0 To rows.Length - 1
                        Dim dr As DataRow = rows(i)
                        ' Only positive window balances are merged, so credits in a window never
                        ' reduce that bucket.
                        If AlmeVo.xNullFunctions.decNull(dr("Balance"), 0) > 0 Then
                            ' A DBNull cell is first set to 0, so the first addition starts from
                            ' zero and later ones add to a number.
                            If dr0("late90") Is DBNull.Value Then
                                dr0("late90") = 0
                            End If
                            dr0("late90") += dr("Balance")
                        End If
                    Next
                    rows = mDS.Tables("late60").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(dr0("UnitAccountID"), 1) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(dr0("TAcctID")))
                    For i = 0 To rows.Length - 1
                        Dim dr As DataRow = rows(i)
                        If AlmeVo.xNullFunctions.decNull(dr("Balance"), 0) > 0 Then
                            If dr0("late60") Is DBNull.Value Then
                                dr0("late60") = 0
                            End If
                            dr0("late60") += dr("Balance")
                        End If
                    Next
                    rows = mDS.Tables("late30").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(dr0("UnitAccountID"), 1) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(dr0("TAcctID")))
                    For i = 0 To rows.Length - 1
                        Dim dr As DataRow = rows(i)
                        If AlmeVo.xNullFunctions.decNull(dr("Balance"), 0) > 0 Then
                            If dr0("late30") Is DBNull.Value Then
                                dr0("late30") = 0
                            End If
                            dr0("late30") += dr("Balance")
                        End If
                    Next
                    rows = mDS.Tables("current").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(dr0("UnitAccountID"), 1) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(dr0("TAcctID")))
                    For i = 0 To rows.Length - 1
                        Dim dr As DataRow = rows(i)
                        If AlmeVo.xNullFunctions.decNull(dr("Balance"), 0) > 0 Then
                            If dr0("current") Is DBNull.Value Then
                                dr0("current") = 0
                            End If
                            dr0("current") += dr("Balance")
                        End If
                    Next
                Next
                ' Once merged, the per-account window tables are no longer needed. The rest of the
                ' run and the render methods use only "total", the posting-code tables, "PCS" and,
                ' for rental clients, "groups".
                mDS.Tables.Remove("current")
                mDS.Tables.Remove("late30")
                mDS.Tables.Remove("late60")
                mDS.Tables.Remove("late90")
                ' Rebuilt on every run, so posting codes from an earlier run are not carried over.
                mPostingCodeObjects = New System.Collections.ArrayList
                ' A Used column is added to each posting-code table, and every row taken into a
                ' total below is marked "X".
                mDS.Tables("PCtotal").Columns.Add("Used", GetType(String))
                ' PCLate90 and the other mixed-case names reach the tables filled as PClate90 and
                ' so on, since DataSet table lookups fall back to a case-insensitive match when
                ' only one table fits.
                mDS.Tables("PCLate90").Columns.Add("Used", GetType(String))
                mDS.Tables("PCLate60").Columns.Add("Used", GetType(String))
                mDS.Tables("PCLate30").Columns.Add("Used", GetType(String))
                mDS.Tables("PCcurrent").Columns.Add("Used", GetType(String))
                ' For each posting code in PCS, every matching row in the five posting-code tables
                ' is summed into that code's totals, negative balances included, unlike the
                ' per-account merge above. Rows for codes not in PCS are not added anywhere. For
                ' example, PCtotal rows of 300 and -50 for one code give TotalSum 250.
                For Each dr0 As DataRow In mDS.Tables("PCS").Rows
                    Dim pct As New PostingCodeTotals
                    pct.PostingCode = AlmeVo.xNullFunctions.sNull(dr0("PostingCode"))
                    pct.PostingCodeID = AlmeVo.xNullFunctions.iNull(dr0("PostingCodeID"))
                    mPostingCodeObjects.Add(pct)
                    Dim rows() As DataRow = mDS.Tables("PCtotal").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(pct.PostingCodeID, 1))
                    For i = 0 To rows.Length - 1
                        Dim dr As DataRow = rows(i)
                        pct.TotalSum += AlmeVo.xNullFunctions.decNull(dr("Balance"), 0)
                        ' The mark sets the Used column on rows that reached a code's totals; rows
                        ' left unmarked belong to codes not in PCS.
                        dr("Used") = "X"
                    Next
                    rows = mDS.Tables("PCLate90").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(pct.PostingCodeID, 1))
                    For i = 0 To rows.Length - 1
                        Dim dr As DataRow = rows(i)
                        pct.Total90 += AlmeVo.xNullFunctions.decNull(dr("Balance"), 0)
                        dr("Used") = "X"
                    Next
                    rows = mDS.Tables("PCLate60").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(pct.PostingCodeID, 1))
                    For i = 0 To rows.Length - 1
                        Dim dr As DataRow = rows(i)
                        pct.Total60 += AlmeVo.xNullFunctions.decNull(dr("Balance"), 0)
                        dr("Used") = "X"
                    Next
                    rows = mDS.Tables("PCLate30").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(pct.PostingCodeID, 1))
                    For i = 0 To rows.Length - 1
                        Dim dr As DataRow = rows(i)
                        pct.Total30 += AlmeVo.xNullFunctions.decNull(dr("Balance"), 0)
                        dr("Used") = "X"
                    Next
                    rows = mDS.Tables("PCcurrent").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(pct.PostingCodeID, 1))
                    For i = 0 To rows.Length - 1
                        Dim dr As DataRow = rows(i)
                        pct.TotalCurrent += AlmeVo.xNullFunctions.decNull(dr("Balance"), 0)
                        dr("Used") = "X"
                    Next
                Next
                Dim irows As Integer = 0
                irows = mDS.Tables("PCtotal").Select("Used IS NULL").Length
                irows = mDS.Tables("PCLate90").Select("Used IS NULL").Length
                irows = mDS.Tables("PCLate60").Select("Used IS NULL").Length
                irows = mDS.Tables("PCLate30").Select("Used IS NULL").Length
                irows = mDS.Tables("PCcurrent").Select("Used IS NULL").Length

                ' Rental clients get their group list loaded first and then the grouped render;
                ' other clients go straight to RunHTMLReport.
                If mbRentalClient Then
                    Dim ds As New DataSet
                    sSQL = "EXEC  [LoadAllRentalGroupsFromClientIDForReports] " & AlmeVo.xNullFunctions.iNull(Me.ClientID, 1)
                    ' The groups are loaded into a separate DataSet and then copied. A DataTable
                    ' can belong to only one DataSet, so the copy is what is added to mDS, where
                    ' RunHTMLReportRental reads it as "groups".
                    If Not Globals.DT.SelectFill(sSQL, "groups", ds, erMsg) Then Return False
                    Me.mDS.Tables.Add(ds.Tables(0).Copy)
                    ds = New DataSet
                    ' The render result becomes this method's result, and its erMsg passes through
                    ' unchanged.
                    If RunHTMLReportRental(erMsg) Then

                    Else
                        Return False
                    End If
                Else
                    If RunHTMLReport(erMsg) Then

                    Else

                        Return False
                    End If
                End If
            Catch ex As Exception
                ' Any exception while loading, shaping or rendering becomes erMsg and False. The
                ' outer handler only sees exceptions raised outside this inner Try.
                erMsg = ex.Message
                Return False
            End Try
            Return True

        Catch ex As Exception
            ' Records the fault against this method and rethrows it unchanged.
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Elapsed time is logged on every exit, including the early False returns after a
            ' failed query.
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function
    Private Function GetAddress(ByVal dr As DataRow) As String
        Dim sAddress As String = ""
        If AlmeVo.xNullFunctions.sNull(dr("Address1")) <> "" Then
            sAddress &= AlmeVo.xNullFunctions.sNull(dr("Address1"))
        End If
        If AlmeVo.xNullFunctions.sNull(dr("Address1")) <> "" Then
            sAddress &= IIf(sAddress = "", "", " ") & AlmeVo.xNullFunctions.sNull(dr("Address1"))
        End If
        Return sAddress
    End Function
End Class
