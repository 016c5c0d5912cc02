' Builds a coupon run: it lists the clients that can receive coupons, with their billing records,
' in a check tree, and produces coupon output for whatever the user checks. LoadTreeView runs two
' stored procedures into a cached DataSet. LoadTree turns that cache into client nodes with
' billing-record children, filtered by a start date or by the partial-year window that
' SetPartialDates computes from the option controls. Check events keep parents and children in
' step, and bIsLoading mutes those handlers while the tree is being built. btnRun_Click gathers
' the checked records for each client and either writes files per coupon type or hands them to the
' configured third-party printing provider. After any exit it restores the busy UI.
Imports System.Linq
Imports BelteLin.ClientCouponOutput
Imports AlmeVo
Imports Common_Objects
Imports ThirdPartyPrinting
Imports SharedObjects
Imports System.Reflection

''' <summary>
''' Load sets the date picker and calls LoadTreeView, which is the only place the database is
''' queried. Later changes to the date or the partial option call LoadTree, which rebuilds from the
''' cached tables without querying again.
''' </summary>
Public Class frmRunCoupons
    Dim mHomeNode As DevExpress.XtraTreeList.Nodes.TreeListNode
    ''' <summary>
    ''' tvMain_AfterCheckNode pushes a check state down to child nodes only while this flag is
    ''' False.
    ''' </summary>
    Private bIsPainting As Boolean = False
    ''' <summary>
    ''' Starts True so that check and date events raised while the form first builds its tree are
    ''' ignored. LoadTree clears it once the tree exists. tvMain_AfterCheckNode raises it briefly
    ''' while it checks a parent itself.
    ''' </summary>
    Dim bIsLoading As Boolean = True
    Dim bShowGroups As Boolean = False
    ''' <summary>
    ''' tvMain_AfterCheckNode moves this from None to Changed the first time the user changes a
    ''' check outside loading. It is never set back to None.
    ''' </summary>
    Public State As Enums.ObjectStates = Enums.ObjectStates.None
    Public curNode As DevExpress.XtraTreeList.Nodes.TreeListNode
    ''' <summary>
    ''' Holds the "Clients" and "BR" tables filled by LoadTreeView. LoadTree rebuilds the tree from
    ''' them, so date and option changes never requery.
    ''' </summary>
    Dim mDS As System.Data.DataSet
    ''' <summary>
    ''' Mirrors chkPartial. It picks which date filter LoadTree applies and is passed into every
    ''' ClientCouponOutput with the window dates.
    ''' </summary>
    Dim mPartial As Boolean = False
    ''' <summary>
    ''' Defaults to the first day of the current month, and the end date defaults to the last day of
    ''' December of the current year. SetPartialDates overwrites the start on every call, but the
    ''' end only in partial mode.
    ''' </summary>
    Dim mPartialStartDate As Date = New Date(Date.Now.Year, Date.Now.Month, 1)
    Dim mPartialEndDate As Date = New Date(Date.Now.Year, 12, Date.DaysInMonth(Date.Now.Year, 12))
    ''' <summary>
    ''' The top-level client nodes that were checked when Run was pressed. Their child nodes hold
    ''' the billing records to output.
    ''' </summary>
    Private selectedClients As New List(Of DevExpress.XtraTreeList.Nodes.TreeListNode)
    Private mCynoViaScheduledPayments As List(Of ScheduledPayments) = Nothing
    ''' <summary>
    ''' Raw text of a setting read in LoadTreeView. When it equals "true" in any case, LoadTree
    ''' fully loads each client that has billing records.
    ''' </summary>
    Dim mLoadFullClient As String = Nothing

    ''' <summary>
    ''' Rebuilds the whole dataset and tree. It queries the eligible clients for the current user
    ''' and all eligible billing records into a fresh DataSet, reads the full-load setting, then
    ''' hands off to LoadTree. If either query fails, the error text that SelectFill left in tmp is
    ''' shown, and the method returns with the tree already cleared.
    ''' </summary>
    Public Sub LoadTreeView(Optional SelNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing)
        ' Most methods in this form share this wrapper: Enter logs the call and its arguments, a
        ' stopwatch times the body, Fault logs an exception before rethrowing, and Finally logs
        ' the elapsed milliseconds under "AR.Create Coupons".
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {SelNode}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim tmp As String = ""
            Dim sql As String = ""
            ' A new DataSet each time, so tables from an earlier load cannot linger. SelectFill
            ' adds its table to it under the given name.
            mDS = New DataSet
            tvMain.Nodes.Clear()
            ' The client list is scoped to the current user's RefID, passed through
            ' xNullFunctions.iNull.
            sql = "EXEC [GetCouponEligibleClients] " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
            If Not Globals.DT.SelectFill(sql, "Clients", mDS, tmp) Then
                MsgBox(tmp, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            ' This table is not filtered here. LoadTree selects from it per client by ClientID.
            sql = "EXEC [GetCouponEligibleBillingRecords]"
            If Not Globals.DT.SelectFill(sql, "BR", mDS, tmp) Then
                MsgBox(tmp, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            ' Read before LoadTree, because LoadTree compares this value while it builds the
            ' nodes. Any error text lands in tmp and is not shown.
            Globals.DT.GetSettingValue("Ticket69499_LoadFullClient", mLoadFullClient, tmp)

            ' Passing SelNode lets LoadTree restore the selection on the rebuilt tree.
            LoadTree(SelNode)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    ''' <summary>
    ''' Recreates the tree from mDS. Each client row becomes a top-level node whose Tag is a
    ''' ComboObj of the client ID, the name and the coupon type ID. Each billing record that passes
    ''' the current date filter becomes a child tagged with a ClientBillingRecord. Clients with no
    ''' billing records at all still get a node, but with no children. tvMain_AfterCheckNode then
    ''' refuses to let those nodes be checked.
    ''' </summary>
    Private Sub LoadTree(Optional SelNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {SelNode}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim cn, pn As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim cDT As DataTable
            Dim sNode As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim cDateFilterSelect As Date

            Dim cTmp As ComboObj

            tvMain.Nodes.Clear()
            ' A two-column source table gives the TreeList a column 0, which holds the display
            ' text set through SetValue(0, ...).
            cDT = New DataTable("Source")
            cDT.Columns.Add("Text", GetType(String))
            cDT.Columns.Add("ID", GetType(Integer))
            tvMain.DataSource = cDT
            sNode = Nothing
            ' Midnight of the picked start date. In full-year mode only billing records starting
            ' on or after this moment are listed.
            cDateFilterSelect = New DateTime(dtpStartDate.Value.Year, dtpStartDate.Value.Month, dtpStartDate.Value.Day, 0, 0, 0)

            ' Must run before the loop, because the partial filter below reads mPartialStartDate,
            ' which this call refreshes from the controls.
            Call SetPartialDates()

            If (Not mDS Is Nothing) AndAlso (Not mDS.Tables("Clients") Is Nothing) Then
                For Each dRow As System.Data.DataRow In mDS.Tables("Clients").Rows
                    ' The coupon type ID travels as the ComboObj's Tag. btnRun_Click later casts
                    ' it to Enums.CouponTypes to choose the output format.
                    cTmp = New ComboObj(xNullFunctions.iNull(dRow("ClientID"), 0, True), xNullFunctions.sNull(dRow("ClientName"), 0, True), xNullFunctions.iNull(dRow("ClientCouponTypeID"), 0, True))
                    cn = tvMain.AppendNode(cTmp.ToString, -1)
                    cn.Tag = cTmp
                    cn.SetValue(0, cTmp.ToString)
                    ' A client with no billing records keeps its node but skips selection
                    ' matching, full loading and child creation.
                    If Not mDS.Tables("BR").Select("ClientID = " & xNullFunctions.iNull(cTmp.ID, 1, True)).Length > 0 Then Continue For
                    ' The previous selection is matched by display text in column 0, so a client
                    ' whose text is unchanged is reselected after a rebuild.
                    If Not SelNode Is Nothing AndAlso Not SelNode.GetValue(0) Is DBNull.Value AndAlso SelNode.GetValue(0) = cn.GetValue(0) Then sNode = cn

                    Dim client As Common_Objects.Client = Globals.gCore.Clients.GetClientFromID(xNullFunctions.iNull(cTmp.ID, 1, True))
                    ' Full loading happens only for clients that reach this point, which are those
                    ' with at least one billing record, and only once per client, because
                    ' IsFullyLoaded is checked first.
                    If mLoadFullClient.Equals("true", StringComparison.InvariantCultureIgnoreCase) AndAlso client.IsFullyLoaded = False Then
                        client.LoadFull("")
                    End If

                    ' Sorting by StartDate adds the child nodes in ascending start order.
                    For Each row As DataRow In mDS.Tables("BR").Select("ClientID = " & xNullFunctions.iNull(cTmp.ID, 1, True), "StartDate")
                        ' Each record object combines the billing row, its client row and the
                        ' management StatementDay.
                        Dim cbr As New SharedObjects.ClientBillingRecord(row, dRow, Globals.gMgmtCO.StatementDay)

                        ' And binds tighter than Or, so this reads as (partial AND record spans
                        ' the window start) OR (not partial AND record starts on or after the
                        ' picked date). For example, with a partial start of the first of July, a
                        ' January-to-December record is kept and a record starting in August is
                        ' dropped. In full-year mode with the fifteenth of March picked, a record
                        ' starting that day is kept and one starting in January is dropped.
                        If mPartial And cbr.StartDate <= mPartialStartDate And cbr.EndDate >= mPartialStartDate Or
                            Not mPartial And cbr.StartDate >= cDateFilterSelect Then
                            pn = tvMain.AppendNode(cbr.ToString, cn.Id)
                            pn.SetValue(0, cbr.ToString)
                            pn.Tag = cbr
                        End If
                    Next
                Next

                ' Priority is the matched previous selection, then the first client node, then no
                ' selection for an empty tree.
                If Not sNode Is Nothing Then
                    tvMain.SelectedNode = sNode
                ElseIf tvMain.Nodes.Count > 0 Then
                    tvMain.SelectedNode = tvMain.Nodes(0)
                Else
                    tvMain.SelectedNode = Nothing
                End If

                ' Reached only when the Clients table exists, so a missing table leaves the event
                ' handlers muted.
                bIsLoading = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    ''' <summary>
    ''' Computes the partial-year window from the start date, chkCurrentMonth and txtMonths. The
    ''' start is the picked date at midnight, or, if the current month is excluded, the first day of
    ''' the next month. The end is the last day of the month that lies (months − 1) months after the
    ''' start. For example, picking the tenth of June with 7 months and the current month included
    ''' ends on the last day of December. With the current month excluded and 6 months, the start
    ''' becomes the first of July and the end is still the last day of December.
    ''' </summary>
    Private Sub SetPartialDates()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The inner Try shows a non-numeric txtMonths as a message and does not fail the
            ' caller. At that point mPartialStartDate is already updated, while mPartialEndDate
            ' keeps its previous value.
            Try
                Dim months As Integer
                mPartialStartDate = New Date(dtpStartDate.Value.Year, dtpStartDate.Value.Month, dtpStartDate.Value.Day, 0, 0, 0)
                ' Outside partial mode only the start date is refreshed. LoadTree ignores both
                ' window dates then.
                If mPartial Then
                    If Not chkCurrentMonth.Checked Then
                        mPartialStartDate = mPartialStartDate.AddMonths(1)
                        mPartialStartDate = New Date(mPartialStartDate.Year, mPartialStartDate.Month, 1)
                    End If
                    months = CInt(txtMonths.Text)
                    ' A negative count is clamped to 0, which ends the window in the start month.
                    ' A count of 0 becomes −1, which puts the end on the last day of the month
                    ' before the start.
                    If months < 0 Then
                        months = 0
                    Else
                        months = months - 1
                    End If

                    mPartialEndDate = mPartialStartDate.AddMonths(months)
                    ' Snaps the end to the last day of its month. For example, a start in February
                    ' plus 2 months lands in April and ends on the thirtieth.
                    mPartialEndDate = New Date(mPartialEndDate.Year, mPartialEndDate.Month, System.DateTime.DaysInMonth(mPartialEndDate.Year, mPartialEndDate.Month))
                End If
            Catch ex As Exception
                MsgBox("Error: " & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Coupon Error")
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps checks consistent in the two-level tree. Checking a node copies its state to all
    ''' descendants. Checking a billing record also checks its client. When a client that is checked
    ''' has none of its records checked any more, the client is unchecked. A client node without
    ''' billing records is unchecked again with an explanation.
    ''' </summary>
    Private Sub tvMain_AfterCheckNode(sender As Object, e As DevExpress.XtraTreeList.NodeEventArgs) Handles tvMain.AfterCheckNode
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If Not bIsLoading Then
                ' A top-level node with no children is a client with no billing record that passed
                ' the date filter, so no coupons could be made for it.
                If e.Node.ParentNode Is Nothing And e.Node.Nodes.Count = 0 And e.Node.Checked = True Then
                    e.Node.Checked = False
                    MsgBox("There are no future Billing Records with the selected Start Date. Coupons cannot be created for a full year unless the Start Date above is equal to or prior to the Start Date of the Billing Record. For a partial year, select the 'Print Partial for Current Year' check box.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                If e.Node Is Nothing = False And bIsPainting = False Then
                    Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode = e.Node
                    ' Recursive, so checking a client checks or unchecks every billing record
                    ' under it.
                    ChangeChildCheckStates(n)
                    If Not bIsLoading And (State = Enums.ObjectStates.None) Then
                        State = Enums.ObjectStates.Changed
                    End If
                End If

                ' Parent sync for billing-record nodes. childchecked is only computed when the
                ' parent is currently checked.
                If Not e.Node.ParentNode Is Nothing Then
                    Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode = e.Node.ParentNode
                    Dim uncheck As Boolean = True
                    Dim childchecked As Boolean = False
                    ' Tracing the cases: unchecking the last checked record of a checked client
                    ' finds no checked child, so the client is unchecked. Unchecking one record
                    ' while a sibling stays checked leaves the client checked. Checking a record
                    ' under an unchecked client skips this scan, and the block below then checks
                    ' the client.
                    If n.Checked = True Then
                        For Each ch As DevExpress.XtraTreeList.Nodes.TreeListNode In n.Nodes
                            If ch.Checked = True Then
                                uncheck = False
                                childchecked = True
                            End If
                        Next
                        If uncheck = True Then n.Checked = False
                    End If
                    ' bIsLoading is raised around the programmatic check, so that any handler run
                    ' caused by it exits early instead of pushing the check down to every sibling
                    ' record.
                    If (n.Checked = False And childchecked = True) Or e.Node.Checked = True Then
                        bIsLoading = True
                        n.Checked = True
                        Application.DoEvents()
                        bIsLoading = False
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    ''' <summary>
    ''' Maps a node's Tag to an object type and ID through ByRef arguments. A DataItemObject tag
    ''' takes its type from DataItemType and its ID from the matching column of its data row. A
    ''' Division, Client or Group tag gives its own ID. Tags of any other type, including the
    ''' ComboObj and ClientBillingRecord tags that LoadTree sets, leave nType and nID as passed in.
    ''' </summary>
    Private Sub GetNodeTypeInfo(ByRef n As DevExpress.XtraTreeList.Nodes.TreeListNode, ByRef nType As Enums.ObjectTypes, ByRef nID As Integer)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {n, nType, nID}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim DI As Common_Objects.DataItemObject
            If TypeOf n.Tag Is Common_Objects.DataItemObject Then
                DI = CType(n.Tag, Common_Objects.DataItemObject)
                Select Case DI.DataItemType
                    Case Common_Objects.DataItemObject.DataItemTypes.Division
                        nType = Enums.ObjectTypes.Division
                    Case Common_Objects.DataItemObject.DataItemTypes.Client
                        nType = Enums.ObjectTypes.Client
                    Case Common_Objects.DataItemObject.DataItemTypes.Group
                        nType = Enums.ObjectTypes.Group
                End Select
                ' Driven by nType rather than DataItemType, so a DataItemType outside the three
                ' cases keeps the incoming nType and reads the ID column chosen by it.
                Select Case nType
                    Case Enums.ObjectTypes.Division
                        nID = xNullFunctions.iNull(DI.MyDataRow("DivisionID"), 0, True)
                    Case Enums.ObjectTypes.Client
                        nID = xNullFunctions.iNull(DI.MyDataRow("ClientID"), 0, True)
                    Case Enums.ObjectTypes.Group
                        nID = xNullFunctions.iNull(DI.MyDataRow("GroupID"), 0, True)
                End Select
            Else
                If TypeOf n.Tag Is Common_Objects.Division Then
                    nType = Enums.ObjectTypes.Division
                    nID = CType(n.Tag, Common_Objects.Division).DivisionID
                Else
                    If TypeOf n.Tag Is Common_Objects.Client Then
                        nType = Enums.ObjectTypes.Client
                        nID = CType(n.Tag, Common_Objects.Client).ClientID
                    Else
                        If TypeOf n.Tag Is Common_Objects.Group Then
                            nType = Enums.ObjectTypes.Group
                            nID = CType(n.Tag, Common_Objects.Group).ID
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first copy of a node's CheckState to all descendants. It expands each visited node so
    ''' the change is visible. In this tree that is a client and its billing records.
    ''' </summary>
    Private Sub ChangeChildCheckStates(ByRef n As DevExpress.XtraTreeList.Nodes.TreeListNode)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {n}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            n.Expanded = True
            Dim cn As DevExpress.XtraTreeList.Nodes.TreeListNode
            For Each cn In n.Nodes
                cn.CheckState = n.CheckState
                Call ChangeChildCheckStates(cn)
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Me.Close()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    ''' <summary>
    ''' Writes one comma-separated line built from the object's ARFileItems, each passed through
    ''' appendItem with False. A comma goes after every item except the last, so three items give
    ''' item1,item2,item3. A write or formatting error is returned as False with its message in
    ''' erMsg, not thrown.
    ''' </summary>
    Private Function BACAddItemLine(ByVal bacso As BankACountStatementObject, ByRef sw As IO.StreamWriter, ByVal maxmessage As Integer, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {bacso, sw, maxmessage, erMsg}, False)
        ' Named sw1 because the parameter sw is the output writer.
        Dim sw1 As Stopwatch = Stopwatch.StartNew()
        Try
            Dim bbString As String = ""
            Dim cnt As Integer = 0
            Try
                For Each si As String In bacso.ARFileItems
                    bbString &= appendItem(si, False)
                    If cnt < bacso.ARFileItems.Count - 1 Then bbString &= ","
                    cnt += 1
                Next
                sw.WriteLine(bbString)
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw1.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Function

    Private Sub bbiExpandAll_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiExpandAll.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Unlike most handlers here, its Catch is empty, so a failure is neither logged as a
            ' fault nor rethrown.
            tvMain.ExpandAll()
        Catch ex As Exception
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    Private Sub bbiCollapseAll_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiCollapseAll.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' After collapsing, the first node is expanded again. On an empty tree Nodes(0)
            ' throws, and the empty Catch absorbs it.
            tvMain.CollapseAll()

            tvMain.Nodes(0).Expanded = True
        Catch ex As Exception
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    Private Sub frmRunCoupons_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Me.Icon = SharedObjects.Globals.Favicon
            ' Setting the date raises ValueChanged, but bIsLoading is still True, so only
            ' LoadTreeView below builds the tree.
            dtpStartDate.Value = Date.Today
            LoadTreeView()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    Private Sub dtpStartDate_EditValueChanged(sender As Object, e As EventArgs) Handles dtpStartDate.EditValueChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' Only the timing log runs for this event. Tree rebuilds on date changes come from
        ' dtpStartDate_ValueChanged.
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    Private Sub dtpStartDate_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles dtpStartDate.EditValueChanging
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' Only the timing log runs for this event.
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    Private Sub dtpStartDate_TextChanged(sender As Object, e As EventArgs) Handles dtpStartDate.TextChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' Only the timing log runs for this event.
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    Private Sub dtpStartDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpStartDate.ValueChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Rebuilds from the cached mDS with the new date filter and tries to keep the current
            ' selection. It does nothing during the initial load.
            If Not bIsLoading Then
                LoadTree(tvMain.SelectedNode)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Runs as an endless progress loop while a run is active. It steps up to the Maximum
            ' that btnRun_Click sets to 50, then wraps to 0. The comparison uses late binding on
            ' EditValue.
            If pbMain.EditValue < pbMain.Properties.Maximum Then
                pbMain.Increment(1)
            Else
                pbMain.EditValue = 0
            End If
        Catch ex As Exception
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    Private Sub frmRunCoupons_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Paints the themed gradient across the form's client area on each Paint.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    Private Sub chkPartial_CheckedChanged(sender As Object, e As EventArgs) Handles chkPartial.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The partial flag and the option panel follow the checkbox.
            mPartial = chkPartial.Checked
            pnlOptions.Visible = chkPartial.Checked

            ' Resets the options to "include current month" and the remaining months of the year,
            ' counting the current one. For example, in October that is 12 − 10 + 1 = 3 (October,
            ' November, December).
            chkCurrentMonth.Checked = True
            txtMonths.Text = (12 - DateTime.Now.Month + 1).ToString

            ' The filter changes between full-year and partial-window rules, so the tree is
            ' rebuilt right away.
            LoadTree(tvMain.SelectedNode)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    ''' <summary>
    ''' Switches txtMonths between the two defaults only when it still holds the other default, so a
    ''' custom count the user typed is left alone. In October, unchecking turns 3 into 2 (November
    ''' and December) and checking turns 2 back into 3. The tree is not rebuilt here; the window
    ''' takes effect on the next LoadTree or when Run calls SetPartialDates.
    ''' </summary>
    Private Sub chkCurrentMonth_CheckedChanged(sender As Object, e As EventArgs) Handles chkCurrentMonth.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If chkCurrentMonth.Checked = False Then
                If txtMonths.Text = (12 - DateTime.Now.Month + 1).ToString Then
                    txtMonths.Text = (12 - DateTime.Now.Month).ToString
                End If
            Else
                If txtMonths.Text = (12 - DateTime.Now.Month).ToString Then
                    txtMonths.Text = (12 - DateTime.Now.Month + 1).ToString
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            MsgBox("Selecting ""Print Partial for Current Year"" will allow you to print a reduced number of coupons. The specified number of months will start with the month of the selected date unless the box next to ""Include Current Month"" is unchecked.", MsgBoxStyle.Information, "Help?")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    Private Sub rdoClientSettings_CheckedChanged(sender As Object, e As EventArgs) Handles rdoClientSettings.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Multiple coupons per page is offered only with the client-settings option, and it is
            ' cleared when that option is left.
            chkMultiplePerPage.Enabled = rdoClientSettings.Checked
            If Not rdoClientSettings.Checked Then
                chkMultiplePerPage.Checked = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

    ''' <summary>
    ''' Produces coupon output for every checked client. After pre-checks on the coupon types and an
    ''' ACH question, it either writes files per client coupon type (the client-settings option, or
    ''' a provider set to BankACountWorkFiles) or builds provider output in a fixed folder and
    ''' transmits it. Every Exit Sub inside the inner Try still passes through its Finally, which
    ''' resets the UI. DialogResult is set to OK only when execution reaches the end of that Try,
    ''' including after an exception shown by its Catch.
    ''' </summary>
    Private Async Sub btnRun_Click(sender As Object, e As EventArgs) Handles btnRun.Click
        ' Inside an Async method GetCurrentMethod does not report btnRun_Click itself, so the
        ' method is looked up by name and signature for the log entries.
        Dim runMethod As MethodBase = GetType(frmRunCoupons).GetMethod("btnRun_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing)
        LoggingService.MethodTimeLogger.Enter(runMethod, "AR.Create Coupons", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim BR As System.Collections.ArrayList
            Dim sBtch As String = ""
            Dim outFileName As String = ""
            Dim outFile As String = ""
            Dim uFilePath As String = ""
            Dim haCouponListFileStream As IO.FileStream = Nothing
            Dim haCouponListWriter As IO.StreamWriter = Nothing
            Dim assignment As ThirdPartyPrinting.Assignment
            Dim promptForAutoPayClient As Boolean
            ' Refreshes the partial window from the current controls, because chkCurrentMonth and
            ' txtMonths changes do not rebuild the tree or recompute it.
            Call SetPartialDates()

            Try
                Try
                    ' Only top-level client nodes carry a ComboObj, so this selects the checked
                    ' clients, not their billing records.
                    Dim invalidClients = tvMain.Nodes.OfType(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Where(Function(nd) nd.Checked AndAlso TypeOf (nd.Tag) Is ComboObj).ToList()
                    ' Clients whose coupon type cannot be produced by a coupon run block the whole
                    ' run. They are listed as name plus type, and the user must untick them.
                    Dim unsupported = invalidClients.Where(Function(nd) Not BelteLin.CouponOutputRules.IsProducibleByCouponRun(CType(CType(nd.Tag, ComboObj).Tag, Enums.CouponTypes))).
                        Select(Function(nd) CType(nd.Tag, ComboObj).Text & " (" & CType(CType(nd.Tag, ComboObj).Tag, Enums.CouponTypes).ToString() & ")").ToList()

                    If unsupported.Count > 0 Then
                        MsgBox("Coupons cannot be produced for the following output" & If(unsupported.Count = 1, " format:", " formats:") &
                           vbNewLine & vbNewLine & "    " & String.Join(vbNewLine & "    ", unsupported) & vbNewLine & vbNewLine &
                           "If these are statement formats, use AR > Statements > Create Statements instead." & vbNewLine & vbNewLine &
                           "Untick them to run coupons for the remaining clients.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    ' Clients whose coupon type is a SouthData statement type only trigger a
                    ' warning. The dialog defaults to No, and anything other than Yes ends the
                    ' run.
                    Dim southDataTypes = invalidClients.Where(Function(nd) BelteLin.SouthDataOutputRules.IsSouthDataStatementType(CType(CType(nd.Tag, ComboObj).Tag, Enums.CouponTypes))).Select(Function(nd) CType(nd.Tag, ComboObj).Text).ToList()

                    If southDataTypes.Count > 0 Then

                        If MsgBox(String.Join(", ", southDataTypes) & If(southDataTypes.Count = 1, " is", " are") & " set up for SouthData statements, not coupons." & vbNewLine & vbNewLine &
                        "A coupon run cannot include charge descriptions, so the ""Description of Charges"" section will print blank at the vendor." & vbNewLine &
                        "Use AR > Statements > Create Statements instead." & vbNewLine & vbNewLine &
                        "Continue with the coupon run anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, AlmeVo.Globals.gBrandName) <> MsgBoxResult.Yes Then
                            Exit Sub
                        End If

                    End If

                Catch ex As Exception
                End Try

                ' The answer is passed to every output call as promptForAutoPayClient.
                promptForAutoPayClient = False
                If MsgBox("Do you wish to generate coupons for Unit Accounts that are configured for ACH Payments?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, AlmeVo.Globals.gBrandName) = MsgBoxResult.Yes Then
                    promptForAutoPayClient = True
                End If
                pbMain.Visible = True
                sbMain.Visible = True
                sbMain.Text = ""
                ' The progress bar is a looping indicator driven by Timer1, not a measure of real
                ' progress.
                pbMain.Properties.Maximum = 50
                sbMain.Text = "Generating Coupon Output Data..."
                pbMain.EditValue = pbMain.Properties.Minimum
                Timer1.Enabled = True
                dtpStartDate.Enabled = False
                tvMain.Enabled = False
                ' Controls that could change the selection or start a second run stay disabled
                ' until the Finally below.
                btnRun.Enabled = False
                btnCancel.Enabled = False

                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()

                ' The checked clients are captured once, and both branches below iterate this
                ' list.
                Me.selectedClients = tvMain.Nodes.OfType(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Where(Function(nd) nd.Checked AndAlso TypeOf (nd.Tag) Is ComboObj).ToList()


                Dim assignmentService = New ThirdPartyPrinting.Functions
                ' May be Nothing when no third-party printer is assigned for client coupons. The
                ' automated branch checks for that before using it.
                assignment = assignmentService.GetAssignmentFromJobType(ThirdPartyPrinting.Assignment.PrintJobTypes.ClientCoupon)
                If rdoClientSettings.Checked OrElse (assignment IsNot Nothing AndAlso assignment.Provider.PrinterProvider = Enums.PrintingProviders.BankACountWorkFiles) Then


                    For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In Me.selectedClients
                        Dim clientId As Integer = 0
                        clientId = CType(n.Tag, ComboObj).ID
                        sbMain.Text = "Generating Coupon Output Data For " & CType(n.Tag, ComboObj).Text & "..."
                        Application.DoEvents()
                        ' For each client, the checked billing-record children are collected,
                        ' together with the earliest StartDate among them. The sentinel of the
                        ' first of January 2099 stays only when no record is checked.
                        BR = New System.Collections.ArrayList
                        Dim soonestClientStartDate As New Date(2099, 1, 1)

                        For Each brNode As DevExpress.XtraTreeList.Nodes.TreeListNode In n.Nodes
                            If brNode.Checked Then
                                ' Determine the soonest start date
                                Dim cbr As ClientBillingRecord = brNode.Tag
                                If cbr.StartDate < soonestClientStartDate Then soonestClientStartDate = cbr.StartDate
                                BR.Add(brNode.Tag)
                            End If
                        Next

                        Dim couponTypeID As Enums.CouponTypes = CType(CType(n.Tag, SharedObjects.ComboObj).Tag, Enums.CouponTypes)
                        ' The folder is asked for once, at the first client whose coupon type is
                        ' not BankACountWorkFiles. Cancelling ends the whole run.
                        If Not couponTypeID = Enums.CouponTypes.BankACountWorkFiles AndAlso outFileName = "" Then
                            MsgBox("You will now be asked to select a folder location for output files.  All coupon output files will be placed into the selected folder.  It is recommended that the destination folder be empty to assist in ease of use and locating the files for submission to your printing Vendor/Vendors.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            If fb.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                outFileName = fb.SelectedPath
                            Else
                                Exit Sub
                            End If
                        End If

                        ' Per-client file names are prefix_clientText_M-D-YYYY with no zero
                        ' padding. List-file types instead open one shared writer for the run.
                        Select Case couponTypeID
                            Case Enums.CouponTypes.SDStatement
                                outFile = "SD_" & CType(n.Tag, SharedObjects.ComboObj).Text & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"
                            Case Enums.CouponTypes.SDStatementIncVendorAuth
                                outFile = "SD_" & CType(n.Tag, SharedObjects.ComboObj).Text & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"
                            Case Enums.CouponTypes.OptimalOutsourcing
                                ' Only one shared list file is opened per run. Once
                                ' haCouponListWriter is set, these cases skip the open. Later
                                ' clients then append through the same haCouponListWriter, and
                                ' the header is written once.
                                If haCouponListWriter Is Nothing Then
                                    uFilePath = outFileName & "\Optimal_Coupons_" & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString & "-" & Date.Today.Year.ToString & ".csv"
                                    haCouponListFileStream = New IO.FileStream(uFilePath, IO.FileMode.Create, IO.FileAccess.Write)
                                    haCouponListWriter = New IO.StreamWriter(haCouponListFileStream, New System.Text.UTF8Encoding(True))
                                    BelteLin.ClientCouponOutput.AddHeaderLine(haCouponListWriter)
                                End If
                            ' Same shared-writer rule as the case above, but with the HOAMailers
                            ' header and file name.
                            Case Enums.CouponTypes.HOAMailers
                                If haCouponListWriter Is Nothing Then
                                    uFilePath = outFileName & "\HOAMailers_Coupons_" & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString & "-" & Date.Today.Year.ToString & ".csv"
                                    haCouponListFileStream = New IO.FileStream(uFilePath, IO.FileMode.Create, IO.FileAccess.Write)
                                    haCouponListWriter = New IO.StreamWriter(haCouponListFileStream, New System.Text.UTF8Encoding(True))
                                    BelteLin.ClientCouponOutput.AddHoaMailersHeaderLine(haCouponListWriter)
                                End If
                            ' Same shared-writer rule, with the LetterStream header and file name.
                            Case Enums.CouponTypes.LetterStream
                                If haCouponListWriter Is Nothing Then
                                    uFilePath = outFileName & "\LetterStream_Coupons_" & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString & "-" & Date.Today.Year.ToString & ".csv"
                                    haCouponListFileStream = New IO.FileStream(uFilePath, IO.FileMode.Create, IO.FileAccess.Write)
                                    haCouponListWriter = New IO.StreamWriter(haCouponListFileStream, New System.Text.UTF8Encoding(True))
                                    BelteLin.ClientCouponOutput.AddLetterStreamHeaderLine(haCouponListWriter)
                                End If
                            ' Uses the same file name and header as the OptimalOutsourcing case.
                            Case Enums.CouponTypes.OptimalOutsourcingVendor
                                If haCouponListWriter Is Nothing Then
                                    uFilePath = outFileName & "\Optimal_Coupons_" & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString & "-" & Date.Today.Year.ToString & ".csv"
                                    haCouponListFileStream = New IO.FileStream(uFilePath, IO.FileMode.Create, IO.FileAccess.Write)
                                    haCouponListWriter = New IO.StreamWriter(haCouponListFileStream, New System.Text.UTF8Encoding(True))
                                    BelteLin.ClientCouponOutput.AddHeaderLine(haCouponListWriter)
                                End If
                            Case Enums.CouponTypes.PPPlain
                                outFile = "PPP_" & CType(n.Tag, SharedObjects.ComboObj).Text & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"
                            ' Both Panini variants write a .pan file under the SD_ prefix.
                            Case Enums.CouponTypes.Panini, Enums.CouponTypes.PaniniVendor
                                outFile = "SD_" & CType(n.Tag, SharedObjects.ComboObj).Text & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".pan"
                            Case Enums.CouponTypes.PPPPanini
                                outFile = "PPP_" & CType(n.Tag, SharedObjects.ComboObj).Text & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"
                            Case Enums.CouponTypes.BBTCloud
                                outFile = "BBT_" & CType(n.Tag, SharedObjects.ComboObj).Text & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".xls"
                            Case Enums.CouponTypes.BriteCount
                                outFile = "CNT_" & CType(n.Tag, SharedObjects.ComboObj).Text & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".cpn"
                            ' This coupon type is printed directly through OutputCoupons with a
                            ' PrintDialog and an optional note. Success and failure both end the
                            ' run here, so checked clients after this one are not processed.
                            Case Enums.CouponTypes.BankACountWorkFiles
                                Dim fDia As New Windows.Forms.PrintDialog()
                                Dim couponNote As String = InputBox("Enter a note that will be used on coupons (optional)(40 character limit).", "Coupon Note")
                                Dim cco As New BelteLin.ClientCouponOutput(clientId, BR, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, mPartial, mPartialStartDate, mPartialEndDate, 3)
                                If Not cco.OutputCoupons(sBtch, fDia, promptForAutoPayClient, chkMultiplePerPage.Checked, soonestClientStartDate, couponNote) Then
                                    Me.Cursor = Cursors.Default
                                    Timer1.Enabled = False
                                    pbMain.EditValue = 0
                                    sbMain.Text = ""
                                    dtpStartDate.Enabled = True
                                    tvMain.Enabled = True
                                    btnRun.Enabled = True
                                    btnCancel.Enabled = True
                                    Application.DoEvents()
                                    MsgBox("Operation Failed: " & sBtch, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                    Exit Sub
                                Else
                                    Me.Cursor = Cursors.Default
                                    Timer1.Enabled = False
                                    pbMain.EditValue = 0
                                    sbMain.Text = ""
                                    dtpStartDate.Enabled = True
                                    tvMain.Enabled = True
                                    btnRun.Enabled = True
                                    btnCancel.Enabled = True
                                    Application.DoEvents()
                                    MsgBox("Operation Complete", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                    Exit Sub
                                End If
                        End Select

                        ' Awaiting OutputFile keeps the UI thread responsive. The result tuple
                        ' carries success (Item1), a message (Item2) and the path written (Item3).
                        ' For list-file types the shared writer is passed in; otherwise it is
                        ' Nothing.
                        Dim cco1 As New BelteLin.ClientCouponOutput(clientId, BR, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, mPartial, mPartialStartDate, mPartialEndDate, 3)
                        Dim coOutput = Await cco1.OutputFile(sBtch, outFileName, outFile, haCouponListWriter, promptForAutoPayClient, soonestClientStartDate, False)
                        sBtch = coOutput.Item2
                        ' A failed output stops the run unless the assigned provider is
                        ' BankACountWorkFiles. In that case the run continues to the next client.
                        If coOutput.Item1 = False AndAlso assignment.Provider.PrinterProvider <> Enums.PrintingProviders.BankACountWorkFiles Then
                            Me.Cursor = Cursors.Default
                            Timer1.Enabled = False
                            pbMain.EditValue = 0
                            sbMain.Text = ""
                            dtpStartDate.Enabled = True
                            tvMain.Enabled = True
                            btnRun.Enabled = True
                            btnCancel.Enabled = True
                            Application.DoEvents()
                            MsgBox(sBtch, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If
                        outFile = coOutput.Item3


                        ' The transmit step below reads the file at the path returned by
                        ' OutputFile.
                        uFilePath = coOutput.Item3
                        ' With automated output and this provider, each client's file is
                        ' transmitted as soon as it is written.
                        If rdoAutomatedOutput.Checked AndAlso assignment.Provider.PrinterProvider = Enums.PrintingProviders.BankACountWorkFiles Then
                            Dim p As New ThirdPartyPrinting.PrintJob
                            Dim fileCnter = 0
                            ' Counts the data rows after the header. In VB a line comparing equal
                            ' to Nothing includes an empty line, so the count stops at the first
                            ' blank line or at end of file. A header plus three rows gives 3.
                            Using bacFile = New System.IO.StreamReader(uFilePath)
                                bacFile.ReadLine() ' Read HEADER LINE - THIS SHOULD BE IN THE FIRST LINE OF THE FILE
                                Do
                                    If Not bacFile.ReadLine() = Nothing Then
                                        fileCnter += 1
                                    Else
                                        Exit Do
                                    End If
                                Loop
                            End Using
                            If Not p.TransmitFileBankACount(ThirdPartyPrinting.Assignment.PrintJobTypes.ClientCoupon, uFilePath, assignment.ProviderOptions, clientId, fileCnter, SharedObjects.Globals.gUsr, sBtch) Then
                                MsgBox(sBtch, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                Exit Sub
                            End If
                        End If
                    Next
                ElseIf rdoAutomatedOutput.Checked Then
                    ' A fixed per-user folder under the application data directory. The trailing
                    ' backslash lets file names be appended directly.
                    outFileName = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Caliber\Coupons\"
                    If Not IO.Directory.Exists(outFileName) Then
                        IO.Directory.CreateDirectory(outFileName)
                    End If
                    Dim wasCreated As Boolean = False
                    ' Automated output cannot proceed without a provider assignment.
                    If assignment Is Nothing Then
                        MsgBox("Unable to find provider settings. Please make sure a 3rd-Party Printing vendor" & vbNewLine &
                               "is selected for Coupons under Management -> 3rd-Party Printers.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    Dim clientId As Integer = 0
                    For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In Me.selectedClients
                        clientId = CType(n.Tag, ComboObj).ID
                        ' The provider is the same for every client, so each pass takes the same
                        ' case.
                        Select Case assignment.Provider.PrinterProvider
                            ' The PDF provider asks for a note, outputs the first selected client,
                            ' and ends the run on either result. Later checked clients are not
                            ' processed.
                            Case Enums.PrintingProviders.PDF
                                sbMain.Text = "Generating Coupon Output Data For " & CType(n.Tag, ComboObj).Text & "..."
                                Application.DoEvents()
                                BR = New System.Collections.ArrayList
                                Dim soonestClientStartDate As New Date(2099, 1, 1)

                                For Each brNode As DevExpress.XtraTreeList.Nodes.TreeListNode In n.Nodes
                                    If brNode.Checked Then
                                        ' Determine the soonest start date
                                        Dim cbr As ClientBillingRecord = brNode.Tag
                                        If cbr.StartDate < soonestClientStartDate Then soonestClientStartDate = cbr.StartDate
                                        BR.Add(brNode.Tag)
                                    End If
                                Next
                                Dim couponNote As String
                                couponNote = InputBox("Enter a note that will be used on coupons (optional)(40 character limit).", "Coupon Note")
                                Dim cco As New BelteLin.ClientCouponOutput(clientId, BR, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, mPartial, mPartialStartDate, mPartialEndDate, 3)
                                If Not cco.OutputCouponsPDF(sBtch, promptForAutoPayClient, chkMultiplePerPage.Checked, soonestClientStartDate, couponNote) Then
                                    Me.Cursor = Cursors.Default
                                    Timer1.Enabled = False
                                    pbMain.EditValue = 0
                                    sbMain.Text = ""
                                    dtpStartDate.Enabled = True
                                    tvMain.Enabled = True
                                    btnRun.Enabled = True
                                    btnCancel.Enabled = True
                                    Application.DoEvents()
                                    MsgBox("Operation Failed: " & sBtch, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                    Exit Sub
                                Else
                                    Me.Cursor = Cursors.Default
                                    Timer1.Enabled = False
                                    pbMain.EditValue = 0
                                    sbMain.Text = ""
                                    dtpStartDate.Enabled = True
                                    tvMain.Enabled = True
                                    btnRun.Enabled = True
                                    btnCancel.Enabled = True
                                    Application.DoEvents()
                                    MsgBox("Operation Complete", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                    Exit Sub
                                End If
                            ' All clients go into one CSV, because uFilePath is empty only on the
                            ' first pass, so the file is created and the header written once. Each
                            ' client's rows go through the shared writer, and no path is passed.
                            Case Enums.PrintingProviders.OptimalOutsourcing
                                outFile = "Optimal_Coupons_" & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString & "-" & Date.Today.Year.ToString & ".csv"

                                BR = New System.Collections.ArrayList
                                Dim soonestClientStartDate As New Date(2099, 1, 1)

                                For Each brNode As DevExpress.XtraTreeList.Nodes.TreeListNode In n.Nodes
                                    If brNode.Checked Then
                                        ' Determine the soonest start date
                                        Dim cbr As ClientBillingRecord = brNode.Tag
                                        If cbr.StartDate < soonestClientStartDate Then soonestClientStartDate = cbr.StartDate
                                        BR.Add(brNode.Tag)
                                    End If
                                Next

                                If uFilePath = "" Then
                                    uFilePath = outFileName & outFile
                                    haCouponListFileStream = New IO.FileStream(uFilePath, IO.FileMode.Create, IO.FileAccess.Write)
                                    haCouponListWriter = New IO.StreamWriter(haCouponListFileStream, New System.Text.UTF8Encoding(True))
                                    BelteLin.ClientCouponOutput.AddHeaderLine(haCouponListWriter)
                                End If
                                Dim cco As New BelteLin.ClientCouponOutput(clientId, BR, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, mPartial, mPartialStartDate, mPartialEndDate, 3)
                                If Not cco.OutputFileForThirdPartyPrinting(sBtch, promptForAutoPayClient, soonestClientStartDate, haCouponListWriter, assignment, "") Then
                                    Me.Cursor = Cursors.Default
                                    Timer1.Enabled = False
                                    pbMain.EditValue = 0
                                    sbMain.Text = ""
                                    dtpStartDate.Enabled = True
                                    tvMain.Enabled = True
                                    btnRun.Enabled = True
                                    btnCancel.Enabled = True
                                    Application.DoEvents()
                                    MsgBox(sBtch, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Exit Sub
                                End If
                                wasCreated = True
                            ' No shared writer here. Each client's output call gets the full path,
                            ' which has the same name for every client in the run.
                            Case Enums.PrintingProviders.PagePerPage
                                outFile = "PagePerPage_Coupons_" & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString & "-" & Date.Today.Year.ToString & ".csv"

                                BR = New System.Collections.ArrayList
                                Dim soonestClientStartDate As New Date(2099, 1, 1)

                                For Each brNode As DevExpress.XtraTreeList.Nodes.TreeListNode In n.Nodes
                                    If brNode.Checked Then
                                        ' Determine the soonest start date
                                        Dim cbr As ClientBillingRecord = brNode.Tag
                                        If cbr.StartDate < soonestClientStartDate Then soonestClientStartDate = cbr.StartDate
                                        BR.Add(brNode.Tag)
                                    End If
                                Next

                                uFilePath = outFileName & outFile
                                Dim cco As New BelteLin.ClientCouponOutput(clientId, BR, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, mPartial, mPartialStartDate, mPartialEndDate, 3)
                                If Not cco.OutputFileForThirdPartyPrinting(sBtch, promptForAutoPayClient, soonestClientStartDate, Nothing, assignment, uFilePath) Then
                                    Me.Cursor = Cursors.Default
                                    Timer1.Enabled = False
                                    pbMain.EditValue = 0
                                    sbMain.Text = ""
                                    dtpStartDate.Enabled = True
                                    tvMain.Enabled = True
                                    btnRun.Enabled = True
                                    btnCancel.Enabled = True
                                    Application.DoEvents()
                                    MsgBox(sBtch, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Exit Sub
                                End If
                                wasCreated = True
                            ' Same shared-file pattern as the OptimalOutsourcing case, with the
                            ' HOAMailers header.
                            Case Enums.PrintingProviders.HOAMailers
                                outFile = "HOAMailers_Coupons_" & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString & "-" & Date.Today.Year.ToString & ".csv"

                                BR = New System.Collections.ArrayList
                                Dim soonestClientStartDate As New Date(2099, 1, 1)

                                For Each brNode As DevExpress.XtraTreeList.Nodes.TreeListNode In n.Nodes
                                    If brNode.Checked Then
                                        ' Determine the soonest start date
                                        Dim cbr As ClientBillingRecord = brNode.Tag
                                        If cbr.StartDate < soonestClientStartDate Then soonestClientStartDate = cbr.StartDate
                                        BR.Add(brNode.Tag)
                                    End If
                                Next

                                If uFilePath = "" Then
                                    uFilePath = outFileName & outFile
                                    haCouponListFileStream = New IO.FileStream(uFilePath, IO.FileMode.Create, IO.FileAccess.Write)
                                    haCouponListWriter = New IO.StreamWriter(haCouponListFileStream, New System.Text.UTF8Encoding(True))
                                    BelteLin.ClientCouponOutput.AddHoaMailersHeaderLine(haCouponListWriter)
                                End If
                                Dim cco As New BelteLin.ClientCouponOutput(clientId, BR, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, mPartial, mPartialStartDate, mPartialEndDate, 3)
                                If Not cco.OutputFileForThirdPartyPrinting(sBtch, promptForAutoPayClient, soonestClientStartDate, haCouponListWriter, assignment, "") Then
                                    Me.Cursor = Cursors.Default
                                    Timer1.Enabled = False
                                    pbMain.EditValue = 0
                                    sbMain.Text = ""
                                    dtpStartDate.Enabled = True
                                    tvMain.Enabled = True
                                    btnRun.Enabled = True
                                    btnCancel.Enabled = True
                                    Application.DoEvents()
                                    MsgBox(sBtch, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Exit Sub
                                End If
                                wasCreated = True
                            ' No output is produced for this provider in automated mode, so
                            ' wasCreated stays False and nothing is transmitted below.
                            Case Enums.PrintingProviders.BankACountWorkFiles

                        End Select
                    Next


                    ' Transmission happens once, after all clients are written. Calls that take
                    ' clientId receive the last client processed.
                    If wasCreated Then
                        Dim p As New ThirdPartyPrinting.PrintJob

                        Select Case assignment.Provider.PrinterProvider
                            Case Enums.PrintingProviders.OptimalOutsourcing
                                ' Close flushes the writer and releases the file before it is
                                ' transmitted. The references are cleared so the cleanup after
                                ' this block skips them.
                                If Not haCouponListWriter Is Nothing Then
                                    haCouponListWriter.Close()
                                    haCouponListWriter = Nothing
                                    haCouponListFileStream = Nothing
                                End If
                                If Not p.TransmitFileOptimalOutsourcing(ThirdPartyPrinting.Assignment.PrintJobTypes.ClientCoupon, uFilePath, assignment.ProviderOptions, SharedObjects.Globals.gUsr, sBtch) Then
                                    Me.Cursor = Cursors.Default
                                    Timer1.Enabled = False
                                    pbMain.EditValue = 0
                                    sbMain.Text = ""
                                    dtpStartDate.Enabled = True
                                    tvMain.Enabled = True
                                    btnRun.Enabled = True
                                    btnCancel.Enabled = True
                                    Application.DoEvents()
                                    MsgBox(sBtch, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Exit Sub
                                End If
                            Case Enums.PrintingProviders.HOAMailers
                                Try
                                    ' Flushes the writer, then closes the underlying stream so the
                                    ' file is complete before transmitting. An IOException during
                                    ' the close is ignored.
                                    If Not haCouponListFileStream Is Nothing Then
                                        haCouponListWriter.Flush()
                                        haCouponListFileStream.Close()
                                        haCouponListFileStream.Dispose()
                                        haCouponListWriter = Nothing
                                        haCouponListFileStream = Nothing
                                    End If
                                Catch ex As System.IO.IOException

                                End Try
                                If Not p.TransmitFileHOAMailers(ThirdPartyPrinting.Assignment.PrintJobTypes.ClientCoupon, uFilePath, assignment.ProviderOptions, clientId, sBtch) Then
                                    Me.Cursor = Cursors.Default
                                    Timer1.Enabled = False
                                    pbMain.EditValue = 0
                                    sbMain.Text = ""
                                    dtpStartDate.Enabled = True
                                    tvMain.Enabled = True
                                    btnRun.Enabled = True
                                    btnCancel.Enabled = True
                                    Application.DoEvents()
                                    MsgBox(sBtch, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Exit Sub
                                End If
                            Case Enums.PrintingProviders.PagePerPage
                                ' Same data-row count as in the other branch: lines after the
                                ' header, up to the first empty line.
                                Dim fileCnter = 0
                                Using bacFile = New System.IO.StreamReader(uFilePath)
                                    bacFile.ReadLine() ' Read HEADER LINE - THIS SHOULD BE IN THE FIRST LINE OF THE FILE
                                    Do
                                        If Not bacFile.ReadLine() = Nothing Then
                                            fileCnter += 1
                                        Else
                                            Exit Do
                                        End If
                                    Loop
                                End Using
                                If Not p.TransmitFilePagePerPage(ThirdPartyPrinting.Assignment.PrintJobTypes.ClientCoupon, uFilePath, assignment.ProviderOptions, clientId, fileCnter, sBtch) Then
                                    Me.Cursor = Cursors.Default
                                    Timer1.Enabled = False
                                    pbMain.EditValue = 0
                                    sbMain.Text = ""
                                    dtpStartDate.Enabled = True
                                    tvMain.Enabled = True
                                    btnRun.Enabled = True
                                    btnCancel.Enabled = True
                                    Application.DoEvents()
                                    MsgBox(sBtch, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Exit Sub
                                End If
                            Case Enums.PrintingProviders.BankACountWorkFiles
                                Dim fileCnter = 0
                                Using bacFile = New System.IO.StreamReader(uFilePath)
                                    bacFile.ReadLine() ' Read HEADER LINE - THIS SHOULD BE IN THE FIRST LINE OF THE FILE
                                    Do
                                        If Not bacFile.ReadLine() = Nothing Then
                                            fileCnter += 1
                                        Else
                                            Exit Do
                                        End If
                                    Loop
                                End Using
                                If Not p.TransmitFileBankACount(ThirdPartyPrinting.Assignment.PrintJobTypes.ClientCoupon, uFilePath, assignment.ProviderOptions, clientId, fileCnter, SharedObjects.Globals.gUsr, sBtch) Then
                                    MsgBox(sBtch, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Exit Sub
                                End If
                        End Select
                    End If
                End If
                ' Closes the shared list file opened in the client-settings branch if it is still
                ' open. An IOException here is ignored.
                Try
                    If Not haCouponListFileStream Is Nothing Then
                        haCouponListWriter.Flush()
                        haCouponListFileStream.Close()
                        haCouponListFileStream.Dispose()
                        haCouponListWriter = Nothing
                        haCouponListFileStream = Nothing
                    End If
                Catch ex As System.IO.IOException

                End Try
                Me.Cursor = Cursors.Default
                Timer1.Enabled = False
                pbMain.EditValue = 0
                sbMain.Text = ""
                dtpStartDate.Enabled = True
                tvMain.Enabled = True
                btnRun.Enabled = True
                btnCancel.Enabled = True
                Application.DoEvents()
                MsgBox("Operation Complete", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                ' The folder chosen in the client-settings branch is opened so the user can find
                ' the output files.
                If rdoClientSettings.Checked Then
                    Process.Start("explorer.exe", """" & outFileName & """")
                End If

            Catch ex As Exception
                ' Any exception in the run is shown rather than thrown. Execution then continues
                ' through the Finally to setting DialogResult.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Finally
                ' Runs on every exit, including the Exit Sub paths. It hides the progress bar and
                ' status text, re-enables the controls and closes the shared list file if open.
                Me.Cursor = Cursors.Default
                Timer1.Enabled = False
                pbMain.EditValue = 0
                sbMain.Text = ""
                pbMain.Visible = False
                sbMain.Visible = False
                sbMain.Text = ""
                dtpStartDate.Enabled = True
                tvMain.Enabled = True
                btnRun.Enabled = True
                btnCancel.Enabled = True
                Try
                    If Not haCouponListWriter Is Nothing Then haCouponListWriter.Dispose()
                    If Not haCouponListFileStream Is Nothing Then haCouponListFileStream.Dispose()
                Catch ex As System.IO.IOException

                End Try
            End Try
            ' Reached only when the inner Try finishes without an Exit Sub. For a form shown with
            ' ShowDialog, setting DialogResult closes it.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(runMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(runMethod, sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Sub

End Class
