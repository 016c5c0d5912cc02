Imports System.Reflection
Imports LoggingService

''' <summary>
''' The short timing calls the task viewer's handlers make: LogStart opens a timed frame for the
''' calling method in the given functional area, LogEnd closes it with the elapsed time, and
''' LogStartEnd records the call alone. Frames a handler left open (an early Exit Sub) are closed
''' by the next LogEnd of an outer method.
''' </summary>
Friend Module MethodLog
    Private Class Frame
        Public Method As MethodBase
        Public Area As String
        Public Watch As Stopwatch
    End Class

    <ThreadStatic> Private mFrames As Stack(Of Frame)

    Friend Sub LogStart(functionalArea As String)
        Dim method As MethodBase = New StackFrame(1).GetMethod()
        MethodTimeLogger.Enter(method, functionalArea)
        If mFrames Is Nothing Then mFrames = New Stack(Of Frame)
        mFrames.Push(New Frame With {.Method = method, .Area = functionalArea, .Watch = Stopwatch.StartNew()})
    End Sub

    Friend Sub LogEnd()
        Dim method As MethodBase = New StackFrame(1).GetMethod()
        Do While mFrames IsNot Nothing AndAlso mFrames.Count > 0
            Dim f As Frame = mFrames.Pop()
            f.Watch.Stop()
            MethodTimeLogger.Log(f.Method, f.Watch.ElapsedMilliseconds, f.Area)
            If f.Method Is method Then Exit Do
        Loop
    End Sub

    Friend Sub LogStartEnd(functionalArea As String)
        Dim method As MethodBase = New StackFrame(1).GetMethod()
        MethodTimeLogger.Enter(method, functionalArea)
        MethodTimeLogger.Log(method, 0, functionalArea)
    End Sub
End Module
