Namespace CaliberData
    ' Forms of the query calls for callers that do not read the reason a call failed.
    Partial Public Class Data

        ''' <summary>SelectScalarObject with the value read as text ("s").</summary>
        Public Function SelectScalarObject(ByVal sql As String, ByRef Scal As Object) As Boolean
            Dim erMsg As String = ""
            Return SelectScalarObject(sql, Scal, "s", erMsg)
        End Function

        Public Function ExecuteSPScalarInteger(ByVal spName As String, ByVal params() As OleDb.OleDbParameter, ByRef scal As Integer) As Boolean
            Dim eMsg As String = ""
            Return ExecuteSPScalarInteger(spName, params, scal, eMsg)
        End Function

        Public Function ExecuteSQL(ByVal SQL As String) As Boolean
            Dim erMsg As String = ""
            Return ExecuteSQL(SQL, erMsg)
        End Function
    End Class
End Namespace
