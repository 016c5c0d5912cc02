Public Module Globals
    Public gBrandName as string = "Caliber"
    ''' <summary>
    ''' Ends with a backslash, so file names can be appended directly. Computed once, when the
    ''' module first loads.
    ''' </summary>
    Public gUserSettingsPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & "Caliber" & "\"
End Module
