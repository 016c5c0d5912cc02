' These methods keep a client's document library in step with the database: the category tree
' tlDocs and the document grid gvDocs, whose rows are written back through Globals.DT with
' hand-built UPDATE and INSERT statements. Each tree node's Tag holds a DataRow with CategoryID,
' IsGlobal and Show. The IsGlobal flag decides whether ordering goes to the per-client exceptions
' table or to the shared hierarchy table. Reordering and deleting renumber DisplayOrder from
' sibling or row positions. Adding a document writes a WebDocs row, saves a Document against its
' new ID, and then links the two. Viewing and copying download the stored blob into a local
' Documents folder under the user settings path.
Imports System.IO
Imports Hydra.Hydrogen
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraSpellChecker.AutoCorrect
Imports DevExpress.Utils
Imports AlmeVo


Partial Public Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Document Treelist Subs"

    ''' <summary>
    ''' Swaps sn with the sibling iMod places away (-1 up, +1 down). For example, if sn is at index
    ''' 2 and iMod is -1, sn moves to 1 and the sibling that was at 1 gets 2. The parent and the
    ''' neighbour are read before anything changes, so a root node or a neighbour past either end
    ''' fails before the move.
    ''' </summary>
    Private Sub MoveDocNode(ByVal sn As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal iMod As Integer)

        ' Stays False until the tree has actually changed, so failures from boundary moves are
        ' swallowed without a message.
        Dim bMoved As Boolean = False
        Try
            Dim sQuery As String = ""

            If sn Is Nothing = False Then
                Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = sn.ParentNode
                Dim i As Integer = tn.Nodes.IndexOf(sn)
                Dim sni As DevExpress.XtraTreeList.Nodes.TreeListNode = tn.Nodes(i + iMod)

                Dim sl As String = ""

                ' Both flags are read before the move. When IsGlobal is true, the order is stored
                ' per client in CaliberWebHierarchy_ClientExceptions. Otherwise it goes to
                ' CaliberWebHierarchy together with LastModified and ModifiedBy.
                Dim bIsSingular1 As Boolean = xNullFunctions.bNull(DirectCast(sn.Tag, DataRow)("IsGlobal"), 0, True)
                Dim bIsSingular2 As Boolean = xNullFunctions.bNull(DirectCast(sni.Tag, DataRow)("IsGlobal"), 0, True)

                ' The tree is reordered before either database write. If the first update reports
                ' an error, the second one is not attempted.
                tlDocs.SetNodeIndex(sn, i + iMod)
                bMoved = True

                tlDocs.FocusedNode = sn

                If bIsSingular1 = True Then
                    sQuery = "UPDATE CaliberWebHierarchy_ClientExceptions SET DisplayOrder = " & xNullFunctions.iNull(i + iMod, 1, True) & " WHERE CategoryID = " & xNullFunctions.iNull(DirectCast(sn.Tag, DataRow)("CategoryID"), 1, True) & " AND ClientID = " & xNullFunctions.iNull(curClient.ClientID, 1, True)
                Else
                    sQuery = "UPDATE CaliberWebHierarchy SET DisplayOrder = " & xNullFunctions.iNull(i + iMod, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE CategoryID = " & xNullFunctions.iNull(DirectCast(sn.Tag, DataRow)("CategoryID"), 1, True)
                End If

                ' Update reports problems through sl rather than throwing. A non-empty sl is
                ' raised here so the catch block shows it.
                Globals.DT.Update(sQuery, sl)
                If sl <> "" Then Throw New Exception(sl)


                ' The displaced sibling takes the moved node's old index i, which completes the
                ' swap.
                If bIsSingular2 = True Then
                    sQuery = "UPDATE CaliberWebHierarchy_ClientExceptions SET DisplayOrder = " & xNullFunctions.iNull(i, 1, True) & " WHERE CategoryID = " & xNullFunctions.iNull(DirectCast(sni.Tag, DataRow)("CategoryID"), 1, True) & " AND ClientID = " & xNullFunctions.iNull(curClient.ClientID, 1, True)
                Else
                    sQuery = "UPDATE CaliberWebHierarchy SET DisplayOrder = " & xNullFunctions.iNull(i, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE CategoryID = " & xNullFunctions.iNull(DirectCast(sni.Tag, DataRow)("CategoryID"), 1, True)
                End If

                Globals.DT.Update(sQuery, sl)
                If sl <> "" Then Throw New Exception(sl)
            End If

        Catch ex As Exception
            If bMoved Then MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    ''' <summary>
    ''' Swaps the focused grid row with its neighbour at iMod. It does this in the bound DataTable
    ''' and then stores both DisplayOrder values. The row handle is also used as the DataTable
    ''' position, so the two must line up. Example: focused row 3 with iMod 1 is reinserted at 4,
    ''' its WebDocID gets DisplayOrder 4, and the neighbour's gets 3.
    ''' </summary>
    Private Sub FilesMoveRow(ByVal iMod As Integer)
        Try
            Dim sQuery As String = ""

            Dim r As DataRow
            Dim rs As DataRow

            Dim iRow1 As Integer

            Dim iIDRow1 As Integer
            Dim iIDRow2 As Integer


            Dim sl As String = ""

            If gvDocs.FocusedRowHandle >= 0 Then
                ' the row of the doc record next to the current one: gvDocs.FocusedRowHandle + iMod (next record for {iMod = 1}, previous for {iMod = -1})
                If (gvDocs.FocusedRowHandle + iMod) < 0 Then Exit Sub
                ' Together with the check above, a move past either end of the grid does nothing.
                If (gvDocs.FocusedRowHandle + iMod) >= gvDocs.RowCount Then Exit Sub

                ' get the current doc record
                r = CType(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row

                iRow1 = gvDocs.FocusedRowHandle

                iIDRow1 = xNullFunctions.iNull(r.Item("WebDocID"), 0, True)

                rs = CType(gvDocs.GetRow(gvDocs.FocusedRowHandle + iMod), DataRowView).Row
                iIDRow2 = xNullFunctions.iNull(rs.Item("WebDocID"), 0, True)

                sl = ""

                Dim dtDocs As DataTable = gcDocs.DataSource

                ' Set up a row object similar to the current one.
                Dim newRow As DataRow = dtDocs.NewRow
                ' The values are copied before Remove, because r is detached afterwards and the
                ' copy is what gets reinserted.
                newRow.ItemArray = r.ItemArray

                ' Delete the current row.
                dtDocs.Rows.Remove(r)

                ' Insert a copy of the row in the new location.
                dtDocs.Rows.InsertAt(newRow, iRow1 + iMod)

                ' Marks the reordered table as unchanged, so the local move is not left as pending
                ' edits. The database is written directly below.
                dtDocs.AcceptChanges()

                sQuery = "UPDATE WebDocs SET DisplayOrder = " & xNullFunctions.iNull(iRow1 + iMod, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE WebDocID = " & xNullFunctions.iNull(iIDRow1, 1, True)
                Globals.DT.Update(sQuery, sl)

                sQuery = "UPDATE WebDocs SET DisplayOrder = " & xNullFunctions.iNull(iRow1, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE WebDocID = " & xNullFunctions.iNull(iIDRow2, 1, True)
                Globals.DT.Update(sQuery, sl)

                ' Focus follows the moved row, so repeated moves keep moving the same document.
                gvDocs.FocusedRowHandle = iRow1 + iMod

                gvDocs.RefreshData()

                gvDocs.BestFitColumns()
                AdjustColumnBestFit(gvDocs)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one or more files under the focused category. Each selected file gets a title prompt.
    ''' It then gets a WebDocs row, whose new WebDocID becomes the Document's ItemID. After the
    ''' Document is saved, its ID is written back into WebDocs.DocID, and a matching row is appended
    ''' to the grid.
    ''' </summary>
    Private Sub DocsAdd()
        Try
            Dim sQuery As String = ""
            Dim sl As String = ""

            Dim TargetCategoryID As Integer

            If tlDocs.FocusedNode Is Nothing = False Then

                ' Documents can only be added under a child node; the root node is ignored.
                If tlDocs.FocusedNode.ParentNode Is Nothing = True Then Exit Sub

                TargetCategoryID = CType(tlDocs.FocusedNode.Tag, DataRow)("CategoryID")



                ofd1.Multiselect = True

                If ofd1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim sName() As String = ofd1.FileNames
                    Dim filename As String
                    For Each FileName In sName
                        ' The default title is the text after the last backslash, so C:\a\b.pdf
                        ' offers b.pdf. Cancel or an empty title returns an empty string, which
                        ' skips that file.
                        Dim sTitle As String = InputBox("Please enter the Title of the document (" & FileName & ")", "Title of Document", FileName.Substring(FileName.LastIndexOf("\") + 1))

                        Dim iSortOrder As Integer

                        ' Places the new document after the existing rows. With 3 rows it gets
                        ' DisplayOrder 3, and the next file in the same batch gets 4 once the
                        ' first row is added.
                        iSortOrder = gvDocs.RowCount

                        Dim iWebDocID As Integer = 0

                        If sTitle <> "" Then

                            sQuery = "INSERT INTO WebDocs " &
                                    "(ClientID, CategoryID, DisplayOrder, CreatedBy) " &
                                    "VALUES (" & xNullFunctions.iNull(curClient.ClientID, 1, True) & ", " & xNullFunctions.iNull(TargetCategoryID, 1, True) & ", " & iSortOrder & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ")"

                            ' define new object, insert Doc record into database

                            If Globals.DT.InsertUnique(sQuery, sl, iWebDocID) = True Then

                                ' This will handle all document cases: global hierarchy, client tabs, exception hierarchy; they'll have the same function
                                ' The path will always be known by the default document path unknown to client for now. In the future, we will link to the LOS

                                Dim cDoc As New CommonClasses.Document

                                sl = ""
                                cDoc.CreatedBy = SharedObjects.Globals.gUsr.RefID
                                cDoc.AddedBy = SharedObjects.Globals.gUsr.FirstName & " " & SharedObjects.Globals.gUsr.LastName
                                cDoc.DocTitle = sTitle
                                cDoc.DocPath = FileName

                                ' This takes the text after the last dot of the file name. A
                                ' name with no dot yields an empty extension.
                                cDoc.Extension = System.IO.Path.GetExtension(FileName).TrimStart("."c)

                                cDoc.ItemID = iWebDocID
                                cDoc.ItemType = AlmeVo.Enums.ObjectTypes.WebDocs
                                cDoc.State = AlmeVo.Enums.ObjectStates.NewObject

                                ' On a save error the loop moves to the next file. The WebDocs row
                                ' inserted above stays in place with no DocID.
                                cDoc.Save(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), sl)
                                If sl <> "" Then
                                    MsgBox(sl, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Continue For
                                End If


                                ' link the new document to the web doc record

                                sQuery = "UPDATE WebDocs SET DocID = " & xNullFunctions.iNull(cDoc.ID, 1, True) & " WHERE WebDocID = " & xNullFunctions.iNull(iWebDocID, 1, True)
                                Globals.DT.Update(sQuery, sl)

                                Dim dtDocs As DataTable = gcDocs.DataSource

                                Dim newRow As DataRow = dtDocs.NewRow
                                ' The array must follow the column order of the grid's DataTable.
                                ' DisplayOrder sits at position 9 and WebDocID at 14. The last
                                ' value shows "[not uploaded yet]" unless UploadDate is later than
                                ' the date dNull returns for Nothing.
                                newRow.ItemArray = New Object() {cDoc.ID, cDoc.ItemType, cDoc.ItemID, cDoc.DocTitle, cDoc.Extension, cDoc.DocPath, cDoc.AddedBy, cDoc.UploadDate, cDoc.DocType, iSortOrder, cDoc.DisplayOnWeb, cDoc.UniqueName, cDoc.CreatedBy, cDoc.DocSize, iWebDocID, True, False, System.Enum.GetName(GetType(AlmeVo.Enums.DocumentTypes), cDoc.DocType), IIf(cDoc.UploadDate <= xNullFunctions.dNull(Nothing, 0, True), "[not uploaded yet]", cDoc.UploadDate.ToShortDateString)}

                                dtDocs.Rows.Add(newRow)

                                gvDocs.RefreshData()

                                gvDocs.BestFitColumns()
                                AdjustColumnBestFit(gvDocs)

                            End If
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the focused node after confirmation, removes it from its parent and renumbers the
    ''' remaining siblings. The prompt says "library" for image index 0 and "folder" otherwise.
    ''' Example: deleting B from A, B, C leaves A at 0 and C at 1.
    ''' </summary>
    Private Sub DocsDelete()

        Try
            Dim sQuery As String = ""
            Dim sl As String = ""

            Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim sn As DevExpress.XtraTreeList.Nodes.TreeListNode

            If tlDocs.FocusedNode Is Nothing = False Then
                tn = tlDocs.FocusedNode

                sl = ""

                sn = tn.ParentNode

                If MsgBox("This action will delete this " & IIf(tn.ImageIndex = 0, "library", "folder") & " and all documents, sub-folders and libraries underneath it." & vbCrLf & vbCrLf & "Are you sure you want to delete this item", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then


                    ' custom code for deleting folder and everything underneath it
                    ' 1.  Delete all folders/libraries.

                    DeleteNode(tn)

                    ' reorganize the display order

                    sn.Nodes.Remove(tn)


                    ' Each sibling's new order is its current index. The IsGlobal rule picks the
                    ' table, as in MoveDocNode, but no audit columns are set here.
                    For Each fld As DevExpress.XtraTreeList.Nodes.TreeListNode In sn.Nodes
                        Dim bIsSingular As Boolean = xNullFunctions.bNull(DirectCast(fld.Tag, DataRow)("IsGlobal"), 0, True)

                        If bIsSingular = True Then
                            sQuery = "UPDATE CaliberWebHierarchy_ClientExceptions SET DisplayOrder = " & xNullFunctions.iNull(sn.Nodes.IndexOf(fld), 1, True) & " WHERE CategoryID = " & xNullFunctions.iNull(DirectCast(fld.Tag, DataRow)("CategoryID"), 1, True) & " AND ClientID = " & xNullFunctions.iNull(curClient.ClientID, 1, True)
                        Else
                            sQuery = "UPDATE CaliberWebHierarchy SET DisplayOrder = " & xNullFunctions.iNull(sn.Nodes.IndexOf(fld), 1, True) & " WHERE CategoryID = " & xNullFunctions.iNull(DirectCast(fld.Tag, DataRow)("CategoryID"), 1, True)
                        End If
                        ' Errors reported in sl are not raised here, so the loop continues through
                        ' all siblings.
                        Globals.DT.Update(sQuery, sl)

                    Next
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles visibility of the focused node to the opposite of its Show value, then refreshes the
    ''' toolbar button. Example: Show = True gives bShow = False and a menu caption of "Show".
    ''' </summary>
    Private Sub DocsShowHide()
        Try
            If tlDocs.FocusedNode Is Nothing = False Then
                Dim nf As DevExpress.XtraTreeList.Nodes.TreeListNode = tlDocs.FocusedNode
                ' If Tag is not a DataRow, TryCast yields Nothing, the indexing throws, and the
                ' catch block shows the message.
                Dim bShow As Boolean = Not xNullFunctions.bNull(TryCast(tlDocs.FocusedNode.Tag, DataRow)("Show"), 0, True)
                ShowHideToolStripMenuItem.Text = IIf(bShow, "Hide", "Show")

                ShowHideGlobalNode(nf, bShow)
                DocsShowHideIcon()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Syncs the show/hide button with the focused node. It is enabled only for non-root nodes on a
    ''' form that is not read-only. Its caption and image follow the node's Show value.
    ''' </summary>
    Private Sub DocsShowHideIcon()
        Try
            If tlDocs.FocusedNode Is Nothing = False Then
                Dim nf As DevExpress.XtraTreeList.Nodes.TreeListNode = tlDocs.FocusedNode
                If bReadOnly = False Then
                    tsDocsHide.Enabled = (nf.ParentNode Is Nothing = False)
                Else
                    tsDocsHide.Enabled = False
                End If
                If nf.Tag Is Nothing = False Then
                    Dim bVis As Boolean = False
                    bVis = xNullFunctions.bNull(TryCast(tlDocs.FocusedNode.Tag, DataRow)("Show"), 0, True)
                    tsDocsHide.Caption = IIf(bVis, "Hide", "Show") & " Item"
                    If bVis = True Then
                        tsDocsHide.ImageUri = New DevExpress.Utils.DxImageUri("Show")
                    Else
                        tsDocsHide.ImageUri = New DevExpress.Utils.DxImageUri("Hide")
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the focused document to a file named after its title and puts that file on the
    ''' clipboard as a file drop, so it can be pasted as a file. The wait cursor is reset on every
    ''' path out.
    ''' </summary>
    Private Sub FilesCopyDocument()
        Try
            If (gvDocs.FocusedRowHandle >= 0) Then
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()

                Dim r As DataRow = CType(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row

                Dim doc As CommonClasses.Document = New CommonClasses.Document(r)

                Dim TmpPath As String = Globals.gUserSettingsPath & "Documents\" & doc.DocTitle

                ' Rows that fail this test leave the method with no message.
                If doc.ID > 0 AndAlso ((doc.ItemType = AlmeVo.Enums.ObjectTypes.WebDocs) Or (doc.ItemType = AlmeVo.Enums.ObjectTypes.Loans) And doc.DisplayOnWeb = True) Then
                    ' If the old copy cannot be deleted, for example because it is open, "_tmp" is
                    ' inserted before the extension. Report.pdf becomes Report_tmp.pdf. Replace
                    ' changes every ".pdf" in the path, not only the last one.
                    If File.Exists(TmpPath) = True Then
                        Try
                            File.Delete(TmpPath)
                        Catch ex As Exception
                            TmpPath = TmpPath.Replace(String.Concat(".", doc.Extension), String.Concat("_tmp.", doc.Extension))
                        End Try
                    End If

                    If Directory.Exists(Globals.gUserSettingsPath & "Documents") = False Then Directory.CreateDirectory(Globals.gUserSettingsPath & "Documents")

                    Dim doccontents() As Byte = Nothing

                    Dim msg As String = ""

                    ' Fetches the DocBLOB column of the Documents row whose DocumentID matches. On
                    ' failure it returns False and may fill msg; an empty msg means no dialog is
                    ' shown.
                    If Globals.DT.DownloadObject(doccontents, "Documents", "DocumentID", "DocBLOB", doc.ID, msg) = True Then
                        Dim fs As FileStream
                        ' FileMode.Create overwrites any file that is still at the path.
                        fs = New FileStream(TmpPath, FileMode.Create)
                        fs.Write(doccontents, 0, doccontents.Length)
                        fs.Close()
                        fs.Dispose()

                        Dim FolderFilesToCopy(0) As String
                        FolderFilesToCopy(0) = TmpPath
                        Dim dataobj As DataObject = New DataObject(DataFormats.FileDrop, FolderFilesToCopy)
                        ' Passing True keeps the file drop on the clipboard after the application
                        ' exits.
                        Clipboard.SetDataObject(dataobj, True)
                    Else
                        Me.Cursor = Cursors.Default
                        Application.DoEvents()
                        If (msg <> "") Then
                            MsgBox("An error occurred while accessing this document.  The error was:  " & msg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Document Error")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Application.DoEvents()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            ' The cursor is already reset above, so the final reset is skipped.
            Exit Sub
        End Try

        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Downloads the focused document and opens it through Explorer, which launches the program
    ''' associated with its extension. Unlike the copy, the file is named from the ID. For example,
    ''' ID 42 with extension pdf gives Doc_42.pdf.
    ''' </summary>
    Private Sub FilesViewDocument()
        Try
            If (gvDocs.FocusedRowHandle >= 0) Then
                Dim r As DataRow = CType(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row

                Dim doc As CommonClasses.Document = New CommonClasses.Document(r)

                Dim TmpPath As String = Globals.gUserSettingsPath & "Documents\Doc_" & doc.ID & "." & doc.Extension

                If doc.ID > 0 AndAlso ((doc.ItemType = AlmeVo.Enums.ObjectTypes.WebDocs) Or (doc.ItemType = AlmeVo.Enums.ObjectTypes.Loans) And doc.DisplayOnWeb = True) Then
                    If File.Exists(TmpPath) = True Then
                        Try
                            File.Delete(TmpPath)
                        Catch ex As Exception
                            TmpPath = TmpPath.Replace(String.Concat(".", doc.Extension), String.Concat("_tmp.", doc.Extension))
                        End Try
                    End If

                    If Directory.Exists(Globals.gUserSettingsPath & "Documents") = False Then Directory.CreateDirectory(Globals.gUserSettingsPath & "Documents")

                    Dim doccontents() As Byte = Nothing

                    Dim msg As String = ""

                    If Globals.DT.DownloadObject(doccontents, "Documents", "DocumentID", "DocBLOB", doc.ID, msg) = True Then
                        Dim fs As FileStream
                        fs = New FileStream(TmpPath, FileMode.Create)
                        fs.Write(doccontents, 0, doccontents.Length)
                        fs.Close()
                        fs.Dispose()

                        ' The quotes keep paths with spaces as one argument. Passing False for
                        ' Wait returns without waiting for the viewer to close.
                        Shell("Explorer.exe " & Chr(34) & TmpPath & Chr(34), AppWinStyle.NormalFocus, False)
                    Else
                        If (msg <> "") Then
                            MsgBox("An error occurred while opening this document.  The error was:  " & msg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Document Error")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub
#End Region

End Class
