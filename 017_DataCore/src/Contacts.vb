' Holds Contact objects in a typed list and loads them one group at a time through a stored
' procedure. LoadStubs first drops that group's existing contacts, refills the list from the query
' rows, and then gives the group the matching subset, so Group.Contacts and this list agree for
' that group ID. GetContactsForGroup calls LoadStubs only when the group has no contacts yet,
' which makes it a lazy load. The other lookups are linear scans by an ID field that return the
' first match, or a new ArrayList of all matches.
Imports CommonClasses
Imports Common_Objects
Imports AlmeVo
Imports System.Drawing.Color
Imports System.Drawing
Imports SharedObjects
Imports CaliberData

Public Class Contacts
	Inherits CollectionBase

#Region "Constructor and Destructor"
	Public Sub New()
		MyBase.New()
	End Sub
#End Region

#Region "Objects and Variables"
	Private curContact As Contact


#End Region

#Region "Properties"
	Friend Property CurrentContact() As Contact
		Get
			Return Me.curContact
		End Get
		Set(ByVal Value As Contact)
            Me.curContact = Value
		End Set
	End Property

	Default Public ReadOnly Property Item(ByVal Index As Integer) As Contact
		Get
			Return CType(List(Index), Contact)
		End Get
	End Property

#End Region

#Region "Public Methods"

	Public Sub Add(ByVal c As Contact)
		Me.List.Add(c)
	End Sub

	Public Function Contains(ByVal c As Contact) As Boolean
		Return List.Contains(c)
	End Function
	''' <summary>
	''' Linear scan that stops at the first contact whose ContactID matches, so duplicate IDs don't
	''' change the result.
	''' </summary>
	Public Function Contains(ByVal id As Integer) As Boolean

		For Each dr As Contact In List
            If dr.ContactID = id Then
                Return True
            End If
        Next

        Return False

	End Function

	''' <summary>
	''' Returns True only after a successful query. When SelectFill reports failure, the function
	''' reaches its end without a Return and so yields False. An exception also yields False, with
	''' its message placed in eMsg. g.Contacts is reassigned only on success.
	''' </summary>
	Public Function LoadStubs(ByRef g As Group, Optional ByRef eMsg As String = "") As Boolean


		Dim ds As New DataSet
		Dim strSQL As String

		' Clearing before the query means a failed load leaves no contacts for this group, while
		' contacts of other groups are kept.
		ClearContactsForGroupID(g.ID)

		strSQL = ""

		Try

            strSQL = "EXEC LoadStub_Contacts " & xNullFunctions.iNull(g.ID, 1, True)

			If Globals.gDT.SelectFill(strSQL, "Contacts", ds, eMsg) Then
				For Each r As DataRow In ds.Tables("Contacts").Rows
                    ' Each row becomes its own Contact, built with connection settings and user
                    ' taken from the shared globals at the time of the call.
                    List.Add(New Contact(New ConnectionParameters(Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), r, True))
                Next

				' Builds g.Contacts from this list rather than from the rows, so it holds every
				' contact here whose GroupID equals g.ID.
				g.Contacts = GetContactsForGroupID(g.ID)

				Return True

			End If

		Catch ex As Exception

			eMsg = ex.Message

			Return False

		End Try

	End Function

	Private Sub ClearContactsForUnitAccountID(ByVal unitaccountID As Integer)

		' Walks backward so that RemoveAt only shifts items already visited. A forward loop would
		' skip the element that follows each removal.
		For i As Integer = Me.List.Count - 1 To 0 Step -1
			Dim c As Contact = CType(Me.List(i), Contact)
			If c.UnitAccountID = unitaccountID Then
				Me.List.RemoveAt(i)
			End If
		Next

	End Sub

	Private Sub ClearContactsForGroupID(ByVal groupID As Integer)

		For i As Integer = Me.List.Count - 1 To 0 Step -1
			Dim c As Contact = CType(Me.List(i), Contact)
			If c.GroupID = groupID Then
				Me.List.RemoveAt(i)
			End If
		Next

	End Sub

	Public Sub Remove(ByVal c As Contact)
		Me.List.Remove(c)
	End Sub

	Public Sub Sort()

		Dim s As New Sorter(Sorter.SortTypes.AccountNumber)
		Dim ar As New ArrayList
		For Each uar As UnitAccount In Me.List
			ar.Add(uar)
		Next

		' Sorts a copy and then clears and refills the list in sorted order.
		ar.Sort(s)
		Me.List.Clear()
		For Each uar As UnitAccount In ar
			Me.List.Add(uar)
		Next

	End Sub

	Public Function GetUnitAccountsForClientID(ByVal clientID As Integer) As ArrayList

		Dim tAL As New ArrayList

		' Returns a new ArrayList of every item whose ClientID matches. It is empty, never
		' Nothing, when there is no match.
		For Each c As Contact In Me.List
			If c.ClientID = clientID Then

				tAL.Add(c)

			End If
		Next

		Return tAL

	End Function

	Public Function GetContactsForUnitAccountID(ByVal unitaccountID As Integer) As ArrayList

		Dim ar As New ArrayList

		For Each c As Contact In Me.List
			If c.UnitAccountID = unitaccountID Then

				ar.Add(c)

			End If
		Next

		Return ar

	End Function

	Public Function GetContactsForGroupID(ByVal groupID As Integer) As ArrayList

		Dim ar As New ArrayList

		For Each c As Contact In Me.List
			If c.GroupID = groupID Then

				ar.Add(c)

			End If
		Next

		Return ar

	End Function

	Public Sub GetContactsForGroup(ByRef g As Group, Optional ByRef eMsg As String = "")

		' Queries only when the group has no contacts yet, so a second call after a successful
		' load doesn't hit the database again.
		If g.Contacts.Count = 0 Then
			LoadStubs(g, eMsg)
		End If

	End Sub


#End Region

#Region "Private Methods"

	''' <summary>
	''' Returns the first contact with the given ContactID, or Nothing when none matches.
	''' </summary>
	Friend Function GetContactFromID(ByVal contactID As Integer) As Contact

		For Each c As Contact In List
			If c.ContactID = contactID Then
				Return c
			End If
		Next

		Return Nothing

	End Function

#End Region


	Private Class Sorter
		Implements IComparer

		Private mSortType As SortTypes
#Region " Enumerations "
		Friend Enum SortTypes
			AccountNumber
		End Enum
#End Region

		Public Sub New(ByVal st As SortTypes)
			Me.mSortType = st
		End Sub

		Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Select Case mSortType
                Case SortTypes.AccountNumber
                    ' Compares IsCurrent as 0 or 1 first, so entries that are not current sort
                    ' before current ones. For example, x current and y not gives 1 > 0, so 1 is
                    ' returned and x goes after y. Ties fall back to ascending AccountNumber.
                    If If(CType(x, UnitAccount).IsCurrent, 1, 0) > If(CType(y, UnitAccount).IsCurrent, 1, 0) Then
                        Return 1
                    ElseIf If(CType(x, UnitAccount).IsCurrent, 1, 0) < If(CType(y, UnitAccount).IsCurrent, 1, 0) Then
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

End Class
