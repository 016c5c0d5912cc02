''' <summary>
''' Adds a list of statement dates, kept as strings, to APIResponse.
''' </summary>
Public Class StatementDatesResponse
    Inherits APIResponse

    ''' <summary>
    ''' Builds an empty list, so a new response reports no dates instead of Nothing; the setter can
    ''' still replace it with Nothing.
    ''' </summary>
    Public Sub New()
        mStatementDates = New List(Of String)
    End Sub

    Private mStatementDates As List(Of String)

    Public Property StatementDates As List(Of String)
        Get
            Return mStatementDates
        End Get
        Set(value As List(Of String))
            mStatementDates = value
        End Set
    End Property

End Class
