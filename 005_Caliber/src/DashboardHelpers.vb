Public Module DashboardHelpers
    Public Sub DrawTitle(ByVal g As Graphics, ByVal title As String, Optional ByVal placementReferenceControl As Control = Nothing)
        'draws the title of the panel at upper left
        Dim gray As New SolidBrush(gDashboardShadowColor)
        Dim fore As New SolidBrush(gDashboardForeColor)
        ' Without a reference control the title sits 3 pixels from the top; otherwise it sits
        ' 41 pixels above that control.
        Dim titleTop As Integer = If(placementReferenceControl Is Nothing, 3, placementReferenceControl.Top - 41)
        ' The shadow is drawn first, one pixel right and down, so the foreground text painted
        ' after it overlaps it.
        g.DrawString(title, gDashboardTitleFont, gray, 4, titleTop + 1)
        g.DrawString(title, gDashboardTitleFont, fore, 3, titleTop)
        gray.Dispose()
        fore.Dispose()
    End Sub

    Public Function DrawToolboxHelpText(ByVal g As Graphics, ByVal parentPanel As Control, ByVal textColor As Brush) As Rectangle
        'draws the help message to the user and also returns the hit region

        Dim font As New Font("Arial", 8, FontStyle.Regular)

        'set the help text 
        Dim text As String = "(right-click to view toolboxes)"

        'determine the size of the rectangle to size the help text
        Dim size = g.MeasureString(text, font)

        ' The text ends 4 pixels from the right edge; a 300-wide panel with 150-wide text
        ' starts at x=146.
        g.DrawString(text, font, textColor, parentPanel.Width - (size.Width + 4), parentPanel.Height - 16)
        font.Dispose()

        'return click area
        Return New Rectangle(CInt(parentPanel.Width - (size.Width + 4)), parentPanel.Height - 16, CInt(size.Width), CInt(size.Height))
    End Function

End Module
