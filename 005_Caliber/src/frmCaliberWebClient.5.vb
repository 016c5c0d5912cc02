' Handles the client dashboard's document and web-link screens: renaming and removing documents in
' the gvDocs grid, building the tlLinks category tree and the gvLinks grid for the focused
' category, and managing library and folder categories in the tlDocs tree through its context
' menu. Each action builds a SQL string from curClient.ClientID and the focused grid row or tree
' node, and passes it to DT. The on-screen row or node, or the in-memory document list, is changed
' only when DT returns True. LoadLinkNodes needs rootLinkNode to exist already. It fills the
' form-level ds, and LoadLinkSubNodes reads that ds as it recurses. Tree nodes carry their
' category DataRow in Tag, and the menu and switch handlers read IsGlobal, Show, CategoryID and
' AuthType from it.
Imports APClasses
Imports APClasses.Objects.Bill
Imports Caliber.Base
Imports Caliber.Base.Utility
Imports CaliberData
Imports CaliberPrinting
Imports CommonClasses
Imports CommonObjects
Imports DevExpress.Web
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.Parameters
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports gIS = AlmeVo.Globals
Imports AlmeVo
Imports Microsoft.VisualBasic.Interaction
Imports Newtonsoft.Json
Imports Reports
Imports SharedObjects
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports contentTypeEnum = CommonObjects.Common_Objects.contentTypeEnum

Partial Public Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Renames the document in the focused gvDocs row after a prompt, but refuses files that are
    ''' also listed under ClientID 0. Nothing happens when the focused handle is negative, which is
    ''' the case for no row or a group row.
    ''' </summary>
    Private Sub FilesRename()
        Try
            Dim qry As String = ""

            If gvDocs.FocusedRowHandle >= 0 Then
                Dim r As DataRow = DirectCast((gvDocs.GetRow(gvDocs.FocusedRowHandle)), DataRowView).Row
                Dim doc As New CommonClasses.Document(r)
                Dim title As String
                Dim errMsg As String = ""
                Dim ds As New DataSet

                ' Asks for the document's WebDocs rows under client 0 and under the current
                ' client; a count of exactly two is taken to mean the file is listed both globally
                ' and for this client.
                qry = "SELECT 1 FROM WebDocs WHERE ClientID in (0," & iNull(curClient.ClientID, True) & ") and DocID = " & iNull(doc.ID, , True)

                If DT.SelectFill(qry, "GlobalFile", ds, errMsg) Then
                    If (ds.Tables("GlobalFile").Rows.Count = 2) Then
                        MsgBox("You cannot rename a global file from client dashboard.", MsgBoxStyle.Exclamation, "Cannot Rename File")
                        Exit Sub
                    End If

                    ' InputBox returns an empty string when cancelled, so a cancel falls into the
                    ' blank-title check below and leaves the document unchanged.
                    title = InputBox("Please enter the new name for this document:", "Rename Document", doc.DocTitle)

                    If ((title.Trim = "") Or (title = doc.DocTitle)) Then Exit Sub

                    qry = "UPDATE Documents SET DocTitle = " & sNull(title, True) & ", LastModified = GETDATE(), ModifiedBy = " & iNull(gUsr.RefID, True) & " WHERE DocumentID = " & iNull(doc.ID, True)

                    ' The bound DataRow's DocTitle is changed only after DT.Update returns True,
                    ' so the grid shows the new name only when that call succeeded; the refresh
                    ' and best-fit calls resize columns for the new text.
                    If DT.Update(qry, errMsg) Then
                        r("DocTitle") = title
                        gvDocs.RefreshData()
                        gvDocs.BestFitColumns()

                        AdjustColumnBestFit(gvDocs)
                    Else
                        MsgBox(errMsg, vbExclamation, gIS.gBrandName)
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, gIS.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the focused document off this client's web listing after a Yes/No confirmation. Only
    ''' this client's WebDocs row is flagged IsDeleted; the Documents row is kept.
    ''' </summary>
    Private Sub FilesDelete()
        Try
            Dim qry As String = ""

            If gvDocs.FocusedRowHandle >= 0 AndAlso MsgBox("Are you sure you want to delete this document?", vbQuestion + vbYesNo, "Confirm Delete") = vbYes Then
                Dim r As DataRow = DirectCast((gvDocs.GetRow(gvDocs.FocusedRowHandle)), DataRowView).Row
                Dim doc As New CommonClasses.Document(r)
                Dim errMsg As String = ""
                qry = "UPDATE WebDocs SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & iNull(gUsr.RefID, True) & " WHERE DocID = " & iNull(doc.ID, True) & " AND ClientID = " & iNull(curClient.ClientID, True)

                If DT.Update(qry, errMsg) Then
                    'Update Documents table DisplayOnWeb = 0 (effectively removes it from the web client) once no other client lists it
                    qry = "UPDATE Documents SET DisplayOnWeb = 0, LastModified = GETDATE(), ModifiedBy = " & iNull(gUsr.RefID, True) & " WHERE DocumentID = " & iNull(doc.ID, True) & " AND NOT EXISTS (SELECT 1 FROM WebDocs WHERE WebDocs.DocID = Documents.DocumentID AND WebDocs.IsDeleted = 0)"
                    ' Only the first update's result decides whether the on-screen changes below
                    ' run.
                    DT.Update(qry, errMsg)
                    ' Marks the document in the in-memory client document list, so later screens
                    ' built from it no longer treat the document as shown on this client's web site.
                    For Each cdoc As CommonClasses.Document In gCore.CurrentClient.Documents
                        If cdoc.ID = doc.ID Then
                            cdoc.DisplayOnWeb = False
                            ' Stops at the first entry with a matching ID.
                            Exit For
                        End If
                    Next
                    ' Removing the row from the DataTable behind gcDocs makes the grid drop it
                    ' without reloading from the database.
                    DirectCast(gcDocs.DataSource, DataTable).Rows.Remove(r)
                    gvDocs.RefreshData()
                    gvDocs.BestFitColumns()

                    AdjustColumnBestFit(gvDocs)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, gIS.gBrandName)
        End Try
    End Sub
    ''' <summary>
    ''' Adds the top node "All Links" to tlLinks inside Begin/EndUnboundLoad and returns it. It gets
    ''' no Tag, and LoadLinks uses that to ignore the root.
    ''' </summary>
    Private Function CreateRootLinkNode() As TreeListNode
        tlLinks.BeginUnboundLoad()

        Dim rn As TreeListNode = tlLinks.AppendNode(New Object() {"All Links"}, 0)

        rn.Expanded = True
        rn.ImageIndex = 0
        rn.StateImageIndex = 0

        tlLinks.EndUnboundLoad()

        Return rn
    End Function

    ''' <summary>
    ''' Rebuilds the children of rootLinkNode from CaliberWeb_LoadLinkNodes for the current client.
    ''' If the client has no rows, each row returned for client 0 is copied into
    ''' CaliberWebHierarchy_ClientExceptions for this client with Show = 1. The method then calls
    ''' itself so the second pass reads the new rows and builds the tree.
    ''' </summary>
    Private Sub LoadLinkNodes()
        Dim errMsg As String = ""
        Dim qry As String = ""

        tlLinks.BeginUnboundLoad()

        ' Assigns the form-level ds rather than a local, because LoadLinkSubNodes reads the
        ' LinkNodes table from it.
        ds = New DataSet

        ' Clearing first keeps repeated loads, including the recursive one below, from appending
        ' duplicate branches.
        rootLinkNode.Nodes.Clear()

        If DT.SelectFill("EXEC CaliberWeb_LoadLinkNodes " & iNull(curClient.ClientID, True), "LinkNodes", ds, errMsg) Then
            If (ds.Tables("LinkNodes").Rows.Count = 0) Then
                If DT.SelectFill("EXEC CaliberWeb_LoadLinkNodes 0", "LinkNodes", ds, errMsg) Then
                    If (ds.Tables("LinkNodes").Rows.Count > 0) Then
                        For Each r As DataRow In ds.Tables("LinkNodes").Rows
                            qry = "INSERT INTO CaliberWebHierarchy_ClientExceptions (CategoryID, ClientID, DisplayOrder, Show, AuthType) " &
                                  "VALUES (" & iNull(r("CategoryID"), True) & ", " & iNull(curClient.ClientID, True) & ", " & iNull(r("DisplayOrder"), True) & ", 1, " & iNull(r("AuthType"), True) & ")"

                            ' A failed insert stops the copy part way; EndUnboundLoad is called
                            ' here too so the load begun above is closed before leaving.
                            If DT.Insert(qry, errMsg) = False Then
                                tlLinks.EndUnboundLoad()
                                Exit Sub
                            End If
                        Next

                        ' Reloads so the newly inserted client rows are read and drawn by
                        ' LoadLinkSubNodes.
                        LoadLinkNodes()
                    End If
                End If
            Else
                ' Starts the recursive build at ParentID 0, the top level, under the root node.
                LoadLinkSubNodes(0, rootLinkNode)
            End If
        End If

        tlLinks.EndUnboundLoad()

        rootLinkNode.Expanded = True
    End Sub
    ''' <summary>
    ''' Builds depth-first. For each LinkNodes row whose ParentID equals catID, it appends a node
    ''' under pn and recurses with that row's CategoryID, so a grandchild is added right after its
    ''' own parent. Siblings are sorted by DisplayOrder, or by CategoryName when
    ''' gblSettings.AlphaOrder is set.
    ''' </summary>
    Private Sub LoadLinkSubNodes(catID As Integer, ByRef pn As TreeListNode)
        Dim sortBy As String
        sortBy = "DisplayOrder"

        If gblSettings.AlphaOrder Then
            sortBy = "CategoryName"
        End If

        For Each r As DataRow In ds.Tables("LinkNodes").Select("ParentID = " & catID, sortBy)
            Dim node As TreeListNode = tlLinks.AppendNode(New Object() {sNull(r("CategoryName"), , True)}, pn, r)
            Dim isShown As Boolean
            Dim isGlobal As Boolean

            isGlobal = bNull(r("IsGlobal"), , True)
            isShown = bNull(r("Show"), , True)
            ' CategoryType is used directly as the index for both the node image and the state
            ' image.
            node.ImageIndex = iNull(r("CategoryType"), , True)
            node.StateImageIndex = iNull(r("CategoryType"), , True)
            ' The source row goes in Tag; LoadLinks reads CategoryID and AuthType back from it.
            node.Tag = r

            LoadLinkSubNodes(iNull(r("CategoryID"), , True), node)
        Next r
    End Sub

    ''' <summary>
    ''' Fills gvLinks with the links of the category focused in tlLinks. When no node is focused, or
    ''' the focused node is the untagged root, only sbLinkMain is cleared and the grid keeps its old
    ''' contents.
    ''' </summary>
    Private Sub LoadLinks()
        Dim ds As New DataSet
        Dim errMsg As String = ""
        Dim catID As Integer = 0
        Dim secTypeID As Integer = -1
        Dim qry As String = ""

        sbLinkMain.Text = ""

        ' Requiring a DataRow Tag excludes the root node, which has none.
        If Not tlLinks.FocusedNode Is Nothing AndAlso (Not tlLinks.FocusedNode.Tag Is Nothing And TypeOf tlLinks.FocusedNode.Tag Is DataRow) Then
            catID = DirectCast(tlLinks.FocusedNode.Tag, DataRow)("CategoryID")
            secTypeID = DirectCast(tlLinks.FocusedNode.Tag, DataRow)("AuthType")

            ShowSecurityStatus(secTypeID, False)

            qry = "EXEC CaliberWeb_LoadWebLinks " & iNull(curClient.ClientID, True) & ", " & iNull(catID, True)

            If Not DT.SelectFill(qry, "Links", ds, errMsg) Then
                MsgBox(errMsg, vbExclamation, gIS.gBrandName)
                Exit Sub
            End If
            ' Type and Link are display columns added after the fill and computed per row below.
            ds.Tables("Links").Columns.Add(New DataColumn("Type", GetType(String)))
            ds.Tables("Links").Columns.Add(New DataColumn("Link", GetType(String)))
            ds.AcceptChanges()

            For Each r As DataRow In ds.Tables("Links").Rows
                ' Type gets the name of the LinkTypes enum member that matches the numeric
                ' LinkType.
                r("Type") = [Enum].GetName(GetType(Common_Objects.WebLink.LinkTypes), iNull(r("LinkType"), , True))
                ' LinkType 0 becomes a mailto link built from Emails plus an optional Subject. For
                ' example, Emails "team" and SubjectLine "Hi" give "mailto:team?Subject=Hi". Any
                ' other type shows URL.
                r("Link") = IIf(iNull(r("LinkType"), , True) = 0, "mailto:" & r("Emails") & IIf(sNull(r("SubjectLine"), , True) <> "", "?Subject=" & sNull(r("SubjectLine"), , True), ""), sNull(r("URL"), , True))
            Next r

            gcLinks.DataSource = ds.Tables("Links")

            Dim displayFields() As String

            displayFields = {"Type", "LinkText", "Link"}

            Dim centeredFields() As String

            centeredFields = {"Type"}

            Dim rightFields() As String

            rightFields = {""}

            For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvLinks.Columns
                ' VisibleIndex is the field's position in displayFields, so Type, LinkText and
                ' Link become columns 0, 1 and 2; other fields get -1 and are hidden.
                col.VisibleIndex = displayFields.ToList.IndexOf(col.FieldName)
                col.Visible = displayFields.Contains(col.FieldName)
                If col.Visible Then col.Caption = FixColumnHeader(col.FieldName)

                If centeredFields.Contains(col.FieldName) Then
                    col.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                    col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                End If
                If rightFields.Contains(col.FieldName) Then
                    col.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                    col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                End If
            Next

            gvLinks.BestFitColumns()

            AdjustColumnBestFit(gvLinks)
        End If
    End Sub


    ''' <summary>
    ''' Sets up the docs menu each time it opens. Every item starts disabled. Items are then enabled
    ''' from the focused tlDocs node's image index (0 library, 1 folder, as
    ''' SwitchToolStripMenuItem_Click treats them) and from its row's IsGlobal and Show flags.
    ''' </summary>
    Private Sub cmnuDocs_Opening(sender As Object, e As CancelEventArgs) Handles cmnuDocs.Opening
        DeleteToolStripMenuItem.Enabled = False
        RenameToolStripMenuItem.Enabled = False
        AddLibraryToolStripMenuItem.Enabled = False
        AddDocumentToolStripMenuItem.Enabled = False
        SwitchToolStripMenuItem.Enabled = False
        ShowHideToolStripMenuItem.Enabled = False
        CutToolStripMenuItem.Enabled = False

        If tlDocs.FocusedNode IsNot Nothing Then
            ' A library can be added under any node that is not a folder, and a document only into
            ' a folder.
            AddLibraryToolStripMenuItem.Enabled = tlDocs.FocusedNode.ImageIndex <> 1
            AddDocumentToolStripMenuItem.Enabled = tlDocs.FocusedNode.ImageIndex = 1

            ' The root has no parent, so the Tag-based items stay disabled for it; global
            ' categories cannot be deleted, cut, renamed or switched.
            If Not tlDocs.FocusedNode.ParentNode Is Nothing Then
                DeleteToolStripMenuItem.Enabled = Not bNull(DirectCast(tlDocs.FocusedNode.Tag, DataRow)("IsGlobal"), , True)
                CutToolStripMenuItem.Enabled = Not bNull(DirectCast(tlDocs.FocusedNode.Tag, DataRow)("IsGlobal"), , True)
                RenameToolStripMenuItem.Enabled = Not tlDocs.FocusedNode.ParentNode Is Nothing And Not bNull(DirectCast(tlDocs.FocusedNode.Tag, DataRow)("IsGlobal"), , True)
                SwitchToolStripMenuItem.Enabled = True And Not bNull(DirectCast(tlDocs.FocusedNode.Tag, DataRow)("IsGlobal"), , True)

                ' Show/Hide is enabled only for global categories and is labelled from the current
                ' Show flag; a non-global node leaves it disabled with the label Show.
                If bNull(DirectCast(tlDocs.FocusedNode.Tag, DataRow)("IsGlobal"), , True) Then
                    ShowHideToolStripMenuItem.Enabled = True

                    If bNull(DirectCast(tlDocs.FocusedNode.Tag, DataRow)("Show"), , True) Then
                        ShowHideToolStripMenuItem.Text = "Hide"
                    Else
                        ShowHideToolStripMenuItem.Text = "Show"
                    End If
                Else
                    ShowHideToolStripMenuItem.Text = "Show"
                End If
            End If

            If Me.tlDocs.FocusedNode.ImageIndex = 0 Then
                SwitchToolStripMenuItem.Text = "Switch type to 'Folder'"
            Else
                SwitchToolStripMenuItem.Text = "Switch type to 'Library'"
            End If
        End If

        ' Paste depends only on the custom clipboard formats, not on the focused node.
        PasteToolStripMenuItem.Enabled = Clipboard.ContainsData("Copy:TreeNode") Or Clipboard.ContainsData("Cut:TreeNode")
    End Sub

    Private Sub AddLibraryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddLibraryToolStripMenuItem.Click
        AddCategory(0)
    End Sub

    Private Sub AddFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddFolderToolStripMenuItem.Click
        AddCategory(1)
    End Sub


    ''' <summary>
    ''' Adds a library (0) or folder (1) under the focused node, or under rootNode when nothing is
    ''' focused. The new category takes the parent's AuthType, or 3 at the root. The node is
    ''' appended before the insert so it can be removed again if the insert fails.
    ''' </summary>
    Private Sub AddCategory(ImageIndex As Integer)
        Try
            Dim pNode As TreeListNode = tlDocs.FocusedNode
            Dim ret As String = ""
            Dim catName As String = ""
            Dim authType As Integer = 3
            Dim qry As String = ""

            If pNode Is Nothing Then pNode = rootNode
            If Not pNode Is rootNode Then
                If TypeOf pNode.Tag Is DataRow Then authType = DirectCast(pNode.Tag, DataRow)("AuthType")
            End If

            catName = InputBox("Please enter the name of the new " & IIf(ImageIndex = 0, "library", "folder") & ":", "Add New " & IIf(ImageIndex = 0, "Library", "Folder"), )

            If catName.Trim <> "" Then
                Dim newNode As TreeListNode = tlDocs.AppendNode(New Object() {catName}, pNode)
                ' Counted after the append, so DisplayOrder is the new node's 1-based place among
                ' its siblings: adding a third child gives 3.
                Dim dispOrder As Integer = pNode.Nodes.Count
                Dim pdr As DataRow = pNode.Tag
                Dim parID As Integer = 0
                Dim ds As New DataSet

                If Not pdr Is Nothing Then parID = iNull(pdr("CategoryID"), , True)

                qry = "INSERT INTO CaliberWebHierarchy (ClientID, HierarchyType, ParentID, CategoryType, CategoryName, DisplayOrder, AuthType) VALUES (" & iNull(curClient.ClientID, True) & ", 0, " & iNull(parID, True) & ", " & ImageIndex & ", " & sNull(catName, True) & ", " & dispOrder & ", " & authType & ")"

                ' After this call, parID is used as the CategoryID of the row loaded for the new
                ' node's Tag.
                If DT.InsertUnique(qry, ret, parID) Then
                    ' IsGlobal 0 and Show 1 are selected as constants so the Tag row has the same
                    ' columns that cmnuDocs_Opening and SwitchToolStripMenuItem_Click read.
                    qry = "SELECT 0 AS IsGlobal, 1 AS Show, CategoryID, ClientID, HierarchyType, ParentID, CategoryType, CategoryName, DisplayOrder, AuthType FROM CaliberWebHierarchy WHERE CategoryID = " & iNull(parID, True)

                    DT.SelectFill(qry, "DC", ds, ret)

                    ' Only the first returned row is used; if none comes back, Tag stays Nothing.
                    For Each row As DataRow In ds.Tables("DC").Rows
                        newNode.Tag = row

                        Exit For
                    Next row

                    newNode.ImageIndex = ImageIndex
                    newNode.StateImageIndex = ImageIndex

                    pNode.Expanded = True
                    tlDocs.FocusedNode = newNode
                Else
                    ' On failure the node added above is deleted, so the tree shows only
                    ' categories that were inserted.
                    tlDocs.DeleteNode(newNode)
                    MsgBox(ret, vbExclamation, gIS.gBrandName)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, gIS.gBrandName)
        End Try
    End Sub
    Private Sub AddDocumentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddDocumentToolStripMenuItem.Click, AddNewDocumentToolStripMenuItem.Click
        DocsAdd()
    End Sub

    ''' <summary>
    ''' Toggles the focused category between library (0) and folder (1), skipping the root and
    ''' refusing global categories. It sets the node image first and undoes it if the update fails.
    ''' </summary>
    Private Sub SwitchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SwitchToolStripMenuItem.Click
        If Not tlDocs.FocusedNode Is Nothing Then
            Dim n As TreeListNode = tlDocs.FocusedNode
            Dim row As DataRow = n.Tag
            Dim errMsg As String = ""
            Dim qry As String = ""

            If Not n.ParentNode Is Nothing Then
                If bNull(row("IsGlobal"), , True) Then
                    MsgBox("You cannot switch a global folder or library from the client dashboard.", vbExclamation, "Cannot Switch Global Categories")
                    Exit Sub
                End If

                If n.ImageIndex = 0 Then 'Switching from 'Library' to 'Folder' is good any time
                    n.ImageIndex = 1
                    n.StateImageIndex = 1

                    qry = "UPDATE CaliberWebHierarchy SET CategoryType = 1 WHERE CategoryID = " & iNull(DirectCast(n.Tag, DataRow)("CategoryID"), True)
                Else
                    ' gvDocs.RowCount is the number of rows in the documents grid as it is now,
                    ' and it is taken here as the folder's contents.
                    If gvDocs.RowCount > 0 Then
                        MsgBox("You cannot switch a Folder to a Library if there are documents already in the folder.", vbExclamation, "Switch Action Failure")
                        Exit Sub
                    Else
                        n.ImageIndex = 0
                        n.StateImageIndex = 0

                        qry = "UPDATE CaliberWebHierarchy SET CategoryType = 0 WHERE CategoryID = " & iNull(DirectCast(n.Tag, DataRow)("CategoryID"), True)
                    End If
                End If

                If Not DT.Update(qry, errMsg) Then
                    ' The image index is 0 or 1, so one minus it reverses the switch: a node just
                    ' set to 1 goes back to 0.
                    n.ImageIndex = 1 - n.ImageIndex
                    n.StateImageIndex = n.ImageIndex
                    MsgBox(errMsg, vbExclamation, gIS.gBrandName)
                End If
            End If
        End If
    End Sub
End Class
