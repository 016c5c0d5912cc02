''' <summary>
''' Logging of a handler's failure, as the email alert form's handlers report one: where it
''' happened, its message and stack trace, who was signed in and when the handler started.
''' </summary>
Public Module ExceptionLogging

    ''' <summary>
    ''' The signed-in user's name, or "" before anyone has signed in.
    ''' </summary>
    Public ReadOnly Property gsCurrentLoggedInUser As String
        Get
            If SharedObjects.Globals.gUsr Is Nothing Then Return ""
            Return SharedObjects.Globals.gUsr.Username
        End Get
    End Property

    Public Sub LogException(source As String, message As String, stackTrace As String, userName As String, started As DateTime)
        Serilog.Log.Error("{Source} failed for {User} after {Elapsed} ms: {Message}{NewLine}{StackTrace}",
                          source, userName, CLng((Now - started).TotalMilliseconds), message, Environment.NewLine, stackTrace)
    End Sub

End Module
