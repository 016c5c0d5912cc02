''' <summary>
''' Draws a horizontal ruler with a gray border, a dim gray marker line at X, and seventy tick
''' marks. The ticks are spaced along the larger of Width and VirtualWidth and shifted right by
''' StartX. Setting X repaints only narrow strips at the old and new marker positions, while a
''' resize repaints everything. VirtualWidth and StartX are only stored, so they show at the next
''' paint.
''' </summary>
Public Class ucHRuler
    Private mX As Integer
    Private rectX As New Rectangle(0, 0, 0, 0)
    Private mVirtualWidth As Integer
    Private mStartX As Integer = 0

    Public Property X() As Integer
        Get
            Return mX
        End Get
        Set(ByVal value As Integer)
            ' The strip saved at the previous setting and the strip around the new position are
            ' repainted now, and the new strip is saved for the next change.
            mX = value
            'Invalidate does not take effect until refresh (or update)
            Invalidate(rectX)
            ' Three pixels wide and full height, centered on the marker: X = 50 covers columns 49
            ' to 51.
            rectX = New Rectangle(mX - 1, 0, 3, Height)
            Invalidate(rectX)
            Update()
        End Set
    End Property

    Public Property VirtualWidth() As Integer
        Get
            Return mVirtualWidth
        End Get
        Set(ByVal value As Integer)
            mVirtualWidth = value
        End Set
    End Property

    Public Property StartX() As Integer
        Get
            Return mStartX
        End Get
        Set(ByVal value As Integer)
            mStartX = value
        End Set
    End Property

    Private Sub ucHRuler_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Draw the box...
        Dim f As New Font("Calibri", 7, FontStyle.Regular)
        ' Pixels per tick step: with Width 340 and a smaller VirtualWidth, scale is 5, so tick 8
        ' lands at 40 plus StartX.
        Dim scale As Decimal = Math.Max(mVirtualWidth, Width) / 68
        e.Graphics.DrawRectangle(Pens.DarkGray, 0, 0, Width - 1, Height - 1)
        ' Draw the target line...
        e.Graphics.DrawLine(Pens.DimGray, mX, 0, mX, Height - 1)
        ' Every 8th tick gets short marks at both edges and a label, every other 4th a line inset
        ' 3 pixels, and the rest lines inset 5.
        For i = 1 To 70
            If i Mod 8 = 0 Then
                e.Graphics.DrawLine(Pens.Black, CSng(i * scale + mStartX), 0, CSng(i * scale + mStartX), 1)
                ' Label is the count of major ticks (tick 16 shows 2), centered on the tick by
                ' subtracting half its measured width.
                e.Graphics.DrawString(Int(i / 8), f, Brushes.Black, CSng(i * scale) - e.Graphics.MeasureString(Int(i / 8), f).Width / 2 + mStartX, 1)
                e.Graphics.DrawLine(Pens.Black, CSng(i * scale + mStartX), Height - 2, CSng(i * scale + mStartX), Height - 1)
            ElseIf i Mod 4 = 0 Then
                e.Graphics.DrawLine(Pens.Black, CSng(i * scale + mStartX), 3, CSng(i * scale + mStartX), Height - 3)
            Else
                e.Graphics.DrawLine(Pens.Black, CSng(i * scale + mStartX), 5, CSng(i * scale + mStartX), Height - 5)
            End If
        Next
        f.Dispose()
    End Sub

    Private Sub ucHRuler_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ' Scale depends on Width, so the whole ruler is redrawn rather than just the marker strip.
        Refresh()
    End Sub
End Class
