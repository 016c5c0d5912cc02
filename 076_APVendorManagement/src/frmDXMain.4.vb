' Loads the vendor table into the main grid and drives the vendor tree list and vendor detail
' control for the vendor management form. LoadDataGrid reorders, filters and binds the shared
' "Vendors" table in mDS using the column list in mVSSettings. PopulateSearchableTaxIDs hands that
' same table to the tax ID search data. The _THREADSAFE helpers move each tree list or
' detail-control operation onto the form's thread with Me.Invoke. Two tvMain handlers resolve the
' Vendor behind a node, one to load it into uVend and one to style its cells. Every method is
' wrapped in the same Enter, Fault and Log timing calls.
Imports System.Reflection
Imports APClasses
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid.Columns
Imports Common_Objects

Partial Public Class frmDXMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Strikeout font built by GetStrikeoutFont and kept between cell-style events, so a new Font
    ''' is not made on every draw.
    ''' </summary>
    Private mStrikeoutFont As Drawing.Font

    ''' <summary>
    ''' Returns the cached strikeout font when its name, size and unit match baseFont, and builds a
    ''' new one otherwise. For example, two draws with an 8.25pt base font share one instance, and a
    ''' later 9pt base font replaces the cache. Font style is not part of the comparison.
    ''' </summary>
    Private Function GetStrikeoutFont(ByVal baseFont As Drawing.Font) As Drawing.Font
        If mStrikeoutFont Is Nothing OrElse mStrikeoutFont.Name <> baseFont.Name OrElse mStrikeoutFont.Size <> baseFont.Size OrElse mStrikeoutFont.Unit <> baseFont.Unit Then
            mStrikeoutFont = New Drawing.Font(baseFont, FontStyle.Strikeout)
        End If
        Return mStrikeoutFont
    End Function


    ''' <summary>
    ''' Passes the "Vendors" table and the DECRYPT64 function, as a delegate, to the shared tax ID
    ''' search data. Nothing is done when mDS has not been loaded. LoadDataGrid can remove inactive
    ''' rows from this same table, so calling this before or after LoadDataGrid decides whether
    ''' those rows are in the table it receives.
    ''' </summary>
    Private Sub PopulateSearchableTaxIDs()

        ' The Enter call, the Fault call in Catch and the Log call in Finally are the timing and
        ' logging pattern used by every method here. The elapsed time is logged on success and on
        ' failure.
        Call LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), _
                                                   "AP.Manage Vendors", _
                                                   False _
                                                  )

        Dim sW As Stopwatch
        sW = Stopwatch.StartNew()

        Try
            If Not mDS Is Nothing Then
                AlmeVo.VendorTaxIdSearchData _
                    .Populate(mDS.Tables("Vendors"), _
                              AddressOf SharedObjects.Functions.DECRYPT64 _
                             )
            End If

        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), _
                                                       ex _
                                                      )
            ' A bare Throw rethrows the original exception with its stack trace intact, after the
            ' fault is logged.
            Throw
        Finally
            Call sW.Stop()
            Call LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _
                                                     sW.ElapsedMilliseconds, _
                                                     "AP.Manage Vendors" _
                                                    )
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the shared "Vendors" table. It unbinds the grid, puts the table
    ''' columns in the saved order, removes inactive rows if they are hidden, rebinds, and then
    ''' shows only the saved columns. bSuspendColumnPersist stays True for the whole rebuild and is
    ''' cleared in Finally, even when an exception escapes.
    ''' </summary>
    Public Sub LoadDataGrid()
        Call LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), _
                                                   "AP.Manage Vendors", _
                                                   False _
                                                  )

        Dim sW As Stopwatch
        sW = Stopwatch.StartNew()

        Try
            'Column Persist
            Me.bSuspendColumnPersist = True


            ' Unbinds first, so the grid is not attached to the table while its columns are
            ' reordered and its rows removed.
            gcMain.DataSource = Nothing

            ' When this condition is false the grid is left unbound, and only the row label below
            ' is updated.
            If Me.bSuccess AndAlso Not Me.mDS.Tables("Vendors") Is Nothing Then
                'Stylistic
                gcMain.Text = "Loading data.  Please wait..."
                ' Lets the "please wait" text paint before the long rebind blocks the UI thread.
                Application.DoEvents()

                Dim mDT As DataTable
                mDT = Me.mDS.Tables("Vendors")

                ' Moves each saved column to its position in the list. A name the table lacks
                ' returns Nothing from the column indexer and is skipped. The ordinal is clamped
                ' to the last column: with 5 saved names and 3 table columns, J = 4 becomes
                ' ordinal 2.
                For J As Int32 = 0 To mVSSettings.ColumnList.Count - 1
                    Dim oDC As DataColumn
                    oDC = mDT.Columns(mVSSettings.ColumnList(J))
                    If oDC Is Nothing = False Then
                        oDC.SetOrdinal(Math.Min(J, mDT.Columns.Count - 1))
                    End If
                Next

                ' Commits pending row changes before rows are removed below.
                mDT.AcceptChanges()


                If Not Me.mShowInactiveNodes Then
                    ' Select returns an array snapshot, so removing rows from mDT.Rows does not
                    ' disturb this loop. The rows are removed from the mDS table itself, not from
                    ' a copy, so they stay gone until the data set is reloaded.
                    For Each S As DataRow In mDT.Select("IsActive = 0")
                        mDT.Rows.Remove(S)
                    Next
                End If


                gcMain.DataSource = mDT


                'Column Persist
                For Each G As GridColumn In Me.gvMain.Columns
                    ' A grid column is visible only when its field name is in the saved column
                    ' list. This applies to all columns, including ones the reorder loop skipped.
                    G.Visible = mVSSettings.ColumnList.Contains(G.FieldName)
                Next

                ' Sizes columns after visibility is set, so only the shown columns are fitted.
                Me.gvMain.BestFitColumns()

            End If

            ' Runs whether or not the table was bound, and reports the view's row count after the
            ' rebuild.
            lblRows.Text = "Rows = " & Me.gvMain.RowCount

        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), _
                                                       ex _
                                                      )
            Throw
        Finally
            'Column Persist
            Me.bSuspendColumnPersist = False
            Call sW.Stop()
            Call LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _
                                                     sW.ElapsedMilliseconds, _
                                                     "AP.Manage Vendors" _
                                                    )
        End Try

    End Sub

    ''' <summary>
    ''' Sets the focused node of tv. When the caller is not on the control's thread, it re-invokes
    ''' itself through Me.Invoke, and the second pass takes the Else branch. Invoke is synchronous,
    ''' so the caller waits until the focus change is done. Enter and Log run on both passes.
    ''' </summary>
    Private Sub TreeListFocusedNode_THREADSAFE(ByRef tv As DevExpress.XtraTreeList.TreeList, ByRef n As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Call LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), _
                                                   "AP.Manage Vendors", _
                                                   {tv, n}, _
                                                   False _
                                                  )

        Dim sW As Stopwatch
        sW = Stopwatch.StartNew()

        Try
            If tv.InvokeRequired Then

                'Call ME (_with different parameters_) on the GUI thread.

                Dim d As New DEL_TreeListFocusedNode(AddressOf TreeListFocusedNode_THREADSAFE)

                ' The argument array must match the delegate's parameter order, which is tv then
                ' n.
                Me.Invoke(d, New Object() {tv, n})
            Else

                tv.FocusedNode = n


            End If
        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), _
                                                       ex _
                                                      )
            Throw
        Finally
            Call sW.Stop()
            Call LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _
                                                     sW.ElapsedMilliseconds, _
                                                     "AP.Manage Vendors" _
                                                    )
        End Try
    End Sub

    ''' <summary>
    ''' Binds tv to dSource on the UI thread and keys nodes by the "VendorID" field. ParentFieldName
    ''' is cleared, so no parent column is set for building a hierarchy from the source.
    ''' </summary>
    Private Sub TreeListDataSource_THREADSAFE(ByRef tv As DevExpress.XtraTreeList.TreeList, ByRef dSource As Object)
        Call LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), _
                                                   "AP.Manage Vendors", _
                                                   {tv, dSource}, _
                                                   False _
                                                  )

        Dim sW As Stopwatch
        sW = Stopwatch.StartNew()

        Try
            If tv.InvokeRequired Then

                'Call ME (_with different parameters_) on the GUI thread.

                Dim d As New DEL_TreeListDataSource(AddressOf TreeListDataSource_THREADSAFE)

                Me.Invoke(d, New Object() {tv, dSource})
            Else

                ' The data source is assigned before the key and parent fields are set on the
                ' tree.
                tv.DataSource = dSource
                tv.KeyFieldName = "VendorID"
                tv.ParentFieldName = Nothing
            End If
        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), _
                                                       ex _
                                                      )
            Throw
        Finally
            Call sW.Stop()
            Call LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _
                                                     sW.ElapsedMilliseconds, _
                                                     "AP.Manage Vendors" _
                                                    )
        End Try
    End Sub

    ''' <summary>
    ''' Repaints tv on the UI thread. When called off that thread, it re-enters itself through
    ''' Me.Invoke in the same way as the other helpers.
    ''' </summary>
    Private Sub TreeListRefresh_THREADSAFE(ByRef tv As DevExpress.XtraTreeList.TreeList)
        Call LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), _
                                                   "AP.Manage Vendors", _
                                                   {tv}, _
                                                   False _
                                                  )

        Dim sW As Stopwatch
        sW = Stopwatch.StartNew()

        Try
            If tv.InvokeRequired Then

                'Call ME (_with different parameters_) on the GUI thread.

                Dim d As New DEL_TreeListRefresh(AddressOf TreeListRefresh_THREADSAFE)

                Me.Invoke(d, New Object() {tv})
            Else

                tv.Refresh()

            End If
        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), _
                                                       ex _
                                                      )
            Throw
        Finally
            Call sW.Stop()
            Call LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _
                                                     sW.ElapsedMilliseconds, _
                                                     "AP.Manage Vendors" _
                                                    )
        End Try
    End Sub


    ''' <summary>
    ''' Does the same work as TreeListFocusedNode_THREADSAFE: it sets FocusedNode on the UI thread.
    ''' It has its own delegate type.
    ''' </summary>
    Private Sub TreeListSelectedNode_THREADSAFE(ByRef tv As DevExpress.XtraTreeList.TreeList, ByRef n As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Call LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), _
                                                   "AP.Manage Vendors", _
                                                   {tv, n}, _
                                                   False _
                                                  )

        Dim sW As Stopwatch
        sW = Stopwatch.StartNew()

        Try
            If tv.InvokeRequired Then

                'Call ME (_with different parameters_) on the GUI thread.

                Dim d As New DEL_TreeListSelectedNode(AddressOf TreeListSelectedNode_THREADSAFE)

                Me.Invoke(d, New Object() {tv, n})
            Else
                tv.FocusedNode = n

            End If
        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), _
                                                       ex _
                                                      )
            Throw
        Finally
            Call sW.Stop()
            Call LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _
                                                     sW.ElapsedMilliseconds, _
                                                     "AP.Manage Vendors" _
                                                    )
        End Try
    End Sub

    ''' <summary>
    ''' Appends a node under pn on the UI thread and returns it. When the call is marshalled, the
    ''' node comes back as the Object result of Me.Invoke and is cast back with DirectCast. A
    ''' Nothing nodeData fails at ToString, and the fault is logged and rethrown.
    ''' </summary>
    Private Function TreeListAppendNode_THREADSAFE(ByRef tv As DevExpress.XtraTreeList.TreeList, ByRef nodeData As Object, ByRef pn As TreeListNode) As TreeListNode

        Call LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), _
                                                   "AP.Manage Vendors", _
                                                   {tv, nodeData, pn}, _
                                                   False _
                                                  )

        Dim sW As Stopwatch
        sW = Stopwatch.StartNew()

        Try
            If tv.InvokeRequired Then

                'Call ME (_with different parameters_) on the GUI thread.

                Dim d As New DEL_TreeListAppendNode(AddressOf TreeListAppendNode_THREADSAFE)

                Return DirectCast(Me.Invoke(d, New Object() {tv, nodeData, pn}), TreeListNode)
            Else

                Dim oNode As DevExpress.XtraTreeList.Nodes.TreeListNode
                ' The text of nodeData is passed as the node data, and it is also written into the
                ' first column with SetValue, so column 0 shows that text.
                oNode = tv.AppendNode(nodeData.ToString, pn)
                oNode.SetValue(0, nodeData.ToString)

                Return oNode
            End If
        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), _
                                                       ex _
                                                      )
            Throw
        Finally
            Call sW.Stop()
            Call LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _
                                                     sW.ElapsedMilliseconds, _
                                                     "AP.Manage Vendors" _
                                                    )
        End Try
    End Function
    ''' <summary>
    ''' Starts a batch update on tv on the UI thread. Each call must be paired with
    ''' TreeListEndUpdate_THREADSAFE, or the tree stays locked against repainting.
    ''' </summary>
    Private Sub TreeListBeginUpdate_THREADSAFE(ByRef tv As DevExpress.XtraTreeList.TreeList)
        Call LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), _
                                                   "AP.Manage Vendors", _
                                                   {tv}, _
                                                   False _
                                                  )

        Dim sW As Stopwatch
        sW = Stopwatch.StartNew()

        Try
            If tv.InvokeRequired Then

                'Call ME (_with different parameters_) on the GUI thread.

                Dim d As New DEL_TreeListBeginUpdate(AddressOf TreeListBeginUpdate_THREADSAFE)

                Me.Invoke(d, New Object() {tv})
            Else

                tv.BeginUpdate()

            End If
        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), _
                                                       ex _
                                                      )
            Throw
        Finally
            Call sW.Stop()
            Call LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _
                                                     sW.ElapsedMilliseconds, _
                                                     "AP.Manage Vendors" _
                                                    )
        End Try
    End Sub

    ''' <summary>
    ''' Ends the batch update started by TreeListBeginUpdate_THREADSAFE on the UI thread, which lets
    ''' the tree repaint again.
    ''' </summary>
    Private Sub TreeListEndUpdate_THREADSAFE(ByRef tv As DevExpress.XtraTreeList.TreeList)
        Call LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), _
                                                   "AP.Manage Vendors", _
                                                   {tv}, _
                                                   False _
                                                  )

        Dim sW As Stopwatch
        sW = Stopwatch.StartNew()

        Try
            If tv.InvokeRequired Then

                'Call ME (_with different parameters_) on the GUI thread.

                Dim d As New DEL_TreeListEndUpdate(AddressOf TreeListEndUpdate_THREADSAFE)

                Me.Invoke(d, New Object() {tv})
            Else

                tv.EndUpdate()

            End If
        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), _
                                                       ex _
                                                      )
            Throw
        Finally
            Call sW.Stop()
            Call LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _
                                                     sW.ElapsedMilliseconds, _
                                                     "AP.Manage Vendors" _
                                                    )
        End Try
    End Sub

    ''' <summary>
    ''' Removes every node from tv on the UI thread.
    ''' </summary>
    Private Sub TreeListClear_THREADSAFE(ByRef tv As DevExpress.XtraTreeList.TreeList)
        Call LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), _
                                                   "AP.Manage Vendors", _
                                                   {tv}, _
                                                   False _
                                                  )

        Dim sW As Stopwatch
        sW = Stopwatch.StartNew()

        Try
            If tv.InvokeRequired Then

                'Call ME (_with different parameters_) on the GUI thread.

                Dim d As New DEL_TreeListClear(AddressOf TreeListClear_THREADSAFE)

                Me.Invoke(d, New Object() {tv})
            Else
                tv.Nodes.Clear()

            End If
        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), _
                                                       ex _
                                                      )
            Throw
        Finally
            Call sW.Stop()
            Call LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _
                                                     sW.ElapsedMilliseconds, _
                                                     "AP.Manage Vendors" _
                                                    )
        End Try
    End Sub

    ''' <summary>
    ''' Runs LoadForm on the vendor detail control on the UI thread. It checks uv's thread but
    ''' marshals through the form's Invoke.
    ''' </summary>
    Private Sub ucVendorInfoLoad_THREADSAFE(ByRef uv As ucVendorInfo)
        Call LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), _
                                                   "AP.Manage Vendors", _
                                                   {uv}, _
                                                   False _
                                                  )

        Dim sW As Stopwatch
        sW = Stopwatch.StartNew()

        Try
            If uv.InvokeRequired Then

                'Call ME (_with different parameters_) on the GUI thread.

                Dim d As New DEL_ucVendorInfoLoad(AddressOf ucVendorInfoLoad_THREADSAFE)

                Me.Invoke(d, New Object() {uv})
            Else

                uv.LoadForm()

            End If
        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), _
                                                       ex _
                                                      )
            Throw
        Finally
            Call sW.Stop()
            Call LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _
                                                     sW.ElapsedMilliseconds, _
                                                     "AP.Manage Vendors" _
                                                    )
        End Try
    End Sub


    ''' <summary>
    ''' When the tree focus moves, it offers to save unsaved edits in uVend, resolves the Vendor
    ''' behind the new node, and loads it into uVend. It also enables Delete only for a real vendor
    ''' and a user with the "Manage Vendors" role. Nothing happens while bIsLoading is set.
    ''' </summary>
    Private Sub tvMain_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles tvMain.FocusedNodeChanged
        Call LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), _
                                                   "AP.Manage Vendors", _
                                                   {sender, e}, _
                                                   False _
                                                  )

        Dim sW As Stopwatch
        sW = Stopwatch.StartNew()

        Try
            ' Exit Sub inside Try still runs Finally, so the timing is logged for skipped calls
            ' too.
            If Me.bIsLoading Then Exit Sub

            ' The cursor is reset on the normal path below and also when an exception is
            ' raised.
            Me.Cursor = Cursors.WaitCursor
            Cursor.Show()
            ' Lets the wait cursor appear before the save prompt or the vendor load.
            Application.DoEvents()

            'If we have any changes to save to the previous vendor then do that now
            If tvMain.FocusedNode Is Nothing = False Then

                ' The prompt appears only when uVend is in a non-None form state and the user
                ' holds the "Manage Vendors" role. Saving happens before LoadThisVendor below,
                ' while uVend still holds the previously loaded vendor.
                If uVend.State <> AlmeVo.Enums.FormStates.None AndAlso SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Vendors") Then
                    If MsgBox("Do you want to save your changes?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Save Changes") = MsgBoxResult.Yes Then
                        ' PerformClick runs the save button's own click handler, so this save
                        ' follows the same path as a manual save.
                        uVend.btnSave.PerformClick()
                    End If
                End If

                'Load this node's data
                If TypeOf tvMain.DataSource Is List(Of Vendor) Then
                    ' With a List(Of Vendor) source, the node Id is used as an index into that
                    ' list. This holds only while node Ids line up with list positions.
                    mCurVendor = DirectCast(tvMain.DataSource, List(Of Vendor))(e.Node.Id)
                Else
                    If e.Node.ParentNode Is Nothing = False Then
                        If TypeOf e.Node.Tag Is Vendor Then
                            'This is a seeded-list TreeList object
                            mCurVendor = DirectCast(e.Node.Tag, Vendor)
                        Else
                            'This is an ignored node (group)
                            mCurVendor = Nothing
                        End If
                    Else
                        'This is a group node which usually means an ignored node
                        mCurVendor = Nothing
                    End If
                End If
                ' A Nothing vendor (a group or root node) is passed as well, so uVend is always
                ' given the current selection.
                Me.uVend.LoadThisVendor(mCurVendor)

                ' This uses And rather than AndAlso, so CheckRoleProperty is called even when
                ' mCurVendor is Nothing. The result is True only when both conditions hold.
                tsbDelete.Enabled = (mCurVendor Is Nothing = False And SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Vendors"))
            Else
                tsbDelete.Enabled = False
            End If

            Me.Cursor = Cursors.Default

            Cursor.Show()
        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), _
                                                       ex _
                                                      )
            Me.Cursor = Cursors.Default
            Throw
        Finally
            Call sW.Stop()
            Call LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _
                                                     sW.ElapsedMilliseconds, _
                                                     "AP.Manage Vendors" _
                                                    )
        End Try
    End Sub
    ''' <summary>
    ''' Styles each drawn cell from the node's Vendor, resolved the same way as in
    ''' tvMain_FocusedNodeChanged. A lookup that throws, such as an Id outside the list or a Tag
    ''' that is not a Vendor, is swallowed and leaves v as Nothing, so that cell keeps its default
    ''' look. This handler runs for every cell painted, so the timing log runs on each draw.
    ''' </summary>
    Private Sub tvMain_NodeCellStyle(sender As Object, e As DevExpress.XtraTreeList.GetCustomNodeCellStyleEventArgs) Handles tvMain.NodeCellStyle
        Call LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), _
                                                   "AP.Manage Vendors", _
                                                   {sender, e}, _
                                                   False _
                                                  )

        Dim sW As Stopwatch
        sW = Stopwatch.StartNew()

        Try
            Dim v As Vendor
            If TypeOf tvMain.DataSource Is List(Of Vendor) Then
                Try
                    v = DirectCast(tvMain.DataSource, List(Of Vendor))(e.Node.Id)
                Catch ex As Exception
                    v = Nothing

                End Try
            Else
                If e.Node.ParentNode Is Nothing = False Then
                    Try
                        ' CType on a Tag that is not a Vendor throws InvalidCastException. The
                        ' inner Catch turns that into Nothing, and a Nothing Tag becomes Nothing
                        ' without an exception.
                        v = CType(e.Node.Tag, Vendor)
                    Catch ex As Exception
                        v = Nothing

                    End Try
                Else
                    ' Root nodes are always treated as group nodes and are never styled.
                    v = Nothing
                End If
            End If

            If Not v Is Nothing Then
                If Not v.IsActive Then
                    ' The two styles stack, so an inactive vendor with expired insurance is both
                    ' struck out and red. The strikeout Font is cached and reused between draws.
                    e.Appearance.Font = GetStrikeoutFont(e.Appearance.Font)
                End If

                ' Only the text color changes here, so it is set independently of the font change
                ' above.
                If v.VendorHasExpiredInsurance Then
                    e.Appearance.ForeColor = Color.DarkRed
                End If

            End If
        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), _
                                                       ex _
                                                      )
            Throw
        Finally
            Call sW.Stop()
            Call LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _
                                                     sW.ElapsedMilliseconds, _
                                                     "AP.Manage Vendors" _
                                                    )
        End Try
    End Sub

End Class
