' Panel that skips background painting at run time but keeps it in the designer.
Imports System.Windows.Forms

Public Class NoPaintPanel : Inherits Panel

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' None!
        If Me.DesignMode Then
            MyBase.OnPaintBackground(e)
        End If

    End Sub

End Class
