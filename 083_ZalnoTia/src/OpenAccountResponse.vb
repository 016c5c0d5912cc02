''' <summary>
''' Adds the opened account and a list of error records to APIResponse. Neither member is created
''' here, so both may be Nothing.
''' </summary>
Public Class OpenAccountResponse
    Inherits APIResponse
    Private _Account As AccountRecord

    Public Property Account As AccountRecord
        Get
            Return _Account
        End Get
        Set
            _Account = Value
        End Set
    End Property

    Private _Errors As List(Of ErrorRecord)

    Public Property Errors As List(Of ErrorRecord)
        Get
            Return _Errors
        End Get
        Set
            _Errors = Value
        End Set
    End Property


End Class
