' Wires the TIFF viewer form's page-menu and button handlers to its selection, redraw and reset
' routines, and defines NotePanel, a yellow note with a borderless multiline text box that the
' user can drag and resize over the form's image panel. NotePanel's mouse handlers share state.
' MouseDown records the screen start point and offset. MouseMove either picks a cursor and handle
' from where the pointer is on the border strip, or moves and resizes the note according to that
' cursor. MouseUp keeps the new size as the base for the next drag.
Imports System.IO
Imports APClasses
Imports APApplicationLayer
Imports APBase
Imports ControlsLib
Imports LoggingService
Imports DevExpress.Utils
Imports Reports

Partial Public Class frmTiffViewer
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Signature for a handler that receives a file path string.
    ''' </summary>
    Public Delegate Sub AttachedInvoiceEventHandler(ByVal [file] As String)

    ''' <summary>
    ''' Signature for a handler that takes no arguments.
    ''' </summary>
    Public Delegate Sub ClosedTiffViewerEventHandler()

    Private Sub popPagesSelectCurrentPage_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPagesSelectCurrentPage.ItemClick
    End Sub

    ''' <summary>
    ''' Marks every page selected, then redraws the current page so the change shows.
    ''' </summary>
    Private Sub popPagesSelectAll_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPagesSelectAll.ItemClick
        SelectAll(True)
        ShowPage()
    End Sub

    ''' <summary>
    ''' Clears every page selection, then redraws the current page.
    ''' </summary>
    Private Sub popPagesDeselectAll_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPagesDeselectAll.ItemClick
        SelectAll(False)
        ShowPage()
    End Sub

    Private Sub popPagesClear_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPagesClear.ItemClick
        ResetForm()
    End Sub

    ''' <summary>
    ''' Sets Cancel before closing, so a caller that opened the form with ShowDialog gets Cancel
    ''' back.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ResetForm()
    End Sub

End Class

Public Class NotePanel
    Inherits System.Windows.Forms.Panel

    ''' <summary>
    ''' True between MouseDown and MouseUp; it decides whether MouseMove drags the note or only
    ''' updates the cursor.
    ''' </summary>
    Private bMouseIsDown As Boolean = False

    ''' <summary>
    ''' Replaced with a new CreateGraphics object on each PaintEdges call, after the old one is
    ''' disposed.
    ''' </summary>
    Private g As Graphics


    Public WithEvents InnerPanel As New Panel
    Public WithEvents txtNote As New BMMultiLineTextBox

    ''' <summary>
    ''' Screen point of the mouse press; Offset below is that point's distance from the note's
    ''' top-left corner.
    ''' </summary>
    Private StartLocation As Point
    Private Offset As Point

    Public Enum SelectionPoints
        TopLeft
        Top
        TopRight
        Right
        BottomRight
        Bottom
        BottomLeft
        Left
    End Enum

    ''' <summary>
    ''' Chosen by MouseMove while no button is down and read while dragging; origSize is the size
    ''' that resizes start from.
    ''' </summary>
    Private selPoint As SelectionPoints
    Private origSize As Size

    ''' <summary>
    ''' True while the note's text box has focus.
    ''' </summary>
    ReadOnly Property IsEditing() As Boolean
        Get
            Return txtNote.Focused
        End Get

    End Property

    ''' <summary>
    ''' Insets the inner panel 4 px on each side. For a 200x100 note, the inner panel is 192x92 at
    ''' (4,4). The text box fills the inner panel, so the note only gets mouse events on that 4 px
    ''' border strip.
    ''' </summary>
    Public Sub New(ByVal sz As Size)

        Me.Size = sz
        origSize = sz
        Me.g = Me.CreateGraphics
        Me.BackColor = Color.LightGoldenrodYellow

        With Me.InnerPanel

            .Size = New Size(Me.Width - 8, Me.Height - 8)
            .Location = New Point(4, 4)
            .BackColor = Color.LightGoldenrodYellow
            .Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right

        End With

        With Me.txtNote

            .Size = Me.InnerPanel.Size
            .MultiLine = True
            .BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            .BackColor = Me.InnerPanel.BackColor
            .Dock = DockStyle.Fill
            Me.InnerPanel.Controls.Add(Me.txtNote)

            Me.txtNote.BringToFront()

        End With

        Me.Controls.Add(Me.InnerPanel)
        Me.InnerPanel.BringToFront()

    End Sub

    Private Sub NotePanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown

        bMouseIsDown = True
        StartLocation = Me.PointToScreen(e.Location)
        ' If the note's origin is at screen (300,200) and the press is at (303,250), Offset is
        ' (3,50).
        Offset = New Point(StartLocation.X - Me.PointToScreen(New Point(0, 0)).X, StartLocation.Y - Me.PointToScreen(New Point(0, 0)).Y)

    End Sub

    Private Sub NotePanel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave

        Me.ClearEdges()

    End Sub

    Private Sub NotePanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove

        ' Redraws the handles on every move, because anything drawn through CreateGraphics is lost
        ' on the next repaint.
        Me.PaintEdges()

        If bMouseIsDown Then

            Dim ptCurr As Point = Me.PointToScreen(e.Location)
            Dim ptNew As Point = New Point(ptCurr.X - Me.Offset.X, ptCurr.Y - Me.Offset.Y)

            ' The cursor chosen while hovering picks the action: SizeAll moves the whole note, the
            ' others resize from the selected handle.
            Select Case Me.Cursor
                Case Cursors.SizeAll

                    ' Converts the note's new screen origin into pnlImage client coordinates. This
                    ' requires the top-level control to be a frmTiffViewer, or the cast throws.
                    Me.Location = CType(Me.TopLevelControl, frmTiffViewer).pnlImage.PointToClient(ptNew)

                Case Cursors.SizeWE

                    If selPoint = SelectionPoints.Left Then

                        Me.Location = New Point(CType(Me.TopLevelControl, frmTiffViewer).pnlImage.PointToClient(ptNew).X, Me.Top)
                        ' The width grows by Offset.X plus the leftward drag. With origSize.Width
                        ' 100, Offset.X 3 and a drag 10 px left, the new width is 113 and the left
                        ' edge follows the pointer.
                        Me.Size = New Size(origSize.Width + (StartLocation.X - ptNew.X), origSize.Height)

                    ElseIf selPoint = SelectionPoints.Right Then

                        Me.Size = New Size(origSize.Width * 2 + (ptNew.X - StartLocation.X), origSize.Height)

                    End If

                Case Cursors.SizeNS

                    If selPoint = SelectionPoints.Top Then

                        Me.Location = New Point(Me.Left, CType(Me.TopLevelControl, frmTiffViewer).pnlImage.PointToClient(ptNew).Y)
                        Me.Size = New Size(origSize.Width, origSize.Height + (StartLocation.Y - ptNew.Y))

                    ElseIf selPoint = SelectionPoints.Bottom Then

                        Me.Size = New Size(origSize.Width, origSize.Height * 2 + (ptNew.Y - StartLocation.Y))

                    End If

                Case Cursors.SizeNWSE

                    If selPoint = SelectionPoints.TopLeft Then

                        Me.Location = New Point(CType(Me.TopLevelControl, frmTiffViewer).pnlImage.PointToClient(ptNew).X, CType(Me.TopLevelControl, frmTiffViewer).pnlImage.PointToClient(ptNew).Y)
                        Me.Size = New Size(origSize.Width + (StartLocation.X - ptNew.X), origSize.Height + (StartLocation.Y - ptNew.Y))

                    ElseIf selPoint = SelectionPoints.BottomRight Then

                        Me.Size = New Size(origSize.Width * 2 + (ptNew.X - StartLocation.X), origSize.Height * 2 + (ptNew.Y - StartLocation.Y))

                    End If

                Case Cursors.SizeNESW

                    If selPoint = SelectionPoints.TopRight Then

                        Me.Location = New Point(Me.Left, CType(Me.TopLevelControl, frmTiffViewer).pnlImage.PointToClient(ptNew).Y)
                        Me.Size = New Size(origSize.Width * 2 + (ptNew.X - StartLocation.X), origSize.Height + (StartLocation.Y - ptNew.Y))

                    ElseIf selPoint = SelectionPoints.BottomLeft Then

                        Me.Location = New Point(CType(Me.TopLevelControl, frmTiffViewer).pnlImage.PointToClient(ptNew).X, Me.Top)
                        Me.Size = New Size(origSize.Width + (StartLocation.X - ptNew.X), origSize.Height * 2 + (ptNew.Y - StartLocation.Y))

                    End If

            End Select

            ' Repaints the image panel so the area the note moved off or resized from is redrawn.
            CType(Me.TopLevelControl, frmTiffViewer).pnlImage.Refresh()

        Else

            ' Hit-tests the border. A corner zone is within 5 px of the top or left, or past the
            ' inner panel's width or height. And binds tighter than Or. For a 200x100 note, a
            ' point at (196,96) selects BottomRight.
            If e.X < 5 And e.Y < 5 Or e.X > Me.InnerPanel.Width And e.Y > Me.InnerPanel.Height Then

                Me.Cursor = Cursors.SizeNWSE
                If e.X < 5 And e.Y < 5 Then selPoint = SelectionPoints.TopLeft Else selPoint = SelectionPoints.BottomRight

            ElseIf e.X > Me.InnerPanel.Width And e.Y < 5 Or e.X < 5 And e.Y > Me.InnerPanel.Height Then

                Me.Cursor = Cursors.SizeNESW
                If e.X > Me.InnerPanel.Width And e.Y < 5 Then selPoint = SelectionPoints.TopRight Else selPoint = SelectionPoints.BottomLeft

            ElseIf e.X > (Me.Width / 2) - 4 And e.X < (Me.Width / 2) + 4 And (e.Y < 5 Or e.Y > Me.InnerPanel.Height) Then

                Me.Cursor = Cursors.SizeNS
                If e.Y < 5 Then selPoint = SelectionPoints.Top Else selPoint = SelectionPoints.Bottom

            ElseIf (e.X < 5 Or e.X > Me.InnerPanel.Width) And e.Y > (Me.Height / 2) - 4 And e.Y < (Me.Height / 2) + 4 Then

                Me.Cursor = Cursors.SizeWE
                If e.X < 5 Then selPoint = SelectionPoints.Left Else selPoint = SelectionPoints.Right

            Else

                ' Elsewhere on the border, the note is moved rather than resized, and selPoint
                ' keeps its last value.
                Me.Cursor = Cursors.SizeAll

            End If

            Cursor.Show()

        End If
    End Sub

    Private Sub NotePanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp

        bMouseIsDown = False
        ' Stores the finished size so the next resize starts from it.
        origSize = Me.Size

    End Sub

    ''' <summary>
    ''' Draws a gray frame and eight 3x3 red handles at the corners and edge midpoints, matching the
    ''' zones that MouseMove tests.
    ''' </summary>
    Private Sub PaintEdges()

        If Me.g IsNot Nothing Then Me.g.Dispose()
        Me.g = Me.CreateGraphics

        Me.g.DrawRectangle(Pens.DarkGray, 2, 2, Me.InnerPanel.Width + 4, Me.InnerPanel.Height + 4)

        Me.g.DrawRectangle(Pens.Red, 1, 1, 3, 3)
        Me.g.DrawRectangle(Pens.Red, Me.InnerPanel.Width + 3, 1, 3, 3)
        Me.g.DrawRectangle(Pens.Red, Me.InnerPanel.Width + 3, Me.InnerPanel.Height + 3, 3, 3)
        Me.g.DrawRectangle(Pens.Red, 1, Me.InnerPanel.Height + 3, 3, 3)

        Me.g.DrawRectangle(Pens.Red, CInt(Me.Width / 2) - 1, 1, 3, 3)
        Me.g.DrawRectangle(Pens.Red, Me.InnerPanel.Width + 3, CInt(Me.Height / 2) - 1, 3, 3)
        Me.g.DrawRectangle(Pens.Red, CInt(Me.Width / 2) - 1, Me.InnerPanel.Height + 3, 3, 3)
        Me.g.DrawRectangle(Pens.Red, 1, CInt(Me.Height / 2) - 1, 3, 3)

    End Sub

    ''' <summary>
    ''' Repainting the note erases the handles that PaintEdges drew directly.
    ''' </summary>
    Private Sub ClearEdges()

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Moving onto the inner area hides the handles and restores the default cursor, so the handles
    ''' show only while the pointer is on the border strip.
    ''' </summary>
    Private Sub InnerPanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles InnerPanel.MouseMove

        Me.ClearEdges()
        Me.Cursor = Cursors.Default
        Cursor.Show()

    End Sub

End Class
