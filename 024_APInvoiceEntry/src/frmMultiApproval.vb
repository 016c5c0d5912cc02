''' <summary>
''' Shows the approvals already recorded for one invoice at one approver level (AP, Manager or
''' Board) and lets the current user approve, unapprove or override the remaining approvals. On
''' load, LoadApprovals fills the grid from the APApprovals table and then from the invoice's
''' PendingApprovals list, and it records whether the current user is already among the approvers;
''' SetButtons then uses that flag together with the required and actual counts shown in the labels.
''' The approve, override and unapprove handlers do not write to the database: they change the
''' invoice's PendingApprovals and NewWorkFlowActions lists and the approval counters on the
''' workflow definition. These are the same objects the caller passed in, so the caller sees every
''' change after the dialog closes, and the Override property tells it which button closed the
''' dialog. The Close button returns Cancel, but any unapproval done before that has already been
''' applied to those shared objects.
''' </summary>
Public Class frmMultiApproval

#Region "Fields"

    Dim mInvoice As APClasses.Invoice
        Dim mPWOD As Common_Objects.PaymentWorkflowDefinition
        Dim mApproverType As APClasses.Approval.ApproverTypes
        Dim bFirst As Boolean = True
        Dim mOverride As Boolean = False
        Dim mAlreadyApproved As Boolean = False

#End Region

#Region "Constructors"
        ''' <summary>
        ''' Keeps the invoice and workflow definition the caller passed in, so every later change
        ''' lands on the caller's objects. The level sets the window title and which pair of
        ''' counters fills lblRequired and lblActual. Those two labels are the only copy of the
        ''' counts that SetButtons and btnOverride_Click read later. If the level is none of the
        ''' three listed, the title and labels keep their designer values.
        ''' </summary>
        Public Sub New(ByRef inv As APClasses.Invoice, ByRef pwod As Common_Objects.PaymentWorkflowDefinition, ByVal at As APClasses.Approval.ApproverTypes)

            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            Me.Icon = SharedObjects.Globals.Favicon

            mInvoice = inv
            mPWOD = pwod
            mApproverType = at
            Select Case at
                Case APClasses.Approval.ApproverTypes.AP
                    Me.Text = "AP Approval"
                    Me.lblRequired.Text = mPWOD.APApprovedNum
                    Me.lblActual.Text = mPWOD.APApprovals
                Case APClasses.Approval.ApproverTypes.Manager
                    Me.Text = "Manager Approval"
                    Me.lblRequired.Text = mPWOD.MgrApprovedNum
                    Me.lblActual.Text = mPWOD.MgrApprovals
                Case APClasses.Approval.ApproverTypes.Board
                    Me.Text = "Board Approval"
                    Me.lblRequired.Text = mPWOD.BoardApprovedNum
                    Me.lblActual.Text = mPWOD.BoardApprovals
            End Select
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' True only when the dialog was closed by btnOverride_Click; btnApprove_Click sets it back
        ''' to False before closing.
        ''' </summary>
        Public ReadOnly Property Override() As Boolean
            Get
                Return mOverride
            End Get
        End Property

#End Region

#Region "Methods"

        'activated event added to overcome datagrid autosize issue
        Private Sub frmMultiApproval_Activated(sender As Object, e As EventArgs) Handles Me.Activated
            ' Every handler follows the same pattern: it logs entry, times the body, logs any
            ' exception and then rethrows it, and logs the elapsed milliseconds in Finally, so a
            ' timing entry is written even when the body fails.
            LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
            Dim sw = Stopwatch.StartNew()
            Try
                ' bFirst limits the clear-and-resize to the first activation, so later refocusing
                ' of the dialog does not drop a row the user has selected.
                If bFirst Then
                    bFirst = False
                    dgMain.ClearSelection()
                    dgMain.AutoResizeColumns()
                End If
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
            End Try
        End Sub

        Private Sub frmMultiApproval_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
            Dim sw = Stopwatch.StartNew()
            Try
                lblMsg.Text = ""

                ' LoadApprovals must run before SetButtons, because SetButtons reads
                ' mAlreadyApproved, which only LoadApprovals sets.
                LoadApprovals()

                SetButtons()
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
            End Try
        End Sub

        Private Sub LoadApprovals()
            LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", False)
            Dim sw = Stopwatch.StartNew()
            Try
                Dim ds As DataSet = New DataSet
                Dim ErrMsg As String = ""
                ' The grid is cleared first so that calling this again does not duplicate rows.
                ' mAlreadyApproved is only ever set to True here and is never reset.
                Me.dgMain.Rows.Clear()
                Dim qry As String = ""

                ' The invoice ID and approver type are concatenated into the SQL as values passed
                ' through iNull. Rows come back oldest approval first, and soft-deleted rows are
                ' excluded.
                qry = "SELECT * FROM APApprovals WHERE IsDeleted = 0 AND InvoiceID = " & AlmeVo.xNullFunctions.iNull(mInvoice.InvoiceID, 1, True) & " AND ApproverType = " & AlmeVo.xNullFunctions.iNull(mApproverType, 1, True) & " ORDER BY ApprovalDate"
                ' If SelectFill returns False, the saved rows are skipped and the grid shows only
                ' the pending approvals added below.
                If Globals.DT.SelectFill(qry, "App", ds, ErrMsg) Then

                    For Each dr As DataRow In ds.Tables("App").Rows
                        ' Each saved row becomes an Approval object. That object is stored in the
                        ' grid row's Tag, which the context menu and unapprove handler read back
                        ' later.
                        Dim appr As New APClasses.Approval(dr, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                        ' A saved approval that was unapproved earlier in this session sits in
                        ' PendingApprovals with state Deleted, so it is hidden here even though
                        ' the database still holds it.
                        If IsQueuedForDelete(appr) Then Continue For

                        Dim row As New DataGridViewRow
                        row.Tag = appr
                        row.CreateCells(Me.dgMain, New Object() {appr.ApproverName, appr.ApprovalDate.ToShortDateString})
                        Me.dgMain.Rows.Add(row)
                        ' Finding the current user's ID on any shown row disables Approve in
                        ' SetButtons.
                        If appr.ApproverID = SharedObjects.Globals.gUsr.RefID Then
                            mAlreadyApproved = True
                        End If
                    Next
                End If

                ' Unsaved approvals for this level come next, so approvals made earlier in this
                ' session (for example, from an earlier opening of this dialog) appear after the
                ' saved ones. Deleted entries are skipped, because they only mark saved rows for
                ' removal.
                For Each Appr As APClasses.Approval In mInvoice.PendingApprovals
                    If Appr.State <> AlmeVo.Enums.ObjectStates.Deleted And Appr.ApproverType = mApproverType Then
                        Dim row As New DataGridViewRow
                        row.Tag = Appr
                        row.CreateCells(Me.dgMain, New Object() {Appr.ApproverName, Appr.ApprovalDate.ToShortDateString})
                        Me.dgMain.Rows.Add(row)
                        If Appr.ApproverID = SharedObjects.Globals.gUsr.RefID Then
                            mAlreadyApproved = True
                        End If
                    End If
                Next
                'resize columns after loading approvers
                dgMain.ClearSelection()
                dgMain.AutoResizeColumns()

            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
            End Try
        End Sub

        Private Function IsQueuedForDelete(ByVal appr As APClasses.Approval) As Boolean
            For Each p As APClasses.Approval In mInvoice.PendingApprovals
                ' The match is by ApprovalID among Deleted entries only. A pending Add entry with
                ' the same ID does not hide the saved row.
                If p.State = AlmeVo.Enums.ObjectStates.Deleted And p.ApprovalID = appr.ApprovalID Then Return True
            Next
            Return False
        End Function

        Private Sub SetButtons()
            LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", False)
            Dim sw = Stopwatch.StartNew()
            Try
                ' The message and the disabled Approve button are tied to mAlreadyApproved, so a
                ' user can add at most one approval at a level through this button.
                If mAlreadyApproved Then
                    btnApprove.Enabled = False
                    lblMsg.Text = "You have already approved this invoice."
                Else
                    btnApprove.Enabled = True
                    lblMsg.Text = ""
                End If

                ' Override is offered only when more than this user's own approval is still
                ' missing, and only to administrators, accounting administrators, or holders of
                ' the role for this level. Example with 3 required: if actual is 1 and the user
                ' has not approved, 1+1 < 3 enables it; if actual is 2, 2+1 < 3 fails and plain
                ' Approve is enough. If the user already approved and actual is 2, 2 < 3 enables
                ' it.
                btnOverride.Enabled = (((mAlreadyApproved And AlmeVo.xNullFunctions.iNull(lblActual.Text, 0, True) < AlmeVo.xNullFunctions.iNull(lblRequired.Text, 0, True)) _
                                              Or (Not mAlreadyApproved And (AlmeVo.xNullFunctions.iNull(lblActual.Text, 0, True) + 1) < AlmeVo.xNullFunctions.iNull(lblRequired.Text, 0, True))) _
                                              And (SharedObjects.Globals.gUsr.CheckRoleProperty("Administrator") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Accounting Administrator") Or (mApproverType = APClasses.Approval.ApproverTypes.AP And SharedObjects.Globals.gUsr.CheckRoleProperty("Approve Invoices as AP", True)) Or (mApproverType = APClasses.Approval.ApproverTypes.Manager And SharedObjects.Globals.gUsr.CheckRoleProperty("Approve Invoices as Manager", True)) Or (mApproverType = APClasses.Approval.ApproverTypes.Board And SharedObjects.Globals.gUsr.CheckRoleProperty("Approve Invoices as Board Member", True))))

            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
            End Try
        End Sub

        Private Sub btnOverride_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOverride.Click
            LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
            Dim sw = Stopwatch.StartNew()
            Try
                Dim nextApprovalType As AlmeVo.Enums.WorkFlowActionTypes
                ' One approval is added per missing count. With actual 1 and required 3, the loop
                ' runs for i = 2 and 3, adding two approvals and raising the counter from 1 to 3.
                ' When actual is already at or above required, the loop body does not run.
                For i As Integer = (AlmeVo.xNullFunctions.iNull(lblActual.Text, 0, True) + 1) To AlmeVo.xNullFunctions.iNull(lblRequired.Text, 0, True)
                    Dim Appr As New APClasses.Approval(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                    Appr.InvoiceID = mInvoice.InvoiceID
                    Appr.ClientID = mInvoice.ClientID
                    Appr.ApproverType = mApproverType
                    Appr.ApproverID = SharedObjects.Globals.gUsr.RefID
                    Appr.ApproverRefType = AlmeVo.Enums.UserTypes.User
                    Appr.ApproverName = SharedObjects.Globals.gUsr.DisplayFL
                    Appr.ApprovalDate = Now
                    Appr.State = AlmeVo.Enums.ObjectStates.Add
                    ' Each generated approval is credited to the current user and queued as an
                    ' Add. The matching counter on mPWOD is raised in step, so the caller's
                    ' workflow definition reaches the required number.
                    mInvoice.PendingApprovals.Add(Appr)
                    Select Case mApproverType
                        Case APClasses.Approval.ApproverTypes.AP
                            mPWOD.APApprovals += 1
                            nextApprovalType = AlmeVo.Enums.WorkFlowActionTypes.ApApprove
                        Case APClasses.Approval.ApproverTypes.Manager
                            mPWOD.MgrApprovals += 1
                            nextApprovalType = AlmeVo.Enums.WorkFlowActionTypes.ManagerApprove
                        Case APClasses.Approval.ApproverTypes.Board
                            mPWOD.BoardApprovals += 1
                            nextApprovalType = AlmeVo.Enums.WorkFlowActionTypes.BoardApprove
                    End Select
                Next
                ' Only a single workflow action is logged for the whole override, however many
                ' approvals the loop created. Its note states that all the remaining approvals at
                ' this level were overridden.
                Dim wfa As New Common_Objects.WorkFlowAction
                wfa.ActionDate = Now
                wfa.ActionType = nextApprovalType
                wfa.ItemID = mInvoice.InvoiceID
                wfa.ItemType = AlmeVo.Enums.WorkFlowItemTypes.Invoice
                wfa.PersonID = SharedObjects.Globals.gUsr.RefID
                wfa.PersonType = Common_Objects.WorkFlowAction.PersonTypes.Employee
                wfa.Notes = SharedObjects.Globals.gUsr.DisplayFL & " overrode all remaining " & IIf(mApproverType = APClasses.Approval.ApproverTypes.AP, "AP", IIf(mApproverType = APClasses.Approval.ApproverTypes.Manager, "Manager", "Board")) & " approvals."
                mInvoice.NewWorkFlowActions.Add(wfa)


                mOverride = True
                ' Setting DialogResult on a modally shown form closes it; mOverride is set first
                ' so the caller can read it after ShowDialog returns.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
            End Try
        End Sub

        Private Sub btnApprove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApprove.Click
            LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
            Dim sw = Stopwatch.StartNew()
            Try
                ' A single approval for the current user is created and queued on the invoice as
                ' an Add. It is saved later, outside this form.
                Dim Appr As New APClasses.Approval(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                Dim msg As String = ""
                Dim nextApprovalType As AlmeVo.Enums.WorkFlowActionTypes
                Appr.InvoiceID = mInvoice.InvoiceID
                Appr.ClientID = mInvoice.ClientID
                Appr.ApproverType = mApproverType
                Appr.ApproverID = SharedObjects.Globals.gUsr.RefID
                Appr.ApproverRefType = AlmeVo.Enums.UserTypes.User
                Appr.ApproverName = SharedObjects.Globals.gUsr.DisplayFL
                Appr.ApprovalDate = Now
                Appr.State = AlmeVo.Enums.ObjectStates.Add
                mInvoice.PendingApprovals.Add(Appr)
                Select Case mApproverType
                    Case APClasses.Approval.ApproverTypes.AP
                        mPWOD.APApprovals += 1
                        ' The counter is raised before the message is built, so the note shows the
                        ' count including this approval. For example, with 1 of 3 already done,
                        ' the note reads "<display name> was AP approver 2 of 3."
                        msg = mPWOD.APApprovals & " of " & mPWOD.APApprovedNum
                        nextApprovalType = AlmeVo.Enums.WorkFlowActionTypes.ApApprove
                    Case APClasses.Approval.ApproverTypes.Manager
                        mPWOD.MgrApprovals += 1
                        msg = mPWOD.MgrApprovals & " of " & mPWOD.MgrApprovedNum
                        nextApprovalType = AlmeVo.Enums.WorkFlowActionTypes.ManagerApprove
                    Case APClasses.Approval.ApproverTypes.Board
                        mPWOD.BoardApprovals += 1
                        msg = mPWOD.BoardApprovals & " of " & mPWOD.BoardApprovedNum
                        nextApprovalType = AlmeVo.Enums.WorkFlowActionTypes.BoardApprove
                End Select
                Dim wfa As New Common_Objects.WorkFlowAction
                wfa.ActionDate = Now
                wfa.ActionType = nextApprovalType
                wfa.ItemID = mInvoice.InvoiceID
                wfa.ItemType = AlmeVo.Enums.WorkFlowItemTypes.Invoice
                wfa.PersonID = SharedObjects.Globals.gUsr.RefID
                wfa.PersonType = Common_Objects.WorkFlowAction.PersonTypes.Employee
                wfa.Notes = SharedObjects.Globals.gUsr.DisplayFL & " was " & IIf(mApproverType = APClasses.Approval.ApproverTypes.AP, "AP", IIf(mApproverType = APClasses.Approval.ApproverTypes.Manager, "Manager", "Board")) & " approver " & msg & "."
                mInvoice.NewWorkFlowActions.Add(wfa)

                ' Reset explicitly so the caller can tell a normal approval apart from an
                ' override.
                mOverride = False
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
            End Try
        End Sub

        Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
            LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
            Dim sw = Stopwatch.StartNew()
            Try
                ' Cancel does not undo anything. Unapprovals made while the dialog was open have
                ' already changed mInvoice and mPWOD.
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
            End Try
        End Sub

        Private Sub UnapproveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnapproveToolStripMenuItem.Click
            LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
            Dim sw = Stopwatch.StartNew()
            Try
                If dgMain.SelectedRows.Count > 0 Then
                    ' The Tag holds the Approval object placed there by LoadApprovals, either a
                    ' freshly loaded saved row or the very pending object from the invoice's list.
                    Dim Appr As APClasses.Approval = dgMain.SelectedRows(0).Tag
                    Dim nextApprovalType As AlmeVo.Enums.WorkFlowActionTypes
                    ' Only an approval with an ApprovalID above zero is queued as Deleted. For any
                    ' other row, the unsaved approval is taken out of the pending list.
                    If Appr.ApprovalID > 0 Then
                        ' A saved approval is added to the pending list marked Deleted. That entry
                        ' is what IsQueuedForDelete looks for when the grid is rebuilt.
                        Appr.State = AlmeVo.Enums.ObjectStates.Deleted
                        mInvoice.PendingApprovals.Add(Appr)
                    Else
                        ' An unsaved approval is the same object held in PendingApprovals, so
                        ' removing it drops the queued Add entirely.
                        mInvoice.PendingApprovals.Remove(Appr)
                    End If
                    ' The counter for this level goes down by one. The workflow action is logged
                    ' under the same approve action type used for approving, and only the note
                    ' text marks it as an unapproval.
                    Select Case mApproverType
                        Case APClasses.Approval.ApproverTypes.AP
                            mPWOD.APApprovals -= 1
                            nextApprovalType = AlmeVo.Enums.WorkFlowActionTypes.ApApprove
                        Case APClasses.Approval.ApproverTypes.Manager
                            mPWOD.MgrApprovals -= 1
                            nextApprovalType = AlmeVo.Enums.WorkFlowActionTypes.ManagerApprove
                        Case APClasses.Approval.ApproverTypes.Board
                            mPWOD.BoardApprovals -= 1
                            nextApprovalType = AlmeVo.Enums.WorkFlowActionTypes.BoardApprove
                    End Select
                    Dim wfa As New Common_Objects.WorkFlowAction
                    wfa.ActionDate = Now
                    wfa.ActionType = nextApprovalType
                    wfa.ItemID = mInvoice.InvoiceID
                    wfa.ItemType = AlmeVo.Enums.WorkFlowItemTypes.Invoice
                    wfa.PersonID = SharedObjects.Globals.gUsr.RefID
                    wfa.PersonType = Common_Objects.WorkFlowAction.PersonTypes.Employee
                    ' The note names the original approver only when the removed approval belongs
                    ' to someone other than the current user.
                    If Appr.ApproverID = SharedObjects.Globals.gUsr.RefID And Appr.ApproverRefType = AlmeVo.Enums.UserTypes.User Then
                        wfa.Notes = SharedObjects.Globals.gUsr.DisplayFL & " unapproved a previous " & IIf(mApproverType = APClasses.Approval.ApproverTypes.AP, "AP", IIf(mApproverType = APClasses.Approval.ApproverTypes.Manager, "Manager", "Board")) & " approval."
                    Else
                        wfa.Notes = SharedObjects.Globals.gUsr.DisplayFL & " unapproved a previous " & IIf(mApproverType = APClasses.Approval.ApproverTypes.AP, "AP", IIf(mApproverType = APClasses.Approval.ApproverTypes.Manager, "Manager", "Board")) & " approval by " & Appr.ApproverName & "."
                    End If
                    mInvoice.NewWorkFlowActions.Add(wfa)
                    ' The row and lblActual are updated by hand, without reloading. This keeps the
                    ' label in step with the decremented counter on mPWOD.
                    dgMain.Rows.Remove(dgMain.SelectedRows(0))
                    lblActual.Text = (AlmeVo.xNullFunctions.iNull(lblActual.Text, 0, True) - 1)
                End If
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
            End Try
        End Sub

        Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
            LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
            Dim sw = Stopwatch.StartNew()
            Try
                ' The menu item starts disabled on each opening, so a state left over from an
                ' earlier row never carries over.
                Me.UnapproveToolStripMenuItem.Enabled = False

                If dgMain.SelectedRows.Count > 0 Then
                    ' A user may unapprove their own approval. Administrators and accounting
                    ' administrators may unapprove anyone's. Only ApproverID is compared here, not
                    ' ApproverRefType.
                    If CType(dgMain.SelectedRows(0).Tag, APClasses.Approval).ApproverID = SharedObjects.Globals.gUsr.RefID Or SharedObjects.Globals.gUsr.CheckRoleProperty("Administrator") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Accounting Administrator") Then
                        Me.UnapproveToolStripMenuItem.Enabled = True
                    End If
                End If
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
            End Try
        End Sub

    Private Sub frmMultiApproval_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' The gradient is redrawn over the whole client area on every paint, so it follows the
            ' window as it is resized.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
#End Region

End Class
