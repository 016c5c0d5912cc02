' Handles the letters, steps and vendor on the architectural request form. Users can open a stored
' letter PDF, reprint or delete a letter, change the vendor, toggle selection of unfinished steps,
' and sort date columns by date. The handlers share the form's mArcItem, mCurStage, mbChecked and
' DT data access object, and after a successful reprint or delete they refresh the form through
' ReloadArchitectural. ArchitecturalActionShort is a small template action record, filled from a
' data row, that shows its template name when listed.
Imports AlmeVo
Imports AlmeVo.Enums
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports ArcClasses
Imports SharedObjects
Imports Common_Objects.Violation

Partial Public Class frmArchitectural
	Inherits DevExpress.XtraEditors.XtraForm

	''' <summary>
	''' Signature for handlers that receive the DataRow that was changed.
	''' </summary>
	Public Delegate Sub ItemUpdatedEventHandler(ByVal dr As System.Data.DataRow)

	Private Sub ViewLetter(ByVal pdocid As Integer)
		' Every handler here follows the same pattern: Enter logs the call and its arguments under
		' one category, Fault logs an exception before the bare Throw rethrows it with its stack
		' intact, and the Finally block logs elapsed milliseconds even after Exit Sub.
		LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {pdocid}, False)
		Dim lTimer As Stopwatch = Stopwatch.StartNew()
		Try
			Dim lErrorMessage As String = ""
			Functions.CleanUpTempFolder(New ArrayList)

			If Not IO.Directory.Exists(gUserSettingsPath & "temp") Then IO.Directory.CreateDirectory(gUserSettingsPath & "temp")

			Dim pdfBytes As Byte() = Nothing

			' The bytes come back through pdfBytes; on a False return the error text in
			' lErrorMessage is shown and no file is written.
			If DT.DownloadObject(pdfBytes, "PrintedDocuments", "PDocID", "DocBLOB", pdocid, lErrorMessage) Then
				If pdfBytes IsNot Nothing Then
					' The file name joins the document id and the current time, with spaces,
					' slashes and colons stripped, so repeat views do not reuse a name; for id 42
					' it starts "reprint_42_".
					Dim path As String = gUserSettingsPath & "temp\" & "reprint_" & xNullFunctions.iNull(pdocid, 0, True) & "_" & Now.ToString.Replace(" ", "").Replace("/", "").Replace(":", "") & ".pdf"

					Dim FS As IO.FileStream
					FS = New IO.FileStream(path, IO.FileMode.Create)

					If Not IO.Directory.Exists(gUserSettingsPath & "temp") Then IO.Directory.CreateDirectory(gUserSettingsPath & "temp")

					FS.Write(pdfBytes, 0, pdfBytes.Length)
					FS.Close()

					If IO.File.Exists(path) Then
						' Handing the path to explorer.exe opens it in whatever program is
						' associated with PDF files, and Wait False returns without waiting for
						' that program.
						Shell("explorer.exe """ + path + """", AppWinStyle.NormalFocus, False, -1)
					End If
				End If
			Else
				MsgBox(lErrorMessage, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
			End If
			Exit Sub
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			lTimer.Stop()
			LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), lTimer.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
		End Try
	End Sub

	Private Sub bbiReprint_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiReprint.ItemClick
		LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
		Dim lTimer As Stopwatch = Stopwatch.StartNew()
		Try
			' Only the first selected row is used, and its Tag must hold the ArcPrintedDocument
			' that the letter grid row was built from.
			If dgLetters.SelectedRows.Count > 0 Then
				Dim azcPDoc As ArcClasses.ArcPrintedDocument = dgLetters.SelectedRows.Item(0).Tag
				Dim lErrorMessage As String = ""
				Dim lDelinquentID As Integer = 0

				Dim APArc As New ArchitecturalProcessing(DT.ConnectionString, DT.URL, DT.ConnectionType)
				' The printed document id is passed to ReprintLetter as its last argument.
				lDelinquentID = azcPDoc.PDOCID
				Dim lAct As New ArcClasses.ArchitecturalAction
				lAct.TemplateID = azcPDoc.TemplateID
				lAct.TemplateName = azcPDoc.Name
				Dim las As ArcClasses.ArcStep = Nothing
				If Not Me.mCurStage Is Nothing Then
					' The step is looked up in the loaded stage first, which avoids a database
					' round trip; with no Exit For, the last matching step wins.
					For Each gfStep As GridFriendlyArcStep In Me.mCurStage.GFSteps
						If gfStep.ArcStep.StepID = azcPDoc.StepID Then las = gfStep.ArcStep
					Next
				End If
				' If the step is not in the current stage, it is loaded by id; each returned row
				' overwrites las, and zero rows leave it Nothing for ReprintLetter.
				If las Is Nothing Then
					Dim larParams() As OleDb.OleDbParameter = (New ArrayList From {
						BuildParam.BuildParam(OleDb.OleDbType.Integer, azcPDoc.StepID, "@StepID", ParameterDirection.Input, 0)
					}).ToArray(GetType(OleDb.OleDbParameter))
					Dim ds As New DataSet
					If Not DT.ExecuteSPFill("[LoadArcStep]", larParams, "stp", ds, lErrorMessage) Then
						MsgBox(lErrorMessage, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
						Exit Sub
					End If
					For Each row As DataRow In ds.Tables("stp").Rows
						las = New ArcStep(row, ds)
					Next
				End If

				' The reprint is recorded against the current item as a Lease source, and the form
				' reloads only when it succeeds.
				If APArc.ReprintLetter(lAct, las, Me.mArcItem.ID, lErrorMessage, ViolationSources.Lease, lDelinquentID) Then
					ReloadArchitectural()
				Else
					MsgBox(lErrorMessage, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
				End If
			End If
			Exit Sub
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			lTimer.Stop()
			LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), lTimer.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
		End Try
	End Sub

	Private Sub bbiDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiDelete.ItemClick
		LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
		Dim lTimer As Stopwatch = Stopwatch.StartNew()
		Try
			If dgLetters.SelectedRows.Count > 0 Then
				Dim azcPDoc As ArcClasses.ArcPrintedDocument = dgLetters.SelectedRows.Item(0).Tag

				If MsgBox("Are you sure you want to delete this letter?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then

					Dim lstRemove As New ArrayList

					' Matching print actions are collected before the document is deleted, so the
					' step history can be marked to match. Only actions whose RefID is this
					' document and whose type is one of the three print kinds are kept.
					For Each action As ArcClasses.ArcStepAction In Me.mArcItem.StepActions
						If action.RefID = azcPDoc.PDOCID And (action.StepType = ArcStepActions.PrintCustomTemplate Or action.StepType = ArcStepActions.PrintStandardTemplate Or action.StepType = ArcStepActions.PMAPrint) Then
							lstRemove.Add(action)
						End If
					Next

					Dim lErrorMessage As String = ""

					Dim larClose() As OleDb.OleDbParameter = (New ArrayList From {
						BuildParam.BuildParam(OleDb.OleDbType.Integer, ObjectTypes.ArcPrintedDocument, "@ObjectType", ParameterDirection.Input, 0),
						BuildParam.BuildParam(OleDb.OleDbType.Integer, azcPDoc.PDOCID, "@ID", ParameterDirection.Input, 0),
						BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0)
					}).ToArray(GetType(OleDb.OleDbParameter))

					' The document row is deleted first; if that fails, no step action is touched.
					If Not DT.ExecuteSP("DeleteObject", larClose, lErrorMessage) Then
						MsgBox(lErrorMessage, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
						Exit Sub
					End If

					' Actions are saved one at a time, and the first failed save stops the loop
					' without a reload, leaving earlier actions already marked deleted.
					For Each act As ArcClasses.ArcStepAction In lstRemove
						act.IsDeleted = True
						If act.Save(lErrorMessage, DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID) = False Then
							MsgBox(lErrorMessage, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
							Exit Sub
						End If
					Next

					ReloadArchitectural()
				End If
			End If
			Exit Sub
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			lTimer.Stop()
			LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), lTimer.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
		End Try
	End Sub

	Private Sub cmbVendor_SelectedIndexChanged1(sender As Object, e As EventArgs) Handles cmbVendor.SelectedIndexChanged
		LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
		Dim lTimer As Stopwatch = Stopwatch.StartNew()
		Try
			If Me.cmbVendor.SelectedItem IsNot Nothing Then
				If Me.mArcItem.VendorID <> CType(Me.cmbVendor.SelectedItem, ComboObj).ID Then
					'Changing of this value wont trigger the change, so we have to manually trigger them.
					Me.mArcItem.VendorID = CType(Me.cmbVendor.SelectedItem, ComboObj).ID
					' Saving only when the id differs means picking the vendor that is already set
					' writes nothing.
					Me.mArcItem.Save("")
				End If
			End If
			Exit Sub
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			lTimer.Stop()
			LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), lTimer.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
		End Try
	End Sub

	Private Sub dgLetters_Click(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgLetters.Click
		LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
		Dim lTimer As Stopwatch = Stopwatch.StartNew()
		Try
			' Only the timing log runs; the click has no other effect.
			Exit Sub
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			lTimer.Stop()
			LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), lTimer.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
		End Try
	End Sub

	Private Sub gvSteps_MouseDown(sender As Object, e As MouseEventArgs) Handles gvSteps.MouseDown
		LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
		Dim lTimer As Stopwatch = Stopwatch.StartNew()
		Try
			Dim Hit = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView).CalcHitInfo(New System.Drawing.Point(e.X, e.Y))
			' A click in the row indicator column within 30 pixels of the left edge acts as a
			' select all or none toggle for the steps.
			If Hit.HitTest = DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitTest.RowIndicator And e.X < 30 Then
				For Each gfStep As ArcClasses.GridFriendlyArcStep In Me.mCurStage.GFSteps
					' Completed steps keep their state. If mbChecked is False, each unfinished
					' step becomes selected and mbChecked turns True, so the next click clears
					' them.
					If gfStep.ArcStep.ActionComplete = False Then gfStep.Selected = Not Me.mbChecked
				Next

				mbChecked = Not Me.mbChecked
				' RefreshData is needed so the grid repaints the new Selected values.
				Me.gvSteps.RefreshData()
			End If
			Exit Sub
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			lTimer.Stop()
			LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), lTimer.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
		End Try
	End Sub

	Private Sub DeleteStepToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteStepToolStripMenuItem.Click
		LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
		Dim lTimer As Stopwatch = Stopwatch.StartNew()
		Try
			' The context menu reuses the toolbar delete button so both go through one delete
			' path.
			Me.bbiDeleteAction.PerformClick()
			Exit Sub
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			lTimer.Stop()
			LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), lTimer.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
		End Try
	End Sub

	Private Sub dgDocs_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles dgDocs.SortCompare
		LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
		Dim lTimer As Stopwatch = Stopwatch.StartNew()
		Try
			' Only columns whose trimmed, lower-cased header contains "date" get custom sorting;
			' for others Handled stays False and the grid sorts as usual.
			If e.Column.HeaderText.Trim.ToLower.Contains("date") Then
				Dim res As Integer = 0
				Try
					Dim date1 As Date = e.CellValue1
					Dim date2 As Date = e.CellValue2
					' Comparing as dates orders month 10 after month 9, where plain text order
					' would put "10" first.
					res = Date.Compare(date1, date2)
				Catch ex As Exception
					' If either cell cannot convert to Date, for example a blank one, both values
					' are compared as text instead.
					Dim str1 As String = e.CellValue1
					Dim str2 As String = e.CellValue2
					res = String.Compare(str1, str2)
				End Try
				e.SortResult = res
				e.Handled = True
			End If
			Exit Sub
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			lTimer.Stop()
			LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), lTimer.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
		End Try
	End Sub
End Class

''' <summary>
''' Holds a letter template's follow-up, fine and stage settings in a flat form, separate from the
''' full action classes.
''' </summary>
Public Class ArchitecturalActionShort

	Public Property TemplateName As String
	Public Property FollowUpDays As Integer
	''' <summary>
	''' Kept as text, as read from the row, not as a number.
	''' </summary>
	Public Property FineAmount As String
	Public Property AssessFine As Boolean
	Public Property StageID As Integer
	Public Property TemplateID As Integer

	''' <summary>
	''' List and combo controls show this text, so the item appears by its template name.
	''' </summary>
	Public Overrides Function ToString() As String
		Return TemplateName
	End Function

	Public Sub New()
	End Sub

	''' <summary>
	''' The row must have Name, FollowUpDays, FineAmount, AssessFine, StageID and TemplateID
	''' columns, or the DataRow indexer throws. Each value is passed through the matching
	''' xNullFunctions helper before it is assigned.
	''' </summary>
	Public Sub New(ByVal dr As System.Data.DataRow)
		Me.TemplateName = xNullFunctions.sNull(dr("Name"), 0, True)
		Me.FollowUpDays = xNullFunctions.iNull(dr("FollowUpDays"), 0, True)
		Me.FineAmount = xNullFunctions.sNull(dr("FineAmount"), 0, True)
		Me.AssessFine = xNullFunctions.bNull(dr("AssessFine"), 0, True)
		Me.StageID = xNullFunctions.iNull(dr("StageID"), 0, True)
		Me.TemplateID = xNullFunctions.iNull(dr("TemplateID"), 0, True)
	End Sub

End Class
