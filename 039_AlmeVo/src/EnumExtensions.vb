''' <summary>
''' Returns the Value of the CustomAttribute on an enum member, or Nothing when the member has no
''' field, lacks the attribute, or its Name differs, ignoring case, from a given attributeName.
''' </summary>
Public Module EnumExtensions
	Public Function GetValueFromCustomAttribute(value As [Enum], Optional attributeName As String = Nothing) As String
		Dim field = value.[GetType]().GetField(value.ToString())
		If field Is Nothing Then
			Return Nothing
		End If
		Dim attribute = DirectCast(System.Attribute.GetCustomAttribute(field, GetType(CustomAttribute)), CustomAttribute)
		If attribute Is Nothing OrElse (attributeName IsNot Nothing AndAlso Not attribute.Name.ToLower().Equals(attributeName.ToLower())) Then
			Return Nothing
		End If
		Return attribute.Value
	End Function
End Module
