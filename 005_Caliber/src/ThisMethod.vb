Imports System.Runtime.CompilerServices

Namespace Base.Logging

    ''' <summary>
    ''' The functional area the calling method's timings are logged under: "Shared." and the name of
    ''' the class the method belongs to (frmPassesBadgesKeys logs as "Shared.frmPassesBadgesKeys").
    ''' </summary>
    Public NotInheritable Class ThisMethod
        Public Shared ReadOnly Property Area As String
            <MethodImpl(MethodImplOptions.NoInlining)>
            Get
                Dim caller As System.Reflection.MethodBase = New StackFrame(1).GetMethod()
                Return "Shared." & caller.DeclaringType.Name
            End Get
        End Property
    End Class

End Namespace
