''' <summary>
''' Exception that carries a numeric status code and, optionally, the error records behind it. One
''' constructor takes a code and message directly. The other builds both from an error list, using
''' only the first record.
''' </summary>
Public Class ResponseException
    Inherits Exception
    Private Property _statusCode As Integer

    Private Property _errors As List(Of ErrorRecord)

    ''' <summary>
    ''' Returns 0 when the error-list constructor got Nothing or an empty list.
    ''' </summary>
    Public ReadOnly Property StatusCode() As Integer
        Get
            Return _statusCode
        End Get
    End Property
    ''' <summary>
    ''' Stays Nothing when the code-and-message constructor is used.
    ''' </summary>
    Public ReadOnly Property Errors() As List(Of ErrorRecord)
        Get
            Return _errors
        End Get
    End Property

    Public Sub New(ByVal statusCode As Integer, ByVal message As String)
        MyBase.New(message)
        _statusCode = statusCode
    End Sub


    Public Sub New(ByVal errors As List(Of ErrorRecord))
        MyBase.New(GetMessageFromErrors(errors))
        If errors IsNot Nothing AndAlso errors.Count > 0 Then
            _statusCode = errors(0).Code
        End If
        _errors = errors
    End Sub

    ''' <summary>
    ''' Only errors(0) goes into the message. For example, Code 400 and Message "Bad" give " 400:
    ''' Bad", with a leading space. Nothing and an empty list both give the same fixed text.
    ''' </summary>
    Private Shared Function GetMessageFromErrors(errors As List(Of ErrorRecord))
        If errors Is Nothing Then
            Return "Error processing request. No further information is available."
        ElseIf errors.Count = 0 Then
            Return "Error processing request. No further information is available."
        Else
            Return $" {errors(0).Code}: {errors(0).Message}"
        End If
    End Function

End Class
