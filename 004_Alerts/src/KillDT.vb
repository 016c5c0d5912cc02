''' <summary>
''' Constructing an instance calls Globals.KillDT; the class keeps no state and exposes nothing
''' else.
''' </summary>
Public Class KillDT

#Region "Properties"


#End Region

#Region "Constructors"

    Public Sub New()
        Globals.KillDT()

    End Sub

#End Region

#Region "Locals"


#End Region

#Region "Public Methods"

#End Region

End Class
