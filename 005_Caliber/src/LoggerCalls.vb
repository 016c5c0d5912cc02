Imports System.Reflection

Namespace Logger

    ''' <summary>
    ''' The delinquency viewer's names for LoggingService.MethodTimeLogger's Enter, Fault and Log,
    ''' called as Logger.X (this namespace, which also holds the printing part's LogMethodAttribute).
    ''' </summary>
    Public Module LoggerCalls

        ''' <summary>
        ''' Opens the method's frame as Enter does; for work that runs with no current client, so it
        ''' names none.
        ''' </summary>
        Public Sub EnterIgnoreMissingClientData(method As MethodBase, functionalArea As String, Optional parameterValues As Object() = Nothing)
            LoggingService.MethodTimeLogger.Enter(method, functionalArea, If(parameterValues, New Object() {}))
        End Sub

        Public Sub Fault(method As MethodBase, ex As Exception)
            LoggingService.MethodTimeLogger.Fault(method, ex)
        End Sub

        Public Sub Log(method As MethodBase, milliseconds As Long, functionalArea As String)
            LoggingService.MethodTimeLogger.Log(method, milliseconds, functionalArea)
        End Sub

    End Module

End Namespace
