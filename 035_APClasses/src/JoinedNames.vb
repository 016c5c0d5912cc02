Imports System.Data.OleDb

' The files call BuildParam(type, value, name) bare and as BuildParam.BuildParam(...), where the
' AlmeVo import names the BuildParam class first. This module stands nearer than the imports, so the
' bare name reaches AlmeVo's BuildParam method in either form.
Friend Module BuildParamCall

    Public Function BuildParam(ByVal type As OleDbType, ByVal value As Object, ByVal name As String, Optional ByVal direction As ParameterDirection = ParameterDirection.Input, Optional ByVal size As Integer = 0) As OleDbParameter
        Return AlmeVo.BuildParam.BuildParam(type, value, name, direction, size)
    End Function

    Public Function BuildParam() As ParamBuilder
        Return New ParamBuilder
    End Function

    Friend NotInheritable Class ParamBuilder
        Public Function BuildParam(ByVal type As OleDbType, ByVal value As Object, ByVal name As String, Optional ByVal direction As ParameterDirection = ParameterDirection.Input, Optional ByVal size As Integer = 0) As OleDbParameter
            Return AlmeVo.BuildParam.BuildParam(type, value, name, direction, size)
        End Function
    End Class

End Module

''' <summary>
''' What the approval classes return from their Boolean saves: Status.Fail is False, so
''' Not Status.Fail and Status.Success are True.
''' </summary>
Friend NotInheritable Class Status
    Public Const Success As Boolean = True
    Public Const Fail As Boolean = False
End Class

''' <summary>
''' The electronic payment systems a check run hands payments to instead of printing them; each
''' source is the payment type its payments carry.
''' </summary>
Public Class EPaySystem
    Public Enum EPaySource
        VELTALIX = AlmeVo.Enums.PaymentTypes.Veltalix
        AVID = AlmeVo.Enums.PaymentTypes.Avid
    End Enum
End Class

Namespace Encryption
    ' Vendor reads Encryption.Encryption.ENCRYPT64/DECRYPT64: the functions stand in SharedObjects.Functions.
    Friend Module Encryption
        Public Function ENCRYPT64(ByVal str As String) As String
            Return SharedObjects.Functions.ENCRYPT64(str)
        End Function

        Public Function DECRYPT64(ByVal str As String) As String
            Return SharedObjects.Functions.DECRYPT64(str)
        End Function
    End Module
End Namespace
