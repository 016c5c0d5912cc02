' Manages the template editing form: creating, copying and deleting templates in the tree, copying
' and pasting assignment lists through the clipboard, printing field code lists, clearing local
' template copies, choosing a highlight colour, and loading a template file or a blank template
' into an editor. Most handlers share the form's state: curTemplate, State, bIsLoading and the
' bCanEdit permission. The create and copy paths follow a fixed order. They first stop if
' UnsavedChanges reports pending edits, then fill the controls with bIsLoading raised, then call
' SaveTemplate, and only then click the edit button.
Imports System.IO
Imports System.ComponentModel
Imports Common_Objects
Imports AlmeVo

Partial Public Class frmTemplatesCE
	Inherits DevExpress.XtraEditors.XtraForm

	''' <summary>
	''' The chooser window is reused unless it was never created or has been disposed. A new one is
	''' docked to the right of this form if the primary screen has room, otherwise to the left,
	''' otherwise it opens at the Windows default position. Example: working area width 1920, form
	''' Right 1400, chooser width 400 gives 520 &gt; 400, so it is placed at Left 1400 with this
	''' form's top and height.
	''' </summary>
	Private Sub tsbShowHideFieldCodeChooserNew_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbShowHideFieldCodeChooserNew.ItemClick
		Dim bChanged As Boolean = False
		If fChooser Is Nothing Then
			bChanged = True
		ElseIf fChooser.IsDisposed Then
			bChanged = True
		End If

		If bChanged Then
			fChooser = New frmFieldCodeChooser
			If (Screen.PrimaryScreen.WorkingArea.Width - Me.Right) > fChooser.Width Then
				fChooser.Top = Top
				fChooser.Left = Me.Right
				fChooser.Height = Me.Height
			ElseIf Me.Left > fChooser.Width Then
				fChooser.Top = Top
				fChooser.Left = Me.Left - fChooser.Width
				fChooser.Height = Me.Height
			Else
				' StartPosition only takes effect on the first Show, which is the case here
				' because this branch runs only for a freshly created chooser.
				fChooser.StartPosition = FormStartPosition.WindowsDefaultLocation
			End If
		Else
			fChooser.BringToFront()
		End If

		fChooser.Show()
	End Sub

	''' <summary>
	''' Creates a template from the options dialog and saves it at once. Any dialog result other
	''' than Cancel proceeds, and the new template is stored before the user has edited anything.
	''' </summary>
	Private Sub NewClick()
		Dim bCanEdit As Boolean = True
		Dim bHasUnsavedChanges As Boolean = False
		' UnsavedChanges reports through its ByRef flag, and any pending change aborts before a
		' node or dialog is touched.
		UnsavedChanges(tvMain.SelectedNode, bHasUnsavedChanges)
		If bHasUnsavedChanges Then Return
		Dim templateName As String
		Dim usage As Integer
		Dim curNode As DevExpress.XtraTreeList.Nodes.TreeListNode

		If tvMain.SelectedNode Is Nothing Then Return

		templateName = ""
		curNode = tvMain.SelectedNode

		usage = 0
		Dim fOptions As New frmTemplateOptions(gMgmtCO.MaintenanceCompany, gMgmtCO.UseResaleDocs, gCaliberExpress)
		If fOptions.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
			templateName = fOptions.TemplateName
			' Usage is a bit mask in which each selected usage type i adds 2^i; selecting types 0
			' and 2 gives 1 + 4 = 5. The Double from ^ is converted implicitly to Integer.
			For Each i As Enums.TemplateUsageTypes In fOptions.UsageTypes
				usage = usage + 2 ^ i
			Next i

			curTemplate = New Template(SharedObjects.Globals.gUsr)
			curTemplate.Name = templateName
			curTemplate.Usage = usage
			curTemplate.NeedToUpload = False
			curTemplate.FileExists = False

			' bIsLoading stays True only while the controls are filled, and it is reset before
			' SaveTemplate runs.
			bIsLoading = True
			ClearForm()

			txtName.Text = templateName
			clstUsage.SelectedItem = Nothing
			tsbEditTemplate.Enabled = False
			tsbLoadTemplate.Enabled = False
			' The local bCanEdit is always True and shadows the field, so the Save button simply
			' follows Me.bCanEdit.
			btnSave.Enabled = bCanEdit And Me.bCanEdit
			' Each usage checkbox is ticked from the template's bit mask by casting the item's
			' Value to TemplateUsageTypes and asking GetUsage.
			For i As Integer = 0 To clstUsage.Items.Count - 1
				clstUsage.SetItemChecked(i, curTemplate.GetUsage(CType(CType(clstUsage.Items.Item(i), ListItem).Value, Enums.TemplateUsageTypes)))
			Next

			' The state is set to AddingNew before the immediate SaveTemplate call below.
			State = Enums.ObjectStates.AddingNew

			pnlMain.Enabled = True
			tsbEditTemplate.Enabled = True
			tsbLoadTemplate.Enabled = True
			txtName.Focus()

			bIsLoading = False
			SaveTemplate()

			' PerformClick runs the edit button's handler as if the user had clicked it, but only
			' when the form allows editing.
			If Me.bCanEdit Then tsbEditTemplate.PerformClick()
		End If
	End Sub

	''' <summary>
	''' Only nodes that have a parent can be deleted; root nodes are ignored. The record deleted is
	''' curTemplate, and the node removed afterwards is the selected node.
	''' </summary>
	Private Sub DeleteClick()
		If tvMain.SelectedNode Is Nothing OrElse tvMain.SelectedNode.ParentNode Is Nothing Then Return
		If MsgBox("Are you sure you want to delete this template?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
			curTemplate.Delete()
			tvMain.SelectedNode.ParentNode.Nodes.Remove(tvMain.SelectedNode)
		End If
	End Sub

	Private Sub cmAdd_Click(sender As Object, e As System.EventArgs) Handles cmAdd.Click
		NewClick()
	End Sub

	Private Sub tsbNewTemplate_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNewTemplate.ItemClick, popFileNew.ItemClick
		NewClick()
	End Sub

	Private Sub mnuCopyThisTemplate_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbCopyThisTemplate.ItemClick
		Dim bCanEdit As Boolean = True
		Dim templateName As String
		Dim newSaveSuccess As Boolean = True

		Dim bHasUnsavedChanges As Boolean = False
		UnsavedChanges(tvMain.SelectedNode, bHasUnsavedChanges)
		If bHasUnsavedChanges Then Return

		If Me.curTemplate Is Nothing Then Return

		templateName = ""
		' The default name is "Copy of " plus the current name. An empty answer, which InputBox
		' also returns on Cancel, stops before the form is cleared.
		templateName = InputBox("Enter the name for the new template.", "Copy Template", "Copy of " & Me.curTemplate.Name)
		If templateName = "" Then
			MsgBox("You must first give the template a name.", MsgBoxStyle.Information, gBrandName)
			Return
		End If

		bIsLoading = True
		ClearForm()

		txtName.Text = templateName
		clstUsage.SelectedItem = Nothing
		tsbEditTemplate.Enabled = False
		tsbLoadTemplate.Enabled = False
		btnSave.Enabled = bCanEdit And Me.bCanEdit

		' Copy returns a new template object that replaces curTemplate, so the usage checkboxes
		' below reflect the copy.
		curTemplate = curTemplate.Copy(templateName)
		For i As Integer = 0 To clstUsage.Items.Count - 1
			clstUsage.SetItemChecked(i, curTemplate.GetUsage(CType(CType(clstUsage.Items.Item(i), ListItem).Value, Enums.TemplateUsageTypes)))
		Next

		State = Enums.ObjectStates.AddingNew

		pnlMain.Enabled = True
		tsbEditTemplate.Enabled = True
		tsbLoadTemplate.Enabled = True
		tsbDeleteTemplate.Enabled = Me.bCanEdit
		txtName.Focus()

		bIsLoading = False
		' This first save gives the copy its TemplateID, which the field code loop needs before it
		' can re-point each code at the new template.
		SaveTemplate()


		'Copy field codes if RTF template
		If curTemplate.IsRTF Then
			Dim err As String = ""
			' Each field code gets ID 0 and the copy's TemplateID before Save. The RTF's hidden
			' "\v fc:<id>" markers are then rewritten from the old ID to the new one. The (?!\d)
			' lookahead stops old ID 12 from matching inside "fc:123"; with a new ID of 57, "\v
			' fc:12 " becomes "\v fc:57 " and "\v fc:123" is left as is.
			For Each fc As TemplateFieldCode In curTemplate.FieldCodes
				Dim oldfccid As Integer = fc.ID
				fc.ID = 0
				fc.TemplateID = curTemplate.TemplateID
				' A failed save only clears newSaveSuccess, and the loop goes on with the
				' remaining codes.
				If Not fc.Save(err) Then newSaveSuccess = False
				Dim newRTF As String = curTemplate.RTF
				newRTF = System.Text.RegularExpressions.Regex.Replace(newRTF, "\\v fc:" & oldfccid & "(?!\d)", "\v fc:" & fc.ID)
				curTemplate.RTF = newRTF
			Next
		End If
		' The second save stores the RTF with the rewritten field code markers.
		SaveTemplate()

		If newSaveSuccess AndAlso Me.bCanEdit Then tsbEditTemplate.PerformClick()
	End Sub

	Private Sub miDeleteTemplate_Click(sender As System.Object, e As System.EventArgs) Handles cmDelete.Click
		DeleteClick()
	End Sub

	Private Sub tsbDeleteTemplate_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDeleteTemplate.ItemClick, popEditDeleteTemplate.ItemClick
		DeleteClick()
	End Sub

	''' <summary>
	''' Delete and Edit need a current template and edit rights. When grouping by usage, Add is
	''' disabled on the home node. If curNode is Nothing, Add keeps whatever state it had before.
	''' </summary>
	Private Sub cmTemplates_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmTemplates.Opening
		cmDelete.Enabled = curTemplate IsNot Nothing And Me.bCanEdit
		cmEdit.Enabled = curTemplate IsNot Nothing And Me.bCanEdit
		If tsbGroupByUsageNew.Checked Then
			If curNode IsNot Nothing Then
				If curNode IsNot mHomeNodeMain Then
					cmAdd.Enabled = Me.bCanEdit
				Else
					cmAdd.Enabled = False
				End If
			End If
		Else
			cmAdd.Enabled = Me.bCanEdit
		End If
	End Sub

	''' <summary>
	''' SetDataObject stores the ArrayList under its type name, "System.Collections.ArrayList",
	''' which is the format PasteAssignment looks for.
	''' </summary>
	Private Sub CopyAssignment()
		If Not tvMain.SelectedNode Is Nothing And curTemplate IsNot Nothing Then
			Clipboard.SetDataObject(curTemplate.Assignments)
		End If
	End Sub

	''' <summary>
	''' Pasting replaces the whole assignment list, and asks first if the current list is non-empty.
	''' A non-empty paste switches to Selected assignments, an empty one to All. Only a form in
	''' state None becomes Dirty, so AddingNew is kept.
	''' </summary>
	Private Sub PasteAssignment()
		Dim bSaveEnabled As Boolean = True
		Dim paste As New ArrayList
		If Clipboard.GetDataObject.GetDataPresent("System.Collections.ArrayList") Then
			paste = CType(Clipboard.GetDataObject.GetData("System.Collections.ArrayList"), ArrayList)
			' This creates an empty list when none exists, so the Count check below cannot fail on
			' Nothing.
			If curTemplate.Assignments Is Nothing Then curTemplate.Assignments = New ArrayList
			If curTemplate.Assignments.Count > 0 Then
				If MsgBox("This action will overwrite existing assignments. Do you want to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Warning: Assignment Overwrite") = MsgBoxResult.No Then Exit Sub
			End If

			curTemplate.Assignments = paste
			curTemplate.AssignmentsChanged = True

			If paste.Count > 0 Then
				curTemplate.AssignType = Template.AssignmentTypes.Selected
				rAssignSelected.Checked = True
			Else
				curTemplate.AssignType = Template.AssignmentTypes.All
				rAssignAll.Checked = True
			End If

			btnSave.Enabled = bSaveEnabled And bCanEdit
			If Me.State = Enums.ObjectStates.None Then Me.State = Enums.ObjectStates.Dirty
		End If
	End Sub

	Private Sub cmCopyAssignments_Click(sender As Object, e As System.EventArgs) Handles cmCopyAssignment.Click
		CopyAssignment()
	End Sub

	Private Sub DXCopyAssignments_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbCopyNew.ItemClick, popEditCopyAssignment.ItemClick
		CopyAssignment()
	End Sub

	Private Sub cmPasteAssignments_Click(sender As Object, e As System.EventArgs) Handles cmPasteAssignment.Click
		PasteAssignment()
	End Sub

	Private Sub DXPasteAssignments_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPasteNew.ItemClick, popEditPasteAssignment.ItemClick
		PasteAssignment()
	End Sub

	''' <summary>
	''' All three items are disabled first and re-enabled only for a node whose parent exists and is
	''' not the home node.
	''' </summary>
	Private Sub popEdit_BeforePopup(sender As Object, e As CancelEventArgs) Handles popEdit.BeforePopup
		popEditCopyAssignment.Enabled = False
		popEditPasteAssignment.Enabled = False
		popEditDeleteTemplate.Enabled = False
		If (tvMain.SelectedNode IsNot Nothing) AndAlso (tvMain.SelectedNode.ParentNode IsNot Nothing) AndAlso (tvMain.SelectedNode.ParentNode IsNot mHomeNodeMain) Then
			popEditCopyAssignment.Enabled = True
			popEditPasteAssignment.Enabled = Clipboard.GetDataObject.GetDataPresent("System.Collections.Arraylist") And Me.bCanEdit
			popEditDeleteTemplate.Enabled = Me.bCanEdit
		End If
	End Sub

	Private Sub popFile_BeforePopup(sender As Object, e As CancelEventArgs) Handles popFile.BeforePopup
		popFileSave.Enabled = Me.btnSave.Enabled
	End Sub

	Private Sub popEditDemoData_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popEditDemoData.ItemClick
		Dim f As New frmEditDemoData
		f.ShowDialog()
	End Sub

	''' <summary>
	''' Each print item passes a fixed integer to PrintFieldCodeList. The all-codes item passes -1,
	''' the same argument the LoadFieldCodes call further down uses.
	''' </summary>
	Private Sub miAllFieldCodes_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPrintAllFieldCodes.ItemClick
		PrintFieldCodeList(-1)
	End Sub

	Private Sub miViolationFieldCodes_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPrintViolation.ItemClick
		PrintFieldCodeList(0)
	End Sub

	Private Sub miMaintenanceFieldCodes_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPrintMaintenance.ItemClick
		PrintFieldCodeList(1)
	End Sub

	Private Sub miArchitecturalFieldCodes_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPrintArchitectural.ItemClick
		PrintFieldCodeList(4)
	End Sub

	Private Sub miDelinquencyFieldCodes_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPrintDelinquency.ItemClick
		PrintFieldCodeList(2)
	End Sub

	Private Sub miMiscellaneousFieldCodes_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPrintMisc.ItemClick
		PrintFieldCodeList(3)
	End Sub

	Private Sub miEscrowDocumentsFieldCodes_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPrintEscrow.ItemClick
		PrintFieldCodeList(6)
	End Sub

	''' <summary>
	''' Deletes every file at the top level of the Templates folder under the user settings path.
	''' Each file is deleted separately, so a locked file does not stop the rest, and one summary
	''' message is shown. Subfolders are not touched, and nothing is shown when the folder is
	''' missing.
	''' </summary>
	Private Sub ClearTemplates()
		'Delete our local templates to pick up the files from the remote
		If Directory.Exists(gUserSettingsPath & "Templates") Then
			Dim files As String() = Directory.GetFiles(gUserSettingsPath & "Templates")
			Dim bAllDeleted As Boolean = True
			For j As Integer = 0 To files.Length - 1
				Try
					File.Delete(files(j))
				Catch ex As Exception
					bAllDeleted = False
				End Try
			Next j
			If bAllDeleted Then
				MsgBox("Local template copies have been cleared", MsgBoxStyle.Information, "Local Template Copies Cleared")
			Else
				MsgBox("Some local template copies could not be cleared because they are in use or read-only.", MsgBoxStyle.Exclamation, "Local Template Copies Not Cleared")
			End If
		End If
	End Sub

	Private Sub miClearLocalTemplates_Click(sender As System.Object, e As System.EventArgs)
		ClearTemplates()
	End Sub

	Private Sub DXClearLocalTemplates_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popToolsClearLocalCopies.ItemClick
		ClearTemplates()
	End Sub

	''' <summary>
	''' Builds an HTML table with one row per field code returned by LoadFieldCodes -1 and shows it
	''' in the report viewer. A non-empty err skips the report without any message.
	''' </summary>
	Private Sub ToolStripMenuItem5_Click(sender As System.Object, e As System.EventArgs)
		Dim err As String = ""
		Dim dsFieldCodes As New DataSet
		Dim sHTML As String = ""
		Dim iCtr As Integer = 0
		Dim sUsage As String
		Dim sSQL As String = ""

		sSQL = "EXEC LoadFieldCodes -1"
		DT.SelectFill(sSQL, "FC", dsFieldCodes, err)

		If err = "" Then
			sHTML = sHTML & "<body style=""font-family:Arial;"">" & "<table cellspacing=""0"">" & vbCrLf
			sHTML = sHTML & "<tr><td colspan=""5"" align=""center"" valign=""bottom""><h1>Caliber Field Code List</h1></td></tr>" & vbCrLf
			sHTML = sHTML & "<tr><td colspan=""5"" align=""center"" valign=""top"">(" & Now.ToShortDateString & ")<br /><br /></td></tr>" & vbCrLf
			sHTML = sHTML & "<tr><td style=""background-color: #003399; color: #FFFFFF"">Field Code</td><td style=""width:10px; background-color: #003399"">&nbsp;</td><td style=""background-color: #003399; color: #FFFFFF"">Use</td><td style=""width:10px; background-color: #003399"">&nbsp;</td><td style=""background-color: #003399; color: #FFFFFF"">Description</td></tr>"

			For Each tcfc As DataRow In dsFieldCodes.Tables("FC").Rows
				sUsage = ""
				iCtr += 1
				' The IIf adds the ", " separator only after the first name, so Violation and
				' Statement flags give "Violation, Statement".
				If bNull(tcfc.Item("Violation"), 0, True) Then sUsage = sUsage & IIf(sUsage = "", "", ", ") & "Violation"
				If bNull(tcfc.Item("WorkOrder"), 0, True) Then sUsage = sUsage & IIf(sUsage = "", "", ", ") & "Work Order"
				If bNull(tcfc.Item("Statement"), 0, True) Then sUsage = sUsage & IIf(sUsage = "", "", ", ") & "Statement"
				If bNull(tcfc.Item("Delinquency"), 0, True) Then sUsage = sUsage & IIf(sUsage = "", "", ", ") & "Delinquency"
				If bNull(tcfc.Item("Architectural"), 0, True) Then sUsage = sUsage & IIf(sUsage = "", "", ", ") & "Architectural"
				If bNull(tcfc.Item("Miscellaneous"), 0, True) Then sUsage = sUsage & IIf(sUsage = "", "", ", ") & "Miscellaneous"

				' iCtr is incremented before this test, so the first row is White and rows
				' alternate with MintCream.
				sHTML = sHTML & "<tr style=""background-color:" & IIf(iCtr Mod 2 = 0, "MintCream", "White") & """><td valign=""top"">" & sNull(tcfc.Item("Code"), 0, True) & "</td><td nowrap style=""width:10px"">&nbsp;</td><td valign=""top"">" & sUsage & "</td><td style=""width:10px"">&nbsp;</td><td valign=""top"">" & sNull(tcfc.Item("Description"), 0, True) & "</td></tr>" & vbCrLf
			Next
			sHTML = sHTML & "</table>" & vbCrLf

			ReportGenUtility.Functions.ShowReportViewer(sHTML, Enums.ReportTypes.FieldCodeList, "Reconciliation Report")
		End If
	End Sub

	''' <summary>
	''' Makes the colour items behave as a single choice. When one item becomes checked, every other
	''' item in popHighlightColors is unchecked, and that item's Tag value is stored in
	''' highlightColor and in the settings.
	''' </summary>
	Private Sub HighLight_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbHighlightYellow.CheckedChanged, tsbHighlightRed.CheckedChanged, tsbHighlightMagenta.CheckedChanged, tsbHighlightGreen.CheckedChanged, tsbHighlightCyan.CheckedChanged, tsbHighlightBlue.CheckedChanged, tsbHighlightNone.CheckedChanged
		Dim mnu As DevExpress.XtraBars.BarCheckItem = TryCast(sender, DevExpress.XtraBars.BarCheckItem)

		If mnu IsNot Nothing Then
			If mnu.Checked Then
				For Each bci As DevExpress.XtraBars.BarCheckItemLink In popHighlightColors.ItemLinks
					If bci.Item IsNot sender Then
						' Unchecking raises CheckedChanged again, but those calls stop at the
						' mnu.Checked test, so the loop does not recurse.
						DirectCast(bci.Item, DevExpress.XtraBars.BarCheckItem).Checked = False
					End If
				Next
				highlightColor = CInt(mnu.Tag)
				Me.tsbTemplateDemoDataHighlightColor.Glyph = mnu.Glyph
				fSettings.DemoDataColorOption = CInt(mnu.Tag)
			End If
		End If
	End Sub

	Private Sub mnuLoadDifferentTemplate_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbLoadDifferentTemplate.ItemClick
		Dim sFileName As String = ""

		' tLoadType is set before the guards, so it changes even if the load is abandoned.
		tLoadType = TemplateLoadTypes.Different

		If curTemplate Is Nothing Then Return
		If curTemplate.FileExists AndAlso MsgBox("A template file already exists for this template.  If you continue, the existing file will be overwritten." & vbCrLf & vbCrLf & "Do you wish to continue?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Overwrite Existing Template File") = MsgBoxResult.No Then Return
		If ofd.ShowDialog() <> DialogResult.OK Then Return
		' Only .rtf, .doc, .docx, .dot and .dotx files are accepted, compared in lower case.
		' ClearExistingFile runs for every accepted file before the type-specific branch.
		If ofd.FileName.ToLower.EndsWith(".rtf") Or ofd.FileName.ToLower.EndsWith(".doc") Or ofd.FileName.ToLower.EndsWith(".docx") Or ofd.FileName.ToLower.EndsWith(".dot") Or ofd.FileName.ToLower.EndsWith(".dotx") Then
			'We'll delete the existing file.
			curTemplate.ClearExistingFile()
			' The RTF bytes are decoded with the system default encoding. Version is the current
			' time, and the stored file name is built from that version.
			If ofd.FileName.ToLower.EndsWith(".rtf") Then
				'This is a simple case.  First, load the bytes into Bin
				curTemplate.Bin = File.ReadAllBytes(ofd.FileName)

				'store the bytes into the RTF
				curTemplate.RTF = System.Text.Encoding.Default.GetString(curTemplate.Bin)

				'store the version
				curTemplate.Version = Now

				'store the filename
				curTemplate.FileName = curTemplate.CreateFilename("DummyFileName.rtf", curTemplate.Version)
			Else
				If ofd.FileName.ToLower.EndsWith(".doc") Or ofd.FileName.ToLower.EndsWith(".docx") Or ofd.FileName.ToLower.EndsWith(".dot") Or ofd.FileName.ToLower.EndsWith(".dotx") Then
					'convert the template to an rtf with the library.
					bwConvertTemplate = New System.ComponentModel.BackgroundWorker
					' The conversion starts on the worker, then the modal status dialog blocks
					' this handler until it closes, so the flags and saves below run after it.
					bwConvertTemplate.RunWorkerAsync()
					' The IIf chooses "document" for .doc and .docx files and "template" for .dot
					' and .dotx files.
					fStatus = New frmStatus("Converting Microsoft Word " & IIf(ofd.FileName.ToLower.EndsWith(".doc") Or ofd.FileName.ToLower.EndsWith(".docx"), "document", "template") & " to a Rich Text Document.", True, False, False)
					fStatus.ShowDialog()

				End If
			End If

			' Both branches end here. The template is marked as an RTF with a file, saved to the
			' templates folder and to the database, and then opened for editing.
			curTemplate.IsRTF = True
			curTemplate.FileExists = True

			curTemplate.SaveRTFToTemplatesFolder(sFileName)
			curTemplate.SaveRTFToDatabase(sFileName)

			tsbEditTemplate.PerformClick()
		Else
			MsgBox("This is not an acceptable file format.  Please try again.", MsgBoxStyle.Exclamation, "Invalid File Format")
			Return
		End If
	End Sub

	''' <summary>
	''' After the overwrite check, LoadBlankTemplate fills curTemplate.RTF, which is handed to a
	''' non-modal editor with template-specific captions. Show returns at once, so this handler does
	''' not wait for the edit.
	''' </summary>
	Private Sub mnuLoadBlankTemplate_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbLoadBlankTemplate.ItemClick
		If curTemplate Is Nothing Then Return

		If curTemplate.FileExists AndAlso MsgBox("A template file already exists for this template.  If you continue, the existing file will be overwritten." & vbCrLf & vbCrLf & "Do you wish to continue?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Overwrite Existing Template File") = MsgBoxResult.No Then Return
		LoadBlankTemplate()

		fDS = New CaliberPrinting.frmViewEditDocument(curTemplate.RTF)
		fDS.Text = "View/Edit Template"
		fDS.Label1.Text = "After making changes to this template, click the 'Save Changes' button for this template to be saved properly in Caliber." & vbCrLf & vbCrLf & "Click 'Cancel' to cancel edits to this template."
		fDS.btnSaveLetter.Text = "Save Changes"
		fDS.btnSaveLetter.Image = fDS.ImageList1.Images.Item(0)
		fDS.Show()
	End Sub
End Class
