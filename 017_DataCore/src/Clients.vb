Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports SharedObjects

''' <summary>
''' Holds every client the user may see in one flat list, as Divisions and Groups do. A client's
''' sub-clients and groups are linked into its own Clients and Groups lists (Core.LoadStubs and
''' the ClientAdded handler); the lookups here search the flat list only.
''' </summary>
Public Class Clients
    Inherits CollectionBase

    Public Event ClientAdded(ByRef c As Common_Objects.Client)
    Public Event ClientDeleted(ByRef c As Common_Objects.Client)

    Private curClient As Common_Objects.Client
    Friend Property CurrentClient() As Common_Objects.Client
        Get
            Return curClient
        End Get
        Set(ByVal Value As Common_Objects.Client)
            curClient = Value
        End Set
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Integer) As Common_Objects.Client
        Get
            Return CType(List(Index), Common_Objects.Client)
        End Get
    End Property

    ''' <summary>
    ''' Adds the client and raises ClientAdded, which links it into its parent's list.
    ''' </summary>
    Public Sub Add(ByVal c As Common_Objects.Client)
        List.Add(c)
        RaiseEvent ClientAdded(c)
    End Sub

    Public Function Contains(ByVal c As Common_Objects.Client) As Boolean
        Return List.Contains(c)
    End Function

    ''' <summary>
    ''' Takes the client out of the list and out of every parent client's Clients list, and raises
    ''' ClientDeleted, whose handler drops the client's groups.
    ''' </summary>
    Public Sub Remove(ByVal c As Common_Objects.Client)
        List.Remove(c)
        RaiseEvent ClientDeleted(c)
        For Each ec As Common_Objects.Client In List
            ec.Clients.Remove(c)
        Next
    End Sub

    ''' <summary>
    ''' Loads the stubs of the clients the current user may see; a divisionID or clientID above zero
    ''' keeps only that division's clients or that one client. The list is cleared first, so it
    ''' stays empty when the load fails (False, with eMsg set).
    ''' </summary>
    Public Function LoadStubs(ByVal divisionID As Integer, ByVal clientID As Integer, Optional ByRef eMsg As String = "") As Boolean
        Dim ds As New DataSet
        List.Clear()
        Try
            Dim params() As OleDb.OleDbParameter = {BuildParam.BuildParam(OleDb.OleDbType.Integer, iNull(SharedObjects.Globals.gUsr.RefID, 1, True), "@UserID", ParameterDirection.Input, 0)}
            If Not Globals.gDT.ExecuteSPFill("LoadStub_Clients", params, "Clients", ds, eMsg) Then Return False
            For Each r As DataRow In ds.Tables("Clients").Rows
                Dim c As New Common_Objects.Client(r, Globals.gDT.ConnectionString, Globals.gDT.URL, Globals.gDT.ConnectionType, SharedObjects.Globals.gUsr.RefID, True)
                If (divisionID <= 0 OrElse c.DivisionID = divisionID) AndAlso (clientID <= 0 OrElse c.ClientID = clientID) Then
                    List.Add(c)
                End If
            Next
            Return True
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Links c into the Clients list of the first client whose ClientID is c's ParentID.
    ''' </summary>
    Public Sub AddClientToClientList(ByRef c As Common_Objects.Client)
        For Each ec As Common_Objects.Client In List
            If ec.ClientID = c.ParentID Then
                ec.Clients.Add(c)
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Links g into the Groups list of the first client whose ClientID is g's ParentID.
    ''' </summary>
    Public Sub AddGroupToClientList(ByRef g As Common_Objects.Group)
        For Each ec As Common_Objects.Client In List
            If ec.ClientID = g.ParentID Then
                ec.Groups.Add(g)
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' The clients whose parent is the division (direct children only).
    ''' </summary>
    Public Function GetClientsForDivisionID(ByVal divisionID As Integer) As ArrayList
        Dim ar As New ArrayList
        For Each c As Common_Objects.Client In List
            If c.ParentType = AlmeVo.Enums.ObjectTypes.Division AndAlso c.ParentID = divisionID Then ar.Add(c)
        Next
        Return ar
    End Function

    ''' <summary>
    ''' The clients whose parent is the client (direct children only).
    ''' </summary>
    Public Function GetClientsForClientID(ByVal clientID As Integer) As ArrayList
        Dim ar As New ArrayList
        For Each c As Common_Objects.Client In List
            If c.ParentType = AlmeVo.Enums.ObjectTypes.Client AndAlso c.ParentID = clientID Then ar.Add(c)
        Next
        Return ar
    End Function

    Public Function GetClientFromID(ByVal clientID As Integer) As Common_Objects.Client
        For Each c As Common_Objects.Client In List
            If c.ClientID = clientID Then Return c
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A new list of all the clients, in list order.
    ''' </summary>
    Public Function GetAllClients() As ArrayList
        Return New ArrayList(List)
    End Function

    ''' <summary>
    ''' The same, with each client fully loaded first (a client already loaded is not loaded again).
    ''' </summary>
    Public Function GetAllClientsFull() As ArrayList
        For Each c As Common_Objects.Client In List
            If Not c.IsFullyLoaded Then c.LoadFull()
        Next
        Return New ArrayList(List)
    End Function

    ''' <summary>
    ''' Orders the clients by name (VB string comparison).
    ''' </summary>
    Public Sub Sort()
        Dim ar As New ArrayList(List)
        ar.Sort(New NameSorter)
        List.Clear()
        For Each c As Common_Objects.Client In ar
            List.Add(c)
        Next
    End Sub

    Private Class NameSorter
        Implements IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim a As String = CType(x, Common_Objects.Client).Name
            Dim b As String = CType(y, Common_Objects.Client).Name
            If a > b Then Return 1
            If a < b Then Return -1
            Return 0
        End Function
    End Class

End Class
