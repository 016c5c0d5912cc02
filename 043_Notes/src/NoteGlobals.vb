''' <summary>
''' Holds one shared CaliberData.Data for the program: reading DT creates it on first use, the
''' setter can replace it, and KillDT disposes and clears it; constructing the KillDT class runs
''' that same teardown.
''' </summary>
Module Globals
    Dim WithEvents gdt As CaliberData.Data
    Property DT As CaliberData.Data
        Get
            If gdt Is Nothing Then gdt = New CaliberData.Data
            Return gdt
        End Get
        Set(ByVal NewDT As CaliberData.Data)
            gdt = NewDT
        End Set
    End Property
    Public Sub KillDT()
        If gdt IsNot Nothing Then
            gdt.Dispose()
            gdt = Nothing
        End If
    End Sub
End Module

Public Class KillDT
    Public Sub New()
        Globals.KillDT()
    End Sub
End Class
