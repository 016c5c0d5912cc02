' Turns a grid control into a printable HTML page: DataGridReport keeps the grid it was built
' with, and RunHTMLReport reads that grid's columns and rows into one HTML string stored in mHTML.
' The grid is either a Windows Forms DataGridView or one of three other grid kinds told apart with
' TypeOf, and each read of columns, row count, row visibility and cell type branches on that kind.
' Columns are gathered into one list, put into on-screen order by dgDisplayOrderSorter, then
' walked three times: for the header row, for each visible data row, and for a closing totals row.
' RunReport only delegates to RunHTMLReport, and both time themselves through
' LoggingService.MethodTimeLogger.
Imports System
Imports System.Collections.Generic
Imports System.Text
Imports AlmeVo
Imports CaliberData.ConnectionParameters
Imports System.Windows.Forms

Partial Public Class DataGridReport
    Inherits CommonClasses.ReportBase

    ' The kinds of grid report the 005 (Caliber) forms name when they build one (passed as nuym).
    Public Enum DataGridReportTypes
        CostCenterReport
    End Enum

    ''' <summary>
    ''' Set only by the first constructor; RunHTMLReport takes the DataGridView path exactly when
    ''' this is not Nothing.
    ''' </summary>
    Private mFormsDG As DataGridView
    ''' <summary>
    ''' Set only by the second constructor. RunHTMLReport recognises a BMDataGridView, a
    ''' DJDataGridView or a DevExpress GridControl here; any other object yields no columns and no
    ''' rows, so the page has only titles and an empty totals row.
    ''' </summary>
    Private mDXDG1 As Object

    ''' <summary>
    ''' Builds a report over a plain Windows Forms grid, leaving mDXDG1 as Nothing.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal dg As DataGridView, ByVal sReportTitle As String, ByVal reportSecondLine As String, ByVal iClientID As Integer)

        MyBase.New(_cp, Enums.ReportTypes.dataGridReport)

        mFormsDG = dg
        Me.ReportTitle = sReportTitle
        Me.ReportSubTitle = reportSecondLine
        Me.ClientID = iClientID

    End Sub

    ''' <summary>
    ''' Builds a report over a grid held as Object, leaving mFormsDG as Nothing so every branch in
    ''' RunHTMLReport goes to the mDXDG1 checks.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal dg As Object, ByVal sReportTitle As String, ByVal reportSecondLine As String, ByVal nuym As Integer, ByVal iClientID As Integer)

        MyBase.New(_cp, Enums.ReportTypes.dataGridReport)

        mDXDG1 = dg
        Me.ReportTitle = sReportTitle
        Me.ReportSubTitle = reportSecondLine
        Me.ClientID = iClientID

    End Sub

    ''' <summary>
    ''' Derived from the title on each read, so it follows any later change to ReportTitle.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return Functions.FilterFilename(Me.ReportTitle)
        End Get
    End Property

    ''' <summary>
    ''' Builds the whole page in one StringBuilder and returns True with mHTML set, or False with
    ''' erMsg set when anything inside the inner Try throws; only exceptions outside that inner
    ''' block are logged as faults and rethrown.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

        ' The MethodInfo is looked up by its exact signature, one ByRef String, so the enter,
        ' fault and elapsed-time entries all name this overload.
        LoggingService.MethodTimeLogger.Enter(GetType(DataGridReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType}), "Shared.Report Execution", True)
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Try

            Dim sb As New StringBuilder
            Dim isOK As Boolean
            Try

                sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                ' Holds column objects of a single kind, DataGridViewColumn or GridColumn, because
                ' they all come from the one grid; the comparer and later TypeOf checks rely on
                ' that.
                Dim al As New ArrayList
                If mFormsDG Is Nothing Then
                    ' For the DevExpress-based grids only VisibleColumns of the main GridView are
                    ' taken, so hidden columns never reach the list.
                    If TypeOf mDXDG1 Is ControlsLib.BMDataGridView Then
                        For Each gc1 As DevExpress.XtraGrid.Columns.GridColumn In CType(CType(mDXDG1, ControlsLib.BMDataGridView).MainView, DevExpress.XtraGrid.Views.Grid.GridView).VisibleColumns
                            al.Add(gc1)
                        Next
                    ElseIf TypeOf mDXDG1 Is ControlsLib.DJDataGridView Then
                        ' Columns with a header are forced Visible on the grid itself, a lasting
                        ' change to the caller's control, so the later isVisible checks accept
                        ' them; columns with a blank header are left out.
                        For Each dgvc1 As System.Windows.Forms.DataGridViewColumn In CType(mDXDG1, ControlsLib.DJDataGridView).VisibleColumns
                            If dgvc1.HeaderText <> "" Then
                                dgvc1.Visible = True
                                al.Add(dgvc1)
                            End If
                        Next
                    ElseIf TypeOf mDXDG1 Is DevExpress.XtraGrid.GridControl Then
                        For Each gc1 As DevExpress.XtraGrid.Columns.GridColumn In CType(CType(mDXDG1, DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView).VisibleColumns
                            al.Add(gc1)
                        Next
                    End If
                Else
                    ' Here every column is taken, hidden ones included; visibility is checked per
                    ' column while writing.
                    For Each dgvc1 As System.Windows.Forms.DataGridViewColumn In mFormsDG.Columns
                        al.Add(dgvc1)
                    Next
                End If

                Dim dgsort1 As New dgDisplayOrderSorter

                ' A DJDataGridView keeps the order its VisibleColumns returned; every other source
                ' is sorted by DisplayIndex or VisibleIndex so the report matches the on-screen
                ' order.
                If Not TypeOf mDXDG1 Is ControlsLib.DJDataGridView Then
                    al.Sort(dgsort1)
                End If

                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(Me.ReportTitle)
                sb.Append("</title>")
                ' fPrint hides the elements with ids lPrint and lClose while window.print runs,
                ' then shows them again.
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

                sb.Append("<style type=""text/css"">")
                ' In AppendFormat doubled braces stand for literal braces, while the plain Append
                ' calls write single braces directly.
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
                sb.AppendFormat("border-left-width:0px;}}{0}", vbCrLf)

                sb.AppendFormat("table.bodyStyle td.header {{{0}", vbCrLf)
                sb.AppendFormat("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;}}{0}", vbCrLf)

                sb.AppendFormat("table.bodyStyle td {{{0}", vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt;")
                ' mso-number-format:\@ makes Excel read each body cell as text when it opens this
                ' HTML.
                sb.AppendFormat("mso-number-format:\@;{0}", vbCrLf)
                sb.Append("}")

                sb.AppendFormat("table.bodyStyle td.total {{{0}", vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt;")
                sb.Append("cellpadding:0;")
                sb.AppendFormat("border-style:groove;{0}", vbCrLf)
                sb.AppendFormat("border-bottom-width:0px;{0}", vbCrLf)
                sb.AppendFormat("border-top-width:1px;{0}", vbCrLf)
                sb.AppendFormat("border-right-width:0px;{0}", vbCrLf)
                sb.Append("border-left-width:0px;}")

                ' Showing thead as a table-header-group makes browsers repeat the title and column
                ' headings on each printed page.
                sb.Append(" @media print {")
                sb.Append("thead {display: table-header-group;}}")
                sb.Append(vbCrLf)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold;}")
                sb.AppendFormat("</style>{0}", vbCrLf)

                sb.AppendFormat("<table width = ""100%"" border = ""0"">{0}", vbCrLf)
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                ' Stays 0 when mDXDG1 is of no recognised kind, so the row loop runs zero times.
                Dim rowCount As Integer = 0

                If mFormsDG Is Nothing Then
                    If TypeOf mDXDG1 Is ControlsLib.DJDataGridView Then
                        rowCount = CType(mDXDG1, ControlsLib.DJDataGridView).RowCount
                    ElseIf TypeOf mDXDG1 Is ControlsLib.BMDataGridView Then
                        rowCount = CType(CType(mDXDG1, ControlsLib.BMDataGridView).MainView, DevExpress.XtraGrid.Views.Grid.GridView).RowCount
                    ElseIf TypeOf mDXDG1 Is DevExpress.XtraGrid.GridControl Then
                        rowCount = CType(CType(mDXDG1, DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView).RowCount
                    End If
                Else
                    rowCount = mFormsDG.RowCount
                End If

                ' Used only as the colspan of the title, subtitle and date rows.
                Dim content_ColumnCount As Integer = al.Count

                ' if there's more than one column, columns with a blank header text aren't counted.
                If Not mFormsDG Is Nothing Then
                    If content_ColumnCount > 1 Then
                        For Each dgvc1 As System.Windows.Forms.DataGridViewColumn In al
                            If dgvc1.HeaderText = "" Then
                                content_ColumnCount = content_ColumnCount - 1
                            End If
                        Next
                    End If
                End If

                ' if minimum column spacing has been specified, then each content column is followed
                ' by a spacing column except the last (3 columns become 5 columns for example)
                If MyBase.MinimumColumnSpacing > 0 Then
                    ' With spacing, 3 content columns become 3 + 2 spacers = 5, matching the extra
                    ' spacer cell each headed column gets below.
                    content_ColumnCount = (content_ColumnCount * 2) - 1
                End If

                sb.Append("<thead>")

                ' First, the title,
                sb.AppendFormat("<tr><td class=""header"" colspan=""{0}"">{1}</td></tr>", content_ColumnCount.ToString, Me.ReportTitle)
                ' IIf picks between two finished strings, so the subtitle row is written only when
                ' ReportSubTitle is non-empty.
                sb.Append(IIf(Me.ReportSubTitle = "", "", "<tr><td class=""header"" colspan=""" & content_ColumnCount.ToString & """>" & Me.ReportSubTitle & "</td></tr>"))

                sb.AppendFormat("<tr><td class=""header"" colspan=""{0}"">", content_ColumnCount.ToString)
                ' The "Run Date: " prefix is written only when the title equals that literal;
                ' otherwise the row shows just today's short date in the current culture.
                sb.Append(IIf(Me.ReportTitle = "1096 Output", "Run Date: ", ""))
                sb.AppendFormat("{0}</td></tr>", Date.Today.ToShortDateString())
                sb.Append("<tr><td>&nbsp;</td></tr>")

                sb.Append("<tr>")

                sb.Append("<th>&nbsp;</th>")  ' an indent to the left of the data
                ' The header kind flags set here must match those in the body and totals loops,
                ' since all three loops decide per column whether a cell is written.
                For cols As Integer = 0 To al.Count - 1
                    Dim isVisible As Boolean = False
                    Dim hText As String = ""
                    Dim isCheckbox As Boolean = False
                    Dim isText As Boolean = False
                    Dim isSpacer As Boolean = False
                    ' A DataGridViewColumn that is neither check box nor text box leaves both
                    ' flags False and falls to the plain left-aligned header.
                    If TypeOf al(cols) Is DataGridViewColumn Then
                        Dim dgvc As System.Windows.Forms.DataGridViewColumn = CType(al(cols), DataGridViewColumn)
                        isVisible = dgvc.Visible
                        hText = dgvc.HeaderText
                        If TypeOf al(cols) Is System.Windows.Forms.DataGridViewCheckBoxColumn Then
                            isCheckbox = True
                        ElseIf TypeOf al(cols) Is System.Windows.Forms.DataGridViewTextBoxColumn Then
                            isText = True
                        End If
                        If dgvc.Name = "colSpacer" Then
                            isSpacer = True
                        End If
                    ElseIf TypeOf al(cols) Is DevExpress.XtraGrid.Columns.GridColumn Then
                        Dim gc As DevExpress.XtraGrid.Columns.GridColumn = CType(al(cols), DevExpress.XtraGrid.Columns.GridColumn)
                        isVisible = gc.Visible
                        ' The header text falls back from Caption to FieldName to Name, whereas
                        ' the body and totals loops read FieldName only, so a column's cells there
                        ' depend on FieldName being set.
                        If gc.Caption <> "" Then
                            hText = gc.Caption
                        ElseIf gc.FieldName <> "" Then
                            hText = gc.FieldName
                        Else
                            hText = gc.Name
                        End If
                        If gc.Name = "colSpacer" Then
                            isSpacer = True
                        Else
                            ' A GridColumn counts as a check box when its ColumnType is Boolean;
                            ' every other non-spacer type is treated as text.
                            If gc.ColumnType Is GetType(Boolean) Then
                                isCheckbox = True
                            Else
                                isText = True
                            End If
                        End If
                    End If

                    If isVisible = True Then
                        If hText <> "" Then
                            If isText = True Then
                                ' And binds tighter than Or, so a header of "amount" (trimmed, any
                                ' case) is right-aligned under any title, while "deductible" is
                                ' right-aligned only when the title is "Insurance Policies".
                                If hText.Trim.ToLower = "amount" Or hText.Trim.ToLower = "deductible" And Me.ReportTitle = "Insurance Policies" Then
                                    sb.AppendFormat("<th align=""right"">&nbsp;{0}&nbsp;</th>{1}", hText, vbCrLf)
                                ElseIf hText = "ü" Then
                                    sb.AppendFormat("<th align=""right"">&nbsp;&nbsp;&nbsp;</th>{0}", vbCrLf)
                                Else
                                    sb.AppendFormat("<th align=""left"">{0}</th>{1}", hText, vbCrLf)
                                End If
                            ElseIf isCheckbox = True Then
                                sb.AppendFormat("<th align=""center"">&nbsp;{0}&nbsp;</th>{1}", hText, vbCrLf)
                            Else
                                sb.AppendFormat("<th align=""left"">{0}</th>{1}", hText, vbCrLf)
                            End If

                            ' Each headed column is followed by an empty spacer cell of width
                            ' MinimumColumnSpacing, the same pairing the body rows write.
                            If MyBase.MinimumColumnSpacing > 0 Then
                                sb.AppendFormat("<th align=""left"" width=""{0}"">&nbsp;</th>{1}", MyBase.MinimumColumnSpacing, vbCrLf)
                            End If


                        ElseIf isSpacer = True Then
                            sb.AppendFormat("<th align=""left"">&nbsp;</th>{0}", vbCrLf)
                        End If
                    End If
                Next
                sb.Append("</tr>")
                sb.Append(vbCrLf)
                sb.Append("</thead>")
                sb.Append(vbCrLf)

                ' =======================================================
                ' Running totals booked
                ' =======================================================
                Dim totalBooked As Decimal = 0

                ' Index into al of the first amount column met in any written row; it stays -1
                ' when no row has one, and then the totals row holds only blank cells.
                Dim firstTotalsColumn As Integer = -1
                ' Counts written cells up to the first amount column and becomes the span of the
                ' "Total:" label.
                Dim colsForTotal As Integer = 0

                Dim olColl As List(Of DataGridViewRow)

                ' A DJDataGridView is read through the list GetOrderedRows returns, and rowCount
                ' is reset to that list's length so the loop walks exactly those rows.
                If TypeOf (mDXDG1) Is ControlsLib.DJDataGridView Then
                    olColl = New List(Of DataGridViewRow)
                    olColl = CType(mDXDG1, ControlsLib.DJDataGridView).GetOrderedRows
                    rowCount = olColl.Count
                Else
                    olColl = Nothing
                End If

                ' rws is a row position in the source grid, or an index into olColl for a
                ' DJDataGridView; GetDGCellValue receives both so it can read either.
                For rws As Integer = 0 To rowCount - 1

                    Dim rowIsVisible As Boolean = True
                    If Not mFormsDG Is Nothing Then
                        ' Rows beyond Rows.Count and rows hidden on the grid are skipped.
                        If rws < mFormsDG.Rows.Count Then
                            If Not mFormsDG.Rows(rws).Visible Then
                                rowIsVisible = False
                            End If
                        Else
                            rowIsVisible = False
                        End If
                    Else
                        If TypeOf mDXDG1 Is ControlsLib.DJDataGridView Then
                            ' Ordered rows with no Tag are skipped.
                            If olColl(rws).Tag Is Nothing Then
                                rowIsVisible = False
                            End If
                        ElseIf TypeOf mDXDG1 Is ControlsLib.BMDataGridView Then
                            ' Here rws is passed straight to GetRow as a row handle; rows for
                            ' which GetRow returns Nothing are skipped.
                            If CType(CType(mDXDG1, ControlsLib.BMDataGridView).MainView, DevExpress.XtraGrid.Views.Grid.GridView).GetRow(rws) Is Nothing Then
                                rowIsVisible = False
                            End If
                        ElseIf TypeOf mDXDG1 Is DevExpress.XtraGrid.GridControl Then
                            With CType(CType(mDXDG1, DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                                ' Unlike the branch above, rws is first turned into a row handle
                                ' with GetRowHandle, then the row is skipped if GetRow returns
                                ' Nothing.
                                If .GetRow(.GetRowHandle(rws)) Is Nothing Then
                                    rowIsVisible = False
                                End If
                            End With
                        End If
                    End If

                    If rowIsVisible Then
                        ' The row tag and indent cell match the indent cell of the header row.
                        sb.Append("<tr>")
                        sb.Append("<td>&nbsp;</td>")  ' indent column
                        Dim actualColumnIndex As Integer

                        For cols As Integer = 0 To al.Count - 1
                            Dim isVisible As Boolean = False
                            Dim hText As String = ""
                            Dim hName As String = ""
                            Dim isCheckbox As Boolean = False
                            Dim isText As Boolean = False
                            Dim isSpacer As Boolean = False
                            Dim isMoney As Boolean = False
                            Dim isDate As Boolean = False
                            If TypeOf al(cols) Is DataGridViewColumn Then
                                Dim dgvc As System.Windows.Forms.DataGridViewColumn = CType(al(cols), DataGridViewColumn)
                                isVisible = dgvc.Visible
                                hText = dgvc.HeaderText
                                hName = dgvc.Name
                                ' Index is the column's place in the grid's Columns collection,
                                ' not its display position, so cell reads follow the grid's own
                                ' column numbering.
                                actualColumnIndex = dgvc.Index
                                If TypeOf al(cols) Is System.Windows.Forms.DataGridViewCheckBoxColumn Then
                                    isCheckbox = True
                                ElseIf TypeOf al(cols) Is System.Windows.Forms.DataGridViewTextBoxColumn Then
                                    isText = True
                                End If
                                If dgvc.Name = "colSpacer" Then
                                    isSpacer = True
                                End If
                                ' A failure reading the format leaves the column neither money nor
                                ' date; "c2" marks money and "d" marks a date, compared without
                                ' case.
                                Try
                                    If Not dgvc.DefaultCellStyle Is Nothing Then
                                        If dgvc.DefaultCellStyle.Format.ToLower = "c2" Then
                                            isMoney = True
                                        ElseIf dgvc.DefaultCellStyle.Format.ToLower = "d" Then
                                            isDate = True
                                        End If
                                    End If
                                Catch ex As Exception
                                End Try
                            ElseIf TypeOf al(cols) Is DevExpress.XtraGrid.Columns.GridColumn Then
                                Dim gc As DevExpress.XtraGrid.Columns.GridColumn = CType(al(cols), DevExpress.XtraGrid.Columns.GridColumn)
                                isVisible = gc.Visible
                                ' Only FieldName is used here, and hName stays empty for these
                                ' columns.
                                hText = gc.FieldName
                                ' For these columns the cell is read by position in the sorted
                                ' list, i.e. by visible order.
                                actualColumnIndex = cols
                                If gc.Name = "colSpacer" Then
                                    isSpacer = True
                                ElseIf gc.ColumnType Is GetType(Boolean) Then
                                    isCheckbox = True
                                Else
                                    isText = True
                                End If
                            End If

                            If isVisible = True Then
                                ' Worked example without spacing: visible columns Name, Date,
                                ' Amount at list indexes 0, 1, 2 give colsForTotal 1, 2, 3 in the
                                ' first row, and the increment at index 2 happens before
                                ' firstTotalsColumn is set to 2.
                                If firstTotalsColumn < 0 AndAlso (hText <> "" OrElse isSpacer) Then
                                    ' This counts every visible column that writes a cell, up to
                                    ' and including the first amount column. Counting
                                    ' stops once firstTotalsColumn is set in the first row that
                                    ' has one.
                                    colsForTotal += IIf(MyBase.MinimumColumnSpacing > 0, 2, 1)
                                End If
                                If hText <> "" Then
                                    If isText = True Then
                                        ' Same amount/deductible test as the header row, so these
                                        ' cells sit under the right-aligned headings.
                                        If hText.Trim.ToLower = "amount" Or hText.Trim.ToLower = "deductible" And Me.ReportTitle = "Insurance Policies" Then
                                            Dim ins_val As String = GetDGCellValue(rws, actualColumnIndex, hText, hName, olColl)
                                            ' A "$" in the raw text makes the column count as
                                            ' money even when its cell format is not "c2".
                                            If ins_val.Contains("$") Then
                                                isMoney = True
                                            End If
                                            Dim my_d1 As Decimal = 0D
                                            Try
                                                ' Option Strict Off lets the string convert
                                                ' implicitly; if conversion throws, the cell shows
                                                ' 0.
                                                my_d1 = ins_val
                                            Catch ex As Exception

                                            End Try
                                            Dim my_val As String = ""
                                            If isMoney Then
                                                ' -1 digits after the decimal asks FormatCurrency
                                                ' for the regional default.
                                                my_val = FormatCurrency(my_d1, -1)
                                            Else
                                                my_val = my_d1
                                            End If
                                            sb.AppendFormat("<td align=""right"">{0}</td>{1}", my_val, vbCrLf)
                                            ' The total re-reads the raw cell and adds it through
                                            ' xNullFunctions.decNull with 0 passed, independently
                                            ' of the value just displayed.
                                            totalBooked += xNullFunctions.decNull(GetDGCellValue(rws, actualColumnIndex, hText, hName, olColl), 0, True, Nothing)
                                            ' Only the first amount column found fixes where the
                                            ' total is printed; totalBooked still adds every
                                            ' amount or deductible cell in every written row.
                                            If firstTotalsColumn < 0 Then
                                                firstTotalsColumn = cols
                                            End If
                                        ElseIf hText = "ü" Then
                                            sb.AppendFormat("<td align=""right"">&nbsp;&nbsp;&nbsp;</td>{0}", vbCrLf)
                                        Else
                                            If isDate = True Then
                                                sb.AppendFormat("<td align=""center"">{0}</td>{1}", GetDGCellValue(rws, actualColumnIndex, hText, hName, olColl), vbCrLf)
                                            ElseIf isMoney = True Then
                                                sb.AppendFormat("<td align=""right"">{0}</td>{1}", FormatCurrency(GetDGCellValue(rws, actualColumnIndex, hText, hName, olColl)), vbCrLf)
                                            Else
                                                sb.AppendFormat("<td align=""left"">{0}</td>{1}", GetDGCellValue(rws, actualColumnIndex, hText, hName, olColl), vbCrLf)
                                            End If
                                        End If
                                    ElseIf isCheckbox = True Then
                                        ' A checked cell prints X and an unchecked one a blank,
                                        ' both centred.
                                        If xNullFunctions.bNull(GetDGCellValue(rws, actualColumnIndex, hText, hName, olColl), 0, True) Then
                                            sb.AppendFormat("<td align=""center"">X</td>{0}", vbCrLf)
                                        Else
                                            sb.AppendFormat("<td align=""center"">&nbsp;</td>{0}", vbCrLf)
                                        End If
                                    Else
                                        sb.AppendFormat("<td align=""left"">{0}</td>{1}", GetDGCellValue(rws, actualColumnIndex, hText, hName, olColl), vbCrLf)
                                    End If

                                    ' Matches the spacer heading written after each headed column,
                                    ' so body and header rows have the same number of cells.
                                    If MyBase.MinimumColumnSpacing > 0 Then
                                        sb.AppendFormat("<td align=""left"" width=""{0}"">&nbsp;</td>{1}", MyBase.MinimumColumnSpacing, vbCrLf)
                                    End If

                                ElseIf isSpacer = True Then
                                    sb.AppendFormat("<td align=""right"">&nbsp;&nbsp;&nbsp;</td>{0}", vbCrLf)
                                End If
                            End If
                        Next
                        sb.AppendFormat("</tr>{0}", vbCrLf)
                    End If
                Next

                ' =========================================================================

                sb.Append("<tr>")
                sb.Append("<td>&nbsp;</td>")  ' indent column
                ' With spacing each counted column added 2, but the amount column's own spacer
                ' must not be spanned. Example: Name, Date, Amount give 6, minus 1 is 5, and the
                ' label below spans 5 - 1 = 4 cells (Name, spacer, Date, spacer).
                If MyBase.MinimumColumnSpacing > 0 Then colsForTotal = colsForTotal - 1
                ' Builds the totals row with the same per-column flags as the body, placing
                ' "Total:" just before the first amount column and the sum inside it.
                For cols As Integer = 0 To al.Count - 1
                    Dim isVisible As Boolean = False
                    Dim hText As String = ""
                    Dim isCheckbox As Boolean = False
                    Dim isText As Boolean = False
                    Dim isSpacer As Boolean = False
                    If TypeOf al(cols) Is DataGridViewColumn Then
                        Dim dgvc As System.Windows.Forms.DataGridViewColumn = CType(al(cols), DataGridViewColumn)
                        isVisible = dgvc.Visible
                        hText = dgvc.HeaderText
                        If TypeOf al(cols) Is System.Windows.Forms.DataGridViewCheckBoxColumn Then
                            isCheckbox = True
                        ElseIf TypeOf al(cols) Is System.Windows.Forms.DataGridViewTextBoxColumn Then
                            isText = True
                        End If
                        If dgvc.Name = "colSpacer" Then
                            isSpacer = True
                        End If
                    ElseIf TypeOf al(cols) Is DevExpress.XtraGrid.Columns.GridColumn Then
                        Dim gc As DevExpress.XtraGrid.Columns.GridColumn = CType(al(cols), DevExpress.XtraGrid.Columns.GridColumn)
                        isVisible = gc.Visible
                        ' FieldName decides here too, so a column with no FieldName writes no
                        ' totals cell.
                        hText = gc.FieldName
                        If gc.Name = "colSpacer" Then
                            isSpacer = True
                        Else
                            If gc.ColumnType Is GetType(Boolean) Then
                                isCheckbox = True
                            Else
                                isText = True
                            End If
                        End If
                    End If

                    If hText <> "" Then
                        ' With firstTotalsColumn at -1 neither this test nor the next can match,
                        ' so every visible headed column gets a blank cell.
                        If cols = firstTotalsColumn Then
                            If isVisible = True Then
                                sb.AppendFormat("<td align=""right""><b>{0}</b></td>{1}", FormatCurrency(totalBooked, 2), vbCrLf)
                            End If
                        ElseIf cols = firstTotalsColumn - 1 Then
                            ' Written in the slot of the column just before the amount column,
                            ' with its colspan covering all earlier counted cells; in the
                            ' three-column example without spacing, colsForTotal 3 gives colspan 2
                            ' for Name and Date.
                            sb.AppendFormat("<td colspan=""{0}"" align=""right""><b>Total:&nbsp;</b></td>{1}", colsForTotal - 1, vbCrLf)
                        ElseIf cols > firstTotalsColumn Then
                            If isVisible = True Then
                                sb.AppendFormat("<td>&nbsp;</td>{0}", vbCrLf)
                            End If
                        End If
                    End If

                Next
                sb.Append("</tr>")
                sb.Append(vbCrLf)

                ' Closes the cell and row of the outer layout table opened before the body table.
                sb.Append("</td></tr>")
                sb.Append(vbCrLf)
                sb.Append("</table>")
                sb.Append(vbCrLf)
                sb.Append("</body></html>")

                ' The finished page is kept in mHTML; nothing is written to disk here.
                mHTML = sb.ToString

            Catch ex As Exception
                ' The exception is reported only through erMsg; the outer handler and its fault
                ' log are not reached from here.
                erMsg = ex.Message
                isOK = False
                Return isOK
            End Try

            isOK = True

            Return isOK
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(DataGridReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType}), ex)
            Throw
        Finally
            ' Runs on every exit, including the early Return False, so each call logs its elapsed
            ' time.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(DataGridReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

    ''' <summary>
    ''' Produces the report by calling RunHTMLReport, so one run logs two timings, one for each
    ''' method.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        LoggingService.MethodTimeLogger.Enter(GetType(DataGridReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType}), "Shared.Report Execution", True)
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Try

            Return RunHTMLReport(erMsg)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(DataGridReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(DataGridReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

End Class


''' <summary>
''' Orders grid columns by on-screen position for ArrayList.Sort; both arguments are expected to be
''' the same column kind.
''' </summary>
Public Class dgDisplayOrderSorter : Implements IComparer

    ''' <summary>
    ''' Returns 1, -1 or 0 by comparing DisplayIndex for DataGridView columns or VisibleIndex for
    ''' GridColumn; two columns at equal positions, or objects of neither kind, compare as 0.
    ''' </summary>
    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
        Dim d As Integer = 0

        ' Or evaluates both TypeOf tests, and once either matches both arguments are cast to
        ' DataGridViewColumn.
        If TypeOf x Is System.Windows.Forms.DataGridViewColumn Or TypeOf y Is System.Windows.Forms.DataGridViewColumn Then
            Dim dgvc1 As System.Windows.Forms.DataGridViewColumn = CType(x, System.Windows.Forms.DataGridViewColumn)
            Dim dgvc2 As System.Windows.Forms.DataGridViewColumn = CType(y, System.Windows.Forms.DataGridViewColumn)

            If dgvc1.DisplayIndex > dgvc2.DisplayIndex Then
                d = 1
            ElseIf dgvc1.DisplayIndex < dgvc2.DisplayIndex Then
                d = -1
            Else
                d = 0
            End If
        ElseIf TypeOf x Is DevExpress.XtraGrid.Columns.GridColumn Or TypeOf y Is DevExpress.XtraGrid.Columns.GridColumn Then
            Dim dgc1 As DevExpress.XtraGrid.Columns.GridColumn = CType(x, DevExpress.XtraGrid.Columns.GridColumn)
            Dim dgc2 As DevExpress.XtraGrid.Columns.GridColumn = CType(y, DevExpress.XtraGrid.Columns.GridColumn)
            If dgc1.VisibleIndex > dgc2.VisibleIndex Then
                d = 1
            ElseIf dgc1.VisibleIndex < dgc2.VisibleIndex Then
                d = -1
            Else
                d = 0
            End If
        End If

        Return d
    End Function
End Class
