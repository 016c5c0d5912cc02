' Builds an HTML transaction-history statement from a DevExpress grid and its bound DataTable, and
' stores the markup in the inherited mHTML. The constructor only captures inputs: the grid,
' opening balance and date, mailing and property address lines, account, client name and note.
' RunReport delegates to RunHTMLReport, which writes these blocks in order: a title block, a
' two-sided address block, a header row from the visible grid columns, an optional
' beginning-balance row, one row per non-hidden grid row, and an optional note. Both entry points
' log entry, faults and elapsed time, so a call through RunReport produces two timing entries.
Option Explicit On
Option Infer Off

Imports CommonClasses.ReportBase
Imports CaliberData
Imports CommonObjects
Imports AlmeVo
Imports System.Net.Mail
Imports System.Text
Imports System.Reflection
Imports DevExpress
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns

Public Class TransactionHistoryReport
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Source of both layout and data. RunHTMLReport takes the column count from its DataSource,
    ''' which must be a DataTable, and takes columns and rows from its MainView, which must be a
    ''' GridView. Any other type fails a cast and comes back as erMsg.
    ''' </summary>
    Private mdg As DevExpress.XtraGrid.GridControl
    ''' <summary>
    ''' Zero means no beginning-balance row is written at all, even when mBeginDate is set.
    ''' </summary>
    Private mBeginBal As Decimal = 0
    Private mBeginDate As DateTime
    Private mUnitUnitNumber As String = ""
    Private mUnitAddress1 As String = ""
    Private mUnitAddress2 As String = ""
    ''' <summary>
    ''' Receives the UnitCSZ argument and is printed in the right-hand cell, opposite mMailingCSZ.
    ''' </summary>
    Private mUnitCSV As String = ""
    Private mMailingUnitNumber As String = ""
    Private mMailingAddress1 As String = ""
    Private mMailingAddress2 As String = ""
    Private mMailingCSZ As String = ""
    ''' <summary>
    ''' Empty means the NOTE section is left out of the page.
    ''' </summary>
    Private mNote As String = ""
    Private mTransAccount As String = ""
    Private mDisplayName As String = ""

    ''' <summary>
    ''' Nothing is assigned here. RunHTMLReport builds the page only while this is Nothing.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing

    ''' <summary>
    ''' Only stores the arguments. ClientName and ReportTitle go to the base class because the HTML
    ''' builder reads them back from there, and the optional Note defaults to empty, which
    ''' suppresses the note section.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal dg As DevExpress.XtraGrid.GridControl, ByVal beginBalance As Decimal, ByVal StartDate As DateTime, ByVal ReportName As String,
                    ByVal UnitUnitNumber As String, ByVal sDisplayName As String, ByVal UnitAddress1 As String, ByVal UnitAddress2 As String,
                    ByVal MailingAddressLine1 As String, ByVal MailingAddressLine2 As String, ByVal MailingUnitNumber As String, ByVal MailingCSZ As String,
                    ByVal UnitCSZ As String, ByVal TransactionAccount As String, ByVal sClientName As String, Optional ByVal Note As String = "")

        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.TransactionHistory)
        mdg = dg
        mBeginBal = beginBalance
        mBeginDate = StartDate
        mMailingAddress1 = MailingAddressLine1
        mMailingAddress2 = MailingAddressLine2
        mMailingUnitNumber = MailingUnitNumber
        mMailingCSZ = MailingCSZ
        MyBase.ClientName = sClientName
        MyBase.ReportTitle = ReportName
        mUnitUnitNumber = UnitUnitNumber
        mDisplayName = sDisplayName
        mUnitAddress1 = UnitAddress1
        mUnitAddress2 = UnitAddress2
        mUnitCSV = UnitCSZ

        mTransAccount = TransactionAccount
        mNote = Note
    End Sub

    ''' <summary>
    ''' Fixed identifier for this report type; the ReportName argument of the constructor becomes
    ''' ReportTitle instead.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "TransactionHistoryReport"
        End Get
    End Property

    ''' <summary>
    ''' HTML-encodes the value so that titles, names, addresses and cell text render as literal text
    ''' rather than being parsed as markup. Currency strings and the beginning date are appended
    ''' without it.
    ''' </summary>
    Private Shared Function HtmlText(ByVal value As String) As String
        Return System.Net.WebUtility.HtmlEncode(value)
    End Function

    ''' <summary>
    ''' Builds the whole page into a StringBuilder and assigns it to mHTML only at the end. A build
    ''' failure therefore leaves mHTML untouched, returns False and puts the exception message in
    ''' erMsg.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim SW As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew
        Try
            If mURD Is Nothing Then
                Try
                    Dim sb As StringBuilder = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>" & HtmlText(MyBase.ReportTitle) & "</title>")
                    ' fPrint hides the elements with ids lPrint and lClose while the browser
                    ' prints, then shows them again, so those controls stay off the printout.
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
                    sb.Append("border-left-width:0px;}")
                    sb.Append(vbCrLf)
                    sb.Append("table.bodyStyle td.header {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("table.bodyStyle td.headerL {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:left;")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("table.bodyStyle td.headerR {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:right;")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("table.bodyStyle td {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt;")

                    ' Excel reads this property when the HTML is opened there, and it keeps cell
                    ' contents as text instead of converting them to numbers or dates.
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
                    sb.Append("border-left-width:0px;}")
                    sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    sb.Append("</style>")
                    sb.Append(vbCrLf)
                    ' An outer one-column table wraps the inner statement table, so the note can
                    ' follow the statement in its own outer row.
                    sb.Append("<table width = ""100%"" class=""bodyStyle"" border = ""0"">")
                    sb.Append(vbCrLf)
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""6"" border=""0"">")


                    Dim lastCellWidth As Integer = 0
                    Dim rowcount As Integer
                    Dim pairs As Integer = 0
                    Dim moreThanTen As Boolean
                    Dim halfOfCells As Integer
                    Dim restOfCellsCount As Integer = 0


                    rowcount = 0
                    ' Column count n drives all spans. rowcount becomes n-1, and the two address
                    ' sides split it: for n=7, pairs=3, restOfCellsCount=2 and
                    ' halfOfCells=7-2-1=4, so 4+2 equals rowcount 6. For n=6 the spans are 3+2=5.
                    rowcount = CType(mdg.DataSource, DataTable).Columns.Count
                    pairs = CInt(Math.Floor(rowcount / 2))
                    moreThanTen = CBool(IIf(rowcount Mod 2 = 0, False, True))
                    halfOfCells = 0
                    restOfCellsCount = pairs - 1
                    halfOfCells = rowcount - restOfCellsCount - 1
                    rowcount = rowcount - 1

                    ' Title, client and account rows span rowcount (n-1) columns, the same width
                    ' as the address rows below.
                    sb.Append("<tr><td class=""header"" colspan=""" & rowcount & """>" & HtmlText(MyBase.ReportTitle) & "</td></tr>")
                    If MyBase.ClientName <> "" Then
                        sb.Append("<tr><td class=""header"" colspan=""" & rowcount & """>" & HtmlText(MyBase.ClientName) & "</td></tr>")
                    End If
                    If mTransAccount <> "" Then
                        sb.Append("<tr><td class=""header"" colspan=""" & rowcount & """>Account#: " & HtmlText(mTransAccount) & "</td></tr>")
                    End If

                    ' Left side (halfOfCells wide) carries the display name and mailing address;
                    ' right side (restOfCellsCount wide) carries the property address under its
                    ' heading.
                    sb.Append("<tr><td class=""headerL"" align=""left"" colspan=""" & halfOfCells.ToString() & """>" & HtmlText(mDisplayName) & "</td>")
                    sb.Append("<td class=""headerL"" align=""left"" colspan=""" & restOfCellsCount.ToString() & """><u>Property Address</u></td></tr>")

                    ' A unit number, when present, is appended after the street line as " #" plus
                    ' the number. For example, "12 Main St" with unit "4B" prints as "12 Main St
                    ' #4B".
                    sb.Append("<tr><td class=""headerL"" align=""left"" colspan=""" & halfOfCells.ToString() & """>" & HtmlText(mMailingAddress1) & IIf(mMailingUnitNumber <> "", " #" & HtmlText(mMailingUnitNumber), "") & "</td>")
                    sb.Append("<td class=""headerL"" align=""right"" colspan=""" & restOfCellsCount.ToString() & """>" & HtmlText(mUnitAddress1) & IIf(mUnitUnitNumber <> "", " #" & HtmlText(mUnitUnitNumber), "") & "</td></tr>")
                    ' The second address line is written if either side has one; the other side
                    ' then gets an empty cell so both columns stay aligned.
                    If mMailingAddress2 <> "" Or mUnitAddress2 <> "" Then
                        sb.Append("<tr><td class=""headerL"" align=""left"" colspan=""" & halfOfCells.ToString() & """>" & HtmlText(mMailingAddress2) & "</td>")
                        sb.Append("<td class=""headerL"" align=""right"" colspan=""" & restOfCellsCount.ToString() & """>" & HtmlText(mUnitAddress2) & "</td></tr>")
                    End If
                    sb.Append("<tr><td class=""headerL"" align=""left"" colspan=""" & halfOfCells.ToString() & """>" & HtmlText(mMailingCSZ) & "</td>")
                    sb.Append("<td class=""headerL"" align=""right"" colspan=""" & restOfCellsCount.ToString() & """>" & HtmlText(mUnitCSV) & "</td></tr>")


                    ' Spacer row between the address block and the column headers.
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    sb.Append("<tr>")

                    ' Walks view columns 0 to n-2 by index, matching the n-1 span used above; only
                    ' visible columns produce a header cell.
                    For j As Integer = 0 To rowcount - 1
                        Dim col1 As DevExpress.XtraGrid.Columns.GridColumn = CType(mdg.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(j)

                        If col1.Visible = True Then

                            ' Explicit cell alignment wins. Default alignment falls to Case Else,
                            ' where the amount and balance columns (matched by control name) are
                            ' right-aligned and all others left-aligned.
                            Select Case col1.AppearanceCell.TextOptions.HAlignment
                                Case Utils.HorzAlignment.Center
                                    sb.Append("<th align=""center"">")
                                Case Utils.HorzAlignment.Near
                                    sb.Append("<th align=""left"">")
                                Case Utils.HorzAlignment.Far
                                    sb.Append("<th align=""right"">")
                                Case Else
                                    If col1.Name = "colAmount" Or col1.Name = "colOpenAmount" Or col1.Name = "colBalance" Then
                                        sb.Append("<th align=""right"">")
                                    Else
                                        sb.Append("<th align=""left"">")
                                    End If
                            End Select
                            ' The header shows the column's FieldName, not its caption, so
                            ' renaming a data field changes the printed heading.
                            sb.Append(HtmlText(col1.FieldName))
                            sb.Append("</th>")
                        End If
                    Next
                    sb.Append("</tr>")
                    Dim vw As GridView = CType(mdg.MainView, GridView)
                    ' The beginning-balance row has the same visible-column layout as the data
                    ' rows. Only the cells whose FieldName is Balance, Description or Posting Date
                    ' get content; the rest stay empty.
                    If mBeginBal <> 0 Then
                        sb.Append("<tr>")
                        For j As Integer = 0 To rowcount - 1
                            Dim col1 As DevExpress.XtraGrid.Columns.GridColumn = CType(mdg.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(j)
                            If col1.Visible = True Then
                                ' The balance cell is always right-aligned, matched by the control
                                ' name, whatever the column's own alignment setting.
                                If col1.Name = "colBalance" Then
                                    sb.Append("<td align=""right"">")
                                Else
                                    Select Case col1.AppearanceCell.TextOptions.HAlignment
                                        Case Utils.HorzAlignment.Center
                                            sb.Append("<td align=""center"">")
                                        Case Utils.HorzAlignment.Near
                                            sb.Append("<td align=""left"">")
                                        Case Utils.HorzAlignment.Far
                                            sb.Append("<td align=""right"">")
                                        Case Else
                                            sb.Append("<td align=""left"">")
                                    End Select
                                End If

                                If col1.FieldName = "Balance" Then
                                    ' The balance is formatted with FormatCurrency using default
                                    ' digits (-1), so the currency symbol and separators follow
                                    ' the current culture.
                                    sb.Append(FormatCurrency(xNullFunctions.decNull(mBeginBal, 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sb.Append("</td>")
                                ElseIf col1.FieldName = "Description" Then
                                    sb.Append("Beginning Balance</td>")
                                ElseIf col1.FieldName = "Posting Date" Then
                                    sb.Append(mBeginDate.ToShortDateString())
                                    sb.Append("</td>")
                                Else
                                    sb.Append("</td>")
                                End If
                            End If
                        Next
                        sb.Append("</tr>")
                    End If
                    ' Rows come from the view in its current order and filter, not from the
                    ' DataTable directly, so on-screen sorting and filtering carry into the
                    ' report.
                    For r As Integer = 0 To CType(mdg.MainView, GridView).RowCount - 1
                        ' The cast requires each grid row to be a DataRowView, which holds while
                        ' the DataSource is a DataTable.
                        Dim dRowView As DataRowView = CType(vw.GetRow(r), DataRowView)
                        ' Rows whose Hidden field is true are skipped. A null Hidden value is read
                        ' as 0 (false), so such rows are printed.
                        If Not xNullFunctions.bNull(dRowView("Hidden"), 0, True) Then
                            sb.Append("<tr>")
                            ' Cell values are read by position as dRowView(i), so this relies on
                            ' view column i matching DataTable column i. Reordering view columns
                            ' would put values under the wrong headers.
                            For i As Integer = 0 To rowcount - 1
                                Dim col As DevExpress.XtraGrid.Columns.GridColumn = vw.Columns(i)
                                If col.Visible = True Then
                                    Select Case col.AppearanceCell.TextOptions.HAlignment
                                        Case Utils.HorzAlignment.Center
                                            sb.Append("<td align=""center"">")
                                        Case Utils.HorzAlignment.Near
                                            sb.Append("<td align=""left"">")
                                        Case Utils.HorzAlignment.Far
                                            sb.Append("<td align=""right"">")
                                        Case Else
                                            If col.Name = "colAmount" Or col.Name = "colOpenAmount" Or col.Name = "colBalance" Then
                                                sb.Append("<td align=""right"">")
                                            Else
                                                sb.Append("<td align=""left"">")
                                            End If
                                    End Select
                                    Try
                                        ' Only columns whose display format is exactly "c2" are
                                        ' printed as currency. A null value becomes 0, so it
                                        ' prints as a zero amount rather than a blank.
                                        If col.DisplayFormat.FormatString = "c2" Then
                                            sb.Append(FormatCurrency(xNullFunctions.decNull(dRowView(i), 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                            sb.Append("</td>")
                                        Else
                                            ' Any other value is converted to text, with a null
                                            ' becoming the default the helper is given, and then
                                            ' HTML-encoded.
                                            sb.Append(HtmlText(xNullFunctions.sNull(dRowView(i), 0, True).ToString()))
                                            sb.Append("</td>")
                                        End If
                                    Catch ex As Exception
                                        sb.Append("</td>")
                                    End Try
                                End If
                            Next
                            sb.Append("</tr>")
                        End If
                    Next
                    sb.Append("</table></td></tr>")
                    sb.Append(vbCrLf)
                    ' The note goes in a new row of the outer table, after the inner statement
                    ' table is closed.
                    If mNote <> "" Then
                        sb.Append("<tr><td style=""text-align:justify;"">")
                        sb.Append("<br /><br />NOTE:<br />" & HtmlText(mNote) & "</td></tr>")
                    End If
                    sb.Append("</table>")
                    sb.Append(vbCrLf)
                    sb.Append("</body></html>")
                    ' Assigned only after the full page has been built, so a caller sees either
                    ' the complete document or the previous value.
                    mHTML = sb.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
                Return True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs on every exit path, so the elapsed time is logged even when the method returns
            ' False or throws.
            SW.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), SW.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Plain delegation to RunHTMLReport with its own timing and fault logging; the result and
    ''' erMsg pass through unchanged.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim SW As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew
        Try
            Return RunHTMLReport(erMsg)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            SW.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), SW.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
End Class
