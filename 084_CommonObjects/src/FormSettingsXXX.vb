''' <summary>
''' Saves a settings object to a binary file named after its declaring type under the user items
''' path, and reads it back into the caller's variable. Both methods derive the name the same way:
''' for a nested type such as "Caliber.frmLedger+Settings" they keep the text before the last "+"
''' and drop "Caliber.", giving "frmLedger_settings.bin". A type name without "+" makes Substring
''' throw; LoadFormSettings swallows this and every other error, leaving fSettings unchanged, while
''' SaveFormSettings lets it propagate. FileMode.Create replaces any earlier file.
''' </summary>
<Serializable()> Public Class FormSettingsXXX
	Public Sub LoadFormSettings(ByRef fSettings As Object)
		Try
			Dim ClassName As String = fSettings.GetType().FullName
			Dim tPath As String = ""

			ClassName = ClassName.Substring(0, ClassName.LastIndexOf("+")).Replace("Caliber.", "")
			tPath = Globals.gUserItemsPath & ClassName & "_settings.bin"

			If IO.File.Exists(tPath) Then
				Dim fs As New System.IO.FileStream(tPath, IO.FileMode.Open)
				Dim bin As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
				Try
					fSettings = bin.Deserialize(fs)
					fs.Flush()
				Finally
					fs.Close()
					fs.Dispose()
				End Try
				fs = Nothing
			End If
		Catch ex As Exception

		End Try

	End Sub

	Public Sub SaveFormSettings(ByRef fSettings As Object)
		Dim ClassName As String = fSettings.GetType().FullName
		Dim tPath As String = ""

		ClassName = ClassName.Substring(0, ClassName.LastIndexOf("+")).Replace("Caliber.", "")
		tPath = Globals.gUserItemsPath & ClassName & "_settings.bin"

		Dim fs As New System.IO.FileStream(tPath, IO.FileMode.Create)
		Dim bin As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
		Try
			bin.Serialize(fs, fSettings)
			fs.Flush()
		Finally
			fs.Close()
			fs.Dispose()
		End Try
		fs = Nothing
	End Sub

End Class
