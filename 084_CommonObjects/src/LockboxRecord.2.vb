''' <summary>
''' The two columns of a lockbox record row that CommonFunctions reads and no property held: the
''' record it was split from (0 for none) and the lockbox code of the bank file.
''' </summary>
Partial Public Class LockboxRecord
    Public Property ParentId As Integer
    Public Property LockboxCode As String = ""
End Class
