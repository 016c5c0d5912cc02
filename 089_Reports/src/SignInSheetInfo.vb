' Four IComparer classes that set the order of sign-in sheet entries, each handed on its own to a
' non-generic sort. StartDateSorter orders by start date. AddressSorter and MailingAddressSorter
' split an address string into number, direction and street name, then order by name, direction,
' number and unit, optionally grouping by GroupID first. LotSorter orders lot numbers by a leading
' numeric part and then a letter suffix. Every Compare casts its arguments with CType, so a list
' holding anything other than SignInSheetItem (or DataRow, for LotSorter) throws
' InvalidCastException.
Imports AlmeVo

''' <summary>
''' Orders items by StartDate ascending; equal dates return 0, so their relative order is whatever
''' the sort routine leaves.
''' </summary>
Public Class StartDateSorter
	Implements System.Collections.IComparer

	Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

		Dim sRetVal As Integer = 1

		If (CType(x, SignInSheetItem).StartDate > CType(y, SignInSheetItem).StartDate) Then
			sRetVal = 1
		ElseIf (CType(x, SignInSheetItem).StartDate < CType(y, SignInSheetItem).StartDate) Then
			sRetVal = -1
		Else
			sRetVal = 0
		End If

		' The initial value of 1 is always replaced by one of the three branches above.
		Compare = sRetVal
	End Function
End Class

''' <summary>
''' Orders items by their Address street name first and house number later, so houses on the same
''' street sit together in number order rather than in plain text order.
''' </summary>
Public Class AddressSorter
    Implements System.Collections.IComparer

    ''' <summary>
    ''' Set only through the constructor; when True, GroupID is the primary key and the address
    ''' rules only break ties within a group.
    ''' </summary>
    Private mSortByGroup As Boolean = False

    Sub New(ByVal bSortByGroup As Boolean)
        mSortByGroup = bSortByGroup
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

        Dim sRetVal As Integer = 0

        ' Different groups return at once; equal GroupIDs fall through to the address comparison.
        If mSortByGroup Then
            If (CType(x, SignInSheetItem).GroupID > CType(y, SignInSheetItem).GroupID) Then
                Return 1
            ElseIf (CType(x, SignInSheetItem).GroupID < CType(y, SignInSheetItem).GroupID) Then
                Return -1
            End If
        End If

        Dim TestValue As Integer = 0
        Dim StreetNumber_1 As Integer
        Dim Address_1 As String = ""
        Dim StreetDir_1 As String = ""
        Dim StreetNumber_2 As Integer
        Dim Address_2 As String = ""
        Dim StreetDir_2 As String = ""
        Dim myMatch As System.Text.RegularExpressions.Match
        Dim Unit_1 As Integer = Nothing
        Dim Unit_2 As Integer = Nothing

        ' Example "123 N Main St": StreetNum takes 123, the space is consumed, and the lazy Dir
        ' grows until a space follows, giving Dir "N" and StreetName "Main St". For "123 Main St"
        ' the same pattern gives Dir "Main" and StreetName "St", which the Select below repairs.
        ' When nothing matches, every group Value is an empty string, so the number comes from an
        ' empty value.
        myMatch = System.Text.RegularExpressions.Regex.Match(CType(x, SignInSheetItem).Address,
         "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
        StreetNumber_1 = xNullFunctions.iNull(myMatch.Groups("StreetNum").Value, 0, True)
        StreetDir_1 = myMatch.Groups("Dir").Value
        Address_1 = myMatch.Groups("StreetName").Value

        ' Only recognised directions stay in StreetDir_1. Any other capture was really the first
        ' word of the street name, so the Else rejoins it: Dir "Main" plus name "St" becomes
        ' Address_1 "Main St" with no direction. The empty Case arms leave the values untouched.
        Select Case StreetDir_1.Trim.ToLower
            Case "n"
            Case "s"
            Case "e"
            Case "w"
            Case "ne"
            Case "nw"
            Case "se"
            Case "sw"
            Case "north"
            Case "south"
            Case "east"
            Case "west"
            Case "n."
            Case "s."
            Case "e."
            Case "w."
            Case "ne."
            Case "nw."
            Case "se."
            Case "sw."
            Case Else
                Address_1 = StreetDir_1 & " " & Address_1
                StreetDir_1 = ""
        End Select

        ' The same parse and direction repair is applied to the second item so both sides are
        ' compared on equal terms.
        myMatch = System.Text.RegularExpressions.Regex.Match(CType(y, SignInSheetItem).Address,
         "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
        StreetNumber_2 = xNullFunctions.iNull(myMatch.Groups("StreetNum").Value, 0, True)
        StreetDir_2 = myMatch.Groups("Dir").Value
        Address_2 = myMatch.Groups("StreetName").Value

        Select Case StreetDir_2.Trim.ToLower
            Case "n"
            Case "s"
            Case "e"
            Case "w"
            Case "ne"
            Case "nw"
            Case "se"
            Case "sw"
            Case "north"
            Case "south"
            Case "east"
            Case "west"
            Case "n."
            Case "s."
            Case "e."
            Case "w."
            Case "ne."
            Case "nw."
            Case "se."
            Case "sw."
            Case Else
                Address_2 = StreetDir_2 & " " & Address_2
                StreetDir_2 = ""
        End Select

        'test public function will return 0 if the 2 stings are same
        TestValue = String.Compare(Address_1, Address_2)

        ' Keys are checked in strict order: street name, then direction, then house number, then
        ' unit. Given "120 Main St" and "5 Main St", the names and empty directions tie, so 5
        ' comes before 120 by numeric comparison, not text.
        If TestValue = 0 Then

            TestValue = String.Compare(StreetDir_1, StreetDir_2)
            If TestValue = 0 Then
                ' House numbers are compared as integers here; the string form is never compared.
                If StreetNumber_1 > StreetNumber_2 Then
                    TestValue = 1
                ElseIf StreetNumber_1 < StreetNumber_2 Then
                    TestValue = -1
                Else
                    ' Units compare as numbers only when both parse as Int32, so "2" sorts before
                    ' "10". An empty, Nothing, non-numeric or overflowing unit on either side
                    ' makes Parse throw. Then missing units sort first, numeric units next, and
                    ' the rest by string comparison, so "10A" sorts after "2" and "10".
                    Dim UnitOK As Boolean = True

                    ' Parse throws for an empty, Nothing, non-numeric or out-of-range unit, and
                    ' the catch only records that this item's unit cannot take the numeric path.
                    Try
                        Unit_1 = System.Int32.Parse(CType(x, SignInSheetItem).UnitNumber)
                    Catch ex As Exception
                        UnitOK = False
                    End Try

                    Try
                        Unit_2 = System.Int32.Parse(CType(y, SignInSheetItem).UnitNumber)
                    Catch ex As Exception
                        UnitOK = False
                    End Try

                    If UnitOK Then
                        If Unit_1 > Unit_2 Then
                            TestValue = 1
                        ElseIf Unit_1 < Unit_2 Then
                            TestValue = -1
                        Else
                            TestValue = 0
                        End If
                    Else
                        ' Rank 0 means empty; VB's = operator treats Nothing as equal to "", so
                        ' Nothing also ranks 0. Rank 1 parses and rank 2 does not. Example: ""
                        ' against "3A" gives ranks 0 and 2, so the result is -1.
                        Dim Rank_1 As Integer = If(CType(x, SignInSheetItem).UnitNumber = "", 0, If(System.Int32.TryParse(CType(x, SignInSheetItem).UnitNumber, Unit_1), 1, 2))
                        Dim Rank_2 As Integer = If(CType(y, SignInSheetItem).UnitNumber = "", 0, If(System.Int32.TryParse(CType(y, SignInSheetItem).UnitNumber, Unit_2), 1, 2))
                        If Rank_1 <> Rank_2 Then
                            TestValue = Rank_1.CompareTo(Rank_2)
                        ElseIf CType(x, SignInSheetItem).UnitNumber <> "" Or CType(y, SignInSheetItem).UnitNumber <> "" Then
                            TestValue = String.Compare(CType(x, SignInSheetItem).UnitNumber,
                             CType(y, SignInSheetItem).UnitNumber)
                        Else
                            TestValue = 0
                        End If
                    End If
                End If
            End If
        End If

        sRetVal = TestValue
        Return sRetVal

    End Function
End Class

''' <summary>
''' Uses the same ordering rules as AddressSorter but parses MailingAddress instead of Address. The
''' unit tiebreak still reads UnitNumber, so two mailing addresses with the same street and number
''' are split by the item's unit.
''' </summary>
Public Class MailingAddressSorter
    Implements System.Collections.IComparer

    Private mSortByGroup As Boolean = False

    Sub New(ByVal bSortByGroup As Boolean)
        mSortByGroup = bSortByGroup
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

        Dim sRetVal As Integer = 0

        If mSortByGroup Then
            If (CType(x, SignInSheetItem).GroupID > CType(y, SignInSheetItem).GroupID) Then
                Return 1
            ElseIf (CType(x, SignInSheetItem).GroupID < CType(y, SignInSheetItem).GroupID) Then
                Return -1
            End If
        End If

        Dim TestValue As Integer = 0
        Dim StreetNumber_1 As Integer
        Dim Address_1 As String = ""
        Dim StreetDir_1 As String = ""
        Dim StreetNumber_2 As Integer
        Dim Address_2 As String = ""
        Dim StreetDir_2 As String = ""
        Dim myMatch As System.Text.RegularExpressions.Match
        Dim Unit_1 As Integer = Nothing
        Dim Unit_2 As Integer = Nothing

        ' The same pattern and direction repair as in AddressSorter, applied to the mailing
        ' address of each item.
        myMatch = System.Text.RegularExpressions.Regex.Match(CType(x, SignInSheetItem).MailingAddress,
         "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
        StreetNumber_1 = xNullFunctions.iNull(myMatch.Groups("StreetNum").Value, 0, True)
        StreetDir_1 = myMatch.Groups("Dir").Value
        Address_1 = myMatch.Groups("StreetName").Value

        Select Case StreetDir_1.Trim.ToLower
            Case "n"
            Case "s"
            Case "e"
            Case "w"
            Case "ne"
            Case "nw"
            Case "se"
            Case "sw"
            Case "north"
            Case "south"
            Case "east"
            Case "west"
            Case "n."
            Case "s."
            Case "e."
            Case "w."
            Case "ne."
            Case "nw."
            Case "se."
            Case "sw."
            Case Else
                Address_1 = StreetDir_1 & " " & Address_1
                StreetDir_1 = ""
        End Select

        myMatch = System.Text.RegularExpressions.Regex.Match(CType(y, SignInSheetItem).MailingAddress,
         "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
        StreetNumber_2 = xNullFunctions.iNull(myMatch.Groups("StreetNum").Value, 0, True)
        StreetDir_2 = myMatch.Groups("Dir").Value
        Address_2 = myMatch.Groups("StreetName").Value

        Select Case StreetDir_2.Trim.ToLower
            Case "n"
            Case "s"
            Case "e"
            Case "w"
            Case "ne"
            Case "nw"
            Case "se"
            Case "sw"
            Case "north"
            Case "south"
            Case "east"
            Case "west"
            Case "n."
            Case "s."
            Case "e."
            Case "w."
            Case "ne."
            Case "nw."
            Case "se."
            Case "sw."
            Case Else
                Address_2 = StreetDir_2 & " " & Address_2
                StreetDir_2 = ""
        End Select

        'test public function will return 0 if the 2 stings are same
        TestValue = String.Compare(Address_1, Address_2)

        If TestValue = 0 Then

            TestValue = String.Compare(StreetDir_1, StreetDir_2)
            If TestValue = 0 Then
                If StreetNumber_1 > StreetNumber_2 Then
                    TestValue = 1
                ElseIf StreetNumber_1 < StreetNumber_2 Then
                    TestValue = -1
                Else
                    ' Unit handling matches AddressSorter: numeric when both parse, otherwise
                    ' empty before numeric before other text.
                    Dim UnitOK As Boolean = True

                    Try
                        Unit_1 = System.Int32.Parse(CType(x, SignInSheetItem).UnitNumber)
                    Catch ex As Exception
                        UnitOK = False
                    End Try

                    Try
                        Unit_2 = System.Int32.Parse(CType(y, SignInSheetItem).UnitNumber)
                    Catch ex As Exception
                        UnitOK = False
                    End Try

                    If UnitOK Then
                        If Unit_1 > Unit_2 Then
                            TestValue = 1
                        ElseIf Unit_1 < Unit_2 Then
                            TestValue = -1
                        Else
                            TestValue = 0
                        End If
                    Else
                        Dim Rank_1 As Integer = If(CType(x, SignInSheetItem).UnitNumber = "", 0, If(System.Int32.TryParse(CType(x, SignInSheetItem).UnitNumber, Unit_1), 1, 2))
                        Dim Rank_2 As Integer = If(CType(y, SignInSheetItem).UnitNumber = "", 0, If(System.Int32.TryParse(CType(y, SignInSheetItem).UnitNumber, Unit_2), 1, 2))
                        If Rank_1 <> Rank_2 Then
                            TestValue = Rank_1.CompareTo(Rank_2)
                        ElseIf CType(x, SignInSheetItem).UnitNumber <> "" Or CType(y, SignInSheetItem).UnitNumber <> "" Then
                            TestValue = String.Compare(CType(x, SignInSheetItem).UnitNumber,
                             CType(y, SignInSheetItem).UnitNumber)
                        Else
                            TestValue = 0
                        End If
                    End If
                End If
            End If
        End If

        sRetVal = TestValue
        Return sRetVal

    End Function
End Class


''' <summary>
''' Orders lot numbers by their numeric lead first and any trailing text second, so "9" sorts before
''' "10" and "12A" sorts after "12".
''' </summary>
Public Class LotSorter
    Implements System.Collections.IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        ' Serves only as the sign of the result: it returns 1 for greater and 0 - 1 for less.
        Dim nRetVal As Integer = 1
        Dim xLotNbr As Decimal = 0
        Dim xLotSuffix As String = ""
        Dim yLotNbr As Decimal = 0
        Dim yLotSuffix As String = ""
        Dim xLotNumber As String = ""
        Dim yLotNumber As String = ""

        ' Accepts either a SignInSheetItem or a DataRow with a LotNumber column. Any other
        ' argument leaves the lot number empty, which then sorts as number 0 with no suffix.
        ' Hyphens are dropped first, so "12-3" is read as 123.
        If TypeOf x Is SignInSheetItem Then
            xLotNumber = CType(x, SignInSheetItem).LotNumber.Replace("-", "")
        ElseIf TypeOf x Is DataRow Then
            xLotNumber = xNullFunctions.sNull(CType(x, DataRow).Item("LotNumber"), 0, True).Replace("-", "")
        End If

        If TypeOf y Is SignInSheetItem Then
            yLotNumber = CType(y, SignInSheetItem).LotNumber.Replace("-", "")
        ElseIf TypeOf y Is DataRow Then
            yLotNumber = xNullFunctions.sNull(CType(y, DataRow).Item("LotNumber"), 0, True).Replace("-", "")
        End If

        ' A fully numeric lot is converted whole. An empty string is not numeric and runs the loop
        ' zero times, leaving number 0 and an empty suffix.
        If IsNumeric(xLotNumber) Then
            xLotNbr = CDec(xLotNumber)
        Else
            ' Grows a prefix one character at a time and keeps the last numeric value. The suffix
            ' starts at the first character that makes the prefix non-numeric. Example "123B":
            ' prefixes "1", "12" and "123" parse, and "123B" does not, so the number is 123 and
            ' the suffix is "B". For "A12" the first prefix fails, so the number stays 0 and the
            ' suffix is "A12".
            For i As Integer = 1 To xLotNumber.Length
                Dim xPiece As String = xLotNumber.Substring(0, i)
                If IsNumeric(xPiece) Then
                    xLotNbr = CDec(xPiece)
                Else
                    xLotSuffix = xLotNumber.Substring(i - 1)
                    Exit For
                End If
            Next
        End If

        If IsNumeric(yLotNumber) Then
            yLotNbr = CDec(yLotNumber)
        Else
            ' The same prefix scan for the second argument.
            For i As Integer = 1 To yLotNumber.Length
                Dim yPiece As String = yLotNumber.Substring(0, i)
                If IsNumeric(yPiece) Then
                    yLotNbr = CDec(yPiece)
                Else
                    yLotSuffix = yLotNumber.Substring(i - 1)
                    Exit For
                End If
            Next
        End If

        ' The numeric lead decides first. Only equal numbers reach the suffix test below, which
        ' uses the string > and < operators, so "12" (empty suffix) comes before "12A".
        If xLotNbr > yLotNbr Then
            Return nRetVal
        ElseIf xLotNbr < yLotNbr Then
            Return 0 - nRetVal
        Else
            'looks like they are equal up to here, let's if there are letters at the end
            If xLotSuffix > yLotSuffix Then
                Return nRetVal
            ElseIf xLotSuffix < yLotSuffix Then
                Return 0 - nRetVal
            Else
                ' Equal number and equal suffix, for example "12-A" against "12A" once hyphens are
                ' stripped.
                Return 0
            End If
        End If
    End Function
End Class
