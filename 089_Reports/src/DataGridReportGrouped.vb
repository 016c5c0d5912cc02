' Builds a printable HTML report from the rows a stored procedure returns, optionally split into
' groups by one column. The constructor only stores the procedure, parameters, titles and display
' switches, and the public properties must be set before a run to take effect. RunReport and
' RunHTMLReport wrap the work in timing and fault logging and hand it to RunHTMLReportB.
' RunHTMLReportB fills mDS, copies the rows into an off-screen DataGridView of text columns, and
' then walks that grid to write headers, group bands, shaded data rows, an amount total and a
' per-group count summary into mHTML. RunHTMLReportA builds the same layout with small
' differences, and DS keeps the DataSet of the last run.
Imports System.Data.OleDb
Imports CaliberData
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports SharedObjects
Imports SharedObjects.Functions
Imports CommonClasses
Imports Caliber.Base.EventArgs

Imports Caliber.Base
Imports CommonObjects

''' <summary>
''' Subclass of ReportBase that passes its report type to the base constructor and overrides
''' ReportName, RunHTMLReport and RunReport. Each finished page is stored in the inherited mHTML
''' field.
''' </summary>
Public Class DataGridReportGrouped
    Inherits ReportBase

    ''' <summary>
    ''' Procedure run on every report call. It is also compared with "LoadVendorReportData" to
    ''' decide whether the Insurance column may be hidden.
    ''' </summary>
    Private mStoredProcName As String = ""
    Private mParams() As OleDbParameter
    ''' <summary>
    ''' Short title after FilterFilename. It is written into the HTML title element and, with spaces
    ''' removed, returned as ReportName.
    ''' </summary>
    Private mReportTitleShort As String = ""
    ''' <summary>
    ''' Grouping column as the caller gave it. Only the text after its last "." is matched against
    ''' result columns, after trimming and removing trailing ":" and null characters. A run clears
    ''' this field when no such column exists, so grouping then stays off for later runs on the same
    ''' instance.
    ''' </summary>
    Private mGroupByColName As String = ""
    ''' <summary>
    ''' Text written in front of the group value in each blue group band.
    ''' </summary>
    Private mPrefix As String = ""
    Private bShowDate As Boolean = True
    Private bShowSummary As Boolean = True
    Private bShowAmountTotal As Boolean = True
    Private mDS As DataSet
    ''' <summary>
    ''' Index of the first result column copied into the grid. Earlier columns are never displayed
    ''' and cannot serve as the group column.
    ''' </summary>
    Private StartingColumn As Integer = 0
    ''' <summary>
    ''' Header texts of columns whose cells may wrap. ArrayList.Contains compares the texts exactly,
    ''' so entries must match the result column names including case. Every other text cell gets
    ''' nowrap.
    ''' </summary>
    Private mWrapColumns As New ArrayList
    Private mGreenbar As Boolean
    ''' <summary>
    ''' Background colour of the shaded rows when Greenbar is on.
    ''' </summary>
    Private mGreenbarColor As String = "#F0F8FF"
    ''' <summary>
    ''' When True, every data cell gets valign="top" through the attribute string built at the start
    ''' of a run.
    ''' </summary>
    Private mVAlignTopAllColumns As Boolean = False
    ''' <summary>
    ''' Replacement text for cells whose text is "true" or "false" in any case. Set this together
    ''' with mFalseValue through SetTrueFalseValues.
    ''' </summary>
    Private mTrueValue As String = "True"
    Private mFalseValue As String = "False"
    ''' <summary>
    ''' When True, a blank row follows every data row.
    ''' </summary>
    Private mAddSeparatorRows As Boolean = False
    Private bShowInsurance As Boolean = True
    ''' <summary>
    ''' When Nothing, one header row carries ReportTitle. Otherwise each entry gets its own header
    ''' row, and ReportTitle is not written.
    ''' </summary>
    Private mTitleList As List(Of String) = Nothing

    ''' <summary>
    ''' Removes spaces from the filtered short title. For example, "Open Items" becomes "OpenItems"
    ''' if FilterFilename leaves it unchanged.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return mReportTitleShort.Replace(" ", "")
        End Get
    End Property
    ''' <summary>
    ''' Entries are matched against header texts, which equal the result column names.
    ''' </summary>
    Public Property WrapColumns() As ArrayList
        Get
            Return mWrapColumns
        End Get
        Set(ByVal Value As ArrayList)
            mWrapColumns = Value
        End Set
    End Property
    Public Property Greenbar() As Boolean
        Get
            Return mGreenbar
        End Get
        Set(ByVal Value As Boolean)
            mGreenbar = Value
        End Set
    End Property
    Public Property VAlignTopAllColumns() As Boolean
        Get
            Return mVAlignTopAllColumns
        End Get
        Set(ByVal Value As Boolean)
            mVAlignTopAllColumns = Value
        End Set
    End Property
    ''' <summary>
    ''' Holds the DataSet of the most recent run, or Nothing before the first one. ID columns in it
    ''' have already been replaced by DECRYPT64 output.
    ''' </summary>
    Public ReadOnly Property DS() As DataSet
        Get
            Return mDS
        End Get
    End Property
    Public Property AddSeparatorRows() As Boolean
        Get
            Return mAddSeparatorRows
        End Get
        Set(ByVal value As Boolean)
            mAddSeparatorRows = value
        End Set
    End Property

    ''' <summary>
    ''' Stores settings only; nothing is read until a run method is called. The long title goes to
    ''' the base ReportTitle and the client id to the base ClientID.
    ''' </summary>
    Public Sub New(_cp As CaliberData.ConnectionParameters, ByVal spName As String, ByVal params() As OleDbParameter, ByVal sReportTitle As String, ByVal sReportTitleShort As String, ByVal GroupByColumnName As String, Optional ByVal Prefix As String = "", Optional ByRef sStrip As System.Windows.Forms.StatusStrip = Nothing, Optional ByVal ShowDate As Boolean = True, Optional ByVal ShowSummary As Boolean = True, Optional ByVal iStartColumn As Integer = 0, Optional ByVal ShowAmountTotal As Boolean = True, Optional ByVal iClientID As Integer = 0)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.DataGridReportGroupedControls)
        mStoredProcName = spName
        mParams = params
        MyBase.ReportTitle = sReportTitle
        mReportTitleShort = FilterFilename(sReportTitleShort)
        mGroupByColName = GroupByColumnName
        mPrefix = Prefix
        bShowDate = ShowDate
        bShowSummary = ShowSummary
        StartingColumn = iStartColumn
        bShowAmountTotal = ShowAmountTotal
        MyBase.ClientID = iClientID

        ' For this procedure only, @ShowInsurance decides whether the Insurance column is hidden.
        ' If that parameter is absent, bShowInsurance keeps its default of True. CBool throws from
        ' the constructor when the value cannot be converted.
        If mStoredProcName = "LoadVendorReportData" Then
            For Each prm As OleDbParameter In params
                If prm.ParameterName = "@ShowInsurance" Then
                    bShowInsurance = CBool(prm.Value)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' For example, ("Yes", "No") makes a cell holding "True" read "Yes". These values apply only
    ''' to text cells that reach the true/false branch, so cells taken as dates are not affected.
    ''' </summary>
    Public Sub SetTrueFalseValues(ByVal trueValue As String, ByVal falseValue As String)
        mTrueValue = trueValue
        mFalseValue = falseValue
    End Sub

    ''' <summary>
    ''' Timing and fault-logging wrapper around RunHTMLReportB.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' Finds this method by its name and its single ByRef String parameter, so the logger can
        ' tag its entries with it.
        Dim method As System.Reflection.MethodBase = GetType(DataGridReportGrouped).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()})
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' RunHTMLReportB reports its own failures through erMsg and a False result. The Catch
            ' here therefore logs and rethrows only exceptions that escape it.
            Return RunHTMLReportB(erMsg)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            ' Runs in Finally, so elapsed time is logged whether the run succeeded, returned False
            ' or threw.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Builds the same page as RunHTMLReportB with three differences. Note text gets no line-break
    ''' conversion. The group column is hidden only when its name equals mGroupByColName exactly.
    ''' Output is written with separate Append calls. Any exception becomes erMsg and a False
    ''' result, and mHTML keeps its previous value.
    ''' </summary>
    Private Function RunHTMLReportA(ByRef erMsg As String) As Boolean
        Try
            Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            Dim arrCols As New ArrayList
            Dim dtGrid As New DataGridView
            ' Starting group value that real group text is not expected to equal, so the first row
            ' opens a group. A result whose group cell is literally "xXxXx" in the first row would
            ' not get a band.
            Dim sGroupCurrentValue As String = "xXxXx"
            Dim lstGroups As New ArrayList
            Dim iGroupCount As Integer = 0
            Dim iTotalCount As Integer = 0
            Dim iColCount As Integer = 0
            Dim s As String = ""
            ' Attribute text added to every data cell, or an empty string when top alignment is
            ' off.
            If mVAlignTopAllColumns Then s = " valign=""top"""

            mDS = New DataSet
            ' A new DataSet replaces the previous one on every run. If the fill fails, the method
            ' returns False with erMsg as the fill call left it, and mHTML is not touched.
            If Not DT.ExecuteSPFill(mStoredProcName, mParams, "Results", mDS, erMsg) Then Return False

            dtGrid.AllowUserToAddRows = False
            Dim hasFederalTaxId As Boolean = False
            For Each col As DataColumn In mDS.Tables("Results").Columns
                If mDS.Tables("Results").Columns.IndexOf(col) >= StartingColumn Then
                    Dim dc As New DataGridViewTextBoxColumn
                    ' Only columns at or after StartingColumn can set this flag, although the
                    ' conversion loop below then checks the whole table.
                    If col.ColumnName.Trim.ToLower = "ein" Or col.ColumnName.Trim.ToLower = "federal tax id" Or col.ColumnName.Trim.ToLower = "ssnum" Or col.ColumnName.Trim.ToLower = "ssn" Then hasFederalTaxId = True
                    dc.Name = "col" & col.ColumnName
                    dc.HeaderText = col.ColumnName
                    dc.DefaultCellStyle = dtGrid.DefaultCellStyle
                    dc.Tag = col.DataType
                    ' Hidden columns stay in the grid so their values can still be read, but every
                    ' output loop skips them.
                    If col.ColumnName = mGroupByColName Then dc.Visible = False
                    If col.ColumnName = "Insurance" And mStoredProcName = "LoadVendorReportData" And Not bShowInsurance Then dc.Visible = False
                    dtGrid.Columns.Add(dc)
                    iColCount += 1
                End If
            Next
            ' DataColumnCollection looks names up ignoring case, so "federal tax id" finds a
            ' column named "Federal Tax ID". Each matching column is replaced by DECRYPT64 of its
            ' text, with sNull turning DBNull into text first. The change is written into mDS
            ' itself, so DS exposes the replaced values.
            If hasFederalTaxId Then
                For Each row As DataRow In mDS.Tables("Results").Rows
                    If row.Table.Columns.Contains("federal tax id") Then
                        row.Item("Federal Tax ID") = DECRYPT64(sNull(row.Item("Federal Tax ID")))
                    End If
                    If row.Table.Columns.Contains("EIN") Then
                        row.Item("EIN") = DECRYPT64(sNull(row.Item("EIN")))
                    End If
                    If row.Table.Columns.Contains("SSN") Then
                        row.Item("SSN") = DECRYPT64(sNull(row.Item("SSN")))
                    End If
                    If row.Table.Columns.Contains("SSNum") Then
                        row.Item("SSNum") = DECRYPT64(sNull(row.Item("SSNum")))
                    End If
                Next
            End If

            ' Every cell receives a String, either HTML-encoded text or a fixed label. Later type
            ' decisions therefore read the DataColumn type kept in each grid column's Tag, not the
            ' cell value.
            dtGrid.Rows.Clear()
            For Each row As DataRow In mDS.Tables("Results").Rows
                Dim gridRow As New DataGridViewRow
                ' Holds one slot per copied column. For example, 8 result columns with
                ' StartingColumn 2 give indices 0 to 5, and column iTmp lands in slot iTmp - 2.
                Dim cellVals(mDS.Tables("Results").Columns.Count - 1 - StartingColumn) As Object

                For iTmp As Integer = StartingColumn To mDS.Tables("Results").Columns.Count - 1
                    ' Applies only when ReportTitle contains " Insurance " with spaces on both
                    ' sides. A BeginDate at or before dNull(Nothing), the date dNull yields for an
                    ' empty input, is shown as "[not set]".
                    If MyBase.ReportTitle.Contains(" Insurance ") And mDS.Tables("Results").Columns(iTmp).ColumnName = "BeginDate" Then
                        If dNull(row(iTmp)) <= dNull(Nothing) Then
                            cellVals(iTmp - StartingColumn) = "[not set]"
                        Else
                            cellVals(iTmp - StartingColumn) = System.Net.WebUtility.HtmlEncode(sNull(row(iTmp)))
                        End If
                    ElseIf MyBase.ReportTitle.Contains(" Insurance ") And mDS.Tables("Results").Columns(iTmp).ColumnName = "ExpirationDate" Then
                        ' An ExpirationDate at or before that same floor date is shown as "[no
                        ' expiration]".
                        If dNull(row(iTmp)) <= dNull(Nothing) Then
                            cellVals(iTmp - StartingColumn) = "[no expiration]"
                        Else
                            cellVals(iTmp - StartingColumn) = System.Net.WebUtility.HtmlEncode(sNull(row(iTmp)))
                        End If
                    ElseIf MyBase.ReportTitle.Contains(" Insurance ") And (mDS.Tables("Results").Columns(iTmp).ColumnName = "HoldPaymentsOnExpiration" Or mDS.Tables("Results").Columns(iTmp).ColumnName = "MgmtCoAdditionalInsured") Then
                        ' These two flag columns become "yes" or "no" through bNull, so a null
                        ' value reads "no" if bNull maps it to False.
                        cellVals(iTmp - StartingColumn) = IIf(bNull(row(iTmp)), "yes", "no")
                    Else
                        cellVals(iTmp - StartingColumn) = System.Net.WebUtility.HtmlEncode(sNull(row(iTmp)))
                    End If
                Next
                ' CreateCells builds cells from the grid's columns and fills them in order from
                ' cellVals, so slot positions must match grid column positions.
                gridRow.CreateCells(dtGrid, cellVals)
                dtGrid.Rows.Add(gridRow)
            Next

            For Each col As DataGridViewColumn In dtGrid.Columns
                arrCols.Add(col)
            Next
            ' Every later loop walks arrCols in the order dgDisplayOrderSorter gives, not in
            ' Columns order.
            Dim colSort As New dgDisplayOrderSorter
            arrCols.Sort(colSort)
            ' Write Html to String Builder
            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sb.Append("<head><title>" & mReportTitleShort & "</title>")
            ' fPrint hides the elements lPrint and lClose, prints the window, and then shows them
            ' again. This keeps those two elements off the printed page.
            sb.Append("<script language=""javascript"" type=""text/javascript""> " & _
                "function fPrint()" & _
                "{" & _
                " document.all.lPrint.style.visibility = ""hidden"";" & _
                " document.all.lClose.style.visibility = ""hidden"";" & _
                " window.print();" & _
                " document.all.lPrint.style.visibility = ""visible"";" & _
                " document.all.lClose.style.visibility = ""visible"";" & _
                "}" & _
                "</script> </head><body>")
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
            sb.Append("border-left-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("}")
            sb.Append(vbCrLf)
            sb.Append("table.bodyStyle td.header {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
            sb.Append("}")
            sb.Append(vbCrLf)
            sb.Append("table.bodyStyle td {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            ' Spreadsheet programs that honour mso-number-format treat every body cell as text
            ' when the page is opened there, which keeps codes and IDs from being converted to
            ' numbers.
            sb.Append("mso-number-format:\@;")
            sb.Append(vbCrLf)
            sb.Append("}")
            sb.Append("table.bodyStyle td.total {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("border-style:groove;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("}")
            ' With display: table-header-group, the thead rows (titles and date) repeat at the top
            ' of each printed page.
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

            ' With column spacing each column is followed by a spacer cell. For example, 5 grid
            ' columns give a header span of 9.
            Dim totCols As Integer = dtGrid.Columns.Count
            If MyBase.MinimumColumnSpacing > 0 Then totCols = (totCols * 2) - 1
            sb.Append("<thead>")
            If mTitleList Is Nothing Then
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(totCols.ToString)
                sb.Append(""">")
                sb.Append(MyBase.ReportTitle)
                sb.Append("</td></tr>")
            Else
                For Each t In mTitleList
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append(totCols.ToString)
                    sb.Append(""">")
                    sb.Append(t)
                    sb.Append("</td></tr>")
                Next
            End If
            ' Today's date in the current culture's short format, not the date the data was
            ' produced.
            If bShowDate Then
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(totCols.ToString)
                sb.Append(""">")
                sb.Append(Date.Today.ToShortDateString)
                sb.Append("</td></tr>")
            End If
            ' A blank row separates the titles from the body.
            sb.Append("<tr><td>&nbsp;</td></tr>")
            sb.Append("</thead>")

            Dim dAmt As Decimal = 0
            Dim iAmtCol As Integer = -1
            Dim li As Common_Objects.ListItem = Nothing
            ' Builds the grid name of the group column. For example, "Results.State:" becomes
            ' "State" and then "colState".
            Dim sGroupColName As String = "col" & mGroupByColName.Substring(mGroupByColName.LastIndexOf(".") + 1).Trim.TrimEnd(":"c, ControlChars.NullChar)
            ' Starts True and is flipped before each row. A row after a new header is forced to
            ' False, so the first data row under any header is plain and the second is shaded.
            Dim fGreen As Boolean = True
            Dim iAmtColSpan As Integer = 0
            ' When the group column is absent, grouping is turned off for this run and, through
            ' the cleared field, for later runs as well.
            If Not dtGrid.Columns.Contains(sGroupColName) Then
                sGroupColName = ""
                mGroupByColName = ""
            End If
            For Each drow As DataGridViewRow In dtGrid.Rows
                fGreen = Not (fGreen)
                Dim sGroupNewValue As String = ""
                ' Reading a cell by an empty name throws when grouping is off, and the Catch turns
                ' that into an empty value.
                Try
                    sGroupNewValue = drow.Cells(sGroupColName).Value
                Catch ex As Exception
                    sGroupNewValue = ""
                End Try
                ' When ungrouped, a single column header row is written before the first data row.
                ' With no rows, no header row appears at all.
                If mGroupByColName = "" And iTotalCount = 0 Then
                    sb.Append("<tr>")
                    fGreen = False
                    For Each dcol As DataGridViewColumn In arrCols
                        If dcol.HeaderText <> "" And dcol.Visible = True Then
                            If TypeOf dcol Is DataGridViewTextBoxColumn Then
                                If dcol.HeaderText.Trim.ToLower = "amount" Then
                                    sb.Append("<th align=""right"">")
                                    sb.Append(dcol.HeaderText)
                                    sb.Append("</th>")
                                ElseIf dcol.HeaderText.Trim.ToLower.Contains("date") Then
                                    sb.Append("<th align=""center"">")
                                    sb.Append(dcol.HeaderText)
                                    sb.Append("</th>")
                                Else
                                    sb.Append("<th nowrap=""nowrap"" align=""left"">")
                                    sb.Append(dcol.HeaderText)
                                    sb.Append("</th>")
                                End If
                                If MyBase.MinimumColumnSpacing > 0 Then
                                    sb.Append("<th align=""left"" width=""")
                                    sb.Append(MyBase.MinimumColumnSpacing)
                                    sb.Append(""">&nbsp;</th>")
                                    sb.Append(vbCrLf)
                                End If
                            ElseIf TypeOf dcol Is DataGridViewCheckBoxColumn Then
                                sb.Append("<th align=""center"">")
                                sb.Append(dcol.HeaderText)
                                sb.Append("</th>")
                            Else
                                sb.Append("<th align=""left"">")
                                sb.Append(dcol.HeaderText)
                                sb.Append("</th>")
                            End If
                        Else
                            ' A hidden or headerless column takes back the cells it would have
                            ' filled: one, or two when spacing is on.
                            totCols -= IIf(MyBase.MinimumColumnSpacing > 0, 2, 1)
                        End If
                    Next
                    sb.Append("</tr>")
                ElseIf mGroupByColName <> "" AndAlso sGroupCurrentValue <> sGroupNewValue Then
                    fGreen = False
                    ' Closes the previous group by storing its row count before a new ListItem
                    ' replaces it.
                    If li IsNot Nothing Then
                        li.Value = iGroupCount
                        lstGroups.Add(li)
                        iGroupCount = 0
                    End If

                    li = New Common_Objects.ListItem
                    If dtGrid.Columns.Contains(sGroupColName) Then
                        li.Text = IIf(drow.Cells(sGroupColName).Value = "", "&lt;none specified&gt;", drow.Cells(sGroupColName).Value)
                    End If
                    li.Value = 0
                    sb.Append("<tr>")
                    sb.Append("<td colspan=""")
                    ' arrCols still contains the hidden group column, so this span equals the
                    ' number of all grid columns minus one. For example, 6 columns give a span of
                    ' 5.
                    sb.Append(arrCols.Count - 1)
                    sb.Append(""">&nbsp;</td></tr>")
                    sb.Append("<tr>")
                    sb.Append("<td style=""font-size:12px; color:blue;"" colspan=""")
                    sb.Append(arrCols.Count - 1)
                    sb.Append(""">")
                    sb.Append(mPrefix)
                    ' The group value is written as it stands in the grid, where it was already
                    ' HTML-encoded during loading.
                    sb.Append(IIf(drow.Cells(sGroupColName).Value = "", "<b>&lt;none specified&gt;</b>", "<b>" & drow.Cells("col" & mGroupByColName.Substring(mGroupByColName.LastIndexOf(".") + 1).Trim.TrimEnd(":"c, ControlChars.NullChar)).Value & "</b>"))
                    sb.Append("</td></tr>")
                    sb.Append("<tr>")
                    For Each dcol As DataGridViewColumn In arrCols
                        If dcol.HeaderText <> "" And dcol.Visible = True Then
                            If TypeOf dcol Is DataGridViewTextBoxColumn Then
                                ' Unlike the ungrouped header, Decimal-typed columns are
                                ' right-aligned here as well, matching their right-aligned data
                                ' cells.
                                If dcol.HeaderText.Trim.ToLower = "amount" Or dcol.Tag Is GetType(System.Decimal) Then
                                    sb.Append("<th align=""right"">")
                                    sb.Append(dcol.HeaderText)
                                    sb.Append("</th>")
                                ElseIf dcol.HeaderText.Trim.ToLower.Contains("date") Then
                                    sb.Append("<th align=""center"">")
                                    sb.Append(dcol.HeaderText)
                                    sb.Append("</th>")
                                Else
                                    sb.Append("<th nowrap=""nowrap"" align=""left"">")
                                    sb.Append(dcol.HeaderText)
                                    sb.Append("</th>")
                                End If
                            ElseIf TypeOf dcol Is DataGridViewCheckBoxColumn Then
                                sb.Append("<th align=""center"">")
                                sb.Append(dcol.HeaderText)
                                sb.Append("</th>")
                            Else
                                sb.Append("<th align=""left"">")
                                sb.Append(dcol.HeaderText)
                                sb.Append("</th>")
                            End If
                            If MyBase.MinimumColumnSpacing > 0 Then
                                sb.Append("<th align=""left"" width=""")
                                sb.Append(MyBase.MinimumColumnSpacing)
                                sb.Append(""">&nbsp;</th>")
                                sb.Append(vbCrLf)
                            End If
                        Else
                            totCols -= IIf(MyBase.MinimumColumnSpacing > 0, 2, 1)
                        End If
                    Next
                    sb.Append("</tr>")
                    ' Remembers the value that opened this group, so the following rows with the
                    ' same text join it.
                    sGroupCurrentValue = drow.Cells(sGroupColName).Value
                End If
                ' Counts run for every data row. iGroupCount restarts at each group and
                ' iTotalCount covers the whole report.
                iGroupCount += 1
                iTotalCount += 1

                ' Shading needs both Greenbar and an odd-positioned row since the last header.
                ' mGreenbarColor supplies the bgcolor.
                If fGreen And mGreenbar Then
                    sb.Append("<tr bgcolor=""")
                    sb.Append(mGreenbarColor)
                    sb.Append(""">")
                Else
                    sb.Append("<tr>")
                End If
                For Each dgCol As DataGridViewColumn In arrCols
                    If dgCol.HeaderText <> "" And dgCol.Visible = True Then
                        ' Counts the cells up to and including the first amount column, two per
                        ' column when spacing is on. Once iAmtCol is set after the first row, the
                        ' count stops growing.
                        If iAmtCol < 0 Then
                            iAmtColSpan += IIf(MyBase.MinimumColumnSpacing > 0, 2, 1)
                        End If
                        If TypeOf dgCol Is DataGridViewTextBoxColumn Then
                            If dgCol.HeaderText.Trim.ToLower = "amount" Then
                                sb.Append("<td align=""right""")
                                sb.Append(s)
                                sb.Append(">")
                                ' The cell text is parsed by decNull and formatted as currency, so
                                ' right alignment and currency format apply even though the grid
                                ' holds strings.
                                sb.Append(FormatCurrency(xNullFunctions.decNull(drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value)))
                                sb.Append("</td>")
                                If bShowAmountTotal Then
                                    dAmt += xNullFunctions.decNull(drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value)
                                    ' Only "amount" columns are summed, and only the first one
                                    ' found sets the position of the total. For example, amounts
                                    ' 10.50 and 4.25 give a dAmt of 14.75.
                                    If iAmtCol < 0 Then iAmtCol = dtGrid.Columns.IndexOf(dgCol)
                                End If
                            ElseIf dgCol.Tag Is GetType(System.Decimal) Then
                                sb.Append("<td align=""right""")
                                sb.Append(s)
                                sb.Append(">")
                                sb.Append(FormatCurrency(xNullFunctions.decNull(drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value)))
                                sb.Append("</td>")
                            Else
                                Dim s1 As String = ""
                                Dim sAlign As String = "left"
                                ' Text is treated as a date when IsDate accepts it or the header
                                ' contains "date". Only text containing "/" is reparsed with dNull
                                ' and shortened to the short date form. Other date-like text is
                                ' shown unchanged, and all such cells are centred.
                                If IsDate(drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value) Or dgCol.HeaderText.ToLower.Contains("date") Then
                                    If drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value.ToString.IndexOf("/") > -1 Then
                                        Dim d As Date = xNullFunctions.dNull(drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value)
                                        s1 = d.ToShortDateString
                                    Else
                                        s1 = drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value
                                    End If
                                    sAlign = "center"
                                ElseIf drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value.ToString.ToLower = "true" Then
                                    s1 = mTrueValue
                                ElseIf drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value.ToString.ToLower = "false" Then
                                    s1 = mFalseValue
                                Else
                                    s1 = drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value
                                End If
                                ' Columns listed in WrapColumns omit nowrap, so long text such as
                                ' notes can wrap within the page width.
                                If mWrapColumns.Contains(dgCol.HeaderText) Then
                                    sb.Append("<td align=""")
                                    sb.Append(sAlign)
                                    sb.Append("""")
                                    sb.Append(s)
                                    sb.Append(">")
                                    sb.Append(s1)
                                    sb.Append("</td>")
                                Else
                                    sb.Append("<td nowrap=""nowrap"" align=""")
                                    sb.Append(sAlign)
                                    sb.Append("""")
                                    sb.Append(s)
                                    sb.Append(">")
                                    sb.Append(s1)
                                    sb.Append("</td>")
                                End If
                            End If
                        ElseIf TypeOf dgCol Is DataGridViewCheckBoxColumn Then
                            ' Every grid column is created as a DataGridViewTextBoxColumn, so this
                            ' check-box branch and the fallback below are not reached for the
                            ' columns built here.
                            If bNull(drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value) Then
                                sb.Append("<td align=""center""")
                                sb.Append(s)
                                sb.Append(">X</td>")
                            Else
                                sb.Append("<td align=""center""")
                                sb.Append(s)
                                sb.Append(">&nbsp;</td>")
                            End If
                        Else
                            sb.Append("<td align=""left""")
                            sb.Append(s)
                            sb.Append(">")
                            sb.Append(drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value)
                            sb.Append("</td>")
                        End If
                        ' Spacer cells of MinimumColumnSpacing width follow each visible column,
                        ' mirroring the spacer header cells.
                        If MyBase.MinimumColumnSpacing > 0 Then
                            sb.Append("<td align=""left"" width=""")
                            sb.Append(MyBase.MinimumColumnSpacing)
                            sb.Append(""">&nbsp;</td>")
                            sb.Append(vbCrLf)
                        End If
                    End If
                Next
                sb.Append("</tr>")
                If mAddSeparatorRows Then
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                End If
            Next
            ' The last group is never followed by a change, so its count is stored here after the
            ' loop.
            If li IsNot Nothing Then
                li.Value = iGroupCount
                lstGroups.Add(li)
                iGroupCount = 0
            End If
            ' Removes the trailing spacer from the count. For example, with spacing, Name, Date
            ' and Amount give 6, reduced to 5, and the Total label below spans 4 cells: Name, its
            ' spacer, Date and its spacer.
            If MyBase.MinimumColumnSpacing > 0 Then iAmtColSpan -= 1
            ' Writes one row with the label "Total:" spanning the cells before the amount column,
            ' then the sum, then blank cells to its right.
            If bShowAmountTotal Then
                sb.Append("<tr>")
                For Each dgCol As DataGridViewColumn In arrCols
                    If dgCol.HeaderText <> "" Then
                        ' DisplayIndex is compared with the grid index recorded in iAmtCol. When
                        ' no amount column was found, iAmtCol stays -1, so the branches write only
                        ' blank cells.
                        If dgCol.DisplayIndex = iAmtCol Then
                            sb.Append("<td align=""right""><b>")
                            sb.Append(FormatCurrency(dAmt, 2))
                            sb.Append("</b></td>")
                        ElseIf dgCol.DisplayIndex = iAmtCol - 1 Then
                            sb.Append("<td colspan=""")
                            sb.Append(iAmtColSpan - 1)
                            sb.Append(""" align=""right""><b>Total:&nbsp;</b></td>")
                            sb.Append(vbCrLf)
                        ElseIf dgCol.DisplayIndex > iAmtCol Then
                            sb.Append("<td>&nbsp;</td>")
                        End If
                    End If
                Next
                sb.Append("</tr>")
            End If
            ' Closes the inner report table, the outer cell and its row.
            sb.Append("</td></tr></table>")

            sb.Append("</table>")
            sb.Append(vbCrLf)
            ' The grouped summary lists each group's display text and row count, followed by the
            ' overall record count.
            If bShowSummary Then
                If mGroupByColName <> "" Then
                    ' The summary starts on a new printed page.
                    sb.Append("<p style=""page-break-before: always;""></p>")
                    sb.Append("<table style=""font-size:11px; font-family:Arial, Helvetica; border-width: 1px; border-color: #000000; border-right-style: solid; border-left-style: solid; border-top-style: solid; border-bottom-style: solid; """ & ">")
                    sb.Append("<tr><td align=""left""><u><b>")
                    sb.Append(mGroupByColName)
                    sb.Append("</b></u></td>")
                    sb.Append("<td width=""10"">&nbsp;</td>")
                    sb.Append("<td align=""right""><u><b>Count</b></u></td></tr>")
                    ' Groups are listed in the order they first appeared. A value that reappears
                    ' later is listed again with its own count.
                    For Each l As Common_Objects.ListItem In lstGroups
                        sb.Append("<tr><td>")
                        sb.Append(l.Text)
                        sb.Append("</td><td>&nbsp;</td><td align=""right"">")
                        sb.Append(l.Value)
                        sb.Append("</td></tr>")
                    Next
                    sb.Append("<tr><td colspan=""2"" align=""right"">Total:&nbsp;&nbsp;</td><td align=""right"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">")
                    sb.Append(iTotalCount)
                    sb.Append("</td></tr></table>")
                Else
                    ' When ungrouped, only the total record count is printed, including 0 for an
                    ' empty result.
                    sb.Append("<span style=""font-size:11px; font-family:Arial, Helvetica;"">Total Records:  ")
                    sb.Append(iTotalCount)
                    sb.Append("</span>")
                End If
            End If
            sb.Append("</body></html>")
            ' mHTML changes only when the whole page was built without an exception.
            mHTML = sb.ToString
        Catch ex As Exception
            ' Any failure during building is reported as the exception message and a False result,
            ' with no partial page kept.
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' The builder used by RunHTMLReport. It converts CRLF in Note columns to line breaks when the
    ''' title contains "Notes", and it hides the group column by its trimmed name, not by the full
    ''' configured name. Exceptions become erMsg and a False result.
    ''' </summary>
    Private Function RunHTMLReportB(ByRef erMsg As String) As Boolean
        Try
            Dim arrCols As New ArrayList
            Dim dtGrid As New DataGridView
            Dim sGroupCurrentValue As String = "xXxXx"
            Dim lstGroups As New ArrayList
            Dim iGroupCount As Integer = 0
            Dim iTotal As Integer = 0
            Dim iColCount As Integer = 0
            Dim s As String = ""
            ' Starts the page with an XHTML 1.0 Transitional doctype, which sets the browser's
            ' rendering mode.
            Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            If mVAlignTopAllColumns Then s = " valign=""top"""

            mDS = New DataSet
            ' Each run executes the procedure again and replaces mDS, so DS always reflects the
            ' most recent run, even a failed fill.
            If Not DT.ExecuteSPFill(mStoredProcName, mParams, "Results", mDS, erMsg) Then Return False

            dtGrid.AllowUserToAddRows = False
            Dim hasFederalTaxId As Boolean = False
            ' The group column's name after its last ".", trimmed and without trailing ":" or null
            ' characters.
            Dim sGroupByName As String = mGroupByColName.Substring(mGroupByColName.LastIndexOf(".") + 1).Trim.TrimEnd(":"c, ControlChars.NullChar)
            For Each col As DataColumn In mDS.Tables("Results").Columns
                If mDS.Tables("Results").Columns.IndexOf(col) >= StartingColumn Then
                    Dim dc As New DataGridViewTextBoxColumn
                    ' The flag is set only for these four names compared after trimming and
                    ' lower-casing, for example " SSN " or "Ssn".
                    If col.ColumnName.Trim.ToLower = "ein" Or col.ColumnName.Trim.ToLower = "federal tax id" Or col.ColumnName.Trim.ToLower = "ssnum" Or col.ColumnName.Trim.ToLower = "ssn" Then hasFederalTaxId = True
                    dc.Name = "col" & col.ColumnName
                    dc.HeaderText = col.ColumnName
                    dc.DefaultCellStyle = dtGrid.DefaultCellStyle
                    dc.Tag = col.DataType
                    ' Compares with the trimmed name, so "Results.State:" hides the column named
                    ' "State".
                    If col.ColumnName = sGroupByName Then dc.Visible = False
                    If col.ColumnName = "Insurance" And mStoredProcName = "LoadVendorReportData" And Not bShowInsurance Then dc.Visible = False
                    dtGrid.Columns.Add(dc)
                    iColCount += 1
                End If
            Next
            ' Replacement happens before the rows are copied, so the grid and the HTML show
            ' DECRYPT64 output, not the stored value.
            If hasFederalTaxId Then
                For Each row As DataRow In mDS.Tables("Results").Rows
                    If row.Table.Columns.Contains("federal tax id") Then
                        row.Item("Federal Tax ID") = DECRYPT64(sNull(row.Item("Federal Tax ID")))
                    End If
                    If row.Table.Columns.Contains("EIN") Then
                        row.Item("EIN") = DECRYPT64(sNull(row.Item("EIN")))
                    End If
                    If row.Table.Columns.Contains("SSN") Then
                        row.Item("SSN") = DECRYPT64(sNull(row.Item("SSN")))
                    End If
                    If row.Table.Columns.Contains("SSNum") Then
                        row.Item("SSNum") = DECRYPT64(sNull(row.Item("SSNum")))
                    End If
                Next
            End If

            dtGrid.Rows.Clear()
            For Each row As DataRow In mDS.Tables("Results").Rows
                Dim gridRow As New DataGridViewRow
                Dim cellVals(mDS.Tables("Results").Columns.Count - 1 - StartingColumn) As Object

                For iTmp As Integer = StartingColumn To mDS.Tables("Results").Columns.Count - 1
                    If MyBase.ReportTitle.Contains(" Insurance ") And mDS.Tables("Results").Columns(iTmp).ColumnName = "BeginDate" Then
                        If dNull(row(iTmp)) <= dNull(Nothing) Then
                            cellVals(iTmp - StartingColumn) = "[not set]"
                        Else
                            cellVals(iTmp - StartingColumn) = System.Net.WebUtility.HtmlEncode(sNull(row(iTmp)))
                        End If
                    ElseIf MyBase.ReportTitle.Contains(" Insurance ") And mDS.Tables("Results").Columns(iTmp).ColumnName = "ExpirationDate" Then
                        If dNull(row(iTmp)) <= dNull(Nothing) Then
                            cellVals(iTmp - StartingColumn) = "[no expiration]"
                        Else
                            cellVals(iTmp - StartingColumn) = System.Net.WebUtility.HtmlEncode(sNull(row(iTmp)))
                        End If
                    ElseIf MyBase.ReportTitle.Contains(" Insurance ") And (mDS.Tables("Results").Columns(iTmp).ColumnName = "HoldPaymentsOnExpiration" Or mDS.Tables("Results").Columns(iTmp).ColumnName = "MgmtCoAdditionalInsured") Then
                        cellVals(iTmp - StartingColumn) = IIf(bNull(row(iTmp)), "yes", "no")
                    ElseIf MyBase.ReportTitle.Contains("Notes") And mDS.Tables("Results").Columns(iTmp).ColumnName = "Note" Then
                        ' Encoding comes before the CRLF replacement so that the inserted <br>
                        ' tags survive. Replacing first would turn them into visible
                        ' "&lt;br&gt;" text.
                        cellVals(iTmp - StartingColumn) = System.Net.WebUtility.HtmlEncode(sNull(row(iTmp))).Replace(vbCrLf, "<br>")
                    Else
                        cellVals(iTmp - StartingColumn) = System.Net.WebUtility.HtmlEncode(sNull(row(iTmp)))
                    End If
                Next
                ' All cells of a row are created in one call from the prepared values.
                gridRow.CreateCells(dtGrid, cellVals)
                dtGrid.Rows.Add(gridRow)
            Next

            For Each col As DataGridViewColumn In dtGrid.Columns
                arrCols.Add(col)
            Next
            Dim colSort As New dgDisplayOrderSorter
            ' The sorted list sets the left-to-right order of header and data cells.
            arrCols.Sort(colSort)
            ' Write Html to String Builder
            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sb.Append("<head><title>" & mReportTitleShort & "</title>")
            sb.Append("<script language=""javascript"" type=""text/javascript""> " & _
                "function fPrint(){" & _
                " document.all.lPrint.style.visibility = ""hidden"";" & _
                " document.all.lClose.style.visibility = ""hidden"";" & _
                " window.print();" & _
                " document.all.lPrint.style.visibility = ""visible"";" & _
                " document.all.lClose.style.visibility = ""visible"";}" & _
                "</script> </head><body>")
            sb.Append("<style type=""text/css"">")
            ' In AppendFormat, "{{" and "}}" produce literal braces and {0} carries the line
            ' break, so these lines write CSS rules such as "table.bodyStyle {" followed by CRLF.
            sb.AppendFormat("table.bodyStyle {{{0}", vbCrLf)
            sb.AppendFormat("background-color: white;{0}", vbCrLf)
            sb.AppendFormat("cellpadding:0;cellspacing:0;}}{0}", vbCrLf)
            sb.AppendFormat("table.bodyStyle th {{{0}", vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
            sb.Append("cellpadding:0;cellspacing:0;")
            sb.AppendFormat("border-style:groove;{0}", vbCrLf)
            sb.AppendFormat("border-bottom-width:2px;{0}", vbCrLf)
            sb.AppendFormat("border-top-width:0px;{0}", vbCrLf)
            sb.AppendFormat("border-right-width:0px;{0}", vbCrLf)
            sb.AppendFormat("border-left-width:0px;{0}}}", vbCrLf)
            sb.Append(vbCrLf)
            sb.AppendFormat("table.bodyStyle td.header {{{0}", vbCrLf)
            sb.AppendFormat("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;}}{0}", vbCrLf)
            sb.AppendFormat("table.bodyStyle td {{{0}", vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.AppendFormat("mso-number-format:\@;{0}}}", vbCrLf)
            sb.AppendFormat("table.bodyStyle td.total {{{0}", vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.AppendFormat("border-style:groove;{0}", vbCrLf)
            sb.AppendFormat("border-bottom-width:0px;{0}", vbCrLf)
            sb.AppendFormat("border-top-width:1px;{0}", vbCrLf)
            sb.AppendFormat("border-right-width:0px;{0}", vbCrLf)
            sb.AppendFormat("border-left-width:0px;{0}}}", vbCrLf)
            sb.Append("@media print {")
            ' This is a plain Append, so both braces are literal: the first closes the thead rule
            ' and the second closes @media print.
            sb.Append("thead {display: table-header-group;}}")
            sb.Append(vbCrLf)
            sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
            sb.Append("</style>")
            sb.Append(vbCrLf)
            sb.Append("<table width = ""100%"" border = ""0"">")
            sb.Append(vbCrLf)
            sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

            Dim totCols As Integer = dtGrid.Columns.Count
            ' The shared title span, for example 9 for 5 columns with spacing, or 5 without
            ' spacing.
            If MyBase.MinimumColumnSpacing > 0 Then totCols = (totCols * 2) - 1
            sb.Append("<thead>")
            If mTitleList Is Nothing Then
                ' ReportTitle is inserted as it stands, so any markup in it is rendered.
                sb.AppendFormat("<tr><td class=""header"" colspan=""{0}"">{1}</td></tr>", totCols.ToString, MyBase.ReportTitle)
            Else
                For Each t In mTitleList
                    sb.AppendFormat("<tr><td class=""header"" colspan=""{0}"">{1}</td></tr>", totCols.ToString, t)
                Next
            End If
            If bShowDate Then
                sb.AppendFormat("<tr><td class=""header"" colspan=""{0}"">{1}</td></tr>", totCols.ToString, Date.Today.ToShortDateString)
            End If
            sb.Append("<tr><td>&nbsp;</td></tr>")
            sb.Append("</thead>")

            Dim dAmt As Decimal = 0
            Dim iAmtCol As Integer = -1
            Dim li As Common_Objects.ListItem = Nothing
            ' Grid name of the group column, "col" plus the trimmed text after the last ".". It
            ' must match the name given to the grid column during loading.
            Dim sGroupColName As String = "col" & mGroupByColName.Substring(mGroupByColName.LastIndexOf(".") + 1).Trim.TrimEnd(":"c, ControlChars.NullChar)
            Dim fGreen As Boolean = True
            Dim iAmtColSpan As Integer = 0
            If Not dtGrid.Columns.Contains(sGroupColName) Then
                sGroupColName = ""
                mGroupByColName = ""
            End If
            ' One pass writes each row's header or group band when needed, then the row itself.
            For Each drow As DataGridViewRow In dtGrid.Rows
                fGreen = Not (fGreen)
                Dim sGroupNewValue As String = ""
                Try
                    sGroupNewValue = drow.Cells(sGroupColName).Value
                Catch ex As Exception
                    sGroupNewValue = ""
                End Try
                ' Ungrouped header written only before the first data row.
                If mGroupByColName = "" And iTotal = 0 Then
                    sb.Append("<tr>")
                    fGreen = False
                    For Each dcol As DataGridViewColumn In arrCols
                        If dcol.HeaderText <> "" And dcol.Visible = True Then
                            If TypeOf dcol Is DataGridViewTextBoxColumn Then
                                If dcol.HeaderText.Trim.ToLower = "amount" Then
                                    sb.AppendFormat("<th align=""right"">{0}</th>", dcol.HeaderText)
                                ElseIf dcol.HeaderText.Trim.ToLower.Contains("date") Then
                                    sb.AppendFormat("<th align=""center"">{0}</th>", dcol.HeaderText)
                                Else
                                    sb.AppendFormat("<th nowrap=""nowrap"" align=""left"">{0}</th>", dcol.HeaderText)
                                End If
                                If MyBase.MinimumColumnSpacing > 0 Then
                                    sb.AppendFormat("<th align=""left"" width=""{0}"">&nbsp;</th>{1}", MyBase.MinimumColumnSpacing, vbCrLf)
                                End If
                            ElseIf TypeOf dcol Is DataGridViewCheckBoxColumn Then
                                sb.AppendFormat("<th align=""center"">{0}</th>", dcol.HeaderText)
                            Else
                                sb.AppendFormat("<th align=""left"">{0}</th>", dcol.HeaderText)
                            End If
                        Else
                            totCols -= IIf(MyBase.MinimumColumnSpacing > 0, 2, 1)
                        End If
                    Next
                    sb.Append("</tr>")
                ElseIf mGroupByColName <> "" AndAlso sGroupCurrentValue <> sGroupNewValue Then
                    fGreen = False
                    If li IsNot Nothing Then
                        li.Value = iGroupCount
                        lstGroups.Add(li)
                        iGroupCount = 0
                    End If

                    li = New Common_Objects.ListItem
                    If dtGrid.Columns.Contains(sGroupColName) Then
                        ' Summary label for this group. An empty value gets the escaped
                        ' placeholder.
                        li.Text = IIf(drow.Cells(sGroupColName).Value = "", "&lt;none specified&gt;", drow.Cells(sGroupColName).Value)
                    End If
                    li.Value = 0
                    sb.Append("<tr>")
                    sb.AppendFormat("<td colspan=""{0}"">&nbsp;</td></tr>", arrCols.Count - 1)
                    sb.Append("<tr>")
                    sb.AppendFormat("<td style=""font-size:12px; color:blue;"" colspan=""{0}"">{1}{2}</td></tr>", arrCols.Count - 1, mPrefix, IIf(drow.Cells(sGroupColName).Value = "", "<b>&lt;none specified&gt;</b>", "<b>" & drow.Cells("col" & mGroupByColName.Substring(mGroupByColName.LastIndexOf(".") + 1).Trim.TrimEnd(":"c, ControlChars.NullChar)).Value & "</b>"))
                    sb.Append("<tr>")
                    For Each dcol As DataGridViewColumn In arrCols
                        If dcol.HeaderText <> "" And dcol.Visible = True Then
                            If TypeOf dcol Is DataGridViewTextBoxColumn Then
                                ' The repeated header above each group right-aligns "amount" and
                                ' Decimal columns.
                                If dcol.HeaderText.Trim.ToLower = "amount" Or dcol.Tag Is GetType(System.Decimal) Then
                                    sb.AppendFormat("<th align=""right"">{0}</th>", dcol.HeaderText)
                                ElseIf dcol.HeaderText.Trim.ToLower.Contains("date") Then
                                    sb.AppendFormat("<th align=""center"">{0}</th>", dcol.HeaderText)
                                Else
                                    sb.AppendFormat("<th nowrap=""nowrap"" align=""left"">{0}</th>", dcol.HeaderText)
                                End If
                            ElseIf TypeOf dcol Is DataGridViewCheckBoxColumn Then
                                sb.AppendFormat("<th align=""center"">{0}</th>", dcol.HeaderText)
                            Else
                                sb.AppendFormat("<th align=""left"">{0}</th>", dcol.HeaderText)
                            End If
                            If MyBase.MinimumColumnSpacing > 0 Then
                                sb.AppendFormat("<th align=""left"" width=""{0}"">&nbsp;</th>{1}", MyBase.MinimumColumnSpacing, vbCrLf)
                            End If
                        Else
                            totCols -= IIf(MyBase.MinimumColumnSpacing > 0, 2, 1)
                        End If
                    Next
                    sb.Append("</tr>")
                    ' Later rows with the same text stay in this group.
                    sGroupCurrentValue = drow.Cells(sGroupColName).Value
                End If
                iGroupCount += 1
                iTotal += 1

                ' A new header resets shading, so the first row under it is plain.
                If fGreen And mGreenbar Then
                    sb.AppendFormat("<tr bgcolor=""{0}"">", mGreenbarColor)
                Else
                    sb.Append("<tr>")
                End If
                For Each dgCol As DataGridViewColumn In arrCols
                    If dgCol.HeaderText <> "" And dgCol.Visible = True Then
                        ' Accumulates the span for the Total label until the first amount column
                        ' is found in the first row.
                        If iAmtCol < 0 Then
                            iAmtColSpan += IIf(MyBase.MinimumColumnSpacing > 0, 2, 1)
                        End If
                        If TypeOf dgCol Is DataGridViewTextBoxColumn Then
                            If dgCol.HeaderText.Trim.ToLower = "amount" Then
                                ' The amount is written as currency and, when totals are on, added
                                ' to dAmt below.
                                sb.AppendFormat("<td align=""right""{0}>{1}</td>", s, FormatCurrency(xNullFunctions.decNull(drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value)))
                                If bShowAmountTotal Then
                                    dAmt += xNullFunctions.decNull(drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value)
                                    ' Only the first amount column's position is kept, even when
                                    ' several rows or columns qualify.
                                    If iAmtCol < 0 Then iAmtCol = dtGrid.Columns.IndexOf(dgCol)
                                End If
                            ElseIf dgCol.Tag Is GetType(System.Decimal) Then
                                sb.AppendFormat("<td align=""right""{0}>{1}</td>", s, FormatCurrency(xNullFunctions.decNull(drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value)))
                            Else
                                Dim s1 As String = ""
                                Dim sAlign As String = "left"
                                ' A date cell is reformatted only when its text contains "/".
                                ' Otherwise the text passes through unchanged, and either way the
                                ' cell is centred.
                                If IsDate(drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value) Or dgCol.HeaderText.ToLower.Contains("date") Then
                                    If drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value.ToString.IndexOf("/") > -1 Then
                                        Dim d As Date = xNullFunctions.dNull(drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value)
                                        s1 = d.ToShortDateString
                                    Else
                                        s1 = drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value
                                    End If
                                    sAlign = "center"
                                ElseIf drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value.ToString.ToLower = "true" Then
                                    s1 = mTrueValue
                                ElseIf drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value.ToString.ToLower = "false" Then
                                    s1 = mFalseValue
                                Else
                                    s1 = drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value
                                End If
                                ' The same cell markup is written with or without nowrap,
                                ' depending on WrapColumns.
                                If mWrapColumns.Contains(dgCol.HeaderText) Then
                                    sb.AppendFormat("<td align=""{0}""{1}>{2}</td>", sAlign, s, s1)
                                Else
                                    sb.AppendFormat("<td nowrap=""nowrap"" align=""{0}""{1}>{2}</td>", sAlign, s, s1)
                                End If
                            End If
                        ElseIf TypeOf dgCol Is DataGridViewCheckBoxColumn Then
                            If bNull(drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value) Then
                                sb.AppendFormat("<td align=""center""{0}>X</td>", s)
                            Else
                                sb.AppendFormat("<td align=""center""{0}>&nbsp;</td>", s)
                            End If
                        Else
                            sb.AppendFormat("<td align=""left""{0}>{1}</td>", s, drow.Cells(dtGrid.Columns.IndexOf(dgCol)).Value)
                        End If
                        If MyBase.MinimumColumnSpacing > 0 Then
                            sb.AppendFormat("<td align=""left"" width=""{0}"">&nbsp;</td>{1}", MyBase.MinimumColumnSpacing, vbCrLf)
                        End If
                    End If
                Next
                sb.Append("</tr>")
                If mAddSeparatorRows Then
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                End If
            Next
            ' Stores the count of the final group, which no later row closes.
            If li IsNot Nothing Then
                li.Value = iGroupCount
                lstGroups.Add(li)
                iGroupCount = 0
            End If
            ' Without spacing the span is not reduced. For example, Name, Date and Amount give 3,
            ' and the label spans 2 cells.
            If MyBase.MinimumColumnSpacing > 0 Then iAmtColSpan -= 1
            ' Skipped entirely when totals are off, even if an amount column exists.
            If bShowAmountTotal Then
                sb.Append("<tr>")
                For Each dgCol As DataGridViewColumn In arrCols
                    If dgCol.HeaderText <> "" Then
                        ' The sum is formatted with two decimal places as currency.
                        If dgCol.DisplayIndex = iAmtCol Then
                            sb.AppendFormat("<td align=""right""><b>{0}</b></td>", FormatCurrency(dAmt, 2))
                        ElseIf dgCol.DisplayIndex = iAmtCol - 1 Then
                            sb.AppendFormat("<td colspan=""{0}"" align=""right""><b>Total:&nbsp;</b></td>{1}", iAmtColSpan - 1, vbCrLf)
                        ElseIf dgCol.DisplayIndex > iAmtCol Then
                            sb.Append("<td>&nbsp;</td>")
                        End If
                    End If
                Next
                sb.Append("</tr>")
            End If
            sb.Append("</td></tr></table>")

            sb.Append("</table>")
            sb.Append(vbCrLf)
            ' Summary table when grouped, or a single count line when not grouped.
            If bShowSummary Then
                If mGroupByColName <> "" Then
                    sb.Append("<p style=""page-break-before: always;""></p>")
                    sb.Append("<table style=""font-size:11px; font-family:Arial, Helvetica; border-width: 1px; border-color: #000000; border-right-style: solid; border-left-style: solid; border-top-style: solid; border-bottom-style: solid; """ & ">")
                    sb.Append("<tr><td align=""left""><u><b>")
                    sb.Append(mGroupByColName)
                    sb.Append("</b></u></td>")
                    sb.Append("<td width=""10"">&nbsp;</td>")
                    sb.Append("<td align=""right""><u><b>Count</b></u></td></tr>")
                    For Each l As Common_Objects.ListItem In lstGroups
                        ' Each line shows a group label and the number of rows recorded for that
                        ' group.
                        sb.AppendFormat("<tr><td>{0}</td><td>&nbsp;</td><td align=""right"">{1}</td></tr>", l.Text, l.Value)
                    Next
                    sb.Append("<tr><td colspan=""2"" align=""right"">Total:&nbsp;&nbsp;</td><td align=""right"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">")
                    sb.Append(iTotal)
                    sb.Append("</td></tr></table>")
                Else
                    ' Ungrouped runs print only the overall record count.
                    sb.AppendFormat("<span style=""font-size:11px; font-family:Arial, Helvetica;"">Total Records:  {0}</span>", iTotal)
                End If
            End If
            sb.Append("</body></html>")
            ' mHTML is assigned only after the whole page is built.
            mHTML = sb.ToString
        Catch ex As Exception
            ' The exception message goes back to the caller, and the previous mHTML stays in
            ' place.
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Logs its own timing and then calls RunHTMLReport, which logs again. One call therefore
    ''' produces two nested sets of log entries around the same work.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Dim method As System.Reflection.MethodBase = GetType(DataGridReportGrouped).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()})
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Return RunHTMLReport(erMsg)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class
