' Lets the user pick property-management groups from a client tree, lists each unit account's
' remittable amount as of a chosen date, and posts the checked amounts as accounts-payable
' invoices with matching AR refund transactions. Load runs automatic payment application for the
' clients LoadClients collects before any amounts are read, and LoadClients puts a RemitTag on
' every node it builds. Checking a group node makes tvClients_NodeChanged query its items, group
' them by unit account and add one grid row per account through AddRow, caching those rows on the
' node's tag; unchecking removes them. btnPost_Click passes each checked row's source DataRows to
' PostInvoice, which splits balances into GL buckets and hands them to PostToAPNewStyle or
' PostToAPOriginalStyle according to DT.UseNewAPProcess. The mbLoading and
' bUpdatingProgramatically flags keep handlers from reacting to the form's own changes.
Imports CaliberData
Imports AlmeVo
Imports SharedObjects

Public Class frmRemitFundsForRentalOwners
    ''' <summary>
    ''' When True, LoadClients nests clients under their divisions and then adds property-management
    ''' clients that have no division; when False it lists every active property-management client
    ''' directly under the root node.
    ''' </summary>
    Dim mbDiv As Boolean = True

    ''' <summary>
    ''' The header text of colCheck holds one of these two marks, shown in the Wingdings font set in
    ''' New. dgMain_ColumnHeaderMouseClick reads the current mark to decide whether a click clears
    ''' or selects every row and then swaps it, so the header text is also the select-all state.
    ''' </summary>
    Private Const CHKBOXMRK As String = "þ"
    Private Const UNCHKBOXMRK As String = "o"
    Dim mRentalClientForeColor As System.Drawing.Color = System.Drawing.Color.Purple


    ''' <summary>
    ''' Set before InitializeComponent and cleared only at the end of the Load handler, so the
    ''' dtpPriorTo.Value assignment in New does not make DateTimePicker1_ValueChanged rebuild the
    ''' tree. If LoadClients throws during Load, the flag stays True and later date changes are
    ''' ignored.
    ''' </summary>
    Private mbLoading As Boolean = False
    ''' <summary>
    ''' bLoading is raised while tvClients_NodeChanged fills the grid for a group, and
    ''' bLoadingChildNodes while check state is pushed down to child nodes; that handler restores
    ''' the default cursor only when both are False.
    ''' </summary>
    Private bLoading As Boolean = False
    Private bLoadingChildNodes As Boolean = False
    ''' <summary>
    ''' Re-entry guard for dgMain_CellValueChanged: clearing the check on a zero-amount row raises
    ''' CellValueChanged again, and this flag makes that nested call skip the reset.
    ''' </summary>
    Private bUpdatingProgramatically As Boolean = False
    ''' <summary>
    ''' Tag object attached to every tree node. DataObject holds what the node stands for (a
    ''' CompanyHomeObject for the root, otherwise a Division, Client or Group), and only Group nodes
    ''' load grid rows. DataGridRows keeps the rows built for a group so that checking it again
    ''' re-adds them instead of querying again.
    ''' </summary>
    Private Class RemitTag
        Private mObject As Object = Nothing
        Private dgvrs As ArrayList
        Property DataObject() As Object
            Get
                Return mObject
            End Get
            Set(value As Object)
                mObject = value
            End Set
        End Property
        ''' <summary>
        ''' Creates the list on first read, so callers can Count and Add on a new tag without
        ''' testing for Nothing.
        ''' </summary>
        Property DataGridRows() As ArrayList
            Get
                If dgvrs Is Nothing Then dgvrs = New ArrayList
                Return dgvrs
            End Get
            Set(value As ArrayList)
                dgvrs = value
            End Set
        End Property
    End Class

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        mbLoading = True
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        ' The header text is shown in Wingdings, the font the CHKBOXMRK and UNCHKBOXMRK characters
        ' are displayed in; changing the font or the marks alone changes what the header shows.
        colCheck.HeaderCell.Style.Font = New Font("Wingdings", 10, FontStyle.Regular)
        colCheck.HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomLeft

        ' Starting with CHKBOXMRK means the first header click clears all checks, since rows are
        ' created checked whenever their amount is positive.
        colCheck.HeaderText = CHKBOXMRK

        ' Each ComboObj keeps the enum value as its ID; btnPost_Click casts SelectedItem's ID back
        ' to InvoiceStatuses, and that status decides how far each posted invoice's workflow is
        ' advanced. The order here is only the display order.
        cmbInvoiceStatuses.Items.Add(New ComboObj(AlmeVo.Enums.InvoiceStatuses.Created, "Created"))
        cmbInvoiceStatuses.Items.Add(New ComboObj(AlmeVo.Enums.InvoiceStatuses.Received, "Received"))
        cmbInvoiceStatuses.Items.Add(New ComboObj(AlmeVo.Enums.InvoiceStatuses.Validated, "Validated"))
        cmbInvoiceStatuses.Items.Add(New ComboObj(AlmeVo.Enums.InvoiceStatuses.PostedToGL, "Posted to General Ledger"))
        cmbInvoiceStatuses.Items.Add(New ComboObj(AlmeVo.Enums.InvoiceStatuses.APApproved, "AP Approved"))
        cmbInvoiceStatuses.Items.Add(New ComboObj(AlmeVo.Enums.InvoiceStatuses.MgrApproved, "Manager Approved"))
        cmbInvoiceStatuses.Items.Add(New ComboObj(AlmeVo.Enums.InvoiceStatuses.BoardApproved, "Board Approved"))
        cmbInvoiceStatuses.Items.Add(New ComboObj(AlmeVo.Enums.InvoiceStatuses.ReadyToPay, "Ready To Pay"))

        ' Index 0 makes Created the default status.
        cmbInvoiceStatuses.SelectedIndex = 0

        ' mbLoading is still True here, so this assignment does not trigger a reload.
        dtpPriorTo.Value = Date.Today
    End Sub

    Private Sub frmRemitFundsForRentalOwners_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Most methods in this form wrap their body the same way: Enter logs the call with its
        ' arguments, Fault logs an exception before rethrowing it, and Finally logs elapsed
        ' milliseconds under the same area name. The posting helpers instead turn exceptions into
        ' a False result with a message.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            MsgBox("Payment Applications will be run before calculating Remit Amounts.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            dtpPostingDate.Value = Date.Today
            ' Passing True runs payment application for every collected client before any remit
            ' amount is queried, as the message above announces; mbLoading is cleared only after
            ' this, so date events raised until then are ignored.
            LoadClients(True)
            mbLoading = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Sub

    ''' <summary>
    ''' This rebuilds the tree under one root node, then, when bRunApplications is True, runs payment
    ''' application for the collected clients.
    ''' </summary>
    Private Sub LoadClients(ByVal bRunApplications As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {bRunApplications})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Removes the old nodes together with the RemitTag row caches they carried.
            tvClients.ClearNodes()

            ' A parent ID of -1 appends the node at the top level; every other node is appended
            ' under its parent's Id.
            Dim divnode As DevExpress.XtraTreeList.Nodes.TreeListNode = tvClients.AppendNode(gMgmtCO.Name, -1)
            divnode.SetValue(0, gMgmtCO.Name)

            Dim rt As New RemitTag
            ' The root's tag holds a CompanyHomeObject rather than a Group, so checking the root
            ' loads nothing itself and only pushes the check to its descendants.
            rt.DataObject = New Common_Objects.CompanyHomeObject
            divnode.Tag = rt

            ' Collects the client IDs that get payment application below; each is added where its
            ' division is scanned or its node is built.
            Dim arClientIDs As New ArrayList
            If mbDiv Then
                'load clients by division
                For Each dv As Common_Objects.Division In gCore.Divisions
                    'loop all RENTAL clients to see if any are in this div
                    Dim bFound As Boolean = False
                    ' Only the division's own clients are tested here. The division node is built
                    ' when at least one of them is property-management, and BuildDivNode then adds
                    ' its nested divisions as well; a division with no property-management client
                    ' of its own gets no node at this point.
                    For Each c As Common_Objects.Client In dv.Clients
                        If c.MainModule = AlmeVo.Enums.CaliberMainModules.PropertyManagement Then bFound = True : arClientIDs.Add(c.ClientID)
                    Next
                    'add div node
                    If bFound Then BuildDivNode(dv, divnode)
                Next

                'Now add clients with no division
                For Each c As Common_Objects.Client In gCore.Clients
                    ' A DivisionID of zero or less marks a client with no division; these hang
                    ' directly from the root. This branch and the division loop above do not test
                    ' IsActive, while the branch below does.
                    If c.DivisionID <= 0 AndAlso c.MainModule = AlmeVo.Enums.CaliberMainModules.PropertyManagement Then BuildClientNode(c, divnode) : arClientIDs.Add(c.ClientID)
                Next
            Else
                'load WITHOUT dividions
                For Each c As Common_Objects.Client In gCore.Clients
                    If c.MainModule = AlmeVo.Enums.CaliberMainModules.PropertyManagement And c.IsActive Then BuildClientNode(c, divnode) : arClientIDs.Add(c.ClientID)
                Next
            End If

            ' Each client gets its own ARAutomation instance, with the last applications closing
            ' date, sort type and run-through setting read from CCSettings for that client. A
            ' False result shows oMsg and the loop goes on to the next client, so one failure does
            ' not stop the rest.
            If bRunApplications Then
                For Each cid As Integer In arClientIDs
                    Dim arn As New BelteLin.ARAutomation(gUsr)
                    Dim oMsg As String = ""
                    If arn.RunAutoApplicationOfPaymentsBatched(cid, CCSettings.GetLastClosingDate(cid, AlmeVo.Enums.ClosingTypes.Applications), 0, CCSettings.AppliedPaymentSortType(cid), False, DT.ConnectionString, DT.URL, DT.ConnectionType, CCSettings.GetAppliedPaymentRunThroughToday(cid), oMsg) = False Then
                        MsgBox(oMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    End If
                Next
            End If

            ' Expanding the root shows the first level of divisions and clients.
            divnode.Expanded = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Sub

    ''' <summary>
    ''' Appends a node for the division under parNode, then recurses into nested divisions before
    ''' adding the division's property-management clients, so at each level nested divisions come
    ''' before clients. The returned node is ignored by the callers here.
    ''' </summary>
    Private Function BuildDivNode(ByVal div As Common_Objects.Division, ByVal parNode As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {div, parNode})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim nd As DevExpress.XtraTreeList.Nodes.TreeListNode = tvClients.AppendNode(div.ToString, CInt(parNode.Id))
            nd.SetValue(0, div.ToString)
            Dim rt As New RemitTag
            rt.DataObject = div
            nd.Tag = rt


            For Each mdiv As Common_Objects.Division In div.Divisions
                BuildDivNode(mdiv, nd)
            Next

            For Each clnt As Common_Objects.Client In div.Clients
                If clnt.MainModule = AlmeVo.Enums.CaliberMainModules.PropertyManagement Then BuildClientNode(clnt, nd)
            Next

            Return nd
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Function

    ''' <summary>
    ''' Appends the client under parnode, then its property-management sub-clients recursively, then
    ''' all of its groups without any module test. Group nodes are the ones that carry data:
    ''' checking one makes tvClients_NodeChanged load remittance items by the group's ClientID and
    ''' ID.
    ''' </summary>
    Private Function BuildClientNode(ByVal clnt As Common_Objects.Client, ByVal parnode As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {clnt, parnode})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim nd As DevExpress.XtraTreeList.Nodes.TreeListNode = tvClients.AppendNode(clnt.ToString, CInt(parnode.Id))
            nd.SetValue(0, clnt.ToString)
            Dim rt As New RemitTag
            rt.DataObject = clnt
            nd.Tag = rt

            For Each Cl As Common_Objects.Client In clnt.Clients
                If Cl.MainModule = AlmeVo.Enums.CaliberMainModules.PropertyManagement Then BuildClientNode(Cl, nd)
            Next
            For Each grp As Common_Objects.Group In clnt.Groups
                BuildGroupNode(grp, nd)
            Next

            Return nd
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Function

    ''' <summary>
    ''' Appends the group and recurses into its child groups, so a group tree of any depth is
    ''' mirrored and every group node, nested or not, can load its own rows when checked.
    ''' </summary>
    Private Function BuildGroupNode(ByVal grp As Common_Objects.Group, ByVal parnode As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {grp, parnode})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim nd As DevExpress.XtraTreeList.Nodes.TreeListNode = tvClients.AppendNode(grp.Name, CInt(parnode.Id))
            nd.SetValue(0, grp.Name)
            Dim rt As New RemitTag
            rt.DataObject = grp
            nd.Tag = rt

            For Each child As Common_Objects.Group In grp.Groups
                BuildGroupNode(child, nd)
            Next

            Return nd
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Function

    ''' <summary>
    ''' Paints the gradient background over the whole client area on each repaint.
    ''' </summary>
    Private Sub frmRemitFundsForRentalOwners_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Sub

    Private Sub tvClients_AfterCheckNode(sender As Object, e As DevExpress.XtraTreeList.NodeEventArgs) Handles tvClients.AfterCheckNode
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the check state on nd and then, depth first, on every node below it.
    ''' tvClients_NodeChanged calls it for each direct child of a node whose check changed, so
    ''' checking a client node marks all of its groups checked.
    ''' </summary>
    Private Sub CheckChildNodes(ByVal nd As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal bChecked As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {nd, bChecked})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            nd.Checked = bChecked
            For Each cnd As DevExpress.XtraTreeList.Nodes.TreeListNode In nd.Nodes
                bLoadingChildNodes = True
                CheckChildNodes(cnd, bChecked)
            Next
            bLoadingChildNodes = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Sub

    ''' <summary>
    ''' The amount argument is replaced: the remit is openamount minus minimumbalance, floored at
    ''' zero. Example: open 1,250.00 and minimum 500.00 give 750.00; open 300.00 and minimum 500.00
    ''' give 0.00, and that row is created unchecked. ar, the unit account's source DataRows,
    ''' becomes the row's Tag for PostInvoice, and the row is recorded in rt.DataGridRows so a later
    ''' recheck of the group can re-add it.
    ''' </summary>
    Private Sub AddRow(ByVal payee As String, ByVal costcenter As String, ByVal amount As Decimal, ByVal openamount As Decimal, ByVal minimumbalance As Decimal, ByVal bACH As Boolean, ByVal ar As ArrayList, ByRef rt As RemitTag)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {payee, costcenter, amount, openamount, minimumbalance, bACH, ar, rt})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            amount = openamount - minimumbalance

            If amount < 0 Then amount = 0

            Dim dr As New DataGridViewRow
            ' Math.Abs keeps the three shown figures non-negative; the caller already floors
            ' openamount at zero with Math.Max.
            dr.CreateCells(dgMain, BuildDataRow(payee, costcenter, Math.Abs(amount), Math.Abs(openamount), Math.Abs(minimumbalance), bACH))
            dr.Tag = ar
            dgMain.Rows.Add(dr)
            rt.DataGridRows.Add(dr)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the cell values in grid column order: check, payee, cost center, remit amount, open
    ''' amount, minimum, and the payment method text ACH or Check. The check starts True only for a
    ''' positive amount. The amount cell's text is later read with Decimal.Parse after
    ''' TrimStart("$"), so FormatCurrency output must stay parseable that way.
    ''' </summary>
    Private Function BuildDataRow(ByVal payee As String, ByVal costcenter As String, ByVal amount As Decimal, ByVal openamount As Decimal, ByVal minimum As Decimal, ByVal bACH As Boolean) As Object()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {payee, costcenter, amount, openamount, minimum, bACH})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Return New ArrayList From {IIf(amount > 0, True, False), payee, costcenter, Functions.FormatCurrency(amount), Functions.FormatCurrency(openamount), Functions.FormatCurrency(minimum), IIf(bACH, "ACH", "Check")}.ToArray(GetType(Object))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Function


    ''' <summary>
    ''' Clicking any cell flips the row's check value and commits it at once, which raises
    ''' CellValueChanged so a zero-amount row is unchecked again. The inner Try swallows errors such
    ''' as a header click, whose RowIndex of -1 is not a valid row index.
    ''' </summary>
    Private Sub dgMain_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim r As DataGridViewRow
            Try
                r = dgMain.Rows(e.RowIndex)
                dgMain.BeginEdit(False)
                r.Cells(colCheck.Index).Value = Not (r.Cells(colCheck.Index).Value)
                dgMain.CommitEdit(DataGridViewDataErrorContexts.Commit)
                dgMain.EndEdit()

            Catch ex As Exception

            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Sub

    ''' <summary>
    ''' Commits a pending edit as soon as the cell becomes dirty; a check box cell otherwise keeps
    ''' its new value uncommitted until focus leaves it, and CellValueChanged would not run until
    ''' then.
    ''' </summary>
    Private Sub dgMain_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.CurrentCellDirtyStateChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            dgMain.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Sub

    Private Sub dgMain_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellValueChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            'turn off check for $0 remits
            If e.RowIndex <> -1 Then
                If e.ColumnIndex = colCheck.Index Then
                    If dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = True Then
                        ' Example: an amount cell reading $0.00 parses to 0, so a check set on
                        ' that row is reset to False; a row reading $15.00 keeps its check.
                        If Decimal.Parse(dgMain.Rows(e.RowIndex).Cells(colAmount.Index).Value.ToString.TrimStart("$")) = 0 Then
                            ' The reset below writes the same cell and raises this handler again;
                            ' the flag makes that nested call skip, and it is cleared once the
                            ' reset is committed.
                            If Not bUpdatingProgramatically Then
                                bUpdatingProgramatically = True

                                Me.dgMain.CommitEdit(DataGridViewDataErrorContexts.Commit)
                                dgMain.BeginEdit(False)
                                dgMain.Rows(e.RowIndex).Cells(colCheck.Index).Value = False
                                dgMain.CommitEdit(DataGridViewDataErrorContexts.Commit)
                                dgMain.EndEdit()

                                bUpdatingProgramatically = False
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Sub

    ''' <summary>
    ''' Only the check column's header acts: it sets every row to cleared or selected, using the
    ''' header mark as the state. Rows with a zero amount that are set True are unchecked again by
    ''' dgMain_CellValueChanged, so select-all ends up selecting only positive remits.
    ''' </summary>
    Private Sub dgMain_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If e.ColumnIndex = colCheck.Index Then
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                dgMain.SuspendLayout()
                If colCheck.HeaderText = CHKBOXMRK Then
                    colCheck.HeaderText = UNCHKBOXMRK
                    colCheck.ToolTipText = "Click here to CLEAR all selections"
                    For Each r As DataGridViewRow In dgMain.Rows
                        dgMain.BeginEdit(False)
                        r.Cells(colCheck.Index).Value = False
                        dgMain.CommitEdit(DataGridViewDataErrorContexts.Commit)
                        dgMain.EndEdit()
                    Next
                Else
                    colCheck.HeaderText = CHKBOXMRK
                    colCheck.ToolTipText = "Click here to SELECT all items"
                    For Each r As DataGridViewRow In dgMain.Rows
                        dgMain.BeginEdit(False)
                        r.Cells(colCheck.Index).Value = True
                        dgMain.CommitEdit(DataGridViewDataErrorContexts.Commit)
                        dgMain.EndEdit()
                    Next
                End If
                ' Clearing the selection and refreshing repaints the grid after the bulk change.
                If dgMain.SelectedRows.Count > 0 Then
                    Dim rnew As DataGridViewRow = dgMain.SelectedRows(0)
                    dgMain.ClearSelection()
                    Application.DoEvents()
                    dgMain.Refresh()
                End If
            End If
            ' ResumeLayout, the cursor reset and DoEvents run for a click on any column header,
            ' not only the check column.
            dgMain.ResumeLayout()
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Sub
    ''' <summary>
    ''' Setting DialogResult closes the form when it is shown modally and reports Cancel to the
    ''' caller.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Sub

    Private Sub btnPost_Click(sender As Object, e As System.EventArgs) Handles btnPost.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                Dim drs As New ArrayList
                ' The chosen status is read once and applied to every invoice posted in this pass.
                Dim ivst As AlmeVo.Enums.InvoiceStatuses = CType(CType(cmbInvoiceStatuses.SelectedItem, ComboObj).ID, AlmeVo.Enums.InvoiceStatuses)
                Dim erMsg As String = ""
                Dim dr As DataGridViewRow

                Dim amt As Decimal

                ' Only rows that are checked and whose parsed amount is above zero are posted;
                ' each row's Tag holds the DataRows AddRow attached for its unit account.
                For Each dr In dgMain.Rows
                    If dr.Cells(colCheck.Index).Value = True Then 'PAY
                        amt = Decimal.Parse(dr.Cells(colAmount.Index).Value.ToString.TrimStart("$"))
                        If amt > 0 Then
                            If PostInvoice(CType(dr.Tag, ArrayList), amt, ivst, erMsg) = False Then
                                MsgBox(erMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                ' An error stops the pass at this row. Invoices posted earlier in
                                ' the pass stay posted, and their rows are removed after the loop.
                                Exit For
                            End If
                            'Remove processed transactions
                            drs.Add(dr)
                        End If
                    End If
                Next
                ' Rows are removed after the loop because removing them while For Each walks
                ' dgMain.Rows would change the collection being enumerated. If an exception
                ' reaches the inner Catch, its message is shown and this removal does not run.
                For Each dr In drs
                    dgMain.Rows.Remove(dr)
                Next
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Sub
    Private Function PostInvoice(arDRS As ArrayList, ByVal RefundAmount As Decimal, ByVal InvoiceStatus As AlmeVo.Enums.InvoiceStatuses, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {arDRS, RefundAmount, InvoiceStatus, erMsg})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim ccID As Integer = 0
            Dim ClientID As Integer = 0
            Dim strMastLoc As String = ""
            Dim UnitAccountID As Integer = 0
            Dim ARBasis As AlmeVo.Enums.AccountingBasis = AlmeVo.Enums.AccountingBasis.Cash
            Dim APBasis As Integer = 0
            Dim TAcctID As Integer = 0
            Dim bACH As Boolean = False

            ' Header values are read from the first DataRow only; all rows for one grid row share
            ' a unit account, so the client, cost center, unit account, AR basis, T-account and
            ' ACH flag are taken once.
            For Each dr As DataRow In arDRS
                ClientID = CInt(xNullFunctions.iNull(dr("ClientID"), 0))
                ccID = CInt(xNullFunctions.iNull(dr("CostCenterID"), 0))
                strMastLoc = xNullFunctions.sNull(dr("AccountNumber"), 0)
                UnitAccountID = CInt(xNullFunctions.iNull(dr("UnitAccountID"), 0))
                ARBasis = CType(xNullFunctions.iNull(dr("ARBasis"), 0), AlmeVo.Enums.AccountingBasis)
                APBasis = CInt(xNullFunctions.iNull(dr("APBasis"), 0))
                TAcctID = CInt(xNullFunctions.iNull(dr("TAcctID"), 0))
                bACH = CBool(xNullFunctions.bNull(dr("ACH"), 0))
                Exit For
            Next

            ' Invoices and refunds use dtpPostingDate, not the dtpPriorTo date that limited which
            ' items were loaded.
            Dim InvoicePostingDate = dtpPostingDate.Value
            Dim buckets As New ArrayList
            ' minbal starts at -1 as a not-yet-read marker and takes RentalMinimumBalance from the
            ' first row, while curBal adds UnitRentalMinimum from every row. When the two differ,
            ' bUsingUnitMinimum is set and the loop below consumes the single account-level minbal
            ' across all rows; when they match, each unit's own minimum is consumed within that
            ' unit's rows.
            Dim minbal As Decimal = -1
            Dim curBal As Decimal = 0
            For Each dr As DataRow In arDRS
                If minbal < 0 Then minbal = CDec(xNullFunctions.decNull(dr("RentalMinimumBalance")))
                curBal += xNullFunctions.decNull(dr("UnitRentalMinimum"))
            Next
            Dim bUsingUnitMinimum As Boolean = False
            If curBal <> minbal Then bUsingUnitMinimum = True
            Dim remaineramount As Decimal = minbal
            Dim curUnitMinimum As Decimal = 0
            Dim currentUnitId As Integer = 0
            ' Example with bUsingUnitMinimum True and minbal 500: balances 300 then 400 give 0
            ' (200 of the minimum left) then 200 (nothing left), so 200 is remitted. With it False
            ' and a unit minimum of 100, balances 60 then 80 in one unit give 0 then 40; a new
            ' RentalUnitID restarts at that unit's minimum.
            For Each dr As DataRow In arDRS
                ' currentUnitId starts at 0, so the first row always loads its unit's minimum.
                If currentUnitId <> xNullFunctions.iNull(dr("RentalUnitID")) Then
                    'new unit, reset minimum balance
                    curUnitMinimum = xNullFunctions.decNull(dr("UnitRentalMinimum"))
                    currentUnitId = xNullFunctions.iNull(dr("RentalUnitID"))
                End If

                ' Balances are taken as absolute values, so credit balances count as positive
                ' amounts here.
                Dim bal As Decimal = Math.Abs(xNullFunctions.decNull(dr("Balance")))

                If bUsingUnitMinimum Then
                    'calculate transactions on per unit minimum
                    If bal > remaineramount Then
                        bal -= remaineramount
                        remaineramount = 0
                    Else
                        remaineramount -= bal
                        bal = 0
                    End If
                Else
                    'calculate transactions on Multiple unit minimum, still calculating individual unit balances
                    If curUnitMinimum < bal Then
                        bal -= curUnitMinimum
                        curUnitMinimum = 0
                    Else
                        curUnitMinimum -= bal
                        bal = 0
                    End If
                End If
                ' Only the part of a balance left above the minimum is remitted. Such rows are
                ' grouped into buckets by their debit and credit account pair; a new bucket's
                ' UniqueID is the debit account, which the posting methods use as the invoice's
                ' payment GL account, and its Tag keeps both IDs.
                If bal > 0 Then
                    'find accounting code bucket
                    Dim bck As Bucket = Nothing
                    For Each b As Bucket In buckets
                        If CType(b.Tag, PostingCode).CreditGLAcctID = xNullFunctions.iNull(dr("CreditAccountID")) _
                            And CType(b.Tag, PostingCode).DebitGLAcctID = xNullFunctions.iNull(dr("DebitAccountID")) Then bck = b : Exit For
                    Next
                    If bck Is Nothing Then
                        bck = New Bucket
                        bck.UniqueID = xNullFunctions.iNull(dr("DebitAccountID"))
                        Dim pc As New PostingCode
                        pc.DebitGLAcctID = CInt(xNullFunctions.iNull(dr("DebitAccountID")))
                        pc.CreditGLAcctID = CInt(xNullFunctions.iNull(dr("CreditAccountID")))
                        bck.Tag = pc
                        buckets.Add(bck)
                    End If
                    If bal > 0 Then
                        ' Each remaining balance becomes an AR-applied payment tied to its
                        ' ARTransactionID and rental unit, later attached to the bucket's refund
                        ' transaction.
                        Dim ap As New Common_Objects.AppliedPayment(Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes.ARApplied)
                        ap.Amount = bal
                        ap.ARTransPaymentID = CInt(xNullFunctions.iNull(dr("ARTransactionID")))
                        ap.Tag = xNullFunctions.sNull(dr("UnitRentalIdentifier"))
                        ap.RentalUnitID = currentUnitId
                        bck.List.Add(ap)
                    End If
                End If
            Next

            ' Both posting methods loop over the buckets; if the minimum absorbed every balance
            ' and no bucket exists, they post nothing and return True, so btnPost_Click still
            ' removes the row.
            If DT.UseNewAPProcess Then
                Return PostToAPNewStyle(buckets, RefundAmount, ccID, InvoicePostingDate, ClientID, UnitAccountID, bACH, InvoiceStatus, ARBasis, TAcctID, erMsg)
            Else
                Return PostToAPOriginalStyle(buckets, RefundAmount, ccID, InvoicePostingDate, ClientID, UnitAccountID, bACH, InvoiceStatus, ARBasis, TAcctID, erMsg)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Function

    Private Function PostToAPNewStyle(ByVal arBuckets As ArrayList, ByVal refundamount As Decimal, ByVal ccID As Integer, ByVal refundPostingDate As Date, _
                                ByVal clientID As Integer, ByVal UnitAccountID As Integer, ByVal bACH As Boolean, _
                                ByVal InvoiceStatus As AlmeVo.Enums.InvoiceStatuses, ByVal ARBasis As AlmeVo.Enums.AccountingBasis, _
                                ByVal TAcctID As Integer, ByRef ermsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {arBuckets, refundamount, ccID, refundPostingDate, clientID, UnitAccountID, bACH, InvoiceStatus, ARBasis, TAcctID, ermsg})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim SQL As String = ""
            ' Each bucket produces one saved AP invoice, a RentalRemit flag on it and one posted
            ' AR refund transaction. A False return stops at the failing step; invoices and
            ' transactions already saved for earlier buckets, or earlier in the same bucket, are
            ' not undone.
            For Each bck As Bucket In arBuckets
                Dim arTran As New Common_Objects.ARTransaction
                Dim x As New APEmptyClasses.Functions.CreateEmptyClass
                Dim erorHelper As Abstracts.General.ErrorHelperABS = x.GetEmptyErrorHelper()
                ' A new application layer is built for each bucket and loads the client's AP
                ' process before the invoice is filled in; a load error returns its message.
                Dim applicationLayer As New APApplicationLayer.APInvoiceEntry(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, gUsr.Username, gUsr.Password, gUsr.DisplayFL)
                Dim invABS As Abstracts.AP.APInvoiceAbs = applicationLayer.Invoice
                applicationLayer.LoadProcess(clientID, erorHelper)
                If erorHelper.SomethingWrong Then
                    ermsg = erorHelper.Message
                    Return False
                End If
                invABS.Process = applicationLayer.GetProcess
                Dim ad As Abstracts.General.AccountDisplayObjABS = x.GetAccountDisplayObj()
                ' GetAccountingInfo fills the invoice's AP basis from the client's accounting
                ' settings.
                GetAccountingInfo(clientID, ad.AccountID, invABS.APBasis)
                invABS.InvoiceDetails.InvoiceNumber = "REMIT"
                ' With several buckets, each bucket's invoice carries the total of its own applied
                ' payments. A single bucket carries refundamount, the grid's remit for the whole
                ' unit account.
                Dim bucketAmount As Decimal = refundamount
                ' Example: with two buckets whose applied payments total 120.00 and 80.00, the
                ' invoices carry 120.00 and 80.00 whatever amount the grid showed.
                If arBuckets.Count > 1 Then
                    bucketAmount = 0
                    For Each bap As Common_Objects.AppliedPayment In bck.List
                        bucketAmount += bap.Amount
                    Next
                End If
                invABS.InvoiceDetails.Amount = bucketAmount
                invABS.ClientID = clientID

                'GET PAYEEID AND PAYEENAME
                Dim payID As Integer = 0
                Dim payName As String = ""
                ' The payee is the unit account's primary contact; if none is found, payID and
                ' payName keep the values set just above.
                GetPayeeInfo(UnitAccountID, payID, payName)

                Dim nPayee As New APBusiness.Models.APPayee
                nPayee.PayeeID = payID
                nPayee.PayeeType = AlmeVo.Enums.ObjectTypes.Unknown
                nPayee.DisplayName = payName
                invABS.InvoiceDetails.Payee = nPayee
                invABS.InvoiceDetails.PaymentCCID = ccID
                Dim pg As Abstracts.General.AccountDisplayObjABS = x.GetAccountDisplayObj()
                ' The payment GL account starts as the bucket's UniqueID, the debit account of its
                ' pair.
                pg.AccountID = CInt(bck.UniqueID)
                invABS.InvoiceDetails.PaymentType = AlmeVo.Enums.PaymentTypes.Check
                If bACH Then invABS.InvoiceDetails.PaymentType = AlmeVo.Enums.PaymentTypes.ACH
                invABS.InvoiceDates.InvoiceDate = refundPostingDate
                invABS.InvoiceDates.PostingDate = refundPostingDate
                invABS.InvoiceDates.DueDate = refundPostingDate

                Dim bFound As Boolean = True
                Dim dssrc As New DataSet
                Dim spParams() As OleDb.OleDbParameter = New ArrayList From {
                    AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, clientID, "@ClientID")
                }.ToArray(GetType(System.Data.OleDb.OleDbParameter))
                If pg.AccountID <> 0 Then bFound = False
                If Not DT.ExecuteSPFill("LoadPaymentGLAccounts", spParams, "PGL", dssrc, ermsg) Then
                    Return False
                End If
                bFound = False
                ' The account counts as usable when its LoadPaymentGLAccounts rows have a BankID
                ' above zero; with several matching rows the last one decides, and with none the
                ' user picks one in frmSelectPaymentAccount. If that dialog is not confirmed, the
                ' original account stays.
                Dim arDRs As DataRow() = dssrc.Tables("PGL").Select("AccountID = " & AlmeVo.xNullFunctions.iNull(pg.AccountID, 1))
                For i As Integer = 0 To arDRs.Length - 1
                    If xNullFunctions.iNull(arDRs(i)("BankID"), 0) <= 0 Then
                        bFound = False
                    Else
                        bFound = True
                    End If
                Next
                If bFound = False Then
                    Dim frm As New frmSelectPaymentAccount(dssrc)
                    If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        pg.AccountID = frm.SelectedPaymentGL
                    End If
                    frm.Dispose()
                End If
                ' The workflow actions up to the chosen status are built before the invoice is
                ' saved.
                AddWFActionsNew(invABS, InvoiceStatus, refundPostingDate, invABS.APBasis)
                Dim li As Abstracts.AP.APInvoiceLineItemAbs = x.GetEmptyInvoiceLineItem()
                li.Amount = bucketAmount
                li.CostCenterID = ccID
                li.ShortDesc = "Remit Rental Income"
                Dim pfa As Abstracts.General.AccountDisplayObjABS = x.GetAccountDisplayObj()
                ' The line item's expense account is the bucket's credit account, the other half
                ' of the pair whose debit side became the payment account.
                pfa.AccountID = (CType(bck.Tag, PostingCode)).CreditGLAcctID
                li.ExpenseGLAccount = pfa
                li.Is1099Item = False
                li.PostingDate = refundPostingDate
                li.ObjectState = AlmeVo.Enums.ObjectStates.UnInitialized
                invABS.LineItems.Add(li)
                invABS.InvoiceDetails.PaymentGLAccount = pg
                Dim nclnt As Common_Objects.Client = gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, clientID)
                nclnt.LoadPaymentWorkflowDefinition(0)
                ' invABS.InvoiceID is read after this save for the flag update and for the refund
                ' transaction's RefundInvoiceID.
                applicationLayer.SaveInvoice(erorHelper)
                If erorHelper.SomethingWrong Then
                    ermsg = erorHelper.Message
                    Return False
                End If
                ' Marks the invoice as a rental remit; the result of this update is not checked.
                SQL = "UPDATE Invoices SET RentalRemit = 1 WHERE InvoiceID = " & AlmeVo.xNullFunctions.iNull(invABS.InvoiceID, 1)
                DT.ExecuteSQL(SQL, "", Nothing)
                Dim PC As CaliberData.PostingCode = Nothing


                ' Looks for a posting code with Type = 1 and the bucket's account pair, falling
                ' back to the client's first code of that type. Rows are ordered by SystemHidden
                ' ascending and the first becomes the bucket's Tag; if neither query returns a
                ' row, the Tag keeps the PostingCode from PostInvoice, which has only its two
                ' account IDs set.
                SQL = "SELECT * FROM PostingCodes WHERE Type = 1 AND IsDeleted = 0 AND DebitGLAcctID  = " & AlmeVo.xNullFunctions.iNull(CType(bck.Tag, CaliberData.PostingCode).DebitGLAcctID, 1) & " AND CreditGLAcctID = " & AlmeVo.xNullFunctions.iNull(CType(bck.Tag, CaliberData.PostingCode).CreditGLAcctID, 1)
                Dim ds As New DataSet
                If DT.SelectFill(SQL, "PC", ds, ermsg) = False Then
                    Return False
                End If
                If ds.Tables("PC").Rows.Count = 0 Then
                    SQL = "SELECT TOP 1 * FROM PostingCodes WHERE Type = 1 AND IsDeleted = 0 AND ClientID = " & AlmeVo.xNullFunctions.iNull(clientID, 1)
                    DT.SelectFill(SQL, "PC", ds, ermsg)
                End If
                Dim arDRX As DataRow() = ds.Tables("PC").Select("", "SystemHidden ASC")
                Dim tenPC As CaliberData.PostingCode
                For i As Integer = 0 To arDRX.Length - 1
                    tenPC = New CaliberData.PostingCode(arDRX(i))
                    bck.Tag = tenPC
                    Exit For
                Next

                ' GetInversePostingCode finds or creates the posting code with the pair reversed,
                ' and the refund transaction posts under that code.
                If GetInversePostingCode(CType(bck.Tag, CaliberData.PostingCode), PC, ermsg) = False Then
                    Return False
                End If


                ' The AR transaction is a refund linked to the new invoice through
                ' RefundInvoiceID, carries the bucket's amount and applied payments, and uses the
                ' invoice's payment type. Setting .PostingCode.Type changes Type on PC itself,
                ' since PostingCode was just assigned PC.
                With arTran
                    .Amount = bucketAmount
                    .ARBasis = ARBasis
                    .ClientID = clientID
                    .Description = "[REMIT] - Remit Rents Received"
                    .PostingCode = PC
                    .PostingCodeID = PC.ID
                    .PostingDate = refundPostingDate
                    .Source = AlmeVo.Enums.TransactionSources.Payable
                    .UnitAccountID = UnitAccountID
                    .TAcctID = TAcctID
                    .Refund = True
                    .SupportingText = "Rental Owner Remittance"
                    .RefundInvoiceID = invABS.InvoiceID
                    .PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Receivable
                    .PaymentType = invABS.InvoiceDetails.PaymentType
                    .CostCenterID = ccID
                    .CCID = ccID
                    For Each ap As Common_Objects.AppliedPayment In bck.List
                        arTran.AppliedPayments.Add(ap)
                    Next

                    If .Post(ermsg, DT) = False Then Return False
                End With
            Next
        Catch ex As Exception
            ' Exceptions become a False result with the message, so btnPost_Click shows it and
            ' stops the pass.
            ermsg = ex.Message
            Return False
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Adds an action for each stage of the client's AP process in stage order and stops after the
    ''' stage matching invoicestatus. Created, or a status whose stage is not in the process,
    ''' matches nothing, so every stage gets an action. Example: for Validated with stages Received,
    ''' Validated and APPosted, only Received and Validated get actions.
    ''' </summary>
    Private Sub AddWFActionsNew(ByVal nInv As Abstracts.AP.APInvoiceAbs, ByVal invoicestatus As AlmeVo.Enums.InvoiceStatuses, ByVal PostingDate As Date, ByVal APBasis As AlmeVo.Enums.AccountingBasis)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {nInv, invoicestatus, PostingDate, APBasis})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim x As New APEmptyClasses.Functions.CreateEmptyClass
            Dim erorHelper As Abstracts.General.ErrorHelperABS = x.GetEmptyErrorHelper()
            Dim applicationLayer As New APApplicationLayer.APInvoiceEntry(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, gUsr.Username, gUsr.Password, gUsr.DisplayFL.ToString)
            applicationLayer.LoadProcess(nInv.ClientID, erorHelper)
            applicationLayer.Invoice = nInv
            nInv.Actions = x.CreateInvoiceActionList()
            For Each stg As Abstracts.AP.APStageAbs In applicationLayer.GetProcess.Stages
                Dim bmustbreak As Boolean = False
                Select Case invoicestatus
                    Case AlmeVo.Enums.InvoiceStatuses.Received
                        If stg.Type = APStatic.Enums.APEnums.WorkFlowTypes.ReceivedStage Then bmustbreak = True
                    Case AlmeVo.Enums.InvoiceStatuses.Validated
                        If stg.Type = APStatic.Enums.APEnums.WorkFlowTypes.ValidatedStage Then bmustbreak = True
                    Case AlmeVo.Enums.InvoiceStatuses.PostedToGL
                        If stg.Type = APStatic.Enums.APEnums.WorkFlowTypes.APPostedStage Then bmustbreak = True
                    Case AlmeVo.Enums.InvoiceStatuses.APApproved
                        If stg.Type = APStatic.Enums.APEnums.WorkFlowTypes.APApprovedStage Then bmustbreak = True
                    Case AlmeVo.Enums.InvoiceStatuses.MgrApproved
                        If stg.Type = APStatic.Enums.APEnums.WorkFlowTypes.MgrApprovedStage Then bmustbreak = True
                    Case AlmeVo.Enums.InvoiceStatuses.BoardApproved
                        If stg.Type = APStatic.Enums.APEnums.WorkFlowTypes.BoardApprovedStage Then bmustbreak = True
                    Case AlmeVo.Enums.InvoiceStatuses.ReadyToPay
                        If stg.Type = APStatic.Enums.APEnums.WorkFlowTypes.ReadyToPayStage Then bmustbreak = True
                    Case Else
                        'do nothing
                End Select
                Dim newAction As Abstracts.AP.APInvoiceActionABS = New APBusiness.Models.InvoiceActions.APAFactory().CreateAction(nInv.InvoiceID, stg, stg.WorkFlowActionType(True), gUsr.RefID, gUsr.DisplayFL.ToString, nInv.InvoiceDates.PostingDate)
                ' Actions of the PostToGL, GeneralLedgerEntries and ReadyToPayStage types are
                ' added with ActionType set to NoAction; every other stage keeps the type its
                ' stage reports.
                Select Case stg.WorkFlowActionType(True)
                    Case APStatic.Enums.APEnums.WorkFlowActionTypes.PostToGL, APStatic.Enums.APEnums.WorkFlowActionTypes.GeneralLedgerEntries, APStatic.Enums.APEnums.WorkFlowActionTypes.ReadyToPayStage
                        newAction.ActionType = APStatic.Enums.APEnums.WorkFlowActionTypes.NoAction
                    Case Else
                        'do nothing
                End Select
                nInv.Actions.Add(newAction)
                If bmustbreak = True Then Exit For
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Sub
    Private Function PostToAPOriginalStyle(ByVal arBuckets As ArrayList, ByVal refundamount As Decimal, ByVal ccID As Integer, ByVal refundPostingDate As Date, _
                                   ByVal clientID As Integer, ByVal UnitAccountID As Integer, ByVal bACH As Boolean, _
                                   ByVal InvoiceStatus As AlmeVo.Enums.InvoiceStatuses, ByVal ARBasis As AlmeVo.Enums.AccountingBasis, _
                                   ByVal TAcctID As Integer, ByRef ermsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {arBuckets, refundamount, ccID, refundPostingDate, clientID, UnitAccountID, bACH, InvoiceStatus, ARBasis, TAcctID, ermsg})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try


            Dim SQL As String = ""
            ' Follows the same per-bucket flow as PostToAPNewStyle, but the invoice is an
            ' APClasses.Invoice whose workflow actions are chosen from the flags below. The line
            ' item's Amount and AmountApplied both equal the bucket amount.
            For Each bck As Bucket In arBuckets
                Dim arTran As New Common_Objects.ARTransaction
                Dim nInv As New APClasses.Invoice(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                Dim ili As New APClasses.InvoiceLineItem(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                Dim bucketAmount As Decimal = refundamount
                If arBuckets.Count > 1 Then
                    bucketAmount = 0
                    For Each bap As Common_Objects.AppliedPayment In bck.List
                        bucketAmount += bap.Amount
                    Next
                End If
                ili.Amount = bucketAmount
                ili.AmountApplied = bucketAmount
                ili.CostCenterID = ccID
                ili.Description = "Remit Rental Income"
                ili.ExpenseGLAccountID = (CType(bck.Tag, PostingCode)).CreditGLAcctID
                ili.Is1099Item = False
                ili.PostingDate = refundPostingDate
                nInv.LineItems.Add(ili)

                'GET PAYEEID AND PAYEENAME
                Dim payID As Integer = 0
                Dim payName As String = ""
                GetPayeeInfo(UnitAccountID, payID, payName)

                nInv.Amount = bucketAmount
                GetAccountingInfo(clientID, nInv.APAccountID, nInv.APBasis)
                nInv.ClientID = clientID
                nInv.CombinePayments = True
                nInv.DueDate = refundPostingDate
                nInv.InvoiceDate = refundPostingDate
                nInv.InvoiceNumber = "REMIT"
                nInv.PayeeID = payID
                nInv.PayeeName = payName
                nInv.PayeeType = AlmeVo.Enums.ObjectTypes.Unknown
                nInv.PaymentGLAccountID1 = CInt(bck.UniqueID)
                nInv.PaymentCCID = ccID
                nInv.PaymentTypeID = AlmeVo.Enums.PaymentTypes.Check
                If bACH Then nInv.PaymentTypeID = AlmeVo.Enums.PaymentTypes.ACH
                Dim nclnt As Common_Objects.Client = gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, clientID)

                ' The client's payment workflow definition is loaded here because the action gates
                ' below read nclnt.PaymentWorkflowDef.
                nclnt.LoadPaymentWorkflowDefinition(0)
                'Don't have to account for POS ACCOUNTS, PAYMENT PRODUCTS, TRASACTION ALLOCATIONS.  Don't allow.
                Dim bReceived As Boolean = False
                Dim bValidated As Boolean = False
                Dim bApAssigned As Boolean = False
                Dim bApPosted As Boolean = False
                Dim bApApproved As Boolean = False
                Dim bMgrApproved As Boolean = False
                Dim bBdApproved As Boolean = False
                Dim bReady2Pay As Boolean = False
                ' Each status turns on its own flag and those of the statuses before it. Below,
                ' bReceived adds Created, bValidated adds Received and bApAssigned adds Validated,
                ' while the later flags add the action of their own name. Example: Validated sets
                ' bReceived, bValidated and bApAssigned, giving Created plus Received and
                ' Validated where the client's workflow includes them.
                Select Case InvoiceStatus
                    Case AlmeVo.Enums.InvoiceStatuses.Created
                        'already assigned
                        bReceived = True
                    Case AlmeVo.Enums.InvoiceStatuses.Received
                        'already assigned
                        bReceived = True
                        bValidated = True
                    Case AlmeVo.Enums.InvoiceStatuses.Validated
                        'already assigned
                        bReceived = True
                        bValidated = True
                        bApAssigned = True
                    Case AlmeVo.Enums.InvoiceStatuses.PostedToGL
                        'already assigned
                        bReceived = True
                        bValidated = True
                        bApPosted = True
                        bApAssigned = True
                    Case AlmeVo.Enums.InvoiceStatuses.APApproved
                        'already assigned
                        bReceived = True
                        bValidated = True
                        bApPosted = True
                        bApAssigned = True
                        bApApproved = True
                    Case AlmeVo.Enums.InvoiceStatuses.MgrApproved
                        'already assigned
                        bReceived = True
                        bValidated = True
                        bApPosted = True
                        bApAssigned = True
                        bApApproved = True
                        bMgrApproved = True
                    Case AlmeVo.Enums.InvoiceStatuses.BoardApproved
                        'already assigned
                        bReceived = True
                        bValidated = True
                        bApPosted = True
                        bApAssigned = True
                        bApApproved = True
                        bMgrApproved = True
                        bBdApproved = True
                    Case AlmeVo.Enums.InvoiceStatuses.ReadyToPay
                        'already assigned
                        bReceived = True
                        bValidated = True
                        bApPosted = True
                        bApAssigned = True
                        bApApproved = True
                        bMgrApproved = True
                        bBdApproved = True
                        bReady2Pay = True
                End Select
                If bReceived Then nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Created)
                If bValidated And nclnt.PaymentWorkflowDef.Received Then nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Received) : nInv.ReceivedDate = refundPostingDate : nInv.Received = True
                If bApAssigned And nclnt.PaymentWorkflowDef.Validated Then nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Validated) : nInv.ValidatedDate = refundPostingDate : nInv.Validated = True
                ' AutomaticPost is added only for a client on the accrual AP basis, and only for
                ' PostedToGL or a later status.
                If bApPosted And nclnt.APBasis = AlmeVo.Enums.AccountingBasis.Accrual Then nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.AutomaticPost) : nInv.PostingDate = refundPostingDate : nInv.APPosted = True
                If bApApproved And nclnt.PaymentWorkflowDef.APApproved Then nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.APApproved) : nInv.APApproved = True : nInv.APApprovedDate = refundPostingDate
                If bMgrApproved And nclnt.PaymentWorkflowDef.MgrApproved Then nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.MgrApproved) : nInv.MgrApproved = True : nInv.MgrApprovedDate = refundPostingDate
                If bBdApproved And nclnt.PaymentWorkflowDef.BoardApproved Then nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.BdApproved) : nInv.BoardApproved = True : nInv.BoardApprovedDate = refundPostingDate
                If bReady2Pay And nclnt.PaymentWorkflowDef.ReadyToPay Then nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Ready2Pay) : nInv.ReadyToPay = True : nInv.ReadyToPayDate = refundPostingDate


                Dim bFound As Boolean = True
                Dim dssrc As New DataSet
                Dim spParams() As OleDb.OleDbParameter = New ArrayList From {
                    AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, clientID, "@ClientID")
                }.ToArray(GetType(System.Data.OleDb.OleDbParameter))
                ' The bank check and fallback dialog match PostToAPNewStyle; here the chosen
                ' account is written straight to PaymentGLAccountID1 before the save.
                If nInv.PaymentGLAccountID1 <= 0 Then bFound = False
                If Not DT.ExecuteSPFill("LoadPaymentGLAccounts", spParams, "PGL", dssrc, ermsg) Then
                    Return False
                End If
                bFound = False
                Dim arDRs As DataRow() = dssrc.Tables("PGL").Select("AccountID = " & AlmeVo.xNullFunctions.iNull(nInv.PaymentGLAccountID1, 1))
                For i As Integer = 0 To arDRs.Length - 1
                    If xNullFunctions.iNull(arDRs(i)("BankID"), 0) <= 0 Then
                        bFound = False
                    Else
                        bFound = True
                    End If
                Next
                If bFound = False Then
                    Dim frm As New frmSelectPaymentAccount(dssrc)
                    If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        nInv.PaymentGLAccountID1 = frm.SelectedPaymentGL
                    End If
                End If
                ' A failed save returns at once, before the RentalRemit flag and refund
                ' transaction; invoices saved for earlier buckets in this pass stay saved.
                If nInv.Save(ermsg) = False Then
                    Return False
                End If

                SQL = "UPDATE Invoices SET RentalRemit = 1 WHERE InvoiceID = " & AlmeVo.xNullFunctions.iNull(nInv.InvoiceID, 1)
                DT.ExecuteSQL(SQL, "", Nothing)
                Dim PC As CaliberData.PostingCode = Nothing


                SQL = "SELECT * FROM PostingCodes WHERE Type = 1 AND IsDeleted = 0 AND DebitGLAcctID  = " & AlmeVo.xNullFunctions.iNull(CType(bck.Tag, CaliberData.PostingCode).DebitGLAcctID, 1) & " AND CreditGLAcctID = " & AlmeVo.xNullFunctions.iNull(CType(bck.Tag, CaliberData.PostingCode).CreditGLAcctID, 1)
                Dim ds As New DataSet
                If DT.SelectFill(SQL, "PC", ds, ermsg) = False Then
                    Return False
                End If
                If ds.Tables("PC").Rows.Count = 0 Then
                    SQL = "SELECT TOP 1 * FROM PostingCodes WHERE Type = 1 AND IsDeleted = 0 AND ClientID = " & AlmeVo.xNullFunctions.iNull(clientID, 1)
                    DT.SelectFill(SQL, "PC", ds, ermsg)
                End If
                Dim arDRX As DataRow() = ds.Tables("PC").Select("", "SystemHidden ASC")
                Dim tenPC As CaliberData.PostingCode
                For i As Integer = 0 To arDRX.Length - 1
                    tenPC = New CaliberData.PostingCode(arDRX(i))
                    bck.Tag = tenPC
                    Exit For
                Next

                If GetInversePostingCode(CType(bck.Tag, CaliberData.PostingCode), PC, ermsg) = False Then
                    Return False
                End If


                With arTran
                    .Amount = bucketAmount
                    .ARBasis = ARBasis
                    .ClientID = clientID
                    .Description = "[REMIT] - Remit Rents Received"
                    .PostingCode = PC
                    .PostingCodeID = PC.ID
                    .PostingDate = refundPostingDate
                    .Source = AlmeVo.Enums.TransactionSources.Payable
                    .UnitAccountID = UnitAccountID
                    .TAcctID = TAcctID
                    .Refund = True
                    .SupportingText = "Rental Owner Remittance"
                    .RefundInvoiceID = nInv.InvoiceID
                    .PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Receivable
                    ' PaymentType comes from PaymentTypeID, which was set to Check or ACH from the
                    ' row's ACH flag.
                    .PaymentType = nInv.PaymentTypeID
                    .CostCenterID = ccID
                    .CCID = ccID
                    For Each ap As Common_Objects.AppliedPayment In bck.List
                        arTran.AppliedPayments.Add(ap)
                    Next

                    If .Post(ermsg, DT) = False Then Return False
                End With
            Next
        Catch ex As Exception
            ermsg = ex.Message
            Return False
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
        Return True
    End Function


#Region "helpers"
    ''' <summary>
    ''' Asks GetPostingCodeFromPaymentID for the code already paired with OrigPC; when rows come
    ''' back the last becomes newPC. Otherwise a system-hidden receivable code is built with debit
    ''' and credit swapped, PaymentPostingCodeID set to OrigPC.ID, and saved. Example: an OrigPC
    ''' debiting account 1010 and crediting 4000 yields a code debiting 4000 and crediting 1010.
    ''' </summary>
    Private Function GetInversePostingCode(ByVal OrigPC As PostingCode, ByRef newPC As PostingCode, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {OrigPC, newPC, erMsg})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim SQL As String = ""
            Dim ds As New DataSet
            SQL = "EXEC [GetPostingCodeFromPaymentID] " & OrigPC.ID

            If DT.SelectFill(SQL, "ObversePostingCode", ds, erMsg) = False Then
                Return False
            End If

            Dim dr As DataRow
            If ds.Tables("ObversePostingCode").Rows.Count = 0 Then
                newPC = New PostingCode
                newPC.AutoApplyPayment = True
                newPC.ClientID = OrigPC.ClientID

                newPC.CostCenterID = OrigPC.CostCenterID
                newPC.CostCenterName = OrigPC.CostCenterName

                newPC.CreditGLAcctID = OrigPC.DebitGLAcctID
                newPC.CreditGLAcctName = OrigPC.DebitGLAcctName

                newPC.DebitGLAcctID = OrigPC.CreditGLAcctID
                newPC.DebitGLAcctName = OrigPC.CreditGLAcctName

                ' DescriptionOfUse gets a [REMIT] prefix, followed by a dash and the original text
                ' when the original has any.
                newPC.DescriptionOfUse = "[REMIT]" & IIf(OrigPC.DescriptionOfUse = "", "", " - " & OrigPC.DescriptionOfUse)

                newPC.IsACH = False

                newPC.LineItemDescription = OrigPC.LineItemDescription

                newPC.LockboxEligible = False

                newPC.RentsReceivedType = OrigPC.RentsReceivedType
                newPC.RentalMgmtFeeCalculation = OrigPC.RentalMgmtFeeCalculation

                newPC.PostingCode = "[REMIT] - " & OrigPC.PostingCode
                newPC.Type = AlmeVo.Enums.PostingCodeTypes.Receivable
                newPC.SystemHidden = True
                newPC.PaymentPostingCodeID = OrigPC.ID

                If newPC.Save(DT, erMsg) = False Then
                    Return False
                End If
            Else
                For Each dr In ds.Tables("ObversePostingCode").Rows
                    newPC = New PostingCode(dr)
                Next
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Reads the unit account's primary contact and takes the first row's ContactID and
    ''' DisplayName. With no rows, pID and pName keep what the caller passed, and the query's error
    ''' text in erm is not reported.
    ''' </summary>
    Private Sub GetPayeeInfo(ByVal uaID As Integer, ByRef pID As Integer, ByRef pName As String)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {uaID, pID, pName})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim ds As New DataSet
            Dim erm As String = ""
            Dim SQL As String = ""
            SQL = "EXEC LoadPrimaryContact " & AlmeVo.xNullFunctions.iNull(uaID, 1)
            DT.SelectFill(SQL, "PC", ds, erm)
            For Each dr As DataRow In ds.Tables("PC").Rows
                pID = CInt(AlmeVo.xNullFunctions.iNull(dr("ContactID"), 0))
                pName = AlmeVo.xNullFunctions.sNull(dr("DisplayName"), 0)
                Exit For
            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Sub
    ''' <summary>
    ''' Reads the client's accounting settings and returns the first row's AP GL account and AP
    ''' basis through the ByRef arguments; with no rows they keep the caller's values. Callers pass
    ''' object properties here, and VB copies a ByRef property argument back after the call, so
    ''' those properties are updated too.
    ''' </summary>
    Private Sub GetAccountingInfo(ByVal cID As Integer, ByRef APAcctID As Integer, ByRef APBas As AlmeVo.Enums.AccountingBasis)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {cID, APAcctID, APBas})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim ds As New DataSet
            Dim erm As String = ""
            Dim SQL As String = ""
            SQL = "EXEC GetClientAccountingSettings " & AlmeVo.xNullFunctions.iNull(cID, 1)
            DT.SelectFill(SQL, "AS", ds, erm)
            For Each dr As DataRow In ds.Tables("AS").Rows
                APAcctID = CInt(AlmeVo.xNullFunctions.iNull(dr("APGLAccountID"), 0))
                APBas = CType(AlmeVo.xNullFunctions.iNull(dr("APBasis"), 0), AlmeVo.Enums.AccountingBasis)
                Exit For
            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Changing the prior-to date clears the grid and rebuilds the tree. Every group is then
    ''' queried again with the new date when it is rechecked; LoadClients does not run payment
    ''' application again.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtpPriorTo.ValueChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' The grid is cleared first because its rows belong to group nodes that are about to
            ' be discarded; LoadClients rebuilds the tree with empty row caches.
            If Not mbLoading Then
                dgMain.Rows.Clear()
                tvClients.Nodes.Clear()
                LoadClients(False)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Sub

    Private Sub tvClients_NodeChanged(sender As Object, e As DevExpress.XtraTreeList.NodeChangedEventArgs) Handles tvClients.NodeChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Remit Funds to Rental Owners", New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Only check-state changes are handled; checking a node also expands it so its
            ' children show.
            If e.ChangeType = DevExpress.XtraTreeList.NodeChangeTypeEnum.CheckedState Then
                If e.Node.Checked Then e.Node.Expanded = True
                Try
                    Dim nd As DevExpress.XtraTreeList.Nodes.TreeListNode = e.Node
                    If TypeOf e.Node.Tag Is RemitTag Then
                        Dim RT As RemitTag = CType(e.Node.Tag, RemitTag)

                        If TypeOf CType(e.Node.Tag, RemitTag).DataObject Is Common_Objects.Group And e.Node.Checked Then
                            Dim grp As Common_Objects.Group = CType(RT.DataObject, Common_Objects.Group)
                            Dim ds As New DataSet
                            Dim erm As String = ""


                            bLoading = True
                            Me.Cursor = Cursors.WaitCursor
                            Application.DoEvents()
                            ' Rows cached on the tag from an earlier check are re-added as they
                            ' were, without a new query.
                            If RT.DataGridRows.Count > 0 Then
                                For Each dgvr As DataGridViewRow In RT.DataGridRows
                                    dgMain.Rows.Add(dgvr)
                                Next
                            Else
                                'Load Transactions
                                Dim EndDate As Date = dtpPriorTo.Value
                                ' The end date is moved to 23:59:59 so items dated any time on the
                                ' chosen day are included.
                                EndDate = New Date(EndDate.Year, EndDate.Month, EndDate.Day, 23, 59, 59)

                                Dim spParams() As OleDb.OleDbParameter = New ArrayList From {
                                    AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, grp.ClientID, "@ClientID"),
                                    AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, grp.ID, "@GroupID"),
                                    AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Date, EndDate, "@EndDate")
                                }.ToArray(GetType(System.Data.OleDb.OleDbParameter))
                                If Not DT.ExecuteSPFill("[LoadRentalGroupRemittanceItemsByDate]", spParams, "RGRI", ds, erm) Then
                                    MsgBox(erm, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                    Exit Sub
                                End If

                                Dim strMastLoc As String = ""
                                Dim strCostCenter As String = ""
                                Dim minBal As Decimal = 0
                                Dim openamt As Decimal = 0
                                Dim idx As Integer = 0
                                Dim ch As Boolean = False
                                Dim arCOMP As ArrayList = Nothing
                                Dim curUnitBal As Decimal = 0

                                ' Items must arrive with each UnitAccountID's rows together: a
                                ' grid row is emitted whenever UnitAccountID changes, so rows
                                ' split apart for one account would produce two grid rows. idx
                                ' starts at 0 as the no-account marker, so nothing is added before
                                ' the first account.
                                For Each drRGRI As DataRow In ds.Tables("RGRI").Rows
                                    Dim curUnitmin As Decimal = 0
                                    If idx <> xNullFunctions.iNull(drRGRI("UnitAccountID"), 0) Then
                                        If idx <> 0 Then
                                            'add row
                                            AddRow(strMastLoc, strCostCenter, openamt, Math.Max(curUnitBal, 0), minBal, ch, arCOMP, RT)
                                        End If
                                        idx = xNullFunctions.iNull(drRGRI("UnitAccountID"), 0)
                                        arCOMP = New ArrayList
                                        curUnitBal = 0
                                        openamt = 0
                                        strMastLoc = xNullFunctions.sNull(drRGRI("PayeeName"), 0)
                                        strCostCenter = xNullFunctions.sNull(drRGRI("CostCenter"), 0)
                                        minBal = xNullFunctions.decNull(drRGRI("RentalMinimumBalance"), 0)
                                        curUnitmin = xNullFunctions.decNull(drRGRI("RentalMinimumBalance"), 0)
                                        ch = CBool(xNullFunctions.bNull(drRGRI("ACH"), 0))
                                    End If
                                    ' curUnitBal totals the account's balances and becomes
                                    ' AddRow's open amount, floored at zero, and AddRow subtracts
                                    ' RentalMinimumBalance. Example: balances 400.00 and 300.00
                                    ' with a minimum of 500.00 give an open amount of 700.00 and a
                                    ' remit of 200.00; balances totaling -100.00 give 0.00.
                                    curUnitBal += xNullFunctions.decNull(drRGRI("Balance"), 0)
                                    openamt += xNullFunctions.decNull(drRGRI("Balance"), 0)
                                    If curUnitmin > openamt Then
                                        openamt = 0
                                        curUnitmin = curUnitmin - openamt
                                    Else
                                        openamt = openamt - curUnitmin
                                        curUnitmin = 0
                                    End If
                                    ' Each source DataRow is kept in arCOMP, which becomes the
                                    ' grid row's Tag and later PostInvoice's input.
                                    arCOMP.Add(drRGRI)
                                Next
                                ' The last account has no following change of UnitAccountID, so it
                                ' is added here; with no items, idx is still 0 and no row is
                                ' added.
                                If idx > 0 Then
                                    'add last row
                                    AddRow(strMastLoc, strCostCenter, openamt, Math.Max(curUnitBal, 0), minBal, ch, arCOMP, RT)
                                End If
                            End If
                        ElseIf TypeOf CType(e.Node.Tag, RemitTag).DataObject Is Common_Objects.Group And Not e.Node.Checked Then
                            ' Unchecking removes the group's rows from the grid but keeps them in
                            ' the tag, so a recheck restores them.
                            For Each dgvr As DataGridViewRow In RT.DataGridRows
                                dgMain.Rows.Remove(dgvr)
                            Next
                        End If
                    End If
                    ' The new check state is pushed to every descendant of the changed node.
                    For Each nd2 As DevExpress.XtraTreeList.Nodes.TreeListNode In e.Node.Nodes
                        bLoadingChildNodes = True
                        CheckChildNodes(nd2, e.Node.Checked)
                    Next
                    bLoadingChildNodes = False
                    bLoading = False
                Catch ex As Exception
                    bLoadingChildNodes = False
                    bLoading = False
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()
                End Try
                ' The default cursor is restored only when neither loading flag is set.
                If (Not bLoading) And (Not bLoadingChildNodes) Then
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Remit Funds to Rental Owners")
        End Try
    End Sub
End Class
