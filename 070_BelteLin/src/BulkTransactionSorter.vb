''' <summary>
''' Compares two ARTransaction objects for sorting by ClientID descending, then PostingCodeID
''' descending, then posting date ascending at day precision, then TAcctID ascending, then
''' CostCenterID ascending. For example, clients 7 and 3 give -1, so client 7 sorts first. With the
''' same client and code, dates on the 2nd and the 1st of one month give 1. A Nothing x returns -1,
''' and otherwise a Nothing y returns 1, skipping the tie-breaks. The date step writes midnight back
''' into both objects' PostingDate, so comparing strips their times permanently. Any exception, such
''' as a failed cast, makes the pair compare equal.
''' </summary>
Public Class BulkTransactionSorter
    Implements System.Collections.IComparer

    Public Function Compare(x As Object, y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim intReturnVal As Integer = 0
        Try
            Dim xTransaction As Common_Objects.ARTransaction = Nothing
            Dim yTransaction As Common_Objects.ARTransaction = Nothing
            If x Is Nothing Then
                intReturnVal = -1
            ElseIf y Is Nothing Then
                intReturnVal = 1
            Else
                xTransaction = CType(x, Common_Objects.ARTransaction)
                yTransaction = CType(y, Common_Objects.ARTransaction)
                If xTransaction.ClientID < yTransaction.ClientID Then
                    intReturnVal = 1
                ElseIf xTransaction.ClientID > yTransaction.ClientID Then
                    intReturnVal = -1
                ElseIf xTransaction.PostingCodeID < yTransaction.PostingCodeID Then
                    intReturnVal = 1
                ElseIf xTransaction.PostingCodeID > yTransaction.PostingCodeID Then
                    intReturnVal = -1
                Else
                    xTransaction.PostingDate = New Date(xTransaction.PostingDate.Year, xTransaction.PostingDate.Month, xTransaction.PostingDate.Day, 0, 0, 0)
                    yTransaction.PostingDate = New Date(yTransaction.PostingDate.Year, yTransaction.PostingDate.Month, yTransaction.PostingDate.Day, 0, 0, 0)
                    intReturnVal = Date.Compare(xTransaction.PostingDate, yTransaction.PostingDate)
                End If
            End If
            If intReturnVal = 0 Then
                If xTransaction.TAcctID > yTransaction.TAcctID Then
                    intReturnVal = 1
                ElseIf xTransaction.TAcctID < yTransaction.TAcctID Then
                    intReturnVal = -1
                Else
                    intReturnVal = 0
                End If
            End If
            If intReturnVal = 0 Then
                If xTransaction.CostCenterID > yTransaction.CostCenterID Then
                    intReturnVal = 1
                ElseIf xTransaction.CostCenterID < yTransaction.CostCenterID Then
                    intReturnVal = -1
                Else
                    intReturnVal = 0
                End If
            End If
        Catch ex As Exception
            Return 0
        End Try
        Return intReturnVal
    End Function
End Class
