' Paints status overlays onto a plat map's Graphics surface for the current group's units, common
' areas and ad hoc maintenance problems. DrawComplianceIndicators fills each unit's mapped polygon
' with a translucent colour chosen from its ViolationBitmask and the selected toggle state.
' DrawMaintenanceIndicators does the same from MaintenanceBitmask, first for common areas and then
' for units, but only while mMode is Maintenance. It then marks ad hoc problems with blips drawn
' by PaintBlip, which uses DrawLine for its cross. All of them read the form's shared
' mToggleState, mMode and TransVal and gCore.CurrentGroup, and wrap their work in the same
' MethodTimeLogger enter, fault and elapsed-time pattern.
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Reflection
Imports System.Windows.Forms
Imports Caliber.Classes
Imports Caliber.Common_Objects
Imports Caliber.DataImport
Imports Caliber.Delinquency
Imports Caliber.Utilities

Partial Public Class frmDXPlatMap
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Properties and Variables"

#End Region

#Region "Methods"
#Region "Mapping"

    ''' <summary>
    ''' Colours each unit polygon by its violation bits for the active toggle state. Aggregate shows
    ''' every flagged unit; Expired, Expiring and Delinquent each show only one bit; any other
    ''' toggle state paints no unit.
    ''' </summary>
    Private Sub DrawComplianceIndicators(ByRef g As Graphics)
        ' Logs entry with the arguments, and the stopwatch below feeds the elapsed-time entry
        ' written in Finally, so timing is recorded even when drawing throws.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {g}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' Units can hold entries that are not Unit, and the TypeOf test skips them, so only
            ' real units are cast and painted.
            For i As Integer = 0 To gCore.CurrentGroup.Units.Count - 1
                If TypeOf gCore.CurrentGroup.Units(i) Is Unit Then
                    Dim u As Unit = gCore.CurrentGroup.Units(i)

                    ' A unit with no mapped area or no polygon has nowhere to draw and is skipped
                    ' rather than passed to GDI+ as Nothing.
                    If u.MappedArea IsNot Nothing AndAlso u.MappedArea.Poly IsNot Nothing Then
                        Select Case mToggleState
                            Case AlmeVo.Enums.ToggleStates.Aggregate
                                ' The ElseIf chain sets precedence: bits 1 and 2 together give the
                                ' quartered fill, then bit 2 alone is red, bit 1 yellow, bit 8
                                ' orange. For example, &HA (2 and 8) paints solid red and hides
                                ' the delinquent bit, and &H9 paints yellow.
                                If (u.ViolationBitmask And &H3) = &H3 Then

                                    ' The polygon is turned into a Region so it can be clipped
                                    ' against the quadrant rectangles below.
                                    Dim p As New GraphicsPath
                                    p.AddPolygon(u.MappedArea.Poly)
                                    Dim r As New Region(p)


                                    Dim x1 As Integer = 0
                                    Dim y1 As Integer = 0
                                    Dim x2 As Integer = 0
                                    Dim y2 As Integer = 0

                                    ' The four values are then used as the polygon's horizontal
                                    ' span x1..x2 and vertical span y1..y2.
                                    GetMaxMinValues(x1, x2, y1, y2, u.MappedArea.Poly)

                                    ' The bounding box is split into four equal quarters. With
                                    ' x1=10, x2=30, y1=20, y2=60 the quarters start at (10,20),
                                    ' (20,20), (10,40) and (20,40), each 10 wide and 20 tall. The
                                    ' "/" gives a Double that is converted to Integer with
                                    ' banker's rounding, so an odd span such as 15 gives 7.5,
                                    ' which becomes 8.
                                    Dim _1stQrect As New Rectangle(x1, y1, (x2 - x1) / 2, (y2 - y1) / 2)
                                    Dim _2ndQrect As New Rectangle((x2 + x1) / 2, y1, (x2 - x1) / 2, (y2 - y1) / 2)
                                    Dim _3rdQrect As New Rectangle(x1, (y2 + y1) / 2, (x2 - x1) / 2, (y2 - y1) / 2)
                                    Dim _4thQrect As New Rectangle((x2 + x1) / 2, (y2 + y1) / 2, (x2 - x1) / 2, (y2 - y1) / 2)

                                    ' Each quarter uses its own clone because Intersect changes
                                    ' the region it is called on; intersecting r itself would
                                    ' shrink it before the later quarters.
                                    Dim qr1 As Region = r.Clone
                                    qr1.Intersect(_1stQrect)

                                    Dim qr2 As Region = r.Clone
                                    qr2.Intersect(_2ndQrect)

                                    Dim qr3 As Region = r.Clone
                                    qr3.Intersect(_3rdQrect)

                                    Dim qr4 As Region = r.Clone
                                    qr4.Intersect(_4thQrect)

                                    ' The top-left and bottom-right quarters are yellow and the
                                    ' other two red, a checkerboard meaning both bits are set.
                                    ' Every fill uses TransVal as alpha, so the map stays visible
                                    ' underneath.
                                    g.FillRegion(New SolidBrush(Color.FromArgb(TransVal, 255, 255, 0)), qr1)
                                    g.FillRegion(New SolidBrush(Color.FromArgb(TransVal, 255, 0, 0)), qr2)
                                    g.FillRegion(New SolidBrush(Color.FromArgb(TransVal, 255, 0, 0)), qr3)
                                    g.FillRegion(New SolidBrush(Color.FromArgb(TransVal, 255, 255, 0)), qr4)

                                    ' A 2-pixel black outline is drawn after the fills so the fill
                                    ' colours do not cover the border.
                                    g.DrawPolygon(New Pen(Color.Black, 2), u.MappedArea.Poly)
                                ElseIf (u.ViolationBitmask And &H2) = &H2 Then
                                    g.FillPolygon(New SolidBrush(Color.FromArgb(TransVal, 255, 0, 0)), u.MappedArea.Poly)
                                    g.DrawPolygon(New Pen(Color.Black, 2), u.MappedArea.Poly)
                                ElseIf (u.ViolationBitmask And &H1) = &H1 Then
                                    g.FillPolygon(New SolidBrush(Color.FromArgb(TransVal, 255, 255, 0)), u.MappedArea.Poly)
                                    g.DrawPolygon(New Pen(Color.Black, 2), u.MappedArea.Poly)
                                ElseIf (u.ViolationBitmask And &H8) = &H8 Then
                                    ' Bit 8 is drawn in orange (255,160,0), the same colour the
                                    ' Delinquent toggle uses below.
                                    g.FillPolygon(New SolidBrush(Color.FromArgb(TransVal, 255, 160, 0)), u.MappedArea.Poly)
                                    g.DrawPolygon(New Pen(Color.Black, 2), u.MappedArea.Poly)
                                End If
                            ' Single-status toggles test one bit regardless of the others, so a
                            ' unit with &H3 shows solid red here instead of the quartered fill.
                            Case AlmeVo.Enums.ToggleStates.Expired
                                If (u.ViolationBitmask And &H2) = &H2 Then
                                    g.FillPolygon(New SolidBrush(Color.FromArgb(TransVal, 255, 0, 0)), u.MappedArea.Poly)
                                    g.DrawPolygon(New Pen(Color.Black, 2), u.MappedArea.Poly)
                                End If
                            Case AlmeVo.Enums.ToggleStates.Expiring
                                If (u.ViolationBitmask And &H1) = &H1 Then
                                    g.FillPolygon(New SolidBrush(Color.FromArgb(TransVal, 255, 255, 0)), u.MappedArea.Poly)
                                    g.DrawPolygon(New Pen(Color.Black, 2), u.MappedArea.Poly)
                                End If
                            Case AlmeVo.Enums.ToggleStates.Delinquent
                                If (u.ViolationBitmask And &H8) = &H8 Then
                                    g.FillPolygon(New SolidBrush(Color.FromArgb(TransVal, 255, 160, 0)), u.MappedArea.Poly)
                                    g.DrawPolygon(New Pen(Color.Black, 2), u.MappedArea.Poly)
                                End If
                        End Select
                    End If
                End If
            Next
        Catch ex As Exception
            ' The fault is logged, then Throw without an argument rethrows with the original stack
            ' trace, so the caller still sees the failure.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs on success and on failure, so every call writes one timing entry.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

    ''' <summary>
    ''' Paints maintenance state: common areas first, then units, both only in Maintenance mode, and
    ''' finally blips for ad hoc problems in any mode. Areas are painted before units, so a unit
    ''' overlapping a common area is drawn on top of it.
    ''' </summary>
    Private Sub DrawMaintenanceIndicators(ByRef g As Graphics)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {g}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            For i As Integer = 0 To gCore.CurrentGroup.CommonAreas.Count - 1
                Dim ca As CommonArea = gCore.CurrentGroup.CommonAreas(i)
                ' A paint flag is used instead of a combined test, so Poly is read only when
                ' MappedArea exists.
                Dim bAllowPaint As Boolean = False
                If ca.MappedArea IsNot Nothing Then
                    If ca.MappedArea.Poly IsNot Nothing Then bAllowPaint = True
                End If

                If bAllowPaint Then
                    ' The only Case is Maintenance, so in any other mode no common area is
                    ' painted.
                    Select Case mMode
                        Case AlmeVo.Enums.PlatMapModes.Maintenance
                            Select Case mToggleState
                                Case AlmeVo.Enums.ToggleStates.Aggregate
                                    ' Same precedence as the compliance chain, with one more
                                    ' branch: bit &H10 comes last, so it shows only when bits 1, 2
                                    ' and 8 are all clear.
                                    If (ca.MaintenanceBitmask And &H3) = &H3 Then
                                        Dim p As New GraphicsPath
                                        p.AddPolygon(ca.MappedArea.Poly)
                                        Dim r As New Region(p)

                                        Dim x1 As Integer = 0
                                        Dim y1 As Integer = 0
                                        Dim x2 As Integer = 0
                                        Dim y2 As Integer = 0

                                        GetMaxMinValues(x1, x2, y1, y2, ca.MappedArea.Poly)

                                        ' Quarters are computed as in the compliance drawing, with
                                        ' the same rounding of odd spans.
                                        Dim _1stQrect As New Rectangle(x1, y1, (x2 - x1) / 2, (y2 - y1) / 2)
                                        Dim _2ndQrect As New Rectangle((x1 + x2) / 2, y1, (x2 - x1) / 2, (y2 - y1) / 2)
                                        Dim _3rdQrect As New Rectangle(x1, (y2 + y1) / 2, (x2 - x1) / 2, (y2 - y1) / 2)
                                        Dim _4thQrect As New Rectangle((x2 + x1) / 2, (y2 + y1) / 2, (x2 - x1) / 2, (y2 - y1) / 2)

                                        ' Cloned before Intersect so the full region r stays
                                        ' intact for the next quarter.
                                        Dim qr1 As Region = r.Clone
                                        qr1.Intersect(_1stQrect)

                                        Dim qr2 As Region = r.Clone
                                        qr2.Intersect(_2ndQrect)

                                        Dim qr3 As Region = r.Clone
                                        qr3.Intersect(_3rdQrect)

                                        Dim qr4 As Region = r.Clone
                                        qr4.Intersect(_4thQrect)

                                        g.FillRegion(New SolidBrush(Color.FromArgb(TransVal, 255, 255, 0)), qr1)
                                        g.FillRegion(New SolidBrush(Color.FromArgb(TransVal, 255, 0, 0)), qr2)
                                        g.FillRegion(New SolidBrush(Color.FromArgb(TransVal, 255, 0, 0)), qr3)
                                        g.FillRegion(New SolidBrush(Color.FromArgb(TransVal, 255, 255, 0)), qr4)

                                        g.DrawPolygon(New Pen(Color.Black, 2), ca.MappedArea.Poly)

                                    ElseIf (ca.MaintenanceBitmask And &H2) = &H2 Then
                                        g.FillPolygon(New SolidBrush(Color.FromArgb(TransVal, 255, 0, 0)), ca.MappedArea.Poly)
                                        g.DrawPolygon(New Pen(Color.Black, 2), ca.MappedArea.Poly)
                                    ElseIf (ca.MaintenanceBitmask And &H1) = &H1 Then
                                        g.FillPolygon(New SolidBrush(Color.FromArgb(TransVal, 255, 255, 0)), ca.MappedArea.Poly)
                                        g.DrawPolygon(New Pen(Color.Black, 2), ca.MappedArea.Poly)
                                    ElseIf (ca.MaintenanceBitmask And &H8) = &H8 Then
                                        g.FillPolygon(New SolidBrush(Color.FromArgb(TransVal, 255, 160, 0)), ca.MappedArea.Poly)
                                        g.DrawPolygon(New Pen(Color.Black, 2), ca.MappedArea.Poly)
                                    ElseIf (ca.MaintenanceBitmask And &H10) = &H10 Then
                                        ' Color.MediumSlateBlue carries no TransVal alpha, so this
                                        ' fill is fully opaque, unlike the other fills.
                                        g.FillPolygon(New SolidBrush(Color.MediumSlateBlue), ca.MappedArea.Poly)
                                        g.DrawPolygon(New Pen(Color.Black, 2), ca.MappedArea.Poly)
                                    End If
                                ' Each single-status toggle paints only areas with its own bit;
                                ' Pending uses &H10, the bit that Aggregate ranks last.
                                Case AlmeVo.Enums.ToggleStates.Expired
                                    If (ca.MaintenanceBitmask And &H2) = &H2 Then
                                        g.FillPolygon(New SolidBrush(Color.FromArgb(TransVal, 255, 0, 0)), ca.MappedArea.Poly)
                                        g.DrawPolygon(New Pen(Color.Black, 2), ca.MappedArea.Poly)
                                    End If
                                Case AlmeVo.Enums.ToggleStates.Expiring
                                    If (ca.MaintenanceBitmask And &H1) = &H1 Then
                                        g.FillPolygon(New SolidBrush(Color.FromArgb(TransVal, 255, 255, 0)), ca.MappedArea.Poly)
                                        g.DrawPolygon(New Pen(Color.Black, 2), ca.MappedArea.Poly)
                                    End If
                                Case AlmeVo.Enums.ToggleStates.Delinquent
                                    If (ca.MaintenanceBitmask And &H8) = &H8 Then
                                        g.FillPolygon(New SolidBrush(Color.FromArgb(TransVal, 255, 160, 0)), ca.MappedArea.Poly)
                                        g.DrawPolygon(New Pen(Color.Black, 2), ca.MappedArea.Poly)
                                    End If
                                Case AlmeVo.Enums.ToggleStates.Pending
                                    If (ca.MaintenanceBitmask And &H10) = &H10 Then
                                        g.FillPolygon(New SolidBrush(Color.MediumSlateBlue), ca.MappedArea.Poly)
                                        g.DrawPolygon(New Pen(Color.Black, 2), ca.MappedArea.Poly)
                                    End If
                            End Select
                    End Select
                End If
            Next

            ' Units get the same mode, toggle and bit handling as common areas, but read from the
            ' unit's MaintenanceBitmask. Units of another type, or without a polygon, are skipped.
            For i As Integer = 0 To gCore.CurrentGroup.Units.Count - 1
                If TypeOf gCore.CurrentGroup.Units(i) Is Unit Then
                    Dim u As Unit = gCore.CurrentGroup.Units(i)
                    Dim bAllowPaint As Boolean = False
                    If u.MappedArea IsNot Nothing Then
                        If u.MappedArea.Poly IsNot Nothing Then bAllowPaint = True
                    End If

                    If bAllowPaint Then
                        Select Case mMode
                            Case AlmeVo.Enums.PlatMapModes.Maintenance
                                Select Case mToggleState
                                    Case AlmeVo.Enums.ToggleStates.Aggregate
                                        ' Both bits 1 and 2 set gives the checkerboard; the later
                                        ' branches follow the order 2, 1, 8, &H10.
                                        If (u.MaintenanceBitmask And &H3) = &H3 Then
                                            Dim p As New GraphicsPath
                                            p.AddPolygon(u.MappedArea.Poly)
                                            Dim r As New Region(p)

                                            Dim x1 As Integer = 0
                                            Dim y1 As Integer = 0
                                            Dim x2 As Integer = 0
                                            Dim y2 As Integer = 0

                                            GetMaxMinValues(x1, x2, y1, y2, u.MappedArea.Poly)

                                            ' Same quarter split as above; the halves are rounded
                                            ' to Integer.
                                            Dim _1stQrect As New Rectangle(x1, y1, (x2 - x1) / 2, (y2 - y1) / 2)
                                            Dim _2ndQrect As New Rectangle((x1 + x2) / 2, y1, (x2 - x1) / 2, (y2 - y1) / 2)
                                            Dim _3rdQrect As New Rectangle(x1, (y2 + y1) / 2, (x2 - x1) / 2, (y2 - y1) / 2)
                                            Dim _4thQrect As New Rectangle((x2 + x1) / 2, (y2 + y1) / 2, (x2 - x1) / 2, (y2 - y1) / 2)

                                            Dim qr1 As Region = r.Clone
                                            qr1.Intersect(_1stQrect)

                                            Dim qr2 As Region = r.Clone
                                            qr2.Intersect(_2ndQrect)

                                            Dim qr3 As Region = r.Clone
                                            qr3.Intersect(_3rdQrect)

                                            Dim qr4 As Region = r.Clone
                                            qr4.Intersect(_4thQrect)

                                            g.FillRegion(New SolidBrush(Color.FromArgb(TransVal, 255, 255, 0)), qr1)
                                            g.FillRegion(New SolidBrush(Color.FromArgb(TransVal, 255, 0, 0)), qr2)
                                            g.FillRegion(New SolidBrush(Color.FromArgb(TransVal, 255, 0, 0)), qr3)
                                            g.FillRegion(New SolidBrush(Color.FromArgb(TransVal, 255, 255, 0)), qr4)

                                            g.DrawPolygon(New Pen(Color.Black, 2), u.MappedArea.Poly)

                                        ElseIf (u.MaintenanceBitmask And &H2) = &H2 Then
                                            g.FillPolygon(New SolidBrush(Color.FromArgb(TransVal, 255, 0, 0)), u.MappedArea.Poly)
                                            g.DrawPolygon(New Pen(Color.Black, 2), u.MappedArea.Poly)
                                        ElseIf (u.MaintenanceBitmask And &H1) = &H1 Then
                                            g.FillPolygon(New SolidBrush(Color.FromArgb(TransVal, 255, 255, 0)), u.MappedArea.Poly)
                                            g.DrawPolygon(New Pen(Color.Black, 2), u.MappedArea.Poly)
                                        ElseIf (u.MaintenanceBitmask And &H8) = &H8 Then
                                            g.FillPolygon(New SolidBrush(Color.FromArgb(TransVal, 255, 160, 0)), u.MappedArea.Poly)
                                            g.DrawPolygon(New Pen(Color.Black, 2), u.MappedArea.Poly)
                                        ElseIf (u.MaintenanceBitmask And &H10) = &H10 Then
                                            ' Opaque slate blue for bit &H10, as for common areas.
                                            g.FillPolygon(New SolidBrush(Color.MediumSlateBlue), u.MappedArea.Poly)
                                            g.DrawPolygon(New Pen(Color.Black, 2), u.MappedArea.Poly)
                                        End If
                                    Case AlmeVo.Enums.ToggleStates.Expired
                                        If (u.MaintenanceBitmask And &H2) = &H2 Then
                                            g.FillPolygon(New SolidBrush(Color.FromArgb(TransVal, 255, 0, 0)), u.MappedArea.Poly)
                                            g.DrawPolygon(New Pen(Color.Black, 2), u.MappedArea.Poly)
                                        End If
                                    Case AlmeVo.Enums.ToggleStates.Expiring
                                        If (u.MaintenanceBitmask And &H1) = &H1 Then
                                            g.FillPolygon(New SolidBrush(Color.FromArgb(TransVal, 255, 255, 0)), u.MappedArea.Poly)
                                            g.DrawPolygon(New Pen(Color.Black, 2), u.MappedArea.Poly)
                                        End If
                                    Case AlmeVo.Enums.ToggleStates.Delinquent
                                        If (u.MaintenanceBitmask And &H8) = &H8 Then
                                            g.FillPolygon(New SolidBrush(Color.FromArgb(TransVal, 255, 160, 0)), u.MappedArea.Poly)
                                            g.DrawPolygon(New Pen(Color.Black, 2), u.MappedArea.Poly)
                                        End If
                                    Case AlmeVo.Enums.ToggleStates.Pending
                                        If (u.MaintenanceBitmask And &H10) = &H10 Then
                                            g.FillPolygon(New SolidBrush(Color.MediumSlateBlue), u.MappedArea.Poly)
                                            g.DrawPolygon(New Pen(Color.Black, 2), u.MappedArea.Poly)
                                        End If
                                End Select
                        End Select
                    End If
                End If
            Next

            ' Ad hoc problems are drawn as point blips at LocX and LocY rather than polygons. The
            ' mMode check is outside this loop, so these blips depend only on the toggle state.
            For i As Integer = 0 To gCore.CurrentGroup.AdHocProblems.Count - 1
                Dim MP As MaintenanceProblem = gCore.CurrentGroup.AdHocProblems(i)
                Select Case mToggleState
                    ' The None toggle deliberately draws no blips.
                    Case AlmeVo.Enums.ToggleStates.None

                    Case AlmeVo.Enums.ToggleStates.Open
                        ' Open and Closed compare BaseStatus directly. Every blip passes
                        ' bIsCurrent False, so it always gets the outlined, non-current style.
                        If MP.BaseStatus = AlmeVo.Enums.MaintenanceStatuses.Open Then _
                            PaintBlip(g, MP.LocX, MP.LocY, False)
                    Case AlmeVo.Enums.ToggleStates.Closed
                        If MP.BaseStatus = AlmeVo.Enums.MaintenanceStatuses.Closed Then _
                            PaintBlip(g, MP.LocX, MP.LocY, False)
                    Case AlmeVo.Enums.ToggleStates.Scheduled
                        ' Scheduled and Expired divide Manual problems by deadline: due today or
                        ' later is scheduled, before today is expired, so each Manual problem
                        ' matches exactly one of them. "And" evaluates both sides.
                        If MP.BaseStatus = AlmeVo.Enums.MaintenanceStatuses.Manual And MP.DeadlineDate >= Today Then _
                            PaintBlip(g, MP.LocX, MP.LocY, False)
                    Case AlmeVo.Enums.ToggleStates.Expired
                        If MP.BaseStatus = AlmeVo.Enums.MaintenanceStatuses.Manual And MP.DeadlineDate < Today Then _
                            PaintBlip(g, MP.LocX, MP.LocY, False)
                    Case AlmeVo.Enums.ToggleStates.Aggregate
                        ' Aggregate shows every problem whose status is not Ahead.
                        If MP.BaseStatus <> AlmeVo.Enums.MaintenanceStatuses.Ahead Then _
                            PaintBlip(g, MP.LocX, MP.LocY, False)
                End Select
            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

    ''' <summary>
    ''' Draws a 16-pixel circular marker with an X centred near (X, Y). Current blips are red with a
    ''' white cross and no rim; others are light yellow with a red cross and a red rim.
    ''' </summary>
    Private Sub PaintBlip(ByRef g As Graphics, X As Integer, Y As Integer, ByVal bIsCurrent As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {g, X, Y, bIsCurrent}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' Fixed marker size in pixels; its halves (8) are used to centre both rectangles on
            ' the point.
            Dim width As Integer = 16
            Dim height As Integer = 16

            Dim p As Pen
            Dim b As SolidBrush

            ' Each call builds a new pen and brush for its colour scheme.
            If bIsCurrent Then
                p = New Pen(Color.White, 2)
                b = New SolidBrush(Color.Red)
            Else
                p = New Pen(Color.Red, 2)
                b = New SolidBrush(Color.LightGoldenrodYellow)
            End If

            Dim ix1, iy1 As Integer

            ' Even coordinates are moved one pixel left or up, so the centre always lands on an
            ' odd value: X=100 gives 99, while X=101 stays 101. For negatives, -4 becomes -5, and
            ' -3 stays because -3 Mod 2 is -1.
            If X Mod 2 = 0 Then ix1 = X - 1 Else ix1 = X
            If Y Mod 2 = 0 Then iy1 = Y - 1 Else iy1 = Y

            ' The background ellipse is one pixel larger on every side than the cross box. With
            ' ix1=99 it spans x from 90 to 108, and the 16-pixel box below spans 91 to 107.
            Dim recBack As New RectangleF(ix1 - (width / 2) - 1, iy1 - (height / 2) - 1, width + 2, height + 2)
            ' Built as an integer Rectangle, which widens to RectangleF, so its edges are whole
            ' numbers and the CInt calls in DrawLine lose nothing.
            Dim rec As RectangleF = New Rectangle(ix1 - (width / 2), iy1 - (height / 2), width, height)

            ' The fill goes first so the cross lines and the rim are drawn on top of it.
            g.FillEllipse(b, recBack)
            ' Two diagonals inset by one pixel form the X. With rec from 91 to 107, the first line
            ' runs from (92, top+1) to (106, bottom-1).
            DrawLine(p, rec.X + 1, rec.Y + 1, rec.Right - 1, rec.Bottom - 1, g)
            DrawLine(p, rec.Right - 1, rec.Y + 1, rec.X + 1, rec.Bottom - 1, g)
            ' Only non-current blips get the red rim; current ones stand out by their red fill
            ' alone.
            If Not bIsCurrent Then g.DrawEllipse(p, recBack)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

    ''' <summary>
    ''' Draws one line after rounding the Single coordinates to Integer with CInt, which rounds half
    ''' to even rather than truncating. Each line also gets its own entry and timing logs.
    ''' </summary>
    Private Sub DrawLine(p As Pen, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByRef g As Graphics)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {p, x, y, x2, y2, g}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' Uses the integer overload of Graphics.DrawLine, so any fractional part of the
            ' coordinates is dropped by the rounding first.
            g.DrawLine(p, CInt(x), CInt(y), CInt(x2), CInt(y2))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

#End Region
#End Region
End Class
