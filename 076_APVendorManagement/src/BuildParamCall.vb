Imports System.Data.OleDb

' The files call BuildParam bare, BuildParam(type, value, name), while AlmeVo holds a class BuildParam
' with the method BuildParam. This module stands nearer than the imports, so the bare name reaches the method.
Friend Module BuildParamCall

    Friend Function BuildParam(ByVal type As OleDbType, ByVal value As Object, ByVal name As String, Optional ByVal direction As ParameterDirection = ParameterDirection.Input, Optional ByVal size As Integer = 0) As OleDbParameter
        Return AlmeVo.BuildParam.BuildParam(type, value, name, direction, size)
    End Function

End Module
