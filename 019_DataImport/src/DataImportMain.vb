' Pairs an output name with its result string, and runs Globals.KillDT whenever a KillDT is
' constructed.
Imports SELLATECClasses
Imports SELLATECClasses.DatabaseFunctions
Imports DevExpress.Utils.Drawing
Imports CommonClasses
Imports System.ComponentModel

'This class documents the transformed output that is being returned by the transform
Public Class TransformOutput
    ''' <summary>
    ''' Set only in the constructor, so both read-only properties stay fixed after creation.
    ''' </summary>
    Private mTROutputName As String = ""
    Private mTRResult As String = ""
    Public Sub New(ByVal sOutputName As String, ByVal sResult As String)
        mTROutputName = sOutputName
        mTRResult = sResult
    End Sub
    Public ReadOnly Property OutputName() As String
        Get
            Return mTROutputName
        End Get
    End Property
    Public ReadOnly Property Result() As String
        Get
            Return mTRResult
        End Get
    End Property
End Class

Public Class KillDT
    ''' <summary>
    ''' Construction itself is the effect; the object has no other members.
    ''' </summary>
    Public Sub New()
        Globals.KillDT()
    End Sub

End Class
