' Orders address rows for sorting: each row's Address text is split by a regular expression into a
' street number, an optional compass direction and a street name. Rows order by street name, then
' direction, then street number as an integer. When all three tie, the column chosen at
' construction (UnitNumber or LotNumber) breaks the tie through CompareNumberOrText, which ranks
' blanks, then numbers, then other text. With None the rows stay equal.
Imports AlmeVo

Public Class AddressDataRowSorter
	Implements IComparer

	Public Enum LastSortTypes
		UnitNumber
		LotNumber
		None
	End Enum

	''' <summary>
	''' Set at construction; decides which column breaks ties once street name, direction and street
	''' number are all equal.
	''' </summary>
	Private mLastSortType As LastSortTypes

	Public Sub New(ByVal lst As LastSortTypes)
		mLastSortType = lst
	End Sub

	''' <summary>
	''' x and y must be DataRow instances: Address is read through the late-bound default indexer,
	''' and the tie-break casts them. Names compare first, so any Elm address precedes any Oak
	''' address, while "20 Elm St" precedes "100 Elm St" only by street number.
	''' </summary>
	Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
		Dim iXStreetNum As Integer
		Dim sXStreetName As String = ""
		Dim sXStreetDir As String = ""
		Dim iYStreetNum As Integer
		Dim sYStreetName As String = ""
		Dim sYStreetDir As String = ""
		Dim iResult As Integer = 0

		' For "123 N Main St" the groups are 123, "N" and "Main St". For "123 Main St" the lazy
		' Dir group takes "Main" and StreetName only "St", which the check below joins back
		' together. With no match every group is empty.
		Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(x("Address"), "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
		iXStreetNum = xNullFunctions.iNull(m.Groups("StreetNum").Value, 0, True)
		sXStreetDir = m.Groups("Dir").Value
		sXStreetName = m.Groups("StreetName").Value

		' A Dir that is not a compass word is really the first word of the street name, so it is
		' put back in front of the name and the direction is cleared.
		Select Case sXStreetDir.Trim.ToLower
			Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
			Case Else
				sXStreetName = sXStreetDir & " " & sXStreetName
				sXStreetDir = ""
		End Select

		Dim mY As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(y("Address"), "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
		iYStreetNum = xNullFunctions.iNull(mY.Groups("StreetNum").Value, 0, True)
		sYStreetDir = mY.Groups("Dir").Value
		sYStreetName = mY.Groups("StreetName").Value

		Select Case sYStreetDir.Trim.ToLower
			Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
			Case Else
				sYStreetName = sYStreetDir & " " & sYStreetName
				sYStreetDir = ""
		End Select

		iResult = String.Compare(sXStreetName, sYStreetName)
		If iResult = 0 Then
			iResult = String.Compare(sXStreetDir, sYStreetDir)
			If iResult = 0 Then
				' Street numbers compare as integers, not text, so 9 precedes 10.
				If iXStreetNum > iYStreetNum Then
					iResult = 1
				ElseIf iXStreetNum < iYStreetNum Then
					iResult = -1
				Else
					Select Case mLastSortType

						Case LastSortTypes.UnitNumber
							iResult = CompareNumberOrText(CType(x, DataRow), CType(y, DataRow), "UnitNumber")

						Case LastSortTypes.LotNumber
							' Lot numbers keep the unit number order.
							iResult = CompareNumberOrText(CType(x, DataRow), CType(y, DataRow), "LotNumber")
						Case LastSortTypes.None
							iResult = 0
					End Select
				End If
			End If
		End If

		Return iResult

	End Function

	''' <summary>
	''' Compares one column of two rows. A blank value sorts first, then values that parse, then the
	''' rest, as with "12" against "12A". When neither parses, the rows fall back to a string compare.
	''' </summary>
	Private Shared Function CompareNumberOrText(x As DataRow, y As DataRow, column As String) As Integer
		Dim bXIsNumeric As Boolean = True
		Dim bYIsNumeric As Boolean = True
		Dim xNum As Integer
		Dim yNum As Integer
		Try
			xNum = Integer.Parse(x.Item(column))
		Catch ex As Exception
			bXIsNumeric = False
		End Try
		Try
			yNum = Integer.Parse(y.Item(column))
		Catch ex As Exception
			bYIsNumeric = False
		End Try

		If bXIsNumeric AndAlso bYIsNumeric Then
			If xNum > yNum Then
				Return 1
			ElseIf xNum < yNum Then
				Return -1
			Else
				Return 0
			End If
		ElseIf bXIsNumeric <> bYIsNumeric Then
			Dim iResult As Integer = If(bXIsNumeric, -1, 1)
			' A blank value is the non-numeric side here, so the sign flips: "" against "5" first
			' gives 1, then -1.
			If x.Item(column).ToString = "" Or y.Item(column).ToString = "" Then iResult = -iResult
			Return iResult
		ElseIf x.Item(column).ToString <> "" Or y.Item(column).ToString <> "" Then
			Return String.Compare(x.Item(column).ToString, y.Item(column).ToString)
		Else
			Return 0
		End If
	End Function
End Class
