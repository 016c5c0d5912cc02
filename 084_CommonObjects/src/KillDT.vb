''' <summary>
''' Constructing an instance only calls Globals.KillDT; the object holds no state.
''' </summary>
Public Class KillDT
	Public Sub New()
		Globals.KillDT()
	End Sub
End Class
