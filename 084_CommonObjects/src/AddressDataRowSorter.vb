Imports AlmeVo

''' <summary>
''' Rows passed in must be DataRows with an Address column, plus a UnitNumber or LotNumber column
''' when that tie-breaker is chosen.
''' </summary>
Public Class AddressDataRowSorter
	Implements IComparer

	Public Enum LastSortTypes
		UnitNumber
		LotNumber
		None
	End Enum

	Private mLastSortType As LastSortTypes

	Public Sub New(ByVal lst As LastSortTypes)
		mLastSortType = lst
	End Sub

	Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
		Dim iXStreetNum As Integer
		Dim sXStreetName As String = ""
		Dim sXStreetDir As String = ""
		Dim iYStreetNum As Integer
		Dim sYStreetName As String = ""
		Dim sYStreetDir As String = ""
		Dim iResult As Integer = 0

		' For "123 Old Mill Rd" this gives number 123, direction "Old" and name "Mill Rd". For
		' "123 Main St" the direction group comes out empty.
		Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(x("Address"), "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
		iXStreetNum = xNullFunctions.iNull(m.Groups("StreetNum").Value, 0, True)
		sXStreetDir = m.Groups("Dir").Value
		sXStreetName = m.Groups("StreetName").Value

		' A direction that is not a compass word is folded back into the street name, so "Old"
		' above gives "Old Mill Rd" with no direction. An empty direction leaves a leading space
		' on the name, the same on both sides.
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

		' Street name outranks the house number, so each street's rows stay together before
		' numbers are compared.
		iResult = String.Compare(sXStreetName, sYStreetName)
		If iResult = 0 Then
			iResult = String.Compare(sXStreetDir, sYStreetDir)
			If iResult = 0 Then
				' Numeric compare puts 9 before 10, which a string compare would reverse.
				If iXStreetNum > iYStreetNum Then
					iResult = 1
				ElseIf iXStreetNum < iYStreetNum Then
					iResult = -1
				Else
					Select Case mLastSortType

						Case LastSortTypes.UnitNumber
							Dim bIsNumeric As Boolean = True
							Dim bXIsNumeric As Boolean = True
							Dim bYIsNumeric As Boolean = True
							Dim xNum As Integer
							Dim yNum As Integer
							' A blank value sorts first, then values that parse, then the rest, as with
							' "12" against "12A". When neither parses, the rows fall back to a string compare.
							Try
								xNum = Integer.Parse(CType(x, DataRow).Item("UnitNumber"))
							Catch ex As Exception
								bIsNumeric = False
								bXIsNumeric = False
							End Try
							Try
								yNum = Integer.Parse(CType(y, DataRow).Item("UnitNumber"))
							Catch ex As Exception
								bIsNumeric = False
								bYIsNumeric = False
							End Try

							If bIsNumeric Then
								If xNum > yNum Then
									iResult = 1
								ElseIf xNum < yNum Then
									iResult = -1
								Else
									iResult = 0
								End If
							Else
								If bXIsNumeric <> bYIsNumeric Then
									iResult = If(bXIsNumeric, -1, 1)
									If CType(x, DataRow).Item("UnitNumber").ToString = "" Or CType(y, DataRow).Item("UnitNumber").ToString = "" Then iResult = -iResult
								ElseIf CType(x, DataRow).Item("UnitNumber").ToString <> "" Or CType(y, DataRow).Item("UnitNumber").ToString <> "" Then
									iResult = String.Compare(CType(x, DataRow).Item("UnitNumber").ToString, CType(y, DataRow).Item("UnitNumber").ToString)
								Else
									iResult = 0
								End If
							End If

						Case LastSortTypes.LotNumber
							Dim bIsNumeric As Boolean = True
							Dim bXIsNumeric As Boolean = True
							Dim bYIsNumeric As Boolean = True
							Dim xLotNum As Integer
							Dim yLotNum As Integer
							' Lot numbers keep the unit number order above.
							Try
								xLotNum = Integer.Parse(CType(x, DataRow).Item("LotNumber"))
							Catch ex As Exception
								bIsNumeric = False
								bXIsNumeric = False
							End Try
							Try
								yLotNum = Integer.Parse(CType(y, DataRow).Item("LotNumber"))
							Catch ex As Exception
								bIsNumeric = False
								bYIsNumeric = False
							End Try

							If bIsNumeric Then
								If xLotNum > yLotNum Then
									iResult = 1
								ElseIf xLotNum < yLotNum Then
									iResult = -1
								Else
									iResult = 0
								End If
							Else
								If bXIsNumeric <> bYIsNumeric Then
									iResult = If(bXIsNumeric, -1, 1)
									If CType(x, DataRow).Item("LotNumber").ToString = "" Or CType(y, DataRow).Item("LotNumber").ToString = "" Then iResult = -iResult
								ElseIf CType(x, DataRow).Item("LotNumber").ToString <> "" Or CType(y, DataRow).Item("LotNumber").ToString <> "" Then
									iResult = String.Compare(CType(x, DataRow).Item("LotNumber").ToString, CType(y, DataRow).Item("LotNumber").ToString)
								Else
									iResult = 0
								End If
							End If
						' With None, rows at the same street address compare equal.
						Case LastSortTypes.None
							iResult = 0
					End Select
				End If
			End If
		End If

		Return iResult

	End Function
End Class
