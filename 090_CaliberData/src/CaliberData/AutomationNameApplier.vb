Namespace ControlsLib
    ''' <summary>
    ''' Gives every control of a form an accessible name, so UI automation and screen readers can
    ''' find it: one already set is kept, else the control's text, else its Name.
    ''' </summary>
    Public NotInheritable Class AutomationNameApplier
        Private Sub New()
        End Sub

        Public Shared Sub Apply(ByVal root As Control)
            If root Is Nothing Then Return
            For Each c As Control In root.Controls
                If String.IsNullOrEmpty(c.AccessibleName) Then
                    c.AccessibleName = If(String.IsNullOrWhiteSpace(c.Text) OrElse TypeOf c Is TextBoxBase, c.Name, c.Text.Replace("&", ""))
                End If
                Apply(c)
            Next
        End Sub
    End Class
End Namespace
