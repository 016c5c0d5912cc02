' Handles the context-menu actions on a client's category tree (tlLinks) of folders and libraries
' and on the grid of web links (gvLinks) for the focused category, and starts drags from the
' documents grid. Each tree node's Tag holds a DataRow that supplies CategoryID, AuthType and
' IsGlobal. Nodes with no ParentNode are treated as roots and are excluded from most actions.
' Changes are written through WebLink.Save/Delete or SQL sent through Globals.DT, and then either
' copied into the grid's bound DataTable or reloaded with LoadLinks. Copy and Cut put the node Id
' on the clipboard for Paste to read back, and the drag handlers share bMouseIsDown, ptDragStart
' and bIsAlreadyDragging.
Imports APClasses
Imports Common_Objects
Imports ControlsLib
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList.Nodes
Imports AlmeVo
Imports Newtonsoft.Json.Linq
Imports SharedObjects
Partial Public Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Adds a link under the focused non-root category, which gives it its CategoryID and AuthType.
    ''' The dialog is disposed whether or not the user pressed OK.
    ''' </summary>
    Private Sub AddLinkToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddLinkToolStripMenuItem.Click, AddNewLinkToolStripMenuItem.Click
        If Not tlLinks.FocusedNode Is Nothing Then
            If Not tlLinks.FocusedNode.ParentNode Is Nothing Then 'new
                Dim sStatus As String = ""
                Dim iCat As Integer = CType(tlLinks.FocusedNode.Tag, DataRow)("CategoryID")
                Dim iAuthType As Integer = CType(tlLinks.FocusedNode.Tag, DataRow)("AuthType")

                Dim frm As New frmWebLink(False)
                Dim drForNewLink As DataRow
                If (frm.ShowDialog() = Windows.Forms.DialogResult.OK) Then


                    'Add new link to grid and datasource
                    Dim newlink As New Common_Objects.WebLink
                    With newlink
                        .AuthType = iAuthType
                        .CategoryID = iCat
                        .ClientID = curClient.ClientID
                        ' The new link goes after the existing rows: with three rows (orders 0 to
                        ' 2) it gets DisplayOrder 3.
                        .DisplayOrder = gvLinks.RowCount
                        ' The type is cast straight from the combo's SelectedIndex, so the order
                        ' of the combo items must match the LinkTypes enum values.
                        .LinkType = CType(frm.cboLinkTypes.SelectedIndex, Common_Objects.WebLink.LinkTypes)
                        ' Only the fields of the chosen type are kept; the other type's fields are
                        ' blanked so a stored link never carries both.
                        If .LinkType = Common_Objects.WebLink.LinkTypes.Email Then
                            .SubjectLine = frm.txtSubject.Text
                            .Emails = frm.txtEmails.Text
                            .URL = ""
                        Else
                            .SubjectLine = ""
                            .Emails = ""
                            .URL = frm.txtURL.Text
                        End If
                        .LinkText = frm.txtLinkText.Text
                    End With
                    ' The grid row is added only when Save returns True, and it is built from
                    ' newlink's properties as they stand after Save.
                    If (newlink.Save(sStatus)) Then
                        Dim dt As DataTable = CType(gcLinks.DataSource, DataTable)
                        drForNewLink = dt.NewRow
                        ' The values go in by position, so their order must match the columns of
                        ' the DataTable bound to gcLinks. The last two are a type label and a
                        ' built link. For example, Emails "x@y" with subject "Hi" gives
                        ' "mailto:x@y?Subject=Hi", an empty subject leaves out the query, and a
                        ' URL link uses URL as it is.
                        drForNewLink.ItemArray = {newlink.WebLinkID, newlink.ClientID, newlink.CategoryID, newlink.LinkType, newlink.LinkText, newlink.SubjectLine, newlink.Emails, newlink.URL, newlink.DisplayOrder, newlink.AuthType, False, Now(), gUsr.RefID, Nothing, Nothing, newlink.ParentWebLinkID, IIf(newlink.LinkType = Common_Objects.WebLink.LinkTypes.Email, "Email", "URL"), IIf(newlink.LinkType = Common_Objects.WebLink.LinkTypes.Email, "mailto:" & newlink.Emails & IIf(newlink.SubjectLine <> "", "?Subject=" & newlink.SubjectLine, ""), newlink.URL)}

                        dt.Rows.Add(drForNewLink)
                        gvLinks.RefreshData()
                        gvLinks.BestFitColumns()
                        Functions.AdjustColumnBestFit(gvLinks)
                    End If
                End If
                frm.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles the focused non-root category between ImageIndex 0, which messages call a library,
    ''' and the other type. It writes CategoryType 1 or 0 to match. Global categories are refused.
    ''' </summary>
    Private Sub SwitchLinkToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SwitchLinkToolStripMenuItem.Click
        Dim sql As String = ""
        If Not tlLinks.FocusedNode Is Nothing Then
            With tlLinks.FocusedNode
                Dim drFrom As DataRow = CType(.Tag, DataRow)

                Dim sMsg As String = ""
                If Not .ParentNode Is Nothing Then
                    If xNullFunctions.bNull(drFrom("IsGlobal"), 0, True) Then
                        MsgBox("You cannot switch a global folder or library from the client dashboard.", MsgBoxStyle.Exclamation, "Cannot Switch Global Categories")
                    Else
                        If .ImageIndex = 0 Then
                            .ImageIndex = 1
                            .StateImageIndex = 1
                            sql = "UPDATE CaliberWebHierarchy SET CategoryType = 1 WHERE CategoryID = " & xNullFunctions.iNull(CType(.Tag, DataRow)("CategoryID"), 1, True)
                        Else
                            ' Turning a folder into a library is blocked while the links grid
                            ' shows any row.
                            If gvLinks.RowCount > 0 Then
                                MsgBox("You cannot switch a Folder to a Library if there are links already in the folder.", MsgBoxStyle.Exclamation, "Switch Action Failure")
                                Exit Sub
                            End If
                            .ImageIndex = 0
                            .StateImageIndex = 0
                            sql = "UPDATE CaliberWebHierarchy SET CategoryType = 0 WHERE CategoryID = " & xNullFunctions.iNull(CType(.Tag, DataRow)("CategoryID"), 1, True)
                        End If
                        ' The node icons are already changed by this point; this sends the
                        ' CategoryType update.
                        Globals.DT.Update(sql, sMsg)
                    End If
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' The menu caption holds the current mode. When it reads "Show", bShow is True, the node is
    ''' shown and the caption flips to "Hide", and the reverse happens on the next click.
    ''' </summary>
    Private Sub ShowHideLinksToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ShowHideLinksToolStripMenuItem.Click
        If Not tlLinks.FocusedNode Is Nothing Then
            Dim oNode As TreeListNode = tlLinks.FocusedNode
            Dim bShow As Boolean = (ShowHideLinksToolStripMenuItem.Text = "Show")
            ShowHideLinksToolStripMenuItem.Text = IIf(bShow, "Hide", "Show")
            ShowHideGlobalNode(oNode, bShow)
        End If
    End Sub

    ''' <summary>
    ''' Clearing first drops any earlier cut or copy marker. Only a non-root node stores its tree Id
    ''' under "CopyLink:TreeNode", so copying a root leaves the clipboard empty.
    ''' </summary>
    Private Sub CopyLinkToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CopyLinkToolStripMenuItem.Click
        Windows.Forms.Clipboard.Clear()
        If Not tlLinks.FocusedNode Is Nothing Then
            If Not tlLinks.FocusedNode.ParentNode Is Nothing Then
                Windows.Forms.Clipboard.SetData("CopyLink:TreeNode", tlLinks.FocusedNode.Id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like copy but stores the Id under "CutLink:TreeNode". A global category is refused,
    ''' and in that case the clipboard is left empty.
    ''' </summary>
    Private Sub CutLinkToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CutLinkToolStripMenuItem.Click
        Windows.Forms.Clipboard.Clear()
        If Not tlLinks.FocusedNode Is Nothing Then
            If Not tlLinks.FocusedNode.ParentNode Is Nothing Then
                If xNullFunctions.bNull(CType(tlLinks.FocusedNode.Tag, DataRow)("IsGlobal"), 0, True) Then
                    MsgBox("You cannot cut a global category from the client dashboard.", MsgBoxStyle.Exclamation, "Cannot Cut Global Category")
                Else
                    Windows.Forms.Clipboard.SetData("CutLink:TreeNode", tlLinks.FocusedNode.Id)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pastes the copied or cut node as a child of the focused node.
    ''' </summary>
    Private Sub PasteLinkToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PasteLinkToolStripMenuItem.Click
        Dim sql As String = ""
        If Not tlLinks.FocusedNode Is Nothing Then
            Dim fParent As TreeListNode = tlLinks.FocusedNode
            Dim bCut As Boolean = False
            Dim FromNode As TreeListNode = Nothing
            Dim ToNode As TreeListNode = Nothing
            Dim oParent As TreeListNode = Nothing
            Dim hBuffer As Object = Nothing
            Dim sMsg As String = ""
            ' The copy format is read first and the cut format only when there is no copy data.
            ' Copy and Cut each clear the clipboard, so these handlers leave at most one of the
            ' two formats set.
            hBuffer = Windows.Forms.Clipboard.GetData("CopyLink:TreeNode")
            If hBuffer Is Nothing Then
                hBuffer = Windows.Forms.Clipboard.GetData("CutLink:TreeNode")
                If hBuffer IsNot Nothing Then
                    bCut = True
                End If
            End If
            If hBuffer IsNot Nothing Then
                ' The stored Id is looked up again in the tree; if no node has it, the paste ends
                ' quietly.
                FromNode = tlLinks.FindNodeByID(CInt(hBuffer))
                If FromNode Is Nothing Then Exit Sub
                ' A clone is what gets added. For a cut, the original is taken out of its parent
                ' first.
                ToNode = CType(FromNode.Clone, TreeListNode)
                oParent = FromNode.ParentNode
                If bCut Then
                    oParent.Nodes.Remove(FromNode)   'remove from original location
                End If
                ' Copying into the node's own parent renames the clone, so "Reports" becomes "Copy
                ' of Reports". Cuts keep the name.
                If fParent Is oParent And Not bCut Then
                    ToNode.SetValue(0, "Copy of " & ToNode.GetValue(0))
                End If
                fParent.Nodes.Add(ToNode) 'add to new location
                fParent.Expanded = True
                If bCut Then
                    ' Only a cut runs the stored procedure, with the moved category's ID and the
                    ' client ID; a copy makes no database call here.
                    sql = "EXEC ReCalcDisplayOrdersForCaliberWebHierarchyAndFiles " & xNullFunctions.iNull(CType(FromNode.Tag, DataRow)("CategoryID"), 1, True) & ", " & xNullFunctions.iNull(curClient.ClientID, 1, True)
                    Globals.DT.ExecuteSQL(sql, sMsg, Nothing)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renames the focused non-root, non-global category. StateImageIndex 0 picks the word
    ''' "library" in the prompts and anything else picks "folder".
    ''' </summary>
    Private Sub RenameLinkToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RenameLinkToolStripMenuItem.Click
        Dim sql As String = ""
        If Not tlLinks.FocusedNode Is Nothing Then
            If xNullFunctions.bNull(CType(tlLinks.FocusedNode.Tag, DataRow)("IsGlobal"), 0, True) Then
                MsgBox("You cannot rename a global category.", MsgBoxStyle.Exclamation, "Cannot Rename Global Category")
            Else
                If Not tlLinks.FocusedNode.ParentNode Is Nothing Then
                    Dim sMsg As String = ""
                    Dim sNewName As String = InputBox("Enter new " & IIf(tlLinks.FocusedNode.StateImageIndex = 0, "library", "folder") & " name:", "Rename " & IIf(tlLinks.FocusedNode.StateImageIndex = 0, "Library", "Folder"), tlLinks.FocusedNode.GetDisplayText(0))
                    ' InputBox also returns an empty string on Cancel, so cancelling shows the
                    ' blank-name message too.
                    If sNewName = "" Then
                        MsgBox("You cannot have a blank " & IIf(tlLinks.FocusedNode.StateImageIndex = 0, "library", "folder") & " name.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                    Else
                        ' An unchanged name causes no update.
                        If sNewName <> tlLinks.FocusedNode.GetDisplayText(0) Then
                            sql = "UPDATE CaliberWebHierarchy SET CategoryName = " & xNullFunctions.sNull(sNewName, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE CategoryID = " & xNullFunctions.iNull(CType(tlLinks.FocusedNode.Tag, DataRow)("CategoryID"), 1, True)
                            ' The tree text changes only after Update returns True, so the node
                            ' keeps showing the old name if the update does not go through.
                            If Globals.DT.Update(sql, sMsg) Then
                                tlLinks.FocusedNode.SetValue(0, sNewName)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' After the user confirms, calls DeleteNode on the focused node, takes it out of the tree and
    ''' renumbers the siblings that remain.
    ''' </summary>
    Private Sub DeleteLinkToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DeleteLinkToolStripMenuItem.Click
        Dim sql As String = ""
        If Not tlLinks.FocusedNode Is Nothing Then
            Dim oNode As TreeListNode = tlLinks.FocusedNode
            Dim sMsg As String = ""
            Dim oParent As TreeListNode = oNode.ParentNode
            If MsgBox("This action will delete this " & IIf(oNode.ImageIndex = 0, "library", "folder") & " and all links, sub-folders and libraries underneath it." & vbCrLf & vbCrLf & "Are you sure you want to delete this item", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                DeleteNode(oNode)
                oParent.Nodes.Remove(oNode)   'remove from tree
                ' Each remaining sibling gets its zero-based position as its DisplayOrder.
                ' Deleting the middle one of three leaves the others at 0 and 1.
                For Each created As TreeListNode In oParent.Nodes 'resort the rest of the documents.
                    Dim index As Integer = oParent.Nodes.IndexOf(created)
                    ' Global categories keep a separate order for each client in
                    ' CaliberWebHierarchy_ClientExceptions, while client categories store theirs
                    ' in CaliberWebHierarchy.
                    If xNullFunctions.bNull(CType(created.Tag, DataRow)("IsGlobal"), 0, True) Then
                        sql = "UPDATE CaliberWebHierarchy_ClientExceptions SET DisplayOrder = " & xNullFunctions.iNull(index, 1, True) & " WHERE CategoryID = " & xNullFunctions.iNull(CType(created.Tag, DataRow)("CategoryID"), 1, True) & " AND ClientID = " & xNullFunctions.iNull(curClient.ClientID, 1, True)
                    Else
                        sql = "UPDATE CaliberWebHierarchy SET DisplayOrder = " & xNullFunctions.iNull(index, 1, True) & " WHERE CategoryID = " & xNullFunctions.iNull(CType(created.Tag, DataRow)("CategoryID"), 1, True)
                    End If
                    Globals.DT.Update(sql, sMsg)
                Next

            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the security dialog for the focused node. A non-root node passes its own AuthType and
    ''' CategoryID. A root passes category 0 with its first child's AuthType, or 7 when it has no
    ''' children.
    ''' </summary>
    Private Sub SecurityLinkToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SecurityLinkToolStripMenuItem.Click
        If Not tlLinks.FocusedNode Is Nothing Then
            Dim frm As frmWebDocSecurity
            If Not tlLinks.FocusedNode.ParentNode Is Nothing Then
                frm = New frmWebDocSecurity(CType(tlLinks.FocusedNode.Tag, DataRow)("AuthType"), curClient.ClientID, 1, CType(tlLinks.FocusedNode.Tag, DataRow)("CategoryID"))
            Else
                If tlLinks.FocusedNode.Nodes.Count > 0 Then
                    frm = New frmWebDocSecurity(CType(tlLinks.FocusedNode.Nodes(0).Tag, DataRow)("AuthType"), curClient.ClientID, 1, 0)
                Else
                    frm = New frmWebDocSecurity(7, curClient.ClientID, 1, 0)
                End If
            End If
            If frm.ShowDialog = DialogResult.OK Then
                ' Security is applied only when the dialog returns OK.
                UpdateSecurity(tlLinks.FocusedNode, frm, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets which grid actions are available when the menu opens. A negative row handle means no
    ''' data row is focused, so View, Edit, Delete and both moves are disabled.
    ''' </summary>
    Private Sub cmnuURL_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuURL.Opening
        ViewLinkToolStripMenuItem.Enabled = gvLinks.FocusedRowHandle >= 0
        EditLinkToolStripMenuItem.Enabled = gvLinks.FocusedRowHandle >= 0 And Not bReadOnly
        DeleteLink.Enabled = gvLinks.FocusedRowHandle >= 0 And Not bReadOnly
        MoveURLUpToolStripMenuItem.Enabled = False
        MoveURLDownToolStripMenuItem.Enabled = False
        ' Moves are also closed in read-only mode. With four rows, handle 0 disables Up and handle
        ' 3 disables Down.
        If gvLinks.FocusedRowHandle >= 0 And Not bReadOnly Then
            MoveURLUpToolStripMenuItem.Enabled = gvLinks.FocusedRowHandle > 0
            MoveURLDownToolStripMenuItem.Enabled = gvLinks.FocusedRowHandle < gvLinks.RowCount - 1

        End If
    End Sub

    Private Sub ViewLinkToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ViewLinkToolStripMenuItem.Click
        If gvLinks.FocusedRowHandle >= 0 Then
            ' The grid row is unwrapped from its DataRowView so WebLink can be built from the
            ' underlying DataRow.
            Dim dr As DataRow = CType(CType(gvLinks.GetRow(gvLinks.FocusedRowHandle), DataRowView).Row, DataRow)
            Dim wl As New Common_Objects.WebLink(dr)
            ' Opens the link dialog with True, where Edit passes False.
            Dim frm As New frmWebLink(wl, True)
            frm.ShowDialog()
            frm.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' In read-only mode this falls through to View via PerformClick.
    ''' </summary>
    Private Sub EditLinkToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EditLinkToolStripMenuItem.Click
        If bReadOnly Then
            ViewLinkToolStripMenuItem.PerformClick()
        Else
            If gvLinks.FocusedRowHandle >= 0 Then
                Dim dr As DataRow = CType(CType(gvLinks.GetRow(gvLinks.FocusedRowHandle), DataRowView).Row, DataRow)
                Dim wl As New Common_Objects.WebLink(dr)
                Dim frm As New frmWebLink(wl, False)
                Dim sMsg As String = ""
                ' After OK, the fields are filled the same way as in Add, blanking the unused
                ' type's fields.
                If frm.ShowDialog() = DialogResult.OK Then
                    wl.LinkType = CType(frm.cboLinkTypes.SelectedIndex, Common_Objects.WebLink.LinkTypes)
                    wl.LinkText = frm.txtLinkText.Text
                    If wl.LinkType = Common_Objects.WebLink.LinkTypes.Email Then
                        wl.URL = ""
                        wl.Emails = frm.txtEmails.Text
                        wl.SubjectLine = frm.txtSubject.Text
                    Else
                        wl.URL = frm.txtURL.Text
                        wl.Emails = ""
                        wl.SubjectLine = ""
                    End If
                    ' The result of Save is not checked; LoadLinks reloads the grid either way.
                    wl.Save(sMsg)
                    LoadLinks()
                End If
                frm.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the focused link after the user confirms.
    ''' </summary>
    Private Sub DeleteLink_Click(sender As System.Object, e As System.EventArgs) Handles DeleteLink.Click
        If gvLinks.FocusedRowHandle >= 0 Then
            If MsgBox("Are you sure you want to delete this link?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                Dim dr As DataRow = CType(CType(gvLinks.GetRow(gvLinks.FocusedRowHandle), DataRowView).Row, DataRow)
                Dim wl As New Common_Objects.WebLink(dr)
                Dim sMsg As String = ""
                ' The DataTable row is removed only when Delete returns True.
                If wl.Delete(sMsg) Then
                    Dim dt As DataTable = CType(gcLinks.DataSource, DataTable)
                    dt.Rows.Remove(dr)
                    gvLinks.RefreshData()
                    gvLinks.BestFitColumns()
                    Functions.AdjustColumnBestFit(gvLinks)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Swaps the focused link with the one above, in the table and in both stored DisplayOrders.
    ''' The row handle is used as the DataTable index, so the two stay in step only while the grid
    ''' shows rows in table order.
    ''' </summary>
    Private Sub MoveURLUpToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MoveURLUpToolStripMenuItem.Click
        If gvLinks.FocusedRowHandle > 0 Then
            Dim dr As DataRow = CType(CType(gvLinks.GetRow(gvLinks.FocusedRowHandle), DataRowView).Row, DataRow)
            Dim wl As New Common_Objects.WebLink(dr)
            Dim iRow As Integer = gvLinks.FocusedRowHandle
            Dim dr2 As DataRow = CType(CType(gvLinks.GetRow(iRow - 1), DataRowView).Row, DataRow)
            Dim wl2 As New Common_Objects.WebLink(dr2)
            Dim sMsg As String = ""
            Dim dt As DataTable = CType(gcLinks.DataSource, DataTable)
            ' The row is copied into a new DataRow because a removed row cannot be re-inserted.
            ' AcceptChanges then clears the added and deleted states from the swap.
            Dim drNew As DataRow = dt.NewRow
            drNew.ItemArray = dr.ItemArray
            dt.Rows.Remove(dr)
            dt.Rows.InsertAt(drNew, iRow - 1)
            dt.AcceptChanges()
            ' With iRow 2, the moved link gets order 1 and its old upper neighbour gets 2.
            wl.DisplayOrder = iRow - 1
            Dim bSaved As Boolean = wl.Save(sMsg)
            wl2.DisplayOrder = iRow
            ' Using And rather than AndAlso means the second Save runs even when the first fails.
            ' If either fails, LoadLinks rebuilds the grid from stored data.
            bSaved = wl2.Save(sMsg) And bSaved
            If Not bSaved Then
                LoadLinks()
                Exit Sub
            End If
            gvLinks.FocusedRowHandle = iRow - 1
            gvLinks.RefreshData()
            gvLinks.BestFitColumns()
            Functions.AdjustColumnBestFit(gvLinks)

        End If
    End Sub

    ''' <summary>
    ''' Mirrors the Up move, one row down. With iRow 1, the moved link gets order 2 and its old
    ''' lower neighbour gets 1.
    ''' </summary>
    Private Sub MoveURLDownToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MoveURLDownToolStripMenuItem.Click
        If gvLinks.FocusedRowHandle >= 0 Then
            If gvLinks.FocusedRowHandle < gvLinks.RowCount - 1 Then
                Dim dr As DataRow = CType(CType(gvLinks.GetRow(gvLinks.FocusedRowHandle), DataRowView).Row, DataRow)
                Dim wl As New Common_Objects.WebLink(dr)
                Dim iRow As Integer = gvLinks.FocusedRowHandle
                Dim dr2 As DataRow = CType(CType(gvLinks.GetRow(iRow + 1), DataRowView).Row, DataRow)
                Dim wl2 As New Common_Objects.WebLink(dr2)
                Dim sMsg As String = ""
                Dim dt As DataTable = CType(gcLinks.DataSource, DataTable)
                Dim drNew As DataRow = dt.NewRow
                drNew.ItemArray = dr.ItemArray
                dt.Rows.Remove(dr)
                dt.Rows.InsertAt(drNew, iRow + 1)
                dt.AcceptChanges()
                wl.DisplayOrder = iRow + 1
                Dim bSaved As Boolean = wl.Save(sMsg)
                wl2.DisplayOrder = iRow
                bSaved = wl2.Save(sMsg) And bSaved
                ' A failed save on either row reloads the grid instead of keeping the local swap.
                If Not bSaved Then
                    LoadLinks()
                    Exit Sub
                End If
                gvLinks.FocusedRowHandle = iRow + 1
                gvLinks.RefreshData()
                gvLinks.BestFitColumns()
                Functions.AdjustColumnBestFit(gvLinks)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Records a left-button press and where it happened, so MouseMove can measure the drag
    ''' distance.
    ''' </summary>
    Private Sub gcDocs_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles gcDocs.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            bMouseIsDown = True
            ptDragStart = New Point(e.Location)
        End If
    End Sub

    ''' <summary>
    ''' A drag starts only while a document row is focused, the button is held and no drag has begun
    ''' since the last MouseUp.
    ''' </summary>
    Private Sub gcDocs_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles gcDocs.MouseMove
        If gvDocs.FocusedRowHandle >= 0 And bIsAlreadyDragging = False Then
            If bMouseIsDown Then 'ONLY START DRAGGING IF THE MOUSE BUTTON IS PRESSED
                ' The pointer must move more than 10 pixels on either axis. A 6-pixel move in both
                ' X and Y does not start a drag.
                If Math.Abs(e.Location.X - ptDragStart.X) > 10 Or Math.Abs(e.Location.Y - ptDragStart.Y) > 10 Then
                    Dim id As Integer = xNullFunctions.iNull(CType(CType(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row, DataRow)("WebDocID"), 0, True)
                    ' Only Ctrl on its own gives a Copy. Ctrl with Shift fails the equality test
                    ' and gives a Move.
                    If Control.ModifierKeys = Keys.Control Then
                        ' The payload is the row's WebDocID as an Integer.
                        gcDocs.DoDragDrop(id, DragDropEffects.Copy)
                    Else
                        gcDocs.DoDragDrop(id, DragDropEffects.Move)
                    End If
                    ' DoDragDrop returns only when the drop ends, so this flag stops a second drag
                    ' from starting before MouseUp resets it.
                    bIsAlreadyDragging = True
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Resets all three drag fields so the next press starts fresh. Assigning Nothing to the Point
    ''' sets it to its default value.
    ''' </summary>
    Private Sub gcDocs_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles gcDocs.MouseUp
        bMouseIsDown = False
        ptDragStart = Nothing
        bIsAlreadyDragging = False
    End Sub

    ''' <summary>
    ''' Writes the same drag fields that gcDocs uses, so a press on either grid resets the shared
    ''' start point.
    ''' </summary>
    Private Sub gcLinks_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles gcLinks.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            bMouseIsDown = True
            ptDragStart = New Point(e.Location)
        End If

    End Sub


End Class
