' Keeps a flat list of Division objects loaded for the current user and supports lookups, sorting
' by name, and removal. LoadStubs replaces the whole list with the result of a stored procedure
' keyed by the user's RefID. Remove takes a division out of the top level and raises
' DivisionDeleted once. It then walks each division's nested Divisions lists recursively so that
' no parent keeps the removed division. AddClientToDivisionList attaches a client to the top-level
' division whose ID equals the client's ParentID.
Imports Common_Objects.Division
Imports Common_Objects
Imports AlmeVo
Imports CaliberData
Imports SharedObjects

Public Class Divisions
	Inherits System.Collections.CollectionBase

#Region "Constructor and Destructor"
	Public Sub New()
		MyBase.New()
	End Sub
#End Region

#Region "Objects and Variables"
    Private curDivision As Common_Objects.Division = Nothing
	''' <summary>
	''' Raised by Remove after the division leaves the top-level list and before the nested lists
	''' are cleaned.
	''' </summary>
	Public Event DivisionDeleted(ByRef d As Common_Objects.Division)

#End Region

#Region "Properties"
    Friend Property CurrentDivision() As Common_Objects.Division
        Get
            Return Me.curDivision
        End Get
        Set(ByVal Value As Common_Objects.Division)
            Me.curDivision = Value
        End Set
    End Property
	Default Public ReadOnly Property Item(ByVal Index As Integer) As Common_Objects.Division
		Get
			Return CType(List(Index), Common_Objects.Division)
		End Get
	End Property

#End Region

#Region "Public Methods"

	Public Sub Add(ByVal d As Common_Objects.Division)
		Me.List.Add(d)
	End Sub

    Public Sub AddClientToDivisionList(ByRef c As Common_Objects.Client)
        ' Searches only the top-level list and stops at the first match. When no division matches,
        ' the client is added nowhere.
        For Each div As Division In Me.List
            If div.DivisionID = c.ParentID Then
                div.Clients.Add(c)
                Exit Sub
            End If
        Next
    End Sub


	Public Function Contains(ByVal d As Common_Objects.Division) As Boolean
		Return List.Contains(d)
	End Function
	Public Function Contains(ByVal id As Integer) As Boolean

		For Each dr As Common_Objects.Division In List
            If dr.DivisionID = id Then
                Return True
            End If
        Next

        Return False

	End Function

	Public Function LoadStubs(Optional ByRef eMsg As String = "") As Boolean
        Dim ds As New DataSet
        Dim strSQL As String
        ' The list is cleared before the query runs, so a failed or throwing load leaves it empty.
        ' A failed SelectFill returns False by default, and an exception puts its message in eMsg.
        List.Clear()
		
		strSQL = ""

		Try

            strSQL = "EXEC LoadStub_Divisions " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
            If Globals.gDT.SelectFill(strSQL, "Divisions", ds, eMsg) Then

				For Each r As DataRow In ds.Tables("Divisions").Rows
					List.Add(New Common_Objects.Division(r))
				Next

				Return True

			End If

		Catch ex As Exception

			eMsg = ex.Message

			Return False

		End Try

	End Function

	Public Sub Remove(ByVal d As Common_Objects.Division)
        List.Remove(d)
		RaiseEvent DivisionDeleted(d)
        ' Only divisions that have children are visited. RemoveFromLists then removes the division
        ' from each child list at every depth.
        For Each div As Common_Objects.Division In List
            If div.Divisions.Count > 0 Then
                RemoveFromLists(div, d)
            End If
        Next
	End Sub
	
	Private Sub RemoveFromLists(ByRef sd As Common_Objects.Division, ByRef origD As Common_Objects.Division)
		sd.Divisions.Remove(origD)
		' Remove has already raised DivisionDeleted for origD, so none is raised here.


		For Each div As Common_Objects.Division In sd.Divisions
			' Recurses only into children that have children of their own, which keeps leaf
			' divisions out of the walk.
			If div.Divisions.Count > 0 Then
				RemoveFromLists(div, origD)
			End If
		Next


	End Sub


	Public Sub Sort()

		Dim s As New Sorter
		Dim ar As New ArrayList
		For Each uar As Common_Objects.Division In List
			ar.Add(uar)
		Next

		' Sorts a copy with the name comparer and then clears and refills the list in that order.
		ar.Sort(s)
        List.Clear()
		For Each uar As Common_Objects.Division In ar
            List.Add(uar)
		Next

	End Sub

	Public Function GetDivisionsForDivisionID(ByVal divisionID As Integer) As ArrayList

		Dim ar As New ArrayList

		' Returns a new ArrayList of the divisions whose ParentID equals the given ID, meaning the
		' direct children found in the flat list.
		For Each d As Common_Objects.Division In List
			If d.ParentID = divisionID Then

				ar.Add(d)

			End If
		Next

		Return ar

	End Function

#End Region

#Region "Private Methods"
	''' <summary>
	''' Returns the first division with the given DivisionID, or Nothing when none matches.
	''' </summary>
	Friend Function GetDivisionFromID(ByVal divisionID As Integer) As Common_Objects.Division

		For Each d As Common_Objects.Division In List
			If d.DivisionID = divisionID Then
				Return d
			End If
		Next

		Return Nothing

	End Function

#End Region

	Private Class Sorter
		Implements IComparer

		Public Sub New()

		End Sub
		Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
			' Uses Visual Basic string comparison on Name, so the order follows the file's Option
			' Compare setting. Equal names return 0, and their relative order after sorting is not
			' fixed.
			If CType(x, Common_Objects.Division).Name > CType(y, Common_Objects.Division).Name Then
				Return 1
			ElseIf CType(x, Common_Objects.Division).Name < CType(y, Common_Objects.Division).Name Then
				Return -1
			Else
				Return 0
			End If

		End Function

	End Class

End Class
