''' <summary>
''' An empty class that declares no members in this file.
''' </summary>
Public Class KillDT

End Class
