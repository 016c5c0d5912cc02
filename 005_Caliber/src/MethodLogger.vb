Imports System.Reflection

''' <summary>
''' The violation viewer's names for LoggingService.MethodTimeLogger's timing: LogWith opens the
''' method's frame for a Using block, LogFault marks it faulted.
''' </summary>
Public Module MethodLogger
    Public Function LogWith(method As MethodBase, sAreas As String, ParamArray parameterValues() As Object) As LoggingService.MethodTimeLogger
        Return LoggingService.MethodTimeLogger.Scope(method, sAreas, parameterValues)
    End Function

    Public Sub LogFault(method As MethodBase, ex As Exception)
        LoggingService.MethodTimeLogger.Fault(method, ex)
    End Sub
End Module
