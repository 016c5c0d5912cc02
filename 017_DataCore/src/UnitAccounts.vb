' Caches UnitAccount records for many units in one flat list. LoadStubs refreshes one unit at a
' time: it drops that unit's cached entries, reloads them from a stored procedure and assigns the
' filtered subset back to the unit. GetUnitAccountsForUnit loads only when the unit has no
' accounts. Lookups scan the list in order, and GetGroupIDByUnitAccountID falls back to a direct
' query when the account is not cached. Only Remove raises an event.
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects
Public Class UnitAccounts
    Inherits CollectionBase

    Public Event UnitAccountDeleted(ByRef ua As UnitAccount)

    Private curUnitAccount As UnitAccount
    Friend Property CurrentUnitAccount() As UnitAccount
        Get
            Return Me.curUnitAccount
        End Get
        Set(ByVal Value As UnitAccount)
            Me.curUnitAccount = Value
        End Set
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Integer) As UnitAccount
        Get
            Return CType(list(index), UnitAccount)
        End Get
    End Property

    ''' <summary>
    ''' No event is raised on add, unlike Remove.
    ''' </summary>
    Public Sub Add(ByVal ua As UnitAccount)
        List.Add(ua)
    End Sub

    Public Function Contains(ByVal ua As UnitAccount) As Boolean
        Return List.Contains(ua)
    End Function

    Public Function Contains(ByVal id As Integer) As Boolean
        For Each eua As UnitAccount In List
            If eua.ID = id Then Return True
        Next
        Return False
    End Function

    Public Function LoadStubs(ByRef u As Unit, Optional ByRef eMsg As String = "") As Boolean
        Dim rDS As New DataSet

        ' Only this unit's entries are dropped, so accounts of other units stay cached. On
        ' failure, the unit's old entries are already gone and u.UnitAccounts is left untouched.
        ClearUnitAccountsForUnitID(u.UnitID)
        'Load UnitAccounts
        Dim SQLStr As String = ""

        Try
            SQLStr = "EXEC LoadStub_UnitAccounts " & iNull(u.UnitID, 1, True)

            If Globals.gDT.SelectFill(SQLStr, "CA", rDS, eMsg) Then
                Dim rDR As DataRow

                For Each rDR In rDS.Tables("CA").Rows
                    List.Add(New UnitAccount(rDR, True))
                Next
                ' The unit receives a fresh ArrayList filtered from the whole cache, and only on a
                ' successful load.
                u.UnitAccounts = Me.GetUnitAccountsForUnitID(u.UnitID)
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try

    End Function

    Private Sub ClearUnitAccountsForUnitID(ByVal unitID As Integer)

        ' Iterates from the end so that removing an entry does not shift indices that are still to
        ' be visited.
        For i As Integer = List.Count - 1 To 0 Step -1
            Dim eua As UnitAccount = CType(List(i), UnitAccount)
            If eua.UnitID = unitID Then
                List.Remove(eua)
            End If
        Next

    End Sub

    Public Sub Remove(ByVal ua As UnitAccount)
        List.Remove(ua)
        RaiseEvent UnitAccountDeleted(ua)
    End Sub

    Public Sub Sort()
        Dim s As New Sorter(Sorter.SortTypes.AccountNumber)
        Dim arrList As New ArrayList()
        For Each x As UnitAccount In List
            arrList.Add(x)
        Next
        arrList.Sort(s)
        List.Clear()
        For Each x As UnitAccount In arrList
            List.Add(x)
        Next
    End Sub

    Private Class Sorter
        Implements IComparer

        Friend Enum SortTypes
            AccountNumber
        End Enum

        Private mSortType As SortTypes

        Public Sub New(ByVal st As SortTypes)
            mSortType = st
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Select Case mSortType

                Case SortTypes.AccountNumber
                    ' A greater IsCurrent value sorts first, then AccountNumber ascending. For
                    ' example, with IsCurrent 1 versus 0, the second test returns -1 and places x
                    ' ahead; when IsCurrent is equal, account 200 versus 100 returns 1 and places
                    ' x after.
                    If CType(x, UnitAccount).IsCurrent < CType(y, UnitAccount).IsCurrent Then
                        Return 1
                    ElseIf CType(x, UnitAccount).IsCurrent > CType(y, UnitAccount).IsCurrent Then
                        Return -1
                    ElseIf CType(x, UnitAccount).AccountNumber > CType(y, UnitAccount).AccountNumber Then
                        Return 1
                    ElseIf CType(x, UnitAccount).AccountNumber < CType(y, UnitAccount).AccountNumber Then
                        Return -1
                    Else
                        Return 0
                    End If

            End Select

            Return 0

        End Function

    End Class

    ''' <summary>
    ''' Returns a new list, empty when nothing matches.
    ''' </summary>
    Public Function GetUnitAccountsForClientID(ByVal clientID As Integer) As ArrayList
        Dim Result As New ArrayList
        For Each lua As UnitAccount In List
            If lua.ClientID = clientID Then
                Result.Add(lua)
            End If
        Next
        Return Result
    End Function

    Public Function GetGroupIDByUnitAccountID(ByVal UnitAccountID As Integer) As Integer
        Dim numUnitAccounts As Integer = List.Count
        Dim Result As Integer
        ' The cache is tried first; the database is queried only when no cached account has this
        ' ID.
        For Each lua As UnitAccount In List
            If lua.ID = UnitAccountID Then
                Return lua.GroupID
            End If
        Next
        Dim eMsg As String = ""
        ' This uses Common_Objects.Globals.DT, not the gDT used by LoadStubs. If the query finds
        ' no row and sets no message, Result stays at its default of 0.
        Dim SQLStr = "SELECT GroupID FROM UnitAccounts WHERE UnitAccountID = " & iNull(UnitAccountID, 1, True)
        ' A failed query is reported to the caller as an exception carrying eMsg.
        Common_Objects.Globals.DT.SelectScalarInteger(SQLStr, Result, eMsg)
        If eMsg <> "" Then
            Throw New ApplicationException(eMsg)
        End If
        Return Result
    End Function

    Public Function GetUnitAccountsForUnitID(ByVal unitID As Integer) As ArrayList
        Dim Result As New ArrayList
        For Each lua As UnitAccount In List
            If lua.UnitID = unitID Then
                Result.Add(lua)
            End If
        Next
        Return Result
    End Function

    Public Sub GetUnitAccountsForUnit(ByRef u As Unit, Optional ByRef eMsg As String = "")
        ' Loads only when the unit has no accounts, so a unit that truly has none is queried again
        ' on every call. LoadStubs' return value is ignored; failures surface only through eMsg.
        If u.UnitAccounts.Count = 0 Then
            LoadStubs(u, eMsg)
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when the ID is not cached.
    ''' </summary>
    Friend Function GetUnitAccountFromID(ByVal unitaccountID As Integer) As UnitAccount

        For Each eua As UnitAccount In List
            If eua.ID = unitaccountID Then
                Return eua
            End If
        Next
        Return Nothing

    End Function

End Class
