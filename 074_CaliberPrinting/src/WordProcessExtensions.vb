Imports System.Runtime.CompilerServices

Module WordProcessExtensions
    ''' <summary>A tracked Word process may be ended while it is found and still running.</summary>
    <Extension()>
    Public Function IsKillable(wp As Common_Objects.WordProcess) As Boolean
        Return wp.Process IsNot Nothing AndAlso Not wp.Process.HasExited
    End Function
End Module
