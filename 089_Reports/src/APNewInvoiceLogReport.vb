' Builds a standalone XHTML page from two DevExpress grid views supplied by the caller, an Actions
' grid and a General Ledger Entries grid, and stores the finished markup in the inherited mHTML
' field. The constructor casts both untyped grid arguments to GridView and keeps them for the
' report run. RunHTMLReport walks each grid's visible, captioned columns twice, once for the
' header row and once per data row. Because both passes use the same test, header and body cells
' line up column for column. RunReport does no work of its own and returns whatever RunHTMLReport
' returns. Both entry points log entry, elapsed time and faults through MethodTimeLogger.
Imports CaliberData
Imports CommonClasses
Imports DevExpress.XtraGrid.Columns
Imports System.Text
Imports System.Net
Imports CommonObjects
Imports CommonObjects.Funcs
Imports System.Reflection
Imports LoggingService
Imports CaliberData.BaseData
Imports DevExpress.XtraGrid.Views.Base
Imports Common_Objects.Globals
Imports AlmeVo.xNullFunctions
Imports AlmeVo.CastFunctions


Public Class APNewInvoiceLogReport
    Inherits ReportBase
    ''' <summary>
    ''' Source of the Actions section; the shown code only reads its columns and cells and never
    ''' changes the grid.
    ''' </summary>
    Private _ActionsDG As DevExpress.XtraGrid.Views.Grid.GridView
    ''' <summary>
    ''' Source of the General Ledger Entries section, read the same way as _ActionsDG.
    ''' </summary>
    Private _TransactionsDG As DevExpress.XtraGrid.Views.Grid.GridView
#Region "Constructor"
    ''' <summary>
    ''' oActions and oGLTransactions arrive as Object and are cast with CType, so an argument of
    ''' another type throws InvalidCastException here; Nothing passes the cast and only fails inside
    ''' RunHTMLReport, which then returns False with the message in erMsg.
    ''' </summary>
    Public Sub New(ByVal sConnString As String,
                   ByVal sWSURL As String,
                   ByVal eConnType As AlmeVo.Enums.ConnectionTypes,
                   ByVal iUserID As Integer,
                   ByVal oActions As Object,
                   ByVal oGLTransactions As Object,
                   ByVal sReportTitle As String)
        ' The base class gets connection parameters built from the connection string, URL and
        ' connection type, plus a Usr whose only value set is the user id.
        MyBase.New(New CaliberData.ConnectionParameters(sConnString, sWSURL, eConnType, New SharedObjects.Usr With {.RefID = iUserID}), AlmeVo.Enums.ReportTypes.APNewInvoiceLogReport)
        _ActionsDG = CType(oActions, DevExpress.XtraGrid.Views.Grid.GridView)
        _TransactionsDG = CType(oGLTransactions, DevExpress.XtraGrid.Views.Grid.GridView)
        ' The same title is written both into the page's title element and as the first header row
        ' of the body.
        ReportTitle = sReportTitle
    End Sub
#End Region


#Region "Report Specific"

    Public Overrides ReadOnly Property ReportName() As String
        Get
            ' The name is fixed and does not follow the title passed to the constructor.
            Return "InvoiceLog"
        End Get
    End Property

#End Region

#Region "Html Report Overrides"
    ''' <summary>
    ''' Any exception raised while building the markup is caught by the inner handler, so the caller
    ''' gets False with the message in erMsg and mHTML keeps its previous value; the outer Catch
    ''' only logs and rethrows whatever escapes that handler.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        ' The stopwatch is stopped and logged in Finally, so the timing is recorded even when the
        ' method returns early with False.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim oHTML As StringBuilder
            Dim i As Integer
            Dim iHandle As Integer
            Dim gvcColumns As GridColumn
            Dim gvtColumns As GridColumn

            Try

                ' Every later piece is appended in document order, so the string is a complete
                ' page only after the closing body and html tags at the end.
                oHTML = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                oHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                oHTML.Append("<head><title>")
                oHTML.Append(ReportTitle)
                oHTML.Append("</title>")
                ' fPrint hides the elements with ids lPrint and lClose while window.print runs, so
                ' they do not appear on paper, and then shows them again; it relies on
                ' document.all to find them.
                oHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                oHTML.Append("function fPrint()")
                oHTML.Append("{")
                oHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                oHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
                oHTML.Append(" window.print();")
                oHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
                oHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
                oHTML.Append("}")
                oHTML.Append("</script> </head><body>")

                'style definitions...
                oHTML.Append("<style type=""text/css"">")
                ' These bodyStyle rules give header cells a groove bottom border and total cells a
                ' top border, and they mark every td with mso-number-format:\@ so that Excel, when
                ' it opens the HTML, keeps cell values as text instead of reformatting them.
                oHTML.Append("table.bodyStyle {")
                oHTML.Append(vbCrLf)
                oHTML.Append("background-color: white;")
                oHTML.Append(vbCrLf)
                oHTML.Append("cellpadding:0;cellspacing:0;")
                oHTML.Append("}")
                oHTML.Append(vbCrLf)
                oHTML.Append("table.bodyStyle th {")
                oHTML.Append(vbCrLf)
                oHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                oHTML.Append("cellpadding:0;cellspacing:0;")
                oHTML.Append("border-style:groove;")
                oHTML.Append(vbCrLf)
                oHTML.Append("border-bottom-width:2px;")
                oHTML.Append(vbCrLf)
                oHTML.Append("border-top-width:0px;")
                oHTML.Append(vbCrLf)
                oHTML.Append("border-right-width:0px;")
                oHTML.Append(vbCrLf)
                oHTML.Append("border-left-width:0px;}")
                oHTML.Append(vbCrLf)
                oHTML.Append("table.bodyStyle td.SubHeader {")
                oHTML.Append(vbCrLf)
                oHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                oHTML.Append("cellpadding:0;cellspacing:0;}")
                oHTML.Append(vbCrLf)
                oHTML.Append("table.bodyStyle td.header {")
                oHTML.Append(vbCrLf)
                oHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                oHTML.Append("}")
                oHTML.Append(vbCrLf)
                oHTML.Append("table.bodyStyle td {")
                oHTML.Append(vbCrLf)
                oHTML.Append("font-family:Arial;font-size:8pt;")
                oHTML.Append("mso-number-format:\@;")
                oHTML.Append(vbCrLf)
                oHTML.Append("}")
                oHTML.Append("table.bodyStyle td.total {")
                oHTML.Append(vbCrLf)
                oHTML.Append("font-family:Arial;font-size:8pt;")
                oHTML.Append("cellpadding:0;")
                oHTML.Append("border-style:groove;")
                oHTML.Append(vbCrLf)
                oHTML.Append("border-bottom-width:0px;")
                oHTML.Append(vbCrLf)
                oHTML.Append("border-top-width:1px;")
                oHTML.Append(vbCrLf)
                oHTML.Append("border-right-width:0px;")
                oHTML.Append(vbCrLf)
                oHTML.Append("border-left-width:0px;}")
                ' When printed, any thead is shown as a header group that repeats on each page.
                oHTML.Append("@media print {")
                oHTML.Append("thead {display: table-header-group;}")
                oHTML.Append("}")
                oHTML.Append(vbCrLf)
                oHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                oHTML.Append("</style>")


                oHTML.Append(vbCrLf)
                ' One outer table holds the title row, the date row and then each grid as a nested
                ' table in its own row; it is closed only after the ledger section.
                oHTML.Append("<table width = ""100%"" class=""bodyStyle"" border = ""0"">")
                oHTML.Append(vbCrLf)
                oHTML.Append("<tr><td class=""header"">")
                oHTML.Append(ReportTitle)
                oHTML.Append("</td></tr>")
                oHTML.Append("<tr><td class=""header"">")
                ' This is today's date in the current culture's short format, not a date taken
                ' from either grid.
                oHTML.Append(Date.Today.ToShortDateString)
                oHTML.Append("</td></tr>")


                '------------------------------------------------------------------------------------------
                'Add new row
                '------------------------------------------------------------------------------------------
                oHTML.Append("<tr><td>&nbsp;</td></tr>")
                ' The caption row spans 4 columns whatever number of columns the Actions grid
                ' actually shows.
                oHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                oHTML.Append("<tr><td class=""subHeader"" colspan=""4"" >Actions</td></tr>")
                oHTML.Append("<tr>")
                ' A column is emitted only when it is Visible and has a non-empty caption, and the
                ' row loop below repeats this exact test. For example, Date (DateTime), Amount
                ' (String), Posted (Boolean) and a hidden Notes column give headers Date left,
                ' Amount right and Posted centered, with Notes omitted.
                For Each gvcColumns In _ActionsDG.Columns
                    If gvcColumns.Visible AndAlso Not gvcColumns.Caption = "" Then
                        If gvcColumns.ColumnType Is GetType(System.String) Then
                            ' Only String-typed columns are checked for the caption "amount",
                            ' after trimming and lower-casing; a Decimal column captioned Amount
                            ' falls to the final Else and is left-aligned.
                            If gvcColumns.Caption.Trim.ToLower = "amount" Then
                                oHTML.Append("<th align=""right"">")
                                oHTML.Append(gvcColumns.Caption)
                                oHTML.Append("</th>")
                            ElseIf gvcColumns.Caption = "ü" Then
                                oHTML.Append("<th align=""right"">&nbsp;&nbsp;&nbsp;</th>")
                            Else
                                oHTML.Append("<th align=""left"">")
                                oHTML.Append(gvcColumns.Caption)
                                oHTML.Append("</th>")
                            End If
                        ElseIf gvcColumns.ColumnType Is GetType(System.Boolean) Then
                            oHTML.Append("<th align=""center"">")
                            oHTML.Append(gvcColumns.Caption)
                            oHTML.Append("</th>")
                        Else
                            oHTML.Append("<th align=""left"">")
                            oHTML.Append(gvcColumns.Caption)
                            oHTML.Append("</th>")
                        End If
                    End If
                Next
                oHTML.Append("</tr>")
                iHandle = 0
                ' i runs over visible positions 0 to RowCount-1, and GetVisibleRowHandle maps each
                ' position to a row handle, so rows come out in the grid's current on-screen
                ' order; a RowCount of 0 leaves a table with only the header row.
                For i = 0 To _ActionsDG.RowCount - 1
                    oHTML.Append("<tr>")
                    iHandle = _ActionsDG.GetVisibleRowHandle(i)
                    For Each gvcColumns In _ActionsDG.Columns
                        If gvcColumns.Visible AndAlso Not gvcColumns.Caption = "" Then
                            If gvcColumns.ColumnType Is GetType(System.String) Then
                                If gvcColumns.Caption.Trim.ToLower = "amount" Then
                                    oHTML.Append("<td align=""right"">")
                                    ' The grid's formatted display text is HTML-encoded, so
                                    ' characters such as < or & in the data cannot break the
                                    ' markup.
                                    oHTML.Append(WebUtility.HtmlEncode(_ActionsDG.GetRowCellDisplayText(iHandle, gvcColumns)))
                                    oHTML.Append("</td>")
                                ElseIf gvcColumns.Caption = "ü" Then
                                    ' Cells of the "ü" column are always blank padding, whatever
                                    ' value the row holds.
                                    oHTML.Append("<td align=""right"">&nbsp;&nbsp;&nbsp;</td>")
                                Else
                                    oHTML.Append("<td align=""left"">")
                                    oHTML.Append(WebUtility.HtmlEncode(_ActionsDG.GetRowCellDisplayText(iHandle, gvcColumns)))
                                    oHTML.Append("</td>")
                                End If
                            ElseIf gvcColumns.ColumnType Is GetType(System.Boolean) Then

                                ' Boolean cells use the raw cell value rather than its display
                                ' text, passed through bNull with 0 and True; a true result prints
                                ' X, otherwise a non-breaking space keeps the cell from
                                ' collapsing.
                                If bNull(_ActionsDG.GetRowCellValue(iHandle, gvcColumns), 0, True) Then
                                    oHTML.Append("<td align=""center"">X</td>")
                                Else
                                    oHTML.Append("<td align=""center"">&nbsp;</td>")
                                End If


                            Else
                                ' Columns of any other type use the encoded display text, so
                                ' number and date formats match what the grid shows.
                                oHTML.Append("<td align=""left"">")
                                oHTML.Append(WebUtility.HtmlEncode(_ActionsDG.GetRowCellDisplayText(iHandle, gvcColumns)))
                                oHTML.Append("</td>")
                            End If
                        End If
                    Next
                    oHTML.Append("</tr>")


                Next
                'add blank row for spacing
                oHTML.Append("<tr>")
                oHTML.Append("</tr>")
                oHTML.Append("</td></tr></table>")
                '------------------------------------------------------------------------------------------
                'Add Transactions
                '------------------------------------------------------------------------------------------
                oHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                ' These two empty rows put vertical space between the Actions section and the
                ' ledger section.
                oHTML.Append("<tr><td>&nbsp;</td></tr>")
                oHTML.Append("<tr><td>&nbsp;</td></tr>")
                ' The caption row spans 6 columns regardless of how many ledger columns are
                ' visible.
                oHTML.Append("<tr><td class=""subHeader"" colspan=""6"" >General Ledger Entries</td></tr>")
                oHTML.Append("<tr>")
                ' This header loop follows the same column test and alignment rules as the Actions
                ' loops, so any change to those rules has to be made in all four loops to keep
                ' headers and cells aligned.
                For Each gvtColumns In _TransactionsDG.Columns
                    If gvtColumns.Visible AndAlso Not gvtColumns.Caption = "" Then
                        If gvtColumns.ColumnType Is GetType(System.String) Then
                            If gvtColumns.Caption.Trim.ToLower = "amount" Then
                                oHTML.Append("<th align=""right"">")
                                oHTML.Append(gvtColumns.Caption)
                                oHTML.Append("</th>")
                            ElseIf gvtColumns.Caption = "ü" Then
                                oHTML.Append("<th align=""right"">&nbsp;&nbsp;&nbsp;</th>")
                            Else
                                oHTML.Append("<th align=""left"">")
                                oHTML.Append(gvtColumns.Caption)
                                oHTML.Append("</th>")
                            End If
                        ElseIf gvtColumns.ColumnType Is GetType(System.Boolean) Then
                            oHTML.Append("<th align=""center"">")
                            oHTML.Append(gvtColumns.Caption)
                            oHTML.Append("</th>")
                        Else
                            oHTML.Append("<th align=""left"">")
                            oHTML.Append(gvtColumns.Caption)
                            oHTML.Append("</th>")
                        End If
                    End If
                Next
                oHTML.Append("</tr>")
                iHandle = 0
                ' Ledger rows are taken in visible order, just as the Actions rows are.
                For i = 0 To _TransactionsDG.RowCount - 1
                    oHTML.Append("<tr>")
                    iHandle = _TransactionsDG.GetVisibleRowHandle(i)
                    For Each gvtColumns In _TransactionsDG.Columns
                        If gvtColumns.Visible AndAlso Not gvtColumns.Caption = "" Then
                            If gvtColumns.ColumnType Is GetType(System.String) Then
                                If gvtColumns.Caption.Trim.ToLower = "amount" Then
                                    oHTML.Append("<td align=""right"">")
                                    oHTML.Append(WebUtility.HtmlEncode(_TransactionsDG.GetRowCellDisplayText(iHandle, gvtColumns)))
                                    oHTML.Append("</td>")
                                ElseIf gvtColumns.Caption = "ü" Then
                                    oHTML.Append("<td align=""right"">&nbsp;&nbsp;&nbsp;</td>")
                                Else
                                    oHTML.Append("<td align=""left"">")
                                    oHTML.Append(WebUtility.HtmlEncode(_TransactionsDG.GetRowCellDisplayText(iHandle, gvtColumns)))
                                    oHTML.Append("</td>")
                                End If
                            ElseIf gvtColumns.ColumnType Is GetType(System.Boolean) Then

                                ' The same bNull test as in the Actions section decides between X
                                ' and a blank cell.
                                If bNull(_TransactionsDG.GetRowCellValue(iHandle, gvtColumns), 0, True) Then
                                    oHTML.Append("<td align=""center"">X</td>")
                                Else
                                    oHTML.Append("<td align=""center"">&nbsp;</td>")
                                End If


                            Else
                                oHTML.Append("<td align=""left"">")
                                oHTML.Append(WebUtility.HtmlEncode(_TransactionsDG.GetRowCellDisplayText(iHandle, gvtColumns)))
                                oHTML.Append("</td>")
                            End If
                        End If
                    Next
                    oHTML.Append("</tr>")
                Next
                'add blank row for spacing
                oHTML.Append("<tr>")
                oHTML.Append("</tr>")
                oHTML.Append("</td></tr></table>")
                ' This closes the outer table opened before the title row.
                oHTML.Append("</table>")

                'Ok close everything
                oHTML.Append(vbCrLf)
                oHTML.Append("</body></html>")
                ' mHTML is assigned only after the whole page is built, so a failure partway
                ' through never leaves a half-built page in it.
                mHTML = oHTML.ToString
            Catch ex As Exception
                ' Only the message is passed back; the caller gets False and can show the text.
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            ' The fault is logged first and then rethrown with Throw, which keeps the original
            ' stack trace.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
#End Region

#Region "PDF ReportOverrides"
    ''' <summary>
    ''' No separate output is produced here: the HTML page built by RunHTMLReport is the result, and
    ''' because the calls are nested, one call logs two timing entries.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Return Me.RunHTMLReport(erMsg)
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
#End Region

End Class
