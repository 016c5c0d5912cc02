''' <summary>
''' Pairs an account number with a status, both kept as strings.
''' </summary>
Public Class AccountRecord

    Public Property AccountNumber As String
    Public Property AccountStatus As String

End Class
