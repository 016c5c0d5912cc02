''' <summary>
''' The level a caller logs a method's timing at (LoggingService's EnterAboveLoglevel); Release is
''' logged in release builds too.
''' </summary>
Public Enum LogSeverities
    Release
End Enum
