Imports ControlsLib
Imports CommonObjects
Imports APClasses
Imports SharedObjects
Imports AlmeVo
Partial Public Class ucVendorInfo
	Inherits DevExpress.XtraEditors.XtraUserControl

		''' <summary>
		''' Rounds to the nearest half star. Images(0) is a full star and Images(1) is a half star.
		''' Example: 2.6 gives two full stars, a half third star and two empty ones. Controls named
		''' "pb" &amp; starType &amp; "1" through "5" must exist in pnlRating, or Find(...)(0)
		''' throws.
		''' </summary>
		Private Sub SetStars(ByVal starType As String, ByVal value As Decimal)
			''determine partial
			If CDbl(value) < 0.25 Then
				''0 stars filled
				CType(pnlRating.Controls.Find("pb" & starType & "1", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
				CType(pnlRating.Controls.Find("pb" & starType & "2", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
				CType(pnlRating.Controls.Find("pb" & starType & "3", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
				CType(pnlRating.Controls.Find("pb" & starType & "4", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
				CType(pnlRating.Controls.Find("pb" & starType & "5", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
			ElseIf CDbl(value) < 0.75 Then
				''1/2 star filled
				CType(pnlRating.Controls.Find("pb" & starType & "1", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(1)
				CType(pnlRating.Controls.Find("pb" & starType & "2", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
				CType(pnlRating.Controls.Find("pb" & starType & "3", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
				CType(pnlRating.Controls.Find("pb" & starType & "4", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
				CType(pnlRating.Controls.Find("pb" & starType & "5", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
			ElseIf CDbl(value) < 1.25 Then
				''1 star filled
				CType(pnlRating.Controls.Find("pb" & starType & "1", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "2", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
				CType(pnlRating.Controls.Find("pb" & starType & "3", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
				CType(pnlRating.Controls.Find("pb" & starType & "4", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
				CType(pnlRating.Controls.Find("pb" & starType & "5", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
			ElseIf CDbl(value) < 1.75 Then
				CType(pnlRating.Controls.Find("pb" & starType & "1", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "2", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(1)
				CType(pnlRating.Controls.Find("pb" & starType & "3", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
				CType(pnlRating.Controls.Find("pb" & starType & "4", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
				CType(pnlRating.Controls.Find("pb" & starType & "5", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
			ElseIf CDbl(value) < 2.25 Then
				CType(pnlRating.Controls.Find("pb" & starType & "1", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "2", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "3", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
				CType(pnlRating.Controls.Find("pb" & starType & "4", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
				CType(pnlRating.Controls.Find("pb" & starType & "5", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
			ElseIf CDbl(value) < 2.75 Then
				CType(pnlRating.Controls.Find("pb" & starType & "1", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "2", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "3", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(1)
				CType(pnlRating.Controls.Find("pb" & starType & "4", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
				CType(pnlRating.Controls.Find("pb" & starType & "5", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
			ElseIf CDbl(value) < 3.25 Then
				CType(pnlRating.Controls.Find("pb" & starType & "1", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "2", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "3", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "4", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
				CType(pnlRating.Controls.Find("pb" & starType & "5", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
			ElseIf CDbl(value) < 3.75 Then
				CType(pnlRating.Controls.Find("pb" & starType & "1", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "2", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "3", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "4", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(1)
				CType(pnlRating.Controls.Find("pb" & starType & "5", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
			ElseIf CDbl(value) < 4.25 Then
				CType(pnlRating.Controls.Find("pb" & starType & "1", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "2", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "3", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "4", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "5", False)(0), DevExpress.XtraEditors.PictureEdit).Image = Nothing
			ElseIf CDbl(value) < 4.75 Then
				CType(pnlRating.Controls.Find("pb" & starType & "1", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "2", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "3", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "4", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "5", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(1)
			Else
				''full stars
				CType(pnlRating.Controls.Find("pb" & starType & "1", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "2", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "3", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "4", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
				CType(pnlRating.Controls.Find("pb" & starType & "5", False)(0), DevExpress.XtraEditors.PictureEdit).Image = imgStarImages.Images(0)
			End If
		End Sub

		Private Sub LoadCombos()
			''build dataset
			Dim ds As New DataSet
			Dim strError As String = ""

			Dim li As Common_Objects.ListItem = Nothing
			Dim strSQL As String = ""

			cboAccountTypes.Items.Clear()
			cboPaymentTerms.Items.Clear()
			clstPaymentTypes.Items.Clear()
			cboForm1099Types.Items.Clear()

			' The first ComboObj argument is the ID and does not follow list position; the NEC
			' entry has ID 0. Keep each ID with its text when reordering.
			cboForm1099Types.Items.Add(New ComboObj(1, "1 – Rents [1099-MISC]"))
			cboForm1099Types.Items.Add(New ComboObj(2, "3 – Other Income [1099-MISC]"))
			cboForm1099Types.Items.Add(New ComboObj(0, "1 – Nonemployee compensation [1099 - NEC]"))
			cboForm1099Types.Items.Add(New ComboObj(3, "10 – Gross Proceeds Paid to an Attorney [1099-MISC]"))

			''FIRST, LOAD VENDOR ACCOUNT TYPE
			strSQL = "EXEC LoadVendorAccountingTypes"
			' Both result sets fill the same DataSet under different table names. strError is
			' checked after this fill, and a failure is reported before the loop below.
			DT.SelectFill(strSQL, "VAT", ds, strError)
			If strError <> "" Then
				MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
				Return
			End If

			For Each dr As DataRow In ds.Tables("VAT").Rows
				li = New Common_Objects.ListItem
				li.Text = xNullFunctions.sNull(dr("VAcctType"), 0, True)
				li.Value = xNullFunctions.iNull(dr("VAcctTypeID"), 0, True)
				cboAccountTypes.Items.Add(li)
			Next

			''==========================
			strSQL = "EXEC LoadAcctTerms"
			DT.SelectFill(strSQL, "PT", ds, strError)
			If strError <> "" Then
				MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
				Return
			End If

			For Each dr As DataRow In ds.Tables("PT").Rows
				li = New Common_Objects.ListItem
				li.Text = xNullFunctions.sNull(dr("AcctTerm"), 0, True)
				li.Value = xNullFunctions.iNull(dr("AcctTermID"), 0, True)
				cboPaymentTerms.Items.Add(li)
			Next

			Dim pt As Enums.PaymentTypes
			For Each pt In System.Enum.GetValues(GetType(Enums.PaymentTypes))
				Dim name As String = [Enum].GetName(GetType(Enums.PaymentTypes), pt)
				' The custom attribute value must parse as an integer, or Integer.Parse throws. A
				' missing attribute gives index 0.
				Dim val As String = EnumExtensions.GetValueFromCustomAttribute(pt)
				Dim idx As Integer = 0
				If Not val Is Nothing Then
					idx = Integer.Parse(val)
				End If
				Dim bAdd As Boolean = True
				Dim cbo As New ComboObj(Convert.ToInt32(pt), name, idx)
				If pt = -9 Or pt = -10 Then bAdd = False ''exclude cc payments and virtual payments
				If bAdd = True Then
					' Only payment types allowed for the management company's AP accounts are
					' offered.
					If SharedObjects.Globals.AllowThisAPPaymentType(pt, SharedObjects.Globals.MgmtCoAllowedAPAccounts) = True Then
						clstPaymentTypes.Items.Add(cbo)
					End If
				End If
			Next
		End Sub

		Private Sub tvAssignments_BeforeCheckNode(sender As Object, e As DevExpress.XtraTreeList.CheckNodeEventArgs) Handles tvAssignments.BeforeCheckNode
			' Read-only mode blocks check changes here; the custom draw handler only greys the
			' boxes and does not block anything.
			e.CanCheck = (Not bReadOnly)
		End Sub

		Private Sub tvAssignments_CustomDrawNodeCheckBox(sender As Object, e As DevExpress.XtraTreeList.CustomDrawNodeCheckBoxEventArgs) Handles tvAssignments.CustomDrawNodeCheckBox
			If bReadOnly = True Then e.ObjectArgs.State = DevExpress.Utils.Drawing.ObjectState.Disabled
		End Sub

		Private Sub tvAssignments_NodeChanged(sender As Object, e As DevExpress.XtraTreeList.NodeChangedEventArgs) Handles tvAssignments.NodeChanged
			' Setting CheckState inside this handler raises NodeChanged again, so bChangingState
			' blocks re-entry and bIsLoading skips changes made while the tree is being filled.
			' Each early exit must clear bChangingState, or every later click is ignored.
			If e.ChangeType = DevExpress.XtraTreeList.NodeChangeTypeEnum.CheckedState And bIsLoading = False And bChangingState = False Then
				bChangingState = True
				Dim parentNode As DevExpress.XtraTreeList.Nodes.TreeListNode = e.Node
				' The state the tree has just moved to is remapped: Checked becomes Unchecked,
				' Unchecked becomes Indeterminate (Excluded), and Indeterminate becomes Checked. A
				' client with invoices is put back to Checked instead.
				If e.Node.CheckState = CheckState.Checked Then
					e.Node.CheckState = CheckState.Unchecked
				ElseIf e.Node.CheckState = CheckState.Unchecked Then
					''BEFORE ALLOWING UNCHECK - CK IF ASSIGNMENT ALLOWED
					If AmIAllowedToBeUnchecked(e.Node) = True Then
						e.Node.CheckState = CheckState.Indeterminate
					Else
						''GIVE A MSG, AND DO NOT CHANGE STATE
						e.Node.CheckState = CheckState.Checked
						MsgBox("This vendor has an existing invoice for this client, they cannot be unassigned.", MsgBoxStyle.Exclamation, gBrandName)
						' This exit skips NodeCheckedChanged and the child update, so no
						' assignment is recorded for the refused change.
						bChangingState = False
						Return
					End If
				ElseIf e.Node.CheckState = CheckState.Indeterminate Then
					''ELSE IF INDETERMINATE, CHANGE TO CHECKED
					e.Node.CheckState = CheckState.Checked
				End If

				''IF the node has no children selected - set it to unchecked.
				If parentNode.HasChildren = False Then
					If parentNode.CheckState = CheckState.Indeterminate Then parentNode.CheckState = CheckState.Unchecked
				End If
				''DETERMINE ASSIGNMENT STATE AND IF A CHANGE MADE, FIRE CHANGED 'CHECK' - I.E. ENABLE SAVE
				NodeCheckedChanged(parentNode)
				''UPDATE ANY CHILD NODES - NODECHECKEDCHANGED WILL BE CALLED FROM THIS PROCEDURE
				UpdateChildCheckStates(parentNode)
				bChangingState = False
			End If
		End Sub

		Private Function AmIAllowedToBeUnchecked(nd As DevExpress.XtraTreeList.Nodes.TreeListNode) As Boolean
			''Purpose: to determine if the vendor is allowed to be removed from a client/division/group
			''CK: if client - if the vendor has an active invoice there
			''Else: return true
			If nd Is Nothing = False Then
				If TypeOf nd.Tag Is Common_Objects.Client Then
					''check for invoice
					Dim strError As String = ""
					Dim params As New ArrayList
					params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, CType(nd.Tag, Common_Objects.Client).ClientID, "@ClientID", ParameterDirection.Input))
					params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, curVendor.VendorID, "@VendorID", ParameterDirection.Input))

					Dim i As Integer = 0
					If DT.ExecuteSPScalarInteger("CheckVendorClientInvoiceCount", CType(params.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), i, strError) = False Then Return False
					' Any invoice count above zero blocks the unassign. Example: a count of 1 for
					' this client and vendor returns False.
					If i > 0 Then Return False Else Return True
				Else
					Return True
				End If
			End If
		End Function

		Private Sub UpdateChildCheckStates(nd As DevExpress.XtraTreeList.Nodes.TreeListNode)
			''check if any children; if so, update state of child node to match parent
			If nd Is Nothing = False Then
				If nd.Nodes.Count > 0 Then
					For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In nd.Nodes
						''SET STATE
						n.CheckState = nd.CheckState
						' This queries the database for every leaf, whatever its state. A client
						' leaf with invoices is forced back to Checked even when its parent was
						' cleared.
						If n.HasChildren = False Then
							''BEFORE ALLOWING UNCHECK - CK IF ASSIGNMENT ALLOWED
							If AmIAllowedToBeUnchecked(n) = True Then
								If n.CheckState = CheckState.Indeterminate Then n.CheckState = CheckState.Unchecked
							Else
								n.CheckState = CheckState.Checked
							End If

						End If
						' Each child gets its own assignment entry, so a parent change writes one
						' entry per node in the subtree.
						NodeCheckedChanged(n)
						''IF ANY CHILDREN, NEED TO RECURSIVELY UPDATE
						UpdateChildCheckStates(n)
					Next
				End If
			End If
		End Sub

		Private Sub NodeCheckedChanged(nd As DevExpress.XtraTreeList.Nodes.TreeListNode)
			''when a state changes - add an assignment to the vendor's assignment list
			Dim newState As VendorAssignment.AssignStates
			If nd Is Nothing = False Then
				' Tree state maps to assignment state: Unchecked to Unassigned, Checked to
				' Assigned, Indeterminate to DoNotAssign.
				Select Case nd.CheckState
					Case CheckState.Unchecked : newState = VendorAssignment.AssignStates.Unassigned
					Case CheckState.Checked : newState = VendorAssignment.AssignStates.Assigned
					Case CheckState.Indeterminate : newState = VendorAssignment.AssignStates.DoNotAssign
				End Select

				''BY THIS POINT WE HAVE THE NODE TYPE AND ID - EITHER GROUP, CLIENT, OR PROJECT LEVEL AND ID
				''SO, CALL MAKE ASSIGNMENT CHANGE
				MakeAssignmentChange(nd, newState, 0)
				' The form enters Edit only from Idle and not while loading, so filling the tree
				' never enables Save.
				If bIsLoading = False And Me.State = FormStates.Idle Then
					Me.State = FormStates.Edit
					btnSave.Enabled = True
				End If

			End If

			' Nodes are expanded even when nothing was recorded, so a changed subtree stays
			' visible.
			If nd Is Nothing = False Then nd.Expanded = True
		End Sub

		Private Sub MakeAssignmentChange(ByRef n As DevExpress.XtraTreeList.Nodes.TreeListNode, assignState As VendorAssignment.AssignStates, x As Integer)
			''CREATES A NEW VENDORASSIGNTMENT AND ADD TO THE LIST FOR THE SELECTED VENDOR - IF NOT ALREADY THERE
			''GET THE NODE TYPE AND ID
			If curVendor Is Nothing = False Then
				Dim nT As Enums.ObjectTypes
				Dim nID As Integer
				GetNodeTypeInfo(n, nT, nID)

				''NOW CK IF ALREADY ASSIGNED THE SAME IN THE LIST I.E. TO PREVENT DUPLICATES - ID AND ASSIGNMENT STATE MUST BE THE SAME
				If AlreadyAssigned(nT, nID, assignState) = False Then
					''IF NOT ADD IT AND MARK THE VENDOR AS CHANGED
					Dim newVA As New VendorAssignment(curVendor.VendorID, nT, nID, assignState)
					curVendor.Assignments.Add(newVA)
					curVendor.AssignmentsChanged = True
				End If
			End If
		End Sub

		''' <summary>
		''' If the tag is none of these three types, nType and nID keep the values the caller passed
		''' in.
		''' </summary>
		Private Sub GetNodeTypeInfo(ByRef n As DevExpress.XtraTreeList.Nodes.TreeListNode, ByRef nType As Enums.ObjectTypes, ByRef nID As Integer)
			If TypeOf n.Tag Is Common_Objects.Division Then
				nType = Enums.ObjectTypes.Division
				''SO - THEN WE NEED THE ID OF THE DIVISION ITSELF
				nID = CType(n.Tag, Common_Objects.Division).DivisionID
			ElseIf TypeOf n.Tag Is Common_Objects.Client Then
				nType = Enums.ObjectTypes.Client
				nID = CType(n.Tag, Common_Objects.Client).ClientID
			ElseIf TypeOf n.Tag Is Common_Objects.Group Then
				nType = Enums.ObjectTypes.Group
				nID = CType(n.Tag, Common_Objects.Group).ID
			End If
		End Sub

		Private Function AlreadyAssigned(nT As Enums.ObjectTypes, id As Integer, assgnState As VendorAssignment.AssignStates) As Boolean
			''CK to see if ID as passed is already in the vendor's access list
			If curVendor Is Nothing = False Then
				For Each vu As VendorAssignment In curVendor.Assignments
					' Returns True for any matching type and ID, even when the state differs. In
					' that case the entry is changed here and flagged, and the caller adds
					' nothing.
					If vu.ItemType = nT And vu.ItemID = id Then
						''mark it as exists, but check if it is the same state
						If vu.AssignState <> assgnState Then
							''flag a change
							vu.AssignState = assgnState
							vu.Changed = True
							curVendor.AssignmentsChanged = True
						End If
						Return True
					End If
				Next vu
				Return False
			End If
		End Function

		Private Sub tsbAssignmentsExpandAll_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbAssignmentsExpandAll.ItemClick
			tvAssignments.ExpandAll()
		End Sub

		Private Sub tsbAssignmentsCollapseAll_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbAssignmentsCollapseAll.ItemClick
			tvAssignments.CollapseAll()
		End Sub

		Private Sub tsbCopyAssignments_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbCopyAssignments.ItemClick
			' The clipboard format name is the ArrayList type name; paste reads with the same key,
			' so both must change together.
			Clipboard.SetData(GetType(ArrayList).ToString, curVendor.Assignments)
		End Sub

		Private Sub tsbPasteAssignments_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPasteAssignments.ItemClick
			''TAKE VENDOR ASSIGNMENTS IN CLIPBOARD AND PASTE INTO THIS VENDOR
			If Clipboard.ContainsData(GetType(ArrayList).ToString) = True Then
				Dim assgnClipBoard As ArrayList = Clipboard.GetData(GetType(ArrayList).ToString)
				''check that clipboard contents is valid
				If Not assgnClipBoard Is Nothing Then
					If assgnClipBoard.Count > 0 Then
						' Paste goes ahead only when the first item is a VendorAssignment.
						' Otherwise the failure message below is shown.
						If TypeOf (assgnClipBoard(0)) Is APClasses.VendorAssignment Then

							If MsgBox("This PASTE operation will overwrite any existing assignments for the selected vendor." & vbCrLf & vbCrLf & "Are you sure you want to do this?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Data Overwrite Warning") = MsgBoxResult.No Then Return

							''When inserting the vendor assignments, update the vendor id
							Dim assgn As VendorAssignment

							' Pasted entries are given this vendor's ID and marked changed, so
							' they are saved under this vendor and not the one they were copied
							' from.
							For Each assgn In assgnClipBoard
								assgn.VendorID = curVendor.VendorID
								assgn.Changed = True
							Next assgn

							''Before overwriting curVendor, mark all current vendorassignment entries 
							''for delete by adding the changed flag to true and adding those current entries to the
							''clipboard arraylist, whose contents will overwrite the current vendorAssignments collection
							Dim assgn2 As VendorAssignment
							' The existing entries are appended after the pasted ones as
							' Unassigned and changed. If the same item appears in both, lookups in
							' AlreadyAssigned find the pasted entry first.
							For Each assgn2 In curVendor.Assignments
								assgn2.Changed = True
								assgn2.AssignState = APClasses.VendorAssignment.AssignStates.Unassigned
								assgnClipBoard.Add(assgn2)
							Next assgn2

							''assign the clipboard arraylist to the current vendorassigments collection
							curVendor.Assignments = assgnClipBoard

							''Then Reload the Vendor Assignments Tree
							bIsLoading = True
							tvAssignments.UncheckAll()
							For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In tvAssignments.Nodes
								SetNodeChecked(n)
							Next n
							curVendor.AssignmentsChanged = True
							If Me.State = FormStates.Idle Then Me.State = FormStates.Edit
							btnSave.Enabled = True
							bIsLoading = False
							Return
						End If
					End If
				End If
			End If

			''NOT GOOD DATA 
			MsgBox("There are no vendor assignments to paste from your Clipboard. " & "Please go to the vendor you wish to copy from, click the 'Copy Assignments' button, then return to this vendor and try again.", MsgBoxStyle.Exclamation, "Paste Operation Failed")
		End Sub

		''' <summary>
		''' DataItemObject tags read their ID from a named column of the underlying row; client rows
		''' use "CustomerID". Any other tag falls back to GroupName with ID 0.
		''' </summary>
		Private Sub GetNodeTypeAndID(n As DevExpress.XtraTreeList.Nodes.TreeListNode, ByRef nt As Common_Objects.DataItemObject.DataItemTypes, ByRef id As Integer)
			If TypeOf n.Tag Is Common_Objects.DataItemObject Then
				nt = CType(n.Tag, Common_Objects.DataItemObject).DataItemType
				Select Case nt
					Case Common_Objects.DataItemObject.DataItemTypes.Division
						id = xNullFunctions.iNull(CType(n.Tag, Common_Objects.DataItemObject).MyDataRow("DivisionID"))
					Case Common_Objects.DataItemObject.DataItemTypes.Client
						id = xNullFunctions.iNull(CType(n.Tag, Common_Objects.DataItemObject).MyDataRow("CustomerID"))
					Case Common_Objects.DataItemObject.DataItemTypes.Group
						id = xNullFunctions.iNull(CType(n.Tag, Common_Objects.DataItemObject).MyDataRow("GroupID"))
				End Select
			ElseIf TypeOf n.Tag Is Common_Objects.Division Then
				nt = Common_Objects.DataItemObject.DataItemTypes.Division
				id = CType(n.Tag, Common_Objects.Division).DivisionID
			ElseIf TypeOf n.Tag Is Common_Objects.Client Then
				nt = Common_Objects.DataItemObject.DataItemTypes.Client
				id = CType(n.Tag, Common_Objects.Client).ClientID
			ElseIf TypeOf n.Tag Is Common_Objects.Group Then
				nt = Common_Objects.DataItemObject.DataItemTypes.Group
				id = CType(n.Tag, Common_Objects.Group).ID
			Else
				''default
				nt = Common_Objects.DataItemObject.DataItemTypes.Group
				id = 0
			End If
		End Sub

	End Class
