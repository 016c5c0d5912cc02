Imports System.Data.OleDb
Imports System.Reflection

' The files of this part call these names bare or through this part's own Globals module, while
' what they name stands elsewhere: AlmeVo.BuildParam.BuildParam, SharedObjects.Globals (gUsr,
' Favicon), AlmeVo.Globals (gBrandName), the running method (MethodBase.GetCurrentMethod) and the
' method timing log (LoggingService). Each member here hands the call on; all are Friend.

Friend Module BuildParamCall

    Friend Function BuildParam(ByVal type As OleDbType, ByVal value As Object, ByVal name As String, Optional ByVal direction As ParameterDirection = ParameterDirection.Input, Optional ByVal size As Integer = 0) As OleDbParameter
        Return AlmeVo.BuildParam.BuildParam(type, value, name, direction, size)
    End Function

    ''' <summary>For the form BuildParam.BuildParam(...).</summary>
    Friend Function BuildParam() As ParamBuilder
        Return New ParamBuilder
    End Function

    Friend NotInheritable Class ParamBuilder
        Public Function BuildParam(ByVal type As OleDbType, ByVal value As Object, ByVal name As String, Optional ByVal direction As ParameterDirection = ParameterDirection.Input, Optional ByVal size As Integer = 0) As OleDbParameter
            Return AlmeVo.BuildParam.BuildParam(type, value, name, direction, size)
        End Function
    End Class

    ''' <summary>The method that reads it (the caller's frame).</summary>
    Friend ReadOnly Property CurrentMethod As MethodBase
        <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Get
            Return New StackFrame(1).GetMethod()
        End Get
    End Property

End Module

Friend NotInheritable Class CurrentMethodInfo
    ''' <summary>The method that calls it.</summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Friend Shared Function [Get]() As MethodBase
        Return New StackFrame(1).GetMethod()
    End Function
End Class

''' <summary>Writes a named timing mark to the method timing log as a debug line.</summary>
Friend NotInheritable Class TimingLogger
    Friend Shared Sub Log(ByVal name As String)
        LoggingService.MethodTimeLogger.Enter(name)
    End Sub
End Class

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

End Module

''' <summary>
''' Joins a street address and its unit number the way the address lines elsewhere in the program
''' do: "12 Oak St" and "4B" give "12 Oak St #4B"; a blank unit number or "0" leaves the address
''' as it is.
''' </summary>
Friend NotInheritable Class ViolationAddressFormatter
    Friend Shared Function AppendUnitNumber(ByVal address As String, ByVal unitNumber As String) As String
        Dim unit As String = If(unitNumber, "").Trim
        If unit = "" OrElse unit = "0" Then Return If(address, "")
        Return If(address, "") & " #" & unit
    End Function
End Class
