Namespace Logger

    ''' <summary>
    ''' The letter and owner-account forms' names for writing a message to the application's log
    ''' (Serilog's shared Log), called as Logger.X.
    ''' </summary>
    Public Module LoggerMessages

        Public Sub Information(messageTemplate As String, ParamArray propertyValues As Object())
            Serilog.Log.Information(messageTemplate, propertyValues)
        End Sub

        ''' <summary>Information under its short name.</summary>
        Public Sub Info(messageTemplate As String, ParamArray propertyValues As Object())
            Serilog.Log.Information(messageTemplate, propertyValues)
        End Sub

        Public Sub Fatal(messageTemplate As String, ParamArray propertyValues As Object())
            Serilog.Log.Fatal(messageTemplate, propertyValues)
        End Sub

    End Module

End Namespace
