' Handles drag and drop on the tree tvMain, keeps tree nodes in step with editor events from
' uAdmin, and builds new divisions and clients from the context menu. DragOver only sets the drag
' effect, and DragDrop then acts on the drop. Tree nodes dragged onto other nodes become
' TreeNodeMoved queries. Grid rows holding units or common areas become per-row move queries and
' in-memory list updates on Globals.gCore.CurrentGroup and the target group. The editor handlers
' and the add-new menu items all act on tvMain.FocusedNode. The new division or client is saved
' first, then added to the Globals.gCore collections, then appended to the tree and focused.
Imports Caliber.Base
Imports Caliber.Core
Imports Common_Objects
Imports DevExpress.XtraBars
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports AlmeVo
Imports Newtonsoft.Json
Imports SharedObjects
Imports System.Data.OleDb
Imports System.Diagnostics.Eventing.Reader
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports System.Windows.Forms.DataFormats


Partial Public Class frmDXMainTreeView : Inherits DevExpress.XtraEditors.XtraUserControl
#Region " Variables, Properties, etc "

#End Region

#Region " Tree Events "


    ''' <summary>
    ''' Runs after tvMain_DragOver has allowed a Move. A tree node dropped on another node becomes
    ''' one TreeNodeMoved query. A list of grid rows dropped on a group node moves each row's unit
    ''' or common area to that group. Any exception is shown to the user in a message box, so a
    ''' failed drop never reaches the caller.
    ''' </summary>
    Private Sub tvMain_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles tvMain.DragDrop
        Dim Res As Int32 : Dim qry As String = "" : Dim RecAff As String = "" : _
            Dim Parent_Type As Int32 = -1 : Dim Parent_ID As Int32 = -1
        Try
            qry = "" : Dim c As Int32 = -1 : Dim p As Int32 = -1 : Dim t As Int32 = -1

            ' get data args
            Dim args As DXDragEventArgs = e.GetDXDragEventArgs(tvMain)

            Dim IDstring As String = ""

            ' A drag that started inside tvMain carries data under the TreeListNode type name. Any
            ' other drag is handled in the Else branch as possible grid rows.
            If e.Data.GetDataPresent(GetType(TreeListNode).ToString) Then
                Dim sourceNode As TreeListNode = args.Node
                Dim targetNode As TreeListNode = args.TargetNode
                If (Not sourceNode Is Nothing) And (Not targetNode Is Nothing) Then
                    If Not sourceNode Is targetNode Then    ' Moving to the same node no action
                        ' Source and target are told apart by the runtime class name of the object
                        ' in each node's Tag, compared as plain strings below.
                        Dim sourceType As String = sourceNode.Tag.GetType.Name
                        Dim targetType As String = targetNode.Tag.GetType.Name
                        Dim drop_Parentid As Int32 = 0
                        Dim Drop_ParentType As Int32 = 0
                        ' The new parent's id and type code come from the target. Dropping on
                        ' client 12 gives drop_Parentid 12 and type 1, and dropping on a group
                        ' gives its ID and type 2. A division or the home node gives type 0, with
                        ' id 0 for the home node. Any other target type leaves both at 0.
                        Select Case targetType
                            Case "CompanyHomeNode" : drop_Parentid = 0 : Drop_ParentType = 0
                            Case "Division" : drop_Parentid = CType(targetNode.Tag, Division).DivisionID : Drop_ParentType = 0
                            Case "Client" : drop_Parentid = CType(targetNode.Tag, Client).ClientID : Drop_ParentType = 1
                            Case "Group" : drop_Parentid = CType(targetNode.Tag, Group).ID : Drop_ParentType = 2
                        End Select
                        Select Case sourceType
                            ' Dragging the home node produces no query.
                            Case "CompanyHomeNode"
                            Case "Division"
                                c = CType(sourceNode.Tag, Division).DivisionID
                                ' Argument order is the kind letter 'D', the moved division's id,
                                ' the new parent id, the parent type code, a literal 0 in the slot
                                ' a group uses for its client id, and the current user's RefID.
                                qry = "EXEC TreeNodeMoved 'D', " & _
                                xNullFunctions.iNull(c, 1) & ", " & _
                                xNullFunctions.iNull(drop_Parentid, 1) & "," & _
                                xNullFunctions.iNull(Drop_ParentType, 1) & " , 0, " & _
                                xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)

                                ' The result of this call is not checked, so no message is shown
                                ' here if the move does not happen.
                                DT.ExecuteSQL(qry, RecAff)
                            Case "Client"
                                c = CType(sourceNode.Tag, Client).ClientID
                                qry = "EXEC TreeNodeMoved 'C', " & _
                                xNullFunctions.iNull(c, 1) & ", " & _
                                xNullFunctions.iNull(drop_Parentid, 1) & ", " & _
                                xNullFunctions.iNull(Drop_ParentType, 1) & " , 0, " & _
                                xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)

                                DT.ExecuteSQL(qry, RecAff)
                            Case "Group" 'Moving sub-group to new parent 
                                ' A group also needs the id of the client that owns it, found by
                                ' walking up from the source node with GetClientNode. That id
                                ' fills the fifth argument where divisions and clients pass 0.
                                Dim cID As Int32 = CType(GetClientNode(sourceNode).Tag, Client).ClientID
                                c = CType(sourceNode.Tag, Group).ID
                                qry = "EXEC TreeNodeMoved 'G', " & _
                                xNullFunctions.iNull(c, 1) & ", " & _
                                xNullFunctions.iNull(drop_Parentid, 1) & ", " & _
                                xNullFunctions.iNull(Drop_ParentType, 1) & ", " & _
                                xNullFunctions.iNull(cID, 1) & ", " & _
                                xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)

                                DT.ExecuteSQL(qry, RecAff)
                        End Select

                    Else
                        ' Same node
                        Exit Sub
                    End If
                End If
            Else
                ' Rows dragged from a grid arrive under a format named after the List(Of
                ' DataGridViewRow) type. Its full type name contains both searched strings, and
                ' the first format containing both is used.
                Dim strData As String = ""
                For Each strFormat As String In e.Data.GetFormats()
                    If strFormat.Contains("System.Collections.Generic.List") And strFormat.Contains("System.Windows.Forms.DataGridViewRow") Then
                        strData = strFormat
                        Exit For
                    End If
                Next

                If strData <> "" Then

                    ' GetData returns Object, and the assignment converts it implicitly to the row
                    ' list.
                    Dim listOfData As List(Of DataGridViewRow) = e.Data.GetData(strData)

                    ' An empty list or a drop outside any node ends the drop with no change.
                    If listOfData.Count > 0 Then
                        Dim targetNode As TreeListNode = args.TargetNode

                        If targetNode IsNot Nothing Then
                            ' Get the target group - for now, we assume only one target group

                            For Each dgvr As DataGridViewRow In listOfData

                                ' DragOver only allows rows to be dropped as a child of a node
                                ' tagged Group, so the target's Tag is cast straight to Group once
                                ' for each row.
                                Dim newGroupId = DirectCast(targetNode.Tag, Common_Objects.Group).ID

                                ' Rows whose Tag is neither a Unit nor a CommonArea are skipped
                                ' without a query.
                                If TypeOf dgvr.Tag Is Common_Objects.Unit Then
                                    Dim u As Common_Objects.Unit = dgvr.Tag

                                    qry = "EXEC MoveUnitToGroup " & xNullFunctions.iNull(u.UnitID, 1) & ", " & xNullFunctions.iNull(newGroupId, 1) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)
                                    ' If this query call returns False, the user is told and the
                                    ' loop moves to the next row. That unit then stays in its
                                    ' current group's lists with its old GroupID.
                                    If Not DT.ExecuteSQL(qry, RecAff) Then
                                        MsgBox("Unable to move the unit to the new group.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                        Continue For
                                    End If

                                    ' Contains is checked before each Remove, so a unit missing
                                    ' from either list of the current group is still added to the
                                    ' target group.
                                    If Globals.gCore.CurrentGroup.Units.Contains(u) Then
                                        Globals.gCore.CurrentGroup.Units.Remove(u)
                                    End If

                                    If Globals.gCore.CurrentGroup.AllUnits.Contains(u) Then
                                        Globals.gCore.CurrentGroup.AllUnits.Remove(u)
                                    End If

                                    ' The unit is added to both the target group's Units and
                                    ' AllUnits lists, mirroring the removals above.
                                    DirectCast(targetNode.Tag, Common_Objects.Group).Units.Add(u)
                                    DirectCast(targetNode.Tag, Common_Objects.Group).AllUnits.Add(u)

                                    ' The in-memory lists and GroupID are updated after the
                                    ' stored procedure succeeds for each row.
                                    u.GroupID = newGroupId
                                ElseIf TypeOf dgvr.Tag Is Common_Objects.CommonArea Then
                                    ' Common areas are moved in memory and given the new GroupID
                                    ' before their query is built. The query's result is not
                                    ' checked, so the in-memory move stands whatever the call
                                    ' returns.
                                    Dim ca As Common_Objects.CommonArea = dgvr.Tag

                                    If Globals.gCore.CurrentGroup.CommonAreas.Contains(ca) Then
                                        Globals.gCore.CurrentGroup.CommonAreas.Remove(ca)
                                    End If

                                    DirectCast(targetNode.Tag, Common_Objects.Group).CommonAreas.Add(ca)

                                    ca.GroupID = newGroupId
                                    qry = "EXEC MoveCommonAreaToGroup " & xNullFunctions.iNull(ca.CommonAreaID, 1) & ", " & xNullFunctions.iNull(newGroupId, 1) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)

                                    DT.ExecuteSQL(qry, RecAff)
                                End If
                            Next

                            ' Called once after every row is processed, not once per row.
                            uAdmin.uGroup.LoadForm()
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Report the error to the user
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Finally
        End Try

    End Sub


    ''' <summary>
    ''' Decides the drag effect only and changes no data. A tree node may be dropped only where the
    ''' rules below allow it. Grid rows may be dropped only as a child of a group that belongs to
    ''' the same client as the first row. Every other case gets DragDropEffects.None.
    ''' </summary>
    Private Sub tvMain_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles tvMain.DragOver
        ' get data args
        Dim args As DXDragEventArgs = e.GetDXDragEventArgs(tvMain)

        ' Step 2: If we drag a Company (Division) Division info to the Company Home we want it to be dropped as
        'the first Company Division, so  we allow the drop only if the args.DragInsertPosition is 
        ' 'AsChild' but we also allow for placing the Division Info after another Divsion in the tree

        ' NOTE if the Nodes TargetNode is Nothing - we figure it out so the drop target is accurate 
        '       this tends only to happen when you are above the top node.

        Dim targetNode As TreeListNode = args.TargetNode

        If targetNode Is Nothing Then
            ' Calc the target node from the Cursor location. 
            targetNode = tvMain.CalcHitInfo(tvMain.PointToClient(New Point(e.X, e.Y))).Node
        End If

        ' Untagged nodes give an empty type name below, which matches no rule, so dragging onto or
        ' from them is never allowed.
        If e.Data.GetDataPresent(GetType(TreeListNode).ToString) Then
            Dim sourceNode As TreeListNode = args.Node
            If (Not sourceNode Is Nothing) And (Not targetNode Is Nothing) Then
                Dim sourceType As String = If(sourceNode.Tag Is Nothing, "", sourceNode.Tag.GetType.Name)
                Dim targetType As String = If(targetNode.Tag Is Nothing, "", targetNode.Tag.GetType.Name)
                Dim allow As Boolean = False
                ' A division may go as a child of the home object or onto any division. A client
                ' may also be dropped on another client. For example, a client dropped on the home
                ' object in the Before position is refused, while AsChild is allowed.
                If sourceType = "Division" And (
                    (targetType = "CompanyHomeObject" And args.DragInsertPosition = DevExpress.XtraTreeList.DragInsertPosition.AsChild) Or
                    (targetType = "Division")
                    ) Then
                    allow = True
                ElseIf sourceType = "Client" And (
                    (targetType = "CompanyHomeObject" And args.DragInsertPosition = DevExpress.XtraTreeList.DragInsertPosition.AsChild) Or
                    (targetType = "Division") Or
                    (targetType = "Client")
                    ) Then
                    allow = True
                ElseIf sourceType = "Group" And (
                    (targetType = "Client" And args.DragInsertPosition = DevExpress.XtraTreeList.DragInsertPosition.AsChild) Or
                    (targetType = "Group")
                    ) And ClientNodesMatch(sourceNode, targetNode) Then
                    ' A group may go as a child of a client or onto another group, and only when
                    ' ClientNodesMatch returns True for the source and target nodes.
                    allow = True
                End If
                ' Dropping a node on itself is refused even when a rule above matched.
                If sourceNode Is targetNode Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If
                If allow Then
                    e.Effect = DragDropEffects.Move
                Else
                    e.Effect = DragDropEffects.None
                End If
            End If
        Else
            ' Rows are only considered when the target is a group node and the drop would make
            ' them its children. In any other position, control falls to the None at the end.
            If Not targetNode Is Nothing AndAlso (TypeOf targetNode.Tag Is Common_Objects.Group And args.DragInsertPosition = DevExpress.XtraTreeList.DragInsertPosition.AsChild) Then
                ' Begin code to check for drag of units or common areas between groups

                Dim strData As String = ""
                For Each strFormat As String In e.Data.GetFormats()
                    If strFormat.Contains("System.Collections.Generic.List") And strFormat.Contains("System.Windows.Forms.DataGridViewRow") Then
                        strData = strFormat
                        Exit For
                    End If
                Next

                If strData <> "" Then
                    Dim listOfData As List(Of DataGridViewRow) = e.Data.GetData(strData)

                    If listOfData.Count > 0 Then
                        ' groupNode ends up holding the client node above the target group, and
                        ' newClientId is that client's id.
                        Dim groupNode As TreeListNode, currentClientId = 0, newClientId = 0

                        If Not targetNode Is Nothing Then
                            groupNode = GetClientNode(targetNode)

                            If Not groupNode Is Nothing Then
                                newClientId = DirectCast(groupNode.Tag, Client).ClientID

                                ' Only the first row is checked, so a mixed list is judged by its
                                ' first item. For example, units of client 7 dropped on a group
                                ' under client 7 get Move, and under client 9 they get None. A
                                ' first row that is neither a Unit nor a CommonArea leaves
                                ' currentClientId at 0.
                                Dim dgvr As DataGridViewRow = listOfData(0)
                                If TypeOf dgvr.Tag Is Common_Objects.Unit Then
                                    currentClientId = DirectCast(dgvr.Tag, Common_Objects.Unit).ClientID
                                ElseIf TypeOf dgvr.Tag Is Common_Objects.CommonArea Then
                                    currentClientId = DirectCast(dgvr.Tag, Common_Objects.CommonArea).ClientID
                                End If

                                ' Returning here keeps the Move effect. Every failed check falls
                                ' through to the None below.
                                If currentClientId = newClientId Then
                                    e.Effect = DragDropEffects.Move
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Reached for any row drag that did not exit with Move above, including non-row data.
            e.Effect = DragDropEffects.None
        End If
    End Sub

#End Region

#Region " uDiv (Division) Events "

    ''' <summary>
    ''' Renames the focused node only when its Tag is the same Division instance as the one saved. A
    ''' different node in focus is left alone.
    ''' </summary>
    Private Sub uDiv_SavedDivisionNameChange(div As Division) Handles uAdmin.DivisionNameChanged

        Dim n As TreeListNode = tvMain.FocusedNode

        If n.Tag Is div Then
            n.SetValue(colTextIndex, div.Name)
            n.Tag = div
        End If


    End Sub

    ''' <summary>
    ''' Overwrites the focused node's text and Tag with the saved division without checking what the
    ''' node held before. Focus is expected to be on the node the division was created from.
    ''' </summary>
    Private Sub uDiv_SavedNewDivision(div As Division) Handles uAdmin.DivisionSaved

        Dim NodeIndex As Int32 = tvMain.GetNodeIndex(tvMain.FocusedNode)
        Dim Parent As TreeListNode = tvMain.FocusedNode

        Parent.SetValue(colTextIndex, div.Name)
        Parent.Tag = div
        tvMain.FocusedNode = Parent

    End Sub

#End Region

#Region " uClient (Client) Events "

    ''' <summary>
    ''' Like the division handler, takes the focused node to be the client's node and replaces its
    ''' text and Tag without a type or identity check.
    ''' </summary>
    Private Sub uClient_SavedNewClient(ByVal newCust As Client) Handles uAdmin.ClientSaved

        Dim Parent As TreeListNode = tvMain.FocusedNode
        Parent.SetValue(colTextIndex, newCust.Name)
        Parent.Tag = newCust
        tvMain.FocusedNode = Parent

    End Sub

    ''' <summary>
    ''' Unlike the division rename handler, this does not compare the focused node's Tag with the
    ''' client before renaming.
    ''' </summary>
    Private Sub uClient_SavedClientNameChange(ByVal cust As Client) Handles uAdmin.ClientNameChanged

        Dim n As TreeListNode = tvMain.FocusedNode
        n.SetValue(colTextIndex, cust.Name)
        n.Tag = cust
        tvMain.FocusedNode = n


    End Sub

    ''' <summary>
    ''' Refreshes the focused node's state image from the client. The three flags passed are whether
    ''' the main module is PropertyManagement, whether it is a training client, and whether the main
    ''' module is CorporateAccounting.
    ''' </summary>
    Private Sub uClient_SavedClientTypeChange(ByVal cust As Client) Handles uAdmin.ClientTypeChanged
        Dim n As TreeListNode = tvMain.FocusedNode
        SetStateImageIndex(n, cust, (cust.MainModule = AlmeVo.Enums.CaliberMainModules.PropertyManagement), cust.IsTrainingClient, (cust.MainModule = AlmeVo.Enums.CaliberMainModules.CorporateAccounting))
        tvMain.FocusedNode = n
    End Sub

#End Region

#Region "uGroup (Group) events"

    ''' <summary>
    ''' Updates text only when the focused node already holds this same Group instance.
    ''' </summary>
    Private Sub uGroup_NewGroupSaved(grp As Group) Handles uAdmin.GroupSaved

        Dim n As TreeListNode = tvMain.FocusedNode
        If n.Tag Is grp Then
            n.SetValue(colTextIndex, grp.Name)
            n.Tag = grp
        End If

    End Sub

#End Region

#Region "Context Menu Events"

    ''' <summary>
    ''' Shows the division editor in place of the group editor, then asks for the new division's
    ''' name and type in a dialog. If a division node is focused, the new division is saved as its
    ''' child. Otherwise it is saved with no parent set.
    ''' </summary>
    Private Sub cmuAddNewDivision_Click(sender As Object, e As EventArgs) Handles cmuAddNewDivision.ItemClick

        BarManager1.CloseMenus()

        ' The division editor is created on first use and kept on uAdmin for later calls.
        If uAdmin.uDiv Is Nothing Then
            uAdmin.uDiv = New Caliber.ucDivision
        End If

        With uAdmin.uDiv
            ' The group editor, if present, is undocked and hidden so the division editor is the
            ' one shown.
            If Not uAdmin.uGroup Is Nothing Then
                uAdmin.uGroup.Dock = System.Windows.Forms.DockStyle.None
                uAdmin.uGroup.Hide()
            End If

            .Show()
            .ClearForm()
            .Enabled = True
        End With

        ' Finally, we know we have a good call to action
        ' validate the Focused Node 

        Dim n As TreeListNode = tvMain.FocusedNode

        ' A focused node that is not a division cannot be the parent, so n is cleared. A Nothing n
        ' means no ParentID is set and no parent node is passed to AppendNode.
        If Not n Is Nothing AndAlso Not TypeOf n.Tag Is Division Then
            n = Nothing
        End If

        Dim frm As New frmChangeDivisionInfo

        ' The dialog is loaded with two empty strings for a brand-new division.
        frm.LoadForm("", "")

        ' Now we get busy....

        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim divName As String = frm.DivisionName
            Dim divTypeID As Integer = CInt(DirectCast(frm.DivisionType, ListItem).Value)
            Dim divTypeText As String = DirectCast(frm.DivisionType, ListItem).Text

            ' An empty name, or a Cancel, ends the method without saving anything.
            If divName <> "" Then
                Dim newDiv As New Division
                Dim Res As String = ""

                newDiv.Name = divName
                newDiv.DivisionTypeText = divTypeText
                newDiv.DivisionType = divTypeID

                ' Set the Parent, if applicable ...
                If Not n Is Nothing Then
                    newDiv.ParentID = (DirectCast(n.Tag, Division)).DivisionID
                End If

                ' Save must succeed before the division is added to Globals.gCore.Divisions or the
                ' tree. On failure the returned message is shown and nothing else changes.
                If Not newDiv.Save(Res) Then
                    MsgBox(Res, MsgBoxStyle.Exclamation, "Error")
                    Exit Sub
                End If

                ' Added to the shared collection first. Then the node is appended under n, or with
                ' Nothing as the parent when no division was focused, using the DivisionID read
                ' after Save.
                Globals.gCore.Divisions.Add(newDiv)

                ' And finally, Add the node to the tree ...
                Dim NewNode As TreeListNode = AppendNode(newDiv.Name, n, newDiv, IconIndex.Division, newDiv.DivisionID)
                tvMain.FocusedNode = NewNode

            End If
        End If

    End Sub

    ''' <summary>
    ''' Creates a client in three steps: the client info dialog, the accounting basis dialog, then
    ''' save and insert into the tree. The parent comes from the focused node: a division, a client,
    ''' or an untagged node whose own parent is a division. Both dialogs are in Using blocks, so any
    ''' Exit Sub or normal end disposes them.
    ''' </summary>
    Private Sub cmuAddNewClient_Click(sender As Object, e As EventArgs) Handles cmuAddNewClient.ItemClick
        BarManager1.CloseMenus()

        Dim ParentNode As TreeListNode = Nothing
        Dim ParentID As Integer = 0
        Dim ParentType As AlmeVo.Enums.ObjectTypes = 0

        Using clientInfoFRM As New frmChangeClientInfo(AlmeVo.Enums.CaliberMainModules.HomeOwners)

        Dim Res As String = ""

        clientInfoFRM.LoadForm()
        clientInfoFRM.Text = "New Client Info"

        Dim CustName As String = ""
        Dim CustTypeID As Integer = 0
        Dim CustTypeText As String = ""
        Dim CustCode As String = ""
        Dim CustEIN As String = ""
        Dim CustStateTaxID As String = ""
        Dim ManagerID As Integer = 0
        Dim ManagerName As String = ""
        ' Placeholder assignments for a client with id 0. They are replaced by whatever the dialog
        ' returns, which may be Nothing.
        Dim assignments As New EmployeeAssignmentsToObject(AlmeVo.Enums.ObjectTypes.Client, 0)
        Dim caliberModule As AlmeVo.Enums.CaliberMainModules = AlmeVo.Enums.CaliberMainModules.HomeOwners
        Dim forceCostCenters As Boolean = False

        If clientInfoFRM.ShowDialog = Windows.Forms.DialogResult.OK Then
            CustName = clientInfoFRM.ClientName
            If clientInfoFRM.ClientType IsNot Nothing Then
                CustTypeID = CInt(clientInfoFRM.ClientType.Value)
                CustTypeText = clientInfoFRM.ClientType.Text
            End If
            CustCode = clientInfoFRM.ClientCode
            CustEIN = clientInfoFRM.ClientEIN
            CustStateTaxID = clientInfoFRM.ClientStateTaxID
            assignments = clientInfoFRM.EmployeeAssignments
            caliberModule = clientInfoFRM.CaliberMainModule
            forceCostCenters = clientInfoFRM.ForceCostCenters

            ' With no assignments, ManagerID stays 0 and ManagerName stays empty.
            If assignments IsNot Nothing Then
                ManagerID = assignments.Manager.EmployeeID
                ManagerName = assignments.Manager.EmployeeName
            End If

            ' With no focus, or a focused Tag of any other type, ParentNode stays Nothing,
            ' ParentID stays 0 and ParentType stays 0.
            If tvMain.FocusedNode IsNot Nothing Then
                If TypeOf tvMain.FocusedNode.Tag Is Common_Objects.Division Then
                    ParentNode = tvMain.FocusedNode
                    ParentID = DirectCast(tvMain.FocusedNode.Tag, Common_Objects.Division).DivisionID
                    ParentType = AlmeVo.Enums.ObjectTypes.Division

                ElseIf TypeOf tvMain.FocusedNode.Tag Is Common_Objects.Client Then
                    ParentNode = tvMain.FocusedNode
                    ParentID = DirectCast(tvMain.FocusedNode.Tag, Common_Objects.Client).ClientID
                    ParentType = AlmeVo.Enums.ObjectTypes.Client

                ElseIf tvMain.FocusedNode.Tag Is Nothing Then
                    ' The following case of New Division is called when the focused node is a non-leaf,
                    ' i.e., the corporate group expando node (or some other group).
                    ParentNode = tvMain.FocusedNode

                    ' An untagged node counts as a division parent only when its own parent node
                    ' holds a Division. In that case the division node becomes ParentNode.
                    ' Otherwise ParentNode is the untagged node itself with ParentID 0.
                    If ParentNode.ParentNode IsNot Nothing AndAlso TypeOf ParentNode.ParentNode.Tag Is Common_Objects.Division Then
                        ParentNode = ParentNode.ParentNode
                        ParentID = DirectCast(ParentNode.Tag, Common_Objects.Division).DivisionID
                        ParentType = AlmeVo.Enums.ObjectTypes.Division

                    End If
                End If
            End If

            ' An empty client name skips the save entirely.
            If CustName <> "" Then

                Using frmClientBasis As New frmAccountingBasis

                ' Cancelling the accounting basis dialog exits here. Both Using blocks dispose
                ' their forms, and nothing has been saved.
                If frmClientBasis.ShowDialog <> DialogResult.OK Then Exit Sub

                Dim NewCust As New Client(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)

                ' DivisionID first comes from GetParentDivisionID on the focused node. It is
                ' overwritten just below when a division parent was found. For example, an
                ' untagged node under division 4 gives ParentID 4, so DivisionID becomes 4.
                NewCust.DivisionID = GetParentDivisionID(tvMain.FocusedNode)
                NewCust.ARBasis = frmClientBasis.ARBasis
                NewCust.APBasis = frmClientBasis.APBasis

                If ParentType = AlmeVo.Enums.ObjectTypes.Division And ParentID > 0 Then
                    NewCust.DivisionID = ParentID
                End If

                NewCust.Name = CustName
                NewCust.ClientTypeID = CustTypeID
                NewCust.ClientTypeText = CustTypeText
                NewCust.Code = CustCode
                NewCust.EIN = CustEIN
                NewCust.StateTaxID = CustStateTaxID
                NewCust.ManagerID = ManagerID
                NewCust.ManagerName = ManagerName
                NewCust.EmployeeAssignments = assignments
                NewCust.MaxUnits = clientInfoFRM.MaxUnits
                ' For a focused client, ParentID holds that client's ClientID and ParentType is
                ' Client, while DivisionID keeps the value from GetParentDivisionID.
                NewCust.ParentID = ParentID
                NewCust.ParentType = ParentType
                NewCust.MainModule = caliberModule
                NewCust.ForceCostCenters = forceCostCenters

                ' FR 84250
                If NewCust.MainModule = AlmeVo.Enums.CaliberMainModules.PropertyManagement Then
                    ' Set only for clients whose main module is PropertyManagement.
                    NewCust.AccountNumbersRun = True
                End If

                ' On a failed save the message is shown and the method exits. The cost center
                ' reload, assignment save, collection add and tree insert are all skipped.
                If Not NewCust.Save(Res) Then
                    MsgBox(Res, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If


                ' Refresh cost center information at client level.
                MgmtCo.LoadCCSettings(Res) ' refresh SecurityRoleCostCenter

                ' Assignments are saved after the client because they are keyed by the new
                ' ClientID. A failure here only shows a message, and the client is still added to
                ' the collections and tree.
                If NewCust.EmployeeAssignments IsNot Nothing Then
                    If Not NewCust.EmployeeAssignments.Save(NewCust.ClientID, Res) Then
                        MsgBox(Res, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    End If
                End If

                ' The new client is added to the shared list and then passed to
                ' SetCurrentDataHierarchyObjects.
                Globals.gCore.Clients.Add(NewCust)
                Globals.gCore.SetCurrentDataHierarchyObjects(NewCust)

                ' Make up the description needed for the treeview node label
                Dim NodeText As String = CustName
                Dim iconIdx As IconIndex

                ' Icon choice: an active HomeOwners client gets Client, PropertyManagement gets
                ' RentalClient, and CorporateAccounting gets CompanyMgmt. Any inactive client gets
                ' InactiveClient. An active client with another module keeps the enum's default
                ' value.
                If NewCust.IsActive Then
                    If NewCust.MainModule = AlmeVo.Enums.CaliberMainModules.HomeOwners Then
                        iconIdx = IconIndex.Client
                    ElseIf NewCust.MainModule = AlmeVo.Enums.CaliberMainModules.PropertyManagement Then
                        iconIdx = IconIndex.RentalClient
                    ElseIf NewCust.MainModule = AlmeVo.Enums.CaliberMainModules.CorporateAccounting Then
                        iconIdx = IconIndex.CompanyMgmt

                    End If
                Else
                    iconIdx = IconIndex.InactiveClient

                End If

                ' And finally, Add the node to the tree ...
                Dim NewNode As TreeListNode = AppendNode(NodeText, ParentNode, NewCust, iconIdx, NewCust.ClientID)

                ' Focus moves to the new node before GetDisplayedClientCount is called.
                tvMain.FocusedNode = NewNode
                GetDisplayedClientCount()
                End Using
            Else
                ' If user clicks the cancel button then exit without adding a client
            End If
        Else
            ' If user clicks the cancel button then exit without adding a client
        End If
        End Using
    End Sub

    ''' <summary>
    ''' Same flow as adding a normal client, but only when no corporate accounting client exists
    ''' yet. It opens the client dialog in CorporateAccounting mode and uses the accounting basis
    ''' window constructed with True.
    ''' </summary>
    Private Sub cmuAddNewCorporateClient_Click(sender As Object, e As EventArgs) Handles cmuAddNewCorporateClient.ItemClick
        BarManager1.CloseMenus()

        Dim ParentNode As TreeListNode = Nothing
        Dim ParentID As Integer = 0
        Dim ParentType As AlmeVo.Enums.ObjectTypes = 0

        ' Only one corporate accounting client is allowed. If GetCorporateAccountingClient returns
        ' one, its name is shown and nothing is created.
        Dim existingClient As Common_Objects.Client = Globals.gCore.GetCorporateAccountingClient
        If existingClient IsNot Nothing Then
            MsgBox("A Corporate Accounting Client already exists with name '" & existingClient.Name & "'.", MsgBoxStyle.Information, "Accept")
            Exit Sub
        End If

        ' These forms are created with New and not inside Using blocks, unlike the normal client
        ' path.
        Dim clientInfoFRM As New frmChangeClientInfo(AlmeVo.Enums.CaliberMainModules.CorporateAccounting)

        Dim Res As String = ""

        clientInfoFRM.LoadForm()
        clientInfoFRM.Text = "New Corporate Client Info"

        Dim CustName As String = ""
        Dim CustTypeID As Integer = 0
        Dim CustTypeText As String = ""
        Dim CustCode As String = ""
        Dim CustEIN As String = ""
        Dim CustStateTaxID As String = ""
        Dim ManagerID As Integer = 0
        Dim ManagerName As String = ""
        ' Defaults to CorporateAccounting. The module actually saved is whatever
        ' clientInfoFRM.CaliberMainModule returns.
        Dim assignments As New EmployeeAssignmentsToObject(AlmeVo.Enums.ObjectTypes.Client, 0)
        Dim caliberModule As AlmeVo.Enums.CaliberMainModules = AlmeVo.Enums.CaliberMainModules.CorporateAccounting
        Dim forceCostCenters As Boolean = False

        If clientInfoFRM.ShowDialog = Windows.Forms.DialogResult.OK Then
            CustName = clientInfoFRM.ClientName
            If clientInfoFRM.ClientType IsNot Nothing Then
                CustTypeID = CInt(clientInfoFRM.ClientType.Value)
                CustTypeText = clientInfoFRM.ClientType.Text
            End If
            CustCode = clientInfoFRM.ClientCode
            CustEIN = clientInfoFRM.ClientEIN
            CustStateTaxID = clientInfoFRM.ClientStateTaxID
            assignments = clientInfoFRM.EmployeeAssignments
            caliberModule = clientInfoFRM.CaliberMainModule
            forceCostCenters = clientInfoFRM.ForceCostCenters

            If assignments IsNot Nothing Then
                ManagerID = assignments.Manager.EmployeeID
                ManagerName = assignments.Manager.EmployeeName
            End If

            ' Parent resolution is the same as in cmuAddNewClient_Click: a division, a client, or
            ' an untagged node under a division.
            If tvMain.FocusedNode IsNot Nothing Then
                If TypeOf tvMain.FocusedNode.Tag Is Common_Objects.Division Then
                    ParentNode = tvMain.FocusedNode
                    ParentID = DirectCast(tvMain.FocusedNode.Tag, Common_Objects.Division).DivisionID
                    ParentType = AlmeVo.Enums.ObjectTypes.Division

                ElseIf TypeOf tvMain.FocusedNode.Tag Is Common_Objects.Client Then
                    ParentNode = tvMain.FocusedNode
                    ParentID = DirectCast(tvMain.FocusedNode.Tag, Common_Objects.Client).ClientID
                    ParentType = AlmeVo.Enums.ObjectTypes.Client

                ElseIf tvMain.FocusedNode.Tag Is Nothing Then
                    ' The following case of New Division is called when the focused node is a non-leaf,
                    ' i.e., the corporate group expando node (or some other group).
                    ParentNode = tvMain.FocusedNode

                    If ParentNode.ParentNode IsNot Nothing AndAlso TypeOf ParentNode.ParentNode.Tag Is Common_Objects.Division Then
                        ParentNode = ParentNode.ParentNode
                        ParentID = DirectCast(ParentNode.Tag, Common_Objects.Division).DivisionID
                        ParentType = AlmeVo.Enums.ObjectTypes.Division

                    End If
                End If
            End If

            If CustName <> "" Then

                ' Non-rental orgs use a different accounting basis window
                Dim frmClientBasis As New frmAccountingBasis(True)

                ' Cancelling the basis dialog simply skips the save, and the method ends with
                ' nothing created.
                If frmClientBasis.ShowDialog = DialogResult.OK Then

                    Dim NewCust As New Client(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)

                    ' DivisionID is taken from GetParentDivisionID, then overridden when the
                    ' parent resolved above is a division with an id above 0.
                    NewCust.DivisionID = GetParentDivisionID(tvMain.FocusedNode)
                    NewCust.ARBasis = frmClientBasis.ARBasis
                    NewCust.APBasis = frmClientBasis.APBasis

                    If ParentType = AlmeVo.Enums.ObjectTypes.Division And ParentID > 0 Then
                        NewCust.DivisionID = ParentID
                    End If

                    NewCust.Name = CustName
                    NewCust.ClientTypeID = CustTypeID
                    NewCust.ClientTypeText = CustTypeText
                    NewCust.Code = CustCode
                    NewCust.EIN = CustEIN
                    NewCust.StateTaxID = CustStateTaxID
                    NewCust.ManagerID = ManagerID
                    NewCust.ManagerName = ManagerName
                    NewCust.EmployeeAssignments = assignments
                    NewCust.MaxUnits = clientInfoFRM.MaxUnits
                    NewCust.ParentID = ParentID
                    NewCust.ParentType = ParentType
                    NewCust.MainModule = caliberModule
                    NewCust.ForceCostCenters = forceCostCenters

                    ' FR 84250
                    If NewCust.MainModule = AlmeVo.Enums.CaliberMainModules.PropertyManagement Then
                        NewCust.AccountNumbersRun = True
                    End If

                    ' A failed save shows the message and exits before anything is added to the
                    ' collections or the tree.
                    If Not NewCust.Save(Res) Then
                        MsgBox(Res, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If


                    ' Refresh cost center information at client level.
                    MgmtCo.LoadCCSettings(Res) ' refresh SecurityRoleCostCenter

                    ' The Boolean result of the assignment save is not checked here, so no message
                    ' is shown if it returns False.
                    If NewCust.EmployeeAssignments IsNot Nothing Then
                        NewCust.EmployeeAssignments.Save(NewCust.ClientID, Res)
                    End If

                    ' The client goes into Globals.gCore.Clients, so a later call to
                    ' GetCorporateAccountingClient can see it.
                    Globals.gCore.Clients.Add(NewCust)
                    Globals.gCore.SetCurrentDataHierarchyObjects(NewCust)

                    ' Make up the description needed for the treeview node label
                    Dim NodeText As String = CustName
                    Dim iconIdx As IconIndex

                    ' Uses the same icon rules as the normal client path. A CorporateAccounting
                    ' client that is active gets CompanyMgmt.
                    If NewCust.IsActive Then
                        If NewCust.MainModule = AlmeVo.Enums.CaliberMainModules.HomeOwners Then
                            iconIdx = IconIndex.Client
                        ElseIf NewCust.MainModule = AlmeVo.Enums.CaliberMainModules.PropertyManagement Then
                            iconIdx = IconIndex.RentalClient
                        ElseIf NewCust.MainModule = AlmeVo.Enums.CaliberMainModules.CorporateAccounting Then
                            iconIdx = IconIndex.CompanyMgmt

                        End If
                    Else
                        iconIdx = IconIndex.InactiveClient

                    End If

                    ' And finally, Add the node to the tree ...
                    Dim NewNode As TreeListNode = AppendNode(NodeText, ParentNode, NewCust, iconIdx, NewCust.ClientID)

                    ' Focus moves to the new node before GetDisplayedClientCount is called, in the
                    ' same order as the normal client path.
                    tvMain.FocusedNode = NewNode
                    GetDisplayedClientCount()
                End If
            End If
        End If
    End Sub

#End Region

End Class
