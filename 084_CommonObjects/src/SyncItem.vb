' Pairs one customer, built from a data row, with the client list fetched for a given set of
' client ids. The row constructor builds the customer, then runs a stored procedure through the
' shared DT object and keeps only the clients whose LockboxCodes is not Nothing. The parameterless
' constructor leaves both empty, for callers to fill through the properties.
Imports CaliberData
Imports AlmeVo

Public Class SyncItem
    Private mCustomer As Customer
    Private mClients As List(Of CPGClient)

    Public Property Customer As Customer
        Get
            Return mCustomer
        End Get
        Set(value As Customer)
            mCustomer = value
        End Set
    End Property

    Public Property Clients As List(Of CPGClient)
        Get
            Return mClients
        End Get
        Set(value As List(Of CPGClient))
            mClients = value
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(dr As DataRow, clientIds As String)
        mCustomer = New Customer(dr)
        LoadClients(clientIds)
    End Sub

    Private Sub LoadClients(clientIds As String)
        Dim ds As New DataSet, err As String = ""
        ' The list is created before the query, so a failed fill leaves Clients empty rather than
        ' Nothing.
        mClients = New List(Of CPGClient)
        Dim sql As String = ""
        sql = "EXEC CPG_LoadClients " + xNullFunctions.sNull(clientIds, 1)
        If DT.SelectFill(sql, "C", ds, err) = True Then
            For Each dr As DataRow In ds.Tables("C").Rows
                Dim newClient As New CPGClient(dr)
                If newClient.LockboxCodes IsNot Nothing Then
                    mClients.Add(newClient)
                End If
            Next
        End If
    End Sub
End Class
