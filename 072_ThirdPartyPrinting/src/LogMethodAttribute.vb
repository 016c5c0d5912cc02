Namespace Global.Caliber.Logger
    ''' <summary>Marks a method for the method logger, at the level given.</summary>
    <AttributeUsage(AttributeTargets.Method Or AttributeTargets.Constructor)>
    Public Class LogMethodAttribute
        Inherits Attribute
        Public Enum LoggingLevel
            None = 0
            Errors = 1
            All = 2
        End Enum
        Public ReadOnly Property Level As LoggingLevel
        Public Sub New(level As LoggingLevel)
            Me.Level = level
        End Sub
    End Class
End Namespace
