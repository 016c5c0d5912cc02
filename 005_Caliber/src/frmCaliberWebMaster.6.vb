' Part of the web-content administration form: it loads the links of a chosen link category into a
' grid, and it handles the context menus of the document tree, the document grid and the link
' tree. Tree nodes carry a DataRow in Tag with CategoryID and AuthType. StateImageIndex 0 marks a
' library and 1 a folder, and every menu's enabled state is worked out from that value when the
' menu opens. Each change is sent to the database through DT as an SQL string, and the tree node
' or grid row is then set to match whether that call succeeded. Copy and Cut put a node Id on the
' clipboard under custom formats, and the Opening handlers check for those formats to enable
' Paste.
Imports DevExpress.Data.Filtering.Helpers
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Nodes.Operations
Imports AlmeVo.xNullFunctions
Imports SharedObjects.Globals
Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms.ListView
Partial Public Class frmCaliberWebMaster
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Fills gcLinks with the non-deleted, client-0 links of the category in the focused tlLinks
    ''' node, sorted by DisplayOrder. Each row gets two computed text columns, and the grid then
    ''' shows only Type, LinkText and Link, in that order.
    ''' </summary>
    Private Sub LoadLinks()

        Dim sSql As String = ""
        Try
            Dim ds As New DataSet
            Dim sCaller As String = ""
            Dim nCat As Integer = 0
            Dim nAuthType As Integer = -1
            ' Cleared before the checks below, so it stays empty even when the method exits early.
            sbLinkMain.Text = ""
            If tlLinks.FocusedNode Is Nothing Then Exit Sub
            ' The root node (no parent) and nodes without a tagged DataRow are skipped, and the
            ' grid keeps whatever it showed before. Only real category nodes supply a CategoryID
            ' and AuthType.
            If tlLinks.FocusedNode.ParentNode IsNot Nothing And tlLinks.FocusedNode.Tag IsNot Nothing Then
                nCat = CInt(CType(tlLinks.FocusedNode.Tag, System.Data.DataRow).Item("CategoryID"))
                nAuthType = CInt(CType(tlLinks.FocusedNode.Tag, System.Data.DataRow).Item("AuthType"))
            Else
                Exit Sub
            End If
            ShowSecurityStatus(nAuthType, False)
            sSql = "SELECT * FROM WebLinks WHERE CategoryID = " & iNull(nCat, 1) & " AND ClientID = 0 AND IsDeleted = 0 ORDER BY DisplayOrder"
            DT.SelectFill(sSql, "Links", ds, sCaller)

            ' Type and Link are not database columns. They are added after the fill so the loop
            ' below can fill them for display.
            ds.Tables("Links").Columns.Add(New DataColumn("Type", GetType(String)))
            ds.Tables("Links").Columns.Add(New DataColumn("Link", GetType(String)))

            ds.AcceptChanges()

            For Each dr As DataRow In ds.Tables("Links").Rows
                ' Turns the numeric LinkType into the name of the matching LinkTypes member. A
                ' value with no matching member gives Nothing, which leaves the cell empty.
                dr.Item("Type") = [Enum].GetName(GetType(Common_Objects.WebLink.LinkTypes), iNull(dr.Item("LinkType")))
                ' LinkType 0 becomes a mailto link built from Emails and SubjectLine. Any other
                ' type shows the URL. For example, Emails "list" with SubjectLine "Renewal" gives
                ' "mailto:list?Subject=Renewal". With a blank subject the "?Subject=" part is left
                ' off, giving "mailto:list".
                dr.Item("Link") = IIf(iNull(dr.Item("LinkType")) = 0,
                                      "mailto:" & dr.Item("Emails") & IIf(sNull(dr.Item("SubjectLine")) <> "", "?Subject=" & sNull(dr.Item("SubjectLine")), ""),
                                      sNull(dr.Item("URL")))
            Next

            gcLinks.DataSource = ds.Tables("Links")

            Dim s As String() = {"Type", "LinkText", "Link"}
            Dim sSub As String() = {"Type"}
            Dim sSubR As String() = {""}

            ' IndexOf gives -1 for any field not in s, which hides it. Type, LinkText and Link get
            ' positions 0, 1 and 2. Only visible columns get a caption from FixColumnHeader, and
            ' Type is centred.
            For Each gc As GridColumn In gvLinks.Columns
                gc.VisibleIndex = s.ToList.IndexOf(gc.FieldName)
                gc.Visible = s.Contains(gc.FieldName)
                If gc.Visible Then gc.Caption = FixColumnHeader(gc.FieldName)
                If sSub.Contains(gc.FieldName) Then
                    gc.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                    gc.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                End If
                If sSubR.Contains(gc.FieldName) Then
                    gc.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Far
                    gc.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Far
                End If
            Next

            gvLinks.BestFitColumns()
            AdjustColumnBestFit(gvLinks)
        Catch ex As Exception
            Dim sMsg As String = ex.Message
            ' The grid is cleared so it doesn't keep showing links from the previously selected
            ' category after a failed load.
            gcLinks.DataSource = Nothing
            MsgBox("An error occurred while loading the links.  The error was:  " & sMsg, vbExclamation + vbOKOnly, "Load Failed")
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the document tree menu from the focused node. Rename and Switch need a non-root
    ''' node. A library (state 0) or the root can take new libraries, and only a folder (state 1)
    ''' can take documents.
    ''' </summary>
    Private Sub cmnuDocs_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuDocs.Opening
        If tlDocs.FocusedNode Is Nothing Then
            DeleteToolStripMenuItem.Enabled = False
            RenameToolStripMenuItem.Enabled = False
        Else
            DeleteToolStripMenuItem.Enabled = tlDocs.FocusedNode IsNot Nothing
            RenameToolStripMenuItem.Enabled = tlDocs.FocusedNode IsNot Nothing And tlDocs.FocusedNode.ParentNode IsNot Nothing
        End If

        AddLibraryToolStripMenuItem.Enabled = False
        AddDocumentToolStripMenuItem.Enabled = False
        SwitchToolStripMenuItem.Enabled = False
        If tlDocs.FocusedNode IsNot Nothing Then
            AddLibraryToolStripMenuItem.Enabled = tlDocs.FocusedNode.StateImageIndex <> 1
            AddDocumentToolStripMenuItem.Enabled = tlDocs.FocusedNode.StateImageIndex = 1
            If tlDocs.FocusedNode.ParentNode IsNot Nothing Then SwitchToolStripMenuItem.Enabled = True
            ' The menu text offers the opposite of the node's current type, matching what the
            ' Switch handler will do.
            If tlDocs.FocusedNode.StateImageIndex = 0 Then
                SwitchToolStripMenuItem.Text = "Switch type to 'Folder'"
            Else
                SwitchToolStripMenuItem.Text = "Switch type to 'Library'"
            End If
        End If

        ' Paste is enabled only while the clipboard holds one of the formats set by the Copy or
        ' Cut handlers below.
        PasteToolStripMenuItem.Enabled = Clipboard.ContainsData("Copy:TreeListNode") Or Clipboard.ContainsData("Cut:TreeListNode")
    End Sub

    Private Sub AddLibraryToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles AddLibraryToolStripMenuItem.Click
        AddCategory(0)
    End Sub

    Private Sub AddFolderToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles AddFolderToolStripMenuItem.Click
        AddCategory(1)
    End Sub

    ''' <summary>
    ''' Adds a library (ImageIndex 0) or folder (1) under the focused node, or under rootNode when
    ''' nothing is focused. A new node under the root gets AuthType 3. Under a tagged category it
    ''' takes the parent's AuthType instead.
    ''' </summary>
    Private Sub AddCategory(ImageIndex As Integer)
        Dim tnParent As DevExpress.XtraTreeList.Nodes.TreeListNode = tlDocs.FocusedNode
        Dim sText As String = ""
        Dim sError As String = ""
        Dim nAuthType As Integer = 3
        Dim sSql As String = ""
        If tnParent Is Nothing Then tnParent = rootNode
        If tnParent IsNot rootNode Then
            If TypeOf tnParent.Tag Is DataRow Then
                nAuthType = CInt(CType(tnParent.Tag, System.Data.DataRow).Item("AuthType"))
            End If
        End If
        sText = InputBox("Please enter the name of the new " & IIf(ImageIndex = 0, "library", "folder") & ":", "Add New " & IIf(ImageIndex = 0, "Library", "Folder"))

        ' A blank or whitespace-only name does nothing. Cancelling the InputBox also returns an
        ' empty string.
        If sText.Trim <> "" Then
            ' The node is appended before the insert so that the parent's child count includes it.
            ' It is removed again below if the insert fails.
            Dim tnNew As DevExpress.XtraTreeList.Nodes.TreeListNode = tlDocs.AppendNode(New Object() {sText}, tnParent)
            ' Counted after the append, so DisplayOrder is the new node's 1-based position. A
            ' parent that already had 2 children gives 3.
            Dim n As Integer = tnParent.Nodes.Count
            Dim drTag As System.Data.DataRow = tnParent.Tag
            Dim nCat As Integer = 0
            Dim ds As New DataSet

            ' A parent with no DataRow tag, such as the root, leaves nCat at 0, and that becomes
            ' the ParentID.
            If drTag IsNot Nothing Then
                nCat = iNull(drTag.Item("CategoryID"))
            End If

            sSql = "INSERT INTO CaliberWebHierarchy (ClientID, HierarchyType, ParentID, CategoryType, CategoryName, DisplayOrder, AuthType) VALUES (0, 0, " & iNull(nCat, 1) & ", " & ImageIndex & ", " & sNull(sText, 1) & ", " & n & ", " & nAuthType & ")"

            ' nCat is passed to InsertUnique and then used as the key for reading the row back.
            ' The lookup therefore uses whatever value InsertUnique leaves in nCat.
            If DT.InsertUnique(sSql, sError, nCat) Then
                sSql = "SELECT * FROM CaliberWebHierarchy WHERE CategoryID = " & iNull(nCat, 1)

                DT.SelectFill(sSql, "DC", ds, sError)

                ' Only the first returned row is used as the node's Tag. If nothing comes back,
                ' Tag stays Nothing.
                For Each dr As DataRow In ds.Tables("DC").Rows
                    tnNew.Tag = dr
                    Exit For
                Next

                ' ImageIndex and StateImageIndex are kept equal, because the menu and switch logic
                ' read StateImageIndex as the node's type.
                tnNew.ImageIndex = ImageIndex
                tnNew.StateImageIndex = ImageIndex
                tnParent.Expanded = True
                tlDocs.FocusedNode = tnNew
                UpdateClients()
            Else
                tlDocs.DeleteNode(tnNew)
                MsgBox("An error occurred while adding the " & IIf(ImageIndex = 0, "library", "folder") & ".  The error was:  " & sError, vbExclamation + vbOKOnly, "Add Failed")
            End If


        End If
    End Sub

    Private Sub AddDocumentToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles AddDocumentToolStripMenuItem.Click, AddNewDocumentToolStripMenuItem.Click
        AddDocument()
    End Sub

    ''' <summary>
    ''' Toggles a non-root category between library (0) and folder (1), both in the tree and in
    ''' CategoryType. The root node is never switched.
    ''' </summary>
    Private Sub SwitchToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles SwitchToolStripMenuItem.Click
        Dim sSql As String = ""

        If tlDocs.FocusedNode IsNot Nothing Then
            Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = tlDocs.FocusedNode
            Dim sCaller As String = ""

            If tn.ParentNode IsNot Nothing Then
                If tn.StateImageIndex = 0 Then
                    tn.ImageIndex = 1
                    tn.StateImageIndex = 1
                    sSql = "UPDATE CaliberWebHierarchy SET CategoryType = 1 WHERE CategoryID = " & iNull(CType(tn.Tag, System.Data.DataRow).Item("CategoryID"), 1)
                Else
                    ' A folder is not turned into a library while the document grid has any rows.
                    If gvDocs.RowCount > 0 Then
                        MsgBox("You cannot switch a Folder to a Library if there are documents already in the folder.", vbExclamation + vbOKOnly, "Switch Action Failure")
                        Exit Sub
                    Else
                        tn.ImageIndex = 0
                        tn.StateImageIndex = 0
                        sSql = "UPDATE CaliberWebHierarchy SET CategoryType = 0 WHERE CategoryID = " & iNull(CType(tn.Tag, System.Data.DataRow).Item("CategoryID"), 1)
                    End If
                End If

                If Not DT.Update(sSql, sCaller) Then
                    ' Reverts the node after a failed update. StateImageIndex already holds the
                    ' new type, so 1 minus it gives the old one. For example, after switching 0 to
                    ' 1, a failure gives 1 - 1 = 0 for both indexes again.
                    tn.ImageIndex = 1 - tn.StateImageIndex
                    tn.StateImageIndex = tn.ImageIndex
                    MsgBox("An error occurred while switching the type.", vbExclamation + vbOKOnly, "Switch Action Failure")
                End If
            End If
        End If
    End Sub

    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        ' Clearing first means the clipboard holds only one of the Copy or Cut formats at a time.
        ' The root node is never placed on it.
        Clipboard.Clear()
        If tlDocs.FocusedNode IsNot Nothing Then
            If tlDocs.FocusedNode.ParentNode IsNot Nothing Then
                ' Only the node's Id is stored, not the node itself. The Id refers to the node
                ' within tlDocs.
                Clipboard.SetData("Copy:TreeListNode", tlDocs.FocusedNode.Id)
            End If
        End If
    End Sub

    Private Sub CutToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles CutToolStripMenuItem.Click
        Clipboard.Clear()
        If tlDocs.FocusedNode IsNot Nothing Then
            If tlDocs.FocusedNode.ParentNode IsNot Nothing Then
                Clipboard.SetData("Cut:TreeListNode", tlDocs.FocusedNode.Id)
            End If
        End If
    End Sub

    Private Sub PasteToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles PasteToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Renames a non-root category. The prompt says library or folder based on ImageIndex, and the
    ''' current display text is offered as the default answer.
    ''' </summary>
    Private Sub RenameToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles RenameToolStripMenuItem.Click
        Dim sSql As String = ""

        If tlDocs.FocusedNode IsNot Nothing Then
            If tlDocs.FocusedNode.ParentNode IsNot Nothing Then
                Dim sCaller As String = ""
                Dim sNew As String = InputBox("Enter new " & IIf(tlDocs.FocusedNode.ImageIndex = 0, "library", "folder") & " name:", "Rename " & IIf(tlDocs.FocusedNode.ImageIndex = 0, "Library", "Folder"), tlDocs.FocusedNode.GetDisplayText(0))

                If sNew.Trim = "" Then
                    MsgBox("You cannot have a blank " & IIf(tlDocs.FocusedNode.ImageIndex = 0, "library", "folder") & " name.  Please try again.", vbExclamation + vbOKOnly, "Validation Error")
                    Exit Sub
                End If

                ' An unchanged name sends no update. The tree text changes only after the database
                ' update succeeds, so a failure leaves the old name showing.
                If sNew <> tlDocs.FocusedNode.GetDisplayText(0) Then
                    sSql = "UPDATE CaliberWebHierarchy SET CategoryName = " & sNull(sNew, 1) & ", LastModified = GETDATE(), ModifiedBy = " & iNull(gUsr.RefID, 1) & " WHERE CategoryID = " & iNull(CType(tlDocs.FocusedNode.Tag, System.Data.DataRow).Item("CategoryID"), 1)

                    If DT.Update(sSql, sCaller) Then
                        tlDocs.FocusedNode.SetValue(0, sNew)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        DocsDelete()
    End Sub

    ''' <summary>
    ''' Opens the security dialog with a starting AuthType and category. A non-root node uses its
    ''' own values. The root uses the first child's AuthType with category 0, or the fixed value 7
    ''' when it has no children.
    ''' </summary>
    Private Sub SecurityToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles SecurityToolStripMenuItem.Click
        If tlDocs.FocusedNode IsNot Nothing Then
            Dim dlgSec As frmWebDocSecurity

            If tlDocs.FocusedNode.ParentNode IsNot Nothing Then
                dlgSec = New frmWebDocSecurity(CInt(CType(tlDocs.FocusedNode.Tag, System.Data.DataRow).Item("AuthType")), 0, 0, CInt(CType(tlDocs.FocusedNode.Tag, System.Data.DataRow).Item("CategoryID")))
            ElseIf tlDocs.FocusedNode.Nodes.Count > 0 Then
                dlgSec = New frmWebDocSecurity(CInt(CType(tlDocs.FocusedNode.Nodes(0).Tag, System.Data.DataRow).Item("AuthType")), 0, 0, 0)
            Else
                dlgSec = New frmWebDocSecurity(7, 0, 0, 0)
            End If

            If dlgSec.ShowDialog = Windows.Forms.DialogResult.OK Then
                UpdateSecurity(tlDocs.FocusedNode, dlgSec, True, True)
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            dlgSec.Dispose()
        End If
    End Sub

    ' File Functions
    Private Sub cmnuFiles_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuFiles.Opening
        ' A negative FocusedRowHandle means no data row is focused, so every row action is
        ' disabled.
        ViewDocumentToolStripMenuItem.Enabled = gvDocs.FocusedRowHandle >= 0
        EditNameToolStripMenuItem.Enabled = gvDocs.FocusedRowHandle >= 0
        DeleteDocumentToolStripMenuItem.Enabled = gvDocs.FocusedRowHandle >= 0
        UploadReplacementFileToolStripMenuItem.Enabled = gvDocs.FocusedRowHandle >= 0
        MoveUpToolStripMenuItem1.Enabled = False
        MoveDownToolStripMenuItem1.Enabled = False
        If gvDocs.FocusedRowHandle >= 0 Then
            ' Move Up is off for the first row and Move Down for the last one. With 5 rows, handle
            ' 4 gives 4 < 4, so Move Down is disabled.
            MoveUpToolStripMenuItem1.Enabled = gvDocs.FocusedRowHandle > 0
            MoveDownToolStripMenuItem1.Enabled = gvDocs.FocusedRowHandle < (gvDocs.RowCount - 1)
            Dim dr As DataRow = CType(gvDocs.GetRow(gvDocs.FocusedRowHandle), System.Data.DataRowView).Row
            ' The check marks show the focused row's current Web and Resale flags. The click
            ' handlers below save those flags.
            WebToolStripMenuItem.Checked = CBool(bNull(dr.Item("Web")))
            ResaleToolStripMenuItem.Checked = CBool(bNull(dr.Item("Resale")))
        End If

        CopyDocumentToolStripMenuItem.Enabled = DeleteDocumentToolStripMenuItem.Enabled
    End Sub

    Private Sub ViewDocumentToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ViewDocumentToolStripMenuItem.Click
        FilesView()
    End Sub

    Private Sub EditNameToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles EditNameToolStripMenuItem.Click
        FilesRename()
    End Sub

    Private Sub UploadReplacementFileToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles UploadReplacementFileToolStripMenuItem.Click
        If gvDocs.FocusedRowHandle >= 0 Then
            Dim drDoc As DataRow = CType(gvDocs.GetRow(gvDocs.FocusedRowHandle), System.Data.DataRowView).Row
            ' A Document object is built from the focused grid row, and its path, extension and
            ' state are replaced with the chosen file before the upload.
            Dim doc As New CommonClasses.Document(drDoc)
            Dim sError As String = ""

            ofd1.Multiselect = False
            If ofd1.ShowDialog = Windows.Forms.DialogResult.OK Then
                doc.DocPath = ofd1.FileName
                ' The extension is the text after the last dot: "report.v2.pdf" gives "pdf". A
                ' name with no dot yields an empty extension.
                doc.Extension = System.IO.Path.GetExtension(ofd1.FileName).TrimStart("."c)
                doc.State = AlmeVo.Enums.ObjectStates.Edited
                doc.Bin = Nothing
                If doc.UploadFile(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), ofd1.FileName, sError, True) Then
                    ' DocType and DocSize come from the Document after the upload. They are copied
                    ' back into the grid row so it reflects the new file without reloading.
                    drDoc.Item("DocType") = doc.DocType
                    drDoc.Item("DocSize") = doc.DocSize
                    gvDocs.RefreshData()
                    gvDocs.BestFitColumns()
                    AdjustColumnBestFit(gvDocs)
                    MsgBox("Replacement file upload is complete.", vbInformation + vbOKOnly, "Upload Complete")
                Else
                    MsgBox("An error occurred while uploading the replacement file.  The error was:  " & sError, vbExclamation + vbOKOnly, "Upload Failed")
                End If
            End If
        End If
    End Sub

    Private Sub DeleteDocumentToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles DeleteDocumentToolStripMenuItem.Click
        FilesDelete()
    End Sub

    Private Sub gvDocs_DoubleClick(sender As Object, e As System.EventArgs) Handles gvDocs.DoubleClick
        ViewDocumentToolStripMenuItem.PerformClick()
    End Sub

    Private Sub MoveUpToolStripMenuItem1_Click(sender As Object, e As System.EventArgs) Handles MoveUpToolStripMenuItem1.Click
        FilesMoveRow(-1)
    End Sub

    Private Sub MoveDownToolStripMenuItem1_Click(sender As Object, e As System.EventArgs) Handles MoveDownToolStripMenuItem1.Click
        FilesMoveRow(1)
    End Sub

    Private Sub WebToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles WebToolStripMenuItem.Click
        Dim sCmd As String = ""

        ' Saves the Web flag of the focused document. The item's Checked value at click time is
        ' taken as the new setting. Nothing happens while bIsSelectingFile is set.
        If gvDocs.FocusedRowHandle >= 0 And Not bIsSelectingFile Then
            Dim dr As DataRow = CType(gvDocs.GetRow(gvDocs.FocusedRowHandle), System.Data.DataRowView).Row
            Dim nWebDocID As Integer = iNull(dr.Item("WebDocID"))
            Dim bNewVal As Boolean = WebToolStripMenuItem.Checked
            Dim sCaller As String = ""

            sCmd = "UPDATE WebDocs SET Web = " & bNull(bNewVal, 1) & ", LastModified = GETDATE(), ModifiedBy = " & iNull(gUsr.RefID, 1) & " WHERE WebDocID = " & iNull(nWebDocID, 1)

            ' The local row changes only if the update succeeds. The refresh and UpdateClients run
            ' either way.
            If DT.Update(sCmd, sCaller) Then dr.Item("Web") = bNewVal
            gvDocs.RefreshData()
            gvDocs.BestFitColumns()
            AdjustColumnBestFit(gvDocs)
            UpdateClients()
        End If
    End Sub

    Private Sub ResaleToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ResaleToolStripMenuItem.Click
        Dim sCmd As String = ""

        ' Same flow as the Web handler, applied to the Resale column of WebDocs.
        If gvDocs.FocusedRowHandle >= 0 And Not bIsSelectingFile Then
            Dim dr As DataRow = CType(gvDocs.GetRow(gvDocs.FocusedRowHandle), System.Data.DataRowView).Row
            Dim nWebDocID As Integer = iNull(dr.Item("WebDocID"))
            Dim bNewVal As Boolean = ResaleToolStripMenuItem.Checked
            Dim sCaller As String = ""

            sCmd = "UPDATE WebDocs SET Resale = " & bNull(bNewVal, 1) & ", LastModified = GETDATE(), ModifiedBy = " & iNull(gUsr.RefID, 1) & " WHERE WebDocID = " & iNull(nWebDocID, 1)

            If DT.Update(sCmd, sCaller) Then dr.Item("Resale") = bNewVal
            gvDocs.RefreshData()
            gvDocs.BestFitColumns()
            AdjustColumnBestFit(gvDocs)
            UpdateClients()
        End If
    End Sub

    ''' <summary>
    ''' Follows the same library/folder rules as the document tree menu, but for tlLinks. Every item
    ''' starts disabled, so a menu opened with no focused node only offers Paste.
    ''' </summary>
    Private Sub cmnuLinks_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuLinks.Opening
        DeleteLinkToolStripMenuItem.Enabled = False
        RenameLinkToolStripMenuItem.Enabled = False
        AddLinkLibraryToolStripMenuItem.Enabled = False
        AddLinkToolStripMenuItem.Enabled = False
        SwitchLinkToolStripMenuItem.Enabled = False
        CutLinkToolStripMenuItem.Enabled = False
        If tlLinks.FocusedNode IsNot Nothing Then
            DeleteLinkToolStripMenuItem.Enabled = tlLinks.FocusedNode IsNot Nothing
            RenameLinkToolStripMenuItem.Enabled = tlLinks.FocusedNode IsNot Nothing And tlLinks.FocusedNode.ParentNode IsNot Nothing
            AddLinkLibraryToolStripMenuItem.Enabled = tlLinks.FocusedNode.StateImageIndex <> 1
            AddLinkToolStripMenuItem.Enabled = tlLinks.FocusedNode.StateImageIndex = 1
            If tlLinks.FocusedNode.ParentNode IsNot Nothing Then SwitchLinkToolStripMenuItem.Enabled = True
            If tlLinks.FocusedNode.StateImageIndex = 0 Then
                SwitchLinkToolStripMenuItem.Text = "Switch type to 'Folder'"
            Else
                SwitchLinkToolStripMenuItem.Text = "Switch type to 'Library'"
            End If
        End If

        ' The link tree uses its own clipboard formats, so a copied document node never enables
        ' Paste here, and a copied link node never enables it in the document menu.
        PasteLinkToolStripMenuItem.Enabled = Clipboard.ContainsData("CopyLink:TreeListNode") Or Clipboard.ContainsData("CutLink:TreeListNode")
    End Sub

    ''' <summary>
    ''' Argument 0 asks for a library and 1 for a folder, matching the StateImageIndex values the
    ''' menu checks.
    ''' </summary>
    Private Sub AddLinkLibraryToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles AddLinkLibraryToolStripMenuItem.Click
        AddLinkCategory(0)
    End Sub

    Private Sub AddLinkFolderToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles AddLinkFolderToolStripMenuItem.Click
        AddLinkCategory(1)
    End Sub
End Class
