' Lists a client's posting codes in a grid and lets the user add, edit, delete and reorder them,
' and set the application precedence among codes that auto-apply payments. LoadControl stores the
' client context and starts a background worker. The worker's DoWork fills the shared PostingCodes
' list from the LoadPostingCodes stored procedure and binds it to the grid through a
' thread-marshalling helper. RunWorkerCompleted then lays out the grid columns on the UI thread.
' Toolbar handlers change codes through dialog forms or stored procedures and reload the list, and
' reordering sends the whole list order back through SetPostingCodePrecedence. The methods wrap
' their bodies in the logging service's enter, fault and elapsed-time calls and rethrow any
' exception.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports CaliberData
Imports DataCore
Imports DataImport
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo
Imports SharedObjects

Public Class ucPostingCodes
    ''' <summary>
    ''' Client context set by LoadControl. mClientID is passed to the load procedure and to
    ''' frmPostingCode, so it must be set before the worker starts.
    ''' </summary>
    Private mClientID% = 0
    Private mClientName$
    Private mClientMainModule As Enums.CaliberMainModules
    ''' <summary>
    ''' Declared WithEvents so that the DoWork and RunWorkerCompleted handlers below attach to each
    ''' new worker that LoadControl assigns here.
    ''' </summary>
    Private WithEvents bwLoad As BackgroundWorker
    ''' <summary>
    ''' Serves as the grid's data source and as the working order of codes. LoadPostingCodes fills
    ''' it, the up/down handlers reorder it in place, and its positions become the precedence values
    ''' that SetPostingCodePrecedence sends.
    ''' </summary>
    Private PostingCodes As New List(Of PostingCode)
    ''' <summary>
    ''' When True, FocusedRowChanged keeps edit, delete, up and down disabled whatever row is
    ''' focused.
    ''' </summary>
    Private bIsReadOnly As Boolean = False

    Private mShowCloseToolbarButton As Boolean = False
    'Delegates added to please THREADSAFE stuff
    Public Delegate Sub DEL_SetGridControlDataSource(gc As DevExpress.XtraGrid.GridControl, datasource As Object)
    ''' <summary>
    ''' Setting this also shows or hides the close toolbar item, so the button follows the value
    ''' without a separate call.
    ''' </summary>
    Public Property ShowCloseToolbarButton() As Boolean
        Get
            Return mShowCloseToolbarButton
        End Get
        Set(value As Boolean)
            mShowCloseToolbarButton = value
            Me.tsbClose.Visibility = IIf(value, BarItemVisibility.Always, BarItemVisibility.Never)
        End Set
    End Property

    Public Sub LoadControl(_clientId%, _clientName$, _ReadOnly As Boolean, _clientMainModule As Enums.CaliberMainModules)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Posting Codes", _clientId, _clientName, _ReadOnly, _clientMainModule)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Import starts hidden and is turned back on only by the user-name check further down.
            tsbImport.Visibility = BarItemVisibility.Never

            'get variables from parent form
            mClientID = _clientId
            mClientName = _clientName
            bIsReadOnly = _ReadOnly
            mClientMainModule = _clientMainModule

            'tell the user what is happening
            With lblProgress
                .Visible = True
                .BringToFront()
            End With
            ' Refresh paints the progress label immediately, before the background load begins.
            lblProgress.Refresh()
            ' The fields above must be assigned before the worker starts, because DoWork runs
            ' LoadPostingCodes on another thread and reads mClientID there. A new worker is
            ' created on each call.
            bwLoad = New BackgroundWorker
            'added so thread can be aborted.
            bwLoad.WorkerSupportsCancellation = True
            bwLoad.RunWorkerAsync()

            ' The import button is made visible only when the logged-in user name equals this one
            ' specific value.
            If SharedObjects.Globals.gUsr.Username = "jdoe" Then
                'start data import.  Used to amend postingcodes.xls and update the existing.  
                'This can be a DANGEROUS operation and should only be done under close supervision!
                tsbImport.Visibility = BarItemVisibility.Always
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "GL.Master Posting Codes")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the list, unbinds the grid, runs LoadPostingCodes for the current client, builds one
    ''' PostingCode per returned row and rebinds the grid. It runs on the worker thread at start-up
    ''' and on the UI thread after edits, which is why binding goes through the marshalling helper.
    ''' </summary>
    Private Sub LoadPostingCodes()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Posting Codes", False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ds As New DataSet
            Dim strFill$ = ""
            Dim strSQL$ = ""
            PostingCodes.Clear()
            ' Unbinding first keeps the grid off the list while the list is emptied and refilled.
            Call SetGridControlDataSource_THREADSAFE(gcMain, Nothing)

            ' mClientID is passed through iNull before it is concatenated into the command text.
            strSQL = "EXEC LoadPostingCodes " & xNullFunctions.iNull(mClientID)

            ' When SelectFill fails it leaves its message in strFill. That message is shown and
            ' the grid stays unbound.
            If Not DT.SelectFill(strSQL, "PC", ds, strFill) Then
                MsgBox(strFill, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Else
                For Each dr As DataRow In ds.Tables("PC").Rows
                    ' A cancellation request exits the loop early and skips the rebind, so the
                    ' grid is left with no data source.
                    If bwLoad.CancellationPending Then Exit Try
                    PostingCodes.Add(New PostingCode(dr))
                Next
                ' The list object itself is bound, so later Remove and Insert calls on
                ' PostingCodes appear in the grid after RefreshData.
                Call SetGridControlDataSource_THREADSAFE(gcMain, PostingCodes)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "GL.Master Posting Codes")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. An exception rethrown here reaches RunWorkerCompleted as
    ''' e.Error, not the caller of LoadControl.
    ''' </summary>
    Private Sub bwLoad_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwLoad.DoWork
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Posting Codes", sender, e)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            LoadPostingCodes()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "GL.Master Posting Codes")
        End Try
    End Sub

    Private Sub bwLoad_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Posting Codes", sender, e)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' If the load failed, the progress label is hidden and the message is shown, and the
            ' column layout is skipped.
            If e.Error IsNot Nothing Then
                lblProgress.Visible = False
                MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Try
            End If
            ' cols lists the field names to show, in display order. centerColumns is the subset
            ' whose header and cells are centred.
            Dim cols As String() = {"PostingCode", "Type", "CostCenterName", "IsACH", "DebitGLAcctName", "CreditGLAcctName"}
            Dim centerColumns As String() = {"Type", "IsACH"}
            For Each column As GridColumn In gvMain.Columns
                ' IndexOf gives the position in cols, so "Type" gets 1 and "IsACH" gets 3. Fields
                ' not in the list get -1, which together with Visible = False hides them.
                column.VisibleIndex = cols.ToList().IndexOf(column.FieldName)
                column.Visible = cols.Contains(column.FieldName)
                column.Caption = FixColumnHeader(column.FieldName)
                If centerColumns.Contains(column.FieldName) Then
                    column.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                    column.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                End If
            Next
            gvMain.ClearSelection()
            ' BestFitColumns sizes columns to their content first, and AdjustColumnBestFit is then
            ' applied to that result. The same adjustment runs again on every resize.
            gvMain.BestFitColumns()
            AdjustColumnBestFit(gvMain)
            lblProgress.Visible = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "GL.Master Posting Codes")
        End Try
    End Sub

    'Delegates added to please THREADSAFE stuff
    Private Sub SetGridControlDataSource_THREADSAFE(gc As DevExpress.XtraGrid.GridControl, datasource As Object)
        ' Sets a grid's data source on the thread that owns the grid. Called from the worker,
        ' InvokeRequired is True, so the method re-invokes itself through the delegate on the UI
        ' thread, where the final branch assigns the source.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Posting Codes", gc, datasource)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            If gc.InvokeRequired Then
                Dim d As New DEL_SetGridControlDataSource(AddressOf SetGridControlDataSource_THREADSAFE)
                gc.Invoke(d, New Object() {gc, datasource})
            Else
                If gc.InvokeRequired Then
                    Dim d As New DEL_SetGridControlDataSource(AddressOf SetGridControlDataSource_THREADSAFE)
                    gc.Invoke(d, New Object() {gc, datasource})

                Else
                    gc.DataSource = datasource

                End If

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "GL.Master Posting Codes")
        End Try
    End Sub
#Region "Toolbar Stuff"
    ''' <summary>
    ''' Opens the edit form with no code, which creates a new one. After OK, the list is loaded so
    ''' the new code is in PostingCodes, precedence is renumbered by list position, and the list is
    ''' loaded again so the grid shows the stored numbers.
    ''' </summary>
    Private Sub tsbNew_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbNew.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Posting Codes", sender, e)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            With New frmPostingCode()
                Dim pc As PostingCode = Nothing
                .LoadForm(pc, mClientID, mClientName, mClientMainModule)
                If .ShowDialog = DialogResult.OK Then
                    'refresh posting codes list
                    LoadPostingCodes()
                    SetPostingCodePrecedence()
                    LoadPostingCodes()
                End If
            End With
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "GL.Master Posting Codes")
        End Try
    End Sub

    Private Sub tsbEdit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbEdit.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Posting Codes", sender, e)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' A negative handle means no data row is focused, so the edit form is not opened.
            If gvMain.FocusedRowHandle >= 0 Then
                Dim pc As PostingCode = gvMain.GetRow(gvMain.FocusedRowHandle)
                With New frmPostingCode
                    .LoadForm(pc, mClientID, mClientName, mClientMainModule)
                    If .ShowDialog = DialogResult.OK Then
                        'refresh posting codes list
                        LoadPostingCodes()
                    End If
                End With
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "GL.Master Posting Codes")
        End Try
    End Sub

    ''' <summary>
    ''' Checks usage through GetPostingCodeUsageCount, then counts undeleted billing records.
    ''' Billing records block the delete entirely, while usage only adds a stronger warning before
    ''' the same DeletePostingCode call.
    ''' </summary>
    Private Sub tsbDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbDelete.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Posting Codes", sender, e)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            If gvMain.FocusedRowHandle >= 0 Then
                Dim pc As PostingCode = gvMain.GetRow(gvMain.FocusedRowHandle)
                Dim strFill As String = ""
                Dim strSQL As String = ""
                Dim usageCount As Integer = 0
                Dim bAllowDelete As Boolean = True

                Dim params As OleDbParameter() = {BuildParam.BuildParam(OleDbType.Integer, pc.ID, "@PostingCodeID")}
                ' If the usage lookup fails, its message is shown and the method leaves before any
                ' delete.
                If Not DT.ExecuteSPScalarInteger("[GetPostingCodeUsageCount]", params, usageCount, strFill) Then
                    MsgBox(strFill, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                'Check for billing records where code is currently being used.
                Dim iBillingRecordCount% = 0
                ' Only rows with IsDeleted = 0 are counted, so deleted billing records do not
                ' block the delete.
                strSQL = "SELECT COUNT(*) FROM BillingRecords WHERE PostingCodeID = " & xNullFunctions.iNull(pc.ID) & " AND IsDeleted = 0"
                If Not DT.SelectScalarInteger(strSQL, iBillingRecordCount, strFill) Then
                    MsgBox(strFill, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                ElseIf iBillingRecordCount > 0 Then
                    MsgBox("Existing billing records use the selected posting code, this posting code cannot be deleted at this time.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    bAllowDelete = False
                End If

                If bAllowDelete Then
                    ' With usageCount above 0 the user is warned about GL adjustments; otherwise a
                    ' plain confirmation is asked. Both answers lead to the same delete and
                    ' refresh steps.
                    If usageCount > 0 Then
                        If MsgBox("Entries have been made using this posting code. Deleting this posting code may require you to make changes in your GL as compensation." & vbCrLf & _
                               "Do you wish to continue with the delete of this posting code?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, AlmeVo.Globals.gBrandName) = MsgBoxResult.Yes Then
                            ' The current user's RefID is passed along with the code's ID.
                            If Not DT.ExecuteSQL("EXEC DeletePostingCode " & xNullFunctions.iNull(pc.ID) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID), strFill) Then
                                MsgBox(strFill, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Else
                                'remove from the list of posting codes we manage
                                PostingCodes.Remove(pc)
                                'adjust precedence and reload posting code list
                                SetPostingCodePrecedence()
                                ' The list is reloaded from the server after the precedence call,
                                ' so the grid shows the renumbered values.
                                LoadPostingCodes()
                                'refresh the grid which will force unchanged values for sorting and such but with the new list
                                gvMain.RefreshData()
                            End If
                        End If
                    Else
                        ' As in the branch above, precedence is renumbered and the list reloaded
                        ' from the server after removing the code.
                        If MsgBox("Are you sure you wish to delete this posting code?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = MsgBoxResult.Yes Then
                            If Not DT.ExecuteSQL("EXEC DeletePostingCode " & xNullFunctions.iNull(pc.ID) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID), strFill) Then
                                MsgBox(strFill, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Else
                                'remove from the list of posting codes we manage
                                PostingCodes.Remove(pc)
                                'adjust precedence and reload posting code list
                                SetPostingCodePrecedence()
                                LoadPostingCodes()
                                'refresh the grid which will force unchanged values for sorting and such but with the new list
                                gvMain.RefreshData()
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "GL.Master Posting Codes")
        End Try
    End Sub

    ''' <summary>
    ''' Moves the focused code up one place. The focused row handle is used as the index into
    ''' PostingCodes, so this relies on the grid showing the list in its own order. For example,
    ''' handle 3 removes the item at index 3, inserts it at 2, focuses row 2, and then stores the
    ''' new positions.
    ''' </summary>
    Private Sub tsbUp_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbUp.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Posting Codes", sender, e)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Up is enabled only when the handle is above 0 (see FocusedRowChanged), so the insert
            ' index is at least 0.
            If gvMain.FocusedRowHandle >= 0 Then
                Dim pc As PostingCode = gvMain.GetRow(gvMain.FocusedRowHandle)
                Dim currentIndex = gvMain.FocusedRowHandle
                PostingCodes.Remove(pc)
                PostingCodes.Insert(currentIndex - 1, pc)
                gvMain.RefreshData()
                gvMain.FocusedRowHandle = currentIndex - 1
                SetPostingCodePrecedence()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "GL.Master Posting Codes")
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of tsbUp. With 5 rows, handle 2 removes index 2 from the list, leaving 4 items, and
    ''' reinserts it at 3. Down is enabled only below the last row, so the index never exceeds the
    ''' shortened list's Count.
    ''' </summary>
    Private Sub tsbDown_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbDown.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Posting Codes", sender, e)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            If gvMain.FocusedRowHandle >= 0 Then
                Dim pc As PostingCode = gvMain.GetRow(gvMain.FocusedRowHandle)
                Dim currentIndex = gvMain.FocusedRowHandle
                PostingCodes.Remove(pc)
                PostingCodes.Insert(currentIndex + 1, pc)
                gvMain.RefreshData()
                gvMain.FocusedRowHandle = currentIndex + 1
                SetPostingCodePrecedence()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "GL.Master Posting Codes")
        End Try
    End Sub

    ''' <summary>
    ''' Offers the precedence dialog only the codes that have AutoApplyPayment set and a type other
    ''' than InvoiceReference. Each is passed as a ComboObj carrying its ID, code and current
    ''' ApplicationPrecedence.
    ''' </summary>
    Private Sub tsbSetApplicationPrecedence_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbSetApplicationPrecedence.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Posting Codes", sender, e)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim postingCodeList As New List(Of ComboObj)

            For i = 0 To gvMain.RowCount - 1
                Dim postingCodeItem As PostingCode = gvMain.GetRow(i)
                Dim comboItem As New ComboObj(postingCodeItem.ID, postingCodeItem.PostingCode, postingCodeItem.ApplicationPrecedence)
                If postingCodeItem.AutoApplyPayment = True And postingCodeItem.Type <> Enums.PostingCodeTypes.InvoiceReference Then postingCodeList.Add(comboItem)
            Next
            ' Any exception from the dialog or the saves is shown here. Codes saved before the
            ' failure keep their new precedence.
            Try
                With New frmPostingCodePrecedence(postingCodeList)
                    If .ShowDialog = DialogResult.OK Then
                        ' The dialog's returned list carries each code's new precedence in the
                        ' item's Tag.
                        postingCodeList = .PostingCodeReturn
                        ' Each grid row is matched to a returned item by ID. Matches get the new
                        ' precedence and are saved one at a time, and rows without a match, such
                        ' as non-auto-apply codes, are left unchanged.
                        For i = 0 To gvMain.RowCount - 1
                            Dim postingCodeItem As PostingCode = gvMain.GetRow(i)
                            For Each postingCodeListItem As ComboObj In postingCodeList
                                If postingCodeListItem.ID = postingCodeItem.ID Then
                                    postingCodeItem.ApplicationPrecedence = postingCodeListItem.Tag
                                    postingCodeItem.Save(Globals.DT, "")
                                    Exit For
                                End If
                            Next
                        Next
                    End If
                End With
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "GL.Master Posting Codes")
        End Try
    End Sub

    Private Sub tsbClose_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbClose.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Posting Codes", sender, e)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "GL.Master Posting Codes")
        End Try
    End Sub
#End Region


    'adjust the grid so that the appropriate columns are invisible, etc.
    Private Function FixColumnHeader(fn$) As String
        ' Maps a field name to its column caption, for example "PostingCode" becomes "Code". Names
        ' not listed are returned unchanged, so "Type" stays "Type".
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Posting Codes", fn)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim tmp$ = ""
            Select Case fn
                Case "CostCenterName"
                    tmp = "Cost Center"
                Case "PostingCode"
                    tmp = "Code"
                Case "IsACH"
                    tmp = "ACH"
                Case "DebitGLAcctName"
                    tmp = "Debit"
                Case "CreditGLAcctName"
                    tmp = "Credit"
                Case Else
                    tmp = fn
            End Select
            Return tmp
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "GL.Master Posting Codes")
        End Try
    End Function

    ''' <summary>
    ''' Reruns the column fit so column widths follow the control's new size.
    ''' </summary>
    Private Sub ucPostingCodes_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Posting Codes", sender, e)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            AdjustColumnBestFit(gvMain)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "GL.Master Posting Codes")
        End Try
    End Sub

    Private Sub SetPostingCodePrecedence()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Posting Codes", False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim strError As String
            strError = ""
            Dim idValues = New Dictionary(Of Integer, Integer)()
            For i = 0 To PostingCodes.Count - 1
                Dim currentPostingCode As PostingCode = PostingCodes(i)
                ' Dictionary.Add throws on a repeated key, so each ID must appear only once in the
                ' list.
                idValues.Add(xNullFunctions.iNull(currentPostingCode.ID), i)
            Next
            Dim dictionary = New Dictionary(Of String, DataTable)()
            dictionary.Add("@IDValues", SharedObjects.Functions.BuildIdValueListDatatable(idValues))
            ' An empty parameter array is passed, so all input reaches the procedure through the
            ' table.
            Dim params As OleDbParameter() = New ArrayList().ToArray(GetType(OleDbParameter))
            If Not Globals.DT.ExecuteSPWithTableInputs(dictionary, params, "ChangePostingCodePrecedence_v2", strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                ' On failure the list is reloaded, so the grid drops the unsaved local order and
                ' matches what is stored.
                LoadPostingCodes()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "GL.Master Posting Codes")
        End Try
    End Sub

    Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Posting Codes", sender, e)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' A double-click reuses the edit button's handler, including its focused-row check.
            tsbEdit.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "GL.Master Posting Codes")
        End Try
    End Sub

    Private Sub gvMain_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Posting Codes", sender, e)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Edit and delete need both a focused data row and write access.
            tsbEdit.Enabled = (gvMain.FocusedRowHandle >= 0 And Not bIsReadOnly)
            tsbDelete.Enabled = (gvMain.FocusedRowHandle >= 0 And Not bIsReadOnly)
            If bIsReadOnly Then
                tsbUp.Enabled = False
                tsbDown.Enabled = False
                Exit Sub
            Else
                If gvMain.FocusedRowHandle >= 0 Then
                    ' Up is off on the first row and down is off on the last row, which keeps the
                    ' insert index in tsbUp and tsbDown inside the list.
                    tsbUp.Enabled = gvMain.FocusedRowHandle > 0
                    tsbDown.Enabled = gvMain.FocusedRowHandle < gvMain.RowCount - 1
                Else
                    tsbUp.Enabled = False
                    tsbDown.Enabled = False
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "GL.Master Posting Codes")
        End Try
    End Sub

    Private Sub tsbImport_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbImport.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Posting Codes", sender, e)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Opens the data mapper for the posting code master import type as a modal dialog. The
            ' grid is not reloaded after the dialog closes.
            With New frmDataMapperStandard(Globals.gCore, DataImport.Globals.ImportTypes.PostingCodeMaster, 0, True, 1)
                .ShowDialog()
            End With
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "GL.Master Posting Codes")
        End Try
    End Sub
End Class
