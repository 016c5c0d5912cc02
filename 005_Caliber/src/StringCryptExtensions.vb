Imports System.Runtime.CompilerServices

''' <summary>
''' The forms from the Telmevia folder encrypt and decrypt stored values as text.DECRYPT64 and
''' text.ENCRYPT64: the program's own SharedObjects.Functions.DECRYPT64/ENCRYPT64.
''' </summary>
Public Module StringCryptExtensions
    <Extension()>
    Public Function DECRYPT64(ByVal str As String) As String
        Return SharedObjects.Functions.DECRYPT64(str)
    End Function

    <Extension()>
    Public Function ENCRYPT64(ByVal str As String) As String
        Return SharedObjects.Functions.ENCRYPT64(str)
    End Function
End Module
