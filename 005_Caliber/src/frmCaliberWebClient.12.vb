' Drives the directory-listing sort pickers, the directory report buttons and drag-and-drop on the
' documents tree for the client form. Each sort level is a combo whose first entry is "[nothing]".
' Choosing it hides and clears the levels below, and choosing a column shows the next level and
' rebuilds its list through LoadOrderOptions, which drops columns already used higher up. The
' reset and view buttons run stored procedures through DT and show results in a DataTableReport.
' On the tree, DragOver sets the allowed effect from the CategoryType, CategoryID and IsGlobal
' values in each node's DataRow tag, and DragDrop then applies the move or copy and clears
' bIsAlreadyDragging.
Imports System.Data.OleDb
Imports Caliber.Base.Functions
Imports iTextSharp.text.pdf.codec
Imports AlmeVo.xNullFunctions
Imports Caliber.Business
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports ControlsLib
Imports Common_Objects
Imports CaliberData
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports SharedObjects

Partial Public Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

#End Region
#Region "Client Directory"

    Private Sub cboCCOrderBy1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCCOrderBy1.SelectedIndexChanged
        ' Index 0 is always the "[nothing]" entry that LoadOrderOptions inserts first, so it means
        ' no primary column and therefore no lower sort levels either.
        If cboCCOrderBy1.SelectedIndex = 0 Then
            'No Secondary Sort needed
            Me.lblCCOrderBy2.Visible = False
            Me.cboCCOrderBy2.Visible = False
            Me.chkDLCCDesc2.Visible = False
            ' Unchecking the hidden descending boxes keeps a level the user cannot see from still
            ' holding a descending flag.
            Me.chkDLCCDesc2.Checked = False
            ' Index 0 is only selected when the list has entries; an empty combo is left with no
            ' selection (-1) instead.
            If cboCCOrderBy2.Items.Count > 0 Then cboCCOrderBy2.SelectedIndex = 0 Else cboCCOrderBy2.SelectedIndex = -1
            Me.lblCCOrderBy3.Visible = False
            Me.cboCCOrderBy3.Visible = False
            Me.chkDLCCDesc3.Visible = False
            Me.chkDLCCDesc3.Checked = False
            If cboCCOrderBy3.Items.Count > 0 Then cboCCOrderBy3.SelectedIndex = 0 Else cboCCOrderBy3.SelectedIndex = -1
        Else
            'Secondary Sort is needed
            Me.lblCCOrderBy2.Visible = True
            Me.cboCCOrderBy2.Visible = True
            Me.chkDLCCDesc2.Visible = True
            ' Called without a column, LoadOrderOptions leaves this combo at index 0, and the
            ' level-2 handler treats index 0 as hiding level 3.
            LoadOrderOptions(Me.cboCCOrderBy2)
            'Tertiary Sort not needed, takes care of itself
        End If
    End Sub

    ''' <summary>
    ''' Same cascade one level down: "[nothing]" at level 2 hides and clears level 3, and any column
    ''' shows level 3 and rebuilds its list without the columns already used at levels 1 and 2.
    ''' </summary>
    Private Sub cboCCOrderBy2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCCOrderBy2.SelectedIndexChanged
        If cboCCOrderBy2.SelectedIndex = 0 Then
            'No Tertiary Sort needed
            Me.lblCCOrderBy3.Visible = False
            Me.cboCCOrderBy3.Visible = False
            Me.chkDLCCDesc3.Visible = False
            Me.chkDLCCDesc3.Checked = False
            If cboCCOrderBy3.Items.Count > 0 Then cboCCOrderBy3.SelectedIndex = 0 Else cboCCOrderBy3.SelectedIndex = -1
        Else
            'Tertiary Sort is needed
            Me.lblCCOrderBy3.Visible = True
            Me.cboCCOrderBy3.Visible = True
            Me.chkDLCCDesc3.Visible = True
            LoadOrderOptions(Me.cboCCOrderBy3)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the contacts cascade above for the contact group contacts listing, using the
    ''' cboCOrderBy combos and the chkDLCDesc boxes.
    ''' </summary>
    Private Sub cboCOrderBy1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCOrderBy1.SelectedIndexChanged
        If cboCOrderBy1.SelectedIndex = 0 Then
            'No Secondary Sort needed
            Me.lblCOrderBy2.Visible = False
            Me.cboCOrderBy2.Visible = False
            Me.chkDLCDesc2.Visible = False
            Me.chkDLCDesc2.Checked = False
            If cboCOrderBy2.Items.Count > 0 Then cboCOrderBy2.SelectedIndex = 0 Else cboCOrderBy2.SelectedIndex = -1
            Me.lblCOrderBy3.Visible = False
            Me.cboCOrderBy3.Visible = False
            Me.chkDLCDesc3.Visible = False
            Me.chkDLCDesc3.Checked = False
            If cboCOrderBy3.Items.Count > 0 Then cboCOrderBy3.SelectedIndex = 0 Else cboCOrderBy3.SelectedIndex = -1
        Else
            'Secondary Sort is needed
            Me.lblCOrderBy2.Visible = True
            Me.cboCOrderBy2.Visible = True
            Me.chkDLCDesc2.Visible = True
            LoadOrderOptions(Me.cboCOrderBy2)
            'Tertiary Sort not needed, takes care of itself
        End If
    End Sub

    ''' <summary>
    ''' Level-2 handler for the contact group contacts listing; it behaves like
    ''' cboCCOrderBy2_SelectedIndexChanged.
    ''' </summary>
    Private Sub cboCOrderBy2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCOrderBy2.SelectedIndexChanged
        If cboCOrderBy2.SelectedIndex = 0 Then
            'No Tertiary Sort needed
            Me.lblCOrderBy3.Visible = False
            Me.cboCOrderBy3.Visible = False
            Me.chkDLCDesc3.Visible = False
            Me.chkDLCDesc3.Checked = False
            If cboCOrderBy3.Items.Count > 0 Then cboCOrderBy3.SelectedIndex = 0 Else cboCOrderBy3.SelectedIndex = -1
        Else
            'Tertiary Sort is needed
            Me.lblCOrderBy3.Visible = True
            Me.cboCOrderBy3.Visible = True
            Me.chkDLCDesc3.Visible = True
            LoadOrderOptions(Me.cboCOrderBy3)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds a sort combo from the matching column list (lstDLCCOrder or lstDLCOrder), puts
    ''' "[nothing]" first and removes the columns chosen at higher levels. col may carry a
    ''' one-letter sort order after a colon, e.g. "LastName:D". Any combo whose name matches neither
    ''' prefix is left untouched except for the final selection.
    ''' </summary>
    Private Sub LoadOrderOptions(ByRef cbo As ControlsLib.BMComboBox, Optional col As String = "")
        Dim item As String
        If cbo.Name.StartsWith("cboCCOrderBy") Then 'Directory Listing for Contacts
            cbo.Items.Clear()
            cbo.Items.Add("[nothing]")
            For Each item In Me.lstDLCCOrder.Items
                cbo.Items.Add(item)
            Next
            ' At this point col still holds any ":D" suffix, so a suffixed value will not match
            ' here; the real match happens after the split further down.
            If (Not col = "") And cbo.Items.Contains(col) Then
                cbo.SelectedItem = col
            Else
                cbo.SelectedIndex = 0
            End If
            ' Removal runs after the selection, so if col named the level-1 column it is removed
            ' here, and the later Contains check then falls back to index 0.
            If cbo Is cboCCOrderBy2 Then cbo.Items.Remove(cboCCOrderBy1.SelectedItem)
            If cbo Is cboCCOrderBy3 Then
                ' Level 3 loses both higher choices, e.g. with Name at level 1 and City at level
                ' 2, level 3 lists "[nothing]" plus the remaining columns.
                cbo.Items.Remove(cboCCOrderBy1.SelectedItem)
                cbo.Items.Remove(cboCCOrderBy2.SelectedItem)
            End If
        ElseIf cbo.Name.StartsWith("cboCOrderBy") Then 'Directory Listing for Contact Group Contacts
            cbo.Items.Clear()
            cbo.Items.Add("[nothing]")
            For Each item In Me.lstDLCOrder.Items
                cbo.Items.Add(item)
            Next
            If (Not col = "") And cbo.Items.Contains(col) Then
                cbo.SelectedItem = col
            Else
                cbo.SelectedIndex = 0
            End If
            If cbo Is cboCOrderBy2 Then cbo.Items.Remove(cboCOrderBy1.SelectedItem)
            If cbo Is cboCOrderBy3 Then
                cbo.Items.Remove(cboCOrderBy1.SelectedItem)
                cbo.Items.Remove(cboCOrderBy2.SelectedItem)
            End If
        End If
        ' A non-empty col overrides the selection made above once its order suffix has been
        ' stripped.
        If Not col = "" Then
            'Split the column name into column name and sort order
            Dim order As String = ""
            If col.Contains(":") Then
                ' The order is only the last character, e.g. "LastName:D" gives order "D" and col
                ' "LastName"; a value without a colon keeps order as "".
                order = col.Substring(col.Length - 1)
                col = col.Replace(":" & order, "")
            End If
            If cbo.Items.Contains(col) Then
                cbo.SelectedItem = col
                'Find the checkbox that matches the combo box name, then set it checked if loading and sort order is "D"
                Dim chk() As Control
                If cbo.Name.StartsWith("cboCCOrderBy") Then
                    ' The checkbox is found by the digit at the end of the combo name, e.g.
                    ' cboCCOrderBy3 maps to chkDLCCDesc3, searched recursively inside pnlDLCC.
                    chk = pnlDLCC.Controls.Find("chkDLCCDesc" & cbo.Name.Substring(cbo.Name.Length - 1), True)
                Else
                    chk = pnlDLC.Controls.Find("chkDLCDesc" & cbo.Name.Substring(cbo.Name.Length - 1), True)
                End If
                If chk.Length > 0 Then
                    If TypeOf chk(0) Is ControlsLib.TGCheckBox Then
                        ' The box is only set while bIsLoading is True, so rebuilding a list after
                        ' a user choice keeps the user's checkbox state. Any order other than "D",
                        ' including none, unchecks it.
                        If bIsLoading Then
                            CType(chk(0), ControlsLib.TGCheckBox).Checked = order = "D"
                        End If
                    End If
                End If
            Else
                ' The saved column no longer exists in the list (or was used at a higher level),
                ' so the level falls back to "[nothing]".
                cbo.SelectedIndex = 0
            End If
        Else
            cbo.SelectedIndex = 0
        End If

    End Sub

    Private Sub tsbDLResetToMaster_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbDLResetToMaster.ItemClick
        Dim err As String = ""
        Dim sSQL As String = ""
        ' Runs only after a Yes answer; the stored procedure receives the current client's ID and
        ' the logged-in user's RefID.
        If MsgBox("This action will reset the directory listing settings to the master settings for all client contact group and contact directories.  This action cannot be undone." & vbNewLine & vbNewLine & "Are you sure you want to continue?", vbYesNo + vbQuestion, "Confirm Reset Settings Action") = vbYes Then
            sSQL = "EXEC DeleteDirectoryListingsForClient " & iNull(curClient.ClientID) & ", " & iNull(SharedObjects.Globals.gUsr.RefID)
            If DT.ExecuteSQL(sSQL, err) Then
                ' The group selection is cleared before LoadDirectoryListingOptions reloads, so
                ' the reloaded options are not tied to a previously chosen group.
                cboDLContactGroups.SelectedItem = Nothing
                LoadDirectoryListingOptions()
            Else
                MsgBox("An error occurred while resetting the directory listing settings.  The error was: " & err, MsgBoxStyle.Exclamation, "Reset Failed")
            End If
        End If
    End Sub

    Private Sub tsbViewClientContactDirectory_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbViewClientContactDirectory.ItemClick
        Dim sSQL As String = ""
        ' The report is only offered when client contacts are allowed and a group is chosen. If
        ' the fill or the run fails, the error is shown.
        If chkDLCC.Checked Then
            If cboDLContactGroups.SelectedItem IsNot Nothing Then
                Dim err As String = ""
                Dim ds As DataSet = New DataSet
                ' Passes the client ID and the selected group's ListItem.Value; the group's
                ' display text also becomes the report title below.
                sSQL = "EXEC API2_GetDirectoryListing " & iNull(curClient.ClientID) & ", 25, " & iNull(CType(cboDLContactGroups.SelectedItem, ListItem).Value) & ", 1"
                If DT.SelectFill(sSQL, "DL", ds, err) Then
                    ' If the fill succeeds but returns no "DL" table, no report is shown and no
                    ' message appears.
                    If ds.Tables("DL") IsNot Nothing Then
                        Dim rpt As Reports.DataTableReport = New Reports.DataTableReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), ds.Tables("DL"), CType(cboDLContactGroups.SelectedItem, ListItem).Text & " Directory Listing")
                        ' RunReport reports failure through err, which is then shown to the user.
                        If rpt.RunReport(err) Then
                            ReportGenUtility.Functions.ShowReportViewer(rpt, False)
                        Else
                            MsgBox("An error occurred while running the directory listing report.  The error was: " & err, MsgBoxStyle.Exclamation, "Report Failed")
                        End If
                    End If
                Else
                    MsgBox("An error occurred while retrieving the directory listing.  The error was: " & err, MsgBoxStyle.Exclamation, "Report Failed")
                End If
            Else
                MsgBox("You must first select a Client Contact Group, then try again.", MsgBoxStyle.Exclamation, "No Client Contact Group Selected")
            End If
        Else
            MsgBox("You must first check the Allow Client Contacts checkbox, then try again.", MsgBoxStyle.Exclamation, "Allow Client Contacts Checkbox Not Checked")
        End If
    End Sub

    Private Sub tsbViewContactDirectory_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbViewContactDirectory.ItemClick
        If chkDLC.Checked Then
            Dim err As String = ""
            Dim ds As DataSet = New DataSet
            Dim sSQL As String = ""
            ' Unlike the client contact report, this listing needs no group selection and passes a
            ' fixed group argument of 0.
            sSQL = "EXEC API2_GetDirectoryListing " & iNull(curClient.ClientID) & ", 24, 0, 7"
            If DT.SelectFill(sSQL, "DL", ds, err) Then
                If ds.Tables("DL") IsNot Nothing Then
                    Dim rpt As Reports.DataTableReport = New Reports.DataTableReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), ds.Tables("DL"), "Contact Directory Listing")
                    If rpt.RunReport(err) Then
                        ReportGenUtility.Functions.ShowReportViewer(rpt, False)
                    Else
                        MsgBox("An error occurred while running the directory listing report.  The error was: " & err, MsgBoxStyle.Exclamation, "Report Failed")
                    End If
                End If
            Else
                MsgBox("An error occurred while retrieving the directory listing.  The error was: " & err, MsgBoxStyle.Exclamation, "Report Failed")
            End If
        Else
            MsgBox("You must first check the Allow Contacts checkbox, then try again.", MsgBoxStyle.Exclamation, "Allow Contacts Checkbox Not Checked")
        End If
    End Sub

#End Region
#Region "Documents Tab"
#Region "Treelist Drag and Drop"

    Private Sub tlDocs_BeforeCollapse(sender As Object, e As BeforeCollapseEventArgs) Handles tlDocs.BeforeCollapse
        ' Top-level nodes have no parent, so they can never be collapsed and the root stays
        ' expanded as a drop area.
        If e.Node.ParentNode Is Nothing Then e.CanCollapse = False
    End Sub

    Private Sub tlDocs_DragDrop(sender As Object, e As DragEventArgs) Handles tlDocs.DragDrop
        Dim data As DXDragEventArgs = e.GetDXDragEventArgs(tlDocs)
        Dim err As String = ""
        ' Both nodes set means the drag started inside tlDocs; an empty source node with an Int32
        ' payload means a document ID dragged in from another control.
        If data.Node IsNot Nothing And data.TargetNode IsNot Nothing Then
            'we are moving a folder or a document to a new location on the tree
            UpdateDatabaseAfterDragDrop(True, e.GetDXDragEventArgs(tlDocs), True)
        ElseIf data.Node Is Nothing And data.TargetNode IsNot Nothing And e.Data.GetFormats().Contains("System.Int32") Then
            'Incoming drag DWV or DWV Item
            Dim iDocID As Integer = e.Data.GetData(GetType(Integer))
            ' The target category comes from the DataRow stored in the target node's Tag.
            Dim iCatID As Integer = CType(data.TargetNode.Tag, DataRow).Item("CategoryID")
            ' DragOver has already narrowed the allowed effect, so here Move only re-homes the
            ' document and Copy creates a new one.
            If data.Effect = DragDropEffects.Move Then
                'moving an existing DWV or DWV item 
                Dim sSQL As String = String.Format("EXEC [UpdateWebDocCategoryID] {0}, {1}", iNull(iDocID), iNull(iCatID))
                If DT.ExecuteSQL(sSQL, err) Then
                    ' Focusing the target runs only when the update succeeds, so a failed move
                    ' leaves focus where it was.
                    tlDocs.FocusedNode = data.TargetNode
                End If
            ElseIf data.Effect = DragDropEffects.Copy Then
                'copying an existing DWV Item (not DWVs)
                Dim ds As DataSet = New DataSet
                Dim sSQL As String = String.Format("EXEC [GetSingleWebDocByID] {0}", iNull(iDocID))
                If DT.SelectFill(sSQL, "W", ds, err) Then
                    For Each dr As DataRow In ds.Tables("W").Rows
                        ' The copy keeps the source row's client, document, auth type and flags,
                        ' with the target category and a position equal to the target's current
                        ' child count, e.g. a folder with 3 children gets the copy at position 3,
                        ' after them.
                        sSQL = String.Format("EXEC [CreateWebDocCopy] {0}, {1}, {2}, {3}, {4}, {5}, {6}, {7}", iNull(dr.Item("ClientID")), iNull(dr.Item("DocID")), iNull(iCatID), iNull(dr.Item("AuthType")), bNull(dr.Item("Web")), bNull(dr.Item("Resale")), iNull(data.TargetNode.Nodes.Count), iNull(gUsr.RefID))
                        If DT.Insert(sSQL, err) Then
                            tlDocs.FocusedNode = data.TargetNode
                        End If
                    Next
                End If
            End If
        End If
        ' Cleared after every drop, whether or not any database call succeeded.
        bIsAlreadyDragging = False
    End Sub

    ''' <summary>
    ''' Returns False when tgtNode lies anywhere under selNode, searching depth-first, e.g. for A
    ''' containing B containing C, dragging A onto C gives False. selNode itself is not compared to
    ''' tgtNode here. Any exception during the walk also gives False, which DragOver treats as
    ''' forbidding the drop.
    ''' </summary>
    Private Function CheckChildNodes(selNode As Nodes.TreeListNode, tgtNode As Nodes.TreeListNode) As Boolean
        'Prevent user from dragging parent node onto one of its child nodes
        Try
            If selNode IsNot Nothing Then
                If selNode.Nodes.Count > 0 Then
                    For Each n As TreeListNode In selNode.Nodes
                        If n Is tgtNode Then
                            Return False
                        Else
                            If n.Nodes.Count > 0 Then
                                If Not CheckChildNodes(n, tgtNode) Then Return False
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Runs repeatedly while the pointer moves, and the effect set here decides which effect
    ''' DragDrop later sees in data.Effect.
    ''' </summary>
    Private Sub tlDocs_DragOver(sender As Object, e As DragEventArgs) Handles tlDocs.DragOver
        'a.Node is the node that is being dragged from
        'a.TargetNode is the node where "a.Node" is being "dropped"
        'Get generic information about the drag and drop event 
        Dim a As DXDragEventArgs = e.GetDXDragEventArgs(tlDocs)
        'Check for the existance of a node clicked on inliea column header for "a.node" because when you are dragging a doc from a different source (not the treelist) "a.node" will be nothing however "a.targetnode" will not.
        If a.Node IsNot Nothing And a.TargetNode IsNot Nothing Then
            ' The root node itself can never be dragged.
            If Not a.Node Is rootNode Then
                'This is a DWV, DWV Item or Document Item
                Dim iSrcType As Integer = CType(a.Node.Tag, DataRow).Item("CategoryType")
                Dim iSrcCat As Integer = CType(a.Node.Tag, DataRow).Item("CategoryID")
                Dim iTgtType = 0
                Dim iTgtCat = 0
                ' A target whose Tag is not a DataRow keeps type 0, category 0 and not inherited,
                ' so it is checked as such in the rules below.
                Dim bIsSourceNodeInherited As Boolean = CType(a.Node.Tag, DataRow).Item("IsGlobal")
                Dim bIsTgtNodeInherited As Boolean = False
                If TypeOf a.TargetNode.Tag Is DataRow Then
                    iTgtType = CType(a.TargetNode.Tag, DataRow).Item("CategoryType")
                    iTgtCat = CType(a.TargetNode.Tag, DataRow).Item("CategoryID")
                    bIsTgtNodeInherited = CType(a.TargetNode.Tag, DataRow).Item("IsGlobal")
                End If
                ' An inherited (IsGlobal) source may only be dropped onto an inherited target; a
                ' non-inherited source may go anywhere the other rules allow.
                If bIsSourceNodeInherited And (Not bIsTgtNodeInherited) Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If
                Select Case CheckChildNodes(a.Node, a.TargetNode)
                    Case True
                        ' Nothing may be inserted above the root, which keeps the root as the
                        ' first top-level node.
                        If a.TargetNode Is rootNode And a.DragInsertPosition = DragInsertPosition.Before Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                        ' The rules compare CategoryType values: 0 onto 1 is refused, 1 onto 0
                        ' depends on the target's children, equal types need different categories,
                        ' and any other pair is allowed.
                        If iSrcType = 0 And iTgtType = 1 Then
                            'prevent dragging a Report/Template into a DWV
                            e.Effect = DragDropEffects.None
                        ElseIf iSrcType = 1 And iTgtType = 0 Then
                            'check if source node is a DWV Item only ... next check if target folder contains a DWV document 
                            Dim bFoundDWV As Boolean = False
                            ' Only direct children of the target are scanned; a type-0 node deeper
                            ' down does not count.
                            For Each tn As TreeListNode In a.TargetNode.Nodes
                                If CType(tn.Tag, DataRow).Item("CategoryType") = 0 Then
                                    bFoundDWV = True
                                    Exit For
                                End If
                            Next
                            'prevent dragging a dwv item into another DWV, unless it is dropped as a child of the root node
                            If bFoundDWV And Not (a.TargetNode Is rootNode And a.DragInsertPosition = DragInsertPosition.AsChild) Then
                                e.Effect = DragDropEffects.None
                            Else
                                e.Effect = e.AllowedEffect
                            End If
                        ElseIf iSrcType = iTgtType Then
                            ' Same type and same category means dropping a node onto itself or its
                            ' own category, which would not move anything.
                            If iSrcCat = iTgtCat Then
                                'prevent moving folder on top of each other
                                e.Effect = DragDropEffects.None
                            Else
                                e.Effect = e.AllowedEffect
                            End If
                        Else
                            e.Effect = e.AllowedEffect
                        End If
                    Case False
                        e.Effect = DragDropEffects.None
                End Select
            Else
                e.Effect = DragDropEffects.None
            End If
        ElseIf a.Node Is Nothing And a.TargetNode IsNot Nothing Then
            ' External drops are allowed only as a child of a type-1 node that is not the focused
            ' node; the target Tag is assumed to be a DataRow here.
            Dim iTgtType As Integer = CType(a.TargetNode.Tag, DataRow).Item("CategoryType")
            If Not a.TargetNode Is tlDocs.FocusedNode And iTgtType = 1 And a.DragInsertPosition = DragInsertPosition.AsChild Then
                e.Effect = e.AllowedEffect
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

#End Region

#End Region

End Class
