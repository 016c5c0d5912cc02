Public Module EnumExtensions
	''' <summary>
	''' Returns Nothing when the member is not defined or has no CustomAttribute. A name filter of
	''' Nothing accepts any attribute.
	''' </summary>
	Public Function GetValueFromCustomAttribute(value As [Enum], Optional attributeName As String = Nothing) As String
		' Flag combinations or undefined values produce names with no matching field, e.g. "A, B"
		' or "3", so they return Nothing.
		' Where several names share the value (aliases), the one that carries the attribute is read.
		Dim field = value.[GetType]().GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static).Where(Function(f) f.GetValue(Nothing).Equals(value)).OrderByDescending(Function(f) System.Attribute.IsDefined(f, GetType(CustomAttribute))).FirstOrDefault()
		If field Is Nothing Then
			Return Nothing
		End If
		' Throws AmbiguousMatchException if a member carries more than one CustomAttribute.
		Dim attribute = DirectCast(System.Attribute.GetCustomAttribute(field, GetType(CustomAttribute)), CustomAttribute)
		' Names are compared ignoring case.
		If attribute Is Nothing OrElse (attributeName IsNot Nothing AndAlso Not attribute.Name.ToLower().Equals(attributeName.ToLower())) Then
			Return Nothing
		End If
		Return attribute.Value
	End Function
End Module
