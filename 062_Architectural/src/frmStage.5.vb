' Edits one stage in memory: it turns an RTF string into a PDF through a hidden Word automation
' instance and opens it, and it handles add, edit and delete for the checklist tree, the fees grid
' and the arrival and departure notification template trees. Each edit changes objects in
' curStage, either by adding them or by setting State to StateNew, StateDirty or StateDeleted, and
' then updates the tree or grid to match. The trees share one layout: a home node, then submission
' type nodes whose Value is the submission type ID, then their children. In the notification trees
' those children are "TemplateParent" nodes, which hold the template nodes. The template actions
' need cmenuSource set to the tree whose context menu was used.
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Net.Mail
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports Common_Objects
Imports AlmeVo
Imports DevExpress.XtraGrid.Views.Base
Imports SharedObjects.Classes
Imports SharedObjects.Modules
Imports ControlsLib
Imports StaticObjects.Classes

Partial Public Class frmStage
	Inherits DevExpress.XtraEditors.XtraForm

#Region "Private Variables"


#End Region
#Region "Extracted Code From Client Class To Handle The Application Scope Of Interop"

	''' <summary>
	''' Writes the RTF to a GUID-named temp file, opens it in Word, converts it with
	''' ConvertWordDocToPDF and shows the PDF through explorer.exe. It returns False only when an
	''' exception is raised, because a failed conversion or a missing PDF still reaches Return True.
	''' </summary>
	Public Function OpenRTFDocumentAsPDF(ByVal documentRTF As String) As Boolean
		Try

			' The path is joined directly with "temp\", so gUnifiedUserSettingsPath must end in a
			' separator and the temp folder must already exist; otherwise WriteAllText throws and
			' the function returns False.
			Dim StoredFilePath = gUnifiedUserSettingsPath

			Dim WordFile As String
			Dim PDFFile As String
			Dim WordFilePath As String
			Dim PDFFilePath As String

			Dim newGUID = Guid.NewGuid()
			' Guid.ToString() uses the default format, which has no braces, so a name looks like
			' 36 hex-and-hyphen characters plus ".rtf".
			WordFile = newGUID.ToString().Replace("{", "").Replace("}", "") & ".rtf"
			' A GUID string cannot contain ".rtf", so only the extension is replaced.
			PDFFile = WordFile.Replace(".rtf", ".pdf")

			WordFilePath = StoredFilePath & "temp\" & WordFile
			PDFFilePath = StoredFilePath & "temp\" & PDFFile

			File.WriteAllText(WordFilePath, documentRTF)

			Try

			' The lines below dereference officeApplication, so this call must leave it set.
			Initialize_OfficeApplication()

			Me.officeApplication.Visible = False

			Me.officeApplication.WindowState = Microsoft.Office.Interop.Word.WdWindowState.wdWindowStateNormal

			' The path is quoted so that folders containing spaces open correctly.
			Me.officeApplication.Documents.Open(FileName:=ControlChars.Quote & WordFilePath & ControlChars.Quote, ReadOnly:=False)

			' ActiveDocument is used only after the count check shows a document actually opened.
			If Me.officeApplication.Documents.Count > 0 Then

				If ConvertWordDocToPDF(Me.officeApplication.ActiveDocument, PDFFilePath) Then

					If System.IO.File.Exists(PDFFilePath) Then

						System.Diagnostics.Process.Start("explorer.exe", String.Concat(ControlChars.Quote, PDFFilePath, ControlChars.Quote))

					End If

				End If


				' Closes without saving whether or not the conversion worked, so the temp RTF is
				' never rewritten by Word.
				Me.officeApplication.ActiveDocument.Close(SaveChanges:=Word.WdSaveOptions.wdDoNotSaveChanges, OriginalFormat:=Missing.Value, RouteDocument:=Missing.Value)

			End If

			Catch
				' Errors while closing are swallowed so that the Throw below rethrows the original
				' failure; the outer Catch then turns it into False.
				Try
					If Me.officeApplication IsNot Nothing AndAlso Me.officeApplication.Documents.Count > 0 Then
						Me.officeApplication.ActiveDocument.Close(SaveChanges:=Word.WdSaveOptions.wdDoNotSaveChanges, OriginalFormat:=Missing.Value, RouteDocument:=Missing.Value)
					End If
				Catch
				End Try
				' The temp RTF is deleted only on this failure path.
				File.Delete(WordFilePath)
				Throw
			End Try

			Return True

		Catch ex As Exception
			Return False
		End Try


	End Function

	''' <summary>
	''' Ends every Word process this form started before it creates a new one, so wordProcesses
	''' tracks at most the newest instance. It returns Nothing if Word cannot be created.
	''' </summary>
	Private Function CreateWordApplication(ByVal bKillAllOthers As Boolean) As Word.Application
		' Close all instances of Word this form created.
		KillWordProcesses()

		Try
			' Create a new Word application object.
			CreateWordApplication = New Word.Application()

			' Add the word process to the list.
			Dim process As New WordProcess(CreateWordApplication)
			' Recording the instance lets KillWordProcesses end it later.
			wordProcesses.Add(process)
		Catch ex As Exception
			CreateWordApplication = Nothing
		End Try
	End Function

	''' <summary>
	''' Kill all instances of Word I created.
	''' </summary>
	Private Sub KillWordProcesses()
		' A failed Kill is ignored, for example when the process has already exited, and the loop
		' goes on to the next entry.
		For Each wordProcess In wordProcesses
			If wordProcess.Process IsNot Nothing Then
				Try
					wordProcess.Process.Kill()
				Catch ex As Exception
				End Try
			End If
		Next

		' The list is emptied even for processes that could not be killed.
		wordProcesses.Clear()
	End Sub

#End Region


#Region "Treeview and List"

	''' <summary>
	''' Adds a node under nParNode, or at root level with parent ID 0 when nParNode is Nothing. The
	''' text is also written into column mColTextIndex, and HasChildren defaults to False.
	''' </summary>
	Private Function AppendNode(ByVal tv As DJTreeView, ByVal sNodeText As String, ByVal nParNode As BMTreeViewNode, ByVal oTag As Object, Optional ByVal bHasChildren As Boolean = False) As BMTreeViewNode
		Dim parentID As Integer = 0
		If nParNode IsNot Nothing Then parentID = nParNode.Id
		Dim newNode As BMTreeViewNode
		newNode = tv.AppendNode(sNodeText, parentID, oTag)
		newNode.HasChildren = bHasChildren
		newNode.SetValue(mColTextIndex, sNodeText)
		Return newNode
	End Function

#End Region

#Region "Checklist"


	''' <summary>
	''' Adds a checklist item under a submission type. Selecting a submission type node uses that
	''' node; selecting a checklist item uses its parent. The home node has no parent, so selecting
	''' it does nothing.
	''' </summary>
	Private Sub ChecklistAdd()
		Dim nChecklistNode = CType(Me.tvChecklistItems.SelectedNode, BMTreeViewNode)
		Dim nParentNode As BMTreeViewNode
		If nChecklistNode Is Nothing OrElse nChecklistNode.Parent Is Nothing Then
			Exit Sub
		Else
			If nChecklistNode.Parent Is mHomeNodeChecklistItems Then
				nParentNode = nChecklistNode
			Else
				nParentNode = nChecklistNode.Parent
			End If
		End If

		Dim frm As New frmChecklistItem(Nothing)
		If frm.ShowDialog() = DialogResult.OK Then
			Dim CheckListItem As ARC_ChecklistItem = frm.CheckListItem
			CheckListItem.ClientID = Me.ClientID
			' The submission type ID comes from the Value of the chosen submission type node.
			CheckListItem.SubmissionTypeID = CType(nParentNode.Value, Integer)
			Dim oNode As BMTreeViewNode = AppendNode(Me.tvChecklistItems, CheckListItem.name, nParentNode, CheckListItem)
			nParentNode.HasChildren = True
			Me.curStage.ChecklistItems.Add(CheckListItem)
		End If
	End Sub

	''' <summary>
	''' Acts only on nodes that carry an ARC_ChecklistItem. It marks the item dirty and refreshes
	''' the text in column 0.
	''' </summary>
	Private Sub ChecklistEdit()
		Dim nChecklistNode = CType(Me.tvChecklistItems.SelectedNode, BMTreeViewNode)
		If nChecklistNode Is Nothing Then Exit Sub

		If TypeOf (nChecklistNode.Tag) Is ARC_ChecklistItem Then

			Dim frm As New frmChecklistItem(CType(nChecklistNode.Tag, ARC_ChecklistItem))
			If frm.ShowDialog = DialogResult.OK Then
				Dim CheckListItem As ARC_ChecklistItem = frm.CheckListItem
				CheckListItem.State = AlmeVo.Enums.ObjectStates.StateDirty
				nChecklistNode.SetValue(0, CheckListItem.Name)
			End If
		End If
	End Sub

	''' <summary>
	''' The item is only marked deleted and stays in curStage.ChecklistItems, so saving can act on
	''' it. Only the tree node is removed.
	''' </summary>
	Private Sub ChecklistDelete()
		Dim ndeleteNode = CType(Tvchecklistitems.SelectedNode, BMTreeViewNode)
		If ndeleteNode Is Nothing Then Exit Sub

		If TypeOf (ndeleteNode.Tag) Is ARC_ChecklistItem Then
			If MsgBox("Are you sure you want to delete this checklist item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then

				CType(ndeleteNode.Tag, ARC_ChecklistItem).State = AlmeVo.Enums.ObjectStates.StateDeleted
				ndeleteNode.Parent.Nodes.Remove(ndeleteNode)
			End If
		End If
	End Sub

	''' <summary>
	''' Copies the selected checklist item to every submission type that has no child with the same
	''' display text. The item's own submission type matches itself, so it is skipped. A checklist
	''' item node must be selected, because its Tag is cast to ARC_ChecklistItem.
	''' </summary>
	Private Sub ChecklistAssignAll()
		Dim nSelectedChecklistItem = CType(Me.Tvchecklistitems.SelectedNode, BMTreeViewNode)

		For Each nSubmissionTypeNode As BMTreeViewNode In mHomeNodeChecklistItems.Nodes
			If nSubmissionTypeNode IsNot mHomeNodeChecklistItems Then
				Dim ChecklistExists As Boolean = False
				For Each existingChecklistNode As BMTreeViewNode In nSubmissionTypeNode.Nodes
					If existingChecklistNode.GetDisplayText(0) = nSelectedChecklistItem.Text Then
						ChecklistExists = True
						Exit For
					End If
				Next

				If Not ChecklistExists Then
					Dim newChecklistItem As New ARC_ChecklistItem
					' clone the existing item
					With CType(nSelectedChecklistItem.Tag, ARC_ChecklistItem)
						newChecklistItem.ClientID = .ClientID
						newChecklistItem.Description = .Description
						newChecklistItem.name = .name
						newChecklistItem.ProcessID = .ProcessID
						newChecklistItem.RequirementType = .RequirementType
						newChecklistItem.ResponsibleParty = .ResponsibleParty
						newChecklistItem.StageID = .StageID
						' Each copy starts as StateNew with the target node's submission type ID.
						' ID fields are copied one by one rather than sharing the original object.
						newChecklistItem.State = AlmeVo.Enums.ObjectStates.StateNew
						newChecklistItem.SubmissionTypeID = CType(nSubmissionTypeNode.Value, Integer)
					End With

					Me.curStage.ChecklistItems.Add(newChecklistItem)
					Dim newNode As BMTreeViewNode = AppendNode(Me.tvChecklistItems, nSelectedChecklistItem.text, nSubmissionTypeNode, newChecklistItem)
					newNode.Value = nSelectedChecklistItem.Value
				End If
			End If
		Next

	End Sub

#End Region

#Region "Fees and Deposits"

	''' <summary>
	''' The new fee is added to curStage.Fees. The grid is then reloaded and the new row reselected.
	''' </summary>
	Private Sub FeeDepositAdd()
		Dim f As New frmStageFee(Nothing, Me.curStage, Me.curProcess, Me.ClientID)

		If f.ShowDialog = DialogResult.OK Then

			Me.curStage.Fees.Add(f.Fee)

			Me.LoadFees(False)

			Me.SelectThisFee(f.Fee)
		End If
	End Sub

	Private Sub FeeDepositEdit()
		If Me.dgFeesDX.SelectedRows.Count > 0 Then


			' Only the first selected row is edited, and its Tag must hold a Fee.
			Dim selectedFee As Fee = DirectCast(Me.dgFeesDX.SelectedRows(0).Tag, Fee)

			Dim f As New frmStageFee(selectedFee, Me.curStage, Me.curProcess, Me.ClientID)

			If f.ShowDialog = DialogResult.OK Then
				Me.LoadFees(False)
				Me.SelectThisFee(selectedFee)
			End If

		End If
	End Sub
	Private Sub FeeDepositDelete()
		If Me.dgFeesDX.SelectedRows.Count > 0 Then

			If MsgBox("Are you sure you want to delete this fee/deposit?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
				' The fee stays in curStage.Fees with State StateDeleted, and the grid is then
				' rebuilt.
				DirectCast(Me.dgFeesDX.SelectedRows(0).Tag, Fee).State = AlmeVo.Enums.ObjectStates.StateDeleted
				Me.LoadFees(False)
			End If
		End If
	End Sub

#End Region

#Region "Notification Templates"


	''' <summary>
	''' Runs only for the "cmNotificationsAddTemplate" sender and only when cmenuSource is one of
	''' the two notification trees. It finds the submission type ID and the TemplateParent node from
	''' whatever is selected, then adds the chosen template there, or to every submission type when
	''' chkAllTypes is checked.
	''' </summary>
	Private Sub NotificationAddTemplate(ByVal sSenderName As String)

		Dim nSubmissionTypeID As Integer = 0
		Dim nSubmissionTypeNode As BMTreeViewNode = Nothing
		Dim nHomeNode As BMTreeViewNode = Nothing
		Dim NewTreeView As DJTreeView
		Dim bIsArrival As Boolean

		If Me.cmenuSource Is Me.tvNotificationArrival Then
			NewTreeView = Me.tvNotificationArrival
			nHomeNode = Me.mHomeNodeArrival
			bIsArrival = True
		ElseIf Me.cmenuSource Is Me.tvNotificationDeparture Then
			NewTreeView = Me.tvNotificationDeparture
			nHomeNode = Me.mHomeNodeDeparture
			bIsArrival = False
		Else
			Exit Sub
		End If

		If sSenderName = "cmNotificationsAddTemplate" AndAlso NewTreeView.SelectedNode IsNot Nothing Then

			Dim selectedNode As BMTreeViewNode = NewTreeView.SelectedNode
			' Determine if the selected node is a SubmissionType node or a template parent node.
			If selectedNode.Parent Is nHomeNode Then
				nSubmissionTypeID = CType(selectedNode.Value, Integer)

				' Get the template parent node.
				For Each lNode As BMTreeViewNode In selectedNode.Nodes
					If sNull(lNode.Tag, 0, True) = "TemplateParent" Then
						nSubmissionTypeNode = lNode
						Exit For
					End If
				Next

			ElseIf sNull(selectedNode.Tag, 0, True) = "TemplateParent" Then
				nSubmissionTypeID = CType(selectedNode.Parent.Value, Integer)
				nSubmissionTypeNode = selectedNode


			ElseIf selectedNode.Parent IsNot Nothing Then
				nSubmissionTypeID = CType(selectedNode.Parent.Parent.Value, Integer)
				For Each lNode As BMTreeViewNode In selectedNode.Parent.Parent.Nodes
					If sNull(lNode.Tag, 0, True) = "TemplateParent" Then
						nSubmissionTypeNode = lNode
						Exit For
					End If
				Next
			End If

			' Both a positive ID and a TemplateParent node are needed; otherwise no template
			' dialog is shown.
			If nSubmissionTypeID > 0 And nSubmissionTypeNode IsNot Nothing Then
				Dim templf As New frmSelectTemplate
				If templf.ShowDialog() = DialogResult.OK AndAlso templf.cboTemplates.SelectedItem IsNot Nothing Then

					Dim sTemplateName As String = CType(templf.cboTemplates.SelectedItem, ListItem).Text
					Dim TemplateID As Integer = CType(CType(templf.cboTemplates.SelectedItem, ListItem).Value, Integer)

					'add this template to the list
					If templf.chkAllTypes.Checked Then
						' Every submission type's TemplateParent gets its own ARC_StageTemplate
						' that carries that node's submission type ID.
						For Each tnSubmissionTypeNode As BMTreeViewNode In nHomeNode.Nodes
							Dim iSubTypeID As Integer = iNull(tnSubmissionTypeNode.Value, 0, True)
							For Each lNode As BMTreeViewNode In tnSubmissionTypeNode.Nodes
								If sNull(lNode.Tag, 0, True) = "TemplateParent" Then
									Dim newStageTemplate As New ARC_StageTemplate
									newStageTemplate.Type = CInt(IIf(bIsArrival, ARC_StageTemplate.StageTemplateTypes.Arrival, ARC_StageTemplate.StageTemplateTypes.Departure))
									newStageTemplate.name = sTemplateName
									newStageTemplate.TemplateID = TemplateID
									newStageTemplate.SubmissionTypeID = CType(tnSubmissionTypeNode.Value, Integer)
									newStageTemplate.ClientID = Me.ClientID

									Me.curStage.Templates.Add(newStageTemplate)
									Dim ndtemplate As BMTreeViewNode = AppendNode(NewTreeView, sTemplateName, lNode, newStageTemplate)
									ndtemplate.Value = TemplateID
									lNode.HasChildren = True
									lNode.Expanded = True
								End If
							Next
						Next

					Else
						' we only have 1
						Dim newStageTemplate As New ARC_StageTemplate
						newStageTemplate.Type = CInt(IIf(bIsArrival, ARC_StageTemplate.StageTemplateTypes.Arrival, ARC_StageTemplate.StageTemplateTypes.Departure))
						newStageTemplate.name = sTemplateName
						newStageTemplate.TemplateID = TemplateID
						newStageTemplate.SubmissionTypeID = nSubmissionTypeID
						newStageTemplate.ClientID = Me.ClientID

						Me.curStage.Templates.Add(newStageTemplate)

						Dim ndtemplate As BMTreeViewNode = AppendNode(NewTreeView, sTemplateName, nSubmissionTypeNode, newStageTemplate)
						ndtemplate.Value = TemplateID
						nSubmissionTypeNode.HasChildren = True
						nSubmissionTypeNode.Expanded = True
					End If
				End If
			End If
		End If

		' Cleared so that a later menu action cannot reuse a stale source tree.
		Me.cmenuSource = Nothing
	End Sub

	''' <summary>
	''' Removes the selected template node. The node is expected to be a template, because its
	''' grandparent is treated as the submission type. Templates match by Value, which holds the
	''' TemplateID.
	''' </summary>
	Private Sub NotificationRemoveTemplate()

		Dim nSubmissionTypeNode As BMTreeViewNode = Nothing
		Dim NewTreeView As DJTreeView
		Dim nHomeNode As BMTreeViewNode

		If MsgBox("Are you sure you want to remove this template?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Removal Action") = MsgBoxResult.No Then
			Me.cmenuSource = Nothing
			Exit Sub
		End If

		If Me.cmenuSource Is Me.tvNotificationArrival Then
			NewTreeView = Me.tvNotificationArrival
			nHomeNode = Me.mHomeNodeArrival
		ElseIf Me.cmenuSource Is Me.tvNotificationDeparture Then
			NewTreeView = Me.tvNotificationDeparture
			nHomeNode = Me.mHomeNodeDeparture
		Else
			Exit Sub
		End If

		' Looks for the same TemplateID under any other submission type. It stops at the first
		' match, which only decides whether to offer removal from all.
		Dim bTemplateExists As Boolean = False
		Dim nselectedTemplate As BMTreeViewNode = CType(NewTreeView.SelectedNode, BMTreeViewNode)
		Dim nSelectedSubmissionType As BMTreeViewNode = nselectedTemplate.Parent.Parent
		For Each lsubmissiontypeNode As BMTreeViewNode In nHomeNode.Nodes
			If lsubmissiontypeNode IsNot nSelectedSubmissionType Then
				For Each lTemplateNode As BMTreeViewNode In lsubmissiontypeNode.Nodes
					If lTemplateNode.Tag = "TemplateParent" Then
						For Each lTemplate As BMTreeViewNode In lTemplateNode.Nodes
							If lTemplate.Value = nselectedTemplate.Value Then
								bTemplateExists = True
								Exit For
							End If
						Next
					End If
					If bTemplateExists Then Exit For
				Next
			End If
			If bTemplateExists Then Exit For
		Next

		If bTemplateExists Then
			If MsgBox("Do you want to remove this template from all submission types?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Remove From All") = MsgBoxResult.No Then
				bTemplateExists = False
			End If
		End If


		' Covers all submission types, including the selected one. Under each TemplateParent only
		' the first matching node is marked deleted and removed.
		If bTemplateExists Then
			For Each lsubmissionTypeNode As BMTreeViewNode In nHomeNode.Nodes
				For Each lTemplateNode As BMTreeViewNode In lsubmissionTypeNode.Nodes
					If lTemplateNode.Tag = "TemplateParent" Then
						For Each lTemplate As BMTreeViewNode In lTemplateNode.Nodes
							If lTemplate.Value = nselectedTemplate.Value Then
								CType(lTemplate.Tag, ARC_StageTemplate).State = AlmeVo.Enums.ObjectStates.StateDeleted
								NewTreeView.DeleteNode(lTemplate)
								Exit For
							End If
						Next
					End If
				Next
			Next
		Else
			' Otherwise only the selected template is marked deleted and removed from the tree.
			CType(nselectedTemplate.Tag, ARC_StageTemplate).State = AlmeVo.Enums.ObjectStates.StateDeleted
			NewTreeView.DeleteNode(nselectedTemplate)
		End If

		Me.cmenuSource = Nothing
	End Sub

#End Region

End Class
