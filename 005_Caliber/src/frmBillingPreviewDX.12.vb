' Handles checking and unchecking of billing-record nodes in the tvMain tree, and provides helpers
' that read or change tree nodes from any thread. A user check is bracketed by two handlers.
' BeforeCheckNode disables tvMain and dgMain and starts a grid update. AfterCheckNode ends that
' update, and in the new loading mode it first batch-loads transactions for every checked record
' that has none and raises AddRows for each. Checks made from code go through
' NodeCheckedProgramatic, which hands the node to a BackgroundWorker, and the shared counter
' mBWProcesses lets NodeCheckOperationComplete fire once the last worker finishes. Every method
' logs entry, faults and elapsed time through MethodTimeLogger and rethrows whatever reaches its
' outer handler.
Imports System.ComponentModel
Imports System.Reflection
Imports Common_Objects

Partial Public Class frmBillingPreviewDX
    Inherits DevExpress.XtraEditors.XtraForm

#Region "New Loading Code"
    ''' <summary>
    ''' Walks each root node and its descendants depth-first, so a parent appears before its
    ''' children and siblings keep tree order. An empty tree gives an empty list. Each visited node
    ''' also produces its own timing log entry through the recursive helper.
    ''' </summary>
    Private Function GetAllCheckedNodes(treeList As DevExpress.XtraTreeList.TreeList) As List(Of DevExpress.XtraTreeList.Nodes.TreeListNode)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Billing Preview", {treeList}, False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew
        Try
            Dim checkedNodes As New List(Of DevExpress.XtraTreeList.Nodes.TreeListNode)
            ' Recursively check each root node.
            For Each rootNode As DevExpress.XtraTreeList.Nodes.TreeListNode In treeList.Nodes
                GetCheckedNodesRecursive(rootNode, checkedNodes)
            Next rootNode

            Return checkedNodes
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Function
    ''' <summary>
    ''' Appends the node if it is checked, then recurses into each child with the same list, so the
    ''' caller's list is filled in place. Children are visited whether or not their parent is
    ''' checked, so a checked node under an unchecked parent is still found.
    ''' </summary>
    Private Sub GetCheckedNodesRecursive(node As DevExpress.XtraTreeList.Nodes.TreeListNode, checkedNodes As List(Of DevExpress.XtraTreeList.Nodes.TreeListNode))

        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Billing Preview", {node, checkedNodes}, False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew
        Try
            ' If the current node is checked, add it to the list.
            If node.Checked Then
                checkedNodes.Add(node)
            End If

            ' Recursively check child nodes.
            For Each childNode As DevExpress.XtraTreeList.Nodes.TreeListNode In node.Nodes
                GetCheckedNodesRecursive(childNode, checkedNodes)
            Next childNode
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Handles AfterCheckNode and closes the bracket opened by tvMain_BeforeCheckNode. The
    ''' EndUpdate and layout resume here pair with the BeginUpdate and SuspendLayout done there.
    ''' </summary>
    Private Sub tvMain_NodeCheckedChanged(sender As Object, e As DevExpress.XtraTreeList.NodeEventArgs) Handles tvMain.AfterCheckNode
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Billing Preview", {sender, e}, False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew
        Try
            ' Exceptions in this inner block are swallowed without logging, so the outer Fault
            ' logging only sees failures outside it. A failure partway through skips the remaining
            ' restore steps for that call.
            Try
                ' In the new loading mode, rows are added here in one batch instead of per node,
                ' because NodeCheckedChanged_Threaded skips adding rows in this mode.
                If mUseNewLoading Then
                    Dim checkedNodes As List(Of DevExpress.XtraTreeList.Nodes.TreeListNode) = GetAllCheckedNodes(tvMain)

                    Dim records As New List(Of Common_Objects.BillingRecord)
                    ' Only records whose transactions are not loaded yet are collected, so records
                    ' already in the grid are not loaded or added again. For example, if three
                    ' checked record nodes exist and two already hold transaction items, one
                    ' record is loaded and AddRows is raised once.
                    For Each node In checkedNodes
                        If TypeOf node.Tag Is Common_Objects.BillingRecord Then
                            Dim rec As Common_Objects.BillingRecord = CType(node.Tag, Common_Objects.BillingRecord)
                            If node.Checked Then
                                If rec.TransactionItems.Count = 0 Then
                                    records.Add(rec)
                                End If
                            End If
                        End If
                    Next

                    ' All collected records go to the loader in a single call, and AddRows is
                    ' raised only after the loader has run.
                    Dim loader As New Common_Objects.BillingRecordTransactionLoader()
                    loader.LoadTransactions(records, False)

                    For Each record In records
                        RaiseEvent AddRows(record)
                    Next


                End If
                ' These restore steps run in both loading modes and undo what BeforeCheckNode set
                ' up, ending with the default cursor.
                tvMain.Enabled = True
                dgMain.Enabled = True
                dgMain.EndUpdate()
                DGMainResumeLayout_THREADSAFE()
                bBillingRecordLoading = False
                Call CalculateTotals()
                dgMain.SetProperties()
                Cursor = Windows.Forms.Cursors.Default
            Catch ex As System.Exception

                ' no logging. all basically meaningless issues
            End Try
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Runs before the check state changes. It locks both controls against further input, freezes
    ''' grid layout and redraw, and shows the wait cursor; AfterCheckNode undoes each of these. Any
    ''' exception from these steps is swallowed.
    ''' </summary>
    Private Sub tvMain_BeforeCheckNode(sender As Object, e As DevExpress.XtraTreeList.CheckNodeEventArgs) Handles tvMain.BeforeCheckNode
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Billing Preview", {sender, e}, False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew
        Try
            Try
                tvMain.Enabled = False
                dgMain.Enabled = False
                dgMain.SuspendLayout()
                dgMain.BeginUpdate()
                Cursor = Windows.Forms.Cursors.WaitCursor
            Catch ex As System.Exception
            End Try
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Checks made from code rather than by the user come through here. A node being checked is
    ''' expanded first, then the record work runs on a new BackgroundWorker with the node as its
    ''' argument.
    ''' </summary>
    Private Sub NodeCheckedProgramatic(nd As DevExpress.XtraTreeList.Nodes.TreeListNode, bChecked As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Billing Preview", {nd, bChecked}, False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew
        Try
            Try
                If bChecked Then
                    ExpandNode_ThreadSafe(tvMain, nd)
                End If
                Dim bw As New BackgroundWorker
                AddHandler bw.DoWork, AddressOf NodeCheckedChanged_Threaded
                AddHandler bw.RunWorkerCompleted, AddressOf NodeCheckedComplete
                ' Incremented before the worker starts, so each decrement in NodeCheckedComplete
                ' matches an earlier increment.
                mBWProcesses += 1
                bw.RunWorkerAsync(nd)
                ' NodeChecked is raised right after the worker is started, so the worker may still
                ' be running when listeners receive it; NodeCheckOperationComplete marks the end.
                RaiseEvent NodeChecked()
            Catch ex As System.Exception
            End Try
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Wired to RunWorkerCompleted without parameters, which VB's relaxed delegate conversion
    ''' allows. NodeCheckOperationComplete fires only when the count returns to zero: with three
    ''' workers started, it fires once, after the third completes.
    ''' </summary>
    Private Sub NodeCheckedComplete()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Billing Preview", False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew
        Try
            mBWProcesses -= 1
            If mBWProcesses = 0 Then
                RaiseEvent NodeCheckOperationComplete()
            End If
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' DoWork body, run on the worker thread. Nodes whose Tag is not a BillingRecord are ignored.
    ''' </summary>
    Private Sub NodeCheckedChanged_Threaded(sender As Object, args As DoWorkEventArgs)

        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Billing Preview", {sender, args}, True)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew
        Try
            Try
                Dim nd As DevExpress.XtraTreeList.Nodes.TreeListNode
                nd = args.Argument

                If TypeOf nd.Tag Is BillingRecord Then

                    Dim rec As BillingRecord = CType(nd.Tag, BillingRecord)

                    ' The manual posting date is a one-shot setting. It is applied to the first
                    ' record processed after the flag is set, then the flag is cleared, so later
                    ' records keep their own NextPostingDate.
                    If mBManualPostDate Then
                        rec.NextPostingDate = mManualPostDate
                        mBManualPostDate = False
                    End If
                    ' Unchecking raises RemoveRows in both loading modes. Checking loads the
                    ' record's transaction items and adds rows here only when the new loading mode
                    ' is off.
                    If nd.Checked Then

                        If Not mUseNewLoading Then
                            rec.LoadTransactionItems(False)
                            RaiseEvent AddRows(rec)
                        End If
                    Else

                        RaiseEvent RemoveRows(rec.BillingRecordID)
                    End If
                End If
            Catch ex As System.Exception
                ' Errors here are shown to the user in a message box titled with the brand name
                ' and are not passed on to the outer handler.
                MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

#End Region

#Region "Thread Safe TV functions"
    ''' <summary>
    ''' Each thread-safe helper below follows one pattern. When tv reports the caller is off its
    ''' thread, the method wraps itself in a delegate and re-runs through the form's Invoke, which
    ''' blocks until the call finishes. The second pass takes the Else branch and touches the node
    ''' directly; here that expands it.
    ''' </summary>
    Public Sub ExpandNode_ThreadSafe(tv As ControlsLib.DJTreeView, e As DevExpress.XtraTreeList.Nodes.TreeListNode)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Billing Preview", {tv, e}, False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew
        Try
            If tv.InvokeRequired Then
                Dim d As New DEL_ExpandNode(AddressOf ExpandNode_ThreadSafe)
                Me.Invoke(d, New Object() {tv, e})
            Else
                e.Expanded = True
            End If

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AR.Billing Preview")
        End Try

    End Sub

    ''' <summary>
    ''' CheckState is set to exactly Checked or Unchecked, so a node left indeterminate ends in a
    ''' definite state, and Checked is then assigned to match.
    ''' </summary>
    Public Sub SetNodeChecked_THREADSAFE(tv As ControlsLib.DJTreeView, e As DevExpress.XtraTreeList.Nodes.TreeListNode, checked As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Billing Preview", {tv, e, checked}, False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew
        Try
            If tv.InvokeRequired Then
                Dim d As New DEL_SetNodeChecked(AddressOf SetNodeChecked_THREADSAFE)
                Me.Invoke(d, New [Object]() {tv, e, checked})
            Else
                If checked Then
                    e.CheckState = CheckState.Checked
                Else
                    e.CheckState = CheckState.Unchecked
                End If
                e.Checked = checked
            End If

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AR.Billing Preview")
        End Try

    End Sub

    ''' <summary>
    ''' Removes every child of the given node, running on the form's thread.
    ''' </summary>
    Public Sub ClearChildNodes_THREADSAFE(tv As ControlsLib.DJTreeView, e As DevExpress.XtraTreeList.Nodes.TreeListNode)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Billing Preview", {tv, e}, False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew
        Try
            If tv.InvokeRequired Then
                Dim d As New DEL_ClearChildNodes(AddressOf ClearChildNodes_THREADSAFE)
                Me.Invoke(d, New Object() {tv, e})
            Else
                e.Nodes.Clear()
            End If

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Invoke returns Object, which is assigned to res, so the caller receives the same result
    ''' whether or not the call was marshalled.
    ''' </summary>
    Public Function GetChildNodes_THREADSAFE(tv As ControlsLib.DJTreeView, e As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNodes
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Billing Preview", {tv, e}, False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew
        Try
            Dim res As DevExpress.XtraTreeList.Nodes.TreeListNodes
            If tv.InvokeRequired Then
                Dim d As New DEL_GetChildNodes(AddressOf GetChildNodes_THREADSAFE)
                res = Me.Invoke(d, New Object() {tv, e})
            Else
                res = e.Nodes
            End If

            Return res
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Function

    ''' <summary>
    ''' Reads the node's Tag on the form's thread and returns whatever object is stored there, which
    ''' may be Nothing.
    ''' </summary>
    Public Function GetNodeTag_THREADSAFE(tv As ControlsLib.DJTreeView, e As DevExpress.XtraTreeList.Nodes.TreeListNode) As Object
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Billing Preview", {tv, e}, False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew
        Try
            Dim res As Object
            If tv.InvokeRequired Then
                Dim d As New DEL_GetNodeTag(AddressOf GetNodeTag_THREADSAFE)
                res = Me.Invoke(d, New Object() {tv, e})
            Else
                res = e.Tag
            End If

            Return res
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Function

    ''' <summary>
    ''' Stores tag on the node from the form's thread. The arguments go to Invoke in parameter
    ''' order, so the re-entered call receives them unchanged.
    ''' </summary>
    Public Sub SetNodeTag_THREADSAFE(tv As ControlsLib.DJTreeView, e As DevExpress.XtraTreeList.Nodes.TreeListNode, tag As Object)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Billing Preview", {tv, e, tag}, False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew
        Try
            If tv.InvokeRequired Then
                Dim d As New DEL_SetNodeTag(AddressOf SetNodeTag_THREADSAFE)
                Me.Invoke(d, New Object() {tv, e, tag})
            Else
                e.Tag = tag
            End If
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub
#End Region

End Class
