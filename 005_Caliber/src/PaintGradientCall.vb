' The forms call PaintGradient bare. Common_Objects holds a module Functions with that name that is
' Friend to its part, and a file that imports Common_Objects stops there; this module stands nearer
' than the imports, so the bare name reaches the theme's painter (ThemeTools.Functions).
Friend Module PaintGradientCall

    Friend Sub PaintGradient(ByVal rect As Rectangle, ByRef e As PaintEventArgs)
        ThemeTools.Functions.PaintGradient(rect, e)
    End Sub

    Friend Sub PaintGradient(ByVal rect As Rectangle, ByRef e As PaintEventArgs, ByVal gradientType As ThemeTools.Functions.GradientTypes)
        ThemeTools.Functions.PaintGradient(rect, e, gradientType)
    End Sub

End Module
