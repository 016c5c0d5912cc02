Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.xNullFunctions

''' <summary>
''' Holds the common areas loaded so far, group by group (GetCommonAreasForGroup), and the current
''' one; each group's own CommonAreas list gets its areas as they are loaded.
''' </summary>
Public Class CommonAreas
    Inherits CollectionBase

    Private curCommonArea As Common_Objects.CommonArea
    Friend Property CurrentCommonArea() As Common_Objects.CommonArea
        Get
            Return curCommonArea
        End Get
        Set(ByVal Value As Common_Objects.CommonArea)
            curCommonArea = Value
        End Set
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Integer) As Common_Objects.CommonArea
        Get
            Return CType(List(Index), Common_Objects.CommonArea)
        End Get
    End Property

    Public Sub Add(ByVal ca As Common_Objects.CommonArea)
        List.Add(ca)
    End Sub

    Public Sub Insert(ByVal index As Integer, ByVal ca As Common_Objects.CommonArea)
        List.Insert(index, ca)
    End Sub

    Public Sub Remove(ByVal ca As Common_Objects.CommonArea)
        If List.Contains(ca) Then List.Remove(ca)
    End Sub

    Public Function Contains(ByVal ca As Common_Objects.CommonArea) As Boolean
        Return List.Contains(ca)
    End Function

    ''' <summary>
    ''' Loads the group's areas when its CommonAreas list is empty (an empty group is asked again on
    ''' each call, as Units.GetUnitsForGroup does).
    ''' </summary>
    Public Sub GetCommonAreasForGroup(ByRef g As Common_Objects.Group, Optional ByRef eMsg As String = "")
        If g IsNot Nothing AndAlso g.CommonAreas.Count = 0 Then
            LoadStubs(g, eMsg)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the group's areas in the list with those loaded now and hands the group a list of
    ''' them. False, with eMsg set, when the load fails; the group's old areas are then gone from
    ''' the list.
    ''' </summary>
    Public Function LoadStubs(ByRef g As Common_Objects.Group, Optional ByRef eMsg As String = "") As Boolean
        Dim ds As New DataSet
        For Each ca As Common_Objects.CommonArea In New ArrayList(List)
            If ca.GroupID = g.ID Then List.Remove(ca)
        Next
        Try
            Dim params() As OleDb.OleDbParameter = {BuildParam.BuildParam(OleDb.OleDbType.Integer, iNull(g.ID, 1, True), "@GroupID", ParameterDirection.Input, 0)}
            If Not Globals.gDT.ExecuteSPFill("LoadStub_CommonAreas", params, "CommonAreas", ds, eMsg) Then Return False
            For Each r As DataRow In ds.Tables("CommonAreas").Rows
                List.Add(New Common_Objects.CommonArea(r, True))
            Next
            g.CommonAreas = GetCommonAreasForGroupID(g.ID)
            Return True
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

    Public Function GetCommonAreasForGroupID(ByVal groupID As Integer) As ArrayList
        Dim ar As New ArrayList
        For Each ca As Common_Objects.CommonArea In List
            If ca.GroupID = groupID Then ar.Add(ca)
        Next
        Return ar
    End Function

    Friend Function GetCommonAreaFromID(ByVal commonAreaID As Integer) As Common_Objects.CommonArea
        For Each ca As Common_Objects.CommonArea In List
            If ca.CommonAreaID = commonAreaID Then Return ca
        Next
        Return Nothing
    End Function

End Class
