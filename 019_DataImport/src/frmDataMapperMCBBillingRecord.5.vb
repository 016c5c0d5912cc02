' Maps columns of a loaded source sheet onto destination columns by drag and drop, then tests and
' runs a billing record import. Each source row's Tag holds a Column whose DestinationCols list
' records its links. TestImport inverts those links into each destination's SourceCols and, on
' success, leaves the tested Import in mImport for ShowTestedData and the run. A DevExpress grid
' holds per-client billing matrix defaults, with a lookup editor built and cached for each client.
' Edits set mImportProcess.Changed, which CheckForChanges reads to decide whether to ask about
' saving.
Imports MCBClasses
Imports AlmeVo.xNullFunctions
Imports CommonClasses.GuidEncoder
Imports AlmeVo
Imports DevExpress.XtraEditors.Controls

Partial Public Class frmDataMapperMCBBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm


#Region " Drag and Drop "

    ''' <summary>
    ''' Links the dragged source column to the destination column in the currently selected row,
    ''' which DragOver selects as the pointer moves; the hit test only confirms the drop landed on a
    ''' row. Errors are shown in a message box rather than raised.
    ''' </summary>
    Private Sub dgDestination_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgDestination.DragDrop

        Try
            If e.Data.GetDataPresent(GetType(DataGridViewRow)) Then

                ' The mouse locations are relative to the screen, so they must be 
                ' converted to client coordinates. 
                Dim clientPoint As Point = dgDestination.PointToClient(New Point(e.X, e.Y))

                Dim ht As DataGridView.HitTestInfo = dgDestination.HitTest( _
                clientPoint.X, clientPoint.Y)
                If ht.RowIndex >= 0 Then

                    Dim rowToAdd As DataGridViewRow = CType(e.Data.GetData( _
                    GetType(DataGridViewRow)), DataGridViewRow)
                    ' Links are stored on the source Column as a list of destination Column tags;
                    ' TestImport later inverts this into each destination's SourceCols.
                    Dim newCol As Column = CType(rowToAdd.Tag, Column)
                    ' Dropping the same source on the same destination twice leaves one link and
                    ' does not raise mLinkCount again.
                    If Not newCol.DestinationCols.Contains(dgDestination. _
                    SelectedRows(0).Tag) Then
                        newCol.DestinationCols.Add(dgDestination.SelectedRows(0).Tag)
                        mLinkCount += 1
                    End If

                    newCol.SetColor()
                End If
            End If

            ' The flag is set even when the drop carried no row or missed every row, so
            ' CheckForChanges will still ask to save.
            mImportProcess.Changed = True
            Me.Refresh()

        Catch ex As Exception

            MsgBox(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Sets the drop effect and keeps the row under the pointer selected, so that DragDrop's
    ''' SelectedRows(0) is the drop target.
    ''' </summary>
    Private Sub dgDestination_DragOver( _
    ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) _
    Handles dgDestination.DragOver

        ' Check whether the dragged user actually has any row in it to insert.
        If e.Data.GetDataPresent(GetType(DataGridViewRow)) Then

            ' A row that already belongs to the destination grid cannot be linked to itself, so
            ' the drop is refused.
            Dim rowToMove As DataGridViewRow = CType(e.Data.GetData(GetType(DataGridViewRow)), DataGridViewRow)

            ' Check whether the dragged user is being dragged over itself. 
            ' In this case, return because no move is actually being performed. 
            If dgDestination.Rows.Contains(rowToMove) Then

                e.Effect = DragDropEffects.None
                Return
            End If

            ' The mouse locations are relative to the screen, so they must be 
            ' converted to client coordinates. 
            Dim clientPoint As Point = dgDestination.PointToClient(New Point(e.X, e.Y))

            ' Scrolls the rows so that the user is visible when mouse cursor is dragged and 
            ' mouse pointer is near the top/bottom of the DataGridView. 

            ' Get the row index of the user under the mouse pointer.  
            Dim hti As DataGridView.HitTestInfo = dgDestination.HitTest(clientPoint.X, clientPoint.Y)
            ' The index is -1 when no rows are displayed, and reading Rows(-1) below would throw,
            ' so the drop is refused first.
            If dgDestination.FirstDisplayedScrollingRowIndex < 0 Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If
            Dim dr As DataGridViewRow = dgDestination.Rows(dgDestination.FirstDisplayedScrollingRowIndex)
            If ((hti.RowIndex = dgDestination.FirstDisplayedScrollingRowIndex)) Then

                dr.Cells(0).Selected = True
            ElseIf ((hti.RowIndex < 0) And (clientPoint.Y <= dgDestination.ColumnHeadersHeight)) Then

                ' With the pointer over the column header and rows hidden above, the row just
                ' above the first visible one is selected and the hit test is taken again.
                If (dgDestination.FirstDisplayedScrollingRowIndex > 0) Then

                    dr = dgDestination.Rows(dgDestination.FirstDisplayedScrollingRowIndex - 1)
                    dr.Cells(0).Selected = True

                    hti = dgDestination.HitTest(clientPoint.X, clientPoint.Y)

                End If

            End If

            ' See whether the dragged user is being dragged over another valid row. If not 
            ' then select the row.

            If hti.RowIndex >= 0 Then
                ' Selecting the first cell of the hovered row is what makes it the row that
                ' DragDrop reads through SelectedRows(0).
                dgDestination.Rows(hti.RowIndex).Cells(0).Selected = True

                ' Check whether if there is any row selected on the DataGridView. If there
                ' is select the mouse pointer on the DataGridView. 

                If (dgDestination.SelectedRows.Count > 0) Then
                    e.Effect = DragDropEffects.Link
                    e.Effect = DragDropEffects.Move
                Else
                    e.Effect = DragDropEffects.None
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Both grids share this handler, and the grid that was sorted is passed on to
    ''' ResizeRedrawHandler.
    ''' </summary>
    Private Sub dgExcelSource_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgExcelSource.Sorted, dgDestination.Sorted
        ResizeRedrawHandler(sender)
    End Sub

#End Region

    Private Sub btnTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTest.Click
        Dim erMsg As String = ""

        If cmbImporttype.SelectedItem Is Nothing Then
            'no Import type selected
            MsgBox("You must first select an import type to run.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Globals.gBrandName)
            Exit Sub
        End If


        ' DoEvents lets the wait cursor paint before the test, which runs on the UI thread.
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        If Not TestImport(erMsg) Then
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            ' A missing required source is reported inside TestImport and leaves erMsg empty, so
            ' no second box appears here.
            If erMsg <> "" Then MsgBox(erMsg, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Globals.gBrandName)
        Else
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            Dim result As MsgBoxResult = MsgBox("Test Succeeded, would you like to see the results?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Success")
            If result = MsgBoxResult.Yes Then
                ShowTestedData()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a fresh Import, checks that each required destination has a source, rebuilds the
    ''' destination-to-source links, then tests against an empty clone of the destination table and
    ''' a copy of the source sheet. Every failure path sets mImport to Nothing and returns False;
    ''' success leaves the tested Import in mImport.
    ''' </summary>
    Private Function TestImport(ByRef erMsg As String) As Boolean
        Try
            mImport = New Import(Globals.gCore)

            'Here we need to verify that we dont' have an empty required column.
            For Each nre As DataGridViewRow In dgDestination.Rows
                ' Each destination row's Tag must be a Column; otherwise DirectCast throws and the
                ' Catch below returns the exception message.
                Dim col As Column = DirectCast(nre.Tag, Column)
                If col.IsRequired Then
                    Dim hasSource As Boolean = False
                    For Each nrs As DataGridViewRow In dgExcelSource.Rows
                        Dim col2 As Column = DirectCast(nrs.Tag, Column)
                        If col2.DestinationCols.Contains(col) Then
                            hasSource = True
                            Exit For
                        End If
                    Next
                    If Not hasSource Then
                        MsgBox("A source must be specified for all required columns." & vbCrLf & _
                               "The destination column '" & col.DisplayColumnName & "' has no source specified.", MsgBoxStyle.Information, Globals.gBrandName)
                        mImport = Nothing
                        Return False
                    End If
                End If
            Next

            For Each nr As DataGridViewRow In dgDestination.Rows
                Dim dCol As Column = DirectCast(nr.Tag, Column)

                ' Clearing first keeps repeated tests from piling up links: with source A linked
                ' to X, each test leaves X.SourceCols holding A exactly once.
                dCol.SourceCols.Clear()

                For Each nrs As DataGridViewRow In dgExcelSource.Rows
                    Dim srcCol As Column = DirectCast(nrs.Tag, Column)
                    If srcCol.DestinationCols.Contains(dCol) AndAlso Not dCol.SourceCols.Contains(srcCol) Then
                        dCol.SourceCols.Add(srcCol)
                    End If
                Next

            Next

            ' Clone copies only the structure, so the destination starts with no rows; Copy gives
            ' the source its own rows. The header and first-data-row options were applied to the
            ' sheet when it was evaluated, so the copy is passed on as it is.
            Dim destData As DataTable = mDS.Tables(0).Clone
            Dim srcData As DataTable = mExDS.Tables(0).Copy

            ' A failure message from the import is prefixed with "Test Failed: " before it goes
            ' back to the caller.
            If Not mImport.TestImport(mImportProcess.DestinationCols, destData, srcData, erMsg, mImportProcess,
                                      False, 0) Then
                erMsg = "Test Failed: " & erMsg
                mImport = Nothing
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            erMsg = ex.Message
            mImport = Nothing
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Any edit in the client defaults grid marks the loaded process as changed.
    ''' </summary>
    Private Sub clientDefaultsgv_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles clientDefaultsgv.CellValueChanged
        If mImportProcess IsNot Nothing Then
            mImportProcess.Changed = True
        End If

        Dim dataRow As DataRow = clientDefaultsgv.GetDataRow(e.RowHandle)
    End Sub


    ''' <summary>
    ''' Only the billing matrix column may open an editor; the field name is compared without regard
    ''' to case.
    ''' </summary>
    Private Sub gvItems_ShowingEditor(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles clientDefaultsgv.ShowingEditor

        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        Dim currentColumn As DevExpress.XtraGrid.Columns.GridColumn = view.FocusedColumn

        If Not String.Equals(currentColumn.FieldName.ToLower, BILLING_MATRIX_ID_COLUMN_NAME.ToLower) Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Gives each billing matrix cell an editor for its own client. Editors are built once per
    ''' client id and cached in RepositoryItems: a lookup of that client's billing items, or a
    ''' read-only text box when the client has none. An empty cell is also filled from the client's
    ''' saved default, together with its account and cost center.
    ''' </summary>
    Private Sub gvItems_CustomRowCellEdit(sender As Object, e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles clientDefaultsgv.CustomRowCellEdit

        If e.Column.FieldName = BILLING_MATRIX_ID_COLUMN_NAME Then

            ' sender is typed Object, so this call is late bound.
            Dim clientId = sender.GetRowCellValue(e.RowHandle, "ClientID") 'to fetch the billing items for a particular client from the billingItems table

            If clientId IsNot Nothing Then

                If Not RepositoryItems.ContainsKey(clientId) Then

                    ' The client id is written straight into the filter expression, for example
                    ' "ClientID = 42".
                    Dim billingItems = mBillingItemsTable.Select($"ClientID = {clientId}")

                    If billingItems.Any Then
                        'create the data table that will be filtered for the clientId.
                        Dim billingItemsForClient As DataTable = mBillingItemsTable.Clone

                        For Each billingItem In billingItems
                            ' ImportRow copies each row into the clone, since a DataRow can belong
                            ' to only one table.
                            billingItemsForClient.ImportRow(billingItem)
                        Next

                        Dim richGridLookupEdit = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit With {
                            .DataSource = billingItemsForClient,
                            .DisplayMember = "BillingItemName",
                            .ValueMember = BILLING_MATRIX_ID_COLUMN_NAME
                        }

                        ' PopulateColumns adds one column per data source field; all but the name
                        ' are hidden, so the list shows names while the stored value is the
                        ' billing matrix id.
                        richGridLookupEdit.PopulateColumns()


                        For Each column As LookUpColumnInfo In richGridLookupEdit.Columns

                            If column.FieldName <> richGridLookupEdit.DisplayMember Then
                                column.Visible = False
                            End If
                        Next

                        richGridLookupEdit.ShowHeader = False
                        richGridLookupEdit.ShowFooter = False
                        ' The handlers are attached only when the editor is first built, so each
                        ' cached editor has them once.
                        AddHandler richGridLookupEdit.CustomDisplayText, AddressOf repositoryItemLookUpEdit_CustomDisplayText
                        AddHandler richGridLookupEdit.EditValueChanged, AddressOf combobox_EditValueChanged

                        RepositoryItems(clientId) = richGridLookupEdit

                    Else 'There is no billing matrix item defined for this client, so our repository item will be a TextEdit, showing some info in the TextEdit field like "Define billing matrix item for client first.

                        Dim repositoryItemTextEdit = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit With {
                        .NullText = "You need to create a Billing Matrix Item for this client."
                    }

                        repositoryItemTextEdit.ReadOnly = True

                        RepositoryItems(clientId) = repositoryItemTextEdit

                    End If

                End If

                ' The cached editor is assigned on every call, including the call that built it.
                e.RepositoryItem = RepositoryItems(clientId)


                ' Once a default is written the cell is no longer DBNull, so this fill happens
                ' once per row.
                If clientDefaultsgv.GetRowCellValue(e.RowHandle, BILLING_MATRIX_ID_COLUMN_NAME) Is DBNull.Value Then

                    ' If mMasterClientDefaults or its list is Nothing, the null-conditional chain
                    ' yields Nothing and nothing is filled.
                    Dim ClientDefault = mMasterClientDefaults?.ClientDefaults?.Find(Function(x) x.ClientID.Equals(clientId))
                    If ClientDefault IsNot Nothing Then
                        ' A client with no billing items has the text editor, so no default is
                        ' applied for it.
                        If TypeOf (e.RepositoryItem) Is DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit Then

                            Dim billingItemId As Integer = ClientDefault.BillingItemId

                            clientDefaultsgv.SetRowCellValue(e.RowHandle, e.Column, billingItemId)

                            'Set the accountandCostCenterBasedOnBillingID.

                            Dim billingRow = DirectCast(DirectCast(RepositoryItems(clientId), DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit).DataSource, DataTable).AsEnumerable.FirstOrDefault(Function(x) x.Field(Of Integer)(BILLING_MATRIX_ID_COLUMN_NAME) = billingItemId)

                            If billingRow IsNot Nothing Then
                                Dim billingAccount As String = billingRow("AccountName").ToString
                                Dim billingCostCenter As String = billingRow("CostCenterName").ToString

                                clientDefaultsgv.SetRowCellValue(e.RowHandle, "AccountName", billingAccount)
                                clientDefaultsgv.SetRowCellValue(e.RowHandle, "CostCenterName", billingCostCenter)

                            End If

                        End If
                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a prompt only when no item is chosen; any other value keeps its normal display text.
    ''' </summary>
    Private Sub repositoryItemLookUpEdit_CustomDisplayText(sender As Object, e As CustomDisplayTextEventArgs)
        If e.Value Is Nothing OrElse TypeOf (e.Value) Is DBNull Then
            e.DisplayText = "Select a Billing Matrix Item"
        End If
    End Sub

    ''' <summary>
    ''' When a billing item is picked in a lookup, copies that item's account and cost center to the
    ''' focused row of the grid that hosts the editor. The item is searched in the editor's own data
    ''' source, which holds only the current client's items.
    ''' </summary>
    Private Sub combobox_EditValueChanged(sender As Object, e As EventArgs)

        If mImportProcess IsNot Nothing Then
            mImportProcess.Changed = True
        End If

        Dim clientDefaultCombobox As DevExpress.XtraEditors.LookUpEdit = DirectCast(sender, DevExpress.XtraEditors.LookUpEdit)

        Dim billingItemId = clientDefaultCombobox.EditValue


        ' A cleared lookup gives Nothing, and then the row is left as it is.
        If billingItemId IsNot Nothing Then

            'get account and cost center:
            Dim newAccountName As String
            Dim newCostCenter As String

            Dim billingRow As DataRow = DirectCast(clientDefaultCombobox.Properties.DataSource, DataTable).AsEnumerable.FirstOrDefault(Function(x) x.Field(Of Integer)(BILLING_MATRIX_ID_COLUMN_NAME) = billingItemId)

            If billingRow IsNot Nothing Then
                newAccountName = billingRow("AccountName").ToString
                newCostCenter = billingRow("CostCenterName").ToString

                ' The in-place editor's Parent is the GridControl, and its MainView is the view
                ' being edited.
                Dim ChildGridView As DevExpress.XtraGrid.Views.Grid.GridView = DirectCast(DirectCast(clientDefaultCombobox.Parent, DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                Dim FocusedRowHandle As Integer = ChildGridView.FocusedRowHandle


                ChildGridView.SetRowCellValue(FocusedRowHandle, "AccountName", newAccountName)
                ChildGridView.SetRowCellValue(FocusedRowHandle, "CostCenterName", newCostCenter)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills each client row with that client's first billing item of the chosen billing type,
    ''' along with its account and cost center. On the first call only rows with no billing matrix
    ''' item are filled, so loaded values stay; later calls overwrite every row for which a match
    ''' exists. For example, a row loaded with id 7 keeps 7 on the first call but takes the matching
    ''' item on the next.
    ''' </summary>
    Private Sub cmbBillingType_EditValueChanged(sender As Object, e As EventArgs) Handles cmbBillingTypes.EditValueChanged

        If mImportProcess IsNot Nothing Then
            mImportProcess.Changed = True
        End If

        Dim billingType As MCBClasses.MCBBillingType = cmbBillingTypes.EditValue

        For r As Integer = 0 To clientDefaultsgv.RowCount - 1

            ' Visible positions are turned into row handles, so rows are visited in the grid's
            ' current order.
            Dim currentRowHandle As Integer = clientDefaultsgv.GetRowHandle(r)

            'Do this only for those rows that have not got a billing matrix item populated
            'Also, we should not override items on the first time load.
            If clientDefaultsgv.GetRowCellValue(currentRowHandle, BILLING_MATRIX_ID_COLUMN_NAME) Is DBNull.Value OrElse Not isFirstTimeLoad Then
                Dim clientID As Object = iNull(clientDefaultsgv.GetRowCellValue(currentRowHandle, "ClientID"), 0, True)

                'get the first item from billing Items Table with clientID and the selected billing type.

                Dim billingRow As DataRow = mBillingItemsTable.AsEnumerable.FirstOrDefault(Function(x) x.Field(Of Integer)("ClientID") = clientID AndAlso
                                                x.Field(Of Integer)("BillingTypeID") = billingType.BillingTypeID)

                ' Rows whose client has no item of this type keep their current values.
                If billingRow IsNot Nothing Then

                    'Set the BillingID and also the Account Name and CostCenter Name.
                    clientDefaultsgv.SetRowCellValue(currentRowHandle, BILLING_MATRIX_ID_COLUMN_NAME, billingRow(BILLING_MATRIX_ID_COLUMN_NAME))

                    clientDefaultsgv.SetRowCellValue(currentRowHandle, "AccountName", billingRow("AccountName"))
                    clientDefaultsgv.SetRowCellValue(currentRowHandle, "CostCenterName", billingRow("CostCenterName"))

                End If

            End If
        Next
        ' Cleared after the loop, so only the very first call keeps existing ids.
        isFirstTimeLoad = False
    End Sub


    Private Sub gvItems_CustomDrawCell(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles clientDefaultsgv.CustomDrawCell

        If e.Column.FieldName = "GLAccount" Then

        End If
    End Sub


    ''' <summary>
    ''' Opens the test results modally. It relies on mImport from a successful TestImport, and
    ''' btnTest_Click calls it only then.
    ''' </summary>
    Private Sub ShowTestedData()

        Dim sources As New ArrayList
        For Each nr As DataGridViewRow In dgExcelSource.Rows
            sources.Add(nr.Tag)
        Next

        ' The source columns are passed in grid order, together with the row-range options the run
        ' would use.
        Dim f As New frmShowTestData(mImportProcess.DestinationCols, sources, mImport.DTResults, mExDS.Tables(0), chkImportSpecific.Checked, CType(ndStartingRow.Value, Integer), CType(ndEndingRow.Value, Integer), False, 0, mImport)
        f.ShowDialog()
    End Sub


    ''' <summary>
    ''' With a header, the first data row is put one below it; without one it takes the header row's
    ''' number. For example, header row 3 gives 4 when checked and 3 when unchecked.
    ''' </summary>
    Private Sub chkIncludesHeader_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIncludesHeader.CheckedChanged
        If chkIncludesHeader.Checked Then
            ndHeaderRow.Enabled = True
            ndFirstDataRow.Value = ndHeaderRow.Value + 1
        Else
            ndHeaderRow.Enabled = False
            ndFirstDataRow.Value = ndHeaderRow.Value
        End If
    End Sub


    ''' <summary>
    ''' Keeps this box and chkImportAll opposite each other. Each handler changes the other box only
    ''' when needed, so the cross-calls stop after one step: checking this box clears All, and All's
    ''' handler then finds this box checked and does nothing.
    ''' </summary>
    Private Sub chkImportSpecific_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkImportSpecific.CheckedChanged
        If chkImportSpecific.Checked Then
            If chkImportAll.Checked Then
                chkImportAll.Checked = False
            End If
            ' The start and end rows apply only to a specific range, so they are enabled only
            ' here.
            ndStartingRow.Enabled = True
            ndEndingRow.Enabled = True
        Else
            If Not chkImportAll.Checked Then
                chkImportAll.Checked = True
            End If
            ndStartingRow.Enabled = False
            ndEndingRow.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Mirror of chkImportSpecific_CheckedChanged, so exactly one of the two boxes stays checked.
    ''' </summary>
    Private Sub chkImportAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkImportAll.CheckedChanged
        If chkImportAll.Checked Then
            If chkImportSpecific.Checked Then
                chkImportSpecific.Checked = False
            End If
        Else
            If Not chkImportSpecific.Checked Then
                chkImportSpecific.Checked = True
            End If
        End If
    End Sub


    Private Sub btnRunImport_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim erMsg As String = ""

        If cmbImporttype.SelectedItem Is Nothing Then
            'no Import type selected
            MsgBox("You must first select an import type to run.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Globals.gBrandName)
            Exit Sub
        End If


        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        ' The import is tested again before every run, so the current links, options and data are used.
        If Not TestImport(erMsg) Then
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            MsgBox("The import process cannot continue, please run the test operation first to check for issues.", vbInformation + MsgBoxStyle.OkOnly, Globals.gBrandName)
            Exit Sub
        End If

        ' The range arguments are read even when a full import is chosen;
        ' chkImportSpecific.Checked tells RunImport which applies. erMsg is filled by RunImport on
        ' failure.
        If Not mImport.RunImport(False, True, chkImportSpecific.Checked, CType(ndStartingRow.Value, Integer), CType(ndEndingRow.Value, Integer), False, 0, erMsg) Then
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            MsgBox(erMsg, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Globals.gBrandName)
            Exit Sub
        Else
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            ' The run can succeed while individual rows fail; those rows appear in ErrorTable and
            ' are shown in a separate dialog.
            If mImport.ErrorTable.Rows.Count > 0 Then
                MsgBox("The import has completed, but some data failed to import.", vbInformation + MsgBoxStyle.OkOnly, Globals.gBrandName)

                Dim f As New frmErrorView(mImport.ErrorTable)
                f.ShowDialog()
            Else
                MsgBox("The import process has completed successfully.", vbInformation + MsgBoxStyle.OkOnly, Globals.gBrandName)
            End If

        End If
        Cursor.Current = Cursors.Default
        Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Returns True when the caller may go on, and False to stay on the form. The user is asked
    ''' only when Changed is set; otherwise the answer counts as No. Yes needs a process name, then
    ''' copies the form into the process and saves it. Cancel returns False, and with no process
    ''' loaded the result is True.
    ''' </summary>
    Private Function CheckForChanges() As Boolean
        If mImportProcess IsNot Nothing Then
            ' we were editing an existing Import Definition
            Dim ans As MsgBoxResult = MsgBoxResult.No
            If mImportProcess.Changed Then
                ans = MsgBox("Do you wish to save your changes to this process.", MsgBoxStyle.YesNoCancel, "Save")
            End If

            Select Case ans
                Case MsgBoxResult.Yes
                    If txtProcessName.Text = "" Then
                        MsgBox("A process name must be specified before saving.", MsgBoxStyle.Information, Globals.gBrandName)
                        ' Invoke moves the focus call onto the control's thread when this runs on
                        ' another thread.
                        If txtProcessName.InvokeRequired Then
                            txtProcessName.Invoke(Sub() txtProcessName.Focus())
                        Else
                            txtProcessName.Focus()
                        End If
                        Return False
                    Else
                        ' The form's current settings are copied into the process before it is
                        ' saved.
                        SetImportProcessProperties()

                        Dim msg As String = ""
                        If Not mImportProcess.SaveProcess(msg) Then
                            MsgBox(msg, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Globals.gBrandName)
                            Return False
                        Else
                            Return True
                        End If
                    End If

                Case MsgBoxResult.No
                    ' An id of zero or less marks a definition that was never saved, so declining
                    ' to save drops it from the list. Other No answers fall through to the final
                    ' Return True.
                    If mImportProcess.ImportDefinitionID <= 0 AndAlso mArImportDefinitions.Contains(mImportProcess) Then
                        mArImportDefinitions.Remove(mImportProcess)
                        Return True
                    End If
                Case MsgBoxResult.Cancel
                    Return False
            End Select
        End If
        Return True
    End Function

End Class
