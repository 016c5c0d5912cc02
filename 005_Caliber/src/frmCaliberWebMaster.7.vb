' Manages a tree of link libraries and folders, the grid of links in the focused category, and the
' mouse tracking that starts drags from the document and link grids. Each category node keeps its
' CaliberWebHierarchy DataRow in Tag, and handlers read CategoryID and AuthType from that row.
' Each change is written to the database first and then copied into the tree or into the DataTable
' bound to gcLinks; some handlers call LoadLinks instead. Many successful changes end with
' UpdateClients. The drag handlers share bMouseIsDown, ptDragStart and bIsAlreadyDragging:
' MouseDown sets them, MouseMove reads them and MouseUp clears them.
Imports DataCore
Imports DevExpress.XtraBars
Imports ControlsLib
Imports Common_Objects
Imports DevExpress.XtraTreeList.Nodes
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports AlmeVo.Functions
Imports AlmeVo.xNullFunctions
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports SharedObjects
Imports DevExpref = DevExpress.Utils.DefaultBoolean

Partial Public Class frmCaliberWebMaster
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Variables "

#End Region

#Region " Link Methods "

    ''' <summary>
    ''' ImageIndex 0 makes a library and any other value a folder. The same value is stored as
    ''' CategoryType and used for both node icons. The node is appended before the insert so the
    ''' sibling count includes it, and it is removed again if the insert fails.
    ''' </summary>
    Private Sub AddLinkCategory(ByVal ImageIndex As Integer)

        Dim newNode As TreeListNode
        Dim pn As TreeListNode = tlLinks.FocusedNode
        Dim CatName As String = ""
        Dim Msg As String = ""
        Dim AuthType As Integer = 3
        Dim strSQL As String = ""

        ' With nothing focused the category goes under rootLinkNode. The root never supplies
        ' AuthType, so children of the root start with 3.
        If pn Is Nothing Then pn = rootLinkNode
        If pn IsNot rootLinkNode AndAlso TypeOf pn.Tag Is DataRow Then _
            AuthType = CInt(DirectCast(pn.Tag, DataRow).Item("AuthType"))

        CatName = InputBox("Please enter the name of the new " & IIf(ImageIndex = 0, "library", "folder") & ":", "Add New " & IIf(ImageIndex = 0, "Library", "Folder"), "")
        ' Cancelling the InputBox or entering only spaces gives a blank name, so nothing is
        ' created.
        If CatName.Trim <> "" Then
            newNode = tlLinks.AppendNode(New Object() {CatName}, pn)
            ' The new node is already appended, so the count includes it. A parent with two
            ' children gives DisplayOrder 3.
            Dim Cnt As Integer = pn.Nodes.Count
            Dim dr As DataRow = DirectCast(pn.Tag, DataRow)
            ' NewID first holds the parent's CategoryID for the ParentID column. After
            ' InsertUnique succeeds it is used to select the new row, so InsertUnique is expected
            ' to return the inserted key in it.
            Dim NewID As Integer = 0
            Dim ds As New DataSet
            If dr IsNot Nothing Then NewID = iNull(dr.Item("CategoryID"), 0, True)
            strSQL = "INSERT INTO CaliberWebHierarchy (ClientID, HierarchyType, ParentID, CategoryType, CategoryName, DisplayOrder, AuthType) VALUES " &
                "(0, 1, " & iNull(NewID, 1, True) & ", " & ImageIndex & ", " & sNull(CatName, 1, True) & ", " & Cnt & ", " & AuthType & ")"
            If DT.InsertUnique(strSQL, Msg, NewID) Then
                strSQL = "SELECT * FROM CaliberWebHierarchy WHERE CategoryID = " & iNull(NewID, 1, True)
                DT.SelectFill(strSQL, "DC", ds, Msg)
                ' Only the first returned row is used. Storing it in Tag lets the rename, switch,
                ' delete and security handlers read its CategoryID and AuthType.
                For Each dr2 As DataRow In ds.Tables("DC").Rows
                    newNode.Tag = dr2
                    Exit For
                Next
                newNode.ImageIndex = ImageIndex
                newNode.StateImageIndex = ImageIndex
                pn.Expanded = True
                tlLinks.FocusedNode = newNode
                UpdateClients()
            Else
                pn.Nodes.Remove(newNode)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The root is excluded because a link needs the focused category's row to supply its
    ''' CategoryID and AuthType.
    ''' </summary>
    Private Sub AddLinkToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles AddLinkToolStripMenuItem.Click, AddNewLinkToolStripMenuItem.Click

        If tlLinks.FocusedNode IsNot Nothing AndAlso tlLinks.FocusedNode.ParentNode IsNot Nothing Then

            Dim Msg As String = ""
            Dim ParentID As Integer = CInt(DirectCast(tlLinks.FocusedNode.Tag, DataRow).Item("CategoryID"))
            Dim AuthType As Integer = CInt(DirectCast(tlLinks.FocusedNode.Tag, DataRow).Item("AuthType"))
            Dim dlg As New frmWebLink(False)

            If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                Dim wl As New WebLink
                With wl
                    .AuthType = AuthType
                    .CategoryID = ParentID
                    .ClientID = 0
                    ' The current row count puts the new link last. With four links shown,
                    ' positions 0 to 3 are taken and the new one gets 4.
                    .DisplayOrder = gvLinks.RowCount
                    ' The combo's SelectedIndex is cast straight to LinkTypes, so the order of the
                    ' combo items must match the enum.
                    .LinkType = CType(dlg.cboLinkTypes.SelectedIndex, WebLink.LinkTypes)
                    ' Only the fields for the chosen type are kept and the other fields are
                    ' blanked, so a saved link never carries both email and URL data.
                    If .LinkType = WebLink.LinkTypes.Email Then
                        .SubjectLine = dlg.txtSubject.Text
                        .Emails = dlg.txtEmails.Text
                        .URL = ""
                    Else ' URL
                        .SubjectLine = ""
                        .Emails = ""
                        .URL = dlg.txtURL.Text
                    End If
                    .LinkText = dlg.txtLinkText.Text
                End With 'wl

                If wl.Save(Msg) Then

                    Dim tblLinks As DataTable = gcLinks.DataSource
                    Dim dr As DataRow = tblLinks.NewRow
                    ' The values are positional and must match the column order of the table bound
                    ' to gcLinks. The last two columns are a type label and a computed target:
                    ' "mailto:" plus the emails, with "?Subject=" and the subject added only when
                    ' the subject is not empty, or else the URL.
                    dr.ItemArray = New Object() {wl.WebLinkID, wl.ClientID, wl.CategoryID, wl.LinkType, wl.LinkText, wl.SubjectLine, wl.Emails, wl.URL, _
                                                        wl.DisplayOrder, wl.AuthType, False, Now, gUsr.RefID, Nothing, Nothing, wl.ParentWebLinkID, _
                                                        IIf(wl.LinkType = WebLink.LinkTypes.Email, "Email", "URL"), _
                                                        IIf(wl.LinkType = WebLink.LinkTypes.Email, "mailto:" & wl.Emails & _
                                                        IIf(wl.SubjectLine <> "", "?Subject=" & wl.SubjectLine, ""), wl.URL)}
                    ' The saved link is added to the bound table directly instead of reloading the
                    ' grid from the database.
                    tblLinks.Rows.Add(dr)
                    gvLinks.RefreshData()
                    gvLinks.BestFitColumns()
                    AdjustColumnBestFit(gvLinks)
                    UpdateClients()
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Toggles a category's CategoryType between 0 (library) and 1 (folder). A folder can become a
    ''' library only while gvLinks shows no rows for it.
    ''' </summary>
    Private Sub SwitchLinkToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SwitchLinkToolStripMenuItem.Click

        Dim strSQL As String = ""

        If tlLinks.FocusedNode IsNot Nothing Then
            Dim pn As TreeListNode = tlLinks.FocusedNode
            Dim Msg As String = ""
            If pn.ParentNode IsNot Nothing Then
                ' The icons change before the update runs. The failure branch below reverses them
                ' if the update fails.
                If pn.ImageIndex = 0 Then ' Try to switch a library to a folder
                    pn.ImageIndex = 1
                    pn.StateImageIndex = 1
                    strSQL = "UPDATE CaliberWebHierarchy SET CategoryType = 1 WHERE CategoryID = " & iNull(DirectCast(pn.Tag, DataRow).Item("CategoryID"), 1, True)
                Else ' Try to switch a folder to a library
                    If gvLinks.RowCount > 0 Then
                        MsgBox("You cannot switch a Folder to a Library if there are links already in the folder.", vbExclamation, "Switch Action Failure")
                        Exit Sub
                    Else
                        pn.ImageIndex = 0
                        pn.StateImageIndex = 0
                        strSQL = "UPDATE CaliberWebHierarchy SET CategoryType = 0 WHERE CategoryID = " & iNull(DirectCast(pn.Tag, DataRow).Item("CategoryID"), 1, True)
                    End If
                End If
                If Not DT.Update(strSQL, Msg) Then
                    ' Because the index is always 0 or 1, 1 minus the index undoes the switch. A
                    ' node just set to 1 goes back to 0.
                    pn.ImageIndex = 1 - pn.ImageIndex
                    pn.StateImageIndex = pn.ImageIndex
                End If
            End If
        End If

    End Sub

    Private Sub CopyLinkToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyLinkToolStripMenuItem.Click

        ' The clipboard is cleared first, so focusing the root leaves no stale entry. Only the
        ' node Id is stored, under a custom format name.
        Clipboard.Clear()
        If tlLinks.FocusedNode IsNot Nothing AndAlso tlLinks.FocusedNode.ParentNode IsNot Nothing Then
            Clipboard.SetData("CopyLink:TreeListNode", tlLinks.FocusedNode.Id)
        End If

    End Sub

    Private Sub CutLinkToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CutLinkToolStripMenuItem.Click

        ' Same as copy, but uses the cut format name so a paste handler can tell the two apart.
        Clipboard.Clear()
        If tlLinks.FocusedNode IsNot Nothing AndAlso tlLinks.FocusedNode.ParentNode IsNot Nothing Then
            Clipboard.SetData("CutLink:TreeListNode", tlLinks.FocusedNode.Id)
        End If

    End Sub

    Private Sub PasteLinkToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PasteLinkToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' The prompt's wording uses StateImageIndex (0 means library). The tree text is updated only
    ''' after the database update succeeds, and an unchanged name does nothing.
    ''' </summary>
    Private Sub RenameLinkToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RenameLinkToolStripMenuItem.Click

        Dim strSQL As String = ""

        If tlLinks.FocusedNode IsNot Nothing AndAlso tlLinks.FocusedNode.ParentNode IsNot Nothing Then
            Dim Msg As String = ""
            Dim newName As String = InputBox("Enter new " & IIf(tlLinks.FocusedNode.StateImageIndex = 0, "library", "folder") & " name:", "Rename " & IIf(tlLinks.FocusedNode.StateImageIndex = 0, "Library", "Folder"), tlLinks.FocusedNode.GetDisplayText(0))
            If newName = "" Then
                MsgBox("You cannot have a blank " & IIf(tlLinks.FocusedNode.StateImageIndex = 0, "library", "folder") & " name.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            ElseIf newName <> tlLinks.FocusedNode.GetDisplayText(0) Then
                strSQL = "UPDATE CaliberWebHierarchy SET CategoryName = " & sNull(newName, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & iNull(gUsr.RefID, 1, True) & _
                    " WHERE CategoryID = " & iNull(DirectCast(tlLinks.FocusedNode.Tag, DataRow).Item("CategoryID"), 1, True)
                If DT.Update(strSQL, Msg) Then tlLinks.FocusedNode.SetValue(0, newName)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes the focused category and everything beneath it, after the user confirms. The root
    ''' cannot be deleted.
    ''' </summary>
    Private Sub DeleteLinkToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteLinkToolStripMenuItem.Click

        Dim strSQL As String = ""

        If tlLinks.FocusedNode IsNot Nothing AndAlso tlLinks.FocusedNode.ParentNode IsNot Nothing Then
            Dim node As TreeListNode = tlLinks.FocusedNode
            Dim Msg As String = ""
            Dim pn As TreeListNode = node.ParentNode
            If MsgBox("This action will delete this " & IIf(node.ImageIndex = 0, "library", "folder") & " and all links, sub-folders and libraries underneath it." & vbCrLf & vbCrLf & "Are you sure you want to delete this item", _
                      MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                ' DeleteNode removes the rows in the database but not the tree node, so the node
                ' is removed here.
                DeleteNode(node)
                pn.Nodes.Remove(node)
                ' The remaining siblings are renumbered by their 0-based position. Deleting the
                ' second of three leaves DisplayOrder 0 and 1.
                For Each tn As TreeListNode In pn.Nodes
                    strSQL = "UPDATE CaliberWebHierarchy SET DisplayOrder = " & iNull(pn.Nodes.IndexOf(tn), 1, True) & " WHERE CategoryID = " & iNull(DirectCast(tn.Tag, DataRow).Item("CategoryID"), 1, True)
                    DT.Update(strSQL, Msg)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' For a category node, the dialog gets that category's AuthType and CategoryID. For the root
    ''' it gets CategoryID 0 and the first child's AuthType, or 7 when the root has no children. The
    ''' chosen settings are applied through UpdateSecurity.
    ''' </summary>
    Private Sub SecurityLinkToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SecurityLinkToolStripMenuItem.Click

        If tlLinks.FocusedNode IsNot Nothing Then
            Dim sdlg As frmWebDocSecurity
            If tlLinks.FocusedNode.ParentNode IsNot Nothing Then
                sdlg = New frmWebDocSecurity(CInt(DirectCast(tlLinks.FocusedNode.Tag, DataRow).Item("AuthType")), 0, 1, CInt(DirectCast(tlLinks.FocusedNode.Tag, DataRow).Item("CategoryID")))
            Else
                If tlLinks.FocusedNode.Nodes.Count > 0 Then
                    sdlg = New frmWebDocSecurity(CInt(DirectCast(tlLinks.FocusedNode.Nodes(0).Tag, DataRow).Item("AuthType")), 0, 1, 0)
                Else
                    sdlg = New frmWebDocSecurity(7, 0, 1, 0)
                End If
            End If
            If sdlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                UpdateSecurity(tlLinks.FocusedNode, sdlg, False, True)
            End If
            ' The dialog is disposed whether or not it was accepted.
            sdlg.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Items are enabled only when a row is focused, and moves are limited to valid neighbours.
    ''' With three rows and handle 2 focused, Up is enabled and Down is disabled.
    ''' </summary>
    Private Sub cmnuURL_Opening(sender As Object, e As CancelEventArgs) Handles cmnuURL.Opening

        ViewLinkToolStripMenuItem.Enabled = gvLinks.FocusedRowHandle >= 0
        EditLinkToolStripMenuItem.Enabled = gvLinks.FocusedRowHandle >= 0
        DeleteLink.Enabled = (gvLinks.FocusedRowHandle >= 0)

        MoveURLUpToolStripMenuItem.Enabled = False
        MoveURLDownToolStripMenuItem.Enabled = False
        If gvLinks.FocusedRowHandle >= 0 Then
            MoveURLUpToolStripMenuItem.Enabled = gvLinks.FocusedRowHandle > 0
            MoveURLDownToolStripMenuItem.Enabled = gvLinks.FocusedRowHandle < gvLinks.RowCount - 1
        End If

    End Sub

    Private Sub ViewLinkToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ViewLinkToolStripMenuItem.Click

        If gvLinks.FocusedRowHandle >= 0 Then
            Dim dr As DataRow = DirectCast(gvLinks.GetRow(gvLinks.FocusedRowHandle), DataRowView).Row
            Dim wl As New WebLink(dr)
            ' The True argument opens the dialog in view mode. Nothing is saved afterwards.
            Dim dlg As New frmWebLink(wl, True)
            dlg.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Copies the dialog's fields onto a WebLink built from the focused row. Only the fields for
    ''' the chosen type are kept. After saving, the grid is reloaded from the database with
    ''' LoadLinks instead of being patched.
    ''' </summary>
    Private Sub EditLinkToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EditLinkToolStripMenuItem.Click

        If gvLinks.FocusedRowHandle >= 0 Then
            Dim dr As DataRow = DirectCast(gvLinks.GetRow(gvLinks.FocusedRowHandle), DataRowView).Row
            Dim wl As New WebLink(dr)
            Dim dlg As New frmWebLink(wl, False)
            Dim Msg As String = ""
            If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                wl.LinkType = CType(dlg.cboLinkTypes.SelectedIndex, WebLink.LinkTypes)
                wl.LinkText = dlg.txtLinkText.Text
                If wl.LinkType = WebLink.LinkTypes.Email Then
                    wl.URL = ""
                    wl.Emails = dlg.txtEmails.Text
                    wl.SubjectLine = dlg.txtSubject.Text
                Else ' URL
                    wl.URL = dlg.txtURL.Text
                    wl.Emails = ""
                    wl.SubjectLine = ""
                End If
                wl.Save(Msg)
                LoadLinks()
            End If
        End If

    End Sub

    Private Sub DeleteLink_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles DeleteLink.Click

        If gvLinks.FocusedRowHandle >= 0 Then
            If MsgBox("Are you sure you want to delete this link?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                Dim dr As DataRow = DirectCast(gvLinks.GetRow(gvLinks.FocusedRowHandle), DataRowView).Row
                Dim wl As New WebLink(dr)
                Dim Msg As String = ""
                ' The database delete comes first, and the grid row is removed only if it
                ' succeeds.
                If wl.Delete(Msg) Then
                    DirectCast(gcLinks.DataSource, DataTable).Rows.Remove(dr)
                    gvLinks.RefreshData()
                    gvLinks.BestFitColumns()
                    AdjustColumnBestFit(gvLinks)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Swaps the focused link with the one above it, in both the bound table and the saved
    ''' DisplayOrder. This assumes grid row handles match table positions and DisplayOrder values.
    ''' With handle 3 focused, the row moves to index 2 and gets order 2, and the former row 2 gets
    ''' order 3.
    ''' </summary>
    Private Sub MoveURLUpToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MoveURLUpToolStripMenuItem.Click
        If gvLinks.FocusedRowHandle > 0 Then
            Dim dr As DataRow = DirectCast(gvLinks.GetRow(gvLinks.FocusedRowHandle), DataRowView).Row
            Dim wl As New WebLink(dr)
            Dim cRow As Integer = gvLinks.FocusedRowHandle
            Dim wl2 As New WebLink(DirectCast(gvLinks.GetRow(cRow - 1), DataRowView).Row)
            Dim Msg As String = ""
            Dim tblLinks As DataTable = gcLinks.DataSource
            Dim dr2 As DataRow = tblLinks.NewRow
            ' The values go into a fresh row, which is inserted one position higher after the
            ' original row is removed.
            dr2.ItemArray = dr.ItemArray
            tblLinks.Rows.Remove(dr)
            tblLinks.Rows.InsertAt(dr2, cRow - 1)
            ' AcceptChanges clears the row states left by the remove and insert, because the
            ' changes are saved through WebLink and not through the table.
            tblLinks.AcceptChanges()
            wl.DisplayOrder = cRow - 1
            Dim bSaved As Boolean = wl.Save(Msg)
            wl2.DisplayOrder = cRow
            ' A plain And runs the second save even if the first failed. Any failure reloads the
            ' links from the database so the grid matches the stored order.
            bSaved = wl2.Save(Msg) And bSaved
            If Not bSaved Then
                LoadLinks()
                Exit Sub
            End If
            gvLinks.FocusedRowHandle = cRow - 1
            gvLinks.RefreshData()
            gvLinks.BestFitColumns()
            AdjustColumnBestFit(gvLinks)
        End If
    End Sub

    ''' <summary>
    ''' The mirror of move up. With four rows and handle 1 focused, the link moves to position 2 and
    ''' the former row 2 takes order 1.
    ''' </summary>
    Private Sub MoveURLDownToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MoveURLDownToolStripMenuItem.Click
        If gvLinks.FocusedRowHandle >= 0 AndAlso gvLinks.FocusedRowHandle < gvLinks.RowCount - 1 Then
            Dim dr As DataRow = DirectCast(gvLinks.GetRow(gvLinks.FocusedRowHandle), DataRowView).Row
            Dim wl As New WebLink(dr)
            Dim cRow As Integer = gvLinks.FocusedRowHandle
            Dim wl2 As New WebLink(DirectCast(gvLinks.GetRow(cRow + 1), DataRowView).Row)
            Dim Msg As String = ""
            Dim tblLinks As DataTable = gcLinks.DataSource
            Dim dr2 As DataRow = tblLinks.NewRow
            dr2.ItemArray = dr.ItemArray
            tblLinks.Rows.Remove(dr)
            tblLinks.Rows.InsertAt(dr2, cRow + 1)
            tblLinks.AcceptChanges()
            wl.DisplayOrder = cRow + 1
            Dim bSaved As Boolean = wl.Save(Msg)
            wl2.DisplayOrder = cRow
            bSaved = wl2.Save(Msg) And bSaved
            If Not bSaved Then
                LoadLinks()
                Exit Sub
            End If
            gvLinks.FocusedRowHandle = cRow + 1
            gvLinks.RefreshData()
            gvLinks.BestFitColumns()
            AdjustColumnBestFit(gvLinks)
        End If
    End Sub

#End Region

#Region " Doc/Link Drag and Drop "

    ''' <summary>
    ''' Only the left button arms a drag. The start point is the reference for the move threshold in
    ''' MouseMove.
    ''' </summary>
    Private Sub gcDocs_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gcDocs.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Left Then
            bMouseIsDown = True
            ptDragStart = New Point(e.Location)
        End If

    End Sub
    Private Sub gcDocs_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gcDocs.MouseMove

        If gvDocs.FocusedRowHandle >= 0 And bIsAlreadyDragging = False Then
            If bMouseIsDown = True Then
                ' A drag starts only after the pointer moves more than 10 pixels on either axis.
                ' Starting at (100,100), moving to (105,112) qualifies because Y changed by 12.
                ' Holding Ctrl requests Copy, otherwise Move.
                If Math.Abs(e.Location.X - ptDragStart.X) > 10 Or Math.Abs(e.Location.Y - ptDragStart.Y) > 10 Then
                    Dim DocID As Integer = iNull(DirectCast(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row.Item("WebDocID"), 0, True)
                    If Control.ModifierKeys = Keys.Control Then
                        gcDocs.DoDragDrop(DocID, DragDropEffects.Copy)
                    Else
                        gcDocs.DoDragDrop(DocID, DragDropEffects.Move)
                    End If
                    ' The flag blocks further drags from later MouseMove events until MouseUp
                    ' clears it.
                    bIsAlreadyDragging = True
                End If
            End If
        End If

    End Sub
    Private Sub gcDocs_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gcDocs.MouseUp

        bMouseIsDown = False
        ' Point is a structure, so assigning Nothing resets it to (0,0) instead of leaving it
        ' empty.
        ptDragStart = Nothing
        bIsAlreadyDragging = False

    End Sub

    Private Sub gcLinks_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gcLinks.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Left Then
            bMouseIsDown = True
            ptDragStart = New Point(e.Location)
        End If

    End Sub
    ''' <summary>
    ''' Same threshold and Ctrl rule as the documents grid, but the drag data is the link's
    ''' WebLinkID. DoDragDrop is called on gcDocs.
    ''' </summary>
    Private Sub gcLinks_MouseMove(sender As Object, e As MouseEventArgs) Handles gcLinks.MouseMove

        If gvLinks.FocusedRowHandle >= 0 And bIsAlreadyDragging = False Then
            If bMouseIsDown = True Then
                If Math.Abs(e.Location.X - ptDragStart.X) > 10 Or Math.Abs(e.Location.Y - ptDragStart.Y) > 10 Then
                    Dim LinkID As Integer = iNull(DirectCast(gvLinks.GetRow(gvLinks.FocusedRowHandle), DataRowView).Row.Item("WebLinkID"), 0, True)
                    If Control.ModifierKeys = Keys.Control Then
                        gcDocs.DoDragDrop(LinkID, DragDropEffects.Copy)
                    Else
                        gcDocs.DoDragDrop(LinkID, DragDropEffects.Move)
                    End If
                    bIsAlreadyDragging = True
                End If
            End If
        End If

    End Sub
    Private Sub gcLinks_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gcLinks.MouseUp

        bMouseIsDown = False
        ptDragStart = Nothing
        bIsAlreadyDragging = False

    End Sub

    ''' <summary>
    ''' Runs DeleteCaliberWebDocumentFolder with the node's CategoryID, its HierarchyType and the
    ''' current user's RefID. The tree node itself is left for the caller to remove.
    ''' </summary>
    Private Sub DeleteNode(ByRef pn As DevExpress.XtraTreeList.Nodes.TreeListNode)

        Dim Msg As String = ""
        Dim strSQL As String = "EXEC DeleteCaliberWebDocumentFolder " & iNull(DirectCast(pn.Tag, DataRow).Item("CategoryID"), 1, True) & ", " & iNull(DirectCast(pn.Tag, DataRow).Item("HierarchyType"), 0, True) & ", " & iNull(gUsr.RefID, 1, True)

        DT.Update(strSQL, Msg)
        UpdateClients()

    End Sub

#End Region

End Class
