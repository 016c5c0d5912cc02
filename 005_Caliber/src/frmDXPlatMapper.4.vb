' Handles the end, edit, undo, delete, image, save and cancel steps for polygon mappings drawn
' over a plat image, and keeps the toolbar, menu and context-menu buttons in step with the
' bIsMapping flag. The polygon being drawn lives in curMappedArea. EndMapping either discards it
' or attaches it to the focused grid row, or to an unbound list when no row is focused, and then
' moves focus to the next row that still lacks a polygon. Edit copies the current polygon into
' origMapping so Cancel can restore it. Save writes or deletes each polygon according to its
' ObjectStates value, rebuilds the group's raw polygon strings, and then resets every state to
' csUnchanged.
Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.Enums

Partial Public Class frmDXPlatMapper
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Closes the drawing session. A missing area, a missing polygon or a polygon with fewer than
    ''' two points counts as invalid. For example, a single click leaves Poly.Count = 1, so the area
    ''' is thrown away instead of stored.
    ''' </summary>
    Private Sub EndMapping()
        Dim bInvalidMapping As Boolean = False

        If curMappedArea Is Nothing Then
            bInvalidMapping = True
        Else
            If curMappedArea.Poly Is Nothing Then
                bInvalidMapping = True
            Else
                If curMappedArea.Poly.Count < 2 Then
                    bInvalidMapping = True
                End If
            End If
        End If

        ' The buttons go back to their idle state on both the valid and the invalid path. The edit
        ' buttons and the save button are not changed here.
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

        ' The invalid path only clears the area and redraws. origMapping, the save button and
        ' mNeedToReloadGroup are left as they were.
        If bInvalidMapping Then
            bIsMapping = False
            curMappedArea = Nothing
            DrawPlatMap()
            Exit Sub
        End If

        bIsMapping = False

        ' A negative focused handle means no data row is focused. The new area is marked csNew and
        ' parked in the unbound list that matches mMappingType, so SaveMappedArea writes it on the
        ' next save.
        If gvMain.FocusedRowHandle < 0 Then
            'Unit/CommonArea/SubGroup Not Selected
            curMappedArea.State = ObjectStates.csNew
            Select Case mMappingType
                Case MappingTypes.cUnit
                    arUnboundUnits.Add(curMappedArea)
                Case MappingTypes.cCommonArea
                    arUnboundCommonAreas.Add(curMappedArea)
                Case MappingTypes.cAsset
                    arUnboundAssets.Add(curMappedArea)
                Case MappingTypes.cSubGroup
                    arUnboundSubGroups.Add(curMappedArea)
            End Select

            tsbSave.Enabled = True
        Else
            'Unit/CommonArea/SubGroup Selected
            Select Case mMappingType
                ' Each case casts the focused row to the type that matches mMappingType, so the
                ' grid is expected to hold rows of that type. RefID is set to the row's own ID so
                ' the stored polygon is linked to that row.
                Case MappingTypes.cUnit
                    Dim curRow As Unit = CType(gvMain.GetRow(gvMain.FocusedRowHandle), Unit)
                    curRow.MappedArea = curMappedArea
                    curRow.MappedArea.RefID = curRow.UnitID
                    SelectNextUnboundItem(gvMain.FocusedRowHandle)
                Case MappingTypes.cCommonArea
                    Dim curRow As CommonArea = CType(gvMain.GetRow(gvMain.FocusedRowHandle), CommonArea)
                    curRow.MappedArea = curMappedArea
                    curRow.MappedArea.RefID = curRow.CommonAreaID
                    SelectNextUnboundItem(gvMain.FocusedRowHandle)
                Case MappingTypes.cSubGroup
                    Dim curRow As Group = CType(gvMain.GetRow(gvMain.FocusedRowHandle), Group)
                    curRow.MappedArea = curMappedArea
                    curRow.MappedArea.RefID = curRow.ID
                    SelectNextUnboundItem(gvMain.FocusedRowHandle)
            End Select

            tsbSave.Enabled = True
        End If

        ' Clearing the snapshot makes a later Delete or Cancel treat the next session as a fresh
        ' drawing, not an edit.
        origMapping = Nothing
        DrawPlatMap()
        mNeedToReloadGroup = True
    End Sub

    ''' <summary>
    ''' Moves focus to the first Unit, CommonArea or Group row whose MappedArea has no polygon. The
    ''' search runs from the row after selIndex to the end, then wraps from row 0 to selIndex - 1.
    ''' With 5 rows and selIndex 3, rows 4, 0, 1 and 2 are checked in that order, and row 3 itself
    ''' is never reconsidered. Rows of any other type are skipped.
    ''' </summary>
    Private Sub SelectNextUnboundItem(ByVal selIndex As Integer)
        Dim bUnitSelected As Boolean = False

        For i = selIndex + 1 To gvMain.RowCount - 1
            Dim vCheck As Object = gvMain.GetRow(i)
            If TypeOf vCheck Is Unit Then
                If DirectCast(vCheck, Unit).MappedArea.Poly Is Nothing Then
                    gvMain.FocusedRowHandle = i
                    bUnitSelected = True
                    Exit For
                End If
            ElseIf TypeOf vCheck Is CommonArea Then
                If DirectCast(vCheck, CommonArea).MappedArea.Poly Is Nothing Then
                    gvMain.FocusedRowHandle = i
                    bUnitSelected = True
                    Exit For
                End If
            ElseIf TypeOf vCheck Is Group Then
                If DirectCast(vCheck, Group).MappedArea.Poly Is Nothing Then
                    gvMain.FocusedRowHandle = i
                    bUnitSelected = True
                    Exit For
                End If
            End If
        Next

        ' The wrap-around pass runs only if the forward pass found nothing.
        If Not bUnitSelected Then
            For i = 0 To selIndex - 1
                Dim vCheck As Object = gvMain.GetRow(i)
                If TypeOf vCheck Is Unit Then
                    If DirectCast(vCheck, Unit).MappedArea.Poly Is Nothing Then
                        gvMain.FocusedRowHandle = i
                        bUnitSelected = True
                        Exit For
                    End If
                ElseIf TypeOf vCheck Is CommonArea Then
                    If DirectCast(vCheck, CommonArea).MappedArea.Poly Is Nothing Then
                        gvMain.FocusedRowHandle = i
                        bUnitSelected = True
                        Exit For
                    End If
                ElseIf TypeOf vCheck Is Group Then
                    If DirectCast(vCheck, Group).MappedArea.Poly Is Nothing Then
                        gvMain.FocusedRowHandle = i
                        bUnitSelected = True
                        Exit For
                    End If
                End If
            Next
        End If

        ' When no row needs a polygon, only the selection is cleared. The focused row handle is
        ' not changed.
        If Not bUnitSelected Then
            gvMain.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Reopens the existing curMappedArea for drawing. The delete and cancel buttons are not
    ''' touched here.
    ''' </summary>
    Private Sub tsbEdit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEdit.ItemClick
        bIsMapping = True

        tsbStart.Enabled = False
        mnuEditStartMapping.Enabled = False
        cmnuStartMapping.Enabled = False
        tsbEnd.Enabled = True
        mnuEditEndMapping.Enabled = True
        cmnuEndMapping.Enabled = True
        tsbEdit.Enabled = False
        mnuEditEditSelectedMapping.Enabled = False
        cmnuEdit.Enabled = False
        tsbUndo.Enabled = True
        mnuEditUndoLastPoint.Enabled = True
        UndoLastPointToolStripMenuItem1.Enabled = True

        ' The snapshot shares the Poly array reference. Undo uses ReDim Preserve, which builds a
        ' new array instead of shrinking the old one in place, so the snapshot keeps the pre-edit
        ' points when points are undone.
        origMapping = New MappedArea
        origMapping.Poly = curMappedArea.Poly
        origMapping.State = curMappedArea.State

        DrawPlatMap()
        mNeedToReloadGroup = True
    End Sub

    ''' <summary>
    ''' Removes the most recently added point. When only one point remains, the whole polygon is set
    ''' to Nothing and the undo toolbar and menu items are disabled.
    ''' </summary>
    Private Sub tsbUndo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbUndo.ItemClick
        If curMappedArea IsNot Nothing Then
            If curMappedArea.Poly.Length = 1 Then
                curMappedArea.Poly = Nothing
                tsbUndo.Enabled = False
                mnuEditUndoLastPoint.Enabled = False
            ElseIf curMappedArea.Poly.Length > 1 Then
                ' Keeps indices 0 to Length - 2. For example, a 4-point polygon becomes a 3-point
                ' polygon.
                ReDim Preserve curMappedArea.Poly(0 To curMappedArea.Poly.Length - 2)
            End If
            ' Any undo counts as an unsaved edit, so save and cancel become available.
            tsbSave.Enabled = True
            mnuFileSave.Enabled = True
            tsbCancel.Enabled = True
            mnuEditCancelEdits.Enabled = True
            DrawPlatMap()
        End If
    End Sub

    ''' <summary>
    ''' Runs only after a Yes confirmation.
    ''' </summary>
    Private Sub tsbDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick
        If MsgBox("Are you sure you want to delete this mapping?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Delete Mapping") = MsgBoxResult.Yes Then
            ' A brand-new drawing (one with no snapshot) is emptied and passed to EndMapping.
            ' EndMapping discards it as invalid and clears bIsMapping, so the button block further
            ' down is skipped in that case.
            If bIsMapping And origMapping Is Nothing Then
                curMappedArea.Poly = Nothing
                EndMapping()
            End If
            ' The focused row loses its polygon in memory only. Nothing reaches the database until
            ' save.
            If gvMain.FocusedRowHandle >= 0 Then
                Select Case mMappingType
                    Case MappingTypes.cUnit
                        Dim curRow As Unit = CType(gvMain.GetRow(gvMain.FocusedRowHandle), Unit)
                        curRow.MappedArea.Poly = Nothing
                    Case MappingTypes.cCommonArea
                        Dim curRow As CommonArea = CType(gvMain.GetRow(gvMain.FocusedRowHandle), CommonArea)
                        curRow.MappedArea.Poly = Nothing
                    Case MappingTypes.cSubGroup
                        Dim curRow As Group = CType(gvMain.GetRow(gvMain.FocusedRowHandle), Group)
                        curRow.MappedArea.Poly = Nothing
                End Select
            End If
            If curMappedArea IsNot Nothing Then
                curMappedArea.State = ObjectStates.csDeletePendingSave
            End If
            Dim nextRow As Integer = gvMain.FocusedRowHandle
            If bIsMapping Then
                tsbStart.Enabled = True
                mnuEditStartMapping.Enabled = True
                cmnuStartMapping.Enabled = True
                tsbEnd.Enabled = False
                mnuEditEndMapping.Enabled = False
                cmnuEndMapping.Enabled = False
                bIsMapping = False
            End If
            tsbUndo.Enabled = False
            mnuEditUndoLastPoint.Enabled = False
            UndoLastPointToolStripMenuItem1.Enabled = False
            tsbDelete.Enabled = False
            mnuEditDeleteSelectedMapping.Enabled = False
            cmnuDelete.Enabled = False
            tsbSave.Enabled = True
            mnuFileSave.Enabled = True
            DrawPlatMap()
            mNeedToReloadGroup = True
        End If
    End Sub

    ''' <summary>
    ''' Accepts any file. The Bitmap constructor throws on content it cannot read, and that lands in
    ''' the Catch block.
    ''' </summary>
    Private Sub tsbImage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbImage.ItemClick
        ofd1.Filter = "All Files|*.*"
        ofd1.FileName = ""
        If ofd1.ShowDialog <> System.Windows.Forms.DialogResult.Cancel Then
            Try
                Dim bmpNew As New Bitmap(ofd1.FileName)
                ' The old image is disposed only after the new one has loaded, so a failed load
                ' keeps the previous image on screen.
                If mBaseImage IsNot Nothing Then mBaseImage.Dispose()
                mBaseImage = bmpNew
                tsbStart.Enabled = True
                mnuEditStartMapping.Enabled = True
                ' When the user declines to keep mappings, every polygon is marked for deletion
                ' before the new image is used.
                If bHasMappings Then
                    If MsgBox("Do you want to keep your previous mappings?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Keep Previous Mappings") = MsgBoxResult.No Then
                        RemoveAllMappings()
                        DrawPlatMap()
                    End If
                End If
                ' This flag makes the next save upload the image.
                bImageChanged = True
                mnuImageResize.Enabled = True
                mnuImageRemovePlatImage.Enabled = True
                tsbSave.Enabled = True
                mnuFileSave.Enabled = True
                DrawPlatMap()
            Catch ex As Exception
                MsgBox("Not a recognized picture format.", MsgBoxStyle.Exclamation, "Wrong Format")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clears the polygon on every unit, common area and sub-group of the current group and on
    ''' every unbound area, and marks each one csDeletePendingSave. The database deletes happen
    ''' later, when tsbSave_ItemClick and SaveMappedArea act on those states.
    ''' </summary>
    Private Sub RemoveAllMappings()
        For Each oUnit As Unit In Globals.gCore.CurrentGroup.Units
            oUnit.MappedArea.Poly = Nothing
            oUnit.MappedArea.State = ObjectStates.csDeletePendingSave
        Next
        For Each oCommonArea As CommonArea In Globals.gCore.CurrentGroup.CommonAreas
            oCommonArea.MappedArea.Poly = Nothing
            oCommonArea.MappedArea.State = ObjectStates.csDeletePendingSave
        Next
        For Each oSubGroup As Group In Globals.gCore.CurrentGroup.Groups
            oSubGroup.MappedArea.Poly = Nothing
            oSubGroup.MappedArea.State = ObjectStates.csDeletePendingSave
        Next
        For Each oUnbound As MappedArea In arUnboundUnits
            oUnbound.Poly = Nothing
            oUnbound.State = ObjectStates.csDeletePendingSave
        Next
        For Each oUnbound As MappedArea In arUnboundCommonAreas
            oUnbound.Poly = Nothing
            oUnbound.State = ObjectStates.csDeletePendingSave
        Next
        For Each oUnbound As MappedArea In arUnboundAssets
            oUnbound.Poly = Nothing
            oUnbound.State = ObjectStates.csDeletePendingSave
        Next
        For Each oUnbound As MappedArea In arUnboundSubGroups
            oUnbound.Poly = Nothing
            oUnbound.State = ObjectStates.csDeletePendingSave
        Next
    End Sub

    ''' <summary>
    ''' Saves everything in a fixed order: the image, the bound polygons, the group's raw strings,
    ''' the image size procedure, and finally the unbound areas.
    ''' </summary>
    Private Sub tsbSave_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbSave.ItemClick

        Dim sRaw As String = ""

        Dim sPolyBuild As String = ""
        Dim sCommonAreaPolyBuild As String = ""
        Dim sUnitItem As String = ""
        Dim sCommonAreaItem As String = ""

        ' An enabled End button means a drawing is still open, so its click is triggered first to
        ' settle that drawing before saving.
        If tsbEnd.Enabled Then
            tsbEnd.PerformClick()
        End If

        ' If the upload returns False, bImageChanged stays True, so the next save tries the upload
        ' again.
        If bImageChanged Then
            bImageChanged = Not Globals.gCore.CurrentGroup.UploadPlatImage(mBaseImage, sRaw)
        End If

        ' Each unit is saved or deleted according to its state. Its state is then reset to
        ' csUnchanged whatever the outcome of that call.
        For Each oUnit As Unit In Globals.gCore.CurrentGroup.Units
            Select Case oUnit.MappedArea.State
                Case ObjectStates.csNew, ObjectStates.csDirty
                    oUnit.SavePlatMap(sRaw)
                Case ObjectStates.csDeletePendingSave
                    oUnit.DeletePlatMap(sRaw)
            End Select
            ' Builds one "ID:points" entry per unit and joins the entries with ";". For example,
            ' units 7 and 9 give "7:<raw7>;9:<raw9>". Every unit is included, even one whose
            ' polygon is empty.
            sUnitItem = oUnit.UnitID & ":" & MakeRaw(oUnit.PolyData)
            If sPolyBuild = "" Then
                sPolyBuild = sUnitItem
            Else
                sPolyBuild = sPolyBuild & ";" & sUnitItem
            End If
            oUnit.MappedArea.State = ObjectStates.csUnchanged
        Next

        For Each oCommonArea As CommonArea In Globals.gCore.CurrentGroup.CommonAreas
            Select Case oCommonArea.MappedArea.State
                Case ObjectStates.csNew, ObjectStates.csDirty
                    oCommonArea.SavePlatMap(sRaw)
                Case ObjectStates.csDeletePendingSave
                    oCommonArea.DeletePlatMap(sRaw)
            End Select
            ' Common areas build their own string the same way. That string goes into caPlatRaw
            ' instead of PlatRaw.
            sCommonAreaItem = oCommonArea.CommonAreaID & ":" & MakeRaw(oCommonArea.PolyData)
            If sCommonAreaPolyBuild = "" Then
                sCommonAreaPolyBuild = sCommonAreaItem
            Else
                sCommonAreaPolyBuild = sCommonAreaPolyBuild & ";" & sCommonAreaItem
            End If
            oCommonArea.MappedArea.State = ObjectStates.csUnchanged
        Next

        ' Sub-groups are saved and reset like the others, but they add nothing to either raw
        ' string.
        For Each oGroup As Group In Globals.gCore.CurrentGroup.Groups
            Select Case oGroup.MappedArea.State
                Case ObjectStates.csNew, ObjectStates.csDirty
                    oGroup.SavePlatMap(sRaw)
                Case ObjectStates.csDeletePendingSave
                    oGroup.DeletePlatMap(sRaw)
            End Select
            oGroup.MappedArea.State = ObjectStates.csUnchanged
        Next

        ' Writes both joined strings to the current group's row in Groups.
        Dim sSQL As String = "UPDATE Groups SET PlatRaw = " & xNullFunctions.sNull(sPolyBuild, 1, True) & ", caPlatRaw = " & xNullFunctions.sNull(sCommonAreaPolyBuild, 1, True) & " WHERE GroupID = " & xNullFunctions.iNull(Globals.gCore.CurrentGroup.ID, 1, True)
        Globals.DT.Update(sSQL, sRaw)

        ' Only the group ID and the user ID are sent to the procedure. A False result shows a
        ' message, but the save still carries on with the unbound areas.
        Dim params As Data.OleDb.OleDbParameter() = New ArrayList() From {
            BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, xNullFunctions.iNull(Globals.gCore.CurrentGroup.ID, 1, True), "@GroupID", ParameterDirection.Input, 0),
            BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0)
        }.ToArray(GetType(Data.OleDb.OleDbParameter))

        Dim bResult = Globals.DT.ExecuteSP("[PLAT_UpdateGroupPlatImageHeightWidth]", params, sRaw)

        If Not bResult Then
            MsgBox("Error saving plat image to database.", MsgBoxStyle.Exclamation, "Error")
        End If

        ' The unbound areas are saved after the bound ones, one call per area.
        For Each oMappedArea As MappedArea In arUnboundUnits
            SaveMappedArea(oMappedArea)
        Next
        For Each oMappedArea As MappedArea In arUnboundCommonAreas
            SaveMappedArea(oMappedArea)
        Next
        For Each oMappedArea As MappedArea In arUnboundAssets
            SaveMappedArea(oMappedArea)
        Next
        For Each oMappedArea As MappedArea In arUnboundSubGroups
            SaveMappedArea(oMappedArea)
        Next

        ' The save buttons are disabled even if some of the calls above reported errors.
        tsbSave.Enabled = False
        mnuFileSave.Enabled = False
    End Sub

    ''' <summary>
    ''' Drops the first two characters and turns every "|" into ",". For example, "ab10|20|30"
    ''' becomes "10,20,30". Strings of two characters or fewer come back unchanged, so "" stays "".
    ''' </summary>
    Private Function MakeRaw(ByVal pd As String) As String
        If pd.Length > 2 Then
            Return pd.Substring(2).Replace("|", ",")
        Else
            Return pd
        End If
    End Function

    ''' <summary>
    ''' New or dirty areas are written through SavePolyData, and areas pending deletion through
    ''' DeletePolyData. Areas in any other state only have their state reset.
    ''' </summary>
    Private Sub SaveMappedArea(ByRef ma As MappedArea)
        Dim sRaw As String = ""

        Select Case ma.State
            Case ObjectStates.csNew, ObjectStates.csDirty
                Dim sSQL As String = "EXEC SavePolyData " & xNullFunctions.iNull(ma.MappingType, 1, True) & ", " & xNullFunctions.iNull(Globals.gCore.CurrentGroup.ID, 1, True) & ", " & xNullFunctions.iNull(ma.RefID, 1, True) & ", " & xNullFunctions.iNull(ma.PolyID, 1, True) & ", " & xNullFunctions.sNull(ma.ConvertPolyToPolyData(), 1, True) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                ' ma.PolyID appears in the command text and is also passed as the second argument
                ' of SelectScalarInteger. On failure, Exit Sub skips the reset below, so the area
                ' keeps its new or dirty state and is sent again on the next save.
                If Not Globals.DT.SelectScalarInteger(sSQL, ma.PolyID, sRaw) Then
                    MsgBox("Error saving mapping to database.", MsgBoxStyle.Exclamation, "Error")
                    Exit Sub
                End If
            Case ObjectStates.csDeletePendingSave
                Dim sSQL As String = "EXEC DeletePolyData " & xNullFunctions.iNull(ma.PolyID, 1, True)
                ' The delete call's result is not checked, so the state is reset whether or not
                ' the call succeeded.
                Globals.DT.ExecuteSQL(sSQL, sRaw, Nothing)
        End Select
        ' Reset once the database call has been made, so the area is not written again on the
        ' next save.
        ma.State = ObjectStates.csUnchanged
    End Sub

    ''' <summary>
    ''' With a snapshot, the polygon and state from before the edit are restored. Without one, the
    ''' new drawing is dropped and marked csUnchanged so that save ignores it.
    ''' </summary>
    Private Sub tsbCancel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbCancel.ItemClick
        If origMapping IsNot Nothing Then
            curMappedArea.Poly = origMapping.Poly
            curMappedArea.State = origMapping.State
        Else
            curMappedArea.Poly = Nothing
            curMappedArea.State = ObjectStates.csUnchanged
        End If

        bIsMapping = False

        tsbStart.Enabled = True
        mnuEditStartMapping.Enabled = True
        cmnuStartMapping.Enabled = True
        tsbEnd.Enabled = False
        mnuEditEndMapping.Enabled = False
        cmnuEndMapping.Enabled = False
        ' The edit buttons come back only when there was a mapping to edit, which is the case when
        ' a snapshot exists.
        If origMapping IsNot Nothing Then
            tsbEdit.Enabled = True
            mnuEditEditSelectedMapping.Enabled = True
            cmnuEdit.Enabled = True
        Else
            tsbEdit.Enabled = False
            mnuEditEditSelectedMapping.Enabled = False
            cmnuEdit.Enabled = False
        End If
        tsbUndo.Enabled = False
        mnuEditUndoLastPoint.Enabled = False
        UndoLastPointToolStripMenuItem1.Enabled = False
        tsbCancel.Enabled = False
        mnuEditCancelEdits.Enabled = False

        ' origMapping is not cleared here, so it stays set until EndMapping clears it.
        DrawPlatMap()
    End Sub

End Class
