' These tests check DataCore's in-memory hierarchy of divisions, clients and groups, with no
' database behind it. Each test builds a fresh Core with no data object and fills its collections
' by hand. Adding an object links it into its parent's child list by ParentType and ParentID, and
' removing one takes its descendants with it. Selecting an object sets the current objects above
' it and clears those below. The shared constructor must run first, because it sets up logging and
' the global data object that Client and Contact construction sit beside.
Imports AlmeVo.Enums
Imports Common_Objects
Imports DataCore
Imports Xunit

Public Class CoreTests
    ''' <summary>
    ''' Runs once per process before any test here; the IsInitialized check keeps InitSerilog from
    ''' running a second time when another test class has already started it.
    ''' </summary>
    Shared Sub New()
        If Not LoggingService.LogService.IsInitialized Then LoggingService.LogService.InitSerilog("test", Function(k) Nothing)
        Common_Objects.Globals.DT = New CaliberData.Data("", "", ConnectionTypes.Direct)
    End Sub

    Private Shared Function NewClient(id As Integer, name As String, parentType As ObjectTypes, parentID As Integer) As Client
        Dim c As New Client("", "", ConnectionTypes.Direct, 0)
        ' DivisionID follows the parent only when the parent is a division. For example,
        ' NewClient(3, "Birch", Client, 2) gets ParentID 2 and DivisionID 0.
        c.ClientID = id : c.Name = name : c.ParentType = parentType : c.ParentID = parentID : c.DivisionID = If(parentType = ObjectTypes.Division, parentID, 0)
        Return c
    End Function

    Private Shared Function NewGroup(id As Integer, parentType As ObjectTypes, parentID As Integer, clientID As Integer) As Group
        Return New Group With {.ID = id, .ParentType = parentType, .ParentID = parentID, .ClientID = clientID}
    End Function

    <Fact>
    Public Sub AddingAndDeleting_KeepsTheParentListsInStep()
        Dim core As New Core(Nothing)
        Dim d As New Division With {.DivisionID = 1}
        core.Divisions.Add(d)
        Dim c = NewClient(10, "Oak Hills", ObjectTypes.Division, 1)
        core.Clients.Add(c)
        ' The subgroup below shares ClientID 10 but has group 100 as its parent.
        Dim g = NewGroup(100, ObjectTypes.Client, 10, 10)
        core.Groups.Add(g)
        Dim sub1 = NewGroup(101, ObjectTypes.Group, 100, 10)
        core.Groups.Add(sub1)

        Assert.Contains(c, d.Clients.Cast(Of Client))
        Assert.Contains(g, c.Groups.Cast(Of Group))
        Assert.Contains(sub1, g.Groups.Cast(Of Group))
        ' Only g is expected, even though sub1 also has ClientID 10. So this lookup returns the
        ' groups whose parent is the client, not every group carrying its ID.
        Assert.Equal({g}, core.Groups.GetGroupsForClientID(10).Cast(Of Group))
        Assert.Equal({sub1}, core.Groups.GetGroupsForGroupID(100).Cast(Of Group))

        ' Removing the client must also drop its group from core.Groups.
        core.Clients.Remove(c)
        Assert.False(core.Groups.Contains(g))
        Assert.Null(core.Clients.GetClientFromID(10))
    End Sub

    <Fact>
    Public Sub SelectingAGroup_SelectsItsClientAndDivision_AndADivisionClearsTheRest()
        Dim core As New Core(Nothing)
        Dim d As New Division With {.DivisionID = 1}
        core.Divisions.Add(d)
        Dim c = NewClient(10, "Oak Hills", ObjectTypes.Division, 1)
        core.Clients.Add(c)
        Dim g = NewGroup(100, ObjectTypes.Client, 10, 10)
        core.Groups.Add(g)

        ' Selecting the group fills in the client and division above it. Selecting the division
        ' afterwards clears both levels below.
        core.SetCurrentDataHierarchyObjects(g)
        Assert.Same(g, core.CurrentGroup)
        Assert.Same(c, core.CurrentClient)
        Assert.Same(d, core.CurrentDivision)

        core.SetCurrentDataHierarchyObjects(d)
        Assert.Null(core.CurrentGroup)
        Assert.Null(core.CurrentClient)
        Assert.Same(d, core.CurrentDivision)
    End Sub

    <Fact>
    Public Sub Clients_SortByName_AndFindSubClients()
        Dim core As New Core(Nothing)
        core.Clients.Add(NewClient(2, "Pine", ObjectTypes.Division, 1))
        ' Birch hangs under client Pine (ID 2), not under a division.
        core.Clients.Add(NewClient(3, "Birch", ObjectTypes.Client, 2))
        core.Clients.Add(NewClient(4, "Maple", ObjectTypes.Division, 1))
        core.Clients.Sort()
        Assert.Equal({"Birch", "Maple", "Pine"}, core.Clients.GetAllClients().Cast(Of Client).Select(Function(x) x.Name))
        Assert.Equal({3}, core.Clients.GetClientsForClientID(2).Cast(Of Client).Select(Function(x) x.ClientID))
        Assert.Equal({"Birch"}, core.Clients.GetClientFromID(2).Clients.Cast(Of Client).Select(Function(x) x.Name))
    End Sub

    <Fact>
    Public Sub DeletingASubDivision_RemovesOnlyItsOwnClients()
        Dim core As New Core(Nothing)
        Dim parent As New Division With {.DivisionID = 1}
        Dim child As New Division With {.DivisionID = 2, .ParentID = 1}
        ' The child division is placed both in its parent's list and in core.Divisions. Removing
        ' it must then clear it from both places, along with client 11.
        parent.Divisions.Add(child)
        core.Divisions.Add(parent)
        core.Divisions.Add(child)
        Dim own = NewClient(10, "Oak Hills", ObjectTypes.Division, 1)
        core.Clients.Add(own)
        Dim sub1 = NewClient(11, "Pine Ridge", ObjectTypes.Division, 2)
        core.Clients.Add(sub1)

        core.Divisions.Remove(child)
        Assert.Null(core.Clients.GetClientFromID(11))
        Assert.Same(own, core.Clients.GetClientFromID(10))
        Assert.Empty(parent.Divisions)
    End Sub

    <Fact>
    Public Sub AClientNotInTheBook_IsNothing()
        Dim core As New Core(Nothing)
        core.Clients.Add(NewClient(10, "Oak Hills", ObjectTypes.Division, 1))
        ' An ID absent from Clients yields Nothing rather than an error.
        Assert.Null(core.GetObjectFromIDFull(Core.MainObjectTypes.Client, 11))
    End Sub

    <Fact>
    Public Sub UnitsSortedByDisplayNameThenLot_ComeInLotOrder()
        Dim t As New DataTable
        t.Columns.Add("LotNumber", GetType(String))
        For Each lot In {"3", "1", "4", "2"}
            t.Rows.Add(lot)
        Next
        Dim rows = t.Select()
        ' The rows have only a LotNumber column, so the expected order 1, 2, 3, 4 comes from the
        ' second sort key.
        Array.Sort(rows, New Units.Sorter(New List(Of (sc As Units.Sorter.SortColumns, dir As Units.Sorter.SortDirections)) From {
            (Units.Sorter.SortColumns.DisplayName, Units.Sorter.SortDirections.ASC), (Units.Sorter.SortColumns.LotNumber, Units.Sorter.SortDirections.ASC)}))
        Assert.Equal({"1", "2", "3", "4"}, rows.Select(Function(r) CStr(r("LotNumber"))))
    End Sub

    <Fact>
    Public Sub AContactInTheContacts_IsReadBackByItsIndex()
        Dim contacts As New Contacts
        Dim c As New CommonClasses.Contact(New CaliberData.ConnectionParameters("", "", ConnectionTypes.Direct, Nothing)) With {.ContactID = 7}
        contacts.Add(c)
        ' Index 0 returns the very instance that was added, not a copy.
        Assert.Same(c, contacts(0))
    End Sub
End Class
