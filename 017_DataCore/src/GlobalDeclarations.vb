' Holds the shared Data connection as gDT. KillDT disposes and clears it, and constructing a
' KillDT object does the same.
Option Explicit On
Option Strict On

Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports CaliberObjectTypes

Module Globals

    Private mDt As Data = Nothing
    Public Sub KillDT()
        If mDt IsNot Nothing Then
            mDt.Dispose()
            mDt = Nothing
        End If

    End Sub

    Public Property gDT() As Data
        Get
            Return mDt
        End Get
        Set(ByVal Value As Data)
            mDt = Value
        End Set
    End Property
End Module
Public Class KillDT
    Public Sub New()
        Globals.KillDT()
    End Sub
End Class
