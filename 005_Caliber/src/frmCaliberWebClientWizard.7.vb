' Manages the document tree of a client's web area: it styles, adds, deletes, hides and reorders
' library and folder nodes in tlDocs, and adds uploaded files to the gcDocs grid. Each category
' node's Tag holds a DataRow whose IsGlobal flag picks the table written. Shared categories keep
' their per-client order and visibility in CaliberWebHierarchy_ClientExceptions, while the
' client's own categories are updated in CaliberWebHierarchy. Bar buttons and menu items route
' into AddCategory, DocsAdd, DocsDelete, DocsShowHide and MoveDocNode, which patch the tree or
' grid in place instead of reloading it. Image index 0 marks a library and 1 a folder; the same
' value is used for the node icon and the CategoryType column.
Imports Caliber.CommonFormFunctions
Imports CaliberData.Utilities
Imports CommonClasses
Imports CommonObjects
Imports ControlsLib
Imports DevExpress.CodeParser
Imports DevExpress.Data.NetCompatibility.Extensions
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Frames
Imports DevExpress.Utils.FrameView
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraNavBar
Imports AlmeVo
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraGrid.Views.Base
Imports ControlsLib.AnimationThread
Imports CaliberData
Imports BelteLin
Imports Caliber.Validation.BatchHistory
Imports DevExpress.XtraBars
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid.Menu
Imports SharedObjects

Partial Public Class frmCaliberWebClientWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only non-root nodes whose Tag is a DataRow are restyled. Global categories get a
    ''' white-to-dark-khaki vertical gradient, except the focused node, which keeps the normal focus
    ''' highlight.
    ''' </summary>
    Private Sub tlDocs_NodeCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.GetCustomNodeCellStyleEventArgs) Handles tlDocs.NodeCellStyle

        If e.node IsNot Nothing AndAlso e.node.ParentNode IsNot Nothing AndAlso TypeOf e.node.Tag Is DataRow Then

            Dim dr As DataRow = CType(e.node.Tag, DataRow)
            If bNull(dr("IsGlobal"), 0, True) Then
                If e.node IsNot tlDocs.FocusedNode Then
                    e.Appearance.GradientMode = LinearGradientMode.Vertical
                    e.Appearance.BackColor2 = Color.DarkKhaki
                    e.Appearance.BackColor = Color.White
                    e.Appearance.ForeColor = Color.Black
                End If

                ' The strike-through is applied only inside the global branch, so a client-owned
                ' category whose Show is false is drawn normally.
                If Not bNull(dr("Show"), 0, True) Then e.Appearance.Font = GetStrikeoutFont(e.Appearance.Font)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Caches one strike-through Font so the paint event can reuse it instead of creating a new
    ''' Font for every cell it styles.
    ''' </summary>
    Private mStrikeoutFont As Font

    Private Function GetStrikeoutFont(ByVal baseFont As Font) As Font
        ' The font is rebuilt only when the family, size or unit differ. The base style is not
        ' compared, and the new font's only style is Strikeout, so a bold base font comes out as
        ' plain strike-through.
        If mStrikeoutFont Is Nothing OrElse Not mStrikeoutFont.FontFamily.Equals(baseFont.FontFamily) OrElse mStrikeoutFont.Size <> baseFont.Size OrElse mStrikeoutFont.Unit <> baseFont.Unit Then
            mStrikeoutFont = New Font(baseFont, FontStyle.Strikeout)
        End If
        Return mStrikeoutFont
    End Function


    Private Sub barBtnDocsAddFolder_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barBtnDocsAddFolder.ItemClick
        AddCategory(1)
    End Sub

    ''' <summary>
    ''' ImageIndex 0 creates a library and 1 creates a folder. With nothing focused, the new
    ''' category goes under mRootDocNode. InputBox returns an empty string on Cancel, so cancelling
    ''' and entering only spaces both add nothing.
    ''' </summary>
    Private Sub AddCategory(ImageIndex As Integer)
        Try

            Dim parentNode As TreeListNode = tlDocs.FocusedNode
            Dim name As String = ""
            Dim sError As String = ""
            If parentNode Is Nothing Then parentNode = mRootDocNode
            name = InputBox("Please enter the name of the new " & IIf(ImageIndex = 0, "library", "folder") & ":", "Add New " & IIf(ImageIndex = 0, "Library", "Folder"))
            If name.Trim <> "" Then


                ' The node is appended before the insert, so toIndex counts it too. A parent that
                ' had three children gives toIndex 4, while the new node sits at zero-based index
                ' 3.
                Dim newNode As TreeListNode = tlDocs.AppendNode(New Object() {name}, parentNode)
                Dim toIndex As Integer = parentNode.Nodes.Count
                Dim pRow As DataRow = parentNode.Tag, p As Integer = 0 ' p cat id
                Dim ds As New DataSet
                ' A parent with no DataRow tag, such as the root, gives ParentID 0.
                If pRow IsNot Nothing Then p = iNull(pRow("CategoryID"), 0, True) 'CategoryID 
                Dim sql As String = "INSERT INTO CaliberWebHierarchy (ClientID, HierarchyType, ParentID, CategoryType, CategoryName, DisplayOrder, AuthType) VALUES (" & iNull(mCurClient.ClientID) & ", 0, " & iNull(p) & ", " & ImageIndex & ", " & sNull(name) & ", " & toIndex & ", 3)"
                ' p goes in holding the parent's ID, but the SELECT below reads it as the new
                ' row's CategoryID, so the code relies on InsertUnique replacing it. If the insert
                ' returns False, the appended node is removed again.
                If DT.InsertUnique(sql, sError, p) Then
                    ' IsGlobal 0 and Show 1 are selected as constants so the tag row has the
                    ' columns that the styling, delete and show/hide code read. A category added
                    ' here is never global.
                    sql = "SELECT 0 AS IsGlobal, 1 AS Show, CategoryID, ClientID, HierarchyType, ParentID, CategoryType, CategoryName, DisplayOrder, AuthType FROM CaliberWebHierarchy WHERE CategoryID = " & iNull(p)
                    DT.SelectFill(sql, "DC", ds, sError)
                    ' Only the first returned row is used. If none comes back, the Tag stays
                    ' Nothing and NodeCellStyle skips the node.
                    For Each dr As DataRow In ds.Tables("DC").Rows
                        newNode.Tag = dr
                        Exit For
                    Next
                    newNode.ImageIndex = ImageIndex
                    newNode.StateImageIndex = ImageIndex
                    parentNode.Expanded = True
                Else
                    parentNode.Nodes.Remove(newNode)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Sub barBtnDocsAddDoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barBtnDocsAddDoc.ItemClick
        DocsAdd()
    End Sub

    ''' <summary>
    ''' Files go into the category of the focused non-root node. For each file, a WebDocs row is
    ''' inserted and a Document is saved with that row's ID as ItemID. The WebDocs row is then
    ''' linked back to the document through DocID, and a matching row is appended to the grid.
    ''' </summary>
    Private Sub DocsAdd()

        Try
            Dim sError As String = ""
            If tlDocs.FocusedNode Is Nothing Then Exit Sub
            If tlDocs.FocusedNode.ParentNode Is Nothing Then Exit Sub
            Dim cID As Integer = CType(tlDocs.FocusedNode.Tag, DataRow).Item("CategoryID")
            ofd1.Multiselect = True
            If ofd1.ShowDialog() = DialogResult.OK Then

                For Each f As String In ofd1.FileNames
                    ' The default title is the file name after the last backslash. An empty title,
                    ' including Cancel, skips only this file.
                    Dim s As String = InputBox("Please enter the Title of the document (" & f & ")", "Title of Document", f.Substring(f.LastIndexOf("\") + 1))
                    ' RowCount is read afresh for each file and grows as rows are added below, so
                    ' three files added to an empty grid get DisplayOrder 0, 1 and 2.
                    Dim DisplayOrder As Integer = gvDocs.RowCount
                    Dim iWebDocId As Integer = 0

                    If s <> "" Then
                        Dim sSql As String = "INSERT INTO WebDocs (ClientID, CategoryID, DisplayOrder, CreatedBy) " &
                                           "VALUES (" & iNull(mCurClient.ClientID) & ", " & iNull(cID) & ", " & DisplayOrder & ", " & iNull(SharedObjects.Globals.gUsr.RefID) & ")"
                        If DT.InsertUnique(sSql, sError, iWebDocId) Then
                            ' Add into DocManagement
                            Dim d As New CommonClasses.Document
                            sError = String.Empty
                            d.CreatedBy = SharedObjects.Globals.gUsr.RefID
                            d.AddedBy = SharedObjects.Globals.gUsr.FirstName & " " & SharedObjects.Globals.gUsr.LastName
                            d.DocTitle = s
                            d.DocPath = f
                            ' This takes the text after the last dot, so report.v2.pdf gives pdf.
                            ' A file name with no dot gives an empty extension.
                            d.Extension = System.IO.Path.GetExtension(f).TrimStart("."c)
                            d.ItemID = iWebDocId
                            d.ItemType = Enums.ObjectTypes.CaliberWebClientDocuments
                            d.State = Enums.ObjectStates.New
                            d.Save(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), sError)
                            ' d.ID is read after Save and stored as the WebDocs row's DocID.
                            sSql = "UPDATE WebDocs SET DocID = " & iNull(d.ID) & " WHERE WebDocID = " & iNull(iWebDocId)
                            DT.Update(sSql, sError)
                            ' now must update the datasource for gvDocs
                            Dim dtDocs As DataTable = gcDocs.DataSource
                            Dim row As DataRow = dtDocs.NewRow
                            ' Values are placed by position, so this array must follow the column
                            ' order of the grid's DataTable exactly. The last value shows "[not
                            ' uploaded yet]" when UploadDate is at or before dNull's result for
                            ' Nothing; otherwise it shows the short date.
                            row.ItemArray = New Object() {d.ID, d.ItemType, d.ItemID, d.DocTitle, d.Extension, d.DocPath, d.AddedBy, d.UploadDate, d.DocType, DisplayOrder, d.DisplayOnWeb, d.UniqueName, d.CreatedBy, d.DocSize, iWebDocId, True, False, System.Enum.GetName(GetType(Enums.DocumentTypes), d.DocType), IIf(d.UploadDate <= dNull(Nothing, 0, True), "[not uploaded yet]", d.UploadDate.ToShortDateString())}
                            dtDocs.Rows.Add(row)
                            gvDocs.RefreshData() : gvDocs.BestFitColumns() : Functions.AdjustColumnBestFit(gvDocs)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Sub barBtnDocsDelete_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barBtnDocsDelete.ItemClick
        DocsDelete()
    End Sub

    ''' <summary>
    ''' For a client-owned category, the node is removed after DeleteNode runs, and the remaining
    ''' siblings are renumbered by position. Deleting B from A, B, C stores A=0 and C=1, each in the
    ''' table that matches its IsGlobal flag.
    ''' </summary>
    Private Sub DocsDelete()

        Try
            If tlDocs.FocusedNode Is Nothing Then Exit Sub

            Dim n As TreeListNode = tlDocs.FocusedNode
            Dim sError As String = ""
            Dim sSql As String
            Dim pn As TreeListNode = n.ParentNode
            If MsgBox("This action will delete this " & IIf(n.ImageIndex = 0, "library", "folder") & " and all documents, sub-folders and libraries underneath it." & vbCrLf & vbCrLf & "Are you sure you want to delete this item", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                DeleteNode(n)
                ' DeleteNode refuses global categories with a message, and this exit then leaves
                ' the tree unchanged for them.
                If bNull(CType(n.Tag, DataRow).Item("IsGlobal"), 0, True) Then Exit Sub
                pn.Nodes.Remove(n)
                For Each ic As TreeListNode In pn.Nodes
                    If bNull(CType(ic.Tag, DataRow)("IsGlobal"), 0, True) Then
                        sSql = "UPDATE CaliberWebHierarchy_ClientExceptions SET DisplayOrder = " & iNull(pn.Nodes.IndexOf(ic)) & " WHERE CategoryID = " & iNull(CType(ic.Tag, DataRow).Item("CategoryID")) & " AND ClientID = " & iNull(mCurClient.ClientID)
                    Else
                        sSql = "UPDATE CaliberWebHierarchy SET DisplayOrder = " & iNull(pn.Nodes.IndexOf(ic)) & " WHERE CategoryID = " & iNull(CType(ic.Tag, DataRow).Item("CategoryID"))
                    End If
                    DT.Update(sSql, sError)
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub
    ''' <summary>
    ''' Passes the CategoryID, the HierarchyType (0 when null) and the user's RefID to the
    ''' DeleteCaliberWebDocumentFolder procedure.
    ''' </summary>
    Private Sub DeleteNode(ByRef pn As TreeListNode)
        If bNull(CType(pn.Tag, DataRow).Item("IsGlobal"), 0, True) Then
            MsgBox("You cannot delete a global category.", MsgBoxStyle.Exclamation, "Cannot Delete Global Category")
            Exit Sub
        End If
        Dim sError As String = ""
        Dim sSql As String = "EXEC DeleteCaliberWebDocumentFolder " & iNull(CType(pn.Tag, DataRow).Item("CategoryID")) & ", " & iNull(CType(pn.Tag, DataRow).Item("HierarchyType"), 0, True) & ", " & iNull(SharedObjects.Globals.gUsr.RefID)
        DT.Update(sSql, sError)
    End Sub

    Private Sub barBtnDocsHide_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barBtnDocsHide.ItemClick
        DocsShowHide()
    End Sub

    ''' <summary>
    ''' bShow is the opposite of the focused node's current Show value. The menu caption is set to
    ''' the next action, so making a node visible sets the caption to "Hide".
    ''' </summary>
    Private Sub DocsShowHide()

        Try
            If tlDocs.FocusedNode Is Nothing Then Exit Sub

            Dim n As TreeListNode = tlDocs.FocusedNode
            Dim bShow As Boolean = Not bNull((TryCast(tlDocs.FocusedNode.Tag, DataRow)).Item("Show"), 0, True)
            ShowHideToolStripMenuItem.Text = IIf(bShow, "Hide", "Show")
            ShowHideGlobalNode(n, bShow)
            DocsShowHideIcon()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    ''' <summary>
    ''' The same bShow is pushed down every descendant rather than toggling each one. Only global
    ''' rows are written, but recursion continues through client-owned nodes. For example, hiding a
    ''' global library updates its global sub-folders while skipping a client-owned folder between
    ''' them. The tag row's Show changes only when the update succeeds, so the strike-through drawn
    ''' after RefreshNode matches what was saved.
    ''' </summary>
    Private Sub ShowHideGlobalNode(ByRef n As TreeListNode, bShow As Boolean)
        If n.Tag IsNot Nothing Then
            Dim dr As DataRow = CType(n.Tag, DataRow)
            Dim bGlobal As Boolean = bNull(dr.Item("IsGlobal"), 0, True)
            Dim ID As Integer = iNull(dr.Item("CategoryID"), 0, True)
            Dim sError As String = ""
            If bGlobal Then
                Dim sSQL As String = "UPDATE CaliberWebHierarchy_ClientExceptions SET Show = " & bNull(bShow, 1, True) & " WHERE CategoryID = " & iNull(ID) & " AND ClientID = " & iNull(mCurClient.ClientID)
                If DT.Update(sSQL, sError) Then
                    dr.Item("Show") = bShow
                    ShowHideToolStripMenuItem.Text = IIf(bShow, "Hide", "Show")
                End If
            End If
            For Each ic As TreeListNode In n.Nodes
                ShowHideGlobalNode(ic, bShow)
            Next
            tlDocs.RefreshNode(n)
        End If
    End Sub

    ''' <summary>
    ''' iMod is -1 to move up and +1 to move down. The node and its neighbour swap places: moving
    ''' index 2 up stores 1 for the node and 2 for the former index-1 sibling. At the first or last
    ''' position the neighbour lookup fails before anything changes, and the empty Catch swallows
    ''' it.
    ''' </summary>
    Private Sub MoveDocNode(sn As TreeListNode, iMod As Integer)
        Try
            If sn Is Nothing Then Exit Sub

            Dim ParentNode As TreeListNode = sn.ParentNode
            Dim CurrentIndex As Integer = ParentNode.Nodes.IndexOf(sn)
            Dim previousNode As TreeListNode = ParentNode.Nodes(CurrentIndex + iMod)
            Dim sError As String = ""
            Dim bSrcGlobalCat As Boolean = bNull(CType(sn.Tag, DataRow).Item("IsGlobal"), 0, True)
            Dim bDestGlobalCat As Boolean = bNull(CType(previousNode.Tag, DataRow).Item("IsGlobal"), 0, True)
            tlDocs.SetNodeIndex(sn, CurrentIndex + iMod)
            tlDocs.FocusedNode = sn

            Dim sSql As String
            If bSrcGlobalCat Then
                sSql = "UPDATE CaliberWebHierarchy_ClientExceptions SET DisplayOrder = " & iNull(CurrentIndex + iMod) & " WHERE CategoryID = " & iNull(CType(sn.Tag, DataRow).Item("CategoryID")) & " AND ClientID = " & iNull(mCurClient.ClientID)
            Else
                ' Only client-owned rows are stamped with LastModified and ModifiedBy; exception
                ' rows get just the new order.
                sSql = "UPDATE CaliberWebHierarchy SET DisplayOrder = " & iNull(CurrentIndex + iMod) & ", LastModified = GETDATE(), ModifiedBy = " & iNull(SharedObjects.Globals.gUsr.RefID) & " WHERE CategoryID = " & iNull(CType(sn.Tag, DataRow).Item("CategoryID"))
            End If
            DT.Update(sSql, sError)

            If bDestGlobalCat Then
                sSql = "UPDATE CaliberWebHierarchy_ClientExceptions SET DisplayOrder = " & iNull(CurrentIndex) & " WHERE CategoryID = " & iNull(CType(previousNode.Tag, DataRow).Item("CategoryID")) & " AND ClientID = " & iNull(mCurClient.ClientID)
            Else
                sSql = "UPDATE CaliberWebHierarchy SET DisplayOrder = " & iNull(CurrentIndex) & ", LastModified = GETDATE(), ModifiedBy = " & iNull(SharedObjects.Globals.gUsr.RefID) & " WHERE CategoryID = " & iNull(CType(previousNode.Tag, DataRow).Item("CategoryID"))
            End If
            DT.Update(sSql, sError)

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Moves the focused node one place up by passing -1.
    ''' </summary>
    Private Sub barBtnDocsUp_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barBtnDocsUp.ItemClick
        If tlDocs.FocusedNode IsNot Nothing Then
            Dim sn As TreeListNode = tlDocs.FocusedNode
            MoveDocNode(sn, -1)
        End If
    End Sub

    ''' <summary>
    ''' Moves the focused node one place down by passing +1.
    ''' </summary>
    Private Sub barBtnDocsDown_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barBtnDocsDown.ItemClick
        If tlDocs.FocusedNode IsNot Nothing Then
            Dim sn As TreeListNode = tlDocs.FocusedNode
            MoveDocNode(sn, 1)
        End If
    End Sub

    ''' <summary>
    ''' The context-menu items reuse the bar-button routines, with 0 for a library and 1 for a
    ''' folder.
    ''' </summary>
    Private Sub AddLibraryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddLibraryToolStripMenuItem.Click
        AddCategory(0)
    End Sub

    Private Sub AddFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddFolderToolStripMenuItem.Click
        AddCategory(1)
    End Sub

    Private Sub AddDocumentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddDocumentToolStripMenuItem.Click
        DocsAdd()
    End Sub

End Class
