Imports System.Data.OleDb

' The files of this part call these names through this part's own Globals and Functions modules,
' and call BuildParam bare, while what they name stands elsewhere: SharedObjects.Globals (gUsr,
' Favicon), AlmeVo.Globals (gBrandName), SharedObjects.Functions (ENCRYPT64 ...), ThemeTools.Functions
' (PaintGradient) and AlmeVo.BuildParam.BuildParam. Each member here hands the call on to it; all are
' Friend, so parts that import Common_Objects next to those namespaces see no second name.

Partial Public Module Globals

    Friend Property gUsr As SharedObjects.Usr
        Get
            Return SharedObjects.Globals.gUsr
        End Get
        Set(value As SharedObjects.Usr)
            SharedObjects.Globals.gUsr = value
        End Set
    End Property

    Friend ReadOnly Property Favicon As System.Drawing.Icon
        Get
            Return SharedObjects.Globals.Favicon
        End Get
    End Property

    Friend Property gBrandName As String
        Get
            Return AlmeVo.Globals.gBrandName
        End Get
        Set(value As String)
            AlmeVo.Globals.gBrandName = value
        End Set
    End Property

    ''' <summary>
    ''' The client's AR accounting basis, read through the shared connection (GetClientARBasis);
    ''' -1 when the lookup gives nothing.
    ''' </summary>
    Friend Function GetClientARBasis(ByVal ClientID As Integer) As AlmeVo.Enums.AccountingBasis
        Dim eMsg As String = ""
        Dim ab As AlmeVo.Enums.AccountingBasis = -1
        Dim pars() As OleDb.OleDbParameter = {BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID")}
        DT.ExecuteSPScalarInteger("GetClientARBasis", pars, ab, eMsg)
        Return ab
    End Function

End Module

Partial Module Functions

    Public Function ENCRYPT64(ByVal str As String) As String
        Return SharedObjects.Functions.ENCRYPT64(str)
    End Function

    Public Function ENCRYPT64(ByVal str As String, ByVal k As String) As String
        Return SharedObjects.Functions.ENCRYPT64(str, k)
    End Function

    Public Function DECRYPT64(ByVal str As String) As String
        Return SharedObjects.Functions.DECRYPT64(str)
    End Function

    Public Function PadValue(ByVal input As String, ByVal Len As Integer) As String
        Return SharedObjects.Functions.PadValue(input, Len)
    End Function

    Public Function PadValueLeft(ByVal input As String, ByVal Len As Integer) As String
        Return SharedObjects.Functions.PadValueLeft(input, Len)
    End Function

    Public Function PadValueLeftSpace(ByVal input As String, ByVal Len As Integer) As String
        Return SharedObjects.Functions.PadValueLeftSpace(input, Len)
    End Function

    Public Sub PaintGradient(ByVal rect As Rectangle, ByRef e As PaintEventArgs)
        ThemeTools.Functions.PaintGradient(rect, e)
    End Sub

End Module

Friend Module BuildParamCall

    ' The files call both BuildParam(type, value, name) and BuildParam.BuildParam(type, value, name).
    ' This module stands nearer than the imports, so the bare name reaches it in either form: the
    ' first with arguments, the second through BuildParam() and the builder it hands back.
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
        ' The bank's save gives the size in fourth place: an input parameter of that size.
        Public Function BuildParam(ByVal type As OleDbType, ByVal value As Object, ByVal name As String, ByVal size As Integer) As OleDbParameter
            Return AlmeVo.BuildParam.BuildParam(type, value, name, size)
        End Function
        Public Function BuildSQLParam(ByVal type As SqlDbType, ByVal value As Object, ByVal name As String, Optional ByVal direction As ParameterDirection = ParameterDirection.Input, Optional ByVal size As Integer = 0) As SqlClient.SqlParameter
            Return AlmeVo.BuildParam.BuildSQLParam(type, value, name, direction, size)
        End Function
    End Class

End Module
