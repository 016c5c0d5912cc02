Imports System.Runtime.CompilerServices

Namespace Extensions

    ''' <summary>
    ''' Times a method through a Serilog logger, for a Using block: the start and the parameters
    ''' are written when it is made, the elapsed time when it is disposed. As a logger's context
    ''' type (ForContext(Of MethodTimeLogger)) it names the source of those lines.
    ''' </summary>
    Public Class MethodTimeLogger
        Implements IDisposable

        Private ReadOnly mLogger As Serilog.ILogger
        Private ReadOnly mMember As String
        Private ReadOnly mWatch As Stopwatch
        Private mDone As Boolean

        Public Sub New(logger As Serilog.ILogger, memberName As String, parameters As Dictionary(Of String, Object))
            mLogger = logger
            mMember = memberName
            mLogger.Debug("{Member} entered with {@Parameters}", mMember, parameters)
            mWatch = Stopwatch.StartNew()
        End Sub

        ''' <summary>
        ''' Writes the failure of the timed method.
        ''' </summary>
        Public Sub Fault(ex As Exception)
            mLogger.Error(ex, "{Member} failed", mMember)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If mDone Then Return
            mDone = True
            mWatch.Stop()
            mLogger.Debug("{Member} took {Elapsed} ms", mMember, mWatch.ElapsedMilliseconds)
        End Sub
    End Class

End Namespace

''' <summary>
''' logger.MeLogger(, parameters) opens an Extensions.MethodTimeLogger for the calling method.
''' </summary>
Public Module MeLoggerExtension
    <Extension>
    Public Function MeLogger(logger As Serilog.ILogger, <CallerMemberName> Optional memberName As String = "", Optional parameters As Dictionary(Of String, Object) = Nothing) As Extensions.MethodTimeLogger
        Return New Extensions.MethodTimeLogger(logger, memberName, parameters)
    End Function
End Module
