' Handles mouse and menu input for a picture box that draws shapes (polygons, squares, circles) on
' a plat map and links them to the current group's units, common areas and subgroups. Mouse events
' drive a small state machine over shared fields: bSettingShapeSize while a square or circle is
' sized by dragging, bIsMapping while a shape is being drawn, and curMappedArea for the shape
' being drawn or selected. Hit testing checks shapes already owned by records first and then the
' unbound shape lists for the current mapping type. Most menu and context-menu items forward to
' toolbar buttons through PerformClick, so each command runs in one handler, and changes to shapes
' end with a DrawPlatMap redraw.
Imports AlmeVo.Common
Imports AlmeVo.Enums
Imports Common_Objects
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors

Partial Public Class frmDXPlatMapper
	Inherits XtraForm

#Region "Private Methods"

	''' <summary>
	''' Returns the first record of the current group, in collection order, whose shape of the
	''' current mapping type is not osDeleted and contains the point. Records whose Region is
	''' Nothing are skipped, and asset mode or a miss returns Nothing. Where shapes overlap, the
	''' record that comes first in the collection wins.
	''' </summary>
	Private Function GetCurrentObjectFromPoint(p As Point) As Object
		Select Case mMappingType
			Case MappingTypes.mtUnit

				For Each u As Unit In Globals.gCore.CurrentGroup.Units
					If u.MappedArea.MappingType = mMappingType Then
						If u.MappedArea.Region IsNot Nothing Then
							If u.MappedArea.Region.IsVisible(p.X, p.Y) = True And u.MappedArea.State <> ObjectStates.osDeleted Then
								Return u
							End If
						End If
					End If
				Next

			Case MappingTypes.mtCommonArea

				For Each u As CommonArea In Globals.gCore.CurrentGroup.CommonAreas
					If u.MappedArea.MappingType = mMappingType Then
						If u.MappedArea.Region IsNot Nothing Then
							If u.MappedArea.Region.IsVisible(p.X, p.Y) = True And u.MappedArea.State <> ObjectStates.osDeleted Then
								Return u
							End If
						End If
					End If
				Next

			Case MappingTypes.mtAsset

			Case MappingTypes.MtSubGroup

				For Each u As Common_Objects.Group In Globals.gCore.CurrentGroup.Groups
					If u.MappedArea.MappingType = mMappingType Then
						If u.MappedArea.Region IsNot Nothing Then
							If u.MappedArea.Region.IsVisible(p.X, p.Y) = True And u.MappedArea.State <> ObjectStates.osDeleted Then
								Return u
							End If
						End If
					End If
				Next

		End Select

		Return Nothing

	End Function

	''' <summary>
	''' Runs the same hit test as GetCurrentObjectFromPoint, but over the unbound list for the
	''' current mapping type, which holds shapes not attached to any record; the first live shape
	''' whose region contains the point is returned.
	''' </summary>
	Private Function GetCurrentMappedAreaFromPoint(p As Point) As Common_Objects.MappedArea
		Dim arList As ArrayList = Nothing

		Select Case mMappingType
			Case MappingTypes.mtUnit
				arList = arUnboundUnits

			Case MappingTypes.mtCommonArea
				arList = arUnboundCommonAreas

			Case MappingTypes.mtAsset
				arList = arUnboundAssets

			Case MappingTypes.MtSubGroup
				arList = arUnboundSubGroups

		End Select

		For Each ma As Common_Objects.MappedArea In arList
			If ma.Region IsNot Nothing Then
				If ma.Region.IsVisible(p.X, p.Y) = True And ma.State <> ObjectStates.osDeleted Then
					Return ma
				End If
			End If
		Next

		Return Nothing

	End Function

#End Region

#Region "PictureBox"

	Private Sub pbMain_Click(sender As Object, e As EventArgs) Handles pbMain.Click, pnlMain.Click
	End Sub

	''' <summary>
	''' Handles three cases in order: selecting a shape when not mapping, appending a vertex while
	''' drawing a polygon, and stamping a square or circle at mCurrRec; the picture is redrawn after
	''' any of them.
	''' </summary>
	Private Sub pbMain_MouseClick(sender As Object, e As MouseEventArgs) Handles pbMain.MouseClick
		Dim bIsSelected As Boolean = False

		' Plain selection runs only when no shape is being sized or drawn, double-click mode is
		' off and the button is not the right one, so right clicks leave the current selection as
		' it is.
		If bSettingShapeSize = False And bIsMapping = False And tsbDoubleClickMode.Checked = False And e.Button <> MouseButtons.Right Then

			Select Case mMappingType
				Case MappingTypes.mtUnit
					Dim u As Unit = GetCurrentObjectFromPoint(New Point(e.X, e.Y))

					' In linked mode a shape owned by a record takes priority, and FindListItem
					' locates that record in the list; otherwise the click falls through to the
					' unbound shapes.
					If u IsNot Nothing And tsbLinkedMode.Checked = True Then
						curMappedArea = u.MappedArea
						FindListItem(u)
						bIsSelected = True
					Else
						Dim ma As Common_Objects.MappedArea = GetCurrentMappedAreaFromPoint(New Point(e.X, e.Y))
						If ma IsNot Nothing Then
							Dim bLinkFocused As Boolean = False

							' A link is made only when linked mode and link-unbound are both on, a
							' grid row is focused and that row's record has no polygon yet. A
							' record that already has a polygon is not overwritten here; the click
							' just selects the shape instead.
							If tsbLinkedMode.Checked = True And tsbLinkUnbound.Checked = True And gvMain.FocusedRowHandle >= 0 Then
								bLinkFocused = CType(gvMain.GetRow(gvMain.FocusedRowHandle), Common_Objects.Unit).MappedArea.Poly Is Nothing
							End If

							' The shape leaves the unbound list and takes the focused record's ID.
							' A shape at osNone becomes osUpdated; any other state is
							' kept.
							If bLinkFocused = True Then
								'the focused row is unbound.  Use the mapped area selected as it was added to the focused unit
								arUnboundUnits.Remove(ma)
								ma.RefID = (CType(gvMain.GetRow(gvMain.FocusedRowHandle), Common_Objects.Unit)).UnitID
								If ma.State = ObjectStates.osNone Then
									ma.State = ObjectStates.osUpdated
								End If
								CType(gvMain.GetRow(gvMain.FocusedRowHandle), Common_Objects.Unit).MappedArea = ma
								tsbSave.Enabled = True
								mnuFileSave.Enabled = True
								' Linking is a pending change, so the save commands are enabled
								' before SelectNextUnboundItem runs with the current row handle.
								SelectNextUnboundItem(gvMain.FocusedRowHandle)

							Else
								curMappedArea = ma
								bIsSelected = True
							End If

						ElseIf tsbDoubleClickMode.Checked = False Then
							' A click on empty space clears the selection.
							curMappedArea = Nothing
							bIsSelected = False
						End If
						' While link-unbound is enabled and checked, the grid focus is left alone
						' so the focused record stays the link target; otherwise the list
						' selection is cleared.
						If Not (tsbLinkUnbound.Enabled = True And tsbLinkUnbound.Checked = True) Then
							FindListItem(Nothing)
						End If
					End If

				Case MappingTypes.mtCommonArea
					' Same flow as the unit case, keyed on CommonAreaID and the unbound
					' common-area list.
					Dim u As CommonArea = GetCurrentObjectFromPoint(New Point(e.X, e.Y))

					If u IsNot Nothing And tsbLinkedMode.Checked = True Then
						curMappedArea = u.MappedArea
						FindListItem(u)
						bIsSelected = True
					Else
						Dim ma As Common_Objects.MappedArea = GetCurrentMappedAreaFromPoint(New Point(e.X, e.Y))
						If ma IsNot Nothing Then
							Dim bLinkFocused As Boolean = False

							If tsbLinkedMode.Checked = True And tsbLinkUnbound.Checked = True And gvMain.FocusedRowHandle >= 0 Then
								bLinkFocused = CType(gvMain.GetRow(gvMain.FocusedRowHandle), Common_Objects.CommonArea).MappedArea.Poly Is Nothing
							End If

							If bLinkFocused = True Then
								'the focused row is unbound.  Use the mapped area selected as it was added to the focused unit
								arUnboundCommonAreas.Remove(ma)
								ma.RefID = (CType(gvMain.GetRow(gvMain.FocusedRowHandle), Common_Objects.CommonArea)).CommonAreaID
								If ma.State = ObjectStates.osNone Then
									ma.State = ObjectStates.osUpdated
								End If
								CType(gvMain.GetRow(gvMain.FocusedRowHandle), Common_Objects.CommonArea).MappedArea = ma
								tsbSave.Enabled = True
								mnuFileSave.Enabled = True
								SelectNextUnboundItem(gvMain.FocusedRowHandle)

							Else
								curMappedArea = ma
								bIsSelected = True
							End If

						ElseIf tsbDoubleClickMode.Checked = False Then
							curMappedArea = Nothing
							bIsSelected = False
						End If
						If Not (tsbLinkUnbound.Enabled = True And tsbLinkUnbound.Checked = True) Then
							FindListItem(Nothing)
						End If
					End If

				Case MappingTypes.mtAsset

				Case MappingTypes.MtSubGroup
					' Same flow for subgroups, keyed on the Group's ID and the unbound subgroup
					' list.
					Dim u As Group = GetCurrentObjectFromPoint(New Point(e.X, e.Y))

					If u IsNot Nothing And tsbLinkedMode.Checked = True Then
						curMappedArea = u.MappedArea
						FindListItem(u)
						bIsSelected = True
					Else
						Dim ma As Common_Objects.MappedArea = GetCurrentMappedAreaFromPoint(New Point(e.X, e.Y))
						If ma IsNot Nothing Then
							Dim bLinkFocused As Boolean = False

							If tsbLinkedMode.Checked = True And tsbLinkUnbound.Checked = True And gvMain.FocusedRowHandle >= 0 Then
								bLinkFocused = CType(gvMain.GetRow(gvMain.FocusedRowHandle), Common_Objects.Group).MappedArea.Poly Is Nothing
							End If

							If bLinkFocused = True Then
								'the focused row is unbound.  Use the mapped area selected as it was added to the focused unit
								arUnboundSubGroups.Remove(ma)
								ma.RefID = (CType(gvMain.GetRow(gvMain.FocusedRowHandle), Common_Objects.Group)).ID
								If ma.State = ObjectStates.osNone Then
									ma.State = ObjectStates.osUpdated
								End If
								CType(gvMain.GetRow(gvMain.FocusedRowHandle), Common_Objects.Group).MappedArea = ma
								tsbSave.Enabled = True
								mnuFileSave.Enabled = True
								SelectNextUnboundItem(gvMain.FocusedRowHandle)

							Else
								curMappedArea = ma
								bIsSelected = True
							End If

						ElseIf tsbDoubleClickMode.Checked = False Then
							curMappedArea = Nothing
							bIsSelected = False
						End If
						If Not (tsbLinkUnbound.Enabled = True And tsbLinkUnbound.Checked = True) Then
							FindListItem(Nothing)
						End If
					End If

			End Select

			' Delete is offered only when the selected shape has a polygon, while Edit is offered
			' for any selected shape; with nothing selected both are turned off on the toolbar,
			' menu and context menu.
			If bIsSelected = True And curMappedArea IsNot Nothing Then
				tsbDelete.Enabled = (curMappedArea.Poly IsNot Nothing)
				mnuEditDeleteSelectedMapping.Enabled = tsbDelete.Enabled
				cmnuDelete.Enabled = True

				tsbEdit.Enabled = True
				mnuEditEditSelectedMapping.Enabled = True
				cmnuEdit.Enabled = True


			Else
				tsbDelete.Enabled = False
				mnuEditDeleteSelectedMapping.Enabled = False
				cmnuDelete.Enabled = False

				tsbEdit.Enabled = False
				mnuEditEditSelectedMapping.Enabled = False
				cmnuEdit.Enabled = False

			End If

		ElseIf bIsMapping = True And e.Button = MouseButtons.Left And mShapeStyle = ShapeStyles.Polygon Then

			'adding points to a polygon
			If curMappedArea Is Nothing Then
				' The first click of a new polygon creates the MappedArea that later vertices
				' extend.
				curMappedArea = New MappedArea
			End If

			' The array grows by one slot per click: Nothing becomes Poly(0), length 1, and an
			' array of length 2 is resized with ReDim Preserve to Poly(2), length 3, with the new
			' point stored at index 2. UpdateRegion(False) then rebuilds the hit-test region after
			' every point.
			If curMappedArea.Poly Is Nothing Then
				ReDim curMappedArea.Poly(0)
			Else
				ReDim Preserve curMappedArea.Poly(curMappedArea.Poly.Length)
			End If

			curMappedArea.Poly(curMappedArea.Poly.Length - 1) = New Point(e.X, e.Y)
			curMappedArea.UpdateRegion(False)

			' Once a vertex is down, the partial shape can be deleted or its last point undone.
			tsbDelete.Enabled = True
			mnuEditDeleteSelectedMapping.Enabled = True
			cmnuDelete.Enabled = True

			tsbUndo.Enabled = True
			mnuEditUndoLastPoint.Enabled = True
			UndoLastPointToolStripMenuItem1.Enabled = True
		ElseIf bIsMapping = True And e.Button = MouseButtons.Left And mShapeStyle <> ShapeStyles.Polygon Then
			' Square and circle styles commit in one click: the sized rectangle at the cursor
			' becomes a four-corner polygon. For mCurrRec at (10,20) sized 30 by 40, the corners
			' run (10,20), (10,60), (40,60), (40,20).
			curMappedArea = New MappedArea

			curMappedArea.Poly = New Point() {New Point(mCurrRec.X, mCurrRec.Y), New Point(mCurrRec.X, mCurrRec.Y + mCurrRec.Height), New Point(mCurrRec.X + mCurrRec.Width, mCurrRec.Y + mCurrRec.Height), New Point(mCurrRec.X + mCurrRec.Width, mCurrRec.Y)}

			curMappedArea.UpdateRegion(False)
			curMappedArea.ShapeType = mShapeStyle

			EndMapping()

			' bIsMapping is set back to True after EndMapping, so while the style is still square
			' or circle each further left click stamps another shape of the same size.
			bIsMapping = True

		End If

		DrawPlatMap()

	End Sub

	''' <summary>
	''' In double-click mode a double click toggles drawing: it ends the shape in progress, or it
	''' starts mapping and replays the event as a click so the first point or shape is placed at
	''' once. Single clicks do not select in this mode, because the selection branch of
	''' pbMain_MouseClick needs double-click mode off.
	''' </summary>
	Private Sub pbMain_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles pbMain.MouseDoubleClick
		If tsbDoubleClickMode.Checked = True Then
			If bIsMapping = True Then
				EndMapping()
			Else
				'force the mapping mode
				If StartMapping() = True Then
					pbMain_MouseClick(sender, e)
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' The drag anchor is recorded only while a square or circle is being sized, while bMouseIsDown
	''' is tracked for every press.
	''' </summary>
	Private Sub pbMain_MouseDown(sender As Object, e As MouseEventArgs) Handles pbMain.MouseDown
		bMouseIsDown = True

		If bSettingShapeSize = True Then
			mStartPoint = e.Location
		End If

	End Sub

	''' <summary>
	''' While sizing, the rubber-band rectangle spans the drag anchor and the cursor in any
	''' direction: anchor (50,50) and cursor (20,80) give X 20, Y 50, width 30, height 30.
	''' </summary>
	Private Sub pbMain_MouseMove(sender As Object, e As MouseEventArgs) Handles pbMain.MouseMove
		If bSettingShapeSize = True Then
			Dim p As Point = e.Location

			'this will size the square or the circle
			Select Case mShapeStyle
				Case ShapeStyles.Circle, ShapeStyles.Square
					Dim iX As Integer = Math.Min(mStartPoint.X, p.X)
					Dim iY As Integer = Math.Min(mStartPoint.Y, p.Y)
					Dim iX2 As Integer = Math.Max(mStartPoint.X, p.X)
					Dim iY2 As Integer = Math.Max(mStartPoint.Y, p.Y)

					mCurrRec = New Rectangle(iX, iY, iX2 - iX, iY2 - iY)

					DrawPlatMap()

			End Select

		ElseIf mShapeStyle = ShapeStyles.Circle Or mShapeStyle = ShapeStyles.Square Then
			'this should draw the shape
			Dim iWidth As Decimal = mSetRec.Width
			Dim iHeight As Decimal = mSetRec.Height

			' After sizing, the fixed mSetRec size follows the cursor, and mMouseCorner chooses
			' which corner of the shape sits at the cursor. For a 30 by 30 size with the cursor at
			' (100,100), UpperRight starts the rectangle at (70,100) and LowerRight starts it at
			' (70,70).
			Select Case mMouseCorner
				Case MouseCorners.UpperLeft

					mCurrRec = New Rectangle(e.X, e.Y, iWidth, iHeight)
				Case MouseCorners.UpperRight
					mCurrRec = New Rectangle(e.X - iWidth, e.Y, iWidth, iHeight)

				Case MouseCorners.LowerLeft
					mCurrRec = New Rectangle(e.X, e.Y - iHeight, iWidth, iHeight)

				Case MouseCorners.LowerRight
					mCurrRec = New Rectangle(e.X - iWidth, e.Y - iHeight, iWidth, iHeight)

			End Select

			DrawPlatMap()

		End If

	End Sub

	''' <summary>
	''' Releasing the button ends sizing: the drag direction picks mMouseCorner, the last
	''' rubber-band rectangle becomes mSetRec, and bIsMapping is switched on so later moves and
	''' clicks place shapes of that size.
	''' </summary>
	Private Sub pbMain_MouseUp(sender As Object, e As MouseEventArgs) Handles pbMain.MouseUp

		If bSettingShapeSize Then
			' Dragging from (50,50) up and left to (20,30) gives UpperLeft; an end point right of
			' and below the start gives LowerRight. Equal coordinates fall to the right and lower
			' sides.
			If mStartPoint.X > e.X Then
				If mStartPoint.Y > e.Y Then
					mMouseCorner = MouseCorners.UpperLeft
				Else
					mMouseCorner = MouseCorners.LowerLeft
				End If
			Else
				If mStartPoint.Y > e.Y Then
					mMouseCorner = MouseCorners.UpperRight
				Else
					mMouseCorner = MouseCorners.LowerRight
				End If
			End If

			mSetRec = mCurrRec

			bSettingShapeSize = False
			mStartPoint = Point.Empty
			mCurrRec = Rectangle.Empty

			bIsMapping = True

		End If

		bMouseIsDown = False

	End Sub

	''' <summary>
	''' The Delete key goes through the toolbar delete button, and only when that button is enabled.
	''' </summary>
	Private Sub pbMain_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles pbMain.PreviewKeyDown
		If curMappedArea IsNot Nothing And e.KeyCode = Keys.Delete Then
			If tsbDelete.Enabled = True Then tsbDelete.PerformClick()
		End If
	End Sub

#End Region

#Region "Toolstrip"

	''' <summary>
	''' With unsaved work (the save button enabled) the user is asked first: choosing to save runs
	''' tsbSave and closes with OK, declining sets bForceClose and closes with Cancel, and Cancel
	''' sets no result. With nothing unsaved, the form returns OK only when mNeedToReloadGroup is
	''' set, for example after all mappings were deleted.
	''' </summary>
	Private Sub tsbClose_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbClose.ItemClick
		If tsbSave.Enabled = True Then
			Select Case MsgBox("Do you want to save your changes", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, "Save Changes")

				Case MsgBoxResult.Cancel

				Case MsgBoxResult.Yes
					tsbSave.PerformClick()
					Me.DialogResult = DialogResult.OK
					Exit Sub

				Case MsgBoxResult.No
					bForceClose = True
					Me.DialogResult = DialogResult.Cancel
					Exit Sub

			End Select
		Else
			If mNeedToReloadGroup = True Then
				Me.DialogResult = DialogResult.OK
			Else
				Me.DialogResult = DialogResult.Cancel
			End If
		End If
	End Sub

#End Region

#Region "Old context menu"

	''' <summary>
	''' Context-menu items forward to the matching toolbar buttons via PerformClick, so each command
	''' has a single implementation.
	''' </summary>
	Private Sub cmnuStartMapping_Click(sender As Object, e As EventArgs) Handles cmnuStartMapping.Click
		tsbStart.PerformClick()
	End Sub

	Private Sub cmnuEndMapping_Click(sender As Object, e As EventArgs) Handles cmnuEndMapping.Click
		tsbEnd.PerformClick()
	End Sub

	Private Sub UndoLastPointToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles UndoLastPointToolStripMenuItem1.Click
		tsbUndo.PerformClick()
	End Sub

	Private Sub cmnuEdit_Click(sender As Object, e As EventArgs) Handles cmnuEdit.Click
		tsbEdit.PerformClick()
	End Sub

	''' <summary>
	''' Unlinking detaches the selected shape from its record. RefID 0 marks it unbound, an
	''' untouched shape becomes osUpdated, and the shape goes back onto the unbound list for its
	''' type. The focused grid row receives a fresh empty MappedArea, so the focused row must be the
	''' owner of the selected shape. Assets only return to their list.
	''' </summary>
	Private Sub UnlinkToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UnlinkToolStripMenuItem.Click
		If curMappedArea IsNot Nothing AndAlso curMappedArea.RefID > 0 Then
			curMappedArea.RefID = 0
			If curMappedArea.State = ObjectStates.osNone Then
				curMappedArea.State = ObjectStates.osUpdated
			End If

			Select Case curMappedArea.MappingType
				Case MappingTypes.mtUnit
					arUnboundUnits.Add(curMappedArea)
					CType(gvMain.GetRow(gvMain.FocusedRowHandle), Unit).MappedArea = New Common_Objects.MappedArea
				Case MappingTypes.mtCommonArea
					arUnboundCommonAreas.Add(curMappedArea)
					CType(gvMain.GetRow(gvMain.FocusedRowHandle), CommonArea).MappedArea = New Common_Objects.MappedArea
				Case MappingTypes.mtAsset
					arUnboundAssets.Add(curMappedArea)
				Case MappingTypes.MtSubGroup
					arUnboundSubGroups.Add(curMappedArea)
					CType(gvMain.GetRow(gvMain.FocusedRowHandle), Common_Objects.Group).MappedArea = New Common_Objects.MappedArea
			End Select

			tsbSave.Enabled = True
			mnuFileSave.Enabled = True
			DrawPlatMap()
		End If
	End Sub

	''' <summary>
	''' Unlink is offered only when a shape is selected and linked, the same RefID &gt; 0 test that
	''' the unlink handler applies.
	''' </summary>
	Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
		UnlinkToolStripMenuItem.Enabled = False
		If curMappedArea IsNot Nothing AndAlso curMappedArea.RefID > 0 Then
			UnlinkToolStripMenuItem.Enabled = True
		End If
	End Sub

	Private Sub cmnuDelete_Click(sender As Object, e As EventArgs) Handles cmnuDelete.Click
		tsbDelete.PerformClick()
	End Sub

	Private Sub DoubleclickModeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DoubleclickModeToolStripMenuItem.Click
		tsbDoubleClickMode.PerformClick()
	End Sub

#End Region

#Region "Delete All Mappings"

	''' <summary>
	''' After confirmation, every mapped area of the group's units, common areas and subgroups is
	''' marked osDeleted rather than removed from its record. The unit, common-area and subgroup
	''' unbound lists are then emptied.
	''' </summary>
	Private Sub mnuEditDeleteAllMappings_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuEditDeleteAllMappings.ItemClick
		'get approval 

		If MsgBox("This action will delete all mappings (polygons) associated with this plat map image. " &
				  "Once deleted, this action cannot be undone." &
				  vbCrLf & vbCrLf & "Are you sure you want to delete all mappings?",
				  MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation Or MsgBoxStyle.Critical,
				   "Confirm Delete All Mappings") = MsgBoxResult.Yes Then

			For Each unit As Common_Objects.Unit In Globals.gCore.CurrentGroup.Units
				unit.MappedArea.State = ObjectStates.osDeleted
			Next
			For Each commonArea As Common_Objects.CommonArea In Globals.gCore.CurrentGroup.CommonAreas
				commonArea.MappedArea.State = ObjectStates.osDeleted
			Next
			For Each subgroup As Common_Objects.Group In Globals.gCore.CurrentGroup.Groups
				subgroup.MappedArea.State = ObjectStates.osDeleted
			Next

			arUnboundUnits.Clear()
			arUnboundCommonAreas.Clear()
			arUnboundSubGroups.Clear()

			' The commands return to their idle state: starting a new mapping is enabled, while
			' ending, undo, cancel and delete are disabled.
			tsbStart.Enabled = True
			mnuEditStartMapping.Enabled = True
			cmnuStartMapping.Enabled = True
			tsbEnd.Enabled = False
			mnuEditEndMapping.Enabled = False
			cmnuEndMapping.Enabled = False
			tsbUndo.Enabled = False
			mnuEditUndoLastPoint.Enabled = False
			UndoLastPointToolStripMenuItem1.Enabled = False
			tsbCancel.Enabled = False
			mnuEditCancelEdits.Enabled = False
			tsbDelete.Enabled = False
			mnuEditDeleteSelectedMapping.Enabled = False
			cmnuDelete.Enabled = False

			bIsMapping = False
			curMappedArea = Nothing

			DrawPlatMap()
			tsbSave.Enabled = True


			' origMapping is cleared and mNeedToReloadGroup is set, so a later close with nothing
			' left to save returns OK.
			origMapping = Nothing
			DrawPlatMap()

			mNeedToReloadGroup = True

		End If
	End Sub

#End Region

#Region "MenuStrip"

	''' <summary>
	''' Menu-bar items likewise forward to the toolbar buttons, so the menu and toolbar share one
	''' handler per command.
	''' </summary>
	Private Sub mnuFileSave_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuFileSave.ItemClick
		tsbSave.PerformClick()
	End Sub

	Private Sub mnuFileClose_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuFileClose.ItemClick
		tsbClose.PerformClick()
	End Sub

	Private Sub mnuEditUndoLastPoint_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuEditUndoLastPoint.ItemClick
		tsbUndo.PerformClick()
	End Sub

	Private Sub mnuEditEditSelectedMapping_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuEditEditSelectedMapping.ItemClick
		tsbEdit.PerformClick()
	End Sub

	Private Sub mnuEditDeleteSelectedMapping_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuEditDeleteSelectedMapping.ItemClick
		tsbDelete.PerformClick()
	End Sub

	Private Sub mnuEditCancelEdits_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuEditCancelEdits.ItemClick
		tsbCancel.PerformClick()
	End Sub

	Private Sub mnuEditPoints_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuEditPoints.ItemClick
		tsbPoints.PerformClick()
	End Sub

	Private Sub mnuEditRectangle_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuEditRectangle.ItemClick
		tsbRectangle.PerformClick()
	End Sub

	Private Sub mnuEditCircle_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuEditCircle.ItemClick
		tsbCircle.PerformClick()
	End Sub

	Private Sub mnuEditLinkedMode_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuEditLinkedMode.ItemClick
		tsbLinkedMode.PerformClick()
	End Sub

	Private Sub mnuEditDoubleClickMode_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuEditDoubleClickMode.ItemClick
		tsbDoubleClickMode.PerformClick()
	End Sub

	Private Sub mnuEditStartMapping_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuEditStartMapping.ItemClick
		tsbStart.PerformClick()
	End Sub

	Private Sub mnuEditEndMapping_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuEditEndMapping.ItemClick
		tsbEnd.PerformClick()
	End Sub

	Private Sub mnuEditPoint1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuEditPoint1.ItemClick

	End Sub

	Private Sub mnuEditPoint2_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuEditPoint2.ItemClick

	End Sub

	Private Sub mnuEditPointsCancel_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuEditPointsCancel.ItemClick

	End Sub

#End Region

End Class
