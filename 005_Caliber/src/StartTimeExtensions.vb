Imports System.Reflection
Imports System.Runtime.CompilerServices

Namespace GL

    ''' <summary>
    ''' Timing helpers on a method's start time (frmJournalEntryDX): TimeDiff logs the time since the
    ''' start under a functional area, LogError logs that the calling method failed after that time.
    ''' In the namespace frmJournalEntryDX imports (Caliber.GL), so that other files keep their own LogError.
    ''' </summary>
    Public Module StartTimeExtensions

        <Extension(), MethodImpl(MethodImplOptions.NoInlining)>
        Public Sub TimeDiff(start As Date, functionalArea As String)
            Dim method As MethodBase = New StackFrame(1).GetMethod()
            LoggingService.MethodTimeLogger.Log(method, CLng((Date.Now - start).TotalMilliseconds), functionalArea)
        End Sub

        <Extension(), MethodImpl(MethodImplOptions.NoInlining)>
        Public Sub LogError(start As Date)
            Dim method As MethodBase = New StackFrame(1).GetMethod()
            Serilog.Log.Error("{Method} failed after {Milliseconds} ms", method.DeclaringType?.Name & "." & method.Name, CLng((Date.Now - start).TotalMilliseconds))
        End Sub

    End Module

End Namespace
