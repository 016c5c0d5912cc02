' Shows the applied-payment lines of one GL transaction batch in a grid and lets the user reverse
' single or checked lines, open the underlying payment, and view an HTML batch report. The dataset
' given to the constructor feeds LoadRows, which tags each grid row with its source DataRow, and
' later actions read that tag for IDs and amounts. A row's yellow back color marks it as reversed:
' LoadRows sets it from IsDeleted, and reversal sets it once the stored procedure succeeds.
' RecomputeTotals and the context menu read that color back. After the transaction dialog closes,
' ReloadData refetches the batch by the stored GL transaction ID and the totals are recomputed.
' One report viewer is kept in a field, reused while it is open, and closed with this form.
Imports Caliber.Common_Objects
Imports Common_Objects
Imports APClasses
Imports ReportGenUtility
Imports AlmeVo
Imports AlmeVo.Functions
Imports AlmeVo.Enums
Imports CaliberData
Imports SharedObjects
Imports ThemeTools
Imports System.Text

Public Class frmAppliedPaymentsBatchViewer
    Private allowContextMenu As Boolean = True
    Private customContextMenu As Boolean = False
    Private ignoreClose As Integer
    Private captionBars As Boolean = True
    Private closeButtons As Boolean = False
    ''' <summary>
    ''' Inserted into both confirmation prompts, so changing it changes the wording of the
    ''' single-row and checked-rows questions alike.
    ''' </summary>
    Private ActionWord As String = "reverse"
    Private mTokenID As Integer = 0
    Private curBatch As Batch = Nothing
    Private bmpCheck As Bitmap
    Private bmpStub As Bitmap
    Private res As Integer = 304
    Private ckSet As CheckSetting
    Private bPrintCopy As Boolean = False
    Private mForcedClientID As Integer = 0

    ''' <summary>
    ''' Declared WithEvents so mSRV_Disposed can clear it; while it is not Nothing, each batch
    ''' report is added as another page to the same viewer.
    ''' </summary>
    Private WithEvents mSRV As frmSuperReportViewer = Nothing
    ''' <summary>
    ''' Holds table "TD", the rows the grid is built from; ReloadData replaces the whole dataset
    ''' rather than refreshing it.
    ''' </summary>
    Dim mDSBatch As DataSet
    Dim mCurSelectedART As ARTransaction = Nothing

    ''' <summary>
    ''' Descriptor becomes the label text, which the HTML report also uses as its table heading;
    ''' GLTransactionID is kept so ReloadData can fetch the same batch again later.
    ''' </summary>
    Public Sub New(ByVal dsBatch As DataSet, ByVal Descriptor As String, ByVal GLTransactionID As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = Favicon
        mDSBatch = dsBatch
        Me.lblText.Text = Descriptor

        mGLTransactionID = GLTransactionID
    End Sub

    ''' <summary>
    ''' Closes an open report viewer together with this form so no report page is left behind.
    ''' </summary>
    Private Sub frmBatchViewer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If mSRV IsNot Nothing Then
            mSRV.Close()
        End If
    End Sub

    ''' <summary>
    ''' Rows must be loaded before RecomputeTotals runs, because the totals are summed from the grid
    ''' rows and not from the dataset.
    ''' </summary>
    Private Sub frmBatchViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadRows()
        RecomputeTotals()
    End Sub

    ''' <summary>
    ''' Clears the grid first, so calling this again after ReloadData does not duplicate rows.
    ''' </summary>
    Private Sub LoadRows()

        dgMain.ClearDG()
        For Each dr As DataRow In mDSBatch.Tables("TD").Rows
            Dim dgvr As New ControlsLib.DJDataGridViewRow

            ' Each row stores its source DataRow in Tag; reversal, opening the transaction and the
            ' totals all read IDs and the Amount from that tag, not from the displayed cells.
            dgvr.CreateCells(dgMain, LoadDGVRArray(dr))
            dgvr.Tag = dr
            ' A line already marked deleted in the data gets the same yellow used after a
            ' reversal, so RecomputeTotals leaves it out of the net amount and the context menu
            ' will not offer to reverse it again.
            If xNullFunctions.bNull(dr("IsDeleted"), 0) Then     'line was reverted
                dgvr.DefaultCellStyle.BackColor = Color.FromArgb(251, 248, 139)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Refetches the batch for the GL transaction ID given to the constructor and rebuilds the
    ''' grid; the caller must call RecomputeTotals afterwards. On a load error it shows a message
    ''' and leaves the grid rows as they were.
    ''' </summary>
    Private Sub ReloadData()

        mDSBatch = New DataSet
        Dim erMsg As String = ""
        Dim qryStr As String = ""

        qryStr = "EXEC LoadUnitTransactionAccountDetailsFromGL " & xNullFunctions.iNull(mGLTransactionID, 1)
        If Not DT.SelectFill(qryStr, "TD", mDSBatch, erMsg) Then
            MsgBox("Error reloading batch: " & erMsg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        LoadRows()
    End Sub

    ''' <summary>
    ''' Builds one row's cell values in display column order: an unchecked box first, then client,
    ''' post date, account, display name, GL description and the currency-formatted amount. The
    ''' order must match the grid's columns, because CreateCells assigns values by position.
    ''' </summary>
    Private Function LoadDGVRArray(ByVal dr As DataRow) As Object()
        Dim AL As New ArrayList
        AL.Add(False)       'check column
        AL.Add(xNullFunctions.sNull(dr("ClientName"), 0))
        AL.Add(CDate(xNullFunctions.dNull(dr("APPostDate"), 0)).ToShortDateString())
        AL.Add(xNullFunctions.sNull(dr("AccountNumber"), 0))
        AL.Add(xNullFunctions.sNull(dr("DisplayName"), 0))
        AL.Add(xNullFunctions.sNull(dr("GLDescription"), 0))
        AL.Add(Functions.FormatCurrency(xNullFunctions.decNull(dr("Amount"), 0)))
        Return AL.ToArray(GetType(Object))
    End Function

    ''' <summary>
    ''' Total adds every row's Amount; net skips rows painted yellow, so reversed lines count toward
    ''' the total but not the net. For example, rows of 100, 50 (reversed) and 25 give a total of
    ''' 175 and a net of 125, and both are shown. When the two match, such as when no row is
    ''' reversed, only the total appears.
    ''' </summary>
    Private Sub RecomputeTotals()
        Dim _total, _net As Decimal

        _total = 0
        _net = 0
        For Each dgr As DataGridViewRow In dgMain.AllRows
            ' The back color is the only marker of reversal checked here, so any row painted this
            ' exact color is left out of the net.
            If dgr.DefaultCellStyle.BackColor = Color.FromArgb(251, 248, 139) Then
                _total += xNullFunctions.decNull(CType(dgr.Tag, DataRow)("Amount"), 0)
            Else
                _total += xNullFunctions.decNull(CType(dgr.Tag, DataRow)("Amount"), 0)
                _net += xNullFunctions.decNull(CType(dgr.Tag, DataRow)("Amount"), 0)
            End If
        Next

        bbsbCount.Caption = "Count:  " & dgMain.AllRows.Count & ", "
        If _total = _net Then
            bbsbAmount.Caption = "Amount:  " & FormatCurrency(_total)
        Else
            bbsbAmount.Caption = "Amount:  " & FormatCurrency(_total) & ", " & "Net Amount:  " & FormatCurrency(_net)
        End If
    End Sub

    ''' <summary>
    ''' Skips read-only rows, which reversal sets, so already reversed lines cannot be checked
    ''' again.
    ''' </summary>
    Private Sub tsbCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbCheckAll.ItemClick
        For Each dgr As DataGridViewRow In dgMain.AllRows
            If Not dgMain.GetCellReadonly(dgr) Then dgMain.SetCellValue(dgr, 0, True)
        Next

    End Sub

    Private Sub tsbUncheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbUncheckAll.ItemClick
        For Each dgr As DataGridViewRow In dgMain.AllRows
            dgMain.SetCellValue(dgr, 0, False)
        Next
    End Sub

    ''' <summary>
    ''' Forwards a double-click to the Open Transaction menu item, and only when a row is selected,
    ''' because that handler reads the first selected row without checking.
    ''' </summary>
    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        If dgMain.SelectedRows.Count > 0 Then OpenTransactionToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' Only changes to the check column matter: the Reverse Checked button is enabled as soon as
    ''' one checked row is found, and disabled only after a scan finds none.
    ''' </summary>
    Private Sub dgMain_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellValueChanged
        If e.ColumnIndex = 0 Then
            For Each dgr As DataGridViewRow In dgMain.AllRows
                If CBool(dgMain.GetCellValue(dgr, 0)) Then
                    bbReverseChecked.Enabled = True
                    Exit Sub
                End If
            Next

            bbReverseChecked.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Reverse is offered only when the first selected row is not already painted as reversed; Open
    ''' is offered for any selected row.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        OpenTransactionToolStripMenuItem.Enabled = (dgMain.SelectedRows.Count > 0)
        ReverseToolStripMenuItem.Enabled = (dgMain.SelectedRows.Count > 0 AndAlso Not dgMain.SelectedRows(0).DefaultCellStyle.BackColor = Color.FromArgb(251, 248, 139))
    End Sub

    ''' <summary>
    ''' Loads the row's unit account, including its primary contact and unit, and then its payment
    ''' AR transaction, using only the first row each query returns. If either load finds no row,
    ''' nothing opens. The AR transaction is shown in a modal dialog sized and placed like the main
    ''' window. Afterwards the batch is reloaded and the totals recomputed, since the dialog may
    ''' have changed the applied payments.
    ''' </summary>
    Private Sub OpenTransactionToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenTransactionToolStripMenuItem.Click

        If TypeOf dgMain.SelectedRows(0).Tag Is DataRow Then
            Dim dr As DataRow = dgMain.SelectedRows(0).Tag
            Dim art As ARTransaction = Nothing

            Dim ds As New DataSet
            Dim erMsg As String = ""
            Dim ua As UnitAccount = Nothing
            Dim qryStr As String = ""

            qryStr = "EXEC LoadUnitAccount " & xNullFunctions.iNull(xNullFunctions.iNull(dr("UnitAccountID"), 1), 0)
            If Not DT.SelectFill(qryStr, "UA", ds, erMsg) Then
                MsgBox("Error loading account: " & erMsg, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If

            For Each drRow As DataRow In ds.Tables("UA").Rows
                ua = New UnitAccount(drRow, False)
                ua.LoadPrimaryContact(erMsg)
                ua.LoadUnit(erMsg)
                Exit For
            Next
            If ua IsNot Nothing Then
                qryStr = "EXEC LoadARTransactionDetail " & xNullFunctions.iNull(dr("PaymentTransactionID"), 1)
                If Not DT.SelectFill(qryStr, "ART", ds, erMsg) Then
                    MsgBox("Error loading transaction: " & erMsg, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If

                For Each drRow As DataRow In ds.Tables("ART").Rows
                    art = New ARTransaction(drRow, 0)
                    Exit For
                Next
                If art IsNot Nothing Then
                    Dim fTA As frmTransactionAccount = New frmTransactionAccount With {.Location = fMain.Location, .Size = fMain.Size}
                    fTA.LoadForm(ua, art, True)
                    ' The form is hidden before ShowDialog, and then disposed once the dialog
                    ' returns.
                    fTA.Hide()
                    fTA.ShowDialog()
                    fTA.Dispose()
                    ReloadData()
                    RecomputeTotals()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reverses only the first selected row, dated today. Only when ReverseItem succeeds is the row
    ''' painted yellow, marked with the grid's custom color and made read-only; totals are
    ''' recomputed either way.
    ''' </summary>
    Private Sub ReverseToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ReverseToolStripMenuItem.Click
        If dgMain.SelectedRows.Count > 0 Then
            If MsgBox("Are you sure you want to " & ActionWord & " this applied payment entry?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Action") = MsgBoxResult.Yes Then

                Dim dgr As DataGridViewRow = dgMain.SelectedRows(0)
                If ReverseItem(dgr, Today(), "") Then
                    dgr.DefaultCellStyle.BackColor = Color.FromArgb(251, 248, 139)
                    dgMain.SetCustomColor(dgr, Color.FromArgb(251, 248, 139))
                    dgMain.SetCellReadonly(dgr, True)
                End If
                RecomputeTotals()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reverses every checked row in grid order after one confirmation. A failure on one row shows
    ''' its message but does not stop the loop. Each processed row is unchecked whether or not it
    ''' succeeded, so failed rows have to be checked again to retry.
    ''' </summary>
    Private Sub bbReverseChecked_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbReverseChecked.ItemClick
        If dgMain.AllRows.Count > 0 Then
            If MsgBox("Are you sure you want to " & ActionWord & " the checked transactions?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Action") = MsgBoxResult.Yes Then

                For Each dgr As DataGridViewRow In dgMain.AllRows
                    If xNullFunctions.bNull(dgMain.GetCellValue(dgr, colCheck.Index), 0) Then
                        If ReverseItem(dgr, Date.Today, "") Then
                            dgr.DefaultCellStyle.BackColor = Color.FromArgb(251, 248, 139)
                            dgMain.SetCustomColor(dgr, Color.FromArgb(251, 248, 139))
                            dgMain.SetCellReadonly(dgr, True)
                        End If
                        ' Unchecking raises CellValueChanged, which disables the Reverse Checked
                        ' button once no checked row is left.
                        dgMain.SetCellValue(dgr, colCheck.Index, False)
                    End If
                Next
            End If

        End If
        RecomputeTotals()
    End Sub

    Private Function ReverseItem(ByRef dgr As DataGridViewRow, ByVal pd As Date, ByVal reason As String) As Boolean
        Dim erMsg As String = ""

        Try
            If TypeOf dgr.Tag Is DataRow Then

                Dim drTag As DataRow = dgr.Tag

                Dim al As New ArrayList
                al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(drTag("ID"), 0), "@APID"))
                al.Add(BuildParam(OleDb.OleDbType.Date, xNullFunctions.dNull(drTag("APPostDate"), 0), "@InputDate"))
                al.Add(BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID"))

                If Not DT.ExecuteSP("[ClearAppliedPaymentByAppliedPaymentID]", CType(al.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                    Return False
                End If
            End If
            dgMain.ClearSelection()
        Catch er As Exception
            MsgBox(er.Message, MsgBoxStyle.Exclamation, gBrandName)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Builds the report HTML from the grid's current contents, so reversals made in this session
    ''' are reflected. A non-empty erMsg stops it before any viewer is created. Otherwise the report
    ''' is added as a new page to the existing viewer, or to a new one if none is open.
    ''' </summary>
    Private Sub bbViewBatchReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbViewBatchReport.ItemClick
        Dim res As String = ""
        Dim erMsg As String = ""
        res = BuildSupportingTextFromDG(erMsg)
        If erMsg <> "" Then
            MsgBox("Error building report: " & erMsg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        If mSRV Is Nothing Then mSRV = New frmSuperReportViewer(gAppName)
        Dim rpt As New Reports.BasicHTMLReport(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), "Batch Report", res)

        mSRV.AddPage(res, ReportTypes.ClientReport, "Batch Report", rpt)
        mSRV.Show()
    End Sub

    Private Sub dgMain_MouseDown(sender As Object, e As MouseEventArgs) Handles dgMain.MouseDown
    End Sub

    ''' <summary>
    ''' Renders the grid as an XHTML table with its own CSS, skipping columns whose header is empty
    ''' or "Checks", and appends a total row under the amount column. On any exception it puts the
    ''' message in erMsg and returns an empty string; callers must test erMsg, not the result. The
    ''' wait cursor is restored in Finally, so it is reset even when building fails.
    ''' </summary>
    Public Function BuildSupportingTextFromDG(ByRef erMsg As String) As String
        Try
            Cursor = Cursors.WaitCursor
            ' Lets the wait cursor paint before the string building starts on the UI thread.
            Application.DoEvents()

            Dim sb1 As New StringBuilder()
            Dim _amount As Decimal = 0
            sb1.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")

            sb1.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sb1.Append("<head><title>")
            sb1.Append("Batch Report")
            sb1.Append("</title>")
            sb1.Append("<style type=""text/css"">")
            sb1.Append(vbCrLf)
            sb1.Append("table.headerStyle {")
            sb1.Append(vbCrLf)
            sb1.Append("background-color: white;")
            sb1.Append(vbCrLf)
            sb1.Append("}")
            sb1.Append(vbCrLf)
            sb1.Append("table.headerStyle th {")
            sb1.Append(vbCrLf)
            sb1.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
            sb1.Append("}")
            sb1.Append(vbCrLf)
            sb1.Append("table.headerStyle td {")
            sb1.Append(vbCrLf)
            sb1.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
            sb1.Append("}")
            sb1.Append(vbCrLf)
            sb1.Append("table.bodyStyle {")
            sb1.Append(vbCrLf)
            sb1.Append("background-color: white;")
            sb1.Append(vbCrLf)
            sb1.Append("}")
            sb1.Append(vbCrLf)
            sb1.Append("table.bodyStyle th {")
            sb1.Append(vbCrLf)
            sb1.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
            sb1.Append("}")
            sb1.Append(vbCrLf)
            sb1.Append("table.bodyStyle td {")
            sb1.Append(vbCrLf)
            sb1.Append("font-family: Arial;font-size:8pt;")
            sb1.Append("}")
            sb1.Append(vbCrLf)
            sb1.Append("table.bodyStyle td.header {")
            sb1.Append(vbCrLf)
            sb1.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
            sb1.Append("}")
            sb1.Append(vbCrLf)
            sb1.Append("table.bodyStyle tf {")
            sb1.Append(vbCrLf)
            sb1.Append("font-family: Arial;font-size:8pt; font-color:red;")
            sb1.Append("}")
            sb1.Append(vbCrLf)
            ' Repeats the thead block on each printed page, so the batch title and column headers
            ' appear at the top of every page.
            sb1.Append("@media print {")
            sb1.Append("thead {display: table-header-group;}")
            sb1.Append("}")
            sb1.Append(vbCrLf)
            sb1.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
            sb1.Append(vbCrLf)
            sb1.Append("p.break { page-break-after: always; }")
            sb1.Append(vbCrLf)
            sb1.Append("</style>")
            sb1.Append(vbCrLf)
            sb1.Append("<table width=""100%"" class=""bodyStyle"" border=""0"">")
            sb1.Append("<thead>")
            sb1.Append("<tr><td colspan=""")
            ' The title cell spans every column but one, which matches the header row when exactly
            ' one column is skipped.
            sb1.Append(dgMain.Columns.Count - 1)
            sb1.Append(""" class=""header"">")
            sb1.Append(lblText.Text)
            sb1.Append("</td></tr>")
            sb1.Append("<tr>")
            Dim idx As Integer = 0
            Dim AMTColIdx As Integer = 0
            For Each dgvc As DataGridViewColumn In dgMain.Columns
                If dgvc.HeaderText <> "" And dgvc.HeaderText <> "Checks" Then
                    sb1.Append("<th>" & dgvc.HeaderText & "</th>")
                    ' AMTColIdx holds the amount column's index in the grid, counting skipped
                    ' columns too; it stays 0 if no header reads "amount", and then no total row
                    ' is written.
                    If dgvc.HeaderText.Trim.ToLower = "amount" Then AMTColIdx = dgMain.Columns.IndexOf(dgvc)
                    idx = idx + 1
                End If
            Next
            sb1.Append("</tr>")
            sb1.Append("</thead>")

            Dim rowIdx As Integer = 0
            Dim lastClientID As Integer = 0
            Dim clientID As Integer = 0

            For Each dgr As DataGridViewRow In dgMain.AllRows
                idx = 0
                clientID = 0

                ' A row's client comes from a Payment or ARTransaction tag; a tag of any other
                ' type, such as the DataRow that LoadRows sets, leaves clientID at 0.
                If TypeOf dgr.Tag Is APClasses.Payment Then
                    clientID = CType(dgr.Tag, APClasses.Payment).ClientID
                ElseIf TypeOf dgr.Tag Is Common_Objects.ARTransaction Then
                    clientID = CType(dgr.Tag, Common_Objects.ARTransaction).ClientID
                End If

                ' When the client changes after a nonzero one, the finished group is closed with
                ' its total and a page break, and a fresh table with repeated headings is opened.
                ' The running amount is reset to 0 here so each group totals only its own rows.
                If lastClientID > 0 And Not lastClientID = clientID Then
                    If AMTColIdx > 0 Then
                        sb1.Append("<tr>")
                        ' The label spans AMTColIdx - 1 cells, because the skipped check column
                        ' sits before the amount. With the seven columns LoadDGVRArray fills,
                        ' amount is at index 6: the label spans 5 cells and the total spans 7 - 6
                        ' = 1, giving the 6 shown cells.
                        sb1.Append("<td colspan=""" & AMTColIdx - 1 & """><b>Total</b></td>")
                        sb1.Append("<td colspan=""" & dgMain.Columns.Count - AMTColIdx & """ align=""right""><b>")
                        sb1.Append(FormatCurrency(_amount, 2))
                        sb1.Append("</b></td>")
                        sb1.Append("</tr>")
                    End If

                    sb1.Append("</table>")

                    sb1.Append(vbCrLf)
                    _amount = 0
                    sb1.Append("<p class=""break"">&nbsp;</p>")

                    sb1.Append(vbCrLf)
                    sb1.Append("<table width=""100%"" class=""bodyStyle"" border=""0"">")
                    sb1.Append("<thead>")
                    sb1.Append("<tr><td colspan=""")
                    sb1.Append(dgMain.Columns.Count - 1)
                    sb1.Append(""" class=""header"">")
                    sb1.Append(lblText.Text)
                    sb1.Append("</td></tr>")
                    sb1.Append("<tr>")

                    For Each dgvc As DataGridViewColumn In dgMain.Columns
                        If dgvc.HeaderText <> "" And dgvc.HeaderText <> "Checks" Then
                            sb1.Append("<th>")
                            sb1.Append(dgvc.HeaderText)
                            sb1.Append("</th>")
                        End If
                    Next
                    sb1.Append("</tr>")
                    sb1.Append("</thead>")

                    lastClientID = clientID
                ElseIf lastClientID = 0 Then
                    lastClientID = clientID
                End If

                sb1.Append("<tr>")
                Dim colIdx As Integer = 0
                For Each dgvc As DataGridViewColumn In dgMain.Columns
                    colIdx = 0
                    If dgvc.HeaderText <> "" And dgvc.HeaderText <> "Checks" Then
                        If dgvc.HeaderText.Trim.ToLower = "amount" Then
                            sb1.Append("<td align=""right"">")
                            ' idx is incremented for every grid column, skipped ones included, so
                            ' it always equals the grid column index that GetCellValue expects.
                            sb1.Append(dgMain.GetCellValue(dgr, idx))
                            sb1.Append("</td>")

                            ' The running total is parsed from the displayed, already formatted
                            ' cell text rather than from the DataRow amount.
                            _amount += xNullFunctions.decNull(dgMain.GetCellValue(dgr, idx), 0)
                        ElseIf dgvc.HeaderText.Trim.ToLower = "description" Then
                            'to make exception for reversed transactions  in batches
                            'because these are based on AP Batches
                            If dgMain.GetCustomColor(dgr).ToArgb = -264053 Then
                                sb1.Append("<td>[REVERSED] ")
                                sb1.Append(dgMain.GetCellValue(dgr, idx))
                                sb1.Append("</td>")
                            Else
                                sb1.Append("<td>")
                                sb1.Append(dgMain.GetCellValue(dgr, idx))
                                sb1.Append("</td>")
                            End If

                        Else
                            sb1.Append("<td>")
                            sb1.Append(dgMain.GetCellValue(dgr, idx))
                            sb1.Append("</td>")
                        End If
                    End If
                    idx = idx + 1
                Next
                colIdx += 1
                sb1.Append("</tr>")
                rowIdx = rowIdx + 1
            Next

            ' Closes the last group with the same total row used at each client break, then ends
            ' the table and document.
            If AMTColIdx > 0 Then
                sb1.Append("<tr>")
                sb1.Append("<td colspan=""" & AMTColIdx - 1 & """><b>Total</b></td>")
                sb1.Append("<td colspan=""" & dgMain.Columns.Count - AMTColIdx & """ align=""right""><b>")
                sb1.Append(FormatCurrency(_amount, 2))
                sb1.Append("</b></td>")
                sb1.Append("</tr>")
            End If

            sb1.Append("</table>")

            sb1.Append(vbCrLf)
            sb1.Append("</body></html>")
            Return sb1.ToString
        Catch er As Exception
            erMsg = er.Message
            Return ""
        Finally
            Cursor = Cursors.Default
            Application.DoEvents()
        End Try
    End Function

    ''' <summary>
    ''' Clearing the reference lets the next report create a new viewer after the user has closed
    ''' the old one.
    ''' </summary>
    Private Sub mSRV_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles mSRV.Disposed
        mSRV = Nothing
    End Sub

    ''' <summary>
    ''' Set once in the constructor and used only by ReloadData to refetch this batch.
    ''' </summary>
    Dim mGLTransactionID As Integer = 0

    ''' <summary>
    ''' Fills the form's client area with the shared gradient background on every repaint.
    ''' </summary>
    Private Sub frmAppliedPaymentsBatchViewer_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        PaintGradient(MyBase.ClientRectangle, e)
    End Sub
End Class
