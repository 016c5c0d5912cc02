' Draws the plat map and manages the grid and toolbar state used while mapping units, common areas
' and sub-groups onto it. The grid's custom draw marks items with no usable mapped area in red and
' builds their display text from the sort setting. The shape tool buttons set the shared flags
' bMouseIsDown, bIsMapping and bSettingShapeSize, along with mShapeStyle and the mCurrRec and
' mSetRec rectangles. DrawPlatMap reads that state and renders a new bitmap in layers into pbMain.
' StartMapping checks the linked-mode rules, enables the editing commands and creates a fresh
' curMappedArea, which DrawPlatMap then draws in the in-progress style while bIsMapping is set.
Imports System.Drawing.Drawing2D
Imports System.Text.RegularExpressions
Imports Common_Objects
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraToolbox
Imports EO.Pdf
Imports AlmeVo
Imports AlmeVo.Enums
Imports Common_Objects.Common

Partial Public Class frmDXPlatMapper
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs for each grid cell. It shades items that lack a usable mapping and replaces the cell
    ''' text with a label built from the item's fields. Rows that are neither Unit nor CommonArea
    ''' keep the grid's default look and text.
    ''' </summary>
    Private Sub gvMain_CustomDrawCell(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvMain.CustomDrawCell
        Dim oThisObject As Object

        oThisObject = gvMain.GetRow(e.RowHandle)

        If TypeOf oThisObject Is Unit Then
            Dim oThisUnit As Unit = DirectCast(oThisObject, Unit)

            ' A unit counts as unmapped when it has no MappedArea, when its area is marked
            ' Deleted, or when the area has no polygon yet.
            Dim bIsUnmapped As Boolean = False
            If oThisUnit.MappedArea Is Nothing Then
                bIsUnmapped = True
            ElseIf oThisUnit.MappedArea.State = ObjectStates.Deleted Then
                bIsUnmapped = True
            ElseIf oThisUnit.MappedArea.Poly Is Nothing Then
                bIsUnmapped = True
            End If

            ' The focused row is left alone, so its selection colours are not overwritten by the
            ' red gradient.
            If bIsUnmapped AndAlso e.RowHandle <> gvMain.FocusedRowHandle Then
                e.Appearance.GradientMode = LinearGradientMode.Vertical
                ' When the text is dark (all three channels below 125), red becomes the bottom
                ' colour of a vertical gradient from the existing back colour. Otherwise the old
                ' back colour moves to the bottom and red goes on top. For example, black text
                ' (0,0,0) fades from the normal background down to red.
                If e.Appearance.ForeColor.R < 125 And e.Appearance.ForeColor.G < 125 And e.Appearance.ForeColor.B < 125 Then
                    e.Appearance.BackColor2 = Color.Red
                Else
                    e.Appearance.BackColor2 = e.Appearance.BackColor
                    e.Appearance.BackColor = Color.Red
                End If
            End If

            ' Empty parts are dropped together with their commas. With LotNumber "12", Address1 "5
            ' Elm St" and an empty UnitNumber, LotNumber sorting shows "Lot 12, 5 Elm St". A sort
            ' value not listed here leaves the default text.
            Select Case mSortBy
                Case SortTypes.LotNumber
                    e.DisplayText = "Lot " & oThisUnit.LotNumber & IIf(oThisUnit.Address1 <> "", ", " & oThisUnit.Address1, "") & IIf(oThisUnit.UnitNumber <> "", ", " & oThisUnit.UnitNumber, "")
                Case SortTypes.Address
                    e.DisplayText = oThisUnit.Address1 & IIf(oThisUnit.UnitNumber <> "", ", " & oThisUnit.UnitNumber, "")
                Case SortTypes.AddressUnitNumberFirst
                    ' This case and UnitNumber build the same text. Unit "3B" at "5 Elm St" gives
                    ' "Unit 3B, 5 Elm St", and with no unit number only "5 Elm St" appears.
                    e.DisplayText = (IIf(oThisUnit.UnitNumber <> "", "Unit " & oThisUnit.UnitNumber, "")) & (IIf(oThisUnit.Address1 <> "", (IIf(oThisUnit.UnitNumber <> "", ", ", "")) & oThisUnit.Address1, ""))
                Case SortTypes.UnitNumber
                    e.DisplayText = (IIf(oThisUnit.UnitNumber <> "", "Unit " & oThisUnit.UnitNumber, "")) & (IIf(oThisUnit.Address1 <> "", (IIf(oThisUnit.UnitNumber <> "", ", ", "")) & oThisUnit.Address1, ""))
            End Select
        ElseIf TypeOf oThisObject Is CommonArea Then
            ' Common areas use the same unmapped test and shading as units, but their text is
            ' always the Name, whatever the sort order.
            Dim oThisCA As CommonArea = DirectCast(oThisObject, CommonArea)
            Dim bIsUnmapped As Boolean = False
            If oThisCA.MappedArea Is Nothing Then
                bIsUnmapped = True
            ElseIf oThisCA.MappedArea.State = ObjectStates.Deleted Then
                bIsUnmapped = True
            ElseIf oThisCA.MappedArea.Poly Is Nothing Then
                bIsUnmapped = True
            End If

            If bIsUnmapped AndAlso e.RowHandle <> gvMain.FocusedRowHandle Then
                e.Appearance.GradientMode = LinearGradientMode.Vertical
                If e.Appearance.ForeColor.R < 125 And e.Appearance.ForeColor.G < 125 And e.Appearance.ForeColor.B < 125 Then
                    e.Appearance.BackColor2 = Color.Red
                Else
                    e.Appearance.BackColor2 = e.Appearance.BackColor
                    e.Appearance.BackColor = Color.Red
                End If
            End If

            e.DisplayText = oThisCA.Name
        End If
    End Sub

    ''' <summary>
    ''' Switches to point-by-point polygon drawing. Start is enabled and the pointer button
    ''' disabled. The redraw clears any rectangle or circle preview left on the image.
    ''' </summary>
    Private Sub tsbPoints_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPoints.ItemClick
        bMouseIsDown = False
        bIsMapping = False
        tsbPointer.Enabled = False
        tsbStart.Enabled = True
        tsbPoints.Checked = True
        tsbRectangle.Checked = False
        tsbCircle.Checked = False
        mShapeStyle = ShapeStyles.Poly
        bSettingShapeSize = False   'we don't want to set the size of a poly, it's determined by the
        mCurrRec = Rectangle.Empty  'number of points, so clear out the rectangle
        mSetRec = Rectangle.Empty
        DrawPlatMap()
    End Sub

    ''' <summary>
    ''' Switches to drag-sized rectangles, with the button states the reverse of the points tool.
    ''' Clearing both rectangles discards any half-sized box. No redraw happens here, so the old
    ''' image stays until the next draw.
    ''' </summary>
    Private Sub tsbRectangle_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbRectangle.ItemClick
        bMouseIsDown = False
        bIsMapping = False
        tsbPointer.Enabled = True
        tsbStart.Enabled = False
        tsbPoints.Checked = False
        tsbRectangle.Checked = True
        tsbCircle.Checked = False
        mShapeStyle = ShapeStyles.Rectangle
        bSettingShapeSize = True
        mCurrRec = Rectangle.Empty
        mSetRec = Rectangle.Empty
    End Sub

    ''' <summary>
    ''' Works the same as the rectangle tool, except that DrawPlatMap later renders the sized box as
    ''' an ellipse inscribed in mCurrRec.
    ''' </summary>
    Private Sub tsbCircle_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbCircle.ItemClick
        bMouseIsDown = False
        bIsMapping = False
        tsbPointer.Enabled = True
        tsbStart.Enabled = False
        tsbPoints.Checked = False
        tsbRectangle.Checked = False
        tsbCircle.Checked = True
        mShapeStyle = ShapeStyles.Circle
        bSettingShapeSize = True
        mCurrRec = Rectangle.Empty
        mSetRec = Rectangle.Empty
    End Sub

    ''' <summary>
    ''' Builds a new bitmap on every call and draws onto it in this order: the mapped areas of the
    ''' items in curAR with their labels, then the unbound areas, then the rectangle or circle being
    ''' sized, and last the current mapped area, which ends up on top. The result goes to pbMain,
    ''' and the previous image is disposed.
    ''' </summary>
    Private Sub DrawPlatMap()
        Dim oGraph As Graphics

        Dim bIsClickedEdit As Boolean

        ' The previous image is kept so it can be disposed after pbMain has been switched to the
        ' new one.
        Dim oOldImage As Image = mPlatImage
        Dim oUnitBrush As New SolidBrush(UnitColor)
        Dim oCommonAreaBrush As New SolidBrush(CommonAreaColor)
        Dim oUnboundBrush As New SolidBrush(UnboundColor)
        Dim oMapBrush As New SolidBrush(Color.FromArgb(100, 255, 255, 0))
        Dim oCurrentBrush As New SolidBrush(Color.FromArgb(50, 255, 255, 0))
        Dim oMapPen As New Pen(Color.Blue, 2)
        Dim oCurrentPen As New Pen(Color.DarkRed, 2)

        Dim oHitThing As Object = Nothing
        ' The focused item's own shape is skipped in the item loop below while no mapping is in
        ' progress, so it is not painted in the normal item colours.
        If gvMain.FocusedRowHandle >= 0 Then oHitThing = gvMain.GetRow(gvMain.FocusedRowHandle)

        ' With the image shown, the base image is cloned so that drawing never marks mBaseImage
        ' itself. If cloning or FromImage throws, the group's plat image is reloaded and copied
        ' instead.
        If bShowImage And mBaseImage IsNot Nothing Then
            Try
                mPlatImage = DirectCast(mBaseImage.Clone, Bitmap)
                oGraph = Graphics.FromImage(mPlatImage)
            Catch ex As Exception
                gCore.CurrentGroup.LoadPlatImage(False)
                mBaseImage = gCore.CurrentGroup.PlatImage
                mPlatImage = New Bitmap(mBaseImage)
                oGraph = Graphics.FromImage(mPlatImage)
            End Try
        Else
            ' With no image shown, a white canvas is used, sized like the last plat image or,
            ' failing that, the panel. The panel size is clamped to at least 1x1 because Bitmap
            ' rejects a zero width or height.
            Dim oBitMap As Bitmap
            If mPlatImage IsNot Nothing Then
                oBitMap = New Bitmap(mPlatImage.Width, mPlatImage.Height)
            Else
                oBitMap = New Bitmap(Math.Max(1, pnlMain.Width), Math.Max(1, pnlMain.Height))
            End If
            oGraph = Graphics.FromImage(oBitMap)
            oGraph.FillRectangle(Brushes.White, 0, 0, oBitMap.Width, oBitMap.Height)
            mPlatImage = oBitMap
        End If

        ' These hold one item's label bounding box. They are reset at the first point of each
        ' polygon, so earlier items do not leak into it.
        Dim lMinX As Integer, lMinY As Integer, lMaxX As Integer, lMaxy As Integer

        ' Each entry in curAR must be of the type named by mMappingType, since DirectCast throws
        ' on a mismatch. The Assets type has no case here, so it draws no item shapes or labels.
        For iIndex As Integer = 0 To curAR.Count - 1
            Dim sText As String = ""
            Dim pPoly As Point() = Nothing

            Select Case mMappingType
                Case MappingTypes.Units
                    Dim oThisUnit As Unit = DirectCast(curAR(iIndex), Unit)

                    bIsClickedEdit = False
                    If oHitThing IsNot Nothing Then
                        If oThisUnit Is oHitThing Then bIsClickedEdit = True
                    End If

                    ' A shape is drawn only when it has a polygon, is not Deleted, is not the
                    ' focused item (unless mapping is in progress), and either polys or outlines
                    ' are switched on. The fill needs bShowPolys, and the black outline is drawn
                    ' in either mode.
                    If oThisUnit.MappedArea IsNot Nothing AndAlso (oThisUnit.MappedArea.Poly IsNot Nothing And (Not bIsClickedEdit Or bIsMapping) _
                            And (oThisUnit.MappedArea.State <> ObjectStates.Deleted) And (bShowPolys Or bShowOutlines)) Then

                        If oThisUnit.MappedArea.ShapeType <> ShapeStyles.Circle Then
                            If bShowPolys Then oGraph.FillPolygon(oUnitBrush, oThisUnit.MappedArea.Poly)
                            oGraph.DrawPolygon(Pens.Black, oThisUnit.MappedArea.Poly)
                        Else
                            ' A circle is stored as a polygon whose points 0 and 2 are opposite
                            ' corners of its bounding box, so at least three points are needed.
                            ' Poly(0)=(10,20) and Poly(2)=(50,80) give Rectangle(10,20,40,60), and
                            ' the ellipse is drawn inside it.
                            Dim oRect As New Rectangle(oThisUnit.MappedArea.Poly(0).X, oThisUnit.MappedArea.Poly(0).Y, oThisUnit.MappedArea.Poly(2).X - oThisUnit.MappedArea.Poly(0).X, oThisUnit.MappedArea.Poly(2).Y - oThisUnit.MappedArea.Poly(0).Y)
                            If bShowPolys Then oGraph.FillEllipse(oUnitBrush, oRect)
                            oGraph.DrawEllipse(Pens.Black, oRect)
                        End If
                    End If

                    sText = oThisUnit.LotNumber
                    ' pPoly is set even when the shape was skipped above, so a Deleted or focused
                    ' item still gets its label.
                    If oThisUnit.MappedArea IsNot Nothing Then pPoly = oThisUnit.MappedArea.Poly
                Case MappingTypes.CommonAreas
                    Dim oThisCA As CommonArea = DirectCast(curAR(iIndex), CommonArea)

                    bIsClickedEdit = False
                    If oHitThing IsNot Nothing Then
                        If oThisCA Is oHitThing Then bIsClickedEdit = True
                    End If

                    If oThisCA.MappedArea IsNot Nothing Then

                        If oThisCA.MappedArea.Poly IsNot Nothing And (Not bIsClickedEdit Or bIsMapping) _
                                And (oThisCA.MappedArea.State <> ObjectStates.Deleted) And (bShowPolys Or bShowOutlines) Then
                            If oThisCA.MappedArea.ShapeType <> ShapeStyles.Circle Then
                                If bShowPolys Then oGraph.FillPolygon(oCommonAreaBrush, oThisCA.MappedArea.Poly)
                                oGraph.DrawPolygon(Pens.Black, oThisCA.MappedArea.Poly)
                            Else
                                Dim oRect As New Rectangle(oThisCA.MappedArea.Poly(0).X, oThisCA.MappedArea.Poly(0).Y, oThisCA.MappedArea.Poly(2).X - oThisCA.MappedArea.Poly(0).X, oThisCA.MappedArea.Poly(2).Y - oThisCA.MappedArea.Poly(0).Y)
                                If bShowPolys Then oGraph.FillEllipse(oCommonAreaBrush, oRect)
                                oGraph.DrawEllipse(Pens.Black, oRect)
                            End If
                        End If
                    Else
                        ' A common area without a MappedArea is given an empty one during drawing.
                        ' This lets the line below read Poly without a null check.
                        oThisCA.MappedArea = New MappedArea
                    End If

                    sText = oThisCA.Name
                    pPoly = oThisCA.MappedArea.Poly
                Case MappingTypes.SubGroups
                    ' Sub-groups are filled with the unit colour. Null entries are skipped
                    ' entirely.
                    Dim oThisGroup As Common_Objects.Group = DirectCast(curAR(iIndex), Common_Objects.Group)

                    bIsClickedEdit = False
                    If oThisGroup IsNot Nothing Then
                        If oHitThing IsNot Nothing Then
                            If oThisGroup Is oHitThing Then
                                bIsClickedEdit = True
                            End If
                        End If
                        If oThisGroup.MappedArea Is Nothing Then
                            oThisGroup.MappedArea = New MappedArea
                        End If
                        ' Every draw creates a missing MappedArea and stamps it as a sub-group
                        ' mapping, so that value is reapplied on each redraw.
                        oThisGroup.MappedArea.MappingType = MappingTypes.SubGroups

                        If oThisGroup.MappedArea.Poly IsNot Nothing And (Not bIsClickedEdit Or bIsMapping) _
                                And (oThisGroup.MappedArea.State <> ObjectStates.Deleted) And (bShowPolys Or bShowOutlines) Then
                            If oThisGroup.MappedArea.ShapeType <> ShapeStyles.Circle Then
                                If bShowPolys Then oGraph.FillPolygon(oUnitBrush, oThisGroup.MappedArea.Poly)
                                oGraph.DrawPolygon(Pens.Black, oThisGroup.MappedArea.Poly)
                            Else
                                Dim oRect As New Rectangle(oThisGroup.MappedArea.Poly(0).X, oThisGroup.MappedArea.Poly(0).Y, oThisGroup.MappedArea.Poly(2).X - oThisGroup.MappedArea.Poly(0).X, oThisGroup.MappedArea.Poly(2).Y - oThisGroup.MappedArea.Poly(0).Y)
                                If bShowPolys Then oGraph.FillEllipse(oUnitBrush, oRect)
                                oGraph.DrawEllipse(Pens.Black, oRect)
                            End If
                        End If

                        sText = oThisGroup.Name
                        pPoly = oThisGroup.MappedArea.Poly
                    End If

            End Select


            ' Centres the label on the polygon's bounding box. Points spanning X 100..200 and Y
            ' 50..90, with text measuring 40 by 14, give lX = (100+200-40)/2 = 130 and lY =
            ' (50+90-14)/2 = 63. The font is created and disposed for each label.
            If bShowText AndAlso sText <> "" And pPoly IsNot Nothing Then
                Dim fText As New Font("Arial", 9, FontStyle.Bold)

                For iIndex2 As Integer = 0 To pPoly.Length - 1
                    If iIndex2 = 0 Then
                        lMinX = pPoly(iIndex2).X
                        lMinY = pPoly(iIndex2).Y
                        lMaxX = pPoly(iIndex2).X
                        lMaxy = pPoly(iIndex2).Y
                    Else
                        lMinX = Math.Min(lMinX, pPoly(iIndex2).X)
                        lMinY = Math.Min(lMinY, pPoly(iIndex2).Y)
                        lMaxX = Math.Max(lMaxX, pPoly(iIndex2).X)
                        lMaxy = Math.Max(lMaxy, pPoly(iIndex2).Y)
                    End If
                Next

                Dim lX As Integer = CInt((lMinX + lMaxX - oGraph.MeasureString(sText, fText).Width) / 2)
                Dim lY As Integer = CInt((lMinY + lMaxy - oGraph.MeasureString(sText, fText).Height) / 2)
                oGraph.DrawString(sText, fText, Brushes.Black, lX, lY)
                fText.Dispose()
            End If
        Next
        ' Picks the unbound list for the current mapping type. Every entry is cast to MappedArea
        ' and drawn in the unbound colour, using the same visibility and circle rules as the
        ' items.
        Dim arSet As ArrayList = Nothing
        Select Case mMappingType
            Case MappingTypes.Units
                arSet = arUnboundUnits
            Case MappingTypes.CommonAreas
                arSet = arUnboundCommonAreas
            Case MappingTypes.Assets
                arSet = arUnboundAssets
            Case MappingTypes.SubGroups
                arSet = arUnboundSubGroups
        End Select
        For iIndex As Integer = 0 To arSet.Count - 1  'ArrayList of Regions
            Dim oThisMA As MappedArea = DirectCast(arSet(iIndex), MappedArea)
            If oThisMA.Poly IsNot Nothing And oThisMA.State <> ObjectStates.Deleted And (bShowPolys Or bShowOutlines) Then
                If oThisMA.ShapeType <> ShapeStyles.Circle Then
                    If bShowPolys Then oGraph.FillPolygon(oUnboundBrush, oThisMA.Poly)
                    oGraph.DrawPolygon(Pens.Black, oThisMA.Poly)
                Else
                    Dim oRect As New Rectangle(oThisMA.Poly(0).X, oThisMA.Poly(0).Y, oThisMA.Poly(2).X - oThisMA.Poly(0).X, oThisMA.Poly(2).Y - oThisMA.Poly(0).Y)
                    If bShowPolys Then oGraph.FillEllipse(oUnboundBrush, oRect)
                    oGraph.DrawEllipse(Pens.Black, oRect)
                End If
            End If
        Next

        ' The sized rectangle or circle is drawn while it is being dragged (sizing on, mouse down)
        ' and also when both flags are off. The points tools set both flags off but empty
        ' mCurrRec, so in that mode nothing is drawn. Mixed flag states draw no preview.
        If bSettingShapeSize And bMouseIsDown Then
            If mShapeStyle = ShapeStyles.Rectangle Then
                If mCurrRec <> Rectangle.Empty Then
                    oGraph.FillRectangle(mQuickBoxBrush, mCurrRec)
                    oGraph.DrawRectangle(mQuickBoxPen, mCurrRec)
                End If
            ElseIf mShapeStyle = ShapeStyles.Circle Then
                If mCurrRec <> Rectangle.Empty Then
                    oGraph.FillEllipse(mQuickBoxBrush, mCurrRec)
                    oGraph.DrawEllipse(mQuickBoxPen, mCurrRec)
                End If
            End If

        ElseIf Not bSettingShapeSize And Not bMouseIsDown Then
            If mShapeStyle = ShapeStyles.Rectangle Then
                If mCurrRec <> Rectangle.Empty Then
                    oGraph.FillRectangle(mQuickBoxBrush, mCurrRec)
                    oGraph.DrawRectangle(mQuickBoxPen, mCurrRec)
                End If
            ElseIf mShapeStyle = ShapeStyles.Circle Then
                If mCurrRec <> Rectangle.Empty Then
                    oGraph.FillEllipse(mQuickBoxBrush, mCurrRec)
                    oGraph.DrawEllipse(mQuickBoxPen, mCurrRec)
                End If
            End If
        End If

        'draw current
        If curMappedArea IsNot Nothing Then
            ' While mapping, three or more points draw a blue outline with a translucent yellow
            ' fill over it. Two points draw a line, and one point draws a 3x3 red dot. Outside
            ' mapping, a non-deleted current area is drawn in dark red with a lighter fill.
            If curMappedArea.Poly IsNot Nothing Then
                If bIsMapping Then
                    If curMappedArea.Poly.Count > 2 Then
                        'Draw polygon
                        If curMappedArea.ShapeType <> ShapeStyles.Circle Then
                            oGraph.DrawPolygon(oMapPen, curMappedArea.Poly)
                            oGraph.FillPolygon(oMapBrush, curMappedArea.Poly)
                        Else
                            Dim oRect As New Rectangle(curMappedArea.Poly(0).X, curMappedArea.Poly(0).Y, curMappedArea.Poly(2).X - curMappedArea.Poly(0).X, curMappedArea.Poly(2).Y - curMappedArea.Poly(0).Y)
                            oGraph.FillEllipse(oMapBrush, oRect)
                            oGraph.DrawEllipse(oMapPen, oRect)
                        End If
                    ElseIf curMappedArea.Poly.Count > 1 Then
                        oGraph.DrawLine(oMapPen, curMappedArea.Poly(0), curMappedArea.Poly(1))
                    ElseIf curMappedArea.Poly.Count = 1 Then
                        oGraph.FillEllipse(Brushes.Red, curMappedArea.Poly(0).X, curMappedArea.Poly(0).Y, 3, 3)
                    End If
                Else
                    If curMappedArea.State <> ObjectStates.Deleted Then
                        If curMappedArea.ShapeType <> ShapeStyles.Circle Then
                            oGraph.FillPolygon(oCurrentBrush, curMappedArea.Poly)
                            oGraph.DrawPolygon(oCurrentPen, curMappedArea.Poly)
                        Else
                            Dim oRect As New Rectangle(curMappedArea.Poly(0).X, curMappedArea.Poly(0).Y, curMappedArea.Poly(2).X - curMappedArea.Poly(0).X, curMappedArea.Poly(2).Y - curMappedArea.Poly(0).Y)
                            oGraph.FillEllipse(oCurrentBrush, oRect)
                            oGraph.DrawEllipse(oCurrentPen, oRect)
                        End If
                    End If
                End If
            End If
        End If

        ' The new image is assigned before the old one is disposed. The old image is released only
        ' if it is neither the new image nor mBaseImage, which later draws still clone.
        pbMain.Image = Me.mPlatImage
        oGraph.Dispose()
        oUnitBrush.Dispose()
        oCommonAreaBrush.Dispose()
        oUnboundBrush.Dispose()
        oMapBrush.Dispose()
        oCurrentBrush.Dispose()
        oMapPen.Dispose()
        oCurrentPen.Dispose()
        If oOldImage IsNot Nothing AndAlso oOldImage IsNot mPlatImage AndAlso oOldImage IsNot mBaseImage Then oOldImage.Dispose()
    End Sub

    ''' <summary>
    ''' Returns to point mode exactly as the points button does, and also updates the Edit menu
    ''' checks to match.
    ''' </summary>
    Private Sub tsbPointer_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPointer.ItemClick
        bMouseIsDown = False
        bIsMapping = False
        tsbPointer.Enabled = False
        tsbStart.Enabled = True
        tsbPoints.Checked = True
        tsbRectangle.Checked = False
        tsbCircle.Checked = False
        mnuEditPoints.Checked = True
        mnuEditRectangle.Checked = False
        mnuEditCircle.Checked = False
        mShapeStyle = ShapeStyles.Poly
        bSettingShapeSize = False   'we don't want to set the size of a poly, it's determined by the
        mCurrRec = Rectangle.Empty  'number of points, so clear out the rectangle
        mSetRec = Rectangle.Empty
        DrawPlatMap()
    End Sub

    ''' <summary>
    ''' Turning linked mode off clears the grid selection and disables the grid. The menu check
    ''' follows the button, and the link-unbound button is available only in linked mode.
    ''' </summary>
    Private Sub tsbLinkedMode_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbLinkedMode.CheckedChanged
        If tsbLinkedMode.Checked = False Then gvMain.ClearSelection()
        gcMain.Enabled = tsbLinkedMode.Checked
        mnuEditLinkedMode.Checked = tsbLinkedMode.Checked
        tsbLinkUnbound.Enabled = tsbLinkedMode.Checked
    End Sub

    ''' <summary>
    ''' Keeps both menu items' checks in step with the toolbar button.
    ''' </summary>
    Private Sub tsbDoubleClickMode_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDoubleClickMode.CheckedChanged
        mnuEditDoubleClickMode.Checked = tsbDoubleClickMode.Checked
        DoubleclickModeToolStripMenuItem.Checked = tsbDoubleClickMode.Checked
    End Sub


    Private Sub tsbLinkUnbound_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbLinkUnbound.CheckedChanged
    End Sub

    ''' <summary>
    ''' The Boolean result of StartMapping is not used here.
    ''' </summary>
    Private Sub tsbPlay_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbStart.ItemClick
        StartMapping()
    End Sub

    Private Sub tsbStop_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEnd.ItemClick
        EndMapping()
    End Sub

    ''' <summary>
    ''' Returns False and shows a message when linked mode is on and no row is focused, or when the
    ''' focused unit or sub-group already has a polygon. Common areas have no such check. On success
    ''' it enables the end, undo, delete, save and cancel commands and returns True.
    ''' </summary>
    Private Function StartMapping() As Boolean
        If tsbLinkedMode.Checked = True And gvMain.FocusedRowHandle < 0 Then
            MsgBox("You cannot enter an unlinked mapping.  You must first either selected an item from the list or uncheck the 'Linked Mode' toolbar button, and then try again.", MsgBoxStyle.Exclamation, "Mapping Error")
            Return False
        End If
        If tsbLinkedMode.Checked = True And gvMain.FocusedRowHandle >= 0 Then
            Select Case mMappingType
                Case MappingTypes.Units
                    ' In linked mode the focused grid row must match the mapping type, because
                    ' DirectCast throws otherwise.
                    Dim ou As Unit = DirectCast(gvMain.GetRow(gvMain.FocusedRowHandle), Unit)
                    If ou.MappedArea IsNot Nothing Then
                        If ou.MappedArea.Poly IsNot Nothing Then
                            MsgBox("This unit is already mapped.  If you wish to remap this unit, you must first delete the previous mapping, and then try again.", MsgBoxStyle.Exclamation, "Mapping Error")
                            Return False
                        End If
                    End If
                Case MappingTypes.SubGroups
                    Dim oSG As Common_Objects.Group = DirectCast(gvMain.GetRow(gvMain.FocusedRowHandle), Common_Objects.Group)
                    If oSG.MappedArea IsNot Nothing Then
                        If oSG.MappedArea.Poly IsNot Nothing Then
                            MsgBox("This sub-group is already mapped.  If you wish to remap this sub-group, you must first delete the previous mapping, and then try again.", MsgBoxStyle.Exclamation, "Mapping Error")
                            Return False
                        End If
                    End If
            End Select
        End If

        ' The old current area is dropped before the picture box repaints.
        curMappedArea = Nothing

        pbMain.Refresh()
        tsbStart.Enabled = False
        mnuEditStartMapping.Enabled = False
        cmnuStartMapping.Enabled = False
        tsbEnd.Enabled = True
        mnuEditEndMapping.Enabled = True
        cmnuEndMapping.Enabled = True
        tsbUndo.Enabled = True
        mnuEditUndoLastPoint.Enabled = True
        UndoLastPointToolStripMenuItem1.Enabled = True
        tsbDelete.Enabled = True
        mnuEditDeleteSelectedMapping.Enabled = True
        cmnuDelete.Enabled = True
        tsbSave.Enabled = True
        mnuFileSave.Enabled = True
        tsbCancel.Enabled = True
        mnuEditCancelEdits.Enabled = True

        ' The new area takes the current mapping type. Setting bIsMapping makes DrawPlatMap draw
        ' it in the in-progress style and stop hiding the focused item's shape.
        curMappedArea = New MappedArea
        bIsMapping = True
        curMappedArea.MappingType = mMappingType
        Return True

    End Function

End Class
