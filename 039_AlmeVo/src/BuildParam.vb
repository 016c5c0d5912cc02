Imports System.Data.OleDb
Imports System.Data.SqlClient

''' <summary>
''' Builds the parameters that the data layer hands to stored procedures and queries.
''' </summary>
Public Class BuildParam
    ''' <summary>
    ''' An OLE DB parameter of the given type, value and name. The size is set only when above 0,
    ''' as text and output parameters need it.
    ''' </summary>
    Public Shared Function BuildParam(ByVal type As OleDbType, ByVal value As Object, ByVal name As String, Optional ByVal direction As ParameterDirection = ParameterDirection.Input, Optional ByVal size As Integer = 0) As OleDbParameter
        Dim p As New OleDbParameter(name, type)
        p.Value = value
        p.Direction = direction
        If size > 0 Then p.Size = size
        Return p
    End Function

    ''' <summary>An input parameter of the given size (the form the bank's save and others call).</summary>
    Public Shared Function BuildParam(ByVal type As OleDbType, ByVal value As Object, ByVal name As String, ByVal size As Integer) As OleDbParameter
        Return BuildParam(type, value, name, ParameterDirection.Input, size)
    End Function

    ''' <summary>The same for a SQL Server parameter.</summary>
    Public Shared Function BuildSQLParam(ByVal type As SqlDbType, ByVal value As Object, ByVal name As String, Optional ByVal direction As ParameterDirection = ParameterDirection.Input, Optional ByVal size As Integer = 0) As SqlParameter
        Dim p As New SqlParameter(name, type)
        p.Value = value
        p.Direction = direction
        If size > 0 Then p.Size = size
        Return p
    End Function
End Class
