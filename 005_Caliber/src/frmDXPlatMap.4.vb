' Draws and hit-tests the mapped areas of the current group on a plat image inside a DevExpress
' user control. DrawMappings paints translucent polygons for units, common areas or subgroups,
' depending on the map-type toolbar value. pbPlat_MouseMove turns the pointer position into
' plat-image pixels and hit-tests the regions of units first, then common areas, then subgroups.
' It keeps the match in the MouseOver fields and in the tooltip, and pbPlat_DoubleClick later
' reads that state to raise its events. SelectUnit and SelectCommonArea rebuild platBMP through
' DrawRegion after handing the old bitmap to KillBMP, while the resize and paint handlers keep the
' image and placeholder text in step with the control size.
Imports Assets.AssetFunctions
Imports Common_Objects
Imports Common_Objects.Common
Imports Common_Objects.CommonFunctions
Imports AlmeVo.DateFunctions
Imports AlmeVo.Enums
Imports DevExpress.Utils.Svg

Partial Public Class frmDXPlatMap
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Custom Events"

#End Region
    ''' <summary>
    ''' Paints one set of mapped polygons onto g, chosen by the text of the map-type toolbar item.
    ''' Units and subgroups are filled blue and common areas green, each at alpha 100 of 255 so the
    ''' plat stays visible beneath, and every shape gets a 2-pixel black outline.
    ''' </summary>
    Private Sub DrawMappings(ByRef g As Graphics)
        ' Each method follows the same pattern: Enter records the method and its arguments, Catch
        ' records the fault and rethrows so callers still see the exception, and Finally logs the
        ' elapsed milliseconds even when the body fails.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Plat Map", New Object() {g}, False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try

            ' The match is on exact strings, so an EditValue of Nothing or any unlisted text
            ' matches no case and nothing is drawn.
            Select Case tsbMapTypes.EditValue
                Case "Mapped Units"
                    For Each u As Common_Objects.Unit In gCore.CurrentGroup.Units
                        If u.MappedArea IsNot Nothing Then
                            If u.MappedArea.Poly IsNot Nothing Then
                                ' A new brush and pen are created for each polygon and released by
                                ' Using at the end of each pass.
                                Using br As New SolidBrush(Color.FromArgb(100, 0, 0, 255)), pn As New Pen(Color.Black, 2)
                                    ' The fill comes before the outline so the black border is
                                    ' drawn on top of the translucent interior.
                                    g.FillPolygon(br, u.MappedArea.Poly)
                                    g.DrawPolygon(pn, u.MappedArea.Poly)
                                End Using
                            End If
                        End If
                    Next

                Case "Mapped Common Areas"
                    For Each ca As Common_Objects.CommonArea In gCore.CurrentGroup.CommonAreas
                        If ca.MappedArea IsNot Nothing Then
                            If ca.MappedArea.Poly IsNot Nothing Then
                                Using br As New SolidBrush(Color.FromArgb(100, 0, 255, 0)), pn As New Pen(Color.Black, 2)
                                    g.FillPolygon(br, ca.MappedArea.Poly)
                                    g.DrawPolygon(pn, ca.MappedArea.Poly)
                                End Using
                            End If
                        End If
                    Next

                Case "Mapped Assets"

                Case "Mapped SubGroups"

                    ' Subgroups reuse the same blue fill as units, so the two are only told apart
                    ' by which map type is selected.
                    For Each sg As COMMON_OBJECTS.Group In gCore.CurrentGroup.Groups
                        If sg.MappedArea IsNot Nothing Then
                            If sg.MappedArea.Poly IsNot Nothing Then
                                Using br As New SolidBrush(Color.FromArgb(100, 0, 0, 255)), pn As New Pen(Color.Black, 2)
                                    g.FillPolygon(br, sg.MappedArea.Poly)
                                    g.DrawPolygon(pn, sg.MappedArea.Poly)
                                End Using
                            End If
                        End If
                    Next

            End Select

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

    ''' <summary>
    ''' Widens the bounding box held in the four ByRef values so it covers every point of ply. For
    ''' example, starting from all zeros with points (5,8) and (2,10): the first point sets lw=5,
    ''' hw=5, lh=8, hh=8, and the second gives lw=2, hw=5, lh=8, hh=10. An empty array leaves all
    ''' four values unchanged.
    ''' </summary>
    Private Sub GetMaxMinValues(ByRef lw As Integer, ByRef hw As Integer, ByRef lh As Integer, ByRef hh As Integer, ByVal ply As Point())
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Plat Map", New Object() {lw, hw, lh, hh, ply}, False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            For i As Integer = 0 To ply.Length - 1
                'get the low width
                If lw = 0 AndAlso hw = 0 AndAlso i = 0 Then
                    lw = ply(i).X
                Else
                    lw = System.Math.Min(lw, ply(i).X)
                End If
                'get the high width
                hw = System.Math.Max(hw, ply(i).X)
                'get the low height
                If lh = 0 AndAlso hh = 0 AndAlso i = 0 Then
                    lh = ply(i).Y
                Else
                    lh = System.Math.Min(lh, ply(i).Y)
                End If
                'get the high height
                hh = System.Math.Max(hh, ply(i).Y)
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

    Private Sub pbPlat_DoubleClick(sender As Object, e As EventArgs) Handles pbPlat.DoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try

            ' The position is converted into this control's client coordinates, not pbPlat's, and
            ' only the subgroup event receives it.
            Dim mouseLocation = Me.PointToClient(MousePosition)
            ' Double-clicks are ignored unless the active dashboard is a ucGroup.
            If TypeOf gCore.CurrentDashboard Is ucGroup Then
                Select Case curMappingType
                    Case AlmeVo.Enums.MappingTypes.Unit_MappingType
                        ' The current unit is overwritten even when no unit is under the pointer,
                        ' which clears it, and the event is raised only when a unit was hit.
                        gCore.CurrentUnit = MouseOverUnit
                        If gCore.CurrentUnit IsNot Nothing Then
                            RaiseEvent UnitDoubleClicked()
                        End If
                    Case AlmeVo.Enums.MappingTypes.SubGroup_MappingType
                        ' The subgroup branch relies on mSelectedSubGroup rather than on the
                        ' MouseOverSubGroup found by the last mouse move.
                        If mSelectedSubGroup IsNot Nothing Then
                            RaiseEvent SubGroupDoubleClicked(mSelectedSubGroup, mouseLocation.X, mouseLocation.Y)
                        End If
                End Select
            End If


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

    Private Sub pbPlat_MouseMove(sender As Object, e As MouseEventArgs) Handles pbPlat.MouseMove
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Skips repeated events at the same point and all moves while the button is held, so
            ' hover state and the tooltip freeze during a drag.
            If curMousePoint.Equals(e.Location) Or bMouseIsDown Then Exit Sub
            curMousePoint = e.Location
            Dim tempImageWidth As Integer

            ' Reading the width acts as a probe. If it throws, the plat image is reloaded when a
            ' group exists, and if there is no group the check below exits.
            Try
                tempImageWidth = gCore.CurrentGroup.PlatImage.Width
            Catch ex As Exception
                If gCore.CurrentGroup IsNot Nothing Then gCore.CurrentGroup.LoadPlatImage(False)
            End Try
            If gCore.CurrentGroup Is Nothing OrElse
                    gCore.CurrentGroup.PlatImage Is Nothing _
                    Then Exit Sub

            ' Scales pbPlat pixels to plat-image pixels. With pbPlat 500 wide, the image 2000 wide
            ' and e.X = 100, x = 100 * 2000 / 500 = 400. The regions are tested in image
            ' coordinates, so this scaling must match how they were built.
            Dim x = CInt((e.X * gCore.CurrentGroup.PlatImage.Width) / pbPlat.Width)
            Dim y = CInt((e.Y * gCore.CurrentGroup.PlatImage.Height) / pbPlat.Height)
            Dim bAreaFound As Boolean = False
            ' Hover state is cleared before searching so a stale match never survives a move onto
            ' empty space.
            MouseOverUnit = Nothing
            MouseOverCommonArea = Nothing
            ' Units are checked before common areas and subgroups, so a point inside overlapping
            ' regions reports the unit, and within each list the first match wins.
            For i As Integer = 0 To gCore.CurrentGroup.Units.Count - 1
                If TypeOf gCore.CurrentGroup.Units.Item(i) Is Common_Objects.Unit Then
                    Dim tUnit As Common_Objects.Unit = CType(gCore.CurrentGroup.Units.Item(i), Common_Objects.Unit)
                    If tUnit.MappedArea IsNot Nothing AndAlso
                            tUnit.MappedArea.Region IsNot Nothing AndAlso
                            tUnit.MappedArea.Region.IsVisible(x, y) _
                            Then

                        ' The tooltip joins the available parts, each on its own line, skipping
                        ' empty ones: unit name and number, primary owner, then first address
                        ' line.
                        Dim s As String = ""
                        If tUnit.UnitNumber <> "" Then s &= gCore.CurrentGroup.UnitNameSingular & " " & tUnit.UnitNumber
                        If tUnit.CurrentPrimaryOwnerDisplayName <> "" Then _
                            s &= IIf(s <> "", ControlChars.CrLf, "") & tUnit.CurrentPrimaryOwnerDisplayName
                        If tUnit.Address1 <> "" Then _
                            s &= IIf(s <> "", ControlChars.CrLf, "") & tUnit.Address1
                        ToolTip1.SetToolTip(pbPlat, s)
                        MouseOverUnit = tUnit
                        MouseOverCommonArea = Nothing
                        MouseOverSubGroup = Nothing
                        ' MouseOverIndex is the position within whichever list matched, so it only
                        ' makes sense together with the MouseOver field that is set.
                        MouseOverIndex = i
                        bAreaFound = True
                        Exit For
                    End If
                End If
            Next i
            ' Common areas are searched only when no unit region contains the point.
            If Not bAreaFound Then
                'Find Common Areas
                For i As Integer = 0 To gCore.CurrentGroup.CommonAreas.Count - 1
                    'Find Common Area
                    If TypeOf gCore.CurrentGroup.CommonAreas.Item(i) Is CommonArea Then
                        Dim tCommonArea As CommonArea = CType(gCore.CurrentGroup.CommonAreas.Item(i), CommonArea)
                        If Not tCommonArea.MappedArea Is Nothing Then
                            If tCommonArea.MappedArea.Region IsNot Nothing AndAlso
                                    tCommonArea.MappedArea.Region.IsVisible(x, y) Then
                                ToolTip1.SetToolTip(pbPlat, tCommonArea.Name)
                                MouseOverUnit = Nothing
                                MouseOverSubGroup = Nothing
                                MouseOverCommonArea = tCommonArea
                                MouseOverIndex = i
                                bAreaFound = True
                                Exit For
                            End If
                        End If
                    End If
                Next i
            End If

            ' Subgroups come last and are searched only when neither a unit nor a common area
            ' matched.
            If Not bAreaFound Then
                'Find SubGroups
                For i As Integer = 0 To gCore.CurrentGroup.Groups.Count - 1
                    'Find SubGroup
                    If TypeOf gCore.CurrentGroup.Groups.Item(i) Is COMMON_OBJECTS.Group Then
                        Dim tGroup As COMMON_OBJECTS.Group = CType(gCore.CurrentGroup.Groups.Item(i), COMMON_OBJECTS.Group)
                        If tGroup.MappedArea IsNot Nothing AndAlso tGroup.MappedArea.Region IsNot Nothing AndAlso
                                tGroup.MappedArea.Region.IsVisible(x, y) Then
                            ToolTip1.SetToolTip(pbPlat, tGroup.Name)
                            MouseOverUnit = Nothing
                            MouseOverCommonArea = Nothing
                            MouseOverSubGroup = tGroup
                            MouseOverIndex = i
                            bAreaFound = True
                            Exit For
                        End If
                    End If
                Next i
            End If

            ' With no match, the tooltip is blanked and the index is set to -1, marking that
            ' nothing is under the pointer.
            If Not bAreaFound Then
                ToolTip1.SetToolTip(pbPlat, "")
                MouseOverUnit = Nothing
                MouseOverCommonArea = Nothing
                MouseOverSubGroup = Nothing
                MouseOverIndex = -1
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

    ''' <summary>
    ''' Detaches the save handlers from the factory's events. Without this, those events would keep
    ''' referencing this disposed control and still call OnViolationSaved and OnMaintenanceSaved on
    ''' it.
    ''' </summary>
    Private Sub frmPlatMap_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            RemoveHandler EventFactory.Factory.ViolationSaved, AddressOf OnViolationSaved
            RemoveHandler EventFactory.Factory.MaintenanceSaved, AddressOf OnMaintenanceSaved

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

    Private Sub frmPlatMap_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' The toggle state's numeric value is used as an index into imgIndicators, so the
            ' image list order must follow the enum values.
            tsbIndicator.Glyph = imgIndicators.Images(CInt(mToggleState))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub


    Private Sub frmPlatMap_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' The plat image is resized to the control whenever the control's size changes.
            SizePlatImage()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

    ''' <summary>
    ''' Highlights the current unit in violation mapping, or in maintenance mapping when the client
    ''' tracks unit maintenance. Any other case rebuilds the bitmap from DrawRegion(Nothing).
    ''' </summary>
    Public Sub SelectUnit()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Plat Map", False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            If gCore.CurrentUnit IsNot Nothing And
                    (mMode = PlatMapModes.ViolationMapping Or
                    (mMode = PlatMapModes.MaintenanceMapping And gCore.CurrentClient.TrackUnitMaintenance)) Then
                ' Clearing the current common area and selected subgroup keeps only one kind of
                ' selection active.
                gCore.CurrentCommonArea = Nothing
                mSelectedSubGroup = Nothing
                ' The old bitmap is handed to KillBMP before platBMP is replaced and reassigned to
                ' pbPlat.
                KillBMP(platBMP)
                platBMP = DrawRegion(gCore.CurrentUnit.MappedArea)
                pbPlat.Image = platBMP
            Else
                KillBMP(platBMP)
                platBMP = DrawRegion(Nothing)
                pbPlat.Image = platBMP
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

    ''' <summary>
    ''' Acts only in maintenance mapping with a current common area. Otherwise the displayed bitmap
    ''' is left as it is, unlike SelectUnit, which always redraws.
    ''' </summary>
    Public Sub SelectCommonArea()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Plat Map", False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            If gCore.CurrentCommonArea IsNot Nothing And
                (mMode = PlatMapModes.MaintenanceMapping) Then
                ' Clearing the current unit and selected subgroup keeps the common area as the
                ' only selection.
                gCore.CurrentUnit = Nothing
                mSelectedSubGroup = Nothing
                KillBMP(platBMP)
                platBMP = DrawRegion(gCore.CurrentCommonArea.MappedArea)
                pbPlat.Image = platBMP
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub


#Region "Scroll Container"

    ''' <summary>
    ''' Draws placeholder text on the panel behind pbPlat, only while pbPlat is hidden and a group
    ''' is loaded.
    ''' </summary>
    Private Sub pnlPlat_Paint(sender As Object, e As PaintEventArgs) Handles pnlPlat.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim msg As String = ""
            If gCore IsNot Nothing AndAlso
                    gCore.CurrentGroup IsNot Nothing AndAlso
                    Not pbPlat.Visible Then
                Using fntMsg As New Font("Microsoft Sans Serif", 10, FontStyle.Bold), fntHint As New Font("Microsoft Sans Serif", 7, FontStyle.Regular)
                ' An existing plat image while pbPlat is still hidden is reported as loading. A
                ' missing image gets the "No Plat Image Loaded" message instead.
                If gCore.CurrentGroup.PlatImage IsNot Nothing Then
                    msg = "Loading Plat Image. Please wait..."
                    ' The text is centred horizontally from its measured width. On a 400-pixel
                    ' panel with a 200-pixel message, x = (400 - 200) / 2 = 100, and the top of
                    ' the text sits at half the panel height.
                    e.Graphics.DrawString(msg,
                                          fntMsg,
                                          Brushes.DarkBlue,
                                          (pnlPlat.Width - e.Graphics.MeasureString(
                                              msg, fntMsg).Width) / 2,
                                          pnlPlat.Height / 2)
                Else
                    msg = "No Plat Image Loaded"
                    e.Graphics.DrawString(msg,
                                          fntMsg,
                                          Brushes.DarkBlue,
                                          (pnlPlat.Width - e.Graphics.MeasureString(
                                              msg, fntMsg).Width) / 2,
                                          pnlPlat.Height / 2)

                    ' The hint about the Plat Mapper button appears only when that toolbar item is
                    ' always visible. It is drawn 20 pixels below the main message and shifted 6
                    ' pixels right of centre.
                    If tsbPlatMapper.Visibility = DevExpress.XtraBars.BarItemVisibility.Always Then
                        msg = "(click the Plat Mapper toolbar button to begin)"
                        e.Graphics.DrawString(msg,
                                          fntHint,
                                          Brushes.DarkBlue,
                                          (pnlPlat.Width - e.Graphics.MeasureString(
                                              msg, fntHint).Width) / 2 + 6,
                                          pnlPlat.Height / 2 + 20)

                    End If
                End If
                End Using
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

    Private Sub pnlPlat_Resize(sender As Object, e As EventArgs) Handles pnlPlat.Resize
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Forces an immediate repaint so the placeholder text is centred again for the new
            ' panel size.
            pnlPlat.Refresh()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

#End Region

End Class
