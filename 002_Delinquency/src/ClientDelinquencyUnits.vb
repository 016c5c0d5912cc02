' Sorts and stores a client's delinquent units. ClientDelinquencyUnits keeps DelinquencyUnitItems
' in one ArrayList and copies each item's UnitAccountID into a second ArrayList at the same index,
' so Add and the indexer must update both lists. The nested UnitSorter is an IComparer built with
' a sort type and a direction. Its Compare method picks a string comparison, AddressSort or
' UnitNumberSort, and applies the direction. Any exception while comparing makes the pair compare
' as equal.
Imports System.Text.RegularExpressions
Imports AlmeVo


<Serializable()> Partial Public Class ClientDelinquencyUnits
    Implements IList

    Private mClientID As Integer = 0
    Private mClientName As String = ""
    Private mClientCode As String = ""
    ''' <summary>
    ''' mARUnitIds holds the UnitAccountID of the unit at the same index in mDelinquencyUnits; the
    ''' two lists stay parallel only through Add and the Item setter below.
    ''' </summary>
    Private mARUnitIds As New ArrayList
    Private mDelinquencyUnits As New ArrayList

    Public Sub New()
        MyBase.New()
    End Sub

    Public Class UnitSorter
        Implements IComparer
        Private mSortType As AlmeVo.Enums.DelinquencyListSortTypes
        Private mASC As Boolean = True
        ''' <summary>
        ''' dst selects which field Compare reads; bASC True keeps the natural order, False negates
        ''' the comparison result.
        ''' </summary>
        Public Sub New(ByVal dst As AlmeVo.Enums.DelinquencyListSortTypes, ByVal bASC As Boolean)
            mSortType = dst
            mASC = bASC
        End Sub
        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Dim iCompare As Integer
            Try

                Dim xobj As DelinquencyUnitItems = DirectCast(x, DelinquencyUnitItems)
                Dim yobj As DelinquencyUnitItems = DirectCast(y, DelinquencyUnitItems)

                ' Nothing sorts before any unit whatever the direction, since these returns skip
                ' the ascending sign.
                If xobj Is Nothing And yobj Is Nothing Then
                    Return 0
                ElseIf xobj Is Nothing Then
                    Return -1
                ElseIf yobj Is Nothing Then
                    Return 1
                End If

                Select Case mSortType
                    Case Enums.DelinquencyListSortTypes.UnitAccountNumber
                        ' Uses culture-aware String.Compare, and multiplying by -1 reverses the
                        ' order when descending.
                        Return String.Compare(xobj.UnitAccountNumber, yobj.UnitAccountNumber) * IIf(mASC, 1, -1)

                    Case Enums.DelinquencyListSortTypes.Address
                        ' AddressSort applies the direction itself, so no sign is applied here.
                        Return AddressSort(xobj.Address, yobj.Address)

                    Case Enums.DelinquencyListSortTypes.UnitName
                        '   ------------------------------------------------------------------------------
                        '   Handle nulls or empty lastnames - if empty, treat as homeowner
                        '   ------------------------------------------------------------------------------
                        Dim bNull = xobj.LastName = "" Or yobj.LastName = ""
                        ' A unit with an empty LastName is compared by HomeownerName instead, e.g.
                        ' LastName "" with HomeownerName "Oak Trust" against LastName "Baker"
                        ' compares "Oak Trust" to "Baker", which is positive, so the Baker unit
                        ' comes first ascending.
                        Return String.Compare(IIf(xobj.LastName = "", xobj.HomeownerName, xobj.LastName), IIf(yobj.LastName = "", yobj.HomeownerName, yobj.LastName)) * IIf(mASC, 1, -1)

                    Case Enums.DelinquencyListSortTypes.LotNumber
                        ' Lot numbers and unit numbers share the number-then-suffix comparison in
                        ' UnitNumberSort.
                        Return UnitNumberSort(xobj.LotNumber, yobj.LotNumber) * IIf(mASC, 1, -1)

                    Case Enums.DelinquencyListSortTypes.UnitNumber
                        Return UnitNumberSort(xobj.UnitNumber, yobj.UnitNumber) * IIf(mASC, 1, -1)

                    Case Enums.DelinquencyListSortTypes.NextDateToBill

                    Case Enums.DelinquencyListSortTypes.Status

                End Select
            Catch ex As Exception
                ' A failure such as casting a non-DelinquencyUnitItems element or a null address
                ' reports the pair as equal rather than aborting the sort.
                iCompare = 0
            End Try
            ' Reached only when no branch returned, and then iCompare is still 0.
            Return iCompare
        End Function

        ''' <summary>
        ''' Orders two street addresses by street name, then direction, then house number, and
        ''' applies the direction flag at the end. A regular expression splits each address into a
        ''' leading number, an optional direction word and the rest as street name.
        ''' </summary>
        Public Function AddressSort(ByVal xAddress As String, ByVal yAddress As String) As Integer
            Dim xNumber As Integer
            Dim yNumber As Integer
            Dim xStreetName As String = ""
            Dim yStreetName As String = ""
            Dim xDirection As String = ""
            Dim yDirection As String = ""
            Dim directionCategoryIndex As Integer = 0

            '   ------------------------------
            '   Parse x address number and name
            '   ------------------------------
            Dim xre As Match = Regex.Match(xAddress, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
            ' The lazy Dir group takes the shortest text that is followed by a space, so "123 N
            ' Main St" gives 123, "N", "Main St", while "123 Main St" gives 123, "Main", "St"; the
            ' Select below rejoins the second case. Without digits the match fails and all three
            ' groups are empty strings.
            xNumber = xNullFunctions.iNull(xre.Groups("StreetNum").Value)
            xDirection = xre.Groups("Dir").Value
            xStreetName = xre.Groups("StreetName").Value
            '   -----------------------------------------------------------------------------------
            '   if the text is not a street direction, make it part of the street name
            '   -----------------------------------------------------------------------------------
            Select Case xDirection.Trim.ToLower
                ' Recognised directions have empty branches and keep Dir as it is. Any other text,
                ' including an empty Dir, goes back in front of the street name, so "Main" plus
                ' "St" becomes "Main St" with no direction. Matching uses the trimmed lower-case
                ' text.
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
                    xStreetName = (xDirection & " " & xStreetName).Trim
                    xDirection = ""
            End Select

            '   ------------------------------
            '   Parse y address number and name
            '   ------------------------------
            Dim yre As Match = Regex.Match(yAddress, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
            ' Same parse and direction check as for x, applied to the second address.
            yNumber = xNullFunctions.iNull(yre.Groups("StreetNum").Value)
            yDirection = yre.Groups("Dir").Value
            yStreetName = yre.Groups("StreetName").Value
            '   -----------------------------------------------------------------------------------
            '   if the text is not a street direction, make it part of the street name
            '   -----------------------------------------------------------------------------------
            Select Case yDirection.Trim.ToLower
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
                    yStreetName = (yDirection & " " & yStreetName).Trim
                    yDirection = ""
            End Select

            '   ---------------------------
            '   sort by streetname
            '   ---------------------------
            directionCategoryIndex = String.Compare(xStreetName, yStreetName)
            ' Street name is the primary key, and direction only decides between equal streets; an
            ' empty direction sorts before a recognised one.
            If directionCategoryIndex = 0 Then
                '   ---------------------------
                '   sort by direction
                '   ---------------------------
                directionCategoryIndex = String.Compare(xDirection, yDirection)

                ' Numbers compare numerically, so "20 N Main St" precedes "100 N Main St"
                ' ascending, where a plain string compare would put "100" first.
                If directionCategoryIndex = 0 Then
                    '   ---------------------------
                    '   break a tie by street number
                    '   ---------------------------
                    If xNumber > yNumber Then
                        directionCategoryIndex = 1
                    ElseIf xNumber < yNumber Then
                        directionCategoryIndex = -1
                    Else
                        directionCategoryIndex = 0
                    End If
                End If
            End If

            ' The flag is applied after all tie-breaks, so descending reverses name, direction and
            ' number together.
            If mASC Then
                Return directionCategoryIndex
            Else
                Return directionCategoryIndex * -1
            End If
        End Function


        ''' <summary>
        ''' Compares unit or lot labels by their leading number, then by the text after it, so "9"
        ''' precedes "10A" and "12A" precedes "12B"; the caller applies the direction.
        ''' </summary>
        Public Function UnitNumberSort(ByVal xUnitNum As String, ByVal yUnitNum As String) As Integer

            Dim xUnitNumAlpha As String = ""
            Dim yUnitNumAlpha As String = ""

            Dim xUnitNumNumeric As Decimal = 0.0
            Dim yUnitNumNumeric As Decimal = 0.0

            '   --------------------------------------------------------------------------
            '   Get the numeric (first part) of the xUnitNumber
            '   --------------------------------------------------------------------------
            If IsNumeric(xUnitNum) Then
                xUnitNumNumeric = CType(xUnitNum, Decimal)
            Else
                ' For a mixed label the prefix grows one character at a time. Each numeric prefix
                ' updates the number, and the first non-numeric prefix ends the loop, with the
                ' suffix starting at its last character. "12B" gives 12 and "B", "B12" gives 0 and
                ' "B12", and an empty label gives 0 and "".
                For n As Integer = 1 To xUnitNum.Length
                    Dim str As String = xUnitNum.Substring(0, n)
                    If IsNumeric(str) Then
                        xUnitNumNumeric = CType(str, Decimal)
                    Else
                        xUnitNumAlpha = xUnitNum.Substring(n - 1)
                        Exit For
                    End If
                Next
            End If

            '   --------------------------------------------------------------------------
            '   Get the numeric (first part) of the yUnitNumber
            '   --------------------------------------------------------------------------
            If IsNumeric(yUnitNum) Then
                yUnitNumNumeric = CType(yUnitNum, Decimal)
            Else
                ' Same split for the second label.
                For n As Integer = 1 To yUnitNum.Length
                    Dim str As String = yUnitNum.Substring(0, n)
                    If IsNumeric(str) Then
                        yUnitNumNumeric = CType(str, Decimal)
                    Else
                        yUnitNumAlpha = yUnitNum.Substring(n - 1)
                        Exit For
                    End If
                Next
            End If

            '   ------------------------------------------------
            '   First compare the Numerics
            '   ------------------------------------------------
            If xUnitNumNumeric > yUnitNumNumeric Then
                Return 1
            ElseIf xUnitNumNumeric < yUnitNumNumeric Then
                Return -1
            Else
                ' Suffixes are compared as strings only when the leading numbers are equal.
                If xUnitNumAlpha > yUnitNumAlpha Then
                    Return 1
                ElseIf xUnitNumAlpha < yUnitNumAlpha Then
                    Return -1
                Else
                    Return 0
                End If
            End If

        End Function

        Public Function LotNumberSort(ByVal xLotNumber As String, ByVal yLotNumber As String) As Integer

            Return 0

        End Function

    End Class

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property

    Public Property ClientName() As String
        Get
            Return mClientName
        End Get
        Set(ByVal Value As String)
            mClientName = Value
        End Set
    End Property

    Public Property ClientCode() As String
        Get
            Return mClientCode
        End Get
        Set(ByVal Value As String)
            mClientCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Count, IsSynchronized and SyncRoot report on the unit list, not the parallel id list.
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements ICollection.Count
        Get
            Count = mDelinquencyUnits.Count
        End Get
    End Property
    Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
        Get
            IsSynchronized = mDelinquencyUnits.IsSynchronized
        End Get
    End Property
    Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
        Get
            SyncRoot = mDelinquencyUnits.SyncRoot
        End Get
    End Property
    ''' <summary>
    ''' Appends the unit and its UnitAccountID so both lists keep the same index, and returns the
    ''' unit's index. The value must be a DelinquencyUnitItems or the DirectCast throws.
    ''' </summary>
    Public Function Add(ByVal value As Object) As Integer Implements IList.Add
        Add = mDelinquencyUnits.Add(value)
        mARUnitIds.Add(DirectCast(value, DelinquencyUnitItems).UnitAccountID)
    End Function
    Public ReadOnly Property IsFixedSize() As Boolean Implements IList.IsFixedSize
        Get
            IsFixedSize = mDelinquencyUnits.IsFixedSize
        End Get
    End Property
    Public ReadOnly Property IsReadOnly() As Boolean Implements IList.IsReadOnly
        Get
            IsReadOnly = mDelinquencyUnits.IsFixedSize
        End Get
    End Property
    ''' <summary>
    ''' Reading returns the unit. Writing replaces both the unit and its id at the index, which must
    ''' already exist in both lists.
    ''' </summary>
    Public Default Property Item(ByVal index As Integer) As Object Implements IList.Item
        Get
            Item = mDelinquencyUnits.Item(index)
        End Get
        Set(ByVal value As Object)
            mDelinquencyUnits.Item(index) = value
            Me.mARUnitIds.Item(index) = DirectCast(value, DelinquencyUnitItems).UnitAccountID
        End Set
    End Property

End Class
