''' <summary>
''' Adds an array of TransactionCode records to APIResponse; the array starts as Nothing.
''' </summary>
Public Class TransactionCodeResponse
    Inherits APIResponse
    Private _TransactionCodes() As TransactionCode

    Public Property TransactionCodes() As TransactionCode()
        Get
            Return _TransactionCodes
        End Get
        Set
            _TransactionCodes = Value
        End Set
    End Property

End Class
