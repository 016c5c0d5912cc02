Imports System.Reflection
Imports System.Runtime.CompilerServices

''' <summary>
''' Times the method that creates it, for a Using block: the method's frame opens (Enter) when it
''' is made and its elapsed time is logged when it is disposed; StopWithFault marks the frame
''' faulted first. With prependClassName the calling class's name leads the functional area.
''' </summary>
Public Class SimpleStopWatch
    Implements IDisposable

    Private ReadOnly mMethod As MethodBase
    Private ReadOnly mArea As String
    Private ReadOnly mWatch As Stopwatch
    Private mDone As Boolean

    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Sub New(functionalArea As String, Optional prependClassName As Boolean = True)
        mMethod = New StackFrame(1).GetMethod()
        If prependClassName AndAlso mMethod IsNot Nothing Then
            mArea = mMethod.DeclaringType.Name & "." & functionalArea
        Else
            mArea = functionalArea
        End If
        LoggingService.MethodTimeLogger.Enter(mMethod, mArea, New Object() {})
        mWatch = Stopwatch.StartNew()
    End Sub

    Public Sub StopWithFault(ex As Exception)
        LoggingService.MethodTimeLogger.Fault(mMethod, ex)
        Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If mDone Then Return
        mDone = True
        mWatch.Stop()
        LoggingService.MethodTimeLogger.Log(mMethod, mWatch.ElapsedMilliseconds, mArea)
    End Sub
End Class
