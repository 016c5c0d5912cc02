''' <summary>
''' Homeowners association type that also carries a job client identifier.
''' </summary>
Friend Class TaskAgentHomeownersAssociation
    Inherits CommonClasses.HomeownersAssociation

    Public Property JobClientId As Integer
End Class
