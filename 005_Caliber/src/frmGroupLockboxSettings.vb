' Shows the lockbox posting-code settings of the current group in a grid and lets users add, edit
' or delete them. LoadForm records the client and group ids, covers the grid with a progress label
' and starts a background worker. The worker fills one shared DataSet with transaction accounts,
' posting codes and group lockbox codes, then builds one grid row per group code, handing every
' grid change to the UI thread through the THREADSAFE helpers. When the worker ends, permissions
' decide which toolbar buttons are enabled. Each row's Tag holds a nested GroupLockboxSetting that
' gets its display text from the shared DataSet and saves itself through one stored procedure;
' adds and edits reload the whole grid, while a delete removes just its row.
Imports System.ComponentModel
Imports ControlsLib
Imports AlmeVo


Public Class frmGroupLockboxSettings

#Region " Windows Forms Designer "
    ''' <summary>
    ''' Both ids start at 0 and are set only in LoadForm; while mClientID is still 0,
    ''' LoadPermissions skips the role check.
    ''' </summary>
    Private mClientID As Integer = 0
    Private mGroupID As Integer = 0

    ''' <summary>
    ''' Starts True so New, Edit and Delete stay disabled until LoadPermissions finds the role;
    ''' SelectionChanged also reads it.
    ''' </summary>
    Private bIsReadOnly As Boolean = True

    ''' <summary>
    ''' Holds the tables "TA", "PC" and "GLC" from the last load; it is rebuilt on every load and
    ''' also handed to the setting dialog for its choices.
    ''' </summary>
    Private mDS As DataSet

    ''' <summary>
    ''' Entry point for loading; it reads the current client and group from gCore, so those must be
    ''' set before it is called.
    ''' </summary>
    Public Sub LoadForm()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Group Dashboard.Group Lockbox Settings", False)
        Dim timer As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            'For group level
            mClientID = gCore.CurrentClient.ClientID
            mGroupID = gCore.CurrentGroup.ID

            ' If an earlier load is still running, cancellation is requested and messages are
            ' pumped until it stops. DoEvents matters here: the worker adds rows through
            ' Me.Invoke, which waits on the UI thread, so a plain wait would leave both threads
            ' blocked. This also keeps an old worker from adding rows to the grid the new load is
            ' about to clear.
            If Not bwLoad Is Nothing Then
                If bwLoad.IsBusy Then
                    If Not bwLoad.CancellationPending Then bwLoad.CancelAsync()
                    While (bwLoad.IsBusy)
                        Application.DoEvents()
                    End While
                End If
            End If

            ' The label is laid exactly over the grid while loading; the SizeChanged handler keeps
            ' its size in step, and RunWorkerCompleted hides it.
            With lblProgress
                .Location = dgMain.Location
                .Size = dgMain.Size
                .Visible = True
                .BringToFront()
            End With
            ' Refresh paints the label now rather than waiting for the next idle moment after this
            ' method returns.
            lblProgress.Refresh()

            ' bwLoad is a WithEvents field, so assigning a new worker moves the Handles bindings
            ' for DoWork and RunWorkerCompleted onto it.
            bwLoad = New BackgroundWorker
            ' Without this, the CancelAsync call above would throw InvalidOperationException on
            ' the next reload.
            bwLoad.WorkerSupportsCancellation = True
            bwLoad.RunWorkerAsync()

        Catch ex As Exception
            ' Every method here uses the same pattern: log the fault, rethrow it unchanged, and
            ' log the elapsed time in Finally either way.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Group Dashboard.Group Lockbox Settings")
        End Try
    End Sub

#End Region

#Region "Background Worker"
    Private WithEvents bwLoad As BackgroundWorker
    ''' <summary>
    ''' Runs on a pool thread. An exception rethrown here does not crash the form; the worker passes
    ''' it to RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub bwLoad_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Group Dashboard.Group Lockbox Settings", New Object() {sender, e}, False)
        Dim timer As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            Call LoadGroupLockboxSettings()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Group Dashboard.Group Lockbox Settings")
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the UI thread once DoWork ends, whether it finished, stopped early or threw.
    ''' </summary>
    Private Sub bwLoad_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Group Dashboard.Group Lockbox Settings", New Object() {sender, e}, False)
        Dim timer As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            dgMain.SetProperties()
            ' Permissions are applied after the rows exist, so Edit and Delete match the current
            ' selection.
            Call LoadPermissions()
            lblProgress.Visible = False
            ' Rows added before a failure stay in the grid; the user sees the message together
            ' with a partial list.
            If e.Error IsNot Nothing Then
                MsgBox("The Group Lockbox Settings failed to load for the following reason:  " & e.Error.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Group Dashboard.Group Lockbox Settings")
        End Try
    End Sub
#End Region

#Region "Loading Data"
    ''' <summary>
    ''' The order of the three fills matters: each GroupLockboxSetting built from a "GLC" row looks
    ''' up its text in the "PC" and "TA" tables, so those must be loaded first. A failed fill shows
    ''' its message and stops the load, leaving the grid empty because it has already been cleared.
    ''' </summary>
    Private Sub LoadGroupLockboxSettings()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Group Dashboard.Group Lockbox Settings", False)
        Dim timer As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            Dim ErrString As String = ""
            Dim sSQL As String = ""
            ' A new DataSet on each load, so later dialogs and row objects never see stale tables.
            mDS = New DataSet

            ' The grid is cleared first so a reload does not duplicate rows.
            Call ClearDGRows_THREADSAFE(dgMain)

            'Load Transaction Accounts
            sSQL = "EXEC LoadClientTransactionAccounts " & xNullFunctions.iNull(Me.mClientID, 1, True)
            ' A False result ends the load after showing the error text; exceptions are rethrown
            ' instead, and when this runs on the worker they reach e.Error.
            If Not DT.SelectFill(sSQL, "TA", mDS, ErrString) Then
                MsgBox(ErrString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            'Load Posting Codes
            sSQL = "EXEC LoadPostingCodes " & xNullFunctions.iNull(Me.mClientID, 1, True)
            If Not DT.SelectFill(sSQL, "PC", mDS, ErrString) Then
                MsgBox(ErrString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If


            'Load Group Lockbox Codes
            sSQL = "EXEC [LoadGroupLockboxCodes] " & xNullFunctions.iNull(mGroupID, 1, True)
            ' Unlike the two fills above, this one is keyed by the group id, not the client id.
            If Not DT.SelectFill(sSQL, "GLC", mDS, ErrString) Then
                MsgBox(ErrString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            For Each dr As DataRow In mDS.Tables("GLC").Rows
                ' Cancellation is checked once per row, so a newer LoadForm can stop this loop
                ' between rows; the tables are already loaded at this point.
                If bwLoad.CancellationPending Then
                    Exit Sub
                End If

                Dim dgvr As New DJDataGridViewRow
                Dim gKey As New GroupLockboxSetting(dr, mDS)
                ' The setting object rides on the row's Tag; Edit and Delete read it back from the
                ' selected row.
                dgvr.Tag = gKey

                ' Cells are filled from the array in the order CreateDGRArray gives.
                Call CreateDGRow_THREADSAFE(dgMain, dgvr, CreateDGRArray(gKey))

            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Group Dashboard.Group Lockbox Settings")
        End Try

    End Sub
    ''' <summary>
    ''' Cell values in column order: posting code, lockbox code, then transaction account text. The
    ''' order must match the grid's columns.
    ''' </summary>
    Private Function CreateDGRArray(ByVal gls As GroupLockboxSetting) As Object()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Group Dashboard.Group Lockbox Settings", New Object() {gls}, False)
        Dim timer As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            Return (New ArrayList From {gls.PostingCode, gls.LockboxCode, gls.TAcct}).ToArray(GetType(Object))

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Group Dashboard.Group Lockbox Settings")
        End Try
    End Function
#Region "Thread Safe"
    Private Delegate Sub DEL_ClearDGRows(ByVal dg As DJDataGridView)
    ''' <summary>
    ''' On the worker, InvokeRequired is True, so the method calls itself again on the UI thread
    ''' through the delegate and that second pass takes the Else branch. Invoke is synchronous, so
    ''' the grid is empty before the worker starts filling rows.
    ''' </summary>
    Private Sub ClearDGRows_THREADSAFE(ByVal dg As DJDataGridView)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Group Dashboard.Group Lockbox Settings", New Object() {dg}, False)
        Dim timer As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            If dg.InvokeRequired Then
                Dim d As New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
                Me.Invoke(d, New Object() {dg})
            Else
                dg.ClearDG()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Group Dashboard.Group Lockbox Settings")
        End Try
    End Sub

    Private Delegate Sub DEL_CreateDGRow(ByVal dg As DJDataGridView, ByRef dgvr As DJDataGridViewRow, ByVal obj() As Object)
    ''' <summary>
    ''' Same pattern as ClearDGRows_THREADSAFE. Because Invoke waits, rows are created one at a time
    ''' in the order of the "GLC" rows. Each row logged from the worker is entered and timed twice,
    ''' once per pass.
    ''' </summary>
    Private Sub CreateDGRow_THREADSAFE(ByVal dg As DJDataGridView, ByRef dgvr As DJDataGridViewRow, ByVal obj() As Object)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Group Dashboard.Group Lockbox Settings", New Object() {dg, dgvr, obj}, False)
        Dim timer As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            If dg.InvokeRequired Then
                Dim d As New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
                Me.Invoke(d, New Object() {dg, dgvr, obj})
            Else
                dgvr.CreateCells(dg, obj)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Group Dashboard.Group Lockbox Settings")
        End Try
    End Sub
#End Region

#End Region

#Region "Load Permissions"
    ''' <summary>
    ''' The role is checked only when a client id is set; otherwise bIsReadOnly keeps its previous
    ''' value, True at first. For example, a user without the role who has a row selected gets New,
    ''' Edit and Delete all disabled.
    ''' </summary>
    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Group Dashboard.Group Lockbox Settings", False)
        Dim timer As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            If Me.mClientID > 0 Then
                '********************************************************************************************
                'Lockbox additional Settings…... Property Grant added to Role Management option – Read/Write
                'Name it – Manage Client Posting Codes
                If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Client Posting Codes", True) Then
                    Me.bIsReadOnly = True
                Else
                    Me.bIsReadOnly = False
                End If
                '********************************************************************************************

            End If

            'Disable features if readonly	
            tsbNew.Enabled = Not bIsReadOnly
            ' Edit and Delete also need a selected row; SelectionChanged applies the same rule
            ' after this.
            tsbEdit.Enabled = Not bIsReadOnly AndAlso dgMain.SelectedRows.Count > 0
            tsbDelete.Enabled = Not bIsReadOnly AndAlso dgMain.SelectedRows.Count > 0

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Group Dashboard.Group Lockbox Settings")
        End Try
    End Sub
#End Region

#Region " ToolStrip "

    ''' <summary>
    ''' Adds a setting: the dialog picks a posting code and transaction account from mDS. After a
    ''' save the grid reloads synchronously on the UI thread, so the InvokeRequired checks take the
    ''' direct path.
    ''' </summary>
    Private Sub tsbNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbNew.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Group Dashboard.Group Lockbox Settings", New Object() {sender, e}, False)
        Dim timer As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            Dim frm As New SharedObjects.frmGLBSetting(mDS)

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' The group-only constructor leaves LinkID at 0 and IsDeleted False; that is what
                ' the save procedure receives for a new entry.
                Dim gKey As New GroupLockboxSetting(mGroupID)
                gKey.PostingCodeID = frm.SelectedPostingCodeID
                gKey.TAcctID = frm.SelectedTAcctID

                Dim erMsg As String = ""
                ' On failure the grid is left as it was; on success the whole list reloads so the
                ' new row gets its text from the tables.
                If Not gKey.Save(erMsg) Then
                    MsgBox("Error saving: " & erMsg, vbInformation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                Else
                    Call LoadGroupLockboxSettings()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Group Dashboard.Group Lockbox Settings")
        End Try

    End Sub

    ''' <summary>
    ''' Edits the selected row's setting object in place: the dialog opens with its current ids, the
    ''' new choices are saved, and the grid is reloaded.
    ''' </summary>
    Private Sub tsbEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEdit.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Group Dashboard.Group Lockbox Settings", New Object() {sender, e}, False)
        Dim timer As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            If dgMain.SelectedRows.Count > 0 Then
                Dim gKey As GroupLockboxSetting = dgMain.SelectedRows(0).Tag
                Dim frm As New SharedObjects.frmGLBSetting(mDS, gKey.PostingCodeID, gKey.TAcctID)

                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then

                    gKey.PostingCodeID = frm.SelectedPostingCodeID
                    gKey.TAcctID = frm.SelectedTAcctID

                    Dim erMsg As String = ""

                    If Not gKey.Save(erMsg) Then
                        MsgBox("Error saving: " & erMsg, vbInformation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    Else
                        Call LoadGroupLockboxSettings()
                    End If
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Group Dashboard.Group Lockbox Settings")
        End Try
    End Sub

    ''' <summary>
    ''' Reuses the edit path. PerformClick does nothing while the button is disabled, so read-only
    ''' users and empty selections cannot open the editor this way.
    ''' </summary>
    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Group Dashboard.Group Lockbox Settings", New Object() {sender, e}, False)
        Dim timer As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            tsbEdit.PerformClick()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Group Dashboard.Group Lockbox Settings")
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Wired to GotFocus. Clearing the selection fires SelectionChanged, which disables Edit and
    ''' Delete until a row is picked again.
    ''' </summary>
    Private Sub frmGLBSettings_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Group Dashboard.Group Lockbox Settings", New Object() {sender, e}, False)
        Dim timer As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            dgMain.ClearSelection()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Group Dashboard.Group Lockbox Settings")
        End Try
    End Sub

#Region "RemoveSelectedGroupLockboxSetting"

    Private Sub tsbDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbDelete.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Group Dashboard.Group Lockbox Settings", New Object() {sender, e}, False)
        Dim timer As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            If dgMain.SelectedRows.Count > 0 Then
                Dim dgr As DJDataGridViewRow = dgMain.SelectedRows(0)
                Dim gKey As GroupLockboxSetting = dgr.Tag
                Dim erMsg As String = ""

                If MsgBox("Are you sure you wish to delete this group lockbox code setting?", vbQuestion + vbYesNo, "Confirm") = MsgBoxResult.Yes Then
                    gKey.IsDeleted = True
                    If Not gKey.Save(erMsg) Then
                        gKey.IsDeleted = False
                        MsgBox("Error Deleting: " & erMsg, vbInformation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    Else
                        dgMain.RemoveRow(dgr)
                    End If
                End If

            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Group Dashboard.Group Lockbox Settings")
        End Try
    End Sub
#End Region

#Region "Controls"
    ''' <summary>
    ''' Keeps the loading label the same size as the grid while a load is shown; its location is set
    ''' only once, in LoadForm.
    ''' </summary>
    Private Sub frmGLBSettings_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Group Dashboard.Group Lockbox Settings", New Object() {sender, e}, False)
        Dim timer As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            If lblProgress.Visible Then
                lblProgress.Size = dgMain.Size
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Group Dashboard.Group Lockbox Settings")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Same rule as LoadPermissions: Edit and Delete need both a selected row and write access.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Group Dashboard.Group Lockbox Settings", New Object() {sender, e}, False)
        Dim timer As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            If dgMain.SelectedRows.Count > 0 AndAlso Not bIsReadOnly Then
                Me.tsbEdit.Enabled = True
                Me.tsbDelete.Enabled = True
            Else
                Me.tsbEdit.Enabled = False
                Me.tsbDelete.Enabled = False
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Group Dashboard.Group Lockbox Settings")
        End Try
    End Sub

    ''' <summary>
    ''' One link between a group, a posting code and a transaction account (or -1 for all of them),
    ''' plus the display text for its grid row.
    ''' </summary>
    Private Class GroupLockboxSetting

#Region " Private "
        Private mLinkID As Integer = 0
        Private mGroupID As Integer = 0
        Private mPostingCodeID As Integer = 0
        Private mTAcctID As Integer = 0
        Private mPostingCode As String = ""
        Private mLockboxCode As String = ""
        Private mTacct As String = ""

        Private mIsDeleted As Boolean = False

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Builds an unsaved setting; LinkID stays 0 and the ids are set by the caller before Save.
        ''' </summary>
        Public Sub New(ByVal grpID As Integer)

            mGroupID = grpID

        End Sub

        ''' <summary>
        ''' Builds from a "GLC" row and looks up its text in the "PC" and "TA" tables of the same
        ''' DataSet. If there is no match, the text stays empty; if there are several matches, the
        ''' last one wins.
        ''' </summary>
        Public Sub New(ByVal dr As DataRow, ByVal ds As DataSet)
            mLinkID = xNullFunctions.iNull(dr("LinkID"), 0, True)
            mGroupID = xNullFunctions.iNull(dr("GroupID"), 0, True)
            mPostingCodeID = xNullFunctions.iNull(dr("PostingCodeID"), 0, True)
            mTAcctID = xNullFunctions.iNull(dr("TAcctID"), 0, True)

            Dim drPC As DataRow
            Dim rowsPC() As DataRow = ds.Tables("PC").Select("PostingCodeID = " & xNullFunctions.iNull(mPostingCodeID, 1, True))
            For Each drPC In rowsPC
                mPostingCode = xNullFunctions.sNull(drPC("PostingCode"), 0, True)
                mLockboxCode = xNullFunctions.sNull(drPC("LockboxCode"), 0, True)
            Next

            ' -1 stands for every transaction account and gets fixed text, with no lookup in "TA".
            If mTAcctID = -1 Then
                mTacct = "All Transaction Accounts"
            Else
                Dim drTA As DataRow
                Dim rowsTA() As DataRow = ds.Tables("TA").Select("TAcctID = " & xNullFunctions.iNull(mTAcctID, 1, True))
                For Each drTA In rowsTA
                    ' The text is the Ensure2Digits result for SystemTAcctID, then " - ", then
                    ' TAcctName.
                    mTacct = xNullFunctions.Ensure2Digits(xNullFunctions.iNull(drTA("SystemTAcctID"), 0, True)) & " - " & xNullFunctions.sNull(drTA("TAcctName"), 0, True)
                Next
            End If
        End Sub

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' Read-only, because LinkID is set only when loading from a data row.
        ''' </summary>
        Public ReadOnly Property LinkID() As Integer
            Get
                Return mLinkID
            End Get
        End Property
        Public Property GroupID() As Integer
            Get
                Return mGroupID
            End Get
            Set(ByVal Value As Integer)
                mGroupID = Value
            End Set
        End Property

        Public Property PostingCodeID() As Integer
            Get
                Return mPostingCodeID
            End Get
            Set(ByVal Value As Integer)
                mPostingCodeID = Value
            End Set
        End Property

        Public Property TAcctID() As Integer
            Get
                Return mTAcctID
            End Get
            Set(ByVal Value As Integer)
                mTAcctID = Value
            End Set
        End Property


        Public Property PostingCode() As String
            Get
                Return mPostingCode
            End Get
            Set(ByVal value As String)
                mPostingCode = value
            End Set
        End Property

        Public Property LockboxCode() As String
            Get
                Return mLockboxCode
            End Get
            Set(ByVal value As String)
                mLockboxCode = value
            End Set
        End Property

        Public Property TAcct() As String
            Get
                Return mTacct
            End Get
            Set(ByVal value As String)
                mTacct = value
            End Set
        End Property

        ''' <summary>
        ''' Write-only; its value is read only by GetParams when saving.
        ''' </summary>
        Public WriteOnly Property IsDeleted() As Boolean
            Set(ByVal Value As Boolean)
                mIsDeleted = Value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Builds the five input parameters the save procedure receives, in this fixed order and
        ''' with these names; ToArray with the type returns a typed OleDbParameter array.
        ''' </summary>
        Private Function GetParams() As System.Data.OleDb.OleDbParameter()
            Return (New ArrayList From _
                {BuildParam.BuildParam(OleDb.OleDbType.Integer, mLinkID, "@LinkID", ParameterDirection.Input, 0), _
                 BuildParam.BuildParam(OleDb.OleDbType.Integer, mGroupID, "@GroupID", ParameterDirection.Input, 0), _
                 BuildParam.BuildParam(OleDb.OleDbType.Integer, mPostingCodeID, "@PostingCodeID", ParameterDirection.Input, 0), _
                 BuildParam.BuildParam(OleDb.OleDbType.Integer, mTAcctID, "@TAcctID", ParameterDirection.Input, 0), _
                 BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0)
                }).ToArray(GetType(System.Data.OleDb.OleDbParameter))

        End Function

        ''' <summary>
        ''' Used for inserts, updates and deletes alike. It returns False either when ExecuteSP
        ''' reports failure, with whatever text it left in erMsg, or when an exception is thrown,
        ''' with the exception's message in erMsg.
        ''' </summary>
        Public Function Save(ByRef erMsg As String) As Boolean

            Dim SQL As String = "[SaveGroupLockboxSetting]"

            Try
                Dim params() As OleDb.OleDbParameter = GetParams()

                If Not DT.ExecuteSP(SQL, params, erMsg) Then
                    Return False
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True

        End Function


    End Class

End Class
