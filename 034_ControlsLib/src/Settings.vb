''' <summary>
''' Holds the shared row height constant, 22, for layout code.
''' </summary>
Module Settings
    Public Const mRowHeight As Integer = 22

End Module
