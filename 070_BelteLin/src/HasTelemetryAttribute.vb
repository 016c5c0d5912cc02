''' <summary>
''' Marks a method or event whose runs belong to a telemetry area (functional area and operation
''' name, and whether it counts as a key performance indicator).
''' </summary>
<AttributeUsage(AttributeTargets.Method Or AttributeTargets.Event, AllowMultiple:=False)>
Public NotInheritable Class HasTelemetryAttribute
    Inherits Attribute

    Public Sub New(functionalArea As String, operationName As String, Optional kpi As Boolean = False)
        Me.FunctionalArea = functionalArea
        Me.OperationName = operationName
        Me.Kpi = kpi
    End Sub

    Public ReadOnly Property FunctionalArea As String
    Public ReadOnly Property OperationName As String
    Public ReadOnly Property Kpi As Boolean
End Class
