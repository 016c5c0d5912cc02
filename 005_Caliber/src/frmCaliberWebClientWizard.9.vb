' Handles the context menu of the document grid: reordering documents, toggling their Web and
' Resale flags, uploading a replacement file, copying a document to the clipboard, and deciding
' which menu items are enabled. Each database change is a concatenated UPDATE on WebDocs sent
' through Globals.DT.Update. When it succeeds, the same change is made in the grid's bound
' DataTable row and the columns are refitted. The handlers share the grid's focused row,
' gcDocs.DataSource, bReadOnly and bIsSelectingFile. cmnuFiles_Opening runs before any item is
' clicked, and it enables only the actions that fit the focused row.
Imports AlmeVo
Imports AlmeVo.Enums
Imports CommonClasses

Partial Public Class frmCaliberWebClientWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Swaps the focused document with the row iMod places away, where -1 means up and 1 means
    ''' down. The grid row index is used as the DisplayOrder value. For example, moving row 3 up
    ''' writes DisplayOrder 2 for the focused document and 3 for the document that was at row 2.
    ''' </summary>
    Private Sub FilesMoveRow(iMod As Integer)
        Try
            ' The target row must lie within 0..RowCount-1. Moving row 0 up gives -1 and moving
            ' the last row down gives RowCount, so both cases do nothing.
            If gvDocs.FocusedRowHandle >= 0 AndAlso (gvDocs.FocusedRowHandle + iMod >= 0 And gvDocs.FocusedRowHandle + iMod < gvDocs.RowCount) Then
                Dim dr As DataRow = DirectCast(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row
                Dim iRow As Integer = gvDocs.FocusedRowHandle
                ' A missing WebDocID becomes 0, so the UPDATE then matches no row instead of
                ' throwing.
                Dim id As Integer = xNullFunctions.iNull(dr.Item("WebDocID"), 0, True)
                Dim id2 As Integer = xNullFunctions.iNull(DirectCast(gvDocs.GetRow(gvDocs.FocusedRowHandle + iMod), DataRowView).Row.Item("WebDocID"), 0, True)
                Dim newRow As DataRow
                Dim dtDocs As DataTable
                Dim sMsg As String
                Dim sExec As String

                sMsg = ""
                ' If either UPDATE reports an error in sMsg, the move stops before the local table
                ' is reordered.
                sExec = "UPDATE WebDocs SET DisplayOrder = " & xNullFunctions.iNull(iRow + iMod, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE WebDocID = " & xNullFunctions.iNull(id, 1, True)
                Globals.DT.Update(sExec, sMsg)
                If sMsg <> "" Then
                    MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                sExec = "UPDATE WebDocs SET DisplayOrder = " & xNullFunctions.iNull(iRow, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE WebDocID = " & xNullFunctions.iNull(id2, 1, True)
                Globals.DT.Update(sExec, sMsg)
                If sMsg <> "" Then
                    MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                ' The values are copied into a fresh row, the original is removed, and the copy is
                ' inserted at the target index, so the bound table's order matches the new
                ' DisplayOrder values.
                dtDocs = DirectCast(gcDocs.DataSource, DataTable)
                newRow = dtDocs.NewRow()
                newRow.ItemArray = dr.ItemArray
                dtDocs.Rows.Remove(dr)
                dtDocs.Rows.InsertAt(newRow, iRow + iMod)
                ' AcceptChanges marks the reordered rows as unchanged, so the rearrangement is not
                ' left as a pending edit on the table.
                dtDocs.AcceptChanges()

                ' Focus follows the moved row, so repeated Move Up or Move Down clicks keep moving
                ' the same document.
                gvDocs.FocusedRowHandle = iRow + iMod
                gvDocs.RefreshData()
                gvDocs.BestFitColumns()
                Functions.AdjustColumnBestFit(gvDocs)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub
    Private Sub AddNewDocumentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddNewDocumentToolStripMenuItem.Click
        DocsAdd()
    End Sub
    Private Sub ViewDocumentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewDocumentToolStripMenuItem.Click
        FilesViewDocument()
    End Sub
    Private Sub EditNameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditNameToolStripMenuItem.Click
        FilesRename()
    End Sub
    ''' <summary>
    ''' Replaces the stored file of the focused document with one the user picks. If the upload
    ''' succeeds, DocType and DocSize from the Document object are copied back into the grid row. On
    ''' failure the row is left as it was and the error text in sMsg is shown.
    ''' </summary>
    Private Sub UploadReplacementFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UploadReplacementFileToolStripMenuItem.Click
        If gvDocs.FocusedRowHandle >= 0 Then
            Dim dr As DataRow = DirectCast(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row
            Dim doc As New Document(dr)
            Dim sMsg As String
            sMsg = ""
            ofd1.Multiselect = False
            If ofd1.ShowDialog = DialogResult.OK Then
                doc.DocPath = ofd1.FileName
                ' The extension is the text after the last dot. For example, "minutes.v2.pdf"
                ' gives "pdf". A name with no dot gives an empty extension.
                doc.Extension = System.IO.Path.GetExtension(ofd1.FileName).TrimStart("."c)
                doc.State = ObjectStates.Changed
                doc.Bin = Nothing
                If doc.UploadFile(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), ofd1.FileName, sMsg, True) Then
                    dr.Item("DocType") = doc.DocType
                    dr.Item("DocSize") = doc.DocSize
                    gvDocs.RefreshData()
                    gvDocs.BestFitColumns()
                    Functions.AdjustColumnBestFit(gvDocs)
                    MsgBox("Replacement file upload is complete.", MsgBoxStyle.Information, "Upload Complete")
                Else
                    MsgBox("An error occurred while uploading the replacement file.  The error was:  " & sMsg, MsgBoxStyle.Exclamation, "Upload Failed")
                End If
            End If
        End If
    End Sub
    Private Sub DeleteDocumentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteDocumentToolStripMenuItem.Click
        FilesDelete()
    End Sub
    ''' <summary>
    ''' Downloads the focused document's DocBLOB into the Documents folder under the user settings
    ''' path, using DocTitle as the file name. It then places that file on the clipboard as a file
    ''' drop. This happens only for saved items (ID &gt; 0) that are either Documents or Files
    ''' marked DisplayOnWeb.
    ''' </summary>
    Private Sub FilesCopyDocument()
        Try
            If gvDocs.FocusedRowHandle >= 0 Then
                Cursor = Cursors.WaitCursor
                Application.DoEvents()

                Dim dr As DataRow = DirectCast(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row
                Dim doc As New Document(dr)
                Dim sDevPath As String = Globals.gUserSettingsPath & "Documents\" & doc.DocTitle

                If (doc.ID > 0) AndAlso ((doc.ItemType = ObjectTypes.Document) Or (doc.ItemType = ObjectTypes.File And doc.DisplayOnWeb)) Then
                    ' A previous copy is deleted first. If it cannot be deleted, for example
                    ' because it is open, the path changes to a _tmp name: "plan.pdf" becomes
                    ' "plan_tmp.pdf".
                    If IO.File.Exists(sDevPath) Then
                        Try
                            IO.File.Delete(sDevPath)
                        Catch ex As Exception
                            sDevPath = sDevPath.Replace(("." & doc.Extension), ("_tmp." & doc.Extension))
                        End Try
                    End If
                    If Not IO.Directory.Exists(Globals.gUserSettingsPath & "Documents") Then
                        IO.Directory.CreateDirectory(Globals.gUserSettingsPath & "Documents")
                    End If

                    Dim b As [Byte]() = Nothing
                    Dim sMsg As String = ""
                    If Globals.DT.DownloadObject(b, "Documents", "DocumentID", "DocBLOB", doc.ID, sMsg) Then
                        ' FileMode.Create makes a new file or truncates an existing one, so an
                        ' older _tmp copy is overwritten.
                        Dim str As New IO.FileStream(sDevPath, IO.FileMode.Create)
                        str.Write(b, 0, b.Length)
                        str.Close()
                        str.Dispose()

                        Dim files As String() = {sDevPath}
                        Dim d As DataObject = New DataObject(DataFormats.FileDrop, files)
                        ' Passing True keeps the file drop on the clipboard after the application
                        ' exits.
                        Clipboard.SetDataObject(d, True)
                    Else
                        Cursor = Cursors.Default
                        Application.DoEvents()
                        ' If the download fails with an empty sMsg, no message is shown and only
                        ' the cursor is reset.
                        If sMsg <> "" Then
                            MsgBox("An error occurred while accessing this document.  The error was:  " & sMsg, MsgBoxStyle.Exclamation, "Document Error")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            Application.DoEvents()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End Try
        ' This reset runs on the normal path; the Catch block resets the cursor itself and exits.
        Cursor = Cursors.Default
        Application.DoEvents()
    End Sub
    Private Sub CopyDocument_Click(sender As Object, e As EventArgs) Handles CopyDocument.Click
        FilesCopyDocument()
    End Sub
    ''' <summary>
    ''' Writes the menu item's current Checked value as the Web flag of the focused document. The
    ''' row is updated only when the database update succeeds, and a failure leaves the row
    ''' unchanged without a message. Nothing happens while bIsSelectingFile is set.
    ''' </summary>
    Private Sub WebToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WebToolStripMenuItem.Click
        If gvDocs.FocusedRowHandle >= 0 And Not bIsSelectingFile Then
            Dim dr As DataRow = DirectCast(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row
            Dim id As Integer = xNullFunctions.iNull(dr.Item("WebDocID"), 0, True)
            Dim bIsChecked As Boolean = WebToolStripMenuItem.Checked
            Dim sMsg As String
            Dim sExec As String

            sMsg = ""
            ' The flag is passed through bNull with default 1.
            sExec = "UPDATE WebDocs SET Web = " & xNullFunctions.bNull(bIsChecked, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE WebDocID = " & xNullFunctions.iNull(id, 1, True)
            If Globals.DT.Update(sExec, sMsg) Then dr.Item("Web") = bIsChecked
            gvDocs.RefreshData()
            gvDocs.BestFitColumns()
            Functions.AdjustColumnBestFit(gvDocs)
        End If
    End Sub
    ''' <summary>
    ''' Same flow as the Web toggle, applied to the Resale column.
    ''' </summary>
    Private Sub ResaleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResaleToolStripMenuItem.Click
        If gvDocs.FocusedRowHandle >= 0 And Not bIsSelectingFile Then
            Dim dr As DataRow = DirectCast(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row
            Dim id As Integer = xNullFunctions.iNull(dr.Item("WebDocID"), 0, True)
            Dim bIsChecked As Boolean = ResaleToolStripMenuItem.Checked
            Dim sMsg As String
            Dim sExec As String

            sMsg = ""
            sExec = "UPDATE WebDocs SET Resale = " & xNullFunctions.bNull(bIsChecked, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE WebDocID = " & xNullFunctions.iNull(id, 1, True)
            If Globals.DT.Update(sExec, sMsg) Then dr.Item("Resale") = bIsChecked
            gvDocs.RefreshData()
            gvDocs.BestFitColumns()
            Functions.AdjustColumnBestFit(gvDocs)
        End If
    End Sub
    Private Sub MoveUpToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MoveUpToolStripMenuItem1.Click
        FilesMoveRow(-1)
    End Sub
    Private Sub MoveDownToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MoveDownToolStripMenuItem1.Click
        FilesMoveRow(1)
    End Sub

    ''' <summary>
    ''' Recomputed each time the menu opens. View and Copy need only a focused row, and the editing
    ''' items also need the form not to be read-only.
    ''' </summary>
    Private Sub cmnuFiles_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuFiles.Opening
        ViewDocumentToolStripMenuItem.Enabled = gvDocs.FocusedRowHandle >= 0
        EditNameToolStripMenuItem.Enabled = gvDocs.FocusedRowHandle >= 0 And Not bReadOnly
        DeleteDocumentToolStripMenuItem.Enabled = gvDocs.FocusedRowHandle >= 0 And Not bReadOnly
        UploadReplacementFileToolStripMenuItem.Enabled = gvDocs.FocusedRowHandle >= 0 And Not bReadOnly
        ' Both move items start disabled and are re-enabled only for an editable focused row. With
        ' 3 rows and focus on row 2, Move Up is enabled and Move Down is not.
        MoveUpToolStripMenuItem1.Enabled = False
        MoveDownToolStripMenuItem1.Enabled = False
        If gvDocs.FocusedRowHandle >= 0 And Not bReadOnly Then
            MoveUpToolStripMenuItem1.Enabled = gvDocs.FocusedRowHandle > 0
            MoveDownToolStripMenuItem1.Enabled = gvDocs.FocusedRowHandle < gvDocs.RowCount - 1
        End If

        ' Copy is enabled exactly when View is.
        CopyDocument.Enabled = ViewDocumentToolStripMenuItem.Enabled
    End Sub

End Class
