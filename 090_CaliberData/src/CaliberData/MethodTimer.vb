Imports System.Reflection
Imports LoggingService

Namespace CaliberData
    ''' <summary>
    ''' Times one call of a method through MethodTimeLogger for as long as it is in use: Create
    ''' enters the method, Fault marks it failed and Dispose logs the elapsed time.
    ''' </summary>
    Friend NotInheritable Class MethodTimer
        Implements IDisposable

        Private ReadOnly mMethod As MethodBase
        Private ReadOnly mGroup As String
        Private ReadOnly mWatch As Stopwatch = Stopwatch.StartNew()

        Private Sub New(ByVal method As MethodBase, ByVal group As String)
            mMethod = method
            mGroup = group
        End Sub

        Public Shared Function Create(ByVal method As MethodBase, ByVal group As String, ByVal parameters As Object()) As MethodTimer
            MethodTimeLogger.Enter(method, group, parameters)
            Return New MethodTimer(method, group)
        End Function

        Public Sub Fault(ByVal ex As Exception)
            MethodTimeLogger.Fault(mMethod, ex)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mWatch.Stop()
            MethodTimeLogger.Log(mMethod, mWatch.ElapsedMilliseconds, mGroup)
        End Sub
    End Class
End Namespace
