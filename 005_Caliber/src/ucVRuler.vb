''' <summary>
''' Draws a vertical ruler with a gray border, a dim gray marker line at Y, and ninety tick marks.
''' The ticks are spaced down the larger of Height and VirtualHeight and shifted down by StartY.
''' Setting Y repaints the old marker strip at once and leaves the new one pending until the next
''' paint, while a resize repaints everything. VirtualHeight and StartY are only stored and take
''' effect at the next paint.
''' </summary>
Public Class ucVRuler
    Private mY As Integer
    Private rectY As New Rectangle(0, 0, 0, 0)
    Private mVirtualHeight As Integer
    Private mStartY As Integer = 0

    Public Property Y() As Integer
        Get
            Return mY
        End Get
        Set(ByVal value As Integer)
            ' The strip saved at the previous setting is repainted now, then the strip around the
            ' new position is saved for the next change and marked for repainting.
            mY = value
            'Invalidate does not take effect until refresh (or update)
            Invalidate(rectY)
            Update()
            ' Full width and three pixels tall, centered on the marker: Y = 20 covers rows 19 to
            ' 21.
            rectY = New Rectangle(0, mY - 1, Width, 3)
            Invalidate(rectY)
        End Set
    End Property

    Public Property VirtualHeight() As Integer
        Get
            Return mVirtualHeight
        End Get
        Set(ByVal value As Integer)
            mVirtualHeight = value
        End Set
    End Property

    Public Property StartY() As Integer
        Get
            Return mStartY
        End Get
        Set(ByVal value As Integer)
            mStartY = value
        End Set
    End Property

    Private Sub ucHRuler_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Draw the box...
        Dim f As New Font("Calibri", 7, FontStyle.Regular)
        ' Pixels per tick step: Height 440 with a smaller VirtualHeight gives 5, so tick 8 sits at
        ' 40 plus StartY.
        Dim scale As Decimal = Math.Max(mVirtualHeight, Height) / 88
        e.Graphics.DrawRectangle(Pens.DarkGray, 0, 0, Width - 1, Height - 1)
        ' Draw the target line...
        e.Graphics.DrawLine(Pens.DimGray, 0, mY, Width - 1, mY)
        ' Every 8th tick gets short marks at both edges and a label, every other 4th a line inset
        ' 3 pixels, and the rest lines inset 5.
        For i = 1 To 90
            If i Mod 8 = 0 Then
                e.Graphics.DrawLine(Pens.Black, 0, CSng(i * scale + mStartY), 1, CSng(i * scale + mStartY))
                ' Label centered across the width and vertically on its tick, using its measured
                ' width and height.
                e.Graphics.DrawString(Int(i / 8), f, Brushes.Black, (Width - e.Graphics.MeasureString(Int(i / 8), f).Width) / 2, CSng(i * scale) - e.Graphics.MeasureString(Int(i / 8), f).Height / 2 + mStartY)
                e.Graphics.DrawLine(Pens.Black, Width - 2, CSng(i * scale + mStartY), Width - 1, CSng(i * scale + mStartY))
            ElseIf i Mod 4 = 0 Then
                e.Graphics.DrawLine(Pens.Black, 3, CSng(i * scale + mStartY), Width - 3, CSng(i * scale + mStartY))
            Else
                e.Graphics.DrawLine(Pens.Black, 5, CSng(i * scale + mStartY), Width - 5, CSng(i * scale + mStartY))
            End If
        Next
        f.Dispose()
    End Sub

    Private Sub ucHRuler_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ' Scale depends on Height, so the whole ruler is redrawn rather than just the marker
        ' strip.
        Refresh()
    End Sub
End Class
