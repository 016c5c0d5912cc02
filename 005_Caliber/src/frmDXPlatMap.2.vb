' Sizes the plat picture box to the current group's plat image and turns clicks on it into a
' selection of a unit, common area or sub-group. pbPlat_MouseDown either hit-tests the click or
' reuses the hover fields, then updates gCore and mSelectedSubGroup and raises the selection
' events. It calls DrawRegion for a fresh annotated copy of the plat image and hands it to
' ShowPlatBMP, which swaps it into pbPlat and disposes the previous bitmap. Every method except
' ShowPlatBMP is wrapped in MethodTimeLogger enter and timing calls, and any exception is logged
' and rethrown.
Imports AlmeVo.Enums
Imports Common_Objects
Imports System.Reflection
Partial Public Class frmDXPlatMap
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Fit-to-screen makes the box as large as pnlBack allows while keeping the image's aspect
    ''' ratio. Any other zoom state scales the image's own width by the zoom factor and derives the
    ''' height from that ratio.
    ''' </summary>
    Private Sub SizePlatImage()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", False)
        Dim ratio As Decimal
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Without a plat image there is nothing to size, and the box keeps its current size.
            If gCore.CurrentGroup Is Nothing OrElse gCore.CurrentGroup.PlatImage Is Nothing Then
                Return
            End If

            ' Width and Height are integers, but VB's "/" gives a Double, so the ratio keeps its
            ' fraction. For example, 800x600 gives 1.333.
            ratio = CDec(gCore.CurrentGroup.PlatImage.Width / gCore.CurrentGroup.PlatImage.Height)
            If Me.zs = ZoomStates.FitToScreen Then
                ' If the full panel width would need more height than the panel has, height is the
                ' limit. For example, a 1000x500 panel with ratio 1.333 needs 750 > 500, so the
                ' box becomes 500 high and 666 wide.
                If (CDec(Me.pnlBack.Width) / ratio > CDec(Me.pnlBack.Height)) Then
                    Me.pbPlat.Height = Me.pnlBack.Height
                    Me.pbPlat.Width = CInt(Me.pbPlat.Height * ratio)
                Else
                    Me.pbPlat.Width = Me.pnlBack.Width
                    Me.pbPlat.Height = CInt(Me.pbPlat.Width / ratio)
                End If
            Else
                Me.pbPlat.Width = CInt(CDec(gCore.CurrentGroup.PlatImage.Width) * GetFactorFromZoomSetting())
                Me.pbPlat.Height = CInt(CDec(Me.pbPlat.Width) / ratio)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

    ''' <summary>
    ''' FitToScreen, ActualSize, pct100 and any state not listed all give 1. SizePlatImage only
    ''' calls this outside fit-to-screen, so there ActualSize and pct100 both show the image at its
    ''' native size.
    ''' </summary>
    Private Function GetFactorFromZoomSetting() As Decimal
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", False)
        Dim factor As Decimal
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Select Case zs
                Case ZoomStates.FitToScreen
                    factor = 1
                Case ZoomStates.ActualSize
                    factor = 1
                Case ZoomStates.pct25
                    factor = 0.25D
                Case ZoomStates.pct50
                    factor = 0.5D
                Case ZoomStates.pct75
                    factor = 0.75D
                Case ZoomStates.pct100
                    factor = 1
                Case ZoomStates.pct800
                    factor = 8
                Case ZoomStates.pct400
                    factor = 4
                Case ZoomStates.pct200
                    factor = 2
                Case Else
                    factor = 1
            End Select
            Return factor
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Function

    ''' <summary>
    ''' The box is pointed at the new bitmap before the old one is disposed, so it never displays a
    ''' disposed image. Disposal is skipped when the same bitmap is passed again. A Nothing bmp,
    ''' which DrawRegion can return, clears the box and still disposes the old bitmap.
    ''' </summary>
    Private Sub ShowPlatBMP(bmp As Bitmap)
        Dim oldBMP As Image = Me.platBMP
        Me.platBMP = bmp
        Me.pbPlat.Image = Me.platBMP
        If oldBMP IsNot Nothing AndAlso oldBMP IsNot bmp Then oldBMP.Dispose()
    End Sub

    ''' <summary>
    ''' Selection works in two ways. When no hover item is recorded, the click point is hit-tested
    ''' against units, then common areas, then sub-groups. When a hover item is recorded, that item
    ''' is selected directly, depending on the mode.
    ''' </summary>
    Private Sub pbPlat_MouseDown(sender As Object, e As MouseEventArgs) Handles pbPlat.MouseDown
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' A second press while bMouseIsDown is set, or the second click of a double-click, is
            ' ignored. The flag is set here and is not cleared in this method.
            If Me.bMouseIsDown Or e.Clicks > 1 Then
                Return
            End If
            Me.bMouseIsDown = True
            Me.tmp += 1
            If gCore.CurrentGroup Is Nothing OrElse gCore.CurrentGroup.PlatImage Is Nothing Then
                Return
            End If
            ' The hover fields are copied before anything below can change them. PrevIndex is the
            ' position of the hovered item in whichever of the three collections it belongs to.
            Dim PrevMOU As Unit = Me.MouseOverUnit
            Dim PrevMOCA As CommonArea = Me.MouseOverCommonArea
            Dim PrevMOSG As Group = Me.MouseOverSubGroup
            Dim PrevIndex As Integer = Me.MouseOverIndex

            ToolTip1.SetToolTip(Me.pbPlat, "")
            ' This converts control coordinates to image coordinates. For example, x=200 in a
            ' 400-wide box over an 800-wide image gives 400. The point survives only when the
            ' click hits nothing; every hit clears it.
            Me.AdhocPoint = New Point(CInt(e.X * gCore.CurrentGroup.PlatImage.Width / pbPlat.Width), CInt(e.Y * gCore.CurrentGroup.PlatImage.Height / pbPlat.Height))

            If PrevMOU Is Nothing And PrevMOCA Is Nothing And PrevMOSG Is Nothing Then
                'Always check unit First, it's little the smallest
                Dim ClickX As Integer
                Dim ClickY As Integer
                Dim bFound As Boolean

                ClickX = CInt(e.X * gCore.CurrentGroup.PlatImage.Width / pbPlat.Width)
                ClickY = CInt(e.Y * gCore.CurrentGroup.PlatImage.Height / pbPlat.Height)
                bFound = False

                ' Units are checked first and the first region containing the point wins. Entries
                ' that are not Unit are skipped.
                For i As Integer = 0 To gCore.CurrentGroup.Units.Count - 1
                    If TypeOf gCore.CurrentGroup.Units(i) Is Unit Then
                        Dim CheckUnit As Unit = DirectCast(gCore.CurrentGroup.Units(i), Unit)
                        If Not CheckUnit.MappedArea Is Nothing AndAlso Not CheckUnit.MappedArea.Region Is Nothing Then
                            If CheckUnit.MappedArea.Region.IsVisible(ClickX, ClickY) Then
                                ' DrawRegion runs before gCore.CurrentUnit is reassigned, so while
                                ' drawing it still sees the previous selection.
                                ShowPlatBMP(DrawRegion(CheckUnit.MappedArea))
                                gCore.CurrentUnit = CType(gCore.CurrentGroup.Units(i), Unit)
                                gCore.CurrentCommonArea = Nothing
                                ' Clearing the common area is announced before the new unit, so
                                ' listeners end with the unit as the last event.
                                RaiseEvent CommonAreaSelected(Nothing)
                                Me.mSelectedSubGroup = Nothing
                                Me.curMappingType = MappingTypes.Unit
                                RaiseEvent UnitSelected(gCore.CurrentUnit)
                                bFound = True

                                Me.AdhocPoint = Nothing
                                Exit For
                            End If
                        End If
                    End If
                Next
                If bFound = False Then
                    ' Common areas are tried only when no unit region contains the point.
                    For i As Integer = 0 To gCore.CurrentGroup.CommonAreas.Count - 1
                        Dim CheckCA As CommonArea = DirectCast(gCore.CurrentGroup.CommonAreas(i), CommonArea)
                        If Not CheckCA.MappedArea Is Nothing AndAlso Not CheckCA.MappedArea.Region Is Nothing Then
                            If CheckCA.MappedArea.Region.IsVisible(ClickX, ClickY) Then
                                ShowPlatBMP(DrawRegion(CheckCA.MappedArea))
                                gCore.CurrentUnit = Nothing
                                RaiseEvent UnitSelected(Nothing)
                                gCore.CurrentCommonArea = DirectCast(gCore.CurrentGroup.CommonAreas(i), CommonArea)
                                Me.mSelectedSubGroup = Nothing
                                RaiseEvent SubGroupSelected(Nothing)
                                Me.curMappingType = MappingTypes.CommonArea
                                RaiseEvent CommonAreaSelected(gCore.CurrentCommonArea)
                                bFound = True

                                Me.AdhocPoint = Nothing
                                Exit For
                            End If
                        End If
                    Next
                End If
                If bFound = False Then
                    ' Sub-groups come last, so a point inside both a unit and its sub-group
                    ' selects the unit.
                    For i As Integer = 0 To gCore.CurrentGroup.Groups.Count - 1
                        Dim CheckSG As Group = DirectCast(gCore.CurrentGroup.Groups(i), Group)
                        If Not CheckSG.MappedArea Is Nothing AndAlso Not CheckSG.MappedArea.Region Is Nothing Then
                            If CheckSG.MappedArea.Region.IsVisible(ClickX, ClickY) Then
                                ShowPlatBMP(DrawRegion(CheckSG.MappedArea))
                                gCore.CurrentUnit = Nothing
                                RaiseEvent UnitSelected(Nothing)
                                gCore.CurrentCommonArea = Nothing
                                RaiseEvent CommonAreaSelected(Nothing)
                                Me.mSelectedSubGroup = DirectCast(gCore.CurrentGroup.Groups(i), Group)
                                Me.curMappingType = MappingTypes.SubGroup
                                RaiseEvent SubGroupSelected(Me.mSelectedSubGroup)
                                bFound = True

                                Me.AdhocPoint = Nothing
                                Exit For
                            End If
                        End If
                    Next
                End If
                If bFound = False Then
                    'User has clicked on empty space.  Clear the selection.
                    If TypeOf gCore.CurrentDashboard Is ucAcct Then Return
                    ' Drawing with no area gives a plain copy with indicators and no highlight.
                    ' The mapping type falls back to Unit, and only UnitSelected(Nothing) is
                    ' raised.
                    ShowPlatBMP(DrawRegion(Nothing))
                    gCore.CurrentCommonArea = Nothing
                    gCore.CurrentUnit = Nothing
                    Me.mSelectedSubGroup = Nothing
                    Me.curMappingType = MappingTypes.Unit
                    RaiseEvent UnitSelected(Nothing)
                End If
            Else
                Me.AdhocPoint = Nothing
                ' VB's And and Or evaluate both sides, and And binds tighter than Or. This reads
                ' as: a hovered unit AND (Compliance mode OR (Maintenance mode AND the client
                ' tracks unit maintenance)). gCore.CurrentClient is therefore read in every mode.
                If Not PrevMOU Is Nothing And (Me.mMode = PlatMapModes.Compliance Or Me.mMode = PlatMapModes.Maintenance And gCore.CurrentClient.TrackUnitMaintenance) Then
                    ' This identity check makes re-clicking the current unit redraw the highlight
                    ' without raising the selection events again.
                    Dim isTheCurrentUnit As Boolean = gCore.CurrentGroup.Units(PrevIndex) Is gCore.CurrentUnit
                    gCore.CurrentCommonArea = Nothing
                    Me.mSelectedSubGroup = Nothing
                    If Not isTheCurrentUnit Then
                        gCore.CurrentUnit = CType(gCore.CurrentGroup.Units(PrevIndex), Unit)
                    End If
                    ShowPlatBMP(DrawRegion(PrevMOU.MappedArea))
                    If Not isTheCurrentUnit Then
                        Try
                            If PrevIndex >= 0 Then
                                Me.curMappingType = MappingTypes.Unit
                                RaiseEvent CommonAreaSelected(Nothing)
                                RaiseEvent UnitSelected(gCore.CurrentUnit)
                            End If
                        Catch ex As Exception
                            'Can't catch exception in DX.
                        End Try
                    End If
                ElseIf Not PrevMOCA Is Nothing And Me.mMode = PlatMapModes.Maintenance And Not TypeOf gCore.CurrentDashboard Is ucAcct Then
                    ' Common areas are selectable from hover only in Maintenance mode and never on
                    ' the ucAcct dashboard.
                    Dim isTheCurrentCommonArea As Boolean = gCore.CurrentGroup.CommonAreas(PrevIndex) Is gCore.CurrentCommonArea
                    gCore.CurrentUnit = Nothing
                    Me.mSelectedSubGroup = Nothing
                    If Not isTheCurrentCommonArea Then
                        gCore.CurrentCommonArea = CType(gCore.CurrentGroup.CommonAreas(PrevIndex), CommonArea)
                    End If
                    ShowPlatBMP(DrawRegion(PrevMOCA.MappedArea))
                    If Not isTheCurrentCommonArea Then
                        Try
                            If PrevIndex >= 0 Then
                                Me.curMappingType = MappingTypes.CommonArea
                                RaiseEvent UnitSelected(Nothing)
                                RaiseEvent CommonAreaSelected(gCore.CurrentCommonArea)
                            End If
                        Catch ex As Exception
                            'Can't catch exception in DX.
                        End Try
                    End If
                ElseIf Not PrevMOSG Is Nothing Then
                    ShowPlatBMP(DrawRegion(PrevMOSG.MappedArea))
                    gCore.CurrentUnit = Nothing
                    gCore.CurrentCommonArea = Nothing
                    ' The event is raised only when the hovered sub-group differs from the one
                    ' already selected. The redraw and the clearing of unit and common area happen
                    ' either way.
                    If gCore.CurrentGroup.Groups(PrevIndex) IsNot Me.mSelectedSubGroup Then
                        Try
                            If PrevIndex >= 0 Then
                                Me.mSelectedSubGroup = CType(gCore.CurrentGroup.Groups(PrevIndex), Group)
                                Me.curMappingType = MappingTypes.SubGroup
                                RaiseEvent SubGroupSelected(Me.mSelectedSubGroup)
                            End If
                        Catch ex As Exception
                            'Can't catch exception in DX.
                        End Try
                    End If
                End If
            End If

            ' DoEvents processes queued window messages, so the new bitmap is painted before the
            ' handler returns.
            Application.DoEvents()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

    ''' <summary>
    ''' Returns a new bitmap that the caller owns, which is what ShowPlatBMP expects. It returns
    ''' Nothing when there is no group or plat image, or when copying the image or opening a
    ''' Graphics on it fails. ma is read but never reassigned.
    ''' </summary>
    Public Function DrawRegion(ByRef ma As MappedArea) As Bitmap
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {ma}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim RetVal As Bitmap
            If gCore.CurrentGroup Is Nothing Then Return Nothing
            If gCore.CurrentGroup.PlatImage Is Nothing Then Return Nothing
            Try
                ' The clone and the intermediate bitmap are both disposed by Using. Only RetVal,
                ' an independent copy at the plat image's size, leaves this block, so drawing on
                ' it never touches the group's PlatImage.
                Using srcImage As Image = DirectCast(gCore.CurrentGroup.PlatImage.Clone, Image)
                    Using midBMP As New Bitmap(srcImage, gCore.CurrentGroup.PlatImage.Size)
                        RetVal = New Bitmap(midBMP)
                    End Using
                End Using
            Catch ex As Exception
                Return Nothing
            End Try
            Dim g As Graphics
            Try
                g = Graphics.FromImage(RetVal)
            Catch ex As Exception
                Return Nothing
            End Try
            ' The Compliance view fills every unit listed in the current compliance filter and
            ' then highlights ma. If there is no filter, the plain copy is returned.
            If Me.mCurView = Views.Compliance Then
                If Not Me.mCurCF Is Nothing Then
                    ' Units for the filter are loaded once, on first use, with a wait cursor. The
                    ' DoEvents calls let the cursor change show.
                    If Me.mCurCF.UnitsLoaded = False Then
                        Cursor.Current = Cursors.WaitCursor
                        Application.DoEvents()
                        gCore.CurrentGroup.LoadCFUnits(Me.mCurCF, uDS)
                        Cursor.Current = Cursors.Default
                        Application.DoEvents()
                    End If
                    ' The alpha channel is replaced by TransVal and stored back on mCurCF, so the
                    ' filter keeps that transparency afterwards. For example, TransVal 128 gives a
                    ' half-transparent fill.
                    Me.mCurCF.DisplayColor = Color.FromArgb(Me.TransVal, Me.mCurCF.DisplayColor.R, Me.mCurCF.DisplayColor.G, Me.mCurCF.DisplayColor.B)
                    Using bsh As New SolidBrush(Me.mCurCF.DisplayColor), outlinePen As New Pen(Color.Black, 2)
                        For i As Integer = 0 To gCore.CurrentGroup.Units.Count - 1
                            If TypeOf gCore.CurrentGroup.Units(i) Is Unit Then
                                Dim CheckUnit As Unit
                                CheckUnit = DirectCast(gCore.CurrentGroup.Units(i), Unit)
                                ' Only units whose UnitID is in DisplayedUnitIDs and that have a
                                ' polygon get filled and outlined.
                                If Me.mCurCF.DisplayedUnitIDs.Contains(CheckUnit.UnitID) Then
                                    If CheckUnit.MappedArea IsNot Nothing AndAlso CheckUnit.MappedArea.Poly IsNot Nothing Then
                                        g.FillPolygon(bsh, CheckUnit.MappedArea.Poly)
                                        g.DrawPolygon(outlinePen, CheckUnit.MappedArea.Poly)
                                    End If
                                End If
                            End If
                        Next
                    End Using
                    ' Here the highlight does not depend on gCore's current selection; any area
                    ' with at least two points is drawn.
                    If ma IsNot Nothing AndAlso ma.Poly IsNot Nothing AndAlso ma.Poly.Length > 1 Then
                        If ma.ShapeType <> AlmeVo.Enums.ShapeStyles.Ellipse Then

                            Using selBrush As New SolidBrush(Color.FromArgb(50, 0, 0, 255)), selPen As New Pen(Color.Black, 4)
                                g.FillPolygon(selBrush, ma.Poly)
                                g.DrawPolygon(selPen, ma.Poly)
                            End Using
                        Else

                            ' An ellipse is stored as a polygon whose points 0 and 2 are opposite
                            ' corners of its bounding box. For example, (10,20) and (110,70) give
                            ' a 100x50 rectangle at (10,20).
                            Dim rectangl As New Rectangle(ma.Poly(0).X, ma.Poly(0).Y, ma.Poly(2).X - ma.Poly(0).X, ma.Poly(2).Y - ma.Poly(0).Y)
                            Using selBrush As New SolidBrush(Color.FromArgb(50, 0, 0, 255))
                                g.FillEllipse(selBrush, rectangl)
                            End Using
                            ' Pens.Black is a shared stock pen, so it is used without being
                            ' created or disposed.
                            g.DrawEllipse(Pens.Black, rectangl)
                        End If

                    End If


                End If
            Else
                ' Passing False stops DrawIndicators painting gCore's selection, so only ma is
                ' highlighted below.
                DrawIndicators(g, False)
                ' In this view ma is highlighted only if it is a unit while a unit is current, or
                ' a common area while one is current. Sub-group areas are never highlighted here.
                If Not ma Is Nothing AndAlso ((ma.MappingType = MappingTypes.Unit And Not gCore.CurrentUnit Is Nothing) Or (ma.MappingType = MappingTypes.CommonArea And Not gCore.CurrentCommonArea Is Nothing)) Then
                    PaintSelectedPoly(ma, g)
                End If
            End If
            g.Dispose()
            Return RetVal
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Function

    ''' <summary>
    ''' Draws the same translucent blue fill and black outline as the Compliance branch of
    ''' DrawRegion. Points 0 and 2 bound an ellipse, and areas with fewer than two points are
    ''' ignored.
    ''' </summary>
    Private Sub PaintSelectedPoly(ma As MappedArea, ByRef g As Graphics)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {ma, g}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If Not ma Is Nothing AndAlso ma.Poly IsNot Nothing AndAlso ma.Poly.Length > 1 Then
                If ma.ShapeType <> AlmeVo.Enums.ShapeStyles.Ellipse Then

                    Using selBrush As New SolidBrush(Color.FromArgb(50, 0, 0, 255)), selPen As New Pen(Color.Black, 4)
                        g.FillPolygon(selBrush, ma.Poly)
                        g.DrawPolygon(selPen, ma.Poly)
                    End Using
                Else

                    Dim re As New Rectangle(ma.Poly(0).X, ma.Poly(0).Y, ma.Poly(2).X - ma.Poly(0).X, ma.Poly(2).Y - ma.Poly(0).Y)
                    Using selBrush As New SolidBrush(Color.FromArgb(50, 0, 0, 255))
                        g.FillEllipse(selBrush, re)
                    End Using
                    g.DrawEllipse(Pens.Black, re)
                End If

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

    ''' <summary>
    ''' Indicators are drawn only when the toggle is not Off, and only for Compliance or Maintenance
    ''' mode; other modes draw none.
    ''' </summary>
    Private Sub DrawIndicators(ByRef g As Graphics, Optional bPaintSelected As Boolean = True)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {g, bPaintSelected}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If Me.mToggleState <> ToggleStates.Off Then
                If Me.mMode = PlatMapModes.Compliance Then
                    DrawComplianceIndicators(g)
                ElseIf Me.mMode = PlatMapModes.Maintenance Then
                    DrawMaintenanceIndicators(g)
                End If
            End If
            ' A current unit takes precedence over a current common area; only one highlight is
            ' painted.
            If bPaintSelected Then
                If Not gCore.CurrentUnit Is Nothing Then
                    PaintSelectedPoly(gCore.CurrentUnit.MappedArea, g)
                ElseIf Not gCore.CurrentCommonArea Is Nothing Then
                    PaintSelectedPoly(gCore.CurrentCommonArea.MappedArea, g)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

End Class
