Imports System.Drawing
Imports Xunit

' Floating windows snap to one another's edges (RectIntersectStructure), and a snap reports the sides it locked.
Public Class FloatingWindowSnapTests

    ' A window dropped with its top near another's bottom edge snaps just below it, locked to that bottom edge.
    <Fact>
    Public Sub VerticalSnap_ReportsTheSideItLocked()
        Dim fixedWindow As New Caliber.RectIntersectStructure(Nothing) With {.FullRect = New Rectangle(100, 100, 200, 150)}
        Dim floating As New Caliber.RectIntersectStructure(Nothing) With {.FullRect = New Rectangle(100, 252, 200, 150)}
        Dim newY As Integer = 0, side As Caliber.LockingSide = Nothing
        Assert.True(fixedWindow.CheckForIntersectY(floating, newY, side))
        Assert.Equal(250, newY)
        Assert.Equal(Caliber.LockingContext.LockingSides.Bottom, side.LockedSide)
    End Sub
End Class
