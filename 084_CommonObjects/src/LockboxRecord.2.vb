''' <summary>
''' The two columns of a lockbox record row that CommonFunctions reads and no property held: the
''' record it was split from (0 for none) and the lockbox code of the bank file.
''' </summary>
Partial Public Class LockboxRecord
    Public Property ParentId As Integer
    Public Property LockboxCode As String = ""

    ''' <summary>
    ''' ExternalID as the bank knows it: left-padded with zeros to 10 characters (4521 gives
    ''' "0000004521"); a longer value is returned as it is.
    ''' </summary>
    Public Function GetExternalId() As String
        Return ExternalID.ToString().PadLeft(10, "0"c)
    End Function
End Class
