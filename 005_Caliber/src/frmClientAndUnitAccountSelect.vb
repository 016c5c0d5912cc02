' Presents a checkable three-level tree of clients, their unit accounts, and each account's ACH
' payment plans, and returns the checked IDs for an ACH run. The constructor lists only active,
' non-training clients, and gives each one an empty placeholder child. Unit and plan rows are
' fetched for one client when it is expanded, or in one bank-wide query when OK is pressed with
' every client checked. Fetched rows are merged into the caller's DataSet table "PPUnits", and
' _loadedClientIDs records which clients already have real children so that no client is fetched
' twice. Check changes cascade down to children, skipping hold-status nodes, and bubble up only
' when checking; OK gathers the IDs into three lists exposed as properties and closes the dialog.
Option Explicit On

Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects

Public Class frmClientAndUnitAccountSelect
    ''' <summary>
    ''' Client IDs collected by OK. This list and the two below are replaced with new lists on each
    ''' OK that gets past loading, so before that the properties return empty lists.
    ''' </summary>
    Private arSelected As New ArrayList
    Private arSelectedUnitAccounts As New ArrayList
    Private arSelectedPaymentPlans As New ArrayList
    Private mbLoading As Boolean = False
    Private ReadOnly _DT As CaliberData.Data
    Private ReadOnly _bankId As Integer
    ''' <summary>
    ''' "R" selects the recurring stored procedures; any other value, including Nothing, selects the
    ''' one-time procedures.
    ''' </summary>
    Private ReadOnly _achType As String
    ''' <summary>
    ''' The caller's DataSet. It supplies the Clients table and receives the PPUnits rows fetched
    ''' here, so the caller can read those rows through its own reference after the dialog closes.
    ''' </summary>
    Private ReadOnly _ds As DataSet
    ''' <summary>
    ''' Clients whose units have been fetched, even when none came back. Expansion, OK and the
    ''' bank-wide load all check this set so that no client's units are queried or appended twice.
    ''' </summary>
    Private ReadOnly _loadedClientIDs As New HashSet(Of Integer)()
    ''' <summary>
    ''' Non-Nothing exactly while an overlay is shown, which lets Show and Hide be called repeatedly
    ''' without stacking or double-closing overlays.
    ''' </summary>
    Private _overlayHandle As IOverlaySplashScreenHandle = Nothing
    Private mAutoChecking As Boolean = False
    Private mRecurseParents As Boolean = False
    ''' <summary>
    ''' Set when a fetch fails. OK resets it before loading and tests it afterwards, so a failed
    ''' fetch leaves the dialog open without collecting any IDs.
    ''' </summary>
    Private _loadFailed As Boolean = False

    ''' <summary>
    ''' Covers the tree with an overlay form while units are fetched. A call made while an overlay
    ''' is already shown does nothing, so a nested caller does not open a second overlay.
    ''' </summary>
    Private Sub ShowLoadingOverlay()

        ' The MethodTimer brackets the body under the picker's label; the Catch logs the fault
        ' through it and rethrows, so callers still see the original exception.
        Using _timer As New CodeTimers.MethodTimer(
                System.Reflection.MethodBase.GetCurrentMethod,
                "Shared.Client and Unit Account Picker")

            Try
                If _overlayHandle Is Nothing Then
                    _overlayHandle = SplashScreenManager.ShowOverlayForm(
                        tvMain,
                        New OverlayWindowOptions(
                            False,
                            False,
                            Color.White,
                            Nothing,
                            0.5,
                            Nothing,
                            Nothing,
                            Nothing,
                            Nothing,
                            0,
                            New Size(30, 30),
                            Nothing,
                            Nothing,
                            Nothing,
                            Nothing,
                            Nothing))
                End If

            Catch ex As Exception
                _timer.LogFault(ex)
                Throw
            End Try

        End Using

    End Sub

    ''' <summary>
    ''' Closes the overlay opened by ShowLoadingOverlay and clears the handle so the next Show
    ''' creates a fresh one. With no overlay shown it does nothing, which lets Finally blocks call
    ''' it unconditionally.
    ''' </summary>
    Private Sub HideLoadingOverlay()

        Using _timer As New CodeTimers.MethodTimer(
                System.Reflection.MethodBase.GetCurrentMethod,
                "Shared.Client and Unit Account Picker")

            Try
                If _overlayHandle IsNot Nothing Then
                    SplashScreenManager.CloseOverlayForm(_overlayHandle)
                    _overlayHandle = Nothing
                End If

            Catch ex As Exception
                _timer.LogFault(ex)
                Throw
            End Try

        End Using

    End Sub

    ''' <summary>
    ''' Builds only the client level. ds must hold a "Clients" table with ClientID, ClientName and
    ''' Active columns, while IsTrainingClient is optional. No units are fetched here.
    ''' </summary>
    Public Sub New(DT As CaliberData.Data, bankId As Integer, ds As DataSet, achType As String, bShowAutoAppCheckbox As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = Globals.Favicon
        ' None keeps the form open until OK or Cancel assigns a result.
        DialogResult = DialogResult.None
        _DT = DT
        _bankId = bankId
        _achType = achType
        _ds = ds

        mbLoading = True

        tvMain.Nodes.Clear()
        tvMain.OptionsView.ShowCheckBoxes = True

        lblPrompt.Text = "Select clients and unit accounts to include in ACH run"

        ' Rows are visited in ClientName order, so when a ClientID repeats, only its first row by
        ' name can produce a node.
        Dim uniqueClientIDs As New HashSet(Of Integer)

        ' BeginUpdate with EndUpdate in the Finally makes the tree repaint once, and keeps it from
        ' being left frozen if a row throws.
        tvMain.BeginUpdate()

        Try
            For Each drClient In ds.Tables("Clients").Select("", "ClientName")
                Dim clientId As Integer = xNullFunctions.iNull(drClient("ClientID"), 0, True)

                If uniqueClientIDs.Add(clientId) Then
                    ' Active is stored encrypted. After DECRYPT64 it must split on "|" into
                    ' exactly two parts, and the client counts as active only if the second part
                    ' trims to "yes" in any letter case; any other shape leaves the client out.
                    Dim arActive() As String = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(drClient("Active"), 0, True)).Split("|")
                    Dim bActive As Boolean = ((arActive.Length = 2) AndAlso (arActive(1).Trim.ToLower = "yes"))
                    ' this is to filter out training client accounts
                    If drClient.Table.Columns.Contains("IsTrainingClient") AndAlso xNullFunctions.bNull(drClient("IsTrainingClient"), 0, True) Then
                        bActive = False
                    End If

                    If bActive Then
                        ' A parent ID of -1 makes this a root node.
                        Dim tnClient As TreeListNode = tvMain.AppendNode(xNullFunctions.sNull(drClient("ClientName"), 0, True), -1)
                        tnClient.SetValue(0, xNullFunctions.sNull(drClient("ClientName"), 0, True)) 'sets the column to Text.

                        ' The ComboObj marks the node as a client; the loaders and OK read its ID
                        ' back from the node's Tag.
                        Dim ocClient As New ComboObj(xNullFunctions.iNull(drClient("ClientID"), 0, True), xNullFunctions.sNull(drClient("ClientName"), 0, True), ObjectTypes.Client)
                        tnClient.Tag = ocClient

                        ' An empty child with Tag Nothing gives the client an expand button before
                        ' its units exist. RemovePlaceholders finds it by that Nothing tag and
                        ' removes it before real units are added.
                        Dim tnPlaceholder As TreeListNode = tvMain.AppendNode("", tnClient.Id)
                        tnPlaceholder.Tag = Nothing

                        tnClient.Checked = False
                    End If
                End If
            Next

        Finally
            tvMain.EndUpdate()
        End Try
        ' RunAutoApplication returns this box's Checked state whether or not the box is shown.
        chkAutoApp.Visible = bShowAutoAppCheckbox
        mbLoading = False
    End Sub

    ''' <summary>
    ''' Fetches one client's unit accounts and plans and appends them under clientNode; callers
    ''' remove the placeholder first. It does nothing for a node not tagged with a ComboObj, or for
    ''' a client already in _loadedClientIDs.
    ''' </summary>
    Private Sub LoadClientUnits(clientNode As TreeListNode)

        Using _timer As New CodeTimers.MethodTimer(
                System.Reflection.MethodBase.GetCurrentMethod,
                "Shared.Client and Unit Account Picker",
                clientNode)

            Try
                If clientNode.Tag Is Nothing OrElse Not TypeOf clientNode.Tag Is ComboObj Then Exit Sub
                Dim clientId As Integer = xNullFunctions.iNull(DirectCast(clientNode.Tag, ComboObj).ID, 0, True)
                If _loadedClientIDs.Contains(clientId) Then Exit Sub

                Dim msg As String = ""
                Dim sql As String
                ' Both procedures take the bank ID, then the client ID; the ACH type decides which
                ' procedure is called.
                If _achType = "R" Then
                    sql = "EXEC [GetACHUnitPaymentAndPlansByBankByClient] " & _bankId & ", " & clientId
                Else
                    sql = "EXEC [GetOneTimeACHUnitPaymentPlansByBankByClient] " & _bankId & ", " & clientId
                End If

                Dim tempDS As New DataSet
                ' On failure the message is shown, _loadFailed is set, and the client stays out of
                ' _loadedClientIDs, so a later expand or OK queries it again.
                If Not _DT.SelectFill(sql, "PPUnits", tempDS, msg) Then
                    XtraMessageBox.Show(msg, "Error Loading Units", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _loadFailed = True
                    Exit Sub
                End If

                ' Add rows from tempDS into _ds
                If Not _ds.Tables.Contains("PPUnits") Then
                    _ds.Tables.Add(tempDS.Tables("PPUnits").Copy())
                Else
                    For Each row As DataRow In tempDS.Tables("PPUnits").Rows
                        _ds.Tables("PPUnits").ImportRow(row)
                    Next
                End If

                ' Add this client to the loaded set
                _loadedClientIDs.Add(clientId)

                ' The client was marked loaded just above, so one with no rows ends with no
                ' children and is not queried again.
                If tempDS.Tables("PPUnits").Rows.Count = 0 Then Exit Sub

                ' Group rows by unit ID
                Dim unitDict As New Dictionary(Of Integer, List(Of DataRow))()
                ' unitDict gathers each unit's plan rows so a unit node can receive all its
                ' children in one pass; rows for units 5, 5, 7 give {5: [r1, r2], 7: [r3]}.
                For Each dr As DataRow In tempDS.Tables("PPUnits").Rows
                    Dim unitId As Integer = xNullFunctions.iNull(dr("UnitAccountID"), 0, True)
                    If Not unitDict.ContainsKey(unitId) Then
                        unitDict(unitId) = New List(Of DataRow)()
                    End If
                    unitDict(unitId).Add(dr)
                Next

                mbLoading = True
                tvMain.BeginUpdate()
                Try
                    ' lastUID holds the previous row's unit. A unit node is appended each time
                    ' UnitAccountID differs from the row before, and its plans are then taken from
                    ' unitDict.
                    Dim lastUID As Integer = 0
                    For Each drUnit As DataRow In tempDS.Tables("PPUnits").Rows
                        If lastUID <> xNullFunctions.iNull(drUnit("UnitAccountID"), 0, True) Then
                            lastUID = xNullFunctions.iNull(drUnit("UnitAccountID"), 0, True)
                            ' The label suffix is " #" plus LotNumber, or plus UnitNumber if there
                            ' is no lot and that number is nonzero. For example, address "12 Oak
                            ' St" with no lot, unit 4 and account "A100" gives "12 Oak St #4
                            ' A100".
                            Dim sDisplayLine As String = xNullFunctions.sNull(drUnit("LotNumber"), 0, True)
                            If sDisplayLine = "" AndAlso xNullFunctions.iNull(drUnit("UnitNumber"), 0, True) <> 0 Then sDisplayLine = xNullFunctions.iNull(drUnit("UnitNumber"), 0, True).ToString

                            ' Add unit node
                            Dim tnUnit As TreeListNode = tvMain.AppendNode(xNullFunctions.sNull(drUnit("UnitAddress1"), 0, True) & IIf(sDisplayLine = "", "", " #" & sDisplayLine) & "  " & xNullFunctions.sNull(drUnit("UnitAccountNumber"), 0, True), clientNode.Id)
                            tnUnit.SetValue(0, xNullFunctions.sNull(drUnit("UnitAddress1"), 0, True) & IIf(sDisplayLine = "", "", " #" & sDisplayLine) & "  " & xNullFunctions.sNull(drUnit("UnitAccountNumber"), 0, True))
                            ' The unit's ComboObj.Tag starts as False, which NodeCellStyle
                            ' ignores, and is replaced by a NodePaintOptions value once a plan row
                            ' is processed.
                            Dim ocUnit As New ComboObj(xNullFunctions.iNull(drUnit("UnitAccountID"), 0, True), "", ObjectTypes.UnitAccount)
                            tnUnit.Tag = ocUnit
                            ocUnit.Tag = False
                            ' Units and plans start checked; a held plan then unchecks both itself
                            ' and its unit.
                            tnUnit.Checked = True

                            ' Add child nodes for this unit
                            Dim childRows As List(Of DataRow) = Nothing
                            If unitDict.TryGetValue(lastUID, childRows) Then
                                For Each dr As DataRow In childRows
                                    Dim tnChild As TreeListNode = tvMain.AppendNode(xNullFunctions.sNull(dr("Name"), 0, True) & "  " & xNullFunctions.sNull(dr("PPName"), 0, True), tnUnit.Id)
                                    tnChild.SetValue(0, xNullFunctions.sNull(dr("Name"), 0, True) & "  " & xNullFunctions.sNull(dr("PPName"), 0, True))
                                    Dim ocChild As New ComboObj(xNullFunctions.iNull(dr("ACHPaymentPlanID"), 0, True), "", ObjectTypes.ACHPaymentPlan)
                                    tnChild.Tag = ocChild
                                    tnChild.Checked = True
                                    ' Each plan row resets the unit's paint option, so the unit
                                    ' ends with the option of its last plan row. Within one row,
                                    ' Hold overrides Manual because it is tested last.
                                    ocUnit.Tag = NodePaintOptions.Normal
                                    ocChild.Tag = NodePaintOptions.Normal

                                    If xNullFunctions.bNull(dr("IsManual"), 0, True) Then
                                        ocUnit.Tag = NodePaintOptions.Manual
                                        ocChild.Tag = NodePaintOptions.Manual
                                    End If
                                    If xNullFunctions.bNull(dr("Hold"), 0, True) Then
                                        tnChild.Checked = False
                                        tnUnit.Checked = False
                                        ocUnit.Tag = NodePaintOptions.Hold
                                        ocChild.Tag = NodePaintOptions.Hold
                                    End If
                                Next
                            End If
                        End If
                    Next
                Finally
                    tvMain.EndUpdate()
                    mbLoading = False
                End Try

            Catch ex As Exception
                _timer.LogFault(ex)
                Throw

            End Try

        End Using

    End Sub

    ''' <summary>
    ''' Used by OK when every client is checked. It fetches all units for the bank in one query
    ''' instead of one per client, then adds nodes for each client not yet loaded.
    ''' </summary>
    Private Sub LoadAllUnitsForBank()

        Using _timer As New CodeTimers.MethodTimer(
                System.Reflection.MethodBase.GetCurrentMethod,
                "Shared.Client and Unit Account Picker")

            Try

                Dim msg As String = ""
                Dim sql As String

                If _achType = "R" Then
                    sql = "EXEC [GetACHUnitPaymentPlansByBank] " & _bankId
                Else
                    sql = "EXEC [GetOneTimeACHUnitPaymentPlansByBank] " & _bankId
                End If

                Dim tempDS As New DataSet
                If Not _DT.SelectFill(sql, "PPUnits", tempDS, msg) Then
                    XtraMessageBox.Show(msg, "Error Loading Units", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _loadFailed = True
                    Exit Sub
                End If

                ' Replace all rows in the actual _ds table
                If Not _ds.Tables.Contains("PPUnits") Then
                    _ds.Tables.Add(tempDS.Tables("PPUnits").Copy())
                Else
                    ' Unlike the per-client load, this clears PPUnits first, so _ds ends up
                    ' holding exactly the bank-wide result.
                    _ds.Tables("PPUnits").Clear()
                    For Each row As DataRow In tempDS.Tables("PPUnits").Rows
                        _ds.Tables("PPUnits").ImportRow(row)
                    Next
                End If

                ' With no rows at all, it leaves before the node loop, so no client is marked
                ' loaded and each client keeps its placeholder.
                If tempDS.Tables("PPUnits").Rows.Count = 0 Then Exit Sub

                ' Build: Dictionary(Of ClientID, Dictionary(Of UnitAccountID, List(Of DataRow)))
                Dim clientUnitDict As New Dictionary(Of Integer, Dictionary(Of Integer, List(Of DataRow)))()

                ' Rows are grouped by client and then by unit, so each client's units and their
                ' plan rows can be appended without scanning the table again.
                For Each dr As DataRow In tempDS.Tables("PPUnits").Rows
                    Dim clientId As Integer = xNullFunctions.iNull(dr("ClientID"), 0, True)
                    Dim unitId As Integer = xNullFunctions.iNull(dr("UnitAccountID"), 0, True)

                    If Not clientUnitDict.ContainsKey(clientId) Then
                        clientUnitDict(clientId) = New Dictionary(Of Integer, List(Of DataRow))()
                    End If

                    If Not clientUnitDict(clientId).ContainsKey(unitId) Then
                        clientUnitDict(clientId)(unitId) = New List(Of DataRow)()
                    End If

                    clientUnitDict(clientId)(unitId).Add(dr)
                Next

                For Each clientNode As TreeListNode In tvMain.Nodes
                    If clientNode.Tag Is Nothing OrElse Not TypeOf clientNode.Tag Is ComboObj Then Continue For
                    Dim clientId As Integer = xNullFunctions.iNull(DirectCast(clientNode.Tag, ComboObj).ID, 0, True)
                    ' A client already loaded, by expansion or earlier in this loop, keeps the
                    ' nodes it has, so its units are not appended twice.
                    If _loadedClientIDs.Contains(clientId) Then Continue For

                    ' The client is marked loaded and loses its placeholder even when the bank
                    ' result has no rows for it, which leaves it with no children.
                    _loadedClientIDs.Add(clientId)
                    ' Remove placeholder
                    RemovePlaceholders(clientNode)

                    If Not clientUnitDict.ContainsKey(clientId) Then Continue For

                    For Each unitEntry In clientUnitDict(clientId)
                        Dim unitAccountId As Integer = unitEntry.Key
                        Dim dataRows As List(Of DataRow) = unitEntry.Value
                        ' The unit's first plan row supplies the address, lot or unit number, and
                        ' account number for its label.
                        Dim drUnit As DataRow = dataRows(0)

                        Dim unitDisplayLine As String = xNullFunctions.sNull(drUnit("LotNumber"), 0, True)
                        If unitDisplayLine = "" AndAlso xNullFunctions.iNull(drUnit("UnitNumber"), 0, True) <> 0 Then
                            unitDisplayLine = xNullFunctions.iNull(drUnit("UnitNumber"), 0, True).ToString
                        End If

                        ' Append unit node
                        Dim tnUnit As TreeListNode = tvMain.AppendNode(xNullFunctions.sNull(drUnit("UnitAddress1"), 0, True) &
                            IIf(unitDisplayLine = "", "", " #" & unitDisplayLine) & "  " &
                            xNullFunctions.sNull(drUnit("UnitAccountNumber"), 0, True), clientNode.Id)

                        tnUnit.SetValue(0, xNullFunctions.sNull(drUnit("UnitAddress1"), 0, True) &
                            IIf(unitDisplayLine = "", "", " #" & unitDisplayLine) & "  " &
                            xNullFunctions.sNull(drUnit("UnitAccountNumber"), 0, True))
                        Dim ocUnit As New ComboObj(unitAccountId, "", ObjectTypes.UnitAccount)
                        tnUnit.Tag = ocUnit
                        ' As in LoadClientUnits, False here means no paint option has been set
                        ' yet, so the node keeps the default color until a plan row sets one.
                        ocUnit.Tag = False
                        tnUnit.Checked = True

                        ' Append payment plan children
                        For Each dr As DataRow In dataRows
                            Dim tnChild As TreeListNode = tvMain.AppendNode(
                                xNullFunctions.sNull(dr("Name"), 0, True) & "  " & xNullFunctions.sNull(dr("PPName"), 0, True),
                                tnUnit.Id)

                            tnChild.SetValue(0, xNullFunctions.sNull(dr("Name"), 0, True) & "  " & xNullFunctions.sNull(dr("PPName"), 0, True))
                            Dim ocChild As New ComboObj(xNullFunctions.iNull(dr("ACHPaymentPlanID"), 0, True), "", ObjectTypes.ACHPaymentPlan)
                            tnChild.Tag = ocChild
                            tnChild.Checked = True
                            ' Each plan row resets the unit's option, so the unit ends with the
                            ' option of its last row, and Hold wins over Manual within a row.
                            ocUnit.Tag = NodePaintOptions.Normal
                            ocChild.Tag = NodePaintOptions.Normal

                            If xNullFunctions.bNull(dr("IsManual"), 0, True) Then
                                ocUnit.Tag = NodePaintOptions.Manual
                                ocChild.Tag = NodePaintOptions.Manual
                            End If
                            If xNullFunctions.bNull(dr("Hold"), 0, True) Then
                                tnChild.Checked = False
                                tnUnit.Checked = False
                                ocUnit.Tag = NodePaintOptions.Hold
                                ocChild.Tag = NodePaintOptions.Hold
                            End If
                        Next
                    Next
                Next

            Catch ex As Exception
                _timer.LogFault(ex)
                Throw

            End Try

        End Using

    End Sub

    ''' <summary>
    ''' Collects the Tag-Nothing children first and removes them afterwards, because removing nodes
    ''' while enumerating parentNode.Nodes would change the collection in the middle of the loop.
    ''' </summary>
    Private Sub RemovePlaceholders(parentNode As TreeListNode)

        Using _timer As New CodeTimers.MethodTimer(
                System.Reflection.MethodBase.GetCurrentMethod,
                "Shared.Client and Unit Account Picker",
                parentNode)

            Try
                Dim nodesToRemove As New List(Of TreeListNode)
                For Each child As TreeListNode In parentNode.Nodes
                    If child.Tag Is Nothing Then nodesToRemove.Add(child)
                Next
                For Each node As TreeListNode In nodesToRemove
                    node.Remove()
                Next

            Catch ex As Exception
                _timer.LogFault(ex)
                Throw

            End Try

        End Using

    End Sub

    ''' <summary>
    ''' Before a top-level client node opens for the first time, this swaps its placeholder for real
    ''' units while the overlay is shown. Other nodes, and clients that are already loaded, expand
    ''' without any fetch.
    ''' </summary>
    Private Sub tvMain_BeforeExpand(sender As Object, e As BeforeExpandEventArgs) Handles tvMain.BeforeExpand

        Using _timer As New CodeTimers.MethodTimer(
                System.Reflection.MethodBase.GetCurrentMethod,
                "Shared.Client and Unit Account Picker",
                sender, e)

            Try
                ' Handle lazy loading of units for a client
                Dim clientNode As TreeListNode = e.Node
                ' A null ParentNode limits this to root nodes, which are the client nodes.
                If clientNode.ParentNode Is Nothing AndAlso clientNode.Tag IsNot Nothing AndAlso TypeOf clientNode.Tag Is ComboObj Then
                    Dim oc As ComboObj = DirectCast(clientNode.Tag, ComboObj)
                    If Not _loadedClientIDs.Contains(xNullFunctions.iNull(oc.ID, 0, True)) Then
                        ShowLoadingOverlay()
                        ' The Finally hides the overlay even when the load throws, so the tree is
                        ' not left covered.
                        Try
                            RemovePlaceholders(clientNode)
                            LoadClientUnits(clientNode)
                        Finally
                            HideLoadingOverlay()
                        End Try
                    End If
                End If

            Catch ex As Exception
                _timer.LogFault(ex)
                Throw

            End Try

        End Using

    End Sub

    ''' <summary>
    ''' Integer client IDs gathered by the last OK that got past loading; the list is empty until
    ''' then.
    ''' </summary>
    Public ReadOnly Property SelectedClients() As ArrayList
        Get
            Return arSelected
        End Get
    End Property

    ''' <summary>
    ''' Integer unit account IDs, each under a checked client, from the last OK that got past
    ''' loading.
    ''' </summary>
    Public ReadOnly Property SelectedUnitAccounts() As ArrayList
        Get
            Return arSelectedUnitAccounts
        End Get
    End Property

    ''' <summary>
    ''' Integer ACH payment plan IDs, each under a checked unit, from the last OK that got past
    ''' loading.
    ''' </summary>
    Public ReadOnly Property SelectedPaymentPlans() As ArrayList
        Get
            Return arSelectedPaymentPlans
        End Get
    End Property
    ''' <summary>
    ''' The user's description, trimmed of surrounding spaces.
    ''' </summary>
    Public ReadOnly Property Description As String
        Get
            Return txtDescription.Text.Trim()
        End Get
    End Property
    Public ReadOnly Property RunAutoApplication As Boolean
        Get
            Return chkAutoApp.Checked
        End Get
    End Property

    ''' <summary>
    ''' Makes sure the checked clients have their units loaded, then records the checked IDs and
    ''' closes the dialog with OK. Loading comes first because a checked client that was never
    ''' expanded still has only its placeholder.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Using _timer As New CodeTimers.MethodTimer(
                System.Reflection.MethodBase.GetCurrentMethod,
                "Shared.Client and Unit Account Picker",
                sender, e)

            Try
                ' Resetting here keeps a failure from an earlier expand from blocking this
                ' attempt.
                _loadFailed = False
                ShowLoadingOverlay()
                tvMain.BeginUpdate()
                mbLoading = True

                Try
                    ' allChecked stays True only if no node in tvMain.Nodes is unchecked. A single
                    ' unchecked node switches OK to loading only the checked clients.
                    Dim allChecked As Boolean = True
                    For Each nt As TreeListNode In tvMain.Nodes
                        If Not nt.Checked Then
                            allChecked = False
                            Exit For
                        End If
                    Next

                    ' needsFullLoad skips the bank-wide query when every client is checked and
                    ' already loaded; in that case nothing is fetched.
                    Dim needsFullLoad As Boolean = False
                    If allChecked Then
                        ' check if any client is not loaded 
                        For Each tnClient As TreeListNode In tvMain.Nodes
                            If tnClient.Tag IsNot Nothing AndAlso TypeOf tnClient.Tag Is ComboObj Then
                                Dim clientNode As ComboObj = DirectCast(tnClient.Tag, ComboObj)
                                If Not _loadedClientIDs.Contains(xNullFunctions.iNull(clientNode.ID, 0, True)) Then
                                    needsFullLoad = True
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                    ' There are three outcomes. All checked with some client unloaded gives one
                    ' bank-wide query; some unchecked gives one query per checked, unloaded
                    ' client; all checked and all loaded gives no query.
                    If allChecked AndAlso needsFullLoad Then
                        LoadAllUnitsForBank()
                    ElseIf Not allChecked Then
                        For Each tnClient As TreeListNode In tvMain.Nodes
                            If tnClient.Checked AndAlso tnClient.Tag IsNot Nothing AndAlso TypeOf tnClient.Tag Is ComboObj Then
                                Dim clientNode As ComboObj = DirectCast(tnClient.Tag, ComboObj)
                                If Not _loadedClientIDs.Contains(xNullFunctions.iNull(clientNode.ID, 0, True)) Then
                                    ' The placeholder must be gone before the collection below,
                                    ' which casts each child's Tag to ComboObj and reads its ID.
                                    RemovePlaceholders(tnClient)
                                    LoadClientUnits(tnClient)
                                End If
                            End If
                        Next
                    End If
                Finally
                    ' The Finally re-enables tree updates and hides the overlay even if a load
                    ' throws.
                    tvMain.EndUpdate()
                    mbLoading = False
                    HideLoadingOverlay()
                End Try
                ' A failed fetch has already shown its message. Leaving here skips collection and
                ' the OK result, so the dialog stays open and the user can try again.
                If _loadFailed Then Exit Sub

                ' Fresh lists replace the earlier ones, so the properties reflect only this pass.
                arSelected = New ArrayList
                arSelectedUnitAccounts = New ArrayList
                arSelectedPaymentPlans = New ArrayList
                ' Record selected clients, Unit accounts and payment plans: the tree's top nodes (the
                ' TreeList's own Nodes; DJTreeView.Nodes lists every node of the tree)
                For Each tnClient As TreeListNode In DirectCast(tvMain, DevExpress.XtraTreeList.TreeList).Nodes
                    ' A unit counts only if its client is checked, and a plan only if its unit is
                    ' checked; a checked plan under an unchecked unit is left out.
                    If tnClient.Checked Then
                        arSelected.Add(xNullFunctions.iNull(DirectCast(tnClient.Tag, ComboObj).ID, 0, True))
                        ' Client is checked, check units
                        For Each tnUnit As TreeListNode In tnClient.Nodes
                            If tnUnit.Checked Then
                                arSelectedUnitAccounts.Add(xNullFunctions.iNull(DirectCast(tnUnit.Tag, ComboObj).ID, 0, True))

                                ' Unit is checked, check payment plans
                                For Each tnChild As TreeListNode In tnUnit.Nodes
                                    If tnChild.Checked Then
                                        arSelectedPaymentPlans.Add(xNullFunctions.iNull(DirectCast(tnChild.Tag, ComboObj).ID, 0, True))
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next

                ' Setting DialogResult closes the modal form, and the caller then reads the
                ' Selected properties.
                DialogResult = DialogResult.OK

            Catch ex As Exception
                _timer.LogFault(ex)
                Throw

            End Try

        End Using

    End Sub

    ''' <summary>
    ''' Cancels without touching the Selected lists, so they keep whatever the last OK recorded.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Using _timer As New CodeTimers.MethodTimer(
                System.Reflection.MethodBase.GetCurrentMethod,
                "Shared.Client and Unit Account Picker",
                sender, e)

            Try
                DialogResult = DialogResult.Cancel

            Catch ex As Exception
                _timer.LogFault(ex)
                Throw

            End Try

        End Using

    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

        Using _timer As New CodeTimers.MethodTimer(
                System.Reflection.MethodBase.GetCurrentMethod,
                "Shared.Client and Unit Account Picker",
                sender, e)

            Try
                e.Graphics.DrawString("ACH Accounts with Manual Amount", Panel1.Font, Brushes.Blue, 0, 0)
                e.Graphics.DrawString("ACH Accounts on Hold Status", Panel1.Font, Brushes.DarkRed, 0, (0 + 18))

            Catch ex As Exception
                _timer.LogFault(ex)
                Throw

            End Try

        End Using

    End Sub

    ''' <summary>
    ''' Checks every node except those on hold. Because each parent is checked first,
    ''' RecurseChildren leaves held children unchanged and lists them, and the loop below then
    ''' unchecks them, so a held node that was already checked still ends up unchecked.
    ''' </summary>
    Private Sub btnCheckAll_Click(sender As Object, e As EventArgs) Handles btnCheckAll.Click

        Using _timer As New CodeTimers.MethodTimer(
                System.Reflection.MethodBase.GetCurrentMethod,
                "Shared.Client and Unit Account Picker",
                sender, e)

            Try
                mbLoading = True
                Dim arNodes As New ArrayList
                ' first recurse to loaded node to build list to uncheck due to hold
                For Each nt As TreeListNode In Me.tvMain.Nodes
                    If Not nt.Checked Then
                        nt.Checked = True
                    End If
                    ' Only nodes that have children are walked; a client that was never expanded
                    ' still has its placeholder, and checking that placeholder changes nothing
                    ' that OK reads.
                    If nt.Nodes.Count > 0 Then
                        RecurseChildren(nt, arNodes)
                    End If
                Next

                ' uncheck nodes on hold
                For Each nt As TreeListNode In arNodes
                    nt.Checked = False
                Next
                mbLoading = False

            Catch ex As Exception
                _timer.LogFault(ex)
                Throw

            End Try

        End Using

    End Sub

    ''' <summary>
    ''' With each parent unchecked, RecurseChildren's hold rule never applies, so every descendant
    ''' is unchecked and the throwaway list stays empty.
    ''' </summary>
    Private Sub btnUncheckAll_Click(sender As Object, e As EventArgs) Handles btnUncheckAll.Click

        Using _timer As New CodeTimers.MethodTimer(
                System.Reflection.MethodBase.GetCurrentMethod,
                "Shared.Client and Unit Account Picker",
                sender, e)

            Try
                mbLoading = True
                ' Layout is suspended and validation turned off for the whole sweep, then both are
                ' restored after the loop.
                tvMain.SuspendLayout()
                tvMain.CausesValidation = False
                For Each nt As TreeListNode In Me.tvMain.Nodes
                    If nt.Checked Then
                        nt.Checked = False
                    End If
                    If nt.Nodes.Count > 0 Then
                        RecurseChildren(nt, New ArrayList)
                    End If
                Next
                tvMain.ResumeLayout()
                tvMain.CausesValidation = True
                mbLoading = False
            Catch ex As Exception
                _timer.LogFault(ex)
                Throw

            End Try

        End Using
    End Sub

    ''' <summary>
    ''' Copies nt's check state down its subtree. When nt is checked, a child whose ComboObj.Tag
    ''' reads as 1, the value of NodePaintOptions.Hold, keeps its state and is added to
    ''' arnodestouncheck; every other child takes nt's state. The walk then continues under each
    ''' child using that child's resulting state. For example, when a client is checked, a normal
    ''' unit becomes checked and its plans follow, while a held unit keeps its old state and its
    ''' plans follow that old state instead.
    ''' </summary>
    Private Sub RecurseChildren(ByVal nt As TreeListNode, ByVal arnodestouncheck As ArrayList)

        Using _timer As New CodeTimers.MethodTimer(
                System.Reflection.MethodBase.GetCurrentMethod,
                "Shared.Client and Unit Account Picker",
                nt, arnodestouncheck)

            Try
                For Each ntchild As TreeListNode In nt.Nodes
                    Dim bCheck As Boolean = True

                    If nt.Checked AndAlso ntchild.Tag IsNot Nothing AndAlso TypeOf ntchild.Tag Is ComboObj AndAlso CInt(xNullFunctions.iNull(DirectCast(ntchild.Tag, ComboObj).Tag, 0, True)) = 1 Then
                        bCheck = False
                        arnodestouncheck.Add(ntchild)
                    End If
                    If bCheck Then
                        ntchild.Checked = nt.Checked
                    End If
                    If ntchild.Nodes.Count > 0 Then
                        RecurseChildren(ntchild, arnodestouncheck)
                    End If
                Next

            Catch ex As Exception
                _timer.LogFault(ex)
                Throw

            End Try

        End Using

    End Sub

#Region "Display Text"

    ''' <summary>
    ''' Paints the form background with the shared theme gradient.
    ''' </summary>
    Private Sub frmClientAndUnitAccountSelect_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        Using _timer As New CodeTimers.MethodTimer(
                System.Reflection.MethodBase.GetCurrentMethod,
                "Shared.Client and Unit Account Picker",
                sender, e)

            Try
                ThemeTools.Functions.PaintGradient(ClientRectangle, e)

            Catch ex As Exception
                _timer.LogFault(ex)
                Throw

            End Try

        End Using

    End Sub

    ''' <summary>
    ''' Runs after a check change. It pushes the new state down to the children, and only when
    ''' checking does it also check the ancestors.
    ''' </summary>
    Private Sub tvMain_AfterCheckNode(sender As Object, e As NodeEventArgs) Handles tvMain.AfterCheckNode

        Using _timer As New CodeTimers.MethodTimer(
                System.Reflection.MethodBase.GetCurrentMethod,
                "Shared.Client and Unit Account Picker",
                sender, e)

            Try
                If mAutoChecking Then Exit Sub

                For Each ntchild As TreeListNode In e.Node.Nodes

                    Dim bCheck As Boolean = True

                    ' When checking, a held child is skipped only if it has children of its own,
                    ' such as a held unit. A held leaf, such as a plan, is checked along with its
                    ' parent here, and RecurseChildren then leaves it checked.
                    If e.Node.Checked AndAlso ntchild.Tag IsNot Nothing AndAlso TypeOf ntchild.Tag Is ComboObj AndAlso CInt(xNullFunctions.iNull(DirectCast(ntchild.Tag, ComboObj).Tag, 0, True)) = 1 Then
                        bCheck = False

                        If ntchild.HasChildren = False Then bCheck = True
                    End If
                    If bCheck Then
                        ntchild.Checked = e.Node.Checked
                    End If

                    ' RecurseChildren re-applies the state across the whole subtree of e.Node,
                    ' reaching the grandchildren that the loop above does not touch.
                    RecurseChildren(e.Node, New ArrayList)


                Next

                ' Bubbling only when a node is checked keeps RecurseParents from tying up the UI thread on large lists.
                If (e.Node.ParentNode IsNot Nothing) And (e.Node.Checked = True) Then
                    mRecurseParents = True
                    RecurseParents(e.Node, e.Node.Checked)

                End If
                mRecurseParents = False

            Catch ex As Exception
                _timer.LogFault(ex)
                Throw

            End Try

        End Using

    End Sub

    ''' <summary>
    ''' Walks up from nd, setting each ancestor to the given state and stopping at the first
    ''' ancestor already in it. Checking a plan checks its unit and then its client; if the unit was
    ''' already checked, nothing above it changes. Errors during the walk are swallowed.
    ''' </summary>
    Private Sub RecurseParents(nd As TreeListNode, ByVal checked As Boolean)

        Using _timer As New CodeTimers.MethodTimer(
                System.Reflection.MethodBase.GetCurrentMethod,
                "Shared.Client and Unit Account Picker",
                nd, checked)

            Try
                Try
                    If nd.ParentNode IsNot Nothing AndAlso nd.ParentNode.Checked <> checked Then
                        nd.ParentNode.Checked = checked
                        RecurseParents(nd.ParentNode, checked)
                    End If
                Catch ex As Exception

                End Try

            Catch ex As Exception
                _timer.LogFault(ex)
                Throw

            End Try

        End Using

    End Sub

    ''' <summary>
    ''' The paint state stored in a unit or plan node's ComboObj.Tag. Hold has the underlying value
    ''' 1, which is what RecurseChildren and AfterCheckNode test for.
    ''' </summary>
    Private Enum NodePaintOptions
        Normal
        Hold
        Manual
    End Enum

    ''' <summary>
    ''' Colors a node's text from the NodePaintOptions in its ComboObj.Tag: blue for Manual, dark
    ''' red for Hold, and the default color for Normal. Nodes without such a tag, such as units
    ''' still holding False, keep the default color, and errors are swallowed so that painting goes
    ''' on.
    ''' </summary>
    Private Sub tvMain_NodeCellStyle(sender As Object, e As DevExpress.XtraTreeList.GetCustomNodeCellStyleEventArgs) Handles tvMain.NodeCellStyle

        Using _timer As New CodeTimers.MethodTimer(
                System.Reflection.MethodBase.GetCurrentMethod,
                "Shared.Client and Unit Account Picker",
                sender, e)

            Try
                Dim ft As NodePaintOptions
                Try
                    If e.Node.Tag IsNot Nothing AndAlso TypeOf e.Node.Tag Is ComboObj AndAlso DirectCast(e.Node.Tag, ComboObj).Tag IsNot Nothing AndAlso TypeOf DirectCast(e.Node.Tag, ComboObj).Tag Is NodePaintOptions Then

                        ft = DirectCast(DirectCast(e.Node.Tag, ComboObj).Tag, NodePaintOptions)
                        If ft = NodePaintOptions.Manual Then
                            e.Appearance.ForeColor = Color.Blue
                        ElseIf ft = NodePaintOptions.Hold Then
                            e.Appearance.ForeColor = Color.DarkRed
                        End If
                    End If
                Catch ex As Exception

                End Try

            Catch ex As Exception
                _timer.LogFault(ex)
                Throw

            End Try

        End Using

    End Sub
#End Region

End Class
