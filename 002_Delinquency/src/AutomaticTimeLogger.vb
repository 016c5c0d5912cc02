Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports LoggingService

''' <summary>
''' Times the method that creates it, for a Using block: opens the method's frame in the method
''' timer (MethodTimeLogger.Enter) under the functional area given, and logs the elapsed time when
''' disposed.
''' </summary>
Public NotInheritable Class AutomaticTimeLogger
    Implements IDisposable

    Private ReadOnly mMethod As MethodBase
    Private ReadOnly mArea As String
    Private ReadOnly mWatch As Stopwatch
    Private mDisposed As Boolean

    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Sub New(ByVal functionalArea As String)
        mMethod = New StackFrame(1).GetMethod()
        mArea = If(functionalArea, "")
        If mMethod IsNot Nothing Then MethodTimeLogger.Enter(mMethod, mArea)
        mWatch = Stopwatch.StartNew()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If mDisposed Then Return
        mDisposed = True
        mWatch.Stop()
        If mMethod IsNot Nothing Then MethodTimeLogger.Log(mMethod, mWatch.ElapsedMilliseconds, mArea)
    End Sub

End Class
