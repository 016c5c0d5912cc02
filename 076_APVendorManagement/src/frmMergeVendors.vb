''' <summary>
''' Form holding a vendor reference; each Paint event hands its client rectangle to ThemeTools'
''' PaintGradient.
''' </summary>
Public Class frmMergeVendors
    Public curVendor As APClasses.Vendor = Nothing

    Private Sub frmMergeVendors_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
