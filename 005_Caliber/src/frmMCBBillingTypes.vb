''' <summary>
''' Lists billing types in a grid and lets the user add, edit and delete them. LoadForm turns Edit
''' and Delete off and calls LoadList, which clears the grid, fills a DataSet from a stored
''' procedure and turns each returned row into a billing type object that AddRow places in the grid.
''' Each grid row keeps its billing type object in Tag, and GetDGArray supplies the row's single
''' visible cell, the name. The add, edit and delete handlers read and replace that Tag. Selection
''' changes decide whether Edit and Delete are usable, and a cell double-click goes through the Edit
''' button. Every method wraps its work in the same enter, fault and timing log calls.
''' </summary>
Public Class frmMCBBillingTypes
    Public Sub LoadForm()
        ' GetMethod finds the method by the string name through reflection. If the method is
        ' renamed and the string is not, GetMethod returns Nothing, and that is what the logger
        ' receives.
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBBillingTypes).GetMethod("LoadForm", Type.EmptyTypes), "Corporate Accounting Dashboard.Billing Types", False)
        ' The stopwatch is stopped in Finally. Its time is logged whether the body returns, exits
        ' early or throws.
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' Both buttons start disabled because no row is selected yet. dgMain_SelectionChanged
            ' switches them on once a row is selected.
            bbiEdit.Enabled = False
            bbiDelete.Enabled = False
            LoadList()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBBillingTypes).GetMethod("LoadForm", Type.EmptyTypes), ex)
            ' Throw with no argument rethrows the same exception with its stack trace intact.
            ' Callers still see the failure after it has been logged.
            Throw
        Finally
            ' Finally also runs when the body leaves through Exit Sub or a rethrown exception.
            ' Each of those paths therefore produces a timing entry.
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBBillingTypes).GetMethod("LoadForm", Type.EmptyTypes), stopwatch.ElapsedMilliseconds, "Corporate Accounting Dashboard.Billing Types")
        End Try
    End Sub
    Public Sub LoadList()
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBBillingTypes).GetMethod("LoadList", Type.EmptyTypes), "Corporate Accounting Dashboard.Billing Types", False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            Try
                ' The grid is emptied first so that calling LoadList again rebuilds the list
                ' rather than appending duplicates.
                dgMain.ClearDG()
                Dim ds As New DataSet
                Dim sError As String = ""
                ' ExecuteSPFill reports failure by returning False, with the message placed in
                ' sError. In that case the message is shown and the grid stays empty, because it
                ' was already cleared.
                If Not Globals.DT.ExecuteSPFill("[MCB_LoadBillingTypes]", "BT", ds, sError) Then
                    MsgBox(sError, vbInformation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                Else
                    ' The table name "BT" must match the name given to ExecuteSPFill above.
                    ' Otherwise Tables("BT") has no table to return.
                    For Each dr As DataRow In ds.Tables("BT").Rows
                        ' Each object is built with the connection string, URL, connection type
                        ' and current user. It is then used on its own later, for example by the
                        ' Save call in the delete handler.
                        Dim bt As New MCBClasses.MCBBillingType(dr, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)
                        AddRow(bt)
                    Next
                    ' AddRow already resizes after each row. This final call fits the columns once
                    ' more after the whole list is in.
                    dgMain.AutoResizeColumns()
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBBillingTypes).GetMethod("LoadList", Type.EmptyTypes), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBBillingTypes).GetMethod("LoadList", Type.EmptyTypes), stopwatch.ElapsedMilliseconds, "Corporate Accounting Dashboard.Billing Types")
        End Try
    End Sub

    Private Sub AddRow(ByVal bt As MCBClasses.MCBBillingType)
        ' The method is private, so this GetMethod overload needs the NonPublic and Instance flags
        ' plus the exact parameter types. The billing type is passed on as the logged argument.
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBBillingTypes).GetMethod("AddRow", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(MCBClasses.MCBBillingType)}, Nothing), "Corporate Accounting Dashboard.Billing Types", New Object() {bt}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            Dim nRow As New ControlsLib.DJDataGridViewRow
            ' The edit and delete handlers get the billing type back from Tag. Any row added
            ' without going through this method would have no object for them to work on.
            nRow.Tag = bt
            ' CreateCells builds the cells from dgMain's columns and fills them from the array in
            ' column order.
            nRow.CreateCells(dgMain, GetDGArray(bt))
            dgMain.Rows.Add(nRow)
            ' The resize also happens here so that a single row added from the Add button gets
            ' fitted columns without a full reload.
            dgMain.AutoResizeColumns()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBBillingTypes).GetMethod("AddRow", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(MCBClasses.MCBBillingType)}, Nothing), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBBillingTypes).GetMethod("AddRow", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(MCBClasses.MCBBillingType)}, Nothing), stopwatch.ElapsedMilliseconds, "Corporate Accounting Dashboard.Billing Types")
        End Try
    End Sub

    Private Function GetDGArray(ByVal bt As MCBClasses.MCBBillingType) As Object()
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBBillingTypes).GetMethod("GetDGArray", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(MCBClasses.MCBBillingType)}, Nothing), "Corporate Accounting Dashboard.Billing Types", New Object() {bt}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' The array holds exactly one value, the name, and it lands in column 0. The edit
            ' handler rewrites that same index with SetCellValue(row, 0, ...), so adding a column
            ' means changing both places.
            Return (New ArrayList From {bt.BillingTypeName}).ToArray(GetType(Object))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBBillingTypes).GetMethod("GetDGArray", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(MCBClasses.MCBBillingType)}, Nothing), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBBillingTypes).GetMethod("GetDGArray", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(MCBClasses.MCBBillingType)}, Nothing), stopwatch.ElapsedMilliseconds, "Corporate Accounting Dashboard.Billing Types")
        End Try
    End Function

    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBBillingTypes).GetMethod("dgMain_SelectionChanged", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), "Corporate Accounting Dashboard.Billing Types", New Object() {sender, e}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' Both buttons are reset to off before being re-enabled. For example, deleting the
            ' last row leaves SelectedRows.Count at 0, so both buttons stay disabled.
            bbiDelete.Enabled = False
            bbiEdit.Enabled = False
            ' The Nothing check runs first. AndAlso skips the Count test when SelectedRows is
            ' Nothing.
            If Not dgMain.SelectedRows Is Nothing AndAlso dgMain.SelectedRows.Count > 0 Then
                bbiDelete.Enabled = True
                bbiEdit.Enabled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBBillingTypes).GetMethod("dgMain_SelectionChanged", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBBillingTypes).GetMethod("dgMain_SelectionChanged", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), stopwatch.ElapsedMilliseconds, "Corporate Accounting Dashboard.Billing Types")
        End Try
    End Sub

    Private Sub bbiAdd_ItemClick(ByVal sender As System.Object,
    ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiAdd.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBBillingTypes).GetMethod("bbiAdd_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Corporate Accounting Dashboard.Billing Types", New Object() {sender, e}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' This constructor takes no billing type, unlike the one in the edit handler, so the
            ' dialog starts without an existing record.
            Dim f As New CalveNix.frmBillType(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)
            ' Only an OK result adds a row. The object comes from the dialog's MCB property and is
            ' appended to the end of the grid rather than reloading the list.
            If f.ShowDialog = DialogResult.OK Then
                Dim bt As MCBClasses.MCBBillingType = f.MCB
                AddRow(bt)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBBillingTypes).GetMethod("bbiAdd_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBBillingTypes).GetMethod("bbiAdd_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), stopwatch.ElapsedMilliseconds, "Corporate Accounting Dashboard.Billing Types")
        End Try
    End Sub

    Private Sub bbiEdit_ItemClick(ByVal sender As System.Object,
    ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiEdit.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBBillingTypes).GetMethod("bbiEdit_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Corporate Accounting Dashboard.Billing Types", New Object() {sender, e}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' The selection is checked again because this handler can also be reached through
            ' PerformClick from a cell double-click.
            If Not dgMain.SelectedRows Is Nothing AndAlso dgMain.SelectedRows.Count > 0 Then
                ' When several rows are selected, only SelectedRows(0) is edited.
                Dim row As DataGridViewRow = dgMain.SelectedRows(0)
                ' Tag is typed as Object, so this assignment is an implicit conversion. It fails
                ' at run time if the row's Tag holds anything other than a billing type.
                Dim bt As MCBClasses.MCBBillingType = row.Tag
                Dim f As New CalveNix.frmBillType(bt, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)
                If f.ShowDialog = DialogResult.OK Then
                    ' The object returned by the dialog replaces the one in Tag, so later edits
                    ' and deletes use the returned instance. The name cell at index 0 is then
                    ' refreshed to match.
                    bt = f.MCB
                    row.Tag = bt
                    dgMain.SetCellValue(row, 0, bt.BillingTypeName)
                    ' Update redraws the invalidated parts of the grid so the changed name shows
                    ' at once.
                    dgMain.Update()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBBillingTypes).GetMethod("bbiEdit_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBBillingTypes).GetMethod("bbiEdit_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), stopwatch.ElapsedMilliseconds, "Corporate Accounting Dashboard.Billing Types")
        End Try
    End Sub

    Private Sub bbiDelete_ItemClick(ByVal sender As System.Object,
    ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiDelete.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBBillingTypes).GetMethod("bbiDelete_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Corporate Accounting Dashboard.Billing Types", New Object() {sender, e}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            If Not dgMain.SelectedRows Is Nothing AndAlso dgMain.SelectedRows.Count > 0 Then
                Dim row As DataGridViewRow = dgMain.SelectedRows(0)
                Dim bt As MCBClasses.MCBBillingType = row.Tag

                ' Only a No answer cancels. Since the box offers only Yes and No, a Yes answer
                ' goes on to delete.
                If MsgBox("Are you sure you wish to permanently delete this billing type? This will cause all clients billing items linked to this billing type to be deleted as well.", MsgBoxStyle.Question + vbYesNo, "Confirm") <> MsgBoxResult.No Then

                    ' The flag is set on the object in Tag itself. If the save fails, it is cleared
                    ' again, since the row stays in the grid.
                    bt.IsDeleted = True
                    ' Save fills sError with the message to show when it returns False.
                    Dim sError As String = ""
                    If Not bt.Save(sError) Then
                        bt.IsDeleted = False
                        ' Exit Sub leaves without removing the row, and the Finally block still
                        ' logs the elapsed time.
                        MsgBox(sError, vbInformation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    Else
                        ' The row is removed from the grid only after Save succeeds. On failure
                        ' the grid keeps the row and its cleared flag.
                        dgMain.RemoveRow(row)
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBBillingTypes).GetMethod("bbiDelete_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBBillingTypes).GetMethod("bbiDelete_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), stopwatch.ElapsedMilliseconds, "Corporate Accounting Dashboard.Billing Types")
        End Try
    End Sub

    Private Sub dgMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.DoubleClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBBillingTypes).GetMethod("dgMain_DoubleClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), "Corporate Accounting Dashboard.Billing Types", New Object() {sender, e}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBBillingTypes).GetMethod("dgMain_DoubleClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBBillingTypes).GetMethod("dgMain_DoubleClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), stopwatch.ElapsedMilliseconds, "Corporate Accounting Dashboard.Billing Types")
        End Try
    End Sub

    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBBillingTypes).GetMethod("dgMain_CellDoubleClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.Windows.Forms.DataGridViewCellEventArgs)}, Nothing), "Corporate Accounting Dashboard.Billing Types", New Object() {sender, e}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' The Enabled check limits double-click editing to times when a row is selected.
            ' PerformClick raises bbiEdit's ItemClick, so the edit dialog path and its logging are
            ' the same as a button press. If a row is already selected, double-clicking a header
            ' cell still opens the edit dialog for that selected row.
            If bbiEdit.Enabled Then bbiEdit.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBBillingTypes).GetMethod("dgMain_CellDoubleClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.Windows.Forms.DataGridViewCellEventArgs)}, Nothing), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBBillingTypes).GetMethod("dgMain_CellDoubleClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.Windows.Forms.DataGridViewCellEventArgs)}, Nothing), stopwatch.ElapsedMilliseconds, "Corporate Accounting Dashboard.Billing Types")
        End Try
    End Sub
End Class
