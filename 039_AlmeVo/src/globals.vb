Public Module Globals
    Public gBrandName as string = "Caliber"
    ''' <summary>
    ''' Ends with a backslash, so file names can be appended directly. Computed once, when the
    ''' module first loads.
    ''' </summary>
    Public gUserSettingsPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & "Caliber" & "\"
    ''' <summary>The text of the first entry of a filter list, ID 0, that stands for every item (as the delinquency filter's "&lt;All&gt;").</summary>
    Public Const ComboAll As String = "<All>"
End Module
