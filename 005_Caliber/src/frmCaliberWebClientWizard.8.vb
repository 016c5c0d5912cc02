' Handles the context-menu actions of the client document tree tlDocs and the toolbar actions of
' the document grid gvDocs on the web client wizard form. Tree actions switch a category between
' library and folder, rename it, copy or cut it by node Id through the clipboard and paste it
' under the focused node, and apply the settings chosen in frmWebDocSecurity to a category and
' every descendant through UpdateSecurity. Grid actions wrap the focused row's DataRow in a
' Document: viewing writes its downloaded bytes to a local file and opens it, while renaming and
' deleting send SQL strings to Globals.DT and then patch the bound row and the grid.
Imports Caliber.Common_Objects
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects
Imports CaliberData
Imports CommonClasses
Partial Public Class frmCaliberWebClientWizard
    Inherits System.Windows.Forms.Form

#Region "Treelist Functions"

    ''' <summary>
    ''' Switching flips the focused category between library (ImageIndex 0, CategoryType 0) and
    ''' folder (ImageIndex 1, CategoryType 1); the root node has no ParentNode and is left alone,
    ''' and global categories are refused.
    ''' </summary>
    Private Sub SwitchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SwitchToolStripMenuItem.Click
        If Not tlDocs.FocusedNode Is Nothing Then
            Dim mNode As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim mDR As DataRow
            Dim sTmp As String = ""

            mNode = tlDocs.FocusedNode
            mDR = mNode.Tag

            If Not mNode.ParentNode Is Nothing Then
                If xNullFunctions.bNull(mDR!IsGlobal, 0, True) Then
                    MsgBox("You cannot switch a global folder or library from the client dashboard.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Cannot Switch Global Categories")
                Else
                    Dim mSql As String
                    Dim iNew As Integer
                    ' A library becomes a folder with no further check, but a folder becomes a
                    ' library only while gvDocs shows no documents.
                    If mNode.ImageIndex = 0 Then
                        iNew = 1
                        mSql = "UPDATE CaliberWebHierarchy SET CategoryType = 1 WHERE CategoryID = " & xNullFunctions.iNull(CType(mNode.Tag, DataRow)!CategoryID, 1, True)
                    Else
                        If gvDocs.RowCount > 0 Then
                            MsgBox("You cannot switch a Folder to a Library if there are documents already in the folder.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Switch Action Failure")
                            Exit Sub
                        Else
                            iNew = 0
                            mSql = "UPDATE CaliberWebHierarchy SET CategoryType = 0 WHERE CategoryID = " & xNullFunctions.iNull(CType(mNode.Tag, DataRow)!CategoryID, 1, True)
                        End If
                    End If
                    ' The icons change only when Update returns True, so the tree keeps matching
                    ' the stored CategoryType; a failure that leaves sTmp empty passes silently.
                    If Globals.DT.Update(mSql, sTmp) Then
                        mNode.ImageIndex = iNew
                        mNode.StateImageIndex = iNew
                    ElseIf sTmp <> "" Then
                        MsgBox("An error occurred while switching this category.  The error was:  " & sTmp, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Switch Action Failure")
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub ShowHideToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHideToolStripMenuItem.Click
        DocsShowHide()
    End Sub

    ''' <summary>
    ''' MoveDocNode gets -1 to move the focused node up and 1 to move it down.
    ''' </summary>
    Private Sub MoveUpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveUpToolStripMenuItem.Click
        If Not tlDocs.FocusedNode Is Nothing Then
            Dim mNode As DevExpress.XtraTreeList.Nodes.TreeListNode = tlDocs.FocusedNode
            MoveDocNode(mNode, -1)
        End If
    End Sub

    Private Sub MoveDownToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveDownToolStripMenuItem.Click
        If Not tlDocs.FocusedNode Is Nothing Then
            Dim mNode As DevExpress.XtraTreeList.Nodes.TreeListNode = tlDocs.FocusedNode
            MoveDocNode(mNode, 1)
        End If
    End Sub


    ''' <summary>
    ''' The clipboard is cleared first so only one of the two formats can be present; paste tests
    ''' "Copy:TreeNode" before "Cut:TreeNode", so a leftover copy entry would turn a later cut into
    ''' a copy. Only the node Id is stored, and the root node is never placed on the clipboard.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        System.Windows.Forms.Clipboard.Clear()
        If Not tlDocs.FocusedNode Is Nothing AndAlso Not tlDocs.FocusedNode.ParentNode Is Nothing Then
            System.Windows.Forms.Clipboard.SetData("Copy:TreeNode", tlDocs.FocusedNode.Id)
        End If
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        System.Windows.Forms.Clipboard.Clear()
        If Not tlDocs.FocusedNode Is Nothing AndAlso Not tlDocs.FocusedNode.ParentNode Is Nothing Then
            ' Cut refuses global categories like switch does; copy has no such test, so a global
            ' category can still be copied.
            If xNullFunctions.bNull(CType(tlDocs.FocusedNode.Tag, DataRow)!IsGlobal, 0, True) Then
                MsgBox("You cannot cut a global category from the client dashboard.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Cannot Cut Global Category")
            Else
                System.Windows.Forms.Clipboard.SetData("Cut:TreeNode", tlDocs.FocusedNode.Id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Paste adds a clone of the clipboard node under the focused node; for a cut the original is
    ''' first removed from its parent, so the tree shows a move.
    ''' </summary>
    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        If Not tlDocs.FocusedNode Is Nothing Then
            Dim mNode As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim mSour As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim mDest As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim mPar As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim bCut As Boolean = False
            Dim lngID As IntPtr = Nothing
            Dim sTmp As String = ""

            mNode = tlDocs.FocusedNode

            ' A missing entry gives CInt(Nothing) = 0, so IntPtr.Zero (equal to Nothing) means no
            ' Id of that format; the cut format is read only when no copy Id was found, and bCut
            ' records which one was used.
            lngID = New IntPtr(CInt(System.Windows.Forms.Clipboard.GetData("Copy:TreeNode")))
            If lngID = Nothing Then
                lngID = New IntPtr(CInt(System.Windows.Forms.Clipboard.GetData("Cut:TreeNode")))
                If lngID <> Nothing Then bCut = True
            End If
            If lngID <> Nothing Then
                mSour = tlDocs.FindNodeByID(lngID)
                ' If no node in tlDocs has the stored Id, the paste is dropped.
                If mSour Is Nothing Then Exit Sub
                mDest = mSour.Clone

                mPar = mSour.ParentNode
                If bCut Then
                    mPar.Nodes.Remove(mSour)
                End If

                ' Pasting a copy back into its own parent sets column 0 to "Copy of <name>" so the
                ' two siblings can be told apart; a cut into the same parent keeps its name.
                If mNode Is mPar And bCut = False Then
                    mDest.SetValue(0, "Copy of " & mDest.GetValue(0))
                End If

                mNode.Nodes.Add(mDest)
                mNode.Expanded = True

                ' After a cut the stored procedure runs with the moved category's CategoryID and
                ' the current client Id; a copy runs no statement here.
                If bCut Then
                    Globals.DT.ExecuteSQL("EXEC ReCalcDisplayOrdersForCaliberWebHierarchyAndFiles " & AlmeVo.xNullFunctions.iNull(CType(mSour.Tag, DataRow)!CategoryID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(mCurClient.ClientID, 1, True), sTmp, Nothing)
                End If
            End If
        End If
    End Sub

    Private Sub RenameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem.Click
        If Not tlDocs.FocusedNode Is Nothing Then
            ' AndAlso skips the IsGlobal test for the root, and the next test then skips the root
            ' entirely, so only child categories can be renamed.
            If Not tlDocs.FocusedNode.ParentNode Is Nothing AndAlso xNullFunctions.bNull(CType(tlDocs.FocusedNode.Tag, DataRow)!IsGlobal, 0, True) Then
                MsgBox("You cannot rename a global category.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Cannot Rename Global Category")
            Else
                If Not tlDocs.FocusedNode.ParentNode Is Nothing Then
                    Dim mNode As DevExpress.XtraTreeList.Nodes.TreeListNode
                    Dim sNewStr As String
                    Dim sSql As String
                    Dim sTmp As String = ""

                    mNode = tlDocs.FocusedNode
                    sNewStr = InputBox("Enter new " & IIf(mNode.ImageIndex = 0, "library", "folder") & " name:", "Rename " & IIf(mNode.ImageIndex = 0, "Library", "Folder"), mNode.GetDisplayText(0))
                    ' InputBox returns an empty string both for a cleared box and for Cancel, so
                    ' cancelling also shows this message.
                    If sNewStr = "" Then
                        MsgBox("You cannot have a blank " & IIf(mNode.ImageIndex = 0, "library", "folder") & " name.  Please try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Validation Error")
                    Else
                        ' An unchanged name sends no update, and the node text is set only after
                        ' Update returns True.
                        If sNewStr <> mNode.GetDisplayText(0) Then
                            sSql = "UPDATE CaliberWebHierarchy SET CategoryName = " & xNullFunctions.sNull(sNewStr, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE CategoryID = " & xNullFunctions.iNull(CType(mNode.Tag, DataRow)!CategoryID, 1, True)
                            If Globals.DT.Update(sSql, sTmp) Then
                                mNode.SetValue(0, sNewStr)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        DocsDelete()
    End Sub

    Private Sub SecurityToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecurityToolStripMenuItem.Click
        If Not tlDocs.FocusedNode Is Nothing Then
            Dim f As frmWebDocSecurity

            ' A category opens the dialog with its own AuthType and CategoryID; the root borrows
            ' its first child's AuthType with category 0, or passes 7 when it has no children.
            If Not tlDocs.FocusedNode.ParentNode Is Nothing Then
                f = New frmWebDocSecurity(CType(tlDocs.FocusedNode.Tag, DataRow)!AuthType, mCurClient.ClientID, 0, CType(tlDocs.FocusedNode.Tag, DataRow)!CategoryID)
            Else
                If tlDocs.FocusedNode.Nodes.Count > 0 Then
                    f = New frmWebDocSecurity(CType(tlDocs.FocusedNode.Nodes(0).Tag, DataRow)!AuthType, mCurClient.ClientID, 0, 0)
                Else
                    f = New frmWebDocSecurity(7, mCurClient.ClientID, 0, 0)
                End If
            End If

            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The focused node goes in with bDocument True, so the contact-group links below
                ' are written with ItemType 0.
                UpdateSecurity(tlDocs.FocusedNode, f, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes one security setting to the node passed in and then recurses into each child, so a
    ''' whole subtree ends with the same AuthType and contact-group links; a node with no Tag, such
    ''' as the root, is not written but its children are.
    ''' </summary>
    Private Sub UpdateSecurity(ByRef pn As DevExpress.XtraTreeList.Nodes.TreeListNode, ByRef f As frmWebDocSecurity, ByVal bDocument As Boolean)
        Dim lngID As Integer = 0
        Dim lngAuth As Integer = 3
        Dim sSql As String
        Dim sTmp As String = ""

        ' CInt(True) is -1 in VB, so Math.Abs turns each check box into 0 or 1: owners alone gives
        ' 2, client contacts alone gives 4, both give 6, neither gives 0. The starting value 3 is
        ' always replaced.
        lngAuth = 2 * Math.Abs(CInt(f.chkOwners.Checked)) + 4 * Math.Abs(CInt(f.chkClientContacts.Checked))

        If Not pn.Tag Is Nothing Then
            lngID = CType(pn.Tag, DataRow)!CategoryID
            ' Global categories leave their CaliberWebHierarchy row untouched; this client's
            ' AuthType goes into CaliberWebHierarchy_ClientExceptions instead.
            If xNullFunctions.bNull(CType(pn.Tag, DataRow)!IsGlobal, 0, True) Then
                sSql = "UPDATE CaliberWebHierarchy_ClientExceptions SET AuthType = " & xNullFunctions.iNull(lngAuth, 1, True) & " WHERE CategoryID = " & xNullFunctions.iNull(lngID, 1, True) & " AND ClientID = " & xNullFunctions.iNull(mCurClient.ClientID, 1, True)
            Else
                sSql = "UPDATE CaliberWebHierarchy SET AuthType = " & xNullFunctions.iNull(lngAuth, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE CategoryID = " & xNullFunctions.iNull(lngID, 1, True)
            End If
            Globals.DT.Update(sSql, sTmp)
            ' The cached row gets the new AuthType whatever Update returned, so later reads of the
            ' node's Tag see the new value.
            CType(pn.Tag, DataRow)!AuthType = lngAuth

            ' Existing links for this client, item type and item are deleted first so the inserts
            ' replace the old selection; when client contacts are off or rgCC is not on index 1,
            ' the item ends with no group links.
            sSql = "DELETE FROM LinkClientContactGroupToWebItem WHERE ClientID = " & xNullFunctions.iNull(mCurClient.ClientID, 1, True) & " AND ItemType = " & IIf(bDocument, 0, 1) & " AND ItemID = " & xNullFunctions.iNull(lngID, 1, True)
            Globals.DT.Delete(sSql, sTmp, 0)

            If f.chkClientContacts.Checked And f.rgCC.SelectedIndex = 1 Then
                With f.clstGroups
                    Dim mLI As ListItem
                    For Each mLI In .Items
                        ' Each checked ListItem's Value becomes one ContactGroupID row for this
                        ' item.
                        If .GetItemChecked(.Items.IndexOf(mLI)) Then
                            sSql = "INSERT INTO LinkClientContactGroupToWebItem (ClientID, ItemType, ContactGroupID, ItemID) VALUES (" & xNullFunctions.iNull(mCurClient.ClientID, 1, True) & ", " & IIf(bDocument, 0, 1) & ", " & xNullFunctions.iNull(mLI.Value, 1, True) & ", " & xNullFunctions.iNull(lngID, 1, True) & ")"
                            Globals.DT.Insert(sSql, sTmp)
                        End If
                    Next
                End With
            End If
        End If
        Dim mNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        For Each mNode In pn.Nodes
            UpdateSecurity(mNode, f, bDocument)
        Next

        ' Children recurse before this call, so ShowSecurityStatus runs once per visited node and
        ' the call for the node where the recursion began comes last.
        ShowSecurityStatus(lngAuth, bDocument)

    End Sub

#End Region

#Region "Files Functions"

    Private Sub barBtnFilesView_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barBtnFilesView.ItemClick
        FilesViewDocument()
    End Sub

    Private Sub FilesViewDocument()
        Try
            If gvDocs.FocusedRowHandle >= 0 Then
                Dim mDR As DataRow = CType(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row
                Dim mDoc As New Document(mDR)
                ' For document ID 42 with extension pdf the target is gUserSettingsPath &
                ' "Documents\Doc_42.pdf".
                Dim mFileName As String = gUserSettingsPath & "Documents\Doc_" & mDoc.ID & "." & mDoc.Extension

                ' Only saved documents (ID > 0) are opened, and only generated bundles or ordinary
                ' documents flagged DisplayOnWeb.
                If mDoc.ID > 0 AndAlso (mDoc.ItemType = ObjectTypes.WebDocument_Generated_Bundle Or (mDoc.ItemType = ObjectTypes.Document And mDoc.DisplayOnWeb)) Then
                    ' The old copy is deleted so stale content is not shown; if deleting throws,
                    ' for example because the file is still open, the name becomes Doc_42_tmp.pdf
                    ' instead.
                    If System.IO.File.Exists(mFileName) Then
                        Try
                            System.IO.File.Delete(mFileName)
                        Catch ex As Exception
                            mFileName = mFileName.Replace("." & mDoc.Extension, "_tmp." & mDoc.Extension)
                        End Try
                    End If
                    If Not System.IO.Directory.Exists(gUserSettingsPath & "Documents") Then
                        System.IO.Directory.CreateDirectory(gUserSettingsPath & "Documents")
                    End If
                    Dim mFileData() As Byte = Nothing
                    Dim sTmp As String = ""

                    ' When DownloadObject returns True the bytes in mFileData are written with
                    ' FileMode.Create, which replaces any existing content, and Explorer then
                    ' opens the file with the program tied to its extension.
                    If Globals.DT.DownloadObject(mFileData, "Documents", "DocumentID", "DocBLOB", mDoc.ID, sTmp) Then
                        Dim fs As New IO.FileStream(mFileName, IO.FileMode.Create)
                        fs.Write(mFileData, 0, mFileData.Length)
                        fs.Close()
                        fs.Dispose()
                        Shell("Explorer.exe """ & mFileName & """", AppWinStyle.NormalFocus)
                    ElseIf sTmp <> "" Then
                        MsgBox("An error occurred while opening this document.  The error was:  " & sTmp, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Document Error")
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Sub barBtnFilesAdd_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barBtnFilesAdd.ItemClick
        DocsAdd()
    End Sub

    Private Sub barBtnFilesRename_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barBtnFilesRename.ItemClick
        FilesRename()
    End Sub

    ''' <summary>
    ''' Renames the focused document's DocTitle; a blank, whitespace-only or unchanged name sends
    ''' nothing.
    ''' </summary>
    Private Sub FilesRename()
        Try
            If gvDocs.FocusedRowHandle >= 0 Then
                Dim mDR As DataRow = CType(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row
                Dim mDoc As New Document(mDR)
                Dim sNewName As String = InputBox("Please enter the new name for this document:", "Rename Document", mDoc.DocTitle)
                Dim sTmp As String = ""
                If sNewName.Trim <> "" And sNewName <> mDoc.DocTitle Then
                    Dim sSql As String = "UPDATE Documents SET DocTitle = " & xNullFunctions.sNull(sNewName, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE DocumentID = " & xNullFunctions.iNull(mDoc.ID, 1, True)
                    If Globals.DT.Update(sSql, sTmp) Then
                        ' The DataRow is changed in place, so the grid shows the new title after
                        ' RefreshData without reloading, and the columns are refitted to the new
                        ' width.
                        mDR("DocTitle") = sNewName
                        gvDocs.RefreshData()
                        gvDocs.BestFitColumns()
                        AdjustColumnBestFit(gvDocs)
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Sub barBtnFilesDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barBtnFilesDelete.ItemClick
        FilesDelete()
    End Sub

    Private Sub FilesDelete()
        Try
            If gvDocs.FocusedRowHandle >= 0 Then
                If MsgBox("Are you sure you want to delete this document?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                    Dim mDR As DataRow = CType(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row
                    Dim mDoc As New Document(mDR)
                    Dim sTmp As String = ""
                    ' Removal from this client's portal marks the WebDocs row for this client as
                    ' deleted. The Documents record stays and has DisplayOnWeb cleared once no other
                    ' client lists it.
                    Dim sSql As String = "UPDATE WebDocs SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE DocID = " & xNullFunctions.iNull(mDoc.ID, 1, True) & " AND ClientID = " & xNullFunctions.iNull(mCurClient.ClientID, 1, True)

                    If Globals.DT.Update(sSql, sTmp) Then
                        ' This runs after the WebDocs update, so this client's row already has
                        ' IsDeleted = 1 and no longer counts in the NOT EXISTS test.
                        sSql = "UPDATE Documents SET DisplayOnWeb = 0, LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE DocumentID = " & xNullFunctions.iNull(mDoc.ID, 1, True) & " AND NOT EXISTS (SELECT 1 FROM WebDocs WHERE WebDocs.DocID = Documents.DocumentID AND WebDocs.IsDeleted = 0)"
                        Globals.DT.Update(sSql, sTmp)

                        ' Marks the document in the cached client documents as no longer shown on
                        ' this client's web site.
                        For Each oD As Document In gCore.CurrentClient.Documents
                            ' The scan stops at the first cached Document with the same ID.
                            If oD.ID = mDoc.ID Then
                                oD.DisplayOnWeb = False
                                Exit For
                            End If
                        Next

                        ' Removing the row from the DataTable bound to gcDocs takes it out of the
                        ' grid at once; the columns are then refitted.
                        CType(gcDocs.DataSource, DataTable).Rows.Remove(mDR)
                        gvDocs.RefreshData()
                        gvDocs.BestFitColumns()
                        AdjustColumnBestFit(gvDocs)
                    End If

                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
        End Try
    End Sub


    ''' <summary>
    ''' FilesMoveRow gets -1 to move the focused document up and 1 to move it down.
    ''' </summary>
    Private Sub barBtnFilesUp_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barBtnFilesUp.ItemClick
        FilesMoveRow(-1)
    End Sub

    Private Sub barBtnFilesDown_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barBtnFilesDown.ItemClick
        FilesMoveRow(1)
    End Sub

#End Region

End Class
