' Holds one provider field, with its label, password flag and value, read from a data row. Save
' writes back only Value, matched by FieldID, and throws when an error message is returned.
Imports AlmeVo

Public Class CaliberWebProviderFields
    Property FieldID As Int32
    Property Label As String
    Property IsPassword As Boolean
    Property Value As String

    Sub New()
    End Sub

    Sub New(ByVal dr As DataRow)
        FieldID = iNull(dr("FieldID"), , True)
        Label = sNull(dr("Label"), , True)
        IsPassword = bNull(dr("IsPassword"), , True)
        Value = sNull(dr("Value"), , True)
    End Sub

    Sub Save()
        Dim ErrorMessage As String = ""
        Dim SQL As String = ""

        ' Label and IsPassword are never persisted here, so changes to them are lost.
        SQL = "UPDATE CaliberWebProviderFields SET " &
              "Value = " & sNull(Value, 1, True) & " " &
              "WHERE FieldID = " & iNull(FieldID, 1, True)
        DT.Update(SQL, ErrorMessage)
        If ErrorMessage <> "" Then Throw New Exception(ErrorMessage)
    End Sub

End Class
