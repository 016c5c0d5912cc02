''' <summary>
''' The panel the task viewer paints its time grid and task blocks on: double-buffered and
''' repainted on resize, so the blocks redraw without flicker.
''' </summary>
Public Class PlannerPanel
    Inherits Panel

    Public Sub New()
        MyBase.New()
        Me.DoubleBuffered = True
        Me.ResizeRedraw = True
    End Sub
End Class
