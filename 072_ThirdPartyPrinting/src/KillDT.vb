''' <summary>
''' Creating this object only calls Globals.KillDT, which disposes this library's data object (the
''' main window (005 frmMain) does so at log-out). It holds no state.
''' </summary>
Public Class KillDT
    Public Sub New()
        Globals.KillDT()
    End Sub
End Class
