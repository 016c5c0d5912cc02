' A movable, resizable sticky note that sits over the image panel of the top-level frmTiffViewer
' form, with a borderless multiline text box filling an inner panel. Hovering over the outer
' border strip picks a cursor and a selPoint from where the pointer is, and draws a frame with
' handles straight onto the panel. Leaving the panel repaints it to erase them. While the button
' is held, MouseMove moves or resizes the note from the StartLocation and Offset captured at press
' time and from origSize, which MouseUp refreshes.
Imports ControlsLib

Public Class NotePanel
    Inherits System.Windows.Forms.Panel

    ''' <summary>
    ''' Set by MouseDown and cleared by MouseUp; MouseMove only drags or resizes while it is true,
    ''' and otherwise only hit-tests.
    ''' </summary>
    Private bMouseIsDown As Boolean = False
    ''' <summary>
    ''' PaintEdges disposes and replaces this on every call, so what is drawn through it is not kept
    ''' by the panel's own painting and disappears on the next Refresh.
    ''' </summary>
    Private g As Graphics

    Public ReadOnly Property IsEditing() As Boolean
        Get
            Return Me.txtNote.Focused
        End Get
    End Property

    Private StartLocation As Point
    Private Offset As Point
    ''' <summary>
    ''' Handle chosen by the last hover, read during a drag to decide which edges move; a SizeAll
    ''' hover leaves it unchanged.
    ''' </summary>
    Private selPoint As SelectionPoints
    ''' <summary>
    ''' Baseline size for the current drag, set only in the constructor and on MouseUp, so resizes
    ''' measure from it rather than compounding each move.
    ''' </summary>
    Private origSize As Size

    Enum SelectionPoints
        TopLeft
        Top
        TopRight
        Right
        BottomRight
        Bottom
        BottomLeft
        Left
    End Enum

    Public Sub New(ByVal sz As Size)
        MyBase.New()
        Me.Size = sz
        origSize = sz
        g = Me.CreateGraphics
        Me.BackColor = Color.LightGoldenrodYellow
        ' Inset 4 pixels on every side and anchored to all four, so the border strip that receives
        ' the panel's mouse events keeps its width as the note resizes.
        With InnerPanel
            .Size = New Size(Me.Width - 8, Me.Height - 8)
            .Location = New Point(4, 4)
            .BackColor = Color.LightGoldenrodYellow
            .Anchor = AnchorStyles.Left Or AnchorStyles.Right Or _
                      AnchorStyles.Top Or AnchorStyles.Bottom
        End With
        With txtNote
            .Size = InnerPanel.Size
            .MultiLine = True
            .BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            .BackColor = InnerPanel.BackColor
            .Dock = DockStyle.Fill
        End With
        InnerPanel.Controls.Add(txtNote)
        txtNote.BringToFront()
        Me.Controls.Add(InnerPanel)
        InnerPanel.BringToFront()
    End Sub

    Private Sub NotePanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        bMouseIsDown = True
        ' Offset is the press point relative to the panel's top-left corner, so a press at client
        ' (2,3) gives Offset (2,3).
        StartLocation = Me.PointToScreen(e.Location)
        Offset = New Point(StartLocation.X - Me.PointToScreen(New Point(0, 0)).X, StartLocation.Y - Me.PointToScreen(New Point(0, 0)).Y)
    End Sub

    Private Sub NotePanel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        ClearEdges()
    End Sub

    Private Sub NotePanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        PaintEdges()
        If bMouseIsDown Then
            Dim pt As Point = Me.PointToScreen(e.Location)
            ' newLoc is the screen position the panel's top-left corner would take if it kept the
            ' grab offset; it is converted to pnlImage client coordinates before use.
            Dim newLoc As Point = New Point(pt.X - Offset.X, pt.Y - Offset.Y)
            Select Case Me.Cursor
                Case Cursors.SizeAll
                    Me.Location = CType(Me.TopLevelControl, frmTiffViewer).pnlImage.PointToClient(newLoc)

                Case Cursors.SizeWE
                    If selPoint = SelectionPoints.Left Then
                        Me.Location = New Point(CType(Me.TopLevelControl, frmTiffViewer).pnlImage.PointToClient(newLoc).X, Me.Top)
                        ' Width grows by the distance from StartLocation.X to newLoc.X: with
                        ' Offset.X 2 and a 20-pixel leftward move, 200 becomes 222, while Location
                        ' moves left so the right edge stays put.
                        Me.Size = New Size(origSize.Width + (StartLocation.X - newLoc.X), origSize.Height)
                    ElseIf selPoint = SelectionPoints.Right Then
                        Me.Size = New Size(origSize.Width * 2 + (newLoc.X - StartLocation.X), origSize.Height)
                    End If

                Case Cursors.SizeNS
                    If selPoint = SelectionPoints.Top Then
                        Me.Location = New Point(Me.Left, CType(Me.TopLevelControl, frmTiffViewer).pnlImage.PointToClient(newLoc).Y)
                        Me.Size = New Size(origSize.Width, origSize.Height + (StartLocation.Y - newLoc.Y))
                    ElseIf selPoint = SelectionPoints.Bottom Then
                        Me.Size = New Size(origSize.Width, origSize.Height * 2 + (newLoc.Y - StartLocation.Y))
                    End If
                Case Cursors.SizeNWSE
                    If selPoint = SelectionPoints.TopLeft Then
                        Me.Location = New Point(CType(Me.TopLevelControl, frmTiffViewer).pnlImage.PointToClient(newLoc).X, CType(Me.TopLevelControl, frmTiffViewer).pnlImage.PointToClient(newLoc).Y)
                        Me.Size = New Size(origSize.Width + (StartLocation.X - newLoc.X), origSize.Height + (StartLocation.Y - newLoc.Y))
                    ElseIf selPoint = SelectionPoints.BottomRight Then
                        Me.Size = New Size(origSize.Width * 2 + (newLoc.X - StartLocation.X), origSize.Height * 2 + (newLoc.Y - StartLocation.Y))
                    End If

                Case Cursors.SizeNESW
                    If selPoint = SelectionPoints.TopRight Then
                        Me.Location = New Point(Me.Left, CType(Me.TopLevelControl, frmTiffViewer).pnlImage.PointToClient(newLoc).Y)
                        Me.Size = New Size(origSize.Width * 2 + (newLoc.X - StartLocation.X), origSize.Height + (StartLocation.Y - newLoc.Y))
                    ElseIf selPoint = SelectionPoints.BottomLeft Then
                        Me.Location = New Point(CType(Me.TopLevelControl, frmTiffViewer).pnlImage.PointToClient(newLoc).X, Me.Top)
                        Me.Size = New Size(origSize.Width + (StartLocation.X - newLoc.X), origSize.Height * 2 + (newLoc.Y - StartLocation.Y))
                    End If
            End Select
            CType(Me.TopLevelControl, frmTiffViewer).pnlImage.Refresh()
        Else
            ' Corners are tested before the edge midpoints: the zones are within 5 pixels of the
            ' top or left edge, or past the inner panel's width or height. For a 200x100 note the
            ' inner panel is 192x92, so (2,2) is TopLeft and (195,95) is BottomRight.
            If (e.X < 5 And e.Y < 5) Or (e.X > InnerPanel.Width And e.Y > InnerPanel.Height) Then
                Me.Cursor = Cursors.SizeNWSE
                If e.X < 5 And e.Y < 5 Then
                    selPoint = SelectionPoints.TopLeft
                Else
                    selPoint = SelectionPoints.BottomRight
                End If
            ElseIf (e.X > InnerPanel.Width And e.Y < 5) Or (e.X < 5 And e.Y > InnerPanel.Height) Then
                Me.Cursor = Cursors.SizeNESW
                If e.X > InnerPanel.Width And e.Y < 5 Then
                    selPoint = SelectionPoints.TopRight
                Else
                    selPoint = SelectionPoints.BottomLeft
                End If
            ElseIf e.X > Me.Width / 2 - 4 And e.X < Me.Width / 2 + 4 And (e.Y < 5 Or e.Y > InnerPanel.Height) Then
                Me.Cursor = Cursors.SizeNS
                If e.Y < 5 Then
                    selPoint = SelectionPoints.Top
                Else
                    selPoint = SelectionPoints.Bottom
                End If
            ElseIf (e.X < 5 Or e.X > InnerPanel.Width) And e.Y > Me.Height / 2 - 4 And e.Y < Me.Height / 2 + 4 Then
                Me.Cursor = Cursors.SizeWE
                If e.X < 5 Then
                    selPoint = SelectionPoints.Left
                Else
                    selPoint = SelectionPoints.Right
                End If
            Else
                Me.Cursor = Cursors.SizeAll
            End If
            Cursor.Show()
        End If

    End Sub

    Private Sub NotePanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        bMouseIsDown = False
        ' The next drag then starts from the size this one ended with.
        origSize = Me.Size
    End Sub


    Private Sub PaintEdges()
        If g IsNot Nothing Then g.Dispose()
        g = Me.CreateGraphics
        ' Draws a gray frame and eight 3x3 red handles; for a 192x92 inner panel the corner
        ' handles sit at x 1 or 195 and y 1 or 95.
        g.DrawRectangle(Pens.DarkGray, 2, 2, InnerPanel.Width + 4, InnerPanel.Height + 4)
        g.DrawRectangle(Pens.Red, 1, 1, 3, 3)
        g.DrawRectangle(Pens.Red, InnerPanel.Width + 3, 1, 3, 3)
        g.DrawRectangle(Pens.Red, InnerPanel.Width + 3, InnerPanel.Height + 3, 3, 3)
        g.DrawRectangle(Pens.Red, 1, InnerPanel.Height + 3, 3, 3)
        g.DrawRectangle(Pens.Red, CInt(Me.Width / 2) - 1, 1, 3, 3)
        g.DrawRectangle(Pens.Red, InnerPanel.Width + 3, CInt(Me.Height / 2) - 1, 3, 3)
        g.DrawRectangle(Pens.Red, CInt(Me.Width / 2) - 1, InnerPanel.Height + 3, 3, 3)
        g.DrawRectangle(Pens.Red, 1, CInt(Me.Height / 2) - 1, 3, 3)
    End Sub

    Private Sub ClearEdges()
        Me.Refresh()
    End Sub

    Private Sub InnerPanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles InnerPanel.MouseMove
        ' The inner panel only gets mouse events where the text box leaves it uncovered; there the
        ' handles are hidden and the cursor is reset.
        ClearEdges()
        Me.Cursor = Cursors.Default
        Cursor.Show()
    End Sub

End Class
