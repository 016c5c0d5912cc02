' Holds the shared state for posting groups of AR transactions in parallel, with one loop index
' per group. cProcessArGroup exposes the fields of a bi instance as properties, and its Run
' forwards to ox, which has the shape of a Parallel.For body. Each call posts one group through
' the owning form's PostGroupWithRetry. A success is stored by index and a failure stores a
' message and stops the loop. Each success also increments a shared finished count under a lock
' and reports progress. The groups, both result arrays, the total and the lock object must all be
' assigned before the loop starts.
Partial Class frmBillingPreviewDX
    Inherits DevExpress.XtraEditors.XtraForm

    Partial Friend NotInheritable Class bi
        ''' <summary>
        ''' Groups to post; the index i passed to ox selects one group.
        ''' </summary>
        Public oo As List(Of List(Of Common_Objects.ARTransaction))
        ''' <summary>
        ''' Error text per group, indexed like oo, so it needs at least as many slots as there are
        ''' groups.
        ''' </summary>
        Public op As String()
        ''' <summary>
        ''' Posted result per group, indexed like oo; a slot stays Nothing if its group failed or
        ''' never ran.
        ''' </summary>
        Public oq As Common_Objects.TransactionProcess()
        ''' <summary>
        ''' Lock object for ou and the progress call; it must be non-null, since SyncLock on Nothing
        ''' throws.
        ''' </summary>
        Public os As Object
        ''' <summary>
        ''' Number of groups posted so far; ox changes it only while holding os.
        ''' </summary>
        Public ou As Integer
        ''' <summary>
        ''' Total group count, used as the denominator of the progress percentage.
        ''' </summary>
        Public ov As Integer
        Public ow As frmBillingPreviewDX

        ''' <summary>
        ''' Checking IsStopped skips the work once another iteration has called Stop; iterations
        ''' already running still finish.
        ''' </summary>
        Friend Sub ox(i As Integer, state As System.Threading.Tasks.ParallelLoopState)
            If Not state.IsStopped Then
                Dim errMsg As String = ""
                Dim tp As Common_Objects.TransactionProcess = Nothing
                Try
                    ' A thrown exception is turned into a message here, so a throw and a Nothing
                    ' result both end up in the failure branch below.
                    tp = ow.PostGroupWithRetry(oo(i), errMsg)
                Catch ex As Exception
                    errMsg = ex.Message
                End Try
                If tp Is Nothing Then
                    op(i) = errMsg
                    ' Stop keeps the loop from starting new iterations after the first failure.
                    state.Stop()
                    Return
                End If
                ' Each index writes only its own slot, so the arrays need no lock.
                oq(i) = tp
                ' Incrementing and reporting under one lock keeps the count consistent, e.g. ou =
                ' 3 and ov = 8 gives "Posted 3 of 8 groups" and CInt(37.5) = 38.
                SyncLock os
                    ou += 1
                    ow.mFPrg.SetProgress(String.Format("Posted {0} of {1} groups", ou, ov), CInt(ou * 100 / ov))
                End SyncLock
            End If
        End Sub
    End Class

    ''' <summary>
    ''' The grouped post's shared state under the names the posting code gives it: the groups, their
    ''' results and messages, the finished count and its lock. Run posts one group through bi.
    ''' </summary>
    Friend NotInheritable Class cProcessArGroup
        ''' <summary>
        ''' Every property below reads and writes this one instance, so the wrapper and bi share a
        ''' single state.
        ''' </summary>
        Private ReadOnly mBody As New bi

        Public Sub New(owner As frmBillingPreviewDX)
            mBody.ow = owner
        End Sub

        Public Property TGroups As List(Of List(Of Common_Objects.ARTransaction))
            Get
                Return mBody.oo
            End Get
            Set(value As List(Of List(Of Common_Objects.ARTransaction)))
                mBody.oo = value
            End Set
        End Property

        Public Property TGroupsCount As Integer
            Get
                Return mBody.ov
            End Get
            Set(value As Integer)
                mBody.ov = value
            End Set
        End Property

        Public Property TProcesses As Common_Objects.TransactionProcess()
            Get
                Return mBody.oq
            End Get
            Set(value As Common_Objects.TransactionProcess())
                mBody.oq = value
            End Set
        End Property

        Public Property TMessages As String()
            Get
                Return mBody.op
            End Get
            Set(value As String())
                mBody.op = value
            End Set
        End Property

        Public Property TGroupsFinished As Integer
            Get
                Return mBody.ou
            End Get
            Set(value As Integer)
                mBody.ou = value
            End Set
        End Property

        ''' <summary>
        ''' The name is bracketed because SyncLock is a Visual Basic keyword; this is the object ox
        ''' locks on.
        ''' </summary>
        Public Property [SyncLock] As Object
            Get
                Return mBody.os
            End Get
            Set(value As Object)
                mBody.os = value
            End Set
        End Property

        ''' <summary>
        ''' The signature matches Action(Of Integer, ParallelLoopState), so Run can be passed
        ''' straight to Parallel.For.
        ''' </summary>
        Public Sub Run(i As Integer, state As System.Threading.Tasks.ParallelLoopState)
            mBody.ox(i, state)
        End Sub
    End Class

    ''' <summary>
    ''' Delegate signatures used by the form; those taking grid or tree controls carry the control
    ''' as their first argument.
    ''' </summary>
    Public Delegate Sub AddRowEventHandler(ByRef br As Common_Objects.BillingTransactionRecord, calctotals As Boolean)
    Public Delegate Sub AddRowsEventHandler(ByRef br As Common_Objects.BillingRecord)
    Public Delegate Sub DEL_ClearChildNodes(tv As ControlsLib.DJTreeView, e As DevExpress.XtraTreeList.Nodes.TreeListNode)
    Private Delegate Sub DEL_ClearDGRows()
    Private Delegate Sub DEL_CreateCells(dg As ControlsLib.DJDataGridView, dgr As ControlsLib.DJDataGridViewRow, obj As Object())
    Private Delegate Sub DEL_DGMainResumeLayout()
    Private Delegate Sub DEL_DGMainSuspendLayout()
    Public Delegate Sub DEL_ExpandNode(tv As ControlsLib.DJTreeView, e As DevExpress.XtraTreeList.Nodes.TreeListNode)
    Public Delegate Function DEL_GetChildNodes(tv As ControlsLib.DJTreeView, e As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNodes
    Public Delegate Function DEL_GetDG(dg As ControlsLib.DJDataGridView) As ControlsLib.DJDataGridView
    Public Delegate Function DEL_GetDGCellValue(dg As ControlsLib.DJDataGridView, dgr As System.Windows.Forms.DataGridViewRow, index As Integer) As Object
    Public Delegate Function DEL_GetDGComboCell(dg As ControlsLib.DJDataGridView, dgrow As System.Windows.Forms.DataGridViewRow, colName As String) As System.Windows.Forms.DataGridViewComboBoxCell
    Public Delegate Function DEL_GetDGComboCellBYINDEX(dg As System.Windows.Forms.DataGridView, dgrow As System.Windows.Forms.DataGridViewRow, index As Integer) As System.Windows.Forms.DataGridViewComboBoxCell
    Public Delegate Function DEL_GetDGRIndex(dg As ControlsLib.DJDataGridView, dgr As System.Windows.Forms.DataGridViewRow) As Integer
    Public Delegate Function DEL_GetDGRTag(dg As ControlsLib.DJDataGridView, dgr As System.Windows.Forms.DataGridViewRow) As Object
    Public Delegate Function DEL_GetDGRow(dg As System.Windows.Forms.DataGridView, index As Integer) As System.Windows.Forms.DataGridViewRow
    Public Delegate Function DEL_GetDGRows(dg As ControlsLib.DJDataGridView) As List(Of System.Windows.Forms.DataGridViewRow)
    Public Delegate Function DEL_GetNodeTag(tv As ControlsLib.DJTreeView, e As DevExpress.XtraTreeList.Nodes.TreeListNode) As Object
    Private Delegate Sub DEL_RefreshDG()
    Private Delegate Sub DEL_RemoveDGRow(dg As ControlsLib.DJDataGridView, dgr As System.Windows.Forms.DataGridViewRow)
    Private Delegate Sub DEL_SetCellReadOnly(dgr As System.Windows.Forms.DataGridViewRow, cellIndex As Integer, bReadOnly As Boolean)
    Private Delegate Sub DEL_SetDGDataSource(ddt As System.Data.DataTable)
    Public Delegate Sub DEL_SetNodeChecked(tv As ControlsLib.DJTreeView, e As DevExpress.XtraTreeList.Nodes.TreeListNode, checked As Boolean)
    Public Delegate Sub DEL_SetNodeTag(tv As ControlsLib.DJTreeView, e As DevExpress.XtraTreeList.Nodes.TreeListNode, tag As Object)
    Private Delegate Sub DEL_SortDG(clientindex As Integer, pcindex As Integer, groupindex As Integer)
    Private Delegate Sub DEL_UpdatePnlTotals()
    Public Delegate Sub NodeCheckOperationCompleteEventHandler()
    Public Delegate Sub NodeCheckedEventHandler()
    Public Delegate Sub RaiseSaveSettingsEventHandler()
    Public Delegate Sub RemoveAllBillingRecordRowsEventHandler()
    Public Delegate Sub RemoveRowsByParentEventHandler(ar As System.Collections.ArrayList)
    Public Delegate Sub RemoveRowsEventHandler(BillingRecordID As Integer)
    Public Delegate Sub RemoveSpecificRowsEventHandler(ar As System.Collections.ArrayList)
End Class
