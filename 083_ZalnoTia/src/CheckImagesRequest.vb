''' <summary>
''' Identifies one check image by account, amount, post date, trace and check number.
''' </summary>
Public Class CheckImagesRequest
    Public Property AccountNumber As Long
    Public Property CheckAmount As Decimal
    Public Property PostDate As String
    Public Property TraceNumber As Long
    Public Property CheckNumber As Integer
End Class
