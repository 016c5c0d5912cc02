' Keeps a flat, in-memory list of Group objects for the current user, filled in one pass by
' LoadStubs from a stored-procedure query. Lookups by ID, parent client, parent group or child
' unit/account scan this list in order and return the first match, so the group must already be
' loaded to be found. Add raises GroupAdded and Remove raises GroupDeleted. Remove also walks the
' nested Groups lists of the cached groups to detach the removed group wherever it appears.
' AddGroupToGroupList and AddUnitToGroupList only link children into a parent's own lists and
' never add to this collection.
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects
Public Class Groups
    Inherits CollectionBase

    Public Event GroupAdded(ByRef g As Common_Objects.Group)
    Public Event GroupDeleted(ByRef g As Common_Objects.Group)

    Private curGroup As Group
    ''' <summary>
    ''' Holds a selection for friend code; nothing in this class reads or sets it.
    ''' </summary>
    Friend Property CurrentGroup() As Group
        Get
            Return Me.curGroup
        End Get
        Set(ByVal Value As Group)
            Me.curGroup = Value
        End Set
    End Property

    ''' <summary>
    ''' Casts the underlying CollectionBase entry, so an index outside 0..Count-1 throws from the
    ''' inner list.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As Group
        Get
            Return CType(list(index), Group)
        End Get
    End Property

    ''' <summary>
    ''' GroupAdded fires only here; LoadStubs and Sort call List.Add directly and raise no event.
    ''' </summary>
    Public Sub Add(ByVal g As Group)
        List.Add(g)
        RaiseEvent GroupAdded(g)
    End Sub

    ''' <summary>
    ''' Matches on ParentID alone, ignoring ParentType, and links g into the first matching group
    ''' only; if no cached group matches, g is silently dropped.
    ''' </summary>
    Public Sub AddGroupToGroupList(ByRef g As Group)

        For Each eg As Group In List
            If eg.ID = g.ParentID Then
                eg.Groups.Add(g)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same first-match rule as AddGroupToGroupList, keyed on the unit's GroupID; an unmatched unit
    ''' is not attached anywhere.
    ''' </summary>
    Public Sub AddUnitToGroupList(ByRef u As Unit)

        For Each eg As Group In List
            If eg.ID = u.GroupID Then
                eg.Units.Add(u)
                Exit For
            End If
        Next
    End Sub

    Public Function Contains(ByVal g As Group) As Boolean
        Return List.Contains(g)
    End Function

    Public Function Contains(ByVal id As Integer) As Boolean
        For Each eg As Group In List
            If eg.ID = id Then Return True
        Next
        Return False
    End Function

    Public Function LoadStubs(Optional ByRef eMsg As String = "") As Boolean

        Dim rDS As New DataSet
        ' The list is cleared before the query runs, so a failed or throwing load leaves the
        ' collection empty rather than holding the old groups.
        List.Clear()
        'Load Groups
        Dim SQLStr As String = ""

        Try
            SQLStr = "EXEC LoadStub_Groups " & iNull(SharedObjects.Globals.gUsr.RefID, 1, True)

            ' On a False return, eMsg carries whatever SelectFill wrote; exceptions below are
            ' turned into eMsg plus False instead of propagating.
            If Globals.gDT.SelectFill(SQLStr, "Groups", rDS, eMsg) Then
                Dim rDR As DataRow

                For Each rDR In rDS.Tables("Groups").Rows
                    list.Add(New Group(rDR, True))
                Next
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try

    End Function

    Public Sub Remove(ByVal g As Group)
        If List.Contains(g) Then
            List.Remove(g)
        End If

        ' Raised even when g was not in the top-level list.
        RaiseEvent GroupDeleted(g)

        ' Only groups that have children are descended into; groups without nested groups cannot
        ' hold g.
        For Each eg As Group In List
            If eg.Groups.Count > 0 Then
                RemoveFromLists(eg, g)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Recurses depth-first through nested Groups lists. GroupDeleted is raised once per visited
    ''' group, whether or not origG was found in that group's list.
    ''' </summary>
    Private Sub RemoveFromLists(ByRef sg As Group, ByRef origG As Group)
        sg.Groups.Remove(origG)
        RaiseEvent GroupDeleted(origG)

        For Each eg As Group In sg.Groups
            If eg.Groups.Count > 0 Then
                RemoveFromLists(eg, origG)
            End If
        Next

    End Sub

    ''' <summary>
    ''' ArrayList.Sort is not stable, so groups with equal names may change relative order on each
    ''' call.
    ''' </summary>
    Public Sub Sort()
        Dim s As New Sorter(Sorter.SortTypes.Name)
        Dim arrList As New ArrayList()
        For Each x As Group In List
            arrList.Add(x)
        Next
        arrList.Sort(s)
        ' Clearing and re-adding goes through List, so no GroupAdded events fire during the
        ' reorder.
        List.Clear()
        For Each x As Group In arrList
            List.Add(x)
        Next
    End Sub

    Private Class Sorter
        Implements IComparer

        Friend Enum SortTypes
            Name
            Code
        End Enum

        Private mSortType As SortTypes

        Public Sub New(ByVal st As SortTypes)
            mSortType = st
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Select Case mSortType
                Case SortTypes.Name
                    ' String comparison with > and < follows the project's Option Compare setting,
                    ' which decides case sensitivity.
                    If (CType(x, Group).Name > CType(y, Group).Name) Then
                        Return 1
                    ElseIf (CType(x, Group).Name < CType(y, Group).Name) Then
                        Return -1
                    Else
                        Return 0
                    End If
                Case SortTypes.Code
                    If CType(x, Group).Code > CType(y, Group).Code Then
                        Return 1
                    ElseIf CType(x, Group).Code < CType(y, Group).Code Then
                        Return -1
                    Else
                        Return 0
                    End If
            End Select
            Return 0
        End Function

    End Class

    ''' <summary>
    ''' And evaluates both sides; the result is a new ArrayList, empty when no client-owned group
    ''' has this parent ID.
    ''' </summary>
    Public Function GetGroupsForClientID(ByVal clientID As Integer) As ArrayList
        Dim Result As New ArrayList
        For Each eg As Group In List
            If eg.ParentType = ObjectTypes.Client And eg.ParentID = clientID Then
                Result.Add(eg)
            End If
        Next
        Return Result
    End Function

    Public Function GetGroupsForGroupID(ByVal groupID As Integer) As ArrayList
        Dim Result As New ArrayList
        For Each eg As Group In List
            ' Only groups whose ParentType is Group (a group under a group) are matched, so client-owned groups with the
            ' same ParentID are excluded.
            If eg.ParentType = ObjectTypes.Group And eg.ParentID = groupID Then
                Result.Add(eg)
            End If
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Returns Nothing when the ID is not cached; callers must check before use.
    ''' </summary>
    Friend Function GetGroupFromID(ByVal groupID As Integer) As Group

        For Each eg As Group In List
            If eg.ID = groupID Then
                Return eg
            End If
        Next
        Return Nothing

    End Function

    Friend Function GetGroupFromChildUnitID(ByVal UnitID As Integer) As Group

        Dim arParams As New ArrayList
        ' gid starts at 0, so if the procedure returns no value, the lookup searches for a group
        ' with ID 0.
        Dim gid As Integer = 0

        arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, UnitID, "@UnitID", ParameterDirection.Input, 0))
        ' The error-message argument is an empty literal, so any database error is discarded and
        ' shows up only as a Nothing result.
        Globals.gDT.ExecuteSPScalarInteger("[FindParentGroupIDByChildID]", CType(arParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), gid, "")

        For Each eg As Group In List
            If eg.ID = gid Then
                Return eg
            End If
        Next
        Return Nothing

    End Function

    Friend Function GetGroupFromChildCAID(ByVal CAID As Integer) As Group

        Dim arParams As New ArrayList
        Dim gid As Integer = 0

        ' Same pattern as GetGroupFromChildUnitID, asking the database for the parent group of a
        ' CA ID and then resolving it against the cache.
        arParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, CAID, "@CAID", ParameterDirection.Input, 0))
        Globals.gDT.ExecuteSPScalarInteger("[FindParentGroupIDByChildCAID]", CType(arParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), gid, "")

        For Each eg As Group In List
            If eg.ID = gid Then
                Return eg
            End If
        Next
        Return Nothing

    End Function

End Class
