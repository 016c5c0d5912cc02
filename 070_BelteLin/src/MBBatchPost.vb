''' <summary>
''' Batch post settings whose holdForFunding flag starts as True.
''' </summary>
Class MBBatchPost
    Public Property holdForFunding As Boolean = True
End Class
