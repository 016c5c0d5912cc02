' Event handlers for a client dashboard form with three views: the document category tree tlDocs,
' the file grid gvDocs and the link category tree tlLinks. Menu and toolbar clicks either pass
' work to shared helpers such as MoveDocNode, DocsDelete and FilesMoveRow, or build SQL, run it
' through Globals.DT and then copy the new value into the DataRow held in a node's Tag or in the
' focused grid row. Cut and Copy put only a tree node Id on the clipboard, and Paste later reads
' it back. Rows flagged IsGlobal are protected from cut and rename here, and their visibility is
' stored per client.
Imports CommonClasses
Imports AlmeVo
Imports SharedObjects.Globals

Partial Public Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub ShowHideToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ShowHideToolStripMenuItem.Click
        DocsShowHide()
    End Sub

    ''' <summary>
    ''' Recurses through the whole subtree from n and sets Show for each global category in it.
    ''' Non-global children are still visited, so global nodes below them are reached. A node with
    ''' no Tag stops the walk, so its children are not visited.
    ''' </summary>
    Private Sub ShowHideGlobalNode(ByRef n As DevExpress.XtraTreeList.Nodes.TreeListNode, bShow As Boolean)
        Dim sSQL As String = ""
        Dim dr As DataRow
        Dim iCat As Integer
        Dim sDo As String
        Dim ni As DevExpress.XtraTreeList.Nodes.TreeListNode
        If Not n.Tag Is Nothing Then
            dr = n.Tag
            Dim bIsGlobal As Boolean = xNullFunctions.bNull(dr("IsGlobal"), 0, True)
            iCat = xNullFunctions.iNull(dr("CategoryID"), 0, True)
            sDo = ""
            If bIsGlobal = True Then
                ' Writes to the per-client exceptions table instead of the shared category row, so
                ' hiding a global category affects only curClient.
                sSQL = "UPDATE CaliberWebHierarchy_ClientExceptions SET Show = " & xNullFunctions.bNull(bShow, 1, True) & " WHERE CategoryID = " & xNullFunctions.iNull(iCat, 1, True) & " AND ClientID = " & xNullFunctions.iNull(curClient.ClientID, 1, True)
                ' The row and the menu text change only when Update reports success, so a failed
                ' write leaves the tree showing the stored state.
                If Globals.DT.Update(sSQL, sDo) Then
                    dr("Show") = bShow
                    ' The menu offers the opposite action: after showing a category it reads
                    ' "Hide", and after hiding one it reads "Show".
                    ShowHideToolStripMenuItem.Text = IIf(bShow = True, "Hide", "Show")
                End If
            End If
            For Each ni In n.Nodes
                ShowHideGlobalNode(ni, bShow)
            Next

            ' Runs after all children are processed, so the node is repainted once with its
            ' subtree's final values.
            tlDocs.RefreshNode(n)
        End If
    End Sub

    ''' <summary>
    ''' The toolbar buttons and context menu items share MoveDocNode, where -1 moves the focused
    ''' node up and 1 moves it down. Nothing happens when no node is focused.
    ''' </summary>
    Private Sub tsDocsUp_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsDocsUp.ItemClick
        If Not tlDocs.FocusedNode Is Nothing Then
            Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = tlDocs.FocusedNode
            MoveDocNode(tn, -1)
        End If
    End Sub

    Private Sub tsDocsDown_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsDocsDown.ItemClick
        If Not tlDocs.FocusedNode Is Nothing Then
            Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = tlDocs.FocusedNode
            MoveDocNode(tn, 1)
        End If
    End Sub

    Private Sub MoveUpToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles MoveUpToolStripMenuItem.Click
        If Not tlDocs.FocusedNode Is Nothing Then
            Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = tlDocs.FocusedNode
            MoveDocNode(tn, -1)
        End If
    End Sub

    Private Sub MoveDownToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles MoveDownToolStripMenuItem.Click
        If Not tlDocs.FocusedNode Is Nothing Then
            Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = tlDocs.FocusedNode
            MoveDocNode(tn, 1)
        End If
    End Sub

    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        ' Clearing first removes any Cut entry, so Paste, which checks Copy before Cut, does not
        ' treat this as a move.
        Clipboard.Clear()

        If Not tlDocs.FocusedNode Is Nothing Then
            ' The root has no parent and is never placed on the clipboard. Only the node Id is
            ' stored, not the node itself.
            If Not tlDocs.FocusedNode.ParentNode Is Nothing Then
                Clipboard.SetData("Copy:TreeNode", tlDocs.FocusedNode.Id)
            End If
        End If
    End Sub

    Private Sub CutToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles CutToolStripMenuItem.Click
        ' Clearing removes any earlier Copy entry, which Paste would otherwise find first and
        ' treat as a copy.
        Clipboard.Clear()

        If Not tlDocs.FocusedNode Is Nothing Then
            If Not tlDocs.FocusedNode.ParentNode Is Nothing Then
                ' Don't allow a global item to be cut
                If xNullFunctions.bNull(CType(tlDocs.FocusedNode.Tag, DataRow).Item("IsGlobal"), 0, True) = True Then
                    MsgBox("You cannot cut a global category from the client dashboard.", vbExclamation, "Cannot Cut Global Category")
                Else
                    Clipboard.SetData("Cut:TreeNode", tlDocs.FocusedNode.Id)
                End If
            End If
        End If
    End Sub

    Private Sub PasteToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        Dim sSQL As String = ""

        If Not tlDocs.FocusedNode Is Nothing Then
            'can paste to the root node
            Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = tlDocs.FocusedNode
            Dim bCut As Boolean = False
            Dim tnCopy As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
            Dim tnPaste As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
            Dim tnParent As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
            Dim intCopyId As IntPtr = Nothing
            Dim Stage As String = ""

            ' CInt of an empty clipboard entry gives 0, so a missing format becomes a zero
            ' pointer, which the comparisons below treat as "nothing to paste".
            intCopyId = New IntPtr(CInt(Clipboard.GetData("Copy:TreeNode")))
            If intCopyId = Nothing Then
                intCopyId = New IntPtr(CInt(Clipboard.GetData("Cut:TreeNode")))
                If intCopyId <> Nothing Then
                    bCut = True
                End If
            End If

            If intCopyId <> Nothing Then
                ' The Id is looked up again at paste time, so a node deleted since the copy or cut
                ' makes Paste do nothing.
                tnCopy = tlDocs.FindNodeByID(CInt(intCopyId))
                If tnCopy Is Nothing Then Exit Sub
                ' The clone is taken before the original is removed. Its values are therefore
                ' still available when the original has left the tree.
                tnPaste = CType(tnCopy.Clone, DevExpress.XtraTreeList.Nodes.TreeListNode)
                tnParent = tnCopy.ParentNode

                If bCut = True Then
                    tnParent.Nodes.Remove(tnCopy)
                End If

                ' The prefix is added only when copying onto the node's own parent. For example,
                ' copying "Reports" while its parent is focused adds a sibling named "Copy of
                ' Reports".
                If tn Is tnParent And bCut = False Then
                    tnPaste.SetValue(0, "Copy of " & tnPaste.GetValue(0))
                End If

                ' The pasted node goes to the end of the focused node's children, and expanding
                ' the focused node makes it visible.
                tn.Nodes.Add(tnPaste)
                tn.Expanded = True

                'reflect changes in the database
                If bCut = True Then
                    sSQL = "EXEC ReCalcDisplayOrdersForCaliberWebHierarchyAndFiles " & xNullFunctions.iNull(CType(tnCopy.Tag, DataRow).Item("CategoryID"), 1, True) & ", " & xNullFunctions.iNull(curClient.ClientID, 1, True)
                    Globals.DT.ExecuteSQL(sSQL, Stage, Nothing)
                End If
            End If
        End If
    End Sub

    Private Sub RenameToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles RenameToolStripMenuItem.Click
        Dim sSQL As String = ""
        If Not tlDocs.FocusedNode Is Nothing Then
            ' Global categories are refused before any other check, so not even the input prompt
            ' appears for them.
            If xNullFunctions.bNull(CType(tlDocs.FocusedNode.Tag, DataRow).Item("IsGlobal"), 0, True) = True Then
                MsgBox("You cannot rename a global category.", vbExclamation, "Cannot Rename Global Category")
                Exit Sub
            End If

            If Not tlDocs.FocusedNode.ParentNode Is Nothing Then
                Dim sDo As String = ""
                Dim strNew As String
                ' ImageIndex 0 is worded as a library, and any other value as a folder. The
                ' current display text is offered as the default.
                strNew = InputBox("Enter new " & IIf(tlDocs.FocusedNode.ImageIndex = 0, "library", "folder") & " name:", "Rename " & IIf(tlDocs.FocusedNode.ImageIndex = 0, "Library", "Folder"), tlDocs.FocusedNode.GetDisplayText(0))
                ' InputBox also returns an empty string when the user cancels, so cancelling also
                ' shows this message.
                If strNew = "" Then
                    MsgBox("You cannot have a blank " & IIf(tlDocs.FocusedNode.ImageIndex = 0, "library", "folder") & " name.  Please try again.", vbExclamation, "Validation Error")
                    Exit Sub
                End If
                ' An unchanged name skips the write. A changed name is saved with the modifying
                ' user and the server time, and the tree text is updated only when the update
                ' succeeds.
                If strNew <> tlDocs.FocusedNode.GetDisplayText(0) Then
                    sSQL = "UPDATE CaliberWebHierarchy SET CategoryName = " & xNullFunctions.sNull(strNew, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE CategoryID = " & xNullFunctions.iNull(CType(tlDocs.FocusedNode.Tag, DataRow).Item("CategoryID"), 1, True)
                    If Globals.DT.Update(sSQL, sDo) Then
                        tlDocs.FocusedNode.SetValue(0, strNew)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        DocsDelete()
    End Sub

    Private Sub SecurityToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles SecurityToolStripMenuItem.Click
        If Not tlDocs.FocusedNode Is Nothing Then
            Dim frmSec As frmWebDocSecurity
            If Not tlDocs.FocusedNode.ParentNode Is Nothing Then
                ' A category node opens the dialog with its own AuthType and CategoryID. The root
                ' passes CategoryID 0 and takes AuthType from its first child, or 7 when it has no
                ' children.
                frmSec = New frmWebDocSecurity(CInt(CType(tlDocs.FocusedNode.Tag, DataRow).Item("AuthType")), curClient.ClientID, 0, CInt(CType(tlDocs.FocusedNode.Tag, DataRow).Item("CategoryID")))
            Else
                If tlDocs.FocusedNode.Nodes.Count > 0 Then
                    frmSec = New frmWebDocSecurity(CInt(CType(tlDocs.FocusedNode.Nodes(0).Tag, DataRow).Item("AuthType")), curClient.ClientID, 0, 0)
                Else
                    frmSec = New frmWebDocSecurity(7, curClient.ClientID, 0, 0)
                End If
            End If

            ' Security changes are applied only when the dialog returns OK.
            If frmSec.ShowDialog = Windows.Forms.DialogResult.OK Then
                UpdateSecurity(tlDocs.FocusedNode, frmSec, True)
            End If
        End If
    End Sub

    Private Sub cmnuFiles_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuFiles.Opening
        ' FocusedRowHandle is negative when no data row is focused, which disables every
        ' row-specific item. Read-only mode also disables the editing items.
        ViewDocumentToolStripMenuItem.Enabled = (gvDocs.FocusedRowHandle >= 0)
        EditNameToolStripMenuItem.Enabled = (gvDocs.FocusedRowHandle >= 0 And bReadOnly = False)
        DeleteDocumentToolStripMenuItem.Enabled = (gvDocs.FocusedRowHandle >= 0 And bReadOnly = False)
        UploadReplacementFileToolStripMenuItem.Enabled = (gvDocs.FocusedRowHandle >= 0 And bReadOnly = False)
        MoveUpToolStripMenuItem1.Enabled = False
        MoveDownToolStripMenuItem1.Enabled = False
        ' Move Up is disabled on the first row (handle 0) and Move Down on the last (RowCount -
        ' 1). For example, with three rows, row 2 can move up but not down.
        If gvDocs.FocusedRowHandle >= 0 And bReadOnly = False Then
            MoveUpToolStripMenuItem1.Enabled = (gvDocs.FocusedRowHandle > 0)
            MoveDownToolStripMenuItem1.Enabled = (gvDocs.FocusedRowHandle < gvDocs.RowCount - 1)
        End If
        CopyDocument.Enabled = ViewDocumentToolStripMenuItem.Enabled
    End Sub

    Private Sub ViewDocumentToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ViewDocumentToolStripMenuItem.Click
        FilesViewDocument()
    End Sub

    Private Sub EditNameToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles EditNameToolStripMenuItem.Click
        FilesRename()
    End Sub

    Private Sub UploadReplacementFileToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles UploadReplacementFileToolStripMenuItem.Click
        If gvDocs.FocusedRowHandle >= 0 Then
            ' The Document is built from the focused grid row's DataRow, so values written back to
            ' dr below appear in the grid.
            Dim dr As DataRow = CType(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row
            Dim doc As CommonClasses.Document = New CommonClasses.Document(dr)
            Dim sDo As String = ""

            ofd1.Multiselect = False

            If ofd1.ShowDialog = Windows.Forms.DialogResult.OK Then
                doc.DocPath = ofd1.FileName
                ' The extension is the text after the last dot, so "report.v2.pdf" gives "pdf".
                ' With no dot it is empty.
                doc.Extension = System.IO.Path.GetExtension(ofd1.FileName).TrimStart("."c)
                ' The document is marked Changed and Bin is cleared before UploadFile receives the
                ' chosen path.
                doc.State = AlmeVo.Enums.ObjectStates.Changed
                doc.Bin = Nothing
                If doc.UploadFile(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr), ofd1.FileName, sDo, True) Then
                    ' On success, DocType and DocSize are read from doc after the upload and
                    ' copied into the grid row, and the columns are refitted to the new values.
                    dr("DocType") = doc.DocType
                    dr("DocSize") = doc.DocSize
                    gvDocs.RefreshData()
                    gvDocs.BestFitColumns()
                    Functions.AdjustColumnBestFit(gvDocs)
                    MsgBox("Replacement file upload is complete.", vbInformation, "Upload Complete")
                Else
                    ' sDo holds the message that UploadFile reports back, and it is shown as is.
                    MsgBox("An error occurred while uploading the replacement file.  The error was:  " & sDo, vbExclamation, "Upload Failed")
                End If
            End If
        End If
    End Sub

    Private Sub DeleteDocumentToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles DeleteDocumentToolStripMenuItem.Click
        FilesDelete()
    End Sub

    Private Sub dgDocs_DoubleClick(sender As Object, e As System.EventArgs)
        ' PerformClick runs the View item's handler, so a double-click and the menu both lead to
        ' FilesViewDocument. The click is not raised while that item is disabled.
        ViewDocumentToolStripMenuItem.PerformClick()
    End Sub

    Private Sub MoveUpToolStripMenuItem1_Click(sender As Object, e As System.EventArgs) Handles MoveUpToolStripMenuItem1.Click
        FilesMoveRow(-1)
    End Sub

    Private Sub MoveDownToolStripMenuItem1_Click(sender As Object, e As System.EventArgs) Handles MoveDownToolStripMenuItem1.Click
        FilesMoveRow(1)
    End Sub

    Private Sub WebToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles WebToolStripMenuItem.Click
        Dim sSQL As String = ""
        ' Nothing is written while bIsSelectingFile is set or no data row is focused.
        If gvDocs.FocusedRowHandle >= 0 And bIsSelectingFile = False Then
            Dim dr As DataRow = CType(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row

            Dim iWebDocID As Integer = xNullFunctions.iNull(dr.Item("WebDocID"), 0, True)
            ' The value written is the menu item's Checked state as it stands when Click runs.
            Dim bNewValue As Boolean = WebToolStripMenuItem.Checked

            Dim sDo As String = ""
            sSQL = "UPDATE WebDocs SET Web = " & xNullFunctions.bNull(bNewValue, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE WebDocID = " & xNullFunctions.iNull(iWebDocID, 1, True)
            ' The row's Web value changes only if the update succeeds. The grid is refreshed in
            ' either case, so after a failed update it shows the stored value.
            If Globals.DT.Update(sSQL, sDo) Then
                dr.Item("Web") = bNewValue
            End If

            gvDocs.RefreshData()
            gvDocs.BestFitColumns()
            Functions.AdjustColumnBestFit(gvDocs)
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as the Web handler, but for the Resale column.
    ''' </summary>
    Private Sub ResaleToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ResaleToolStripMenuItem.Click
        Dim sSQL As String = ""
        If gvDocs.FocusedRowHandle >= 0 And bIsSelectingFile = False Then
            Dim dr As DataRow = CType(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row

            Dim iWebDocID As Integer = xNullFunctions.iNull(dr.Item("WebDocID"), 0, True)
            Dim bNewValue As Boolean = ResaleToolStripMenuItem.Checked

            Dim sDo As String = ""
            sSQL = "UPDATE WebDocs SET Resale = " & xNullFunctions.bNull(bNewValue, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE WebDocID = " & xNullFunctions.iNull(iWebDocID, 1, True)
            If Globals.DT.Update(sSQL, sDo) Then
                dr.Item("Resale") = bNewValue
            End If

            gvDocs.RefreshData()
            gvDocs.BestFitColumns()
            Functions.AdjustColumnBestFit(gvDocs)
        End If
    End Sub

    Private Sub cmnuLinks_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuLinks.Opening
        ' Every item starts disabled and is enabled only by the checks below, so an unfocused tree
        ' leaves just Paste able to change.
        DeleteLinkToolStripMenuItem.Enabled = False
        RenameLinkToolStripMenuItem.Enabled = False
        AddLinkLibraryToolStripMenuItem.Enabled = False
        AddLinkToolStripMenuItem.Enabled = False
        SwitchLinkToolStripMenuItem.Enabled = False
        ShowHideLinksToolStripMenuItem.Enabled = False
        CutLinkToolStripMenuItem.Enabled = False
        If Not tlLinks.FocusedNode Is Nothing Then
            ' A node with ImageIndex 1 accepts new links. Any other node, including the root,
            ' accepts new libraries.
            AddLinkLibraryToolStripMenuItem.Enabled = (tlLinks.FocusedNode.ImageIndex <> 1)
            AddLinkToolStripMenuItem.Enabled = (tlLinks.FocusedNode.ImageIndex = 1)

            ' Delete, Cut, Rename and Switch need a non-root node that is not global. Show/Hide is
            ' enabled only for global nodes, and its text comes from the row's current Show value.
            If Not tlLinks.FocusedNode.ParentNode Is Nothing Then
                DeleteLinkToolStripMenuItem.Enabled = Not xNullFunctions.bNull(DirectCast(tlLinks.FocusedNode.Tag, DataRow).Item("IsGlobal"), 0, True)
                CutLinkToolStripMenuItem.Enabled = Not xNullFunctions.bNull(DirectCast(tlLinks.FocusedNode.Tag, DataRow).Item("IsGlobal"), 0, True)
                RenameLinkToolStripMenuItem.Enabled = ((Not tlLinks.FocusedNode.ParentNode Is Nothing) And Not xNullFunctions.bNull(DirectCast(tlLinks.FocusedNode.Tag, DataRow).Item("IsGlobal"), 0, True))

                If Not tlLinks.FocusedNode.ParentNode Is Nothing Then
                    SwitchLinkToolStripMenuItem.Enabled = ((True) And Not xNullFunctions.bNull(DirectCast(tlLinks.FocusedNode.Tag, DataRow).Item("IsGlobal"), 0, True))
                End If

                If xNullFunctions.bNull(DirectCast(tlLinks.FocusedNode.Tag, DataRow).Item("IsGlobal"), 0, True) = True Then
                    ShowHideLinksToolStripMenuItem.Enabled = True
                    If xNullFunctions.bNull(DirectCast(tlLinks.FocusedNode.Tag, DataRow).Item("Show"), 0, True) = True Then
                        ShowHideLinksToolStripMenuItem.Text = "Hide"
                    Else
                        ShowHideLinksToolStripMenuItem.Text = "Show"
                    End If
                Else
                    ShowHideLinksToolStripMenuItem.Text = "Show"
                End If
            End If
            ' The text offers the other type: StateImageIndex 0 offers "Folder", and any other
            ' value offers "Library".
            If tlLinks.FocusedNode.StateImageIndex = 0 Then
                SwitchLinkToolStripMenuItem.Text = "Switch type to 'Folder'"
            Else
                SwitchLinkToolStripMenuItem.Text = "Switch type to 'Library'"
            End If
        End If

        ' Paste depends only on whether either link clipboard format is present, not on which node
        ' is focused.
        PasteLinkToolStripMenuItem.Enabled = Clipboard.ContainsData("CopyLink:TreeNode") Or Clipboard.ContainsData("CutLink:TreeNode")
    End Sub

    Private Sub AddLinkLibraryToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddLinkLibraryToolStripMenuItem.Click
        AddLinkCategory(0)
    End Sub

    Private Sub AddLinkFolderToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddLinkFolderToolStripMenuItem.Click
        AddLinkCategory(1)
    End Sub

    ''' <summary>
    ''' ImageIndex 0 creates a library and 1 a folder. The value becomes both the node's icons and
    ''' the CategoryType column. With no node focused, the new category goes under rootLinkNode.
    ''' </summary>
    Private Sub AddLinkCategory(ImageIndex As Integer)
        Dim sSQL As String = ""
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = tlLinks.FocusedNode
        Dim strVal As String = ""
        Dim sDo As String = ""
        ' The new category inherits AuthType from a non-root parent that has a DataRow. Otherwise
        ' it keeps the default of 3.
        Dim iAuth As Integer = 3

        If tn Is Nothing Then
            tn = rootLinkNode
        End If

        If tn IsNot rootLinkNode Then
            If TypeOf tn.Tag Is DataRow Then
                iAuth = CType(tn.Tag, DataRow).Item("AuthType")
            End If
        End If

        strVal = InputBox("Please enter the name of the new " & IIf(ImageIndex = 0, "library", "folder") & ":", "Add New " & IIf(ImageIndex = 0, "Library", "Folder"), "")
        ' A blank or whitespace-only name adds nothing. The name is stored as typed, without
        ' trimming.
        If Not strVal.Trim = "" Then
            ' The node is appended before the insert, so tn.Nodes.Count already includes it and
            ' becomes DisplayOrder. For example, a parent with two children gives the new one
            ' order 3.
            Dim tnNew As DevExpress.XtraTreeList.Nodes.TreeListNode = tlLinks.AppendNode(New Object() {strVal}, tn)
            Dim i As Integer = tn.Nodes.Count
            Dim dr As DataRow = tn.Tag
            Dim iID As Integer = 0
            Dim MyDataSet As New DataSet

            ' A parent with no DataRow, such as the root, gives ParentID 0.
            If Not dr Is Nothing Then 'it's a library/folder
                iID = xNullFunctions.iNull(dr.Item("CategoryID"), 0, True)
            End If

            sSQL = "INSERT INTO CaliberWebHierarchy (ClientID, HierarchyType, ParentID, CategoryType, CategoryName, " &
                 "DisplayOrder, AuthType) VALUES (" & xNullFunctions.iNull(curClient.ClientID, 1, True) & ", 1, " & xNullFunctions.iNull(iID, 1, True) & ", " & ImageIndex & ", " & xNullFunctions.sNull(strVal, 1, True) & ", " & i & ", " & iAuth & ")"

            ' After the insert, iID is used as the new row's CategoryID in the SELECT below. If
            ' the insert fails, the node that was already appended is removed again.
            If Globals.DT.InsertUnique(sSQL, sDo, iID) Then
                'fill in the dataset
                sSQL = "SELECT 0 AS IsGlobal, 1 AS Show, CategoryID, ClientID, HierarchyType, ParentID, CategoryType, CategoryName, DisplayOrder, AuthType FROM CaliberWebHierarchy WHERE CategoryID = " & xNullFunctions.iNull(iID, 1, True)
                Globals.DT.SelectFill(sSQL, "DC", MyDataSet, sDo)

                ' Only the first returned row is used as the new node's Tag.
                For Each dRow As DataRow In MyDataSet.Tables("DC").Rows
                    tnNew.Tag = dRow
                    Exit For
                Next

                tnNew.ImageIndex = ImageIndex
                tnNew.StateImageIndex = ImageIndex
                tn.Expanded = True
                tlLinks.FocusedNode = tnNew
            Else
                tn.Nodes.Remove(tnNew)
            End If
        End If
    End Sub

End Class
