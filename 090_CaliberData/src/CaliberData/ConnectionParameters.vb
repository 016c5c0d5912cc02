Imports SharedObjects

Namespace CaliberData
    ''' <summary>
    ''' What a Data object needs to reach the database: the connection string, the web service URL,
    ''' the connection type and the user it works for.
    ''' </summary>
    Public Class ConnectionParameters
        Public Sub New(ByVal connectionString As String, ByVal webServiceURL As String, ByVal connectionType As AlmeVo.Enums.ConnectionTypes, ByVal user As Usr)
            Me.ConnectionString = connectionString
            Me.WebServiceURL = webServiceURL
            Me.ConnectionType = connectionType
            Me.User = user
        End Sub

        Public Property ConnectionString As String
        Public Property WebServiceURL As String
        Public Property ConnectionType As AlmeVo.Enums.ConnectionTypes
        Public Property User As Usr
    End Class
End Namespace
