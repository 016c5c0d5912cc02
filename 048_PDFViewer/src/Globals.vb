' Process-wide state shared across the viewer: a data-access object created on first read, the
' current user, and brand flags. Reading DT creates the object and sets gCaliberExpress; KillDT
' disposes it so the next read builds a fresh one.
Option Strict On
Option Explicit On
Imports SharedObjects

Friend Module Globals
    Private gDT As CaliberData.Data
    Property DT As CaliberData.Data
        Get
            If gDT Is Nothing Then
                gDT = New CaliberData.Data
                ' This flag is refreshed only when DT creates the object, not when a value is
                ' assigned through the setter.
                gCaliberExpress = gDT.IsCaliberExpress(True)
            End If
            Return gDT
        End Get
        Set(ByVal Value As CaliberData.Data)
            gDT = Value
        End Set
    End Property

    Sub KillDT()
        If gDT IsNot Nothing Then
            gDT.Dispose()
            gDT = Nothing
        End If
    End Sub

    Public gUser As Usr

    Public gCaliberExpress As Boolean = False
    Public gBrandName As String = "Caliber"

End Module
