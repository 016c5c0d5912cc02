' Builds a printable HTML report from one stored procedure's result set, optionally grouped by a
' column, with an optional detail column shown as its own line under each data row. The
' constructor only stores settings and finds the status-strip label and progress bar. RunReport
' delegates to RunHTMLReport. That method fills mDS, copies the rows into an off-screen
' DataGridView and orders its columns with dgDisplayOrderSorter. It then writes the head, styles,
' title rows, group headings, data rows, amount total and count summary into one StringBuilder.
' The finished page is left in mHTML, the DS property exposes the dataset of the latest run, and
' status-strip progress is updated per row and cleared on both success and failure.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports CO = CommonClasses.Functions
Imports System.Text

Public Class DataGridReportGroupedWithDetailLine
    Inherits CommonClasses.ReportBase
    ''' <summary>
    ''' Passed with mParams to Globals.DT.ExecuteSPFill; the result table is always named "Results".
    ''' </summary>
    Private mStoredProcName As String = ""
    Private mParams() As OleDbParameter
    Private mReportTitle As String = ""
    ''' <summary>
    ''' Empty string turns grouping off. The column's header is hidden and its name heads the
    ''' summary table, but the group value itself is read from cell 0 of each row. The procedure
    ''' must therefore return this column first, with equal values adjacent, or one group will get
    ''' several headings and several summary lines.
    ''' </summary>
    Private mGroupByColName As String = ""
    ''' <summary>
    ''' Printed just before the bold group value in each group heading row.
    ''' </summary>
    Private mPrefix As String = ""
    Private mStatusStrip As System.Windows.Forms.StatusStrip
    ''' <summary>
    ''' Filled by the constructor from mStatusStrip; either one may stay Nothing, and every use
    ''' checks for that.
    ''' </summary>
    Private mSSText As System.Windows.Forms.ToolStripStatusLabel
    Private mPB As System.Windows.Forms.ToolStripProgressBar
    ''' <summary>
    ''' Controls the title row showing today's short date.
    ''' </summary>
    Private bShowDate As Boolean = True
    ''' <summary>
    ''' Controls the closing block: a per-group count table when grouping, otherwise a single
    ''' total-records line.
    ''' </summary>
    Private bShowSummary As Boolean = True
    ''' <summary>
    ''' Replaced by a new DataSet on every run, so it is Nothing until RunHTMLReport first executes.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Compared against each grid column's Index (its position in the result table), so
    ''' lower-indexed columns are left out of headers and data rows whatever their sorted position.
    ''' </summary>
    Private StartingColumn As Integer = 0
    ''' <summary>
    ''' Header text of the column whose value is moved out of the data row and printed as a separate
    ''' line below it; empty means no detail line.
    ''' </summary>
    Private mDetailColumn As String = ""
    ''' <summary>
    ''' When True, every group heading except the first gets page-break-before.
    ''' </summary>
    Private mPageBreakAtGroups As Boolean = False

    ''' <summary>
    ''' Returns the dataset filled by the most recent run, or Nothing before any run.
    ''' </summary>
    Public ReadOnly Property DS As DataSet
        Get
            Return mDS
        End Get
    End Property

    Sub New(ByVal _cp As ConnectionParameters, ByVal spName As String, ByVal params() As OleDb.OleDbParameter, ByVal sReportTitle As String, ByVal GroupByColumnName As String, Optional ByVal Prefix As String = "",
            Optional ByRef sStrip As System.Windows.Forms.StatusStrip = Nothing, Optional ByVal ShowDate As Boolean = True, Optional ByVal ShowSummary As Boolean = True, Optional ByVal iStartColumn As Integer = 0,
            Optional ByVal sDetailColumn As String = "", Optional ByVal bPageBreakAtGroups As Boolean = False)

        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.DataGridReportGroupedWithDetailLine)
        mStoredProcName = spName
        mParams = params
        mReportTitle = sReportTitle
        mGroupByColName = GroupByColumnName
        mPrefix = Prefix
        mStatusStrip = sStrip
        bShowDate = ShowDate
        bShowSummary = ShowSummary
        StartingColumn = iStartColumn
        mDetailColumn = sDetailColumn
        mPageBreakAtGroups = bPageBreakAtGroups

        ' Only the first label and the first progress bar in the strip are kept; later items of
        ' the same type are ignored.
        If mStatusStrip IsNot Nothing Then
            For Each T In mStatusStrip.Items
                If TypeOf T Is System.Windows.Forms.ToolStripStatusLabel And mSSText Is Nothing Then
                    mSSText = DirectCast(T, System.Windows.Forms.ToolStripStatusLabel)
                ElseIf TypeOf T Is System.Windows.Forms.ToolStripProgressBar And mPB Is Nothing Then
                    mPB = DirectCast(T, System.Windows.Forms.ToolStripProgressBar)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' The title passed through Functions.FilterFilename, not the raw title.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return Functions.FilterFilename(mReportTitle)
        End Get
    End Property

    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' The method is looked up by name plus a ByRef String parameter so the timer logs this
        ' override; Enter, Fault and Log all use the same lookup.
        LoggingService.MethodTimeLogger.Enter(GetType(DataGridReportGroupedWithDetailLine).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' Two levels: the inner catch turns any failure while building into erMsg plus False. The
        ' outer catch only sees what escapes that, logs it as a fault and rethrows. Finally
        ' records elapsed time even on the early returns.
        Try
            Try
                Dim DGSB As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                Dim iCols As New ArrayList
                Dim Summary As New DataGridView
                ' Sentinel meaning no group printed yet; it forces the first heading and stops the
                ' page break and the iTmp reduction after the first group. A real group value
                ' equal to it would not start a heading.
                Dim LastGroup As String = "xXxXx"
                ' One ListItem per group: Text is the encoded group value and Value is that
                ' group's row count.
                Dim lResultList As New ArrayList
                ' iTotal counts every row printed; iSubTotal counts rows in the current group and
                ' is reset when a group closes.
                Dim iTotal As Integer = 0
                Dim iSubTotal As Integer = 0
                Dim iColCount As Integer = 0

                ' Run the query so we have the dataset to work with
                mDS = New DataSet
                ' On failure it returns before any HTML is built, so mHTML keeps its previous
                ' content and erMsg is whatever the fill call left there.
                If Not Globals.DT.ExecuteSPFill(mStoredProcName, mParams, "Results", mDS, erMsg) Then
                    Return False
                End If

                ' Now we can fill the datagrid
                ' Create columns in Datagridview from dataset
                Summary.AllowUserToAddRows = False
                For Each Col As DataColumn In mDS.Tables("Results").Columns
                    Dim newTextCol As New DataGridViewTextBoxColumn()
                    ' Grid names get a "col" prefix while HeaderText keeps the raw column name;
                    ' all later matching on amount, detail and group is done on HeaderText.
                    newTextCol.Name = "col" & Col.ColumnName
                    newTextCol.HeaderText = Col.ColumnName
                    newTextCol.DefaultCellStyle = Summary.DefaultCellStyle
                    ' Hidden so the group value is not printed as data; it is still present in
                    ' cell 0 for the heading logic.
                    If Col.ColumnName = mGroupByColName Then
                        newTextCol.Visible = False
                    End If
                    Summary.Columns.Add(newTextCol)
                    iColCount += 1
                Next

                Summary.Rows.Clear()

                ' Now we build the list
                For Each Drow As DataRow In mDS.Tables("Results").Rows

                    Dim dTmp As New DataGridViewRow
                    ' The upper bound is Count - 1, giving exactly one element per result column,
                    ' so CreateCells maps values to columns in table order.
                    Dim DataRow(mDS.Tables("Results").Columns.Count - 1) As Object

                    For i = 0 To mDS.Tables("Results").Columns.Count - 1
                        ' Each value goes through sNull before it enters the grid.
                        DataRow(i) = sNull(Drow(i))
                    Next

                    ' Cells are created against Summary's columns before the row is added, so the
                    ' row takes the grid's column layout.
                    dTmp.CreateCells(Summary, DataRow)
                    Summary.Rows.Add(dTmp)

                Next

                ' Repeat same process, end result being an array list containing the column information in the correct order
                For Each o As DataGridViewColumn In Summary.Columns
                    iCols.Add(o)
                Next
                ' Every header, data and total loop walks iCols, so this sort fixes the printed
                ' column order; cell values are still fetched by Summary.Columns.IndexOf(Col).
                Dim dgMySorter As New dgDisplayOrderSorter
                iCols.Sort(DirectCast(dgMySorter, IComparer))

                ' Get the html for the grid
                DGSB.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                DGSB.Append("<head><title>")
                DGSB.Append(mReportTitle)
                DGSB.Append("</title>")
                DGSB.Append("<script language=""javascript"" type=""text/javascript""> ")
                ' fPrint hides the lPrint and lClose elements while the print dialog runs and
                ' shows them again afterwards.
                DGSB.Append("function fPrint()")
                DGSB.Append("{")
                DGSB.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                DGSB.Append(" document.all.lClose.style.visibility = ""hidden"";")
                DGSB.Append(" window.print();")
                DGSB.Append(" document.all.lPrint.style.visibility = ""visible"";")
                DGSB.Append(" document.all.lClose.style.visibility = ""visible"";")
                DGSB.Append("}")
                DGSB.Append("</script> </head><body>")

                ' Now create the CSS for the actual report
                DGSB.Append("<style type=""text/css"">")
                DGSB.Append("table.bodyStyle {")
                DGSB.Append(vbNewLine)
                DGSB.Append("background-color: white;")
                DGSB.Append(vbNewLine)
                DGSB.Append("cellpadding:0;cellspacing:0;")
                DGSB.Append("}")
                DGSB.Append(vbNewLine)
                DGSB.Append("table.bodyStyle th {")
                DGSB.Append(vbNewLine)
                DGSB.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                DGSB.Append("cellpadding:0;cellspacing:0;")
                DGSB.Append("border-style:groove;")
                DGSB.Append(vbNewLine)
                DGSB.Append("border-bottom-width:2px;")
                DGSB.Append(vbNewLine)
                DGSB.Append("border-top-width:0px;")
                DGSB.Append(vbNewLine)
                DGSB.Append("border-right-width:0px;")
                DGSB.Append(vbNewLine)
                DGSB.Append("border-left-width:0px;}")
                DGSB.Append(vbNewLine)
                DGSB.Append("table.bodyStyle td.header {")
                DGSB.Append(vbNewLine)
                DGSB.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                DGSB.Append("}")
                DGSB.Append(vbNewLine)
                DGSB.Append("table.bodyStyle td {")
                DGSB.Append(vbNewLine)
                DGSB.Append("font-family:Arial;font-size:8pt;")
                ' The mso-number-format text marker asks spreadsheet programs that honour mso-
                ' styles to keep cell values as text instead of converting them.
                DGSB.Append("mso-number-format:\@;")
                DGSB.Append(vbNewLine)
                DGSB.Append("}")
                DGSB.Append("table.bodyStyle td.total {")
                DGSB.Append(vbNewLine)
                DGSB.Append("font-family:Arial;font-size:8pt;")
                DGSB.Append("cellpadding:0;")
                DGSB.Append("border-style:groove;")
                DGSB.Append(vbNewLine)
                DGSB.Append("border-bottom-width:0px;")
                DGSB.Append(vbNewLine)
                DGSB.Append("border-top-width:1px;")
                DGSB.Append(vbNewLine)
                DGSB.Append("border-right-width:0px;")
                DGSB.Append(vbNewLine)
                DGSB.Append("border-left-width:0px;}")
                DGSB.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                DGSB.Append("</style>")
                DGSB.Append(vbNewLine)
                DGSB.Append("<table width = ""100%"" border = ""0"">")
                DGSB.Append(vbNewLine)
                DGSB.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                ' Starts as the full grid column count and is reduced for each column a header
                ' loop leaves out; the reduced value sets the colspan of the Total label.
                Dim iTmp As Integer = Summary.Columns.Count

                'print the headers
                DGSB.Append("<tr>")
                ' Uses the unreduced count, because no header loop has run yet.
                DGSB.Append("<td class=""header"" colspan=""" & iTmp.ToString & """>")
                DGSB.Append(mReportTitle)
                DGSB.Append("</td></tr>")
                If bShowDate = True Then
                    DGSB.Append("<tr><td class=""header"" colspan=""" & iTmp.ToString & """>")
                    DGSB.Append(DateTime.Today.ToShortDateString)
                    DGSB.Append("</td></tr>")
                End If
                DGSB.Append("<tr><td>&nbsp;</td></tr>")

                Dim dSubtotal As Decimal = 0
                Dim iSubtoatlCol As Integer = -1
                Dim lGroupItem As Common_Objects.ListItem = Nothing
                Dim sGroupColName As String = "col" & mGroupByColName.Substring(mGroupByColName.LastIndexOf(".") + 1)

                'show the data in those columns
                ' Now cycle again and print the data
                For Each row As DataGridViewRow In Summary.Rows

                    ' Do we need to update the status bar?
                    If mStatusStrip IsNot Nothing Then
                        ' Example: row index 49 of 200 shows "Loading records (50 of 200)" and the
                        ' bar gets CInt(100 * 50 / 200) = 25.
                        If mSSText IsNot Nothing Then mSSText.Text = "Loading records (" & CStr(row.Index + 1) & " of " & Summary.RowCount & ")"
                        If mPB IsNot Nothing Then mPB.Value = CInt(100 * (row.Index + 1) / Summary.RowCount)
                        mStatusStrip.Refresh()
                    End If

                    ' Without grouping, the header row is written once, before the first data row,
                    ' because iTotal is still 0 only then.
                    If mGroupByColName = "" And iTotal = 0 Then
                        DGSB.Append("<tr>")
                        For Each Col As DataGridViewColumn In iCols
                            ' Here the detail column's header is left out unless its header is
                            ' also "amount"; every left-out column reduces iTmp.
                            If Col.HeaderText <> "" And Col.Visible = True And Col.Index >= StartingColumn And (Col.HeaderText <> mDetailColumn Or Col.HeaderText.Trim.ToLower = "amount" Or Not TypeOf Col Is DataGridViewTextBoxColumn) Then
                                If TypeOf Col Is DataGridViewTextBoxColumn Then
                                    If Col.HeaderText.Trim.ToLower = "amount" Then
                                        DGSB.Append("<th align=""right"">")
                                    Else
                                        DGSB.Append("<th nowrap=""nowrap"" align=""left"">")
                                    End If
                                    DGSB.Append(Col.HeaderText)
                                    DGSB.Append("</th>")

                                ElseIf TypeOf Col Is DataGridViewCheckBoxColumn Then
                                    DGSB.Append("<th align=""center"">")
                                    DGSB.Append(Col.HeaderText)
                                    DGSB.Append("</th>")
                                Else
                                    DGSB.Append("<th align=""left"">")
                                    DGSB.Append(Col.HeaderText)
                                    DGSB.Append("</th>")
                                End If
                            Else
                                iTmp -= 1
                            End If
                        Next
                        DGSB.Append("</tr>")

                        ' If we're grouping, then see if we should print a new header
                        ' Do we need to add a new row to the DGSB
                    ElseIf mGroupByColName <> "" Then
                        ' The first row always differs from the sentinel, so the first group
                        ' always gets a heading.
                        If LastGroup <> row.Cells(0).Value Then

                            ' Add the current group total to the list and reset it
                            If Not lGroupItem Is Nothing Then
                                lGroupItem.Value = iSubTotal
                                lResultList.Add(lGroupItem)
                                iSubTotal = 0
                            End If
                            lGroupItem = New Common_Objects.ListItem
                            lGroupItem.Text = CStr(IIf(row.Cells(0).Value = "", "&lt;none specified&gt;", HtmlText(row.Cells(0).Value)))
                            lGroupItem.Value = 0

                            DGSB.Append("<tr>")
                            ' The spacer spans the grid's column count minus one, hidden columns
                            ' included.
                            DGSB.Append("<td colspan=""" & CStr(iCols.Count - 1) & """>&nbsp;</td></tr>")

                            ' The page break is skipped for the first group because LastGroup
                            ' still holds the sentinel.
                            DGSB.Append("<tr" & IIf(mPageBreakAtGroups = True And LastGroup <> "xXxXx", " style=""page-break-before:always""", "") & ">")
                            DGSB.Append("<td style=""font-size:12px; color:blue;"" colspan=""" & CStr(iCols.Count - 1) & """>")
                            DGSB.Append(mPrefix)
                            DGSB.Append(IIf(row.Cells(0).Value = "", "<b>&lt;none specified&gt;</b>", "<b>" & HtmlText(row.Cells(0).Value) & "</b>"))
                            DGSB.Append("</td></tr>")

                            ' Print the headers
                            DGSB.Append("<tr>")
                            For Each Col As DataGridViewColumn In iCols
                                ' The header is repeated for every group. This filter has no
                                ' detail-column test, so that column reaches the inner ElseIf,
                                ' prints nothing and is not counted in iTmp.
                                If Col.HeaderText <> "" And Col.Visible = True And Col.Index >= StartingColumn Then
                                    If TypeOf Col Is DataGridViewTextBoxColumn Then
                                        If Col.HeaderText.Trim.ToLower = "amount" Then
                                            DGSB.Append("<th align=""right"">")
                                            DGSB.Append(Col.HeaderText)
                                            DGSB.Append("</th>")
                                        ElseIf Col.HeaderText <> mDetailColumn Then
                                            DGSB.Append("<th nowrap=""nowrap"" align=""left"">")
                                            DGSB.Append(Col.HeaderText)
                                            DGSB.Append("</th>")
                                        End If

                                    ElseIf TypeOf Col Is DataGridViewCheckBoxColumn Then
                                        DGSB.Append("<th align=""center"">")
                                        DGSB.Append(Col.HeaderText)
                                        DGSB.Append("</th>")
                                    Else
                                        DGSB.Append("<th align=""left"">")
                                        DGSB.Append(Col.HeaderText)
                                        DGSB.Append("</th>")
                                    End If
                                Else
                                    ' Only the first group's header reduces iTmp, so columns are
                                    ' not subtracted again for each later group.
                                    If LastGroup = "xXxXx" Then iTmp -= 1
                                End If
                            Next
                            DGSB.Append("</tr>")
                            ' Updated after the heading so later rows with the same value do not
                            ' trigger another one.
                            LastGroup = CStr(row.Cells(0).Value)

                        End If 'lastgroup<>.... = end of the new group logic

                    End If
                    ' Both counters advance for every row; iSubTotal only matters when grouping.
                    iTotal += 1
                    iSubTotal += 1

                    ' Loop through the cells that we want from each of the rows and print the data
                    Dim sDetailText As String = ""
                    ' Counts each column that passes the filter, including the detail column even
                    ' though it yields no cell; it sizes the detail line.
                    Dim iColPrinted As Integer = 0

                    DGSB.Append("<tr>")
                    For Each Col As DataGridViewColumn In iCols
                        If Col.HeaderText <> "" And Col.Visible = True And Col.Index >= StartingColumn Then
                            If TypeOf Col Is DataGridViewTextBoxColumn Then
                                If Col.HeaderText.Trim.ToLower = "amount" Then
                                    DGSB.Append("<td align=""right"">")
                                    DGSB.Append(HtmlText(row.Cells(Summary.Columns.IndexOf(Col)).Value))
                                    DGSB.Append("</td>")
                                    ' Non-empty amount cells are added through implicit conversion
                                    ' of the cell value. A value that cannot convert throws and
                                    ' fails the whole report through the inner catch. dSubtotal is
                                    ' never reset per group, so it ends as a total over all rows.
                                    If Convert.ToString(row.Cells(Summary.Columns.IndexOf(Col)).Value) <> "" Then dSubtotal += row.Cells(Summary.Columns.IndexOf(Col)).Value

                                    'We only care about the first amount column found
                                    If iSubtoatlCol < 0 Then iSubtoatlCol = Summary.Columns.IndexOf(Col)
                                Else
                                    If Col.HeaderText <> mDetailColumn Then
                                        DGSB.Append("<td nowrap=""nowrap"" align=""left"">")
                                        ' Values that IsDate accepts print as short dates and all
                                        ' others as they are; both are HTML-encoded.
                                        DGSB.Append(HtmlText(IIf(IsDate(row.Cells(Summary.Columns.IndexOf(Col)).Value), CDate(dNull(row.Cells(Summary.Columns.IndexOf(Col)).Value)).ToShortDateString, row.Cells(Summary.Columns.IndexOf(Col)).Value)))
                                        DGSB.Append("</td>")
                                    Else
                                        ' The detail value is held back and written as its own row
                                        ' after this one.
                                        sDetailText = CStr(row.Cells(Summary.Columns.IndexOf(Col)).Value)
                                    End If
                                End If

                            ElseIf TypeOf Col Is DataGridViewCheckBoxColumn Then
                                ' bNull decides between an X and a blank cell.
                                If bNull(row.Cells(Summary.Columns.IndexOf(Col)).Value) Then
                                    DGSB.Append("<td align=""center"">X</td>")
                                Else
                                    DGSB.Append("<td align=""center"">&nbsp;</td>")
                                End If
                            Else
                                DGSB.Append("<td align=""left"">")
                                DGSB.Append(HtmlText(row.Cells(Summary.Columns.IndexOf(Col)).Value))
                                DGSB.Append("</td>")
                            End If
                            iColPrinted += 1
                        End If
                    Next
                    DGSB.Append("</tr>")

                    'Is there a detail line that we need to handle
                    If sDetailText <> "" Then
                        DGSB.Append("<tr>")
                        DGSB.Append("   <td align=""right"" valign=""top"" style=""color:darkred"">" & mDetailColumn & ":&nbsp;&nbsp;</td>")
                        ' Example: with iColPrinted = 5 the line is one label cell, a cell
                        ' spanning 3 and a trailing blank, five columns in all.
                        DGSB.Append("   <td colspan=""" & CStr(iColPrinted - 2) & """ valign=""top"" style=""color:darkred"">" & HtmlText(sDetailText) & "</td>")
                        DGSB.Append("   <td>&nbsp;</td>")
                        DGSB.Append("</tr>")
                    End If
                Next

                ' If we had an item then we need to set the count
                If Not lGroupItem Is Nothing Then
                    lGroupItem.Value = iSubTotal
                    lResultList.Add(lGroupItem)
                    iSubTotal = 0
                End If

                'Put down the total column
                DGSB.Append("<tr>")
                For Each Col As DataGridViewColumn In iCols
                    If Col.HeaderText <> "" Then
                        ' Compares Col.DisplayIndex with iSubtoatlCol, a Columns index. The amount
                        ' column gets the currency value, the column before it gets "Total:", and
                        ' later columns get blanks. Example: 6 columns, one hidden (iTmp 5),
                        ' amount at 4: the label sits at 3 with colspan 3 + 1 - (6 - 5) = 3. With
                        ' no amount column iSubtoatlCol is -1, so every headed column gets a
                        ' blank.
                        If Col.DisplayIndex = iSubtoatlCol Then
                            DGSB.Append("<td align=""right""><b>")
                            ' FormatCurrency uses the current culture's currency format with two
                            ' decimals.
                            DGSB.Append(FormatCurrency(dSubtotal, 2))
                            DGSB.Append("</b></td>")
                        ElseIf Col.DisplayIndex = iSubtoatlCol - 1 Then
                            DGSB.Append("<td colspan=""")
                            DGSB.Append((Col.DisplayIndex + 1 - (Summary.Columns.Count - iTmp)).ToString)
                            DGSB.Append(""" align=""right""><b>Total:</b></td>")
                        ElseIf Col.DisplayIndex > iSubtoatlCol Then
                            DGSB.Append("<td>&nbsp;</td>")
                        End If
                    End If
                Next
                DGSB.Append("</tr>")

                DGSB.Append("</td></tr></table>")
                DGSB.Append("</table>")
                DGSB.Append(vbNewLine)

                'Put down the summary information
                If bShowSummary = True Then
                    ' The grouped summary starts on a new page and lists each group with its
                    ' count, then iTotal.
                    If mGroupByColName <> "" Then
                        DGSB.Append("<p style=""page-break-before: always;""></p>")
                        DGSB.Append("<table style=""font-size:11px; font-family:Arial, Helvetica; border-width: 1px; border-color: #000000; border-right-style: solid; border-left-style: solid; border-top-style: solid; border-bottom-style: solid; "">")
                        DGSB.Append("<tr>")
                        DGSB.Append("<td align=""left""><u><b>" & mGroupByColName & "</b></u></td>")
                        DGSB.Append("<td width=""10"">&nbsp;</td>")
                        DGSB.Append("<td align=""right""><u><b>Count</b></u></td></tr>")

                        For Each lLI As Common_Objects.ListItem In lResultList
                            DGSB.Append("<tr><td>")
                            ' Text was HTML-encoded when the item was created, so it is appended
                            ' as it is.
                            DGSB.Append(lLI.Text)
                            DGSB.Append("</td>")
                            DGSB.Append("<td>&nbsp;</td>")
                            DGSB.Append("<td align=""right"">")
                            DGSB.Append(lLI.Value)
                            DGSB.Append("</td></tr>")
                        Next

                        DGSB.Append("<tr><td colspan=""2"" align=""right"">Total:&nbsp;&nbsp;</td><td align=""right"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">")
                        DGSB.Append(iTotal)
                        DGSB.Append("</td></tr>")
                        DGSB.Append("</table>")
                    Else
                        ' Without grouping, only the overall row count is shown.
                        DGSB.Append("<span style=""font-size:11px; font-family:Arial, Helvetica;"">Total Records:  ")
                        DGSB.Append(iTotal)
                        DGSB.Append("</span>")
                    End If
                End If

                DGSB.Append("</body></html>")
                ' The finished page is left in mHTML for the report base to use.
                mHTML = DGSB.ToString

                ' Clears the progress text and bar once the page is complete, the same way the
                ' catch block does.
                If mStatusStrip IsNot Nothing Then
                    If mSSText IsNot Nothing Then mSSText.Text = ""
                    If mPB IsNot Nothing Then mPB.Value = 0
                    mStatusStrip.Refresh()
                End If

            Catch ex As Exception
                ' The message returns through erMsg, and the status strip is reset so it does not
                ' stay mid-progress.
                erMsg = ex.Message()
                If mStatusStrip IsNot Nothing Then
                    If mSSText IsNot Nothing Then mSSText.Text = ""
                    If mPB IsNot Nothing Then mPB.Value = 0
                    mStatusStrip.Refresh()
                End If
                Return False
            End Try

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(DataGridReportGroupedWithDetailLine).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(DataGridReportGroupedWithDetailLine).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Convert.ToString turns Nothing and DBNull into an empty string before encoding, so empty
    ''' cells render empty. WebUtility.HtmlEncode escapes angle brackets, ampersands and quotes.
    ''' </summary>
    Private Shared Function HtmlText(ByVal value As Object) As String
        Return System.Net.WebUtility.HtmlEncode(Convert.ToString(value))
    End Function

    ''' <summary>
    ''' Runs the same HTML build under its own timer, so one call is logged under both RunReport and
    ''' RunHTMLReport.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(DataGridReportGroupedWithDetailLine).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            RunReport = RunHTMLReport(erMsg)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(DataGridReportGroupedWithDetailLine).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(DataGridReportGroupedWithDetailLine).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
End Class
