''' <summary>
''' Turns on double buffering for a DevExpress panel in its constructor, so repaints draw off-screen
''' first and flicker less.
''' </summary>
Public Class DoubleBufferedPanel
    Inherits DevExpress.XtraEditors.PanelControl

    Public Sub New()
        Me.DoubleBuffered = True
    End Sub

    Protected Overloads Overrides Property DoubleBuffered() As Boolean
        Get
            Return MyBase.DoubleBuffered
        End Get
        Set(ByVal value As Boolean)
            MyBase.DoubleBuffered = value
        End Set
    End Property
End Class
