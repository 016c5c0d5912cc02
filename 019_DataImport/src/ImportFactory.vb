''' <summary>
''' Makes the saved import definitions of the data host that a Core points at.
''' </summary>
Public Class ImportFactory
    Private ReadOnly mCore As DataCore.Core

    Public Sub New(core As DataCore.Core)
        mCore = core
    End Sub
End Class
