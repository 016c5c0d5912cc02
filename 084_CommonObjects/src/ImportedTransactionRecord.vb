''' <summary>
''' Subtype of BillingTransactionRecord that only passes its ID to the base constructor.
''' </summary>
Public Class ImportedTransactionRecord
    Inherits BillingTransactionRecord


    Public Sub New(ByVal iBillingRecordID As Integer)

        MyBase.New(iBillingRecordID)


    End Sub

End Class
