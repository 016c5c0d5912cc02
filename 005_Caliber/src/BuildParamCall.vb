Imports System.Data.OleDb

' The files call BuildParam both bare, BuildParam(type, value, name), and as BuildParam.BuildParam(...),
' while AlmeVo holds a class BuildParam with the method BuildParam. This module stands nearer than the
' imports, so the bare name reaches the method in either form (as 033_ArcClasses does for its files).
Friend Module BuildParamCall

    Friend Function BuildParam(ByVal type As OleDbType, ByVal value As Object, ByVal name As String, Optional ByVal direction As ParameterDirection = ParameterDirection.Input, Optional ByVal size As Integer = 0) As OleDbParameter
        Return AlmeVo.BuildParam.BuildParam(type, value, name, direction, size)
    End Function

    Friend Function BuildParam() As ParamBuilder
        Return New ParamBuilder
    End Function

    Friend NotInheritable Class ParamBuilder
        Public Function BuildParam(ByVal type As OleDbType, ByVal value As Object, ByVal name As String, Optional ByVal direction As ParameterDirection = ParameterDirection.Input, Optional ByVal size As Integer = 0) As OleDbParameter
            Return AlmeVo.BuildParam.BuildParam(type, value, name, direction, size)
        End Function
    End Class

End Module
