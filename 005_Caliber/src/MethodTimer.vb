Namespace Global.CodeTimers
    ''' <summary>
    ''' The scope timer frmClientAndUnitAccountSelect names CodeTimers.MethodTimer: the project's
    ''' LoggingService.MethodTimeLogger (Enter with the parameter values when made, the elapsed
    ''' time logged when disposed); LogFault records an exception against the timed method.
    ''' </summary>
    Public Class MethodTimer
        Inherits LoggingService.MethodTimeLogger

        Private ReadOnly mMethod As System.Reflection.MethodBase

        Public Sub New(method As System.Reflection.MethodBase, functionalArea As String, ParamArray parameterValues As Object())
            MyBase.New(method, functionalArea, False, parameterValues)
            mMethod = method
        End Sub

        Public Sub LogFault(ex As Exception)
            LoggingService.MethodTimeLogger.Fault(mMethod, ex)
        End Sub
    End Class
End Namespace
