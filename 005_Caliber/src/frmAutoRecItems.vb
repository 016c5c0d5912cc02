' Shows reconciliation matching in two pairs of owner-drawn panels: auto rec items (RecItem) on
' the left and reconciliation items (ReconciliationItem) on the right, each split into matched and
' unmatched lists passed in by the caller. Clicking a left item highlights the right rows linked
' to it by GL id. Clicking its X rectangle on the matched side moves it and its rows to the
' unmatched lists. Dragging an unmatched left item onto an unmatched right row moves both to the
' matched lists. Each list move clears the four sized flags so the next paint lays the rows out
' again, and the center panels draw the drag line and the matched links.
Imports Caliber.Base
Imports Caliber.Base.Classes
Imports SharedObjects

Public Class frmAutoRecItems
    ''' <summary>
    ''' The four lists are the caller's own ArrayList objects; items are moved between them in
    ''' place, so the caller's lists hold the final matched and unmatched split when the form
    ''' closes.
    ''' </summary>
    Private mARMatchedAutoRecItems As System.Collections.ArrayList
    Private mARUnMatchedAutoRecItems As System.Collections.ArrayList
    Private mARMatchedRecItems As System.Collections.ArrayList
    Private mARUnmatchedRecItems As System.Collections.ArrayList
    ''' <summary>
    ''' Layout cache flags, one per panel kind. False makes the next paint re-stack and re-size that
    ''' panel's items; true reuses the stored rectangles.
    ''' </summary>
    Private mMatchedSized As Boolean = False
    Private mUnmatchedSized As Boolean = False
    Private mMatchedSizedRight As Boolean = False
    Private mUnmatchedSizedRight As Boolean = False
    ''' <summary>
    ''' Row backgrounds alternate between these two brushes during layout, starting with
    ''' mBackColorBrush for the first row.
    ''' </summary>
    Private mBackColorBrush As System.Drawing.Brush = Brushes.AliceBlue
    Private mAltBackColorBrush As System.Drawing.Brush = Brushes.GhostWhite
    ''' <summary>
    ''' Drag line end points in the coordinates of pnlCenter's parent; pnlCenter_Paint subtracts
    ''' pnlCenter's Left and Top to draw them.
    ''' </summary>
    Private mDragPointA As Point = Point.Empty
    Private mDragPointB As Point = Point.Empty
    ''' <summary>
    ''' Width-3 pen shared by the drag line and by the matched link lines.
    ''' </summary>
    Private mMidLinePen As New Pen(Color.Black, 3)
    ''' <summary>
    ''' Left item hit by the last left mouse-down, or Nothing when the click missed every item.
    ''' </summary>
    Private riSelected As RecItem = Nothing
    ''' <summary>
    ''' True from a left mouse-down on an item until a mouse-up. Drag tracking and the drag line depend on it.
    ''' </summary>
    Private mbMouseDown As Boolean = False

    ''' <summary>
    ''' Takes the four lists by reference, then sizes the inner left panels and places
    ''' pnlMatchedCenter so it fills the horizontal gap between the matched left and right outer
    ''' panels.
    ''' </summary>
    Public Sub New(ByVal arMatchedAutoRecItems As System.Collections.ArrayList, ByVal arUnMatchedAutoRecItems As System.Collections.ArrayList, ByVal arMatchedRecItems As System.Collections.ArrayList, ByVal arUnmatchedRecItems As System.Collections.ArrayList)
        InitializeComponent()
        Me.Icon = Globals.Favicon
        mARMatchedAutoRecItems = arMatchedAutoRecItems
        mARUnMatchedAutoRecItems = arUnMatchedAutoRecItems
        mARMatchedRecItems = arMatchedRecItems
        mARUnmatchedRecItems = arUnmatchedRecItems
        ' Each inner panel is set 19 pixels narrower than its outer parent.
        With pnlUnmatchedLeftInner
            .Width = .Parent.Width - 19
        End With
        With pnlMatchLeftInner
            .Width = .Parent.Width - 19
        End With
        pnlUnmatchedLeftOuter.BackColor = Color.Red
        pnlUnmatchedLeftInner.BackColor = Color.GhostWhite
        ' The center panel starts at the left outer panel's right edge and is as wide as the gap
        ' up to the right outer panel, e.g. Right 300 and Left 420 give a 120-pixel-wide panel.
        pnlMatchedCenter.Location = New Point(pnlMatchedLeftOuter.Right, pnlMatchedLeftOuter.Top)
        pnlMatchedCenter.Size = New Size(pnlMatchedRightOuter.Left - pnlMatchedLeftOuter.Right, pnlMatchedLeftOuter.Height)
    End Sub

    Private Sub pnlMatchLeftInner_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlMatchLeftInner.MouseDown
        PanelMouseDownLeft(pnlMatchLeftInner, e, RecItem.MatchTypes.Matched)
    End Sub

    Private Sub pnlMatchLeftInner_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlMatchLeftInner.MouseMove

    End Sub

    Private Sub pnlMatchLeftInner_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlMatchLeftInner.MouseUp
        ' Ends any drag state so pnlCenter_Paint stops drawing the drag line.
        mbMouseDown = False
    End Sub

    Private Sub pnlMatchLeftInner_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlMatchLeftInner.Paint
        PaintOnePageLeft(pnlMatchLeftInner, e, RecItem.MatchTypes.Matched)
    End Sub


    Private Sub pnlUnmatchedLeftInner_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlUnmatchedLeftInner.MouseDown
        PanelMouseDownLeft(pnlUnmatchedLeftInner, e, RecItem.MatchTypes.Unmatched)
    End Sub

    Private Sub pnlUnmatchedRighInner_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlUnmatchedRightInner.MouseDown
        PanelMouseDownRight(pnlUnmatchedRightInner, e, RecItem.MatchTypes.Unmatched)
    End Sub

    Private Sub pnlUnmatchedRighInner_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlUnmatchedRightInner.MouseUp

    End Sub

    Private Sub pnlUnmatchedRighInner_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlUnmatchedRightInner.Paint
        PaintOnePageRight(sender, e, RecItem.MatchTypes.Unmatched)
    End Sub


    ''' <summary>
    ''' Handles a click in a left panel. It selects the item under the pointer, deselects the rest,
    ''' and either unmatches the item (X rectangle on the matched side) or highlights the linked
    ''' right rows. It then arms dragging when an item was hit.
    ''' </summary>
    Private Sub PanelMouseDownLeft(ByVal sender As Panel, ByVal e As MouseEventArgs, ByVal rit As RecItem.MatchTypes)
        riSelected = Nothing
        Dim ar As System.Collections.ArrayList = Nothing
        Select Case rit
            Case RecItem.MatchTypes.Matched
                ar = mARMatchedAutoRecItems
            Case RecItem.MatchTypes.Unmatched
                ar = mARUnMatchedAutoRecItems
        End Select

        ' Every item is visited, so a previous selection anywhere in the list is cleared and only
        ' the item under the pointer stays selected.
        For Each ri As RecItem In ar
            If ri.Selected And Not ri.Rec.Contains(e.X, e.Y) Then
                ri.Selected = False
                sender.Invalidate(ri.Rec)
            End If
            If ri.Rec.Contains(e.X, e.Y) Then
                ri.Selected = True
                riSelected = ri
                sender.Invalidate(ri.Rec)

                If rit = RecItem.MatchTypes.Matched Then
                    ' A hit on the item's X rectangle reverses a match. The item moves to the
                    ' unmatched list, and every right row whose GLIDS contains the item's GLID
                    ' moves to the unmatched right list.
                    If ri.XRect.Contains(e.X, e.Y) Then
                        mARMatchedAutoRecItems.Remove(ri)
                        mARUnMatchedAutoRecItems.Add(ri)
                        ri.MatchType = RecItem.MatchTypes.Unmatched
                        ' The loop runs over a ToArray copy, so rows can be removed from
                        ' mARMatchedRecItems inside it without breaking the enumeration.
                        For Each rir As ReconciliationItem In mARMatchedRecItems.ToArray()
                            For Each glid As Integer In rir.GLIDS
                                If glid = ri.GLID Then
                                    mARMatchedRecItems.Remove(rir)
                                    mARUnmatchedRecItems.Add(rir)
                                    ' After the first GLID hit the row has been moved, so the jump
                                    ' goes straight to the next row rather than testing its other
                                    ' ids.
                                    GoTo l1
                                End If
                            Next
l1:
                        Next
                        ' GLID is cleared only after the row search, because the search compares
                        ' against the old value.
                        ri.GLID = 0
                        ' Clearing all four flags makes every panel re-stack its rows on the next
                        ' paint, since items were removed from and added to both sides.
                        mMatchedSized = False
                        mUnmatchedSized = False
                        mMatchedSizedRight = False
                        mUnmatchedSizedRight = False
                        pnlMatchLeftInner.Invalidate(pnlMatchLeftInner.ClientRectangle)
                        pnlMatchRightInner.Invalidate(pnlMatchRightInner.ClientRectangle)
                        pnlMatchLeftInner.Refresh()
                        pnlMatchRightInner.Refresh()
                        pnlMatchedCenter.Invalidate(pnlMatchedCenter.ClientRectangle)
                        ' Leaving here is required: ar is mARMatchedAutoRecItems, which was just
                        ' changed, and continuing its For Each would make the ArrayList enumerator
                        ' throw.
                        Exit Sub
                    Else
                        Dim changedOne As Boolean = False
                        Dim changedTwo As Boolean = False
                        For Each riRight As ReconciliationItem In mARMatchedRecItems
                            ' Example with the item's GLID 7 and a highlighted row with GLIDS {5,
                            ' 7}: id 5 clears the highlight, then id 7 sets it again, so the row
                            ' ends highlighted. A highlighted row {7, 5} jumps out on 7 and keeps
                            ' its highlight.
                            For Each glid1 As Integer In riRight.GLIDS
                                ' Right rows sharing the item's GLID are highlighted and the
                                ' others are cleared. The GoTo skips the rest of a row already
                                ' highlighted for this GLID.
                                If riRight.Highlight And Not glid1 = ri.GLID Then
                                    riRight.Highlight = False
                                    pnlMatchRightInner.Invalidate(riRight.Rec)
                                    changedOne = True
                                ElseIf riRight.Highlight And glid1 = ri.GLID Then
                                    GoTo l10
                                ElseIf Not riRight.Highlight And glid1 = ri.GLID Then
                                    riRight.Highlight = True
                                    pnlMatchRightInner.Invalidate(riRight.Rec)
                                    changedTwo = True
                                End If
                            Next
l10:
                        Next
                    End If

                ElseIf rit = RecItem.MatchTypes.Unmatched Then
                    Dim ch As Boolean = False
                    ' Unmatched items link to right rows through PotentialGLIDs, so a row is
                    ' highlighted when any of its ids is a potential id of the clicked item.
                    For Each riRight As ReconciliationItem In mARUnmatchedRecItems
                        For Each glid As Integer In riRight.GLIDS
                            If riRight.Highlight And Not ri.PotentialGLIDs.Contains(glid) Then
                                riRight.Highlight = False
                                pnlUnmatchedRightInner.Invalidate(riRight.Rec)
                                ch = True
                            ElseIf ri.PotentialGLIDs.Contains(glid) AndAlso Not riRight.Highlight Then
                                riRight.Highlight = True
                                pnlUnmatchedRightInner.Invalidate(riRight.Rec)
                                ch = True
                            End If
                            ' Stops at the first potential id, so later ids in the row cannot
                            ' clear the highlight just set. With GLIDS {3, 8} and potentials {8},
                            ' id 3 clears the highlight and id 8 sets it.
                            If ri.PotentialGLIDs.Contains(glid) Then Exit For
                        Next
                    Next
                    If ch Then
                        pnlUnmatchedRightInner.Update()
                    End If
                End If
            End If
        Next
        ' Paints the invalidated item rectangles at once rather than waiting for the message loop.
        sender.Update()
        ' Dragging is armed only when an item was actually hit.
        mbMouseDown = Not riSelected Is Nothing
        If Not riSelected Is Nothing And rit = RecItem.MatchTypes.Unmatched Then
            ' Start of the drag line: the left outer panel's right edge, at the vertical center of
            ' the selected item, shifted by that panel's scroll offset. For example Top 10, item Y
            ' 40 and Height 20 with no scroll give Y = 60. Height / 2 is a Double, and the sum is
            ' rounded to Integer when the Point is built.
            mDragPointA = New Point(pnlUnmatchedLeftOuter.Right, pnlUnmatchedLeftOuter.Top + riSelected.Rec.Y + riSelected.Rec.Height / 2 + pnlUnmatchedLeftOuter.AutoScrollPosition.Y)
        End If
    End Sub
    ''' <summary>
    ''' Handles a click in a right panel. It finds the row under the pointer and, for each left item
    ''' linked to that row, replays a left click on the item through the left mouse-down handler. If
    ''' no left item is linked, it just highlights the clicked row.
    ''' </summary>
    Private Sub PanelMouseDownRight(ByVal sender As Panel, ByVal e As System.Windows.Forms.MouseEventArgs, ByVal rit As RecItem.MatchTypes)
        riSelected = Nothing
        Dim ar As System.Collections.ArrayList = Nothing
        Dim arrr As System.Collections.ArrayList = Nothing

        Select Case rit
            Case RecItem.MatchTypes.Matched
                ar = mARMatchedAutoRecItems
                arrr = mARMatchedRecItems
            Case RecItem.MatchTypes.Unmatched
                ar = mARUnMatchedAutoRecItems
                arrr = mARUnmatchedRecItems
        End Select
        Dim b As Boolean = False
        ' Every row containing the pointer is examined. Since rows are stacked without overlap
        ' after layout, that is at most one row.
        For Each rir As ReconciliationItem In arrr
            If rir.Rec.Contains(e.X, e.Y) Then
                ' Each linked left item gets its own simulated click, and each click deselects the
                ' previous one, so the last linked item in the list ends up selected.
                For Each ri As RecItem In ar
                    If rit = RecItem.MatchTypes.Matched Then
                        For Each glid As Integer In rir.GLIDS
                            If ri.GLID = glid Then
                                ' The point is 4 pixels inside the item's rectangle, so it passes
                                ' the item's Rec hit test in PanelMouseDownLeft.
                                pnlMatchLeftInner_MouseDown(pnlMatchLeftInner, New MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, ri.Rec.X + 4, ri.Rec.Y + 4, 0))
                                ' The replayed click would arm dragging, so it is disarmed here;
                                ' on the matched side no drag line is drawn.
                                mbMouseDown = False
                                Application.DoEvents()
                                b = True
                                ' The jump ends the GL id loop for this left item and goes on to
                                ' the next left item.
                                GoTo ll1
                            End If
                        Next
                    ElseIf rit = RecItem.MatchTypes.Unmatched Then
                        For Each glid As Integer In rir.GLIDS
                            If ri.PotentialGLIDs.Contains(glid) Then
                                ' Unlike the matched branch, mbMouseDown is not cleared here, so
                                ' the value set by the left handler stands.
                                pnlUnmatchedLeftInner_MouseDown(pnlUnmatchedLeftInner, New MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, ri.Rec.X + 4, ri.Rec.Y + 4, 0))
                                Application.DoEvents()
                                b = True
                                GoTo ll1
                            End If
                        Next
                    End If
ll1:
                Next
            End If
        Next
        ' No left item was linked to the clicked row. All left selections are cleared, and the
        ' clicked row is the only one left highlighted.
        If Not b Then
            For Each ri As RecItem In ar
                If ri.Selected Then
                    ri.Selected = False
                    If rit = RecItem.MatchTypes.Matched Then
                        pnlMatchLeftInner.Invalidate(ri.Rec)
                        pnlMatchLeftInner.Update()
                    ElseIf rit = RecItem.MatchTypes.Unmatched Then
                        pnlUnmatchedLeftInner.Invalidate(ri.Rec)
                        pnlUnmatchedLeftInner.Update()
                    End If
                End If
            Next
            ' Each row is first un-highlighted and invalidated. The row under the pointer is then
            ' highlighted again, and sender.Update repaints all of them in one pass.
            For Each rir As ReconciliationItem In arrr
                rir.Highlight = False
                sender.Invalidate(rir.Rec)
                If rir.Rec.Contains(e.X, e.Y) Then
                    rir.Highlight = True
                    sender.Invalidate(rir.Rec)
                End If
            Next
            sender.Update()
        End If

    End Sub
    Private Sub pnlUnmatchedLeftInner_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlUnmatchedLeftInner.Paint
        PaintOnePageLeft(pnlUnmatchedLeftInner, e, RecItem.MatchTypes.Unmatched)
    End Sub

    ''' <summary>
    ''' Paints a left panel's items. On the first paint after its sized flag was cleared, it first
    ''' stacks the items top to bottom, alternates their brushes and sizes the panel to fit.
    ''' </summary>
    Private Sub PaintOnePageLeft(ByVal sender As Panel, ByVal e As PaintEventArgs, ByVal mType As RecItem.MatchTypes)
        ' A panel at or near its 38-pixel minimum height, such as one with an empty list, is
        ' filled with its back colour before drawing.
        If sender.Height < 40 Then
            Using backBrush As New SolidBrush(sender.BackColor)
                e.Graphics.FillRectangle(backBrush, sender.ClientRectangle)
            End Using
        End If
        Dim width As Integer = 0
        Dim height As Integer = 0
        ' reSize is true only on the first paint after the matching sized flag was cleared; that
        ' paint also sets the flag, so later paints skip layout.
        Dim reSize As Boolean = False
        Select Case mType
            Case RecItem.MatchTypes.Matched
                If Not mMatchedSized Then
                    reSize = True
                    mMatchedSized = True
                End If
            Case RecItem.MatchTypes.Unmatched
                If Not mUnmatchedSized Then
                    reSize = True
                    mUnmatchedSized = True
                End If
        End Select
        Dim ar As System.Collections.ArrayList = Nothing
        If mType = RecItem.MatchTypes.Matched Then
            ar = mARMatchedAutoRecItems
        ElseIf mType = RecItem.MatchTypes.Unmatched Then
            ar = mARUnMatchedAutoRecItems
        End If
        ' Layout takes at most two passes. If the first pass makes the panel taller than its
        ' parent, the panel is made 17 pixels narrower and the rows are stacked again at that
        ' width.
        If reSize Then
            Dim again As Boolean = True
            Dim boolWidth As Boolean = False
            While again
                again = False
                Dim nextHeight As Integer = 0
                Dim monitor As Integer = 0
                ' On the first pass the panel takes its parent's width minus 2; the second pass
                ' keeps the narrower width set at the end of the first pass.
                If Not sender.Parent Is Nothing And boolWidth = False Then
                    sender.Width = sender.Parent.Width - 2
                End If

                width = sender.Width
                For Each ri As RecItem In ar
                    ri.SizeRectangle(e.Graphics)
                    ri.Rec = New Rectangle(0, nextHeight, ri.Rec.Width, ri.Rec.Height)
                    nextHeight += ri.Rec.Height
                    ' width is never below the panel's width, and an item wider than the panel
                    ' widens it.
                    width = Math.Max(IIf(width = 0, sender.Width, width), ri.Rec.Width)
                    height += ri.Rec.Height

                    If monitor = 0 Then
                        ri.BackColorBrush = mBackColorBrush
                        monitor = 1
                    Else
                        ri.BackColorBrush = mAltBackColorBrush
                        monitor = 0
                    End If
                Next
                ' Height is at least 38. Example: parent 300x200 with three 100-pixel rows gives
                ' 298x300 on the first pass, which is taller than 200, so the panel becomes
                ' 281x300 and a second pass runs at width 281.
                sender.Size = New Size(width, Math.Max(38, height))

                If Not sender.Parent Is Nothing And boolWidth = False Then

                    If sender.Height > sender.Parent.Height Then

                        ' height is reset for the second pass because it accumulates across the
                        ' item loop.
                        sender.Size = New Size(width - 17, height)

                        again = True
                        boolWidth = True
                        height = 0
                    End If
                End If
            End While
            ' After layout every row is stretched to the panel's final width, so row backgrounds
            ' and hit tests span the whole panel.
            For Each ri As RecItem In ar
                ri.Rec = New Rectangle(ri.Rec.X, ri.Rec.Y, sender.Width, ri.Rec.Height)

            Next

        End If
        For Each ri As RecItem In ar
            ri.Paint(e.Graphics)
        Next
    End Sub

    ''' <summary>
    ''' Same two-pass layout as PaintOnePageLeft, applied to the right panels' ReconciliationItem
    ''' rows, with its own sized flags.
    ''' </summary>
    Private Sub PaintOnePageRight(ByVal sender As Panel, ByVal e As PaintEventArgs, ByVal mType As RecItem.MatchTypes)

        If sender.Height < 40 Then
            Using backBrush As New SolidBrush(sender.BackColor)
                e.Graphics.FillRectangle(backBrush, sender.ClientRectangle)
            End Using
        End If
        Dim width As Integer = 0
        Dim height As Integer = 0
        Dim reSize As Boolean = False
        Dim riAr As System.Collections.ArrayList = Nothing
        Select Case mType
            Case RecItem.MatchTypes.Matched
                riAr = mARMatchedRecItems
                If Not mMatchedSizedRight Then
                    reSize = True
                    mMatchedSizedRight = True
                End If
            Case RecItem.MatchTypes.Unmatched
                riAr = mARUnmatchedRecItems
                If Not mUnmatchedSizedRight Then
                    reSize = True
                    mUnmatchedSizedRight = True
                End If
        End Select
        If reSize Then
            Dim again As Boolean = True
            Dim boolWidth As Boolean = False
            While again
                again = False
                Dim nextHeight As Integer = 0
                Dim monitor As Integer = 0
                If Not sender.Parent Is Nothing And boolWidth = False Then
                    sender.Width = sender.Parent.Width - 2
                End If
                width = sender.Width
                ' The width captured just above is used for the row widths, while the panel itself
                ' is set to its parent's full width during the row loop; the Size call after the
                ' loop sets the final width.
                sender.Width = sender.Parent.Width

                For Each ri As ReconciliationItem In riAr
                    ri.SizeRectangle(e.Graphics)
                    ri.Rec = New Rectangle(0, nextHeight, ri.Rec.Width, ri.Rec.Height)
                    nextHeight += ri.Rec.Height
                    width = Math.Max(IIf(width = 0, sender.Width, width), ri.Rec.Width)
                    height += ri.Rec.Height
                    If monitor = 0 Then
                        ri.BackColorBrush = mBackColorBrush
                        monitor = 1
                    Else
                        ri.BackColorBrush = mAltBackColorBrush
                        monitor = 0
                    End If
                Next

                sender.Size = New Size(width, Math.Max(height, 38))


                If Not sender.Parent Is Nothing And boolWidth = False Then

                    If sender.Height > sender.Parent.Height Then

                        sender.Size = New Size(width - 17, height)

                        again = True
                        boolWidth = True
                        height = 0
                    End If
                End If
                ' The right side stretches rows to the panel width at the end of every pass, not
                ' once after the loop.
                For Each ri As ReconciliationItem In riAr
                    ri.Rec = New Rectangle(ri.Rec.X, ri.Rec.Y, sender.Width, ri.Rec.Height)
                Next
            End While

        End If
        For Each ri As ReconciliationItem In riAr
            ri.Paint(e.Graphics)
        Next
    End Sub

    Private Sub pnlBack_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlBack.MouseEnter

    End Sub

    Private Sub pnlBack_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlBack.MouseLeave

    End Sub

    ''' <summary>
    ''' Tracks the pointer over the background panel as the drag end point and sets the window title
    ''' when the pointer is inside the unmatched right outer panel's bounds.
    ''' </summary>
    Private Sub pnlBack_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlBack.MouseMove
        mDragPointB = New Point(e.X, e.Y)
        Dim r As New Rectangle(pnlUnmatchedRightOuter.Location.X, pnlUnmatchedRightOuter.Location.Y, pnlUnmatchedRightOuter.ClientRectangle.Width, pnlUnmatchedRightOuter.ClientRectangle.Height)

        If r.Contains(New Point(e.X, e.Y)) Then
            Me.Text = "Hit Right"
        End If
    End Sub

    ''' <summary>
    ''' Shared mouse-up for the unmatched panels, the center and the background. It ends dragging
    ''' and clears the drag line. If the release point falls inside the unmatched right area, it
    ''' matches the selected left item to the selected right row.
    ''' </summary>
    Private Sub pnlBack_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlCenter.MouseUp, pnlUnmatchedRightInner.MouseUp, pnlUnmatchedRightOuter.MouseUp, pnlUnmatchedLeftOuter.MouseUp, pnlUnmatchedLeftInner.MouseUp, pnlBack.MouseUp
        mbMouseDown = False
        pnlCenter.Invalidate(pnlCenter.ClientRectangle)
        pnlCenter.Update()
        ' The hit test compares e's coordinates, which are relative to the control that raised the
        ' event, with the right outer panel's rectangle shifted by the left outer panel's scroll
        ' offset.
        Dim r As New Rectangle(pnlUnmatchedRightOuter.Location.X, pnlUnmatchedRightOuter.Location.Y - pnlUnmatchedLeftOuter.AutoScrollPosition.Y, pnlUnmatchedRightOuter.ClientRectangle.Width, pnlUnmatchedRightOuter.ClientRectangle.Height)

        If r.Contains(New Point(e.X, e.Y)) Then

            Dim riSRight As ReconciliationItem = Nothing
            Dim r1 As RecItem = Nothing
            ' All right rows are deselected; if several were selected, the last one found is used.
            For Each ri As ReconciliationItem In mARUnmatchedRecItems
                If ri.Selected Then
                    riSRight = ri
                    ri.Selected = False
                End If
            Next
            Dim ar As System.Collections.ArrayList = Nothing
            ar = mARUnMatchedAutoRecItems
            ' Likewise the selected unmatched left item is taken and every left selection is
            ' cleared.
            For Each ri As RecItem In ar
                If ri.Selected Then
                    r1 = ri
                    r1.Selected = False
                End If
            Next
            ' A match needs both a selected right row, set while dragging over it in
            ' pnlUnmatchedLeftInner_MouseMove, and a selected left item.
            If Not riSRight Is Nothing And Not r1 Is Nothing Then
                mARUnmatchedRecItems.Remove(riSRight)
                mARMatchedRecItems.Add(riSRight)
                mMatchedSized = False
                mUnmatchedSized = False
                mMatchedSizedRight = False
                mUnmatchedSizedRight = False
                ' The left item records the right row's AutoRecItemID, and takes the first entry
                ' of the row's GLIDS as its GLID. pnlMatchedCenter_Paint later compares that same
                ' first entry to draw the link.
                r1.BankRecItemID = riSRight.AutoRecItemID
                r1.GLID = CInt(riSRight.GLIDS(0))
                r1.MatchType = RecItem.MatchTypes.Matched
                mARUnMatchedAutoRecItems.Remove(r1)
                mARMatchedAutoRecItems.Add(r1)
                pnlUnmatchedLeftInner.Invalidate(pnlUnmatchedLeftInner.ClientRectangle)
                pnlUnmatchedRightInner.Invalidate(pnlUnmatchedRightInner.ClientRectangle)
                pnlUnmatchedLeftInner.Update()
                pnlUnmatchedRightInner.Update()
                pnlMatchedCenter.Invalidate(pnlMatchedCenter.ClientRectangle)
            End If
        End If
    End Sub

    Private Sub pnlBack_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlBack.Paint
        e.Graphics.FillRectangle(Brushes.White, pnlBack.ClientRectangle)

    End Sub

    ''' <summary>
    ''' While dragging from the unmatched left panel, moves the drag end point with the pointer.
    ''' When the pointer is over a right row, it snaps the end point to that row's left edge and
    ''' selects the row so mouse-up can match it.
    ''' </summary>
    Private Sub pnlUnmatchedLeftInner_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlUnmatchedLeftInner.MouseMove
        If mbMouseDown Then
            ' panelX and panelY turn the inner panel's coordinates into those of its outer panel's
            ' parent, where the drag points are kept.
            Dim panelX As Integer = pnlUnmatchedLeftInner.Location.X + pnlUnmatchedLeftInner.Parent.Location.X
            Dim panelY As Integer = pnlUnmatchedLeftInner.Location.Y + pnlUnmatchedLeftInner.Parent.Location.Y
            mDragPointB = New Point(e.X + panelX, e.Y + panelY)

            Dim r1 As New Rectangle(pnlUnmatchedRightOuter.Location.X, pnlUnmatchedRightOuter.Location.Y - pnlUnmatchedLeftOuter.AutoScrollPosition.Y, pnlUnmatchedRightOuter.ClientRectangle.Width, pnlUnmatchedRightOuter.ClientRectangle.Height)
            If r1.Contains(New Point(e.X, e.Y)) Then
                Dim panlRY As Integer = pnlUnmatchedRightOuter.Location.Y

                For Each ri As ReconciliationItem In mARUnmatchedRecItems
                    Dim selected As Boolean = ri.Selected
                    ' Each row's rectangle is rebuilt in screen-like terms: the right outer
                    ' panel's position, plus the row's Top, plus the right panel's scroll offset,
                    ' minus panelY.
                    r1 = New Rectangle(pnlUnmatchedRightOuter.Location.X, pnlUnmatchedRightOuter.Location.Y + ri.Rec.Top + pnlUnmatchedRightOuter.AutoScrollPosition.Y - panelY, ri.Rec.Width, ri.Rec.Height)
                    If r1.Contains(e.X, e.Y) Then
                        ' The end point goes to the right outer panel's left edge at the row's
                        ' vertical center, mirroring how mDragPointA is placed on the left panel's
                        ' right edge.
                        mDragPointB = New Point(pnlUnmatchedRightOuter.Left, pnlUnmatchedRightOuter.Top + pnlUnmatchedRightInner.Top + ri.Rec.Y + ri.Rec.Height / 2 + pnlUnmatchedRightOuter.AutoScrollPosition.Y)
                        ri.Selected = True
                        pnlUnmatchedRightInner.Invalidate(ri.Rec)
                        pnlUnmatchedRightInner.Update()
                    ElseIf ri.Selected Then
                        ri.Selected = False
                        pnlUnmatchedRightInner.Invalidate(ri.Rec)
                        pnlUnmatchedRightInner.Update()
                    End If
                Next
            End If
        End If
        pnlBack.Invalidate(New Rectangle(pnlUnmatchedLeftOuter.Right, 0, pnlUnmatchedRightOuter.Left - pnlUnmatchedRightOuter.Right, pnlBack.Height))
        pnlBack.Update()
        ' Repainting pnlCenter on every move redraws the drag line at the new end point.
        pnlCenter.Invalidate(pnlCenter.ClientRectangle)
        pnlCenter.Update()
    End Sub

    Private Sub pnlUnmatchedLeftOuter_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlUnmatchedLeftOuter.MouseMove

    End Sub

    ''' <summary>
    ''' Clears the center strip and, only while dragging, draws the line from mDragPointA to
    ''' mDragPointB. Example: A = (200, 60) with pnlCenter at Left 200, Top 0 is drawn at (0, 60).
    ''' </summary>
    Private Sub pnlCenter_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlCenter.Paint
        e.Graphics.FillRectangle(Brushes.WhiteSmoke, pnlCenter.ClientRectangle)
        If mbMouseDown Then
            Dim p1 As New Point(mDragPointA.X - pnlCenter.Left, mDragPointA.Y - pnlCenter.Top)
            Dim p2 As New Point(mDragPointB.X - pnlCenter.Left, mDragPointB.Y - pnlCenter.Top)

            e.Graphics.DrawLine(mMidLinePen, p1, p2)
        End If

    End Sub

    ''' <summary>
    ''' Keeps pnlCenter spanning the gap between the unmatched left and right outer panels as the
    ''' form resizes, so the drag line coordinates stay aligned.
    ''' </summary>
    Private Sub frmAutoRecItems_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        pnlCenter.Left = pnlUnmatchedLeftOuter.Right
        pnlCenter.Width = pnlUnmatchedRightOuter.Left - pnlUnmatchedLeftOuter.Right
    End Sub

    Private Sub pnlUnmatchedLeftOuter_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlUnmatchedLeftOuter.Paint

        PaintOuterRec(pnlUnmatchedLeftOuter, e.Graphics)

    End Sub

    Private Sub pnlUnmatchedRightOuter_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlUnmatchedRightOuter.Paint

        PaintOuterRec(pnlUnmatchedRightOuter, e.Graphics)

    End Sub

    ''' <summary>
    ''' Outer panels are filled with the first row brush, so the area below the last row matches the
    ''' row colour.
    ''' </summary>
    Private Sub PaintOuterRec(ByVal pnl As Panel, ByVal g As Graphics)
        g.FillRectangle(mBackColorBrush, pnl.ClientRectangle)
    End Sub

    Private Sub pnlMatchRightInner_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlMatchRightInner.MouseDown
        PanelMouseDownRight(pnlMatchRightInner, e, RecItem.MatchTypes.Matched)
    End Sub

    Private Sub pnlMatchRightOuter_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlMatchRightInner.Paint
        PaintOnePageRight(pnlMatchRightInner, e, RecItem.MatchTypes.Matched)
    End Sub

    Private Sub pnlMatchedRight_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlMatchedRightOuter.Paint

        PaintOuterRec(pnlMatchedRightOuter, e.Graphics)
    End Sub

    Private Sub pnlMatchedLeft_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlMatchedLeftOuter.Paint
        PaintOuterRec(pnlMatchedLeftOuter, e.Graphics)
    End Sub

    ''' <summary>
    ''' Draws one link per matched left item, from x = 0 at the item's vertical center to the right
    ''' edge at the vertical center of its right row.
    ''' </summary>
    Private Sub pnlMatchedCenter_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlMatchedCenter.Paint
        Try
            e.Graphics.FillRectangle(Brushes.WhiteSmoke, pnlMatchedCenter.ClientRectangle)

            For Each ri As RecItem In mARMatchedAutoRecItems
                Dim p0 As New Point(pnlMatchLeftInner.Location.X + pnlMatchLeftInner.Parent.Location.X, pnlMatchLeftInner.Location.Y + pnlMatchLeftInner.Parent.Location.Y)
                Dim p1 As Point = Point.Empty
                Dim p2 As Point = Point.Empty
                ' The Y values add each inner panel's Top to the row position, so the lines follow
                ' the inner panels' offsets inside their outer panels.
                p1 = New Point(0, pnlMatchLeftInner.Location.Y + ri.Rec.Top + ri.Rec.Height / 2)
                For Each rir As ReconciliationItem In mARMatchedRecItems
                    ' Rows are linked through the first entry of GLIDS, the same value copied into
                    ' GLID when a match is made. If several rows qualify, the last one wins.
                    If ri.GLID = rir.GLIDS(0) Then
                        p2 = New Point(pnlMatchedCenter.Width, pnlMatchRightInner.Location.Y + rir.Rec.Top + rir.Rec.Height / 2)
                    End If
                Next

                ' If no row matched, p2 is still Point.Empty, so the line ends at the panel's
                ' top-left corner.
                e.Graphics.DrawLine(mMidLinePen, p1, p2)
            Next

        Catch ex As Exception
        End Try
    End Sub

    Private Sub tbMain_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbMain.TabIndexChanged
    End Sub

End Class
