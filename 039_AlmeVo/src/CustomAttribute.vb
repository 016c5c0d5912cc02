''' <summary>
''' A name/value pair attached to an enum member, read back by EnumExtensions.GetValueFromCustomAttribute.
''' </summary>
<AttributeUsage(AttributeTargets.Field, AllowMultiple:=False)>
Public Class CustomAttribute
    Inherits Attribute

    Public ReadOnly Property Name As String
    Public ReadOnly Property Value As String

    Public Sub New(name As String, value As String)
        Me.Name = name
        Me.Value = value
    End Sub
End Class
