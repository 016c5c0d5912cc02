''' <summary>
''' Marks a report method whose run time is logged under the functional area it names (as the
''' reports that call LoggingService.MethodTimeLogger.Enter/Log themselves do).
''' </summary>
<AttributeUsage(AttributeTargets.Method Or AttributeTargets.Constructor, AllowMultiple:=False, Inherited:=False)>
Public NotInheritable Class TimeLoggedAttribute
    Inherits System.Attribute

    Public Sub New(ByVal functionalArea As String)
        Me.FunctionalArea = functionalArea
    End Sub

    Public ReadOnly Property FunctionalArea As String
End Class
