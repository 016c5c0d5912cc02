''' <summary>
''' One line of a statement's transaction list: its date, description and amount (negative for a
''' credit).
''' </summary>
Public Class StatementLine
    Public Property [Date] As Date
    Public Property Description As String = ""
    Public Property Amount As Decimal
End Class
