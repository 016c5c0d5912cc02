' Manages the documents and links a web site shows, in a form with two category trees and a
' documents grid. The category tree decides which documents LoadFiles loads into gvDocs, and the
' grid actions then open, copy, rename, soft-delete or reorder the focused document. These methods
' share the form's ds dataset, the rootNode and rootLinkNode fields, and the DataTable that
' LoadFiles sets as gcDocs.DataSource. FilesDelete and FilesMoveRow cast that DataSource to a
' DataTable, so they rely on LoadFiles having filled it first.
Imports CaliberPrinting
Imports CommonClasses
Imports ControlsLib
Imports DevExpress.XtraTreeList.Nodes
Imports AlmeVo
Imports Newtonsoft.Json
Imports SharedObjects
Imports System.IO

Partial Public Class frmCaliberWebMaster
	Inherits DevExpress.XtraEditors.XtraForm

#Region "Files Tab"

	''' <summary>
	''' Downloads the focused document's stored bytes to a file under the user settings path and
	''' hands that file to Explorer to open. Only WebDoc items with a positive ID get this far.
	''' </summary>
	Private Sub FilesView()

		Try
			If gvDocs.FocusedRowHandle < 0 Then Exit Sub
			Dim dr As DataRow = CType(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row
			Dim doc As Document = New Document(dr)

			' For example, ID 42 with Extension "pdf" gives ...Documents\Doc_42.pdf.
			Dim sFilePath As String = gUserSettingsPath & "Documents\Doc_" & doc.ID & "." & doc.Extension

			If doc.ID <= 0 Then Exit Sub
			If doc.ItemType <> Enums.ObjectTypes.WebDoc Then Exit Sub

			' An old copy is removed so the download replaces it. If the delete throws, for
			' instance because the file is still open, the code writes Doc_42_tmp.pdf instead.
			If File.Exists(sFilePath) = True Then
				Try
					File.Delete(sFilePath)
				Catch ex As Exception
					sFilePath = sFilePath.Replace("." & doc.Extension, "_tmp." & doc.Extension)
				End Try
			End If
			If Directory.Exists(gUserSettingsPath & "Documents") = False Then
				Directory.CreateDirectory(gUserSettingsPath & "Documents")
			End If

			Dim byImage() As Byte = Nothing
			Dim sErrorText As String = ""
			' DownloadObject fills byImage from the DocBLOB column of the Documents row whose
			' DocumentID matches. On failure it returns False, and a message appears only if it
			' set sErrorText.
			If DT.DownloadObject(byImage, "Documents", "DocumentID", "DocBLOB", doc.ID, sErrorText) Then

				Dim f As New FileStream(sFilePath, FileMode.Create)
				f.Write(byImage, 0, byImage.Length)
				f.Close()
				f.Dispose()

				' Passing the quoted path to Explorer lets the shell open the file with whatever
				' program is associated with its type.
				Shell("Explorer.exe """ & sFilePath & """", AppWinStyle.NormalFocus)

			Else
				If sErrorText <> "" Then MsgBox("An error occurred while opening this document.  The error was:  " & sErrorText, MsgBoxStyle.Exclamation, "Document Error")
			End If

		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
		End Try

	End Sub

	''' <summary>
	''' Puts the focused document on the clipboard as a file, so it can be pasted into Explorer. It
	''' accepts WebDoc items, and also Document items flagged DisplayOnWeb.
	''' </summary>
	Private Sub FilesCopyDocument()

		Try
			If gvDocs.FocusedRowHandle >= 0 Then

				Me.Cursor = Cursors.WaitCursor
				Application.DoEvents()

				Dim dr As DataRow = CType(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row
				Dim doc As Document = New Document(dr)

				' The file name is the stored title as it stands, with no extension added.
				Dim sFilePath As String = gUserSettingsPath & "Documents\" & doc.DocTitle

				If doc.ID > 0 AndAlso (doc.ItemType = Enums.ObjectTypes.WebDoc Or (doc.ItemType = Enums.ObjectTypes.Document And doc.DisplayOnWeb)) Then

					If File.Exists(sFilePath) = True Then
						Try
							File.Delete(sFilePath)
						Catch ex As Exception
							sFilePath = sFilePath.Replace("." & doc.Extension, "_tmp." & doc.Extension)
						End Try
					End If
					If Directory.Exists(gUserSettingsPath & "Documents") = False Then
						Directory.CreateDirectory(gUserSettingsPath & "Documents")
					End If

					Dim byImage() As Byte = Nothing
					Dim sErrorText As String = ""
					If DT.DownloadObject(byImage, "Documents", "DocumentID", "DocBLOB", doc.ID, sErrorText) Then
						Dim f As New FileStream(sFilePath, FileMode.Create)
						f.Write(byImage, 0, byImage.Length)
						f.Close()
						f.Dispose()

						Dim files(0) As String
						files(0) = sFilePath
						' FileDrop takes an array of paths. Passing True to SetDataObject keeps
						' the data on the clipboard after the application exits.
						Dim dataObj As New DataObject(DataFormats.FileDrop, files)
						Clipboard.SetDataObject(dataObj, True)

					Else
						' The wait cursor is reset before any message box. The success path resets
						' it at the end, and the exception path resets it before leaving.
						Me.Cursor = Cursors.Default
						Application.DoEvents()
						If sErrorText <> "" Then MsgBox("An error occurred while accessing this document.  The error was:  " & sErrorText, MsgBoxStyle.Exclamation, "Document Error")
					End If

				End If

			End If

		Catch ex As Exception
			Me.Cursor = Cursors.Default
			Application.DoEvents()
			MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
			Exit Sub
		End Try

		Me.Cursor = Cursors.Default
		Application.DoEvents()

	End Sub

	''' <summary>
	''' Renames the focused document in the Documents table. InputBox returns an empty string on
	''' Cancel, so a cancelled prompt, a blank entry and an unchanged title all do nothing.
	''' </summary>
	Private Sub FilesRename()

		Dim sSQL As String = ""

		Try

			If gvDocs.FocusedRowHandle < 0 Then Exit Sub

			Dim dr As DataRow = CType(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row
			Dim doc As Document = New Document(dr)

			Dim sInput As String = InputBox("Please enter the new name for this document:", "Rename Document", doc.DocTitle)
			Dim sError As String = ""

			If sInput.Trim <> "" And sInput <> doc.DocTitle Then

				' ModifiedBy is the current user's RefID, and the timestamp comes from the
				' database server's GETDATE.
				sSQL = "UPDATE Documents SET DocTitle = " & xNullFunctions.sNull(sInput, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE DocumentID = " & xNullFunctions.iNull(doc.ID, 1, True)
				If DT.Update(sSQL, sError) Then
					' The row in the grid is changed only after the database update succeeds, so
					' the grid matches the stored data without a reload.
					dr("DocTitle") = sInput
					gvDocs.RefreshData()
					gvDocs.BestFitColumns()
					Functions.AdjustColumnBestFit(gvDocs)
				Else
					MsgBox("An error occurred while renaming this document.  The error was:  " & sError, MsgBoxStyle.Exclamation, "Document Error")
				End If

			End If

		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
		End Try

	End Sub

	''' <summary>
	''' Marks the document deleted in WebDocs by its DocID rather than removing the Documents row,
	''' then drops the row from the grid's table.
	''' </summary>
	Private Sub FilesDelete()

		Dim sSQL As String = ""

		Try

			If gvDocs.FocusedRowHandle < 0 Then Exit Sub

			If MsgBox("Are you sure you want to delete this document?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then

				Dim dr As DataRow = CType(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row
				Dim doc As Document = New Document(dr)

				Dim sError As String = ""

				sSQL = "UPDATE WebDocs SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE DocID = " & xNullFunctions.iNull(doc.ID, 1, True)
				If DT.Update(sSQL, sError) Then
					CType(gcDocs.DataSource, DataTable).Rows.Remove(dr)
					gvDocs.RefreshData()
					gvDocs.BestFitColumns()
					Functions.AdjustColumnBestFit(gvDocs)
				Else
					MsgBox("An error occurred while deleting this document.  The error was:  " & sError, MsgBoxStyle.Exclamation, "Document Error")
				End If

			End If

		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
		End Try

	End Sub

	''' <summary>
	''' Swaps the focused row with its neighbour: iMod is -1 to move up and +1 to move down. The
	''' grid row order and both rows' stored DisplayOrder values are updated.
	''' </summary>
	Private Sub FilesMoveRow(iMod As Integer)

		Dim sSQL As String = ""

		Try

			If gvDocs.FocusedRowHandle < 0 Then Exit Sub
			Dim i As Integer = gvDocs.FocusedRowHandle + iMod
			' Bounds check: focused row 0 with iMod -1 gives -1, and the last row with +1 gives
			' RowCount; either one exits.
			If i < 0 Then Exit Sub
			If i >= gvDocs.RowCount Then Exit Sub

			Dim dr As DataRow = CType(gvDocs.GetRow(gvDocs.FocusedRowHandle), DataRowView).Row
			Dim iCurDisplayRow As Integer = gvDocs.FocusedRowHandle
			Dim iWebDocID1 As Integer = xNullFunctions.iNull(dr("WebDocID"), 0, True)
			Dim iWebDocID2 As Integer = xNullFunctions.iNull(CType(gvDocs.GetRow(gvDocs.FocusedRowHandle + iMod), DataRowView).Row("WebDocID"), 0, True)
			Dim sError As String = ""

			Dim dtDocs As DataTable = CType(gcDocs.DataSource, DataTable)
			' The row is cloned through ItemArray, removed and reinserted at the target index.
			' This treats the view's row handle as the table index. AcceptChanges keeps the clone
			' from staying in the Added state.
			Dim newRow As DataRow = dtDocs.NewRow
			newRow.ItemArray = dr.ItemArray
			dtDocs.Rows.Remove(dr)
			dtDocs.Rows.InsertAt(newRow, iCurDisplayRow + iMod)
			dtDocs.AcceptChanges()

			' DisplayOrder stores the zero-based grid position. For example, moving handle 2 down
			' gives the moved row 3 and its neighbour 2.
			sSQL = "UPDATE WebDocs SET DisplayOrder = " & xNullFunctions.iNull(iCurDisplayRow + iMod, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE WebDocID = " & xNullFunctions.iNull(iWebDocID1, 1, True)
			Dim bOK As Boolean = DT.Update(sSQL, sError)
			sSQL = "UPDATE WebDocs SET DisplayOrder = " & xNullFunctions.iNull(iCurDisplayRow, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE WebDocID = " & xNullFunctions.iNull(iWebDocID2, 1, True)
			' The second update runs only if the first one succeeded. On any failure LoadFiles
			' reloads from the database, so the grid shows the stored order.
			If bOK Then bOK = DT.Update(sSQL, sError)
			If Not bOK Then
				MsgBox("An error occurred while saving the document order.  The error was:  " & sError, MsgBoxStyle.Exclamation, "Document Error")
				LoadFiles()
				Exit Sub
			End If

			gvDocs.FocusedRowHandle = iCurDisplayRow + iMod
			gvDocs.RefreshData()
			gvDocs.BestFitColumns()
			Functions.AdjustColumnBestFit(gvDocs)

		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
		End Try

	End Sub

	''' <summary>
	''' Builds the unbound "All Documents" top node. It has no parent category, which is why
	''' LoadFiles ignores it.
	''' </summary>
	Private Function CreateRootNode() As TreeListNode

		tlDocs.BeginUnboundLoad()
		Dim rootNode As TreeListNode = tlDocs.AppendNode(New Object() {"All Documents"}, 0)
		rootNode.Expanded = True
		rootNode.StateImageIndex = 0
		tlDocs.EndUnboundLoad()

		Return rootNode

	End Function

	''' <summary>
	''' Replaces the form's ds, clears the nodes under rootNode and rebuilds the category tree from
	''' ParentID 0 down. If the fill fails, only the root remains and no message is shown.
	''' </summary>
	Private Sub LoadNodes()

		Dim sError As String = ""

		tlDocs.BeginUnboundLoad()
		ds = New DataSet
		rootNode.Nodes.Clear()
		If DT.SelectFill("EXEC CaliberWeb_LoadDocNodes 0", "DocNodes", ds, sError) Then
			LoadSubNodes(0, rootNode)
		End If
		tlDocs.EndUnboundLoad()
		rootNode.Expanded = True

	End Sub

	''' <summary>
	''' Appends every DocNodes row whose ParentID equals catID under pn, with the DataRow as the
	''' node's data, then recurses with that row's CategoryID. Rows sort by DisplayOrder, or by name
	''' when chkAlphaOrder is checked. For example, with A (ID 5, parent 0) and B (ID 7, parent 5),
	''' B lands under A. ParentID links are assumed to form a tree, since the recursion has no depth
	''' limit.
	''' </summary>
	Private Sub LoadSubNodes(catID As Integer, ByRef pn As TreeListNode)

		Dim dr() As DataRow
		Dim sSortColumn As String = "DisplayOrder"

		If chkAlphaOrder.Checked Then
			sSortColumn = "CategoryName"
		End If
		dr = ds.Tables("DocNodes").Select("ParentID = " & catID, sSortColumn)

		For Each row As DataRow In dr
			Dim n As TreeListNode = tlDocs.AppendNode(New Object() {xNullFunctions.sNull(row("CategoryName"), 0, True)}, pn, row)
			' The CategoryType number chooses the node's state image.
			n.StateImageIndex = xNullFunctions.iNull(row("CategoryType"), 0, True)
			LoadSubNodes(xNullFunctions.iNull(row("CategoryID"), 0, True), n)
		Next

	End Sub

	''' <summary>
	''' Loads the documents only when the focused node is a category, meaning it has a parent and a
	''' DataRow tag. Focusing the root leaves the grid unchanged. This method uses a local dataset,
	''' not the form's ds.
	''' </summary>
	Private Sub LoadFiles()

		Dim ds As New DataSet
		Dim sError As String = ""
		Dim iCategoryID As Integer = 0
		Dim iTreatment As Integer = -1
		Dim sSQL As String = ""

		sbMain.Text = ""

		If tlDocs.FocusedNode IsNot Nothing AndAlso (tlDocs.FocusedNode.ParentNode IsNot Nothing And TypeOf tlDocs.FocusedNode.Tag Is DataRow) Then
			iCategoryID = CType(tlDocs.FocusedNode.Tag, DataRow)("CategoryID")
			iTreatment = CType(tlDocs.FocusedNode.Tag, DataRow)("AuthType")
			' The category's AuthType is passed on to ShowSecurityStatus.
			ShowSecurityStatus(iTreatment, True)

			sSQL = "EXEC CaliberWeb_LoadDocs 0, " & xNullFunctions.iNull(iCategoryID, 1, True)
			If Not DT.SelectFill(sSQL, "Docs", ds, sError) Then
				MsgBox("An error occurred while loading the documents.  The error was:  " & sError, MsgBoxStyle.Exclamation, "Document Error")
				Exit Sub
			End If
			' Adds a Type column that holds the DocumentTypes enum name for each DocType value.
			Dim newColumn As New DataColumn("Type", GetType(String))
			ds.Tables("Docs").Columns.Add(newColumn)
			ds.AcceptChanges()

			For Each dr As DataRow In ds.Tables("Docs").Rows
				dr("Type") = System.Enum.GetName(GetType(Enums.DocumentTypes), dr("DocType"))
			Next

			gcDocs.DataSource = ds.Tables("Docs")

			' Each column's position comes from its index in possibleColumns, so DocSize gets
			' index 2. Columns not in the list get -1 and are hidden.
			Dim possibleColumns() As String = {"DocTitle", "Type", "DocSize", "UploadDate", "AddedBy", "Web", "Resale"}
			Dim centerColumns() As String = {"Type"}
			Dim rightColumns() As String = {"DocSize"}

			For Each column As DevExpress.XtraGrid.Columns.GridColumn In gvDocs.Columns
				column.VisibleIndex = possibleColumns.ToList.IndexOf(column.FieldName)
				column.Visible = possibleColumns.Contains(column.FieldName)
				If column.Visible Then column.Caption = FixColumnHeader(column.FieldName)

				If centerColumns.Contains(column.FieldName) Then
					column.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
					column.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
				End If

				If rightColumns.Contains(column.FieldName) Then
					column.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
					column.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
				End If
			Next

			gvDocs.BestFitColumns()
			Functions.AdjustColumnBestFit(gvDocs)

		End If

	End Sub

	''' <summary>
	''' Maps field names to grid captions, and any name not listed passes through unchanged.
	''' LinkText and Link are covered even though the document columns here don't include them.
	''' </summary>
	Function FixColumnHeader(ByVal fn As String) As String

		Dim sOutput As String

		Select Case fn
			Case "DocTitle" : sOutput = "Title"
			Case "DocSize" : sOutput = "Size"
			Case "UploadDate" : sOutput = "Uploaded"
			Case "AddedBy" : sOutput = "Added By"
			Case "LinkText" : sOutput = "Text"
			Case "Link" : sOutput = "URL"
			Case Else : sOutput = fn
		End Select

		Return sOutput

	End Function

#End Region

#Region "Links Tab"

	''' <summary>
	''' Builds the top node of the links tree in the same way CreateRootNode does for documents.
	''' </summary>
	Private Function CreateRootLinkNode() As TreeListNode

		tlLinks.BeginUnboundLoad()
		Dim rootNode As TreeListNode = tlLinks.AppendNode(New Object() {"All Links"}, 0)
		rootNode.Expanded = True
		rootNode.StateImageIndex = 0
		tlLinks.EndUnboundLoad()

		Return rootNode

	End Function

	''' <summary>
	''' Uses the same form-level ds as LoadNodes. After this runs, ds no longer holds the DocNodes
	''' table until LoadNodes runs again.
	''' </summary>
	Private Sub LoadLinkNodes()

		Dim sError As String = ""

		tlLinks.BeginUnboundLoad()
		ds = New DataSet
		rootLinkNode.Nodes.Clear()
		If DT.SelectFill("EXEC CaliberWeb_LoadLinkNodes 0", "LinkNodes", ds, sError) Then
			LoadLinkSubNodes(0, rootLinkNode)
		End If
		tlLinks.EndUnboundLoad()
		rootLinkNode.Expanded = True

	End Sub

	''' <summary>
	''' Works like LoadSubNodes over the LinkNodes table, but also sets ImageIndex from CategoryType
	''' and sets Tag to the row directly.
	''' </summary>
	Private Sub LoadLinkSubNodes(catID As Integer, ByRef pn As TreeListNode)

		Dim dr() As DataRow
		Dim sSortColumn As String = "DisplayOrder"

		If chkAlphaOrder.Checked Then
			sSortColumn = "CategoryName"
		End If
		dr = ds.Tables("LinkNodes").Select("ParentID = " & catID, sSortColumn)

		For Each row As DataRow In dr
			Dim n As TreeListNode = tlLinks.AppendNode(New Object() {xNullFunctions.sNull(row("CategoryName"), 0, True)}, pn, row)
			n.ImageIndex = xNullFunctions.iNull(row("CategoryType"), 0, True)
			n.StateImageIndex = xNullFunctions.iNull(row("CategoryType"), 0, True)
			n.Tag = row
			LoadLinkSubNodes(xNullFunctions.iNull(row("CategoryID"), 0, True), n)
		Next

	End Sub

#End Region

End Class
