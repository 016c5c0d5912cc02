' Turns a dataset of open disbursement items into transfers the user can review and pick, then
' builds a transfer report and, when the user asks, an ACH file. The constructor reshapes the
' caller's dataset into one summary row per transfer, and each summary row carries its own detail
' grid rows. Selecting a transfer in the upper grid moves its detail rows into the lower grid.
' Check-box edits in either grid are written back to the transfer objects held in the row tags.
' Both the report button and the process button gather the checked transfers into
' mARTransferObjects, which the report, the ACH builder and the TransferObjects property read. The
' process button then closes the dialog with OK.
Imports CaliberData.Data
Public Class frmCDTransferPreview
    ''' <summary>
    ''' Holds the caller's dataset after BuildDataset has added ClientItems to it; it is handed
    ''' whole to the ACH builder.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Rebuilt by ProcessObjects on each report or process click, and stays Nothing until one of
    ''' those runs.
    ''' </summary>
    Private mARTransferObjects As ArrayList
    Private mHiddenExpenseGLAccountID As Integer = 0
    ''' <summary>
    ''' Assigned only in the process handler, just before the ACH file is built.
    ''' </summary>
    Private mTransferDate As Date
    ''' <summary>
    ''' Set by the report button and never cleared, so the process prompt can appear only until the
    ''' first report of this form.
    ''' </summary>
    Private mTransferReportGenerated As Boolean = False
    ''' <summary>
    ''' Filled only by the report run during processing, so it stays empty if the dialog is
    ''' cancelled.
    ''' </summary>
    Private mReportHTML As String = ""

    ' Toggle check boxes in datagridview headers 
    Private bTransfersChecked As Boolean = True
    Private bDetailsChecked As Boolean = True

    Public Sub New(ByVal ds As DataSet, ByVal iHiddenExpenseGLAccountID As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mHiddenExpenseGLAccountID = iHiddenExpenseGLAccountID
        ' BuildDataset adds rows to both grids, so it has to run after InitializeComponent has
        ' created them and their columns.
        BuildDataset(ds)
        mDS = ds

        Dim CDTransSettingValue As String
        Dim SQLString As String = "EXEC LoadSetting 'CDAcha'"
        Try
            ' Any non-empty CDAcha setting shows the ACH option; if the lookup throws, the check
            ' box keeps its designer visibility.
            Globals.DT.SelectScalarString(SQLString, CDTransSettingValue, String.Empty)
            If CDTransSettingValue <> "" Then
                Me.chkGenerateACHFileForTransfer.Visible = True
            End If
        Catch ex As Exception
        End Try

        dtpTransferDate.Value = Date.Today
    End Sub


    ''' <summary>
    ''' HTML of the report produced during processing, for the caller to read after the dialog
    ''' returns OK.
    ''' </summary>
    Public ReadOnly Property ReportHTML As String
        Get
            ReportHTML = mReportHTML
        End Get
    End Property

    ''' <summary>
    ''' Builds one ClientItems row per transfer from OpenItems, then builds a grid row for each
    ''' transfer whose tag is a ParentTransferObject holding its detail grid rows. Rows that combine
    ''' payments are merged only while consecutive OpenItems rows share client, payee and payee
    ''' type, so the merging depends on the order of the input rows.
    ''' </summary>
    Private Sub BuildDataset(ByVal ds As DataSet)
        Dim iLastClientID As Integer = 0, iLastPayeeID As Integer = 0, iLastPayeeType As Integer = 0
        Dim dr As DataRow = Nothing

        ' Dropping the relations and any earlier ClientItems table lets this run again on the same
        ' dataset without a duplicate table name.
        ds.Relations.Clear()
        If ds.Tables.Contains("ClientItems") Then
            ds.Tables.Remove("ClientItems")
        End If

        Dim dt As New DataTable("ClientItems")
        dt.Columns.Add(New DataColumn("ClientName", GetType(String)))
        dt.Columns.Add(New DataColumn("Payee", GetType(String)))
        dt.Columns.Add(New DataColumn("PayeeID", GetType(Integer)))
        dt.Columns.Add(New DataColumn("PayeeType", GetType(Integer)))
        dt.Columns.Add(New DataColumn("ClientID", GetType(Integer)))
        dt.Columns.Add(New DataColumn("Total", GetType(Decimal)))
        dt.Columns.Add(New DataColumn("AccountID", GetType(Integer)))
        dt.Columns.Add(New DataColumn("PaymentID", GetType(Integer)))
        dt.Columns.Add((New DataColumn("CombinePayments", GetType(Boolean))))
        dt.Columns.Add(New DataColumn("BankAccountNumber", GetType(String)))
        dt.Columns.Add(New DataColumn("AccountNumber", GetType(String)))
        dt.Columns.Add(New DataColumn("RoutingNumber", GetType(String)))
        ds.Tables.Add(dt)

        For Each _OpenItemRow As DataRow In ds.Tables("OpenItems").Rows
            ' A null CombinePayments counts as false, so such a row becomes its own transfer with
            ' Total equal to its Amount.
            If AlmeVo.xNullFunctions.bNull(_OpenItemRow("CombinePayments"), 0, True) = False Then
                iLastClientID = _OpenItemRow("ClientID")
                iLastPayeeID = AlmeVo.xNullFunctions.iNull(_OpenItemRow("PayeeID"), 0, True)
                iLastPayeeType = AlmeVo.xNullFunctions.iNull(_OpenItemRow("PayeeType"), 0, True)

                dr = ds.Tables("ClientItems").NewRow
                dr("ClientName") = _OpenItemRow("ClientName")
                dr("Payee") = _OpenItemRow("PayeeName")
                dr("PayeeID") = _OpenItemRow("PayeeID")
                dr("PayeeType") = _OpenItemRow("PayeeType")
                dr("ClientID") = _OpenItemRow("ClientID")
                dr("AccountID") = _OpenItemRow("AccountID")
                dr("PaymentID") = _OpenItemRow("PaymentID")
                dr("CombinePayments") = _OpenItemRow("CombinePayments")
                dr("Total") = 0.0F
                dr("Total") += _OpenItemRow("Amount")
                If _OpenItemRow.Table.Columns.Contains("BankAccountNumber") Then
                    ' Banking info is on the details table, not the parent
                    dr("BankAccountNumber") = _OpenItemRow("BankAccountNumber")
                End If
                ' AccountNumber is filled from the BankAccountNumber column as well.
                If _OpenItemRow.Table.Columns.Contains("BankAccountNumber") Then
                    ' Banking info is on the details table, not the parent
                    dr("AccountNumber") = _OpenItemRow("BankAccountNumber")
                End If
                If _OpenItemRow.Table.Columns.Contains("RoutingNumber") Then
                    ' Banking info is on the details table, not the parent
                    dr("RoutingNumber") = _OpenItemRow("RoutingNumber")
                End If
                ds.Tables("ClientItems").Rows.Add(dr)
                ' Clearing dr keeps the shared step at the end of the loop from adding this Amount
                ' a second time. It also makes the next combining row with the same keys start a
                ' new transfer.
                dr = Nothing

            Else
                ' For combining rows a new transfer starts when client, payee or payee type
                ' changes. For example, rows (5,7,1,100) and (5,7,1,50) give one transfer of 150,
                ' while a row (5,8,1,20) after them starts another.
                If _
                iLastClientID <> AlmeVo.xNullFunctions.iNull(_OpenItemRow("ClientID"), 0, True) _
                Or iLastPayeeID <> AlmeVo.xNullFunctions.iNull(_OpenItemRow("PayeeID"), 0, True) _
                Or iLastPayeeType <> AlmeVo.xNullFunctions.iNull(_OpenItemRow("PayeeType"), 0, True) _
                Then
                    iLastClientID = _OpenItemRow("ClientID")
                    iLastPayeeID = AlmeVo.xNullFunctions.iNull(_OpenItemRow("PayeeID"), 0, True)
                    iLastPayeeType = AlmeVo.xNullFunctions.iNull(_OpenItemRow("PayeeType"), 0, True)

                    dr = ds.Tables("ClientItems").NewRow
                    dr("ClientName") = _OpenItemRow("ClientName")
                    dr("Payee") = _OpenItemRow("PayeeName")
                    dr("PayeeID") = _OpenItemRow("PayeeID")
                    dr("PayeeType") = _OpenItemRow("PayeeType")
                    dr("ClientID") = _OpenItemRow("ClientID")
                    dr("AccountID") = _OpenItemRow("AccountID")
                    dr("PaymentID") = _OpenItemRow("PaymentID")
                    dr("CombinePayments") = _OpenItemRow("CombinePayments")
                    dr("Total") = 0.0F
                    If _OpenItemRow.Table.Columns.Contains("BankAccountNumber") Then
                        ' Banking info is on the details table, not the parent
                        dr("BankAccountNumber") = _OpenItemRow("BankAccountNumber")
                    End If
                    If _OpenItemRow.Table.Columns.Contains("BankAccountNumber") Then
                        ' Banking info is on the details table, not the parent
                        dr("AccountNumber") = _OpenItemRow("BankAccountNumber")
                    End If
                    If _OpenItemRow.Table.Columns.Contains("RoutingNumber") Then
                        ' Banking info is on the details table, not the parent
                        dr("RoutingNumber") = _OpenItemRow("RoutingNumber")
                    End If
                    ds.Tables("ClientItems").Rows.Add(dr)

                ElseIf dr Is Nothing Then
                    iLastClientID = _OpenItemRow("ClientID")
                    iLastPayeeID = AlmeVo.xNullFunctions.iNull(_OpenItemRow("PayeeID"), 0, True)
                    iLastPayeeType = AlmeVo.xNullFunctions.iNull(_OpenItemRow("PayeeType"), 0, True)
                    dr = ds.Tables("ClientItems").NewRow
                    dr("ClientName") = _OpenItemRow("ClientName")
                    dr("Payee") = _OpenItemRow("PayeeName")
                    dr("PayeeID") = _OpenItemRow("PayeeID")
                    dr("PayeeType") = _OpenItemRow("PayeeType")
                    dr("ClientID") = _OpenItemRow("ClientID")
                    dr("AccountID") = _OpenItemRow("AccountID")
                    dr("PaymentID") = _OpenItemRow("PaymentID")
                    dr("CombinePayments") = _OpenItemRow("CombinePayments")
                    dr("Total") = 0.0F
                    If _OpenItemRow.Table.Columns.Contains("BankAccountNumber") Then
                        ' Banking info is on the details table, not the parent
                        dr("BankAccountNumber") = _OpenItemRow("BankAccountNumber")
                    End If
                    If _OpenItemRow.Table.Columns.Contains("BankAccountNumber") Then
                        ' Banking info is on the details table, not the parent
                        dr("AccountNumber") = _OpenItemRow("BankAccountNumber")
                    End If
                    If _OpenItemRow.Table.Columns.Contains("RoutingNumber") Then
                        ' Banking info is on the details table, not the parent
                        dr("RoutingNumber") = _OpenItemRow("RoutingNumber")
                    End If
                    ds.Tables("ClientItems").Rows.Add(dr)
                End If
            End If
            ' Every combining row adds its Amount to the transfer it opened or joined.
            If dr IsNot Nothing Then
                dr("Total") += _OpenItemRow("Amount")
            End If
        Next

        Dim _pDGR As DataGridViewRow
        For Each _ClientRow As DataRow In ds.Tables("ClientItems").Rows
            _pDGR = New DataGridViewRow
            Dim _pTransferObject As New Common_Objects.ParentTransferObject(_ClientRow)
            _pDGR.Tag = _pTransferObject
            If AlmeVo.xNullFunctions.bNull(_ClientRow("CombinePayments"), 0, True) Then
                ' Combined transfers take every detail row for that client, payee and payee type.
                ' In this filter, null IDs on the transfer object turn into 1.
                Dim _DetailRows As DataRow() = ds.Tables("OpenItemDetails").Select("PayeeID = " & AlmeVo.xNullFunctions.iNull(_pTransferObject.PayeeID1, 1, True) & " AND ClientID = " & AlmeVo.xNullFunctions.iNull(_pTransferObject.ClientID, 1, True) & " AND PayeeType = " & AlmeVo.xNullFunctions.iNull(_pTransferObject.PayeeType, 1, True) & " AND CombinePayments = " & AlmeVo.xNullFunctions.bNull(_ClientRow("CombinePayments"), 0, True))
                For Each _DetailRow As DataRow In _DetailRows
                    Dim _cTransferObject As New Common_Objects.ChildTransferObject(_DetailRow)
                    Dim _cDGR As New DataGridViewRow
                    _cDGR.Tag = _cTransferObject
                    ' Cells are built against the detail grid's columns, but the row is kept only
                    ' in ChildRows until its transfer is selected.
                    _cDGR.CreateCells(Me.dgChildItems, LoadChildDGR(_cTransferObject))
                    _pTransferObject.ChildRows.Add(_cDGR)
                Next
            Else
                ' Separate payments also match on PaymentID, so each transfer gets only the detail
                ' rows of its own payment.
                Dim _DetailRows As DataRow() = ds.Tables("OpenItemDetails").Select("PayeeID = " & AlmeVo.xNullFunctions.iNull(_pTransferObject.PayeeID1, 1, True) & " AND ClientID = " & AlmeVo.xNullFunctions.iNull(_pTransferObject.ClientID, 1, True) & " AND PayeeType = " & AlmeVo.xNullFunctions.iNull(_pTransferObject.PayeeType, 1, True) & " AND CombinePayments = " & AlmeVo.xNullFunctions.bNull(_ClientRow("CombinePayments"), 0, True) & " AND PaymentID = " & AlmeVo.xNullFunctions.iNull(_ClientRow("PaymentID"), 0, True))
                For Each _DetailRow As DataRow In _DetailRows
                    Dim _cTransferObject As New Common_Objects.ChildTransferObject(_DetailRow)
                    Dim _cDGR As New DataGridViewRow
                    _cDGR.Tag = _cTransferObject
                    _cDGR.CreateCells(Me.dgChildItems, LoadChildDGR(_cTransferObject))
                    _pTransferObject.ChildRows.Add(_cDGR)
                Next
            End If
            ' The cell values come from LoadParentDGR, so they must be in the order of
            ' dgTransfers' columns.
            _pDGR.CreateCells(Me.dgTransfers, LoadParentDGR(_pTransferObject))
            Me.dgTransfers.Rows.Add(_pDGR)
        Next
    End Sub

    Private Sub dgTransfers_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgTransfers.ColumnHeaderMouseClick
        ' A click on the check column's header sets every transfer to the opposite of the last
        ' toggle; the flag starts True, so the first click unchecks all.
        If e.ColumnIndex = Me.colSelected.Index Then
            For Each row As DataGridViewRow In Me.dgTransfers.Rows
                row.Cells(Me.colSelected.Index).Value = Not bTransfersChecked
            Next
            bTransfersChecked = Not bTransfersChecked

            ' Committing or ending the edit keeps a check box that is being edited from putting
            ' its old value back over the toggle.
            If Me.dgTransfers.IsCurrentCellDirty Then
                Me.dgTransfers.CommitEdit(DataGridViewDataErrorContexts.Commit)
            Else
                If Me.dgTransfers.IsCurrentCellInEditMode Then Me.dgTransfers.EndEdit()
            End If
        End If
    End Sub


    Private Sub dgChildItems_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgChildItems.ColumnHeaderMouseClick
        ' Same toggle as the transfer grid, but only for the detail rows on screen, which are the
        ' selected transfer's rows.
        If e.ColumnIndex = Me.colChildSelected.Index Then
            For Each row As DataGridViewRow In Me.dgChildItems.Rows
                row.Cells(Me.colChildSelected.Index).Value = Not bDetailsChecked
            Next

            bDetailsChecked = Not bDetailsChecked

            If Me.dgChildItems.IsCurrentCellDirty Then
                Me.dgChildItems.CommitEdit(DataGridViewDataErrorContexts.Commit)
            Else
                If Me.dgChildItems.IsCurrentCellInEditMode Then Me.dgChildItems.EndEdit()
            End If
        End If
    End Sub

    Private Sub dgTransfers_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgTransfers.SelectionChanged
        If Me.dgTransfers.SelectedRows.Count <> 0 Then
            ' A grid row can belong to only one DataGridView, so the previous transfer's rows are
            ' removed before this transfer's rows are added. Reusing the same row objects keeps
            ' their check states between selections.
            Me.dgChildItems.Rows.Clear()
            For Each dgr As DataGridViewRow In CType(Me.dgTransfers.SelectedRows(0).Tag, Common_Objects.ParentTransferObject).ChildRows
                Me.dgChildItems.Rows.Add(dgr)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Values in the order of dgTransfers' columns: check, client, payee, total.
    ''' </summary>
    Private Function LoadParentDGR(ByVal pto As Common_Objects.ParentTransferObject) As Object()
        Dim aocols As New ArrayList
        With pto
            aocols.Add(.Selected)
            aocols.Add(.ClientName)
            aocols.Add(.Payee)
            aocols.Add(.TotalDisplay)
        End With
        Return aocols.ToArray(GetType(Object))
    End Function

    ''' <summary>
    ''' Values in the order of dgChildItems' columns, with the amount shown as a two-place currency
    ''' string.
    ''' </summary>
    Private Function LoadChildDGR(ByVal cto As Common_Objects.ChildTransferObject) As Object()
        Dim aocols As New ArrayList
        With cto
            aocols.Add(.Selected)
            aocols.Add(.InvoiceNumber)
            aocols.Add(.PaymentDate.ToShortDateString)
            aocols.Add(Functions.FormatCurrency(.Amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
        End With
        Return aocols.ToArray(GetType(Object))
    End Function

    ''' <summary>
    ''' The checked transfers from the last report or process run; the caller reads it after OK.
    ''' </summary>
    ReadOnly Property TransferObjects() As ArrayList
        Get
            TransferObjects = mARTransferObjects
        End Get
    End Property

    ''' <summary>
    ''' The picker's date at midnight, so any time of day on the picker is dropped.
    ''' </summary>
    ReadOnly Property TransferDate() As Object
        Get
            TransferDate = New Date(dtpTransferDate.Value.Year, dtpTransferDate.Value.Month, dtpTransferDate.Value.Day, 0, 0, 0)
        End Get
    End Property

    Private Sub dgChildItems_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgChildItems.CellValueChanged
        ' Column 0 is taken to be the check column; header events (row -1) are ignored.
        If e.ColumnIndex = 0 And e.RowIndex > -1 Then
            CType(Me.dgChildItems.Rows(e.RowIndex).Tag, Common_Objects.ChildTransferObject).Selected = CBool(Me.dgChildItems.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
            ' The detail grid always shows the selected transfer's rows, so that transfer's total
            ' is read again and shown after the child's Selected flag changes.
            Dim pto As Common_Objects.ParentTransferObject = CType(Me.dgTransfers.SelectedRows(0).Tag, Common_Objects.ParentTransferObject)
            Me.dgTransfers.SelectedRows(0).Cells(colAmount.Index).Value = pto.TotalDisplay
        End If
    End Sub

    Private Sub dgChildItems_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgChildItems.CurrentCellDirtyStateChanged
        ' Committing at once makes a check-box click raise CellValueChanged right away instead of
        ' when the cell loses focus.
        If Me.dgChildItems.IsCurrentCellDirty Then
            Me.dgChildItems.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes a form shown as a dialog and returns Cancel to the caller.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnProcess_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProcess.Click
        If mTransferReportGenerated = False Then
            If MsgBox("You have not generated a transfer report for this session, would you like to generate that report now?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Report") = MsgBoxResult.Yes Then
                ' PerformClick runs btnReport_Click, which builds the transfer list and opens the
                ' report viewer.
                Me.btnReport.PerformClick()
            End If
        End If
        Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor show before the work starts.
        Application.DoEvents()
        ProcessObjects()

        Dim S As String = ""
        Try
            ' Central Disbursing - ACHA file generation
            If chkGenerateACHFileForTransfer.Checked = True Then
                Dim CDAchaObject As New CDAcha.CDAcha(Globals.DT.URL, Globals.DT.ConnectionString, Globals.DT.ConnectionType)
                Dim sError As String = ""
                Dim sfd As New SaveFileDialog
                sfd.DefaultExt = "txt"
                sfd.FileName = "CDACHA" & Date.Today.ToString("MMddyyyyhhmmss") & ".txt"
                ' The ACH file is dated with the picker's date.
                mTransferDate = dtpTransferDate.Value.Date
                If sfd.ShowDialog = DialogResult.OK Then
                    S = sfd.FileName
                    ' On failure, S is cleared so the file is not opened later. The report below
                    ' still runs whether the ACH step worked or not.
                    If CDAchaObject.BuildACHFile(mARTransferObjects, mDS, Globals.gMgmtCO.Name, mHiddenExpenseGLAccountID, mTransferDate, sError, sfd.FileName) = False Then
                        Cursor = Cursors.Default
                        Application.DoEvents()
                        MsgBox(sError, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        S = ""
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End Try

        ' Runs the report again over the same transfer list and keeps its HTML for the ReportHTML
        ' property.
        Dim rBal As New Reports.CentralDisbursingTransferReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), mARTransferObjects, "Central Disbursing Transfer Report", chkPageBreak.Checked)
        With rBal
            Dim sError As String = ""
            .RunReport(sError)
            mReportHTML = rBal.ReportHTML
            If S <> "" Then
                ' Process.Start opens the saved ACH file with the shell's default program for its
                ' extension.
                Process.Start(S)
            End If
            Me.DialogResult = DialogResult.OK
        End With

    End Sub

    Private Sub ProcessObjects()
        ' A new list on each call, so the result always matches the current check boxes.
        mARTransferObjects = New ArrayList
        Dim dgr As DataGridViewRow
        For Each dgr In Me.dgTransfers.Rows
            If dgr.Cells(colSelected.Index).Value = True Then
                Dim pto As Common_Objects.ParentTransferObject = CType(dgr.Tag, Common_Objects.ParentTransferObject)
                ' Each chosen transfer is stamped with the GL account ID that was passed to the
                ' constructor before it goes into the list.
                pto.HiddenExpenseGLAccountID = mHiddenExpenseGLAccountID
                mARTransferObjects.Add(pto)
            End If
        Next
    End Sub

    Private Sub btnReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReport.Click
        ProcessObjects()
        Dim rBal As New Reports.CentralDisbursingTransferReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), mARTransferObjects, "Central Disbursing Transfer Report", chkPageBreak.Checked)
        With rBal
            Dim sError As String = ""
            .RunReport(sError)
            ' The viewer is shown without blocking, so the preview stays usable while the report
            ' is open.
            Dim frm As New Reports.frmReportViewer(rBal, False)
            frm.Show()
            frm.BringToFront()
            mTransferReportGenerated = True
        End With
    End Sub
    Private Sub frmCDTransferPreview_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' Paints a gradient over the whole client area each time the form repaints.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
