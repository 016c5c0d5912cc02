' Keeps a hidden popup with two grids of auto-reconciliation items, built once from the DataTable
' given to the constructor: check-like item types go in one grid and deposit-like types in the
' other. Each grid row carries an AutoRecItemProperties object in its Tag, holding the item id,
' cleared date, RefID, RefType and a Linked flag; the link, remove, select and date-filter methods
' all work from that object. An owning form drives the popup through the public methods, passing
' type 0 for the checks grid and 1 for the deposits grid. The popup reports user actions back
' through the CreateLink, ClearAutoRecItem and FormMoved events. Linking and unlinking write RefID
' and RefType to the database through Save before the tick box and Linked flag change, and put the
' old values back in memory when the write fails.
Imports System.ComponentModel
Imports CommonClasses
Imports System.Reflection
Imports Serilog
Imports AlmeVo
Imports ControlsLib

Public Class frmReconciliationPopup

    ''' <summary>
    ''' Marked Serializable so an instance can be serialized together with its FormSettings base;
    ''' the two properties below store and return exactly what they are given, with no range or
    ''' screen checks.
    ''' </summary>
    <System.Serializable()>
    Public Class frmRecPopupSettings
        Inherits CommonClasses.FormSettings

        Private mSize As System.Drawing.Size
        Private mLocation As System.Drawing.Point

        Sub New()

            MyBase.New()
        End Sub

        Public Property FormSize As System.Drawing.Size
            Get
                Return mSize
            End Get
            Set(value As System.Drawing.Size)
                mSize = value
            End Set
        End Property

        Public Property FormLocation As System.Drawing.Point
            Get
                Return mLocation
            End Get
            Set(value As System.Drawing.Point)
                mLocation = value
            End Set
        End Property

    End Class

#Region "Delegates"
    ''' <summary>
    ''' Sorts each DataRow into one grid by its ItemType. Check, BouncedCheck, Water and ManualCheck
    ''' rows go to the checks grid; LockBox, IC_Deposit and FeeDeposit rows go to the deposits grid.
    ''' A row whose ItemType is in neither list matches no Case and is dropped without notice.
    ''' </summary>
    Public Sub New(ByVal dt As DataTable)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        For Each rr As DataRow In dt.Rows
            Dim dgr As New DataGridViewRow()
            Select Case CInt(xNullFunctions.iNull(rr("ItemType"), 0, True))
                Case Common_Objects.AutoRecItem.ItemTypes.Check, Common_Objects.AutoRecItem.ItemTypes.BouncedCheck, Common_Objects.AutoRecItem.ItemTypes.Water, Common_Objects.AutoRecItem.ItemTypes.ManualCheck
                    ' CreateCells makes one cell per column of the target grid and fills them by
                    ' position from the five-value array, so the array order must follow the
                    ' grid's column order.
                    dgr.CreateCells(Me.dgRecItemChecks, Me.CreateDGCheckArray(rr))
                    ' The Tag object is the row's only tie to its database item. Linked starts
                    ' False for every row whatever its RefID, so a row shows as linked only after
                    ' SetItemChecked succeeds for it.
                    dgr.Tag = New AutoRecItemProperties(xNullFunctions.iNull(rr("AutoRecItemID"), 0, True), False, xNullFunctions.dNull(rr("ClearedDate"), 0, True), xNullFunctions.iNull(rr("RefID"), 0, True), xNullFunctions.iNull(rr("RefType"), 0, True))
                    Me.dgRecItemChecks.Rows.Add(dgr)
                Case Common_Objects.AutoRecItem.ItemTypes.LockBox, Common_Objects.AutoRecItem.ItemTypes.IC_Deposit, Common_Objects.AutoRecItem.ItemTypes.FeeDeposit
                    dgr.CreateCells(Me.dgRecItemsDeposits, Me.CreateDGDepositArray(rr))
                    dgr.Tag = New AutoRecItemProperties(xNullFunctions.iNull(rr("AutoRecItemID"), 0, True), False, xNullFunctions.dNull(rr("ClearedDate"), 0, True), xNullFunctions.iNull(rr("RefID"), 0, True), xNullFunctions.iNull(rr("RefType"), 0, True))
                    Me.dgRecItemsDeposits.Rows.Add(dgr)
            End Select
        Next
        ' Selection is cleared after filling so no row starts selected; with nothing selected the
        ' context menus cancel themselves on opening.
        Me.dgRecItemChecks.ClearSelection()
        Me.dgRecItemsDeposits.ClearSelection()
        ' Visible is forced to False here, again in Load and on a user close, so the popup appears
        ' only when its owner shows it.
        Me.Visible = False
    End Sub

    Private Sub frmReconciliationPopup_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The handlers and helpers in this form share one shape: Enter logs the call and its
        ' arguments under the GL.Reconciliation category, Fault logs an exception before Throw
        ' rethrows it with its stack intact, and Log in Finally runs on both the normal and the
        ' failing path.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e})

        Try

            ' A close by the user is turned into a hide, keeping this instance and its rows for
            ' the next showing. Any other close reason, such as the owner form closing, code
            ' calling Close or Windows shutting down, lets the close proceed.
            If e.CloseReason = CloseReason.UserClosing Then
                Me.Visible = False
                e.Cancel = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub
#End Region

#Region "Events"

    ''' <summary>
    ''' For the item events the first argument is 0 for the checks grid or 1 for the deposits grid,
    ''' and the second is the AutoRecItemID read from the row's Tag.
    ''' </summary>
    Public Event ItemUnchecked(ByVal itemType As Integer, ByVal autorecitemid As Integer)
    Public Event ItemChecked(ByVal itemType As Integer, ByVal autorrecitemid As Integer)
    Public Event ClearAutoRecItem(ByVal itemType As Integer, ByVal autorecitemID As Integer)
    ''' <summary>
    ''' CreateLink only passes the request on; the popup stores nothing until SetItemChecked is
    ''' called with the chosen RefID and RefType.
    ''' </summary>
    Public Event CreateLink(ByVal itemType As Integer, ByVal autorecitemID As Integer)

    ''' <summary>
    ''' Raised on every move and every resize with no arguments, so a listener must read the form's
    ''' own Location and Size.
    ''' </summary>
    Public Event FormMoved()
#End Region

#Region "GUI"


#Region "Data Structures"


    ''' <summary>
    ''' Builds the five checks-grid cell values in column order: False for the tick box, the cleared
    ''' date, the amount as currency with a dollar sign, the check number, and the description. For
    ''' a BouncedCheck row the text BOUNCED and a space follow the number directly, so number 1042
    ''' shows as 1042BOUNCED.
    ''' </summary>
    Private Function CreateDGCheckArray(ByVal rr As DataRow) As Object()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {rr})

        Try
            Dim al As New ArrayList()
            al.Add(False)
            Dim dt As DateTime = xNullFunctions.dNull(rr("ClearedDate"), 0, True)
            ' ToShortDateString drops the time part and follows the current culture's short date
            ' pattern.
            al.Add(dt.ToShortDateString)
            al.Add(Functions.FormatCurrency(xNullFunctions.decNull(rr("CheckAmount"), 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
            al.Add(xNullFunctions.sNull(rr("CheckNumber"), 0, True) & IIf(xNullFunctions.iNull(rr("ItemType"), 0, True) = Common_Objects.AutoRecItem.ItemTypes.BouncedCheck, "BOUNCED ", ""))
            al.Add(xNullFunctions.sNull(rr("Description"), 0, True))
            ' ToArray with GetType(Object) returns an Object() that CreateCells can take directly.
            Return al.ToArray(GetType(Object))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Function

    ''' <summary>
    ''' Same layout as CreateDGCheckArray except that the fourth cell is RefNumber instead of
    ''' CheckNumber and no bounced marker is added; the amount still comes from the CheckAmount
    ''' column.
    ''' </summary>
    Private Function CreateDGDepositArray(ByVal rr As DataRow) As Object()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {rr})

        Try
            Dim al As New ArrayList()
            al.Add(False)
            Dim dt As DateTime = xNullFunctions.dNull(rr("ClearedDate"), 0, True)
            al.Add(dt.ToShortDateString)
            al.Add(Functions.FormatCurrency(xNullFunctions.decNull(rr("CheckAmount"), 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
            al.Add(xNullFunctions.sNull(rr("RefNumber"), 0, True))
            al.Add(xNullFunctions.sNull(rr("Description"), 0, True))
            Return al.ToArray(GetType(Object))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Function

#End Region

#End Region

#Region "Methods"
#Region "Initialization"
    Private Sub frmReconciliationPopup_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e})

        Try

            Me.Visible = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub
#End Region

#Region "Item Manipulators"

    ''' <summary>
    ''' Records a link chosen by the owner. Each row of the grid picked by Type whose Tag has the
    ''' given AutoRecItemID gets the new RefID and RefType, which are then saved; only a successful
    ''' save marks the row Linked and ticks its box. A Type other than 0 or 1 does nothing.
    ''' </summary>
    Public Sub SetItemChecked(ByVal Type As Integer, ByVal AutoRecItemID As Integer, ByVal RefID As Integer, ByVal RefType As Integer)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {Type, AutoRecItemID, RefID, RefType})

        Try
            Dim erMsg As String = ""
            If Type = 0 Then
                ' Rows are fetched through GetDGRows_ThreadSafe and the tick is set through
                ' SetDGCellValueThreadSafe, so those two steps run on the grid's thread; the Tag
                ' updates, Save and the message box run on the calling thread.
                For Each dgr As DataGridViewRow In Me.GetDGRows_ThreadSafe(dgRecItemChecks)
                    Dim art As AutoRecItemProperties = dgr.Tag
                    If art.AutoRecItemID = AutoRecItemID Then
                        Dim oldRefID As Integer = art.RefID
                        Dim oldRefType As Integer = art.RefType
                        ' The new values go into the Tag before Save because Save writes the
                        ' fields the object holds; the previous pair is kept so memory can match
                        ' the database again when the write fails.
                        art.RefID = RefID
                        art.RefType = RefType
                        ' Example: item 57 with RefID 0 is linked to RefID 310, RefType 2. The
                        ' UPDATE writes 310 and 2 to item 57; on success the box is ticked, and on
                        ' failure RefID returns to 0, RefType to its old value, and the error text
                        ' is shown.
                        If art.Save(erMsg) Then
                            art.Linked = True
                            Me.SetDGCellValueThreadSafe(Me.dgRecItemChecks, dgr, Me.colCheck.Index, True)
                        Else
                            art.RefID = oldRefID
                            art.RefType = oldRefType
                            MsgBox(erMsg, MsgBoxStyle.Exclamation, "Error")
                        End If
                    End If
                Next
            ElseIf Type = 1 Then
                For Each dgr As DataGridViewRow In Me.GetDGRows_ThreadSafe(dgRecItemsDeposits)
                    Dim art As AutoRecItemProperties = dgr.Tag
                    If art.AutoRecItemID = AutoRecItemID Then
                        Dim oldRefID As Integer = art.RefID
                        Dim oldRefType As Integer = art.RefType
                        art.RefID = RefID
                        art.RefType = RefType
                        If art.Save(erMsg) Then
                            Me.SetDGCellValueThreadSafe(Me.dgRecItemsDeposits, dgr, Me.colCheck.Index, True)
                            art.Linked = True
                        Else
                            art.RefID = oldRefID
                            art.RefType = oldRefType
                            MsgBox(erMsg, MsgBoxStyle.Exclamation, "Error")
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' When called off the grid's thread, the method calls itself again on that thread through
    ''' Invoke and returns what that second call, which takes the Else branch, returns. Only
    ''' fetching the collection is marshalled; enumerating it afterwards happens on the caller's
    ''' thread.
    ''' </summary>
    Private Function GetDGRows_ThreadSafe(ByVal dg As DJWindowsDataGridView) As DataGridViewRowCollection
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {dg})

        Try
            Dim rows As DataGridViewRowCollection
            If dg.InvokeRequired Then
                Dim d As New DEL_GetDGRows(AddressOf GetDGRows_ThreadSafe)
                ' Invoke blocks until the grid's thread has run the delegate and hands back its
                ' result as Object, which is assigned here to the row collection.
                rows = dg.Invoke(d, New Object() {dg})
            Else
                rows = dg.Rows
            End If
            Return rows
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as GetDGRows_ThreadSafe: off the grid's thread it re-enters itself through
    ''' Invoke, and on the grid's thread it sets the cell value directly.
    ''' </summary>
    Private Sub SetDGCellValueThreadSafe(ByVal dg As DJWindowsDataGridView, ByVal dgr As DataGridViewRow, ByVal colindex As Integer, ByVal value As Object)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {dg, dgr, colindex, value})

        Try

            If dg.InvokeRequired Then
                Dim d As New DEL_SetDGCellValue(AddressOf SetDGCellValueThreadSafe)
                ' Invoke waits until the value is set, so the caller continues only after the cell
                ' has changed.
                dg.Invoke(d, New Object() {dg, dgr, colindex, value})
            Else
                dgr.Cells(colindex).Value = value
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' Undoes only the on-screen link: each matching row is unticked and its Linked flag cleared.
    ''' Unlike SetItemChecked there is no database write and no thread marshalling, and RefID and
    ''' RefType on the Tag keep their values.
    ''' </summary>
    Public Sub SetItemUnChecked(ByVal Type As Integer, ByVal AutoRecItemID As Integer)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {Type, AutoRecItemID})

        Try

            If Type = 0 Then
                For Each dgr As DataGridViewRow In Me.dgRecItemChecks.Rows
                    Dim art As AutoRecItemProperties = dgr.Tag
                    If art.AutoRecItemID = AutoRecItemID Then
                        dgr.Cells(Me.colCheck.Index).Value = False
                        art.Linked = False
                    End If
                Next
            ElseIf Type = 1 Then
                For Each dgr As DataGridViewRow In Me.dgRecItemsDeposits.Rows
                    Dim art As AutoRecItemProperties = dgr.Tag
                    If art.AutoRecItemID = AutoRecItemID Then
                        dgr.Cells(Me.colCheck.Index).Value = False
                        art.Linked = False
                    End If
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the grid's selection, then makes the first cell of each matching row the current cell
    ''' if that cell is visible. Rows hidden by SetEndDateForTransactions have invisible cells and
    ''' are skipped. When several rows share the id, the last visible one ends up current.
    ''' </summary>
    Public Sub SelectRow(ByVal type As Integer, ByVal autoRecItemID As Integer)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {type, autoRecItemID})

        Try
            If type = 0 Then
                Me.dgRecItemChecks.ClearSelection()
                For Each dgr As DataGridViewRow In Me.dgRecItemChecks.Rows
                    Dim art As AutoRecItemProperties = dgr.Tag
                    If art.AutoRecItemID = autoRecItemID Then
                        ' An exception from setting CurrentCell is caught and dropped here, so a
                        ' failure for one row neither stops the loop nor reaches the caller.
                        Try
                            If dgr.Cells(0).Visible Then
                                Me.dgRecItemChecks.CurrentCell = dgr.Cells(0)
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                Next
            ElseIf type = 1 Then
                Me.dgRecItemsDeposits.ClearSelection()
                For Each dgr As DataGridViewRow In Me.dgRecItemsDeposits.Rows
                    Dim art As AutoRecItemProperties = dgr.Tag
                    If art.AutoRecItemID = autoRecItemID Then
                        Try
                            If dgr.Cells(0).Visible Then
                                Me.dgRecItemsDeposits.CurrentCell = dgr.Cells(0)
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' With Hide True, rows in both grids whose ClearedDate is later than EndDate are hidden. Rows
    ''' on or before EndDate keep whatever visibility they already had, so a second call with an
    ''' earlier date hides more rows and a later date hides none back. With Hide False every row in
    ''' both grids is shown again and EndDate is not used.
    ''' </summary>
    Public Sub SetEndDateForTransactions(ByVal EndDate As Date, ByVal Hide As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {EndDate, Hide})

        Try
            If Hide Then
                Me.dgRecItemChecks.ClearSelection()
                ' Selection and the current cell are cleared before any row is hidden, so no
                ' hidden row is left selected or current.
                Me.dgRecItemChecks.CurrentCell = Nothing
                For Each dgr As DataGridViewRow In Me.dgRecItemChecks.Rows
                    Dim art As AutoRecItemProperties = dgr.Tag
                    ' The comparison includes the time of day: if EndDate has no time part and a
                    ' ClearedDate on the same day does, that row counts as later and is hidden.
                    If art.ClearedDate > EndDate Then
                        dgr.Visible = False
                    End If
                Next
                Me.dgRecItemsDeposits.ClearSelection()
                Me.dgRecItemsDeposits.CurrentCell = Nothing
                For Each dgr As DataGridViewRow In Me.dgRecItemsDeposits.Rows
                    Dim art As AutoRecItemProperties = dgr.Tag
                    If art.ClearedDate > EndDate Then
                        dgr.Visible = False
                    End If
                Next
            Else
                For Each dgr As DataGridViewRow In Me.dgRecItemChecks.Rows
                    dgr.Visible = True
                Next
                For Each dgr As DataGridViewRow In Me.dgRecItemsDeposits.Rows
                    dgr.Visible = True
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub

#End Region

    Private Sub frmReconciliationPopup_Move(sender As System.Object, e As System.EventArgs) Handles MyBase.Move
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e})

        Try
            RaiseEvent FormMoved()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub

    Private Sub frmReconciliationPopup_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e})

        Try
            ' The whole client rectangle and the paint arguments are passed on each repaint, so
            ' the gradient is redrawn for the full form.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub

    Private Sub frmReconciliationPopup_Resize(sender As System.Object, e As System.EventArgs) Handles MyBase.Resize
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e})

        Try
            ' The / operator yields a Double, and assigning it to the Integer Height rounds half
            ' to even: a client height of 401 gives 200.5 and a 200-pixel top panel, while 403
            ' gives 201.5 and 202. The bottom panel takes the same height and starts where the top
            ' panel ends.
            Me.pnlTop.Height = Me.ClientRectangle.Height / 2
            Me.pnlBottom.Height = Me.pnlTop.Height
            Me.pnlTop.Top = 0
            Me.pnlBottom.Top = Me.pnlTop.Bottom
            ' FormMoved is raised on resize as well, so listeners that track the popup's bounds
            ' also hear about size changes.
            RaiseEvent FormMoved()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub

    Private Sub llClearCheckSel_Click(sender As System.Object, e As System.EventArgs) Handles llClearCheckSel.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e})

        Try
            ' With no row selected, the checks context menu cancels itself on opening until a row
            ' is picked again.
            Me.dgRecItemChecks.ClearSelection()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub

    Private Sub LinkLabel1_Click(sender As System.Object, e As System.EventArgs) Handles LinkLabel1.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e})

        Try
            ' Same effect for the deposits grid and its context menu.
            Me.dgRecItemsDeposits.ClearSelection()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub

#Region "Checks"

    Public Sub SaveItems()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation")

        Try
            For Each dgr As DataGridViewRow In Me.dgRecItemChecks.Rows
            Next
            For Each dgr As DataGridViewRow In Me.dgRecItemsDeposits.Rows
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' Only the first selected row is used, so with several rows selected the rest are ignored;
    ''' nothing is saved here, and the owner receives type 0 with that row's id.
    ''' </summary>
    Private Sub mniLinkCheck_Click(sender As System.Object, e As System.EventArgs) Handles mniLinkCheck.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e})

        Try
            If Me.dgRecItemChecks.SelectedRows.Count > 0 Then
                RaiseEvent CreateLink(0, CType(Me.dgRecItemChecks.SelectedRows(0).Tag, AutoRecItemProperties).AutoRecItemID)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' Deposits counterpart of linking a check, raising CreateLink with type 1.
    ''' </summary>
    Private Sub mniLinkDeposit_Click(sender As System.Object, e As System.EventArgs) Handles mniLinkDeposit.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e})

        Try
            If Me.dgRecItemsDeposits.SelectedRows.Count > 0 Then
                RaiseEvent CreateLink(1, CType(Me.dgRecItemsDeposits.SelectedRows(0).Tag, AutoRecItemProperties).AutoRecItemID)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the first selected item through the DeleteAutoRecItem procedure, passing its id and
    ''' the current user's RefID. Only a Yes answer proceeds; No and Cancel both leave everything as
    ''' it was. When the call fails the error is shown and the row stays in the grid.
    ''' </summary>
    Private Sub mniRemoveCheck_Click(sender As System.Object, e As System.EventArgs) Handles mniRemoveCheck.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e})

        Try
            Dim sSQL As String = ""
            Dim erMsg As String
            If Me.dgRecItemChecks.SelectedRows.Count > 0 Then
                If MsgBox("Are you sure that you wish to permanently remove this auto reconciliation item?", MsgBoxStyle.YesNoCancel, "Confirm") = MsgBoxResult.Yes Then
                    ' OleDb binds parameters by position, not by their @ names, so the list order
                    ' must match the two ? marks: item id first, user id second.
                    sSQL = "EXEC [DeleteAutoRecItem] ?, ?"
                    Dim prms As New List(Of OleDb.OleDbParameter)
                    prms.Add(New OleDb.OleDbParameter("@AutoRecItemID", OleDb.OleDbType.Integer) With {.Value = xNullFunctions.iNull(CType(Me.dgRecItemChecks.SelectedRows(0).Tag, AutoRecItemProperties).AutoRecItemID, 1, True)})
                    prms.Add(New OleDb.OleDbParameter("@UserID", OleDb.OleDbType.Integer) With {.Value = xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)})
                    erMsg = ""
                    If Not Globals.DT.ExecuteSQL(sSQL, erMsg, prms) Then
                        MsgBox(erMsg, MsgBoxStyle.Exclamation, "Error")
                        Exit Sub
                    End If
                    ' Raised while the row is still in the grid because the id is read from its
                    ' Tag; removing the row first would leave SelectedRows(0) pointing at another
                    ' row or at none.
                    RaiseEvent ClearAutoRecItem(0, CType(Me.dgRecItemChecks.SelectedRows(0).Tag, AutoRecItemProperties).AutoRecItemID)
                    Me.dgRecItemChecks.Rows.Remove(Me.dgRecItemChecks.SelectedRows(0))
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as removing a check, for the deposits grid, raising ClearAutoRecItem with type 1.
    ''' </summary>
    Private Sub mniRemoveDeposit_Click(sender As System.Object, e As System.EventArgs) Handles mniRemoveDeposit.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e})

        Try
            Dim sSQL As String = ""
            Dim erMsg As String
            If Me.dgRecItemsDeposits.SelectedRows.Count > 0 Then
                If MsgBox("Are you sure that you wish to permanently remove this auto reconciliation item?", MsgBoxStyle.YesNoCancel, "Confirm") = MsgBoxResult.Yes Then
                    sSQL = "EXEC [DeleteAutoRecItem] ?, ?"
                    Dim prms As New List(Of OleDb.OleDbParameter)
                    prms.Add(New OleDb.OleDbParameter("@AutoRecItemID", OleDb.OleDbType.Integer) With {.Value = xNullFunctions.iNull(CType(Me.dgRecItemsDeposits.SelectedRows(0).Tag, AutoRecItemProperties).AutoRecItemID, 1, True)})
                    prms.Add(New OleDb.OleDbParameter("@UserID", OleDb.OleDbType.Integer) With {.Value = xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)})
                    erMsg = ""
                    If Not Globals.DT.ExecuteSQL(sSQL, erMsg, prms) Then
                        MsgBox(erMsg, MsgBoxStyle.Exclamation, "Error")
                        Exit Sub
                    End If
                    RaiseEvent ClearAutoRecItem(1, CType(Me.dgRecItemsDeposits.SelectedRows(0).Tag, AutoRecItemProperties).AutoRecItemID)
                    Me.dgRecItemsDeposits.Rows.Remove(Me.dgRecItemsDeposits.SelectedRows(0))
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' The same ClearAutoRecItem event used for deletion is raised here, once RefID has been reset
    ''' to 0 and saved, while RefType keeps its old value.
    ''' </summary>
    Private Sub mniDepositRemoveLink_Click(sender As Object, e As EventArgs) Handles mniDepositRemoveLink.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e})

        Try
            If Me.dgRecItemsDeposits.SelectedRows.Count > 0 Then
                Dim erMsg As String = ""
                ' oldRefID is kept so that, when Save fails, the in-memory Tag is put back to the
                ' RefID the database still holds.
                Dim oldRefID As Integer = CType(Me.dgRecItemsDeposits.SelectedRows(0).Tag, AutoRecItemProperties).RefID
                CType(Me.dgRecItemsDeposits.SelectedRows(0).Tag, AutoRecItemProperties).RefID = 0
                If Not CType(Me.dgRecItemsDeposits.SelectedRows(0).Tag, AutoRecItemProperties).Save(erMsg) Then
                    CType(Me.dgRecItemsDeposits.SelectedRows(0).Tag, AutoRecItemProperties).RefID = oldRefID
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, "Error")
                    Exit Sub
                End If
                RaiseEvent ClearAutoRecItem(1, CType(Me.dgRecItemsDeposits.SelectedRows(0).Tag, AutoRecItemProperties).AutoRecItemID)
                ' Linked is cleared and the tick removed only after the save has succeeded and the
                ' owner has been told, so on the early exit the row still shows as linked.
                CType(Me.dgRecItemsDeposits.SelectedRows(0).Tag, AutoRecItemProperties).Linked = False
                ' Cells(0) is the tick-box cell, the False value that CreateDGDepositArray places
                ' first.
                Me.dgRecItemsDeposits.SelectedRows(0).Cells(0).Value = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as removing a deposit link, with type 0.
    ''' </summary>
    Private Sub mniCheckRemoveLink_Click(sender As System.Object, e As System.EventArgs) Handles mniCheckRemoveLink.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e})

        Try
            If Me.dgRecItemChecks.SelectedRows.Count > 0 Then
                Dim erMsg As String = ""
                ' Each cast of SelectedRows(0).Tag reaches the same object, so the RefID changed
                ' through one cast is the value Save writes through the next.
                Dim oldRefID As Integer = CType(Me.dgRecItemChecks.SelectedRows(0).Tag, AutoRecItemProperties).RefID
                CType(Me.dgRecItemChecks.SelectedRows(0).Tag, AutoRecItemProperties).RefID = 0
                If Not CType(Me.dgRecItemChecks.SelectedRows(0).Tag, AutoRecItemProperties).Save(erMsg) Then
                    CType(Me.dgRecItemChecks.SelectedRows(0).Tag, AutoRecItemProperties).RefID = oldRefID
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, "Error")
                    Exit Sub
                End If
                RaiseEvent ClearAutoRecItem(0, CType(Me.dgRecItemChecks.SelectedRows(0).Tag, AutoRecItemProperties).AutoRecItemID)
                CType(Me.dgRecItemChecks.SelectedRows(0).Tag, AutoRecItemProperties).Linked = False
                Me.dgRecItemChecks.SelectedRows(0).Cells(0).Value = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling Opening when no row is selected keeps the menu from showing at all. For a
    ''' selected row, Linked decides whether Remove Link or Link is offered, and removing the item
    ''' stays enabled in both states.
    ''' </summary>
    Private Sub mnuChecks_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles mnuChecks.Opening
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e})

        Try
            If Me.dgRecItemChecks.SelectedRows.Count > 0 Then
                If CType(Me.dgRecItemChecks.SelectedRows(0).Tag, AutoRecItemProperties).Linked Then
                    Me.mniCheckRemoveLink.Enabled = True
                    Me.mniLinkCheck.Enabled = False
                    Me.mniRemoveCheck.Enabled = True
                Else
                    Me.mniCheckRemoveLink.Enabled = False
                    Me.mniLinkCheck.Enabled = True
                    Me.mniRemoveCheck.Enabled = True
                End If
            Else
                e.Cancel = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub

#End Region

#Region "Deposits"

    ''' <summary>
    ''' Mirrors the checks menu for the deposits grid, using the deposit menu items.
    ''' </summary>
    Private Sub mnuDeposit_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles mnuDeposit.Opening
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e})

        Try
            If Me.dgRecItemsDeposits.SelectedRows.Count > 0 Then
                If CType(Me.dgRecItemsDeposits.SelectedRows(0).Tag, AutoRecItemProperties).Linked Then
                    Me.mniDepositRemoveLink.Enabled = True
                    Me.mniLinkDeposit.Enabled = False
                    Me.mniRemoveDeposit.Enabled = True
                Else
                    Me.mniDepositRemoveLink.Enabled = False
                    Me.mniLinkDeposit.Enabled = True
                    Me.mniRemoveDeposit.Enabled = True
                End If
            Else
                e.Cancel = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), "GL.Reconciliation")
        End Try
    End Sub

#End Region

#End Region

#Region "Properties"
    ''' <summary>
    ''' In-memory record of one auto-reconciliation item, kept in a grid row's Tag. Linked and
    ''' ClearedDate exist only here; Save writes just RefID and RefType back, keyed by
    ''' AutoRecItemID.
    ''' </summary>
    Public Class AutoRecItemProperties
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' The date argument is stored in mPostingDate, the field that ClearedDate reads and
        ''' writes.
        ''' </summary>
        Public Sub New(ByVal itemID As Integer, ByVal bLink As Boolean, ByVal postdt As DateTime, ByVal iRefID As Integer, ByVal iRefType As Integer)
            MyBase.New()
            Me.mAutoRecItemID = itemID
            Me.mLinked = bLink
            Me.mPostingDate = postdt
            Me.mRefID = iRefID
            Me.mRefType = iRefType
        End Sub

        Public Property ClearedDate() As DateTime
            Get
                Return Me.mPostingDate
            End Get
            Set(value As DateTime)
                Me.mPostingDate = value
            End Set
        End Property

        ''' <summary>
        ''' These defaults matter only for the parameterless constructor, which leaves the id, RefID
        ''' and RefType at 0 and Linked False.
        ''' </summary>
        Private mAutoRecItemID As Integer = 0
        Private mLinked As Boolean = False
        Private mPostingDate As DateTime
        Private mRefID As Integer = 0
        Private mRefType As Integer = 0

        Public Property AutoRecItemID() As Integer
            Get
                Return Me.mAutoRecItemID
            End Get
            Set(ByVal Value As Integer)
                Me.mAutoRecItemID = Value
            End Set
        End Property

        Public Property Linked() As Boolean
            Get
                Return Me.mLinked
            End Get
            Set(ByVal Value As Boolean)
                Me.mLinked = Value
            End Set
        End Property

        Public Property RefID() As Integer
            Get
                Return Me.mRefID
            End Get
            Set(ByVal Value As Integer)
                Me.mRefID = Value
            End Set
        End Property

        Public Property RefType() As Integer
            Get
                Return Me.mRefType
            End Get
            Set(ByVal Value As Integer)
                Me.mRefType = Value
            End Set
        End Property

        Private Function LoadDBParams() As OleDb.OleDbParameter()
            Dim al As New ArrayList()

            Return CType(al.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

        End Function

        ''' <summary>
        ''' Runs a parameterized UPDATE of RefID and RefType for this item's row through
        ''' Globals.DT.ExecuteSQL and returns whether it succeeded. Any exception inside the Try is
        ''' caught and its message put in erMsg, so callers see failure only as False plus a
        ''' message, never as a thrown exception.
        ''' </summary>
        Public Function Save(Optional ByRef erMsg As String = "") As Boolean
            Dim sql As String = ""

            Try
                sql = "UPDATE AutoRecItems SET " & _
                        "RefID = ?, " & _
                        "RefType = ?" & _
                            " WHERE AutoRecItemID = ?"
                Dim prms As New List(Of OleDb.OleDbParameter)
                ' The parameters are added in the order of the ? marks, RefID, RefType, then
                ' AutoRecItemID, because OleDb binds them by position.
                prms.Add(New OleDb.OleDbParameter("@RefID", OleDb.OleDbType.Integer) With {.Value = xNullFunctions.iNull(Me.mRefID, 1, True)})
                prms.Add(New OleDb.OleDbParameter("@RefType", OleDb.OleDbType.Integer) With {.Value = xNullFunctions.iNull(Me.mRefType, 1, True)})
                prms.Add(New OleDb.OleDbParameter("@AutoRecItemID", OleDb.OleDbType.Integer) With {.Value = xNullFunctions.iNull(Me.mAutoRecItemID, 1, True)})
                ' On a False result nothing is assigned to erMsg here; the caller gets whatever
                ' ExecuteSQL left in it.
                If Not Globals.DT.ExecuteSQL(sql, erMsg, prms) Then
                    Return False
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True

        End Function

    End Class

#End Region

    ''' <summary>
    ''' Delegate types whose signatures match SetDGCellValueThreadSafe and GetDGRows_ThreadSafe,
    ''' letting each helper pass itself to Invoke when it must run on the grid's thread.
    ''' </summary>
    Private Delegate Sub DEL_SetDGCellValue(ByVal dg As DJWindowsDataGridView, ByVal dgr As DataGridViewRow, ByVal colindex As Integer, ByVal value As Object)
    Private Delegate Function DEL_GetDGRows(ByVal dg As DJWindowsDataGridView) As DataGridViewRowCollection

End Class
