' Builds a printable HTML batch report from the main grid, and handles the form's load and close
' events. The report walks the grid's data source in order, opening a new table and page whenever
' the client changes, and writes subtotal rows for each section. Loading either strips out the
' toolbox split panels and moves the grid into pnlMain, or sets the hierarchy panel to a 90-day
' date range. Loading also hooks doc's PrintPage handler. Each method brackets its body with
' MethodTimeLogger Enter, Fault and Log calls and times itself with a Stopwatch.
Imports System.Drawing.Printing
Imports System.Text
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Partial Public Class frmBatchViewer
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns the report as one HTML string; on failure it returns an empty string and puts the
    ''' exception message in eMsg, so callers must check for both. Column headers and row cells come
    ''' from gvMain.VisibleColumns, while row values come from the BatchDetail items in
    ''' gcMain.DataSource.
    ''' </summary>
    Private Function BuildSupportingTextFromGridView(ByRef eMsg As String) As String
        ' MakeByRefType is needed because eMsg is ByRef; a plain String type would not match the
        ' signature and GetMethod would find nothing. The value passed to Enter is eMsg as it was
        ' on entry.
        LoggingService.MethodTimeLogger.Enter(GetType(frmBatchViewer).GetMethod("BuildSupportingTextFromGridView", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType}, Nothing), "Accounting.Batch Viewer", New Object() {eMsg}, False)

        Dim sw = Stopwatch.StartNew
        Try
            Try


                Dim s As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                Dim totalB As Decimal
                Dim totalR As Decimal
                ' The totals rows use numCol - 1 = 6 label cells plus one amount cell. They only
                ' line up under the Amount header when the visible columns produce seven cells
                ' with Amount last.
                Dim numCol As Integer = 7

                s.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                s.Append("<head><title>")
                s.Append("Batch Report")
                s.Append("</title>")
                ' Style rules are built into the document's head so the HTML renders the same
                ' wherever it is shown, without external files.
                s.Append("<style type=""text/css"">")
                s.Append("" & vbCrLf)
                s.Append("table.headerStyle {")
                s.Append("" & vbCrLf)
                s.Append("background-color: white;")
                s.Append("" & vbCrLf)
                s.Append("}")
                s.Append("" & vbCrLf)
                s.Append("table.headerStyle th {")
                s.Append("" & vbCrLf)
                s.Append("font-family: Arial;font-size:10pt; font-weight:bold;text-align:center;")
                s.Append("}")
                s.Append("" & vbCrLf)
                s.Append("table.headerStyle td {")
                s.Append("" & vbCrLf)
                s.Append("font-family: Arial;font-size:9pt; font-weight:bold;text-align:center;")
                s.Append("}")
                s.Append("" & vbCrLf)
                s.Append("table.bodyStyle {")
                s.Append("" & vbCrLf)
                s.Append("background-color white;")
                s.Append("" & vbCrLf)
                s.Append("}")
                s.Append("" & vbCrLf)
                s.Append("table.bodyStyle th {")
                s.Append("" & vbCrLf)
                s.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                s.Append("}")
                s.Append("" & vbCrLf)
                s.Append("table.bodyStyle td {")
                s.Append("" & vbCrLf)
                s.Append("font-family: Arial;font-size:8pt;")
                s.Append("}")
                s.Append("" & vbCrLf)
                s.Append("table.bodyStyle td.header {")
                s.Append("" & vbCrLf)
                s.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                s.Append("}")
                s.Append("" & vbCrLf)
                s.Append("table.bodyStyle tf {")
                s.Append("" & vbCrLf)
                s.Append("font-family: Arial;font-size:8pt; font-color:red;")
                s.Append("}")
                s.Append("" & vbCrLf)
                ' Showing thead as a table-header-group when printing makes a long client table
                ' repeat its column headers on every printed page.
                s.Append("@media print {")
                s.Append("thead {display: table-header-group;}")
                s.Append("}")
                s.Append("" & vbCrLf)
                s.Append("p {font-size: 10pt;} p.big {font-size:11pt; font-style:bold}")
                s.Append("" & vbCrLf)
                ' The break paragraph placed between client sections uses this rule to start each
                ' client on a new printed page.
                s.Append("p.break { page-break-after: always; }")
                s.Append("" & vbCrLf)
                s.Append("</style>")
                s.Append("" & vbCrLf)

                s.Append("<table width=""100%"" class=""bodyStyle"" border=""0"">")
                s.Append("<thead>")
                ' The first section's title row is followed by two line breaks; later sections at
                ' the repeated header omit them.
                s.Append("<tr><td colspan=""" & numCol & """ class=""header"">" & lblText.Text & "<br/><br/></td></tr>")
                s.Append("<tr>")
                ' Column headers are matched on lowercased captions, so "Amount" and "AMOUNT" are
                ' treated alike. Columns with an empty caption or the "selection" caption are left
                ' out, and the Amount header is right-aligned to sit over the currency values.
                For Each c As DevExpress.XtraGrid.Columns.GridColumn In gvMain.VisibleColumns
                    If c.Caption <> "" And c.Caption.ToLower <> "selection" Then
                        If c.Caption.ToLower = "amount" Then
                            s.Append("<th align=""right"">")
                            s.Append(c.Caption)
                            s.Append("</th>")
                        Else
                            s.Append("<th>")
                            s.Append(c.Caption)
                            s.Append("</th>")
                        End If
                    End If
                Next
                s.Append("</tr>")
                s.Append("</thead>")

                ' curClient is the client of the open section, and cClient is the client of the
                ' current row.
                Dim curClient As Integer = -1, cClient As Integer
                ' Each item must be a BatchDetail; a failed cast, or a DataSource of Nothing,
                ' throws and ends up in the inner Catch as an eMsg. An empty source produces a
                ' single table holding only a zero Total row.
                For Each bd As BatchDetail In gcMain.DataSource
                    cClient = 0
                    ' A Tag that is neither an ARTransaction nor an AP Payment leaves cClient at
                    ' 0, so such rows group together as client 0.
                    If TypeOf bd.Tag Is Common_Objects.ARTransaction Then
                        cClient = CType(bd.Tag, Common_Objects.ARTransaction).ClientID
                    ElseIf TypeOf bd.Tag Is APClasses.Payment Then
                        cClient = CType(bd.Tag, APClasses.Payment).ClientID
                    End If
                    ' Subtotals follow runs of consecutive rows, so the order of the data source
                    ' decides the grouping. A client whose rows appear in two separate runs gets
                    ' two sections. curClient = -1 means no section is open yet, so the first row
                    ' only records its client.
                    If curClient <> -1 And curClient <> cClient Then
                        'show total
                        s.Append("<tr>")
                        ' Example: client 5 has rows of 100 and a reversed 50, and client 8 has a
                        ' row of 20. When the client-8 row arrives, this writes Total 150, then
                        ' Total Reversed -50 and Net Amount 100, and starts a new table for client
                        ' 8.
                        s.Append("<td align=""right"" colspan=""" & (numCol - 1) & """><b>Total&nbsp;&nbsp;</b></td>")
                        s.Append("<td colspan=""1"" align=""right""><b>")
                        s.Append(Functions.FormatCurrency(totalB))
                        s.Append("</b></td>")
                        s.Append("</tr>")
                        ' The reversed and net lines appear only when the section had a reversed
                        ' amount.
                        If totalR <> 0 Then
                            s.Append("<tr>")
                            s.Append("<td align=""right"" colspan=""" & (numCol - 1) & """><b>Total Reversed:&nbsp;&nbsp;</b></td>")
                            s.Append("<td colspan=""1"" align=""right""><b>")
                            ' Reversed amounts are shown negated, because they were already
                            ' counted in totalB.
                            s.Append(Functions.FormatCurrency(totalR * -1))
                            s.Append("</b></td>")
                            s.Append("</tr>")
                            s.Append("<tr>")
                            s.Append("<td align=""right"" colspan=""" & (numCol - 1) & """><b>Net Amount:&nbsp;&nbsp;</b></td>")
                            s.Append("<td colspan=""1"" align=""right""><b>")
                            ' Net is the full total minus the reversed part, so reversed rows add
                            ' nothing to it.
                            s.Append(Functions.FormatCurrency(totalB - totalR))
                            s.Append("</b></td>")
                            s.Append("</tr>")
                        End If
                        s.Append("</table>")
                        s.Append("" & vbCrLf)
                        ' The totals are reset after they are written and before the next client's
                        ' rows add to them, so each section's figures cover only its own rows.
                        totalB = 0
                        totalR = 0
                        s.Append("<p class=""break"">&nbsp;</p>")
                        s.Append("" & vbCrLf)
                        s.Append("<table width=""100%"" class=""bodyStyle"" border=""0"">")
                        s.Append("<thead>")
                        ' The new section repeats the title and column headers so each printed
                        ' page stands on its own.
                        s.Append("<tr><td colspan=""" & numCol & """ class=""header"">" & lblText.Text & "</td></tr>")
                        s.Append("<tr>")
                        For Each c As DevExpress.XtraGrid.Columns.GridColumn In gvMain.VisibleColumns
                            If c.Caption <> "" And c.Caption.ToLower <> "selection" Then
                                If c.Caption.ToLower = "amount" Then
                                    s.Append("<th align=""right"">")
                                    s.Append(c.Caption)
                                    s.Append("</th>")
                                Else
                                    s.Append("<th>")
                                    s.Append(c.Caption)
                                    s.Append("</th>")
                                End If
                            End If
                        Next
                        s.Append("</tr>")
                        s.Append("</thead>")
                        ' curClient is updated only after the previous section has been closed,
                        ' because the close uses the old client's totals.
                        curClient = cClient
                    ElseIf curClient = -1 Then
                        curClient = cClient
                    End If
                    s.Append("<tr>")
                    For Each c As DevExpress.XtraGrid.Columns.GridColumn In gvMain.VisibleColumns
                        ' Totals build up only while writing an Amount cell. If no visible column
                        ' is captioned Amount, every subtotal stays 0.
                        If c.Caption.ToLower = "amount" Then
                            s.Append("<td align=""right"">")
                            s.Append(Functions.FormatCurrency(bd.Amount))
                            s.Append("</td>")
                            totalB = totalB + bd.Amount
                            If bd.Reversed Then
                                totalR = totalR + bd.Amount
                            End If
                        ElseIf c.Caption.ToLower = "description" And bd.Reversed Then
                            s.Append("<td>[REVERSED] ")
                            s.Append(bd.Description)
                            s.Append("</td>")
                        ElseIf c.Caption <> "" And c.Caption.ToLower <> "selection" Then
                            Dim sVal As String = ""
                            ' Cells are filled by the column's FieldName rather than its caption.
                            ' A visible column whose field is not listed here still gets a cell,
                            ' but an empty one, which keeps the row aligned with the headers.
                            Select Case c.FieldName.ToLower
                                Case "description"
                                    sVal = bd.Description
                                Case "accountnumber"
                                    sVal = bd.AccountNumber
                                Case "clientname"
                                    sVal = bd.ClientName
                                Case "displayname"
                                    sVal = bd.DisplayName
                                Case "postingdate"
                                    ' CStr formats the posting date using the current culture's
                                    ' settings.
                                    sVal = CStr(bd.PostingDate)
                                Case "refnumber"
                                    sVal = bd.RefNumber
                            End Select
                            s.Append("<td>")
                            s.Append(sVal)
                            s.Append("</td>")
                        End If
                    Next
                    s.Append("</tr>")
                Next
                'last total
                s.Append("<tr>")
                s.Append("<td align=""right"" colspan=""" & (numCol - 1) & """><b>Total&nbsp;&nbsp;</b></td>")
                s.Append("<td colspan=""1"" align=""right""><b>" & Functions.FormatCurrency(totalB) & "</b></td>")
                s.Append("</tr>")
                If totalR <> 0 Then
                    s.Append("<tr>")
                    s.Append("<td align=""right"" colspan=""" & (numCol - 1) & """><b>Total Reversed:&nbsp;&nbsp;</b></td>")
                    s.Append("<td colspan=""1"" align=""right""><b>")
                    s.Append(Functions.FormatCurrency(totalR * -1))
                    s.Append("</b></td>")
                    s.Append("</tr>")
                    s.Append("<tr>")
                    s.Append("<td align=""right"" colspan=""" & (numCol - 1) & """><b>Net Amount:&nbsp;&nbsp;</b></td>")
                    s.Append("<td colspan=""1"" align=""right""><b>")
                    s.Append(Functions.FormatCurrency(totalB - totalR))
                    s.Append("</b></td>")
                    s.Append("</tr>")
                End If
                s.Append("</table>")
                s.Append("" & vbCrLf)
                s.Append("</body></html>")
                Return s.ToString
            Catch ex As Exception
                eMsg = ex.Message
                Return ""
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBatchViewer).GetMethod("BuildSupportingTextFromGridView", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBatchViewer).GetMethod("BuildSupportingTextFromGridView", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType}, Nothing), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Closes mSRV when the form closes, if it was ever created. An exception from Close is logged
    ''' and rethrown out of the event handler.
    ''' </summary>
    Private Sub frmBatchViewer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        LoggingService.MethodTimeLogger.Enter(GetType(frmBatchViewer).GetMethod("frmBatchViewer_FormClosing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(FormClosingEventArgs)}, Nothing), "Accounting.Batch Viewer", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew
        Try
            If mSRV IsNot Nothing Then mSRV.Close()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBatchViewer).GetMethod("frmBatchViewer_FormClosing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(FormClosingEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBatchViewer).GetMethod("frmBatchViewer_FormClosing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(FormClosingEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the form's layout according to mShowToolboxes, hooks printing, clears bLoadingBatch
    ''' and resets the cursor.
    ''' </summary>
    Private Sub frmBatchViewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(GetType(frmBatchViewer).GetMethod("frmBatchViewer_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Accounting.Batch Viewer", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew
        Try

            If Not mShowToolboxes Then
                SplitContainerControl1.Panel1.Visible = False
                SplitContainerControl2.Panel1.Visible = False
                ' Clearing Panel1 disposes nothing, but it removes those controls from the form.
                ' gcMain must therefore not sit inside either Panel1, or gcMain.Parent would be
                ' Nothing on the next line.
                SplitContainerControl1.Panel1.Controls.Clear()
                SplitContainerControl2.Panel1.Controls.Clear()
                ' gcMain is detached before its split-container ancestors are removed and is then
                ' put directly into pnlMain, so the grid fills the form without the toolbox
                ' panels.
                gcMain.Parent.Controls.Remove(gcMain)
                SplitContainerControl1.Parent.Controls.Remove(SplitContainerControl1)
                SplitContainerControl2.Parent.Controls.Remove(SplitContainerControl2)
                pnlMain.Controls.Add(gcMain)

            Else

                ' The hierarchy panel starts with a date-range filter beginning 90 days before the
                ' current date and time; the criteria are assigned before LoadForm is called.
                fBVH.SelDateType = frmBVHierarchy.DateCriteria.date_range
                fBVH.SelStart = Date.Now.AddDays(-90)

                fBVH.LoadForm()
            End If

            ' The PrintPage handler is attached once here, when the form loads.
            AddHandler doc.PrintPage, AddressOf doc_PrintPage

            bLoadingBatch = False

            Try
                ' Docking the status strip to None and back to Bottom, with DoEvents in between,
                ' makes it lay out again against the rearranged controls. Errors here are ignored
                ' so that loading still finishes.
                StatusStrip1.Dock = DockStyle.None
                Application.DoEvents()
                StatusStrip1.Dock = DockStyle.Bottom
            Catch ex As Exception
            End Try

            ' Restores the normal cursor and processes pending messages so the form repaints
            ' before Load returns.
            Cursor.Current = Cursors.Default
            Application.DoEvents()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBatchViewer).GetMethod("frmBatchViewer_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBatchViewer).GetMethod("frmBatchViewer_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

End Class
