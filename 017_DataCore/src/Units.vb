' Keeps an in-memory list of units that can come from several groups, loads one group's units from
' the database with a stored procedure, and gives each group the subset whose GroupID matches.
' Each load first drops the units already held for that group, so a reload replaces them rather
' than duplicating them, and then rebuilds the group's AllUnits from the combined list. Lookups by
' unit, client or group scan the whole list in order. The nested Sorter compares units or data
' rows on one or more columns and drives the in-place Sort here.
Imports Common_Objects
Imports AlmeVo.xNullFunctions

Public Class Units
    Inherits CollectionBase
    ''' <summary>
    ''' Only read and written through CurrentUnit; nothing in this class sets or uses it.
    ''' </summary>
    Private curUnit As Unit

    Public Event UnitAdded(ByRef u As Unit)
    Public Event UnitDeleted(ByRef u As Unit)

    Friend Property CurrentUnit() As Unit
        Get
            Return curUnit
        End Get
        Set(ByVal Value As Unit)
            curUnit = Value
        End Set
    End Property

    ''' <summary>
    ''' Casting through List means an out-of-range index throws rather than returning Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As Unit
        Get
            Return CType(List(Index), Unit)
        End Get
    End Property

    ''' <summary>
    ''' Only this method and Remove raise the events; the loaders and Sort go through List directly,
    ''' so bulk changes raise neither UnitAdded nor UnitDeleted.
    ''' </summary>
    Public Sub Add(ByVal u As Unit)
        List.Add(u)
        RaiseEvent UnitAdded(u)
    End Sub

    Public Function Contains(ByVal u As Unit) As Boolean
        Return List.Contains(u)
    End Function

    ''' <summary>
    ''' Linear scan that stops at the first unit with this UnitID; an empty list gives False.
    ''' </summary>
    Public Function Contains(ByVal id As Integer) As Boolean
        For Each uu As Unit In List
            If uu.UnitID = id Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Loads light rows (Unit built with True) for one group; LoadFull is the same except it passes
    ''' False. eMsg gets the exception text when the load throws, and False is returned both then
    ''' and when SelectFill fails.
    ''' </summary>
    Public Function LoadStubs(ByRef g As Group, Optional ByRef eMsg As String = "") As Boolean

        Dim ds As New DataSet
        ' Removes only this group's units, so units of other groups loaded earlier stay in the
        ' list.
        If Me.List IsNot Nothing AndAlso Me.List.Count > 0 Then
            Me.ClearUnitsForGroupID(g.ID)
        End If

        Try
            Dim sSQL As String
            sSQL = "EXEC LoadStub_Units " & iNull(g.ID)
            If gDT.SelectFill(sSQL, "Units", ds, eMsg) Then
                For Each row As DataRow In ds.Tables("Units").Rows
                    ' Added through List rather than Add, so UnitAdded is not raised for loaded
                    ' rows.
                    Me.List.Add(New Unit(row, True))
                Next
                ' AllUnits is rebuilt from the whole list, which now holds exactly the freshly
                ' loaded rows for this group.
                g.AllUnits = Me.GetUnitsForGroupID(g.ID)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same flow as LoadStubs, but each row becomes a Unit built with False; both share
    ''' ClearUnitsForGroupID and GetUnitsForGroupID.
    ''' </summary>
    Public Function LoadFull(ByRef g As Group, Optional ByRef eMsg As String = "") As Boolean

        Dim ds As New DataSet
        If Me.List IsNot Nothing AndAlso Me.List.Count > 0 Then
            Me.ClearUnitsForGroupID(g.ID)
        End If

        Try
            Dim sSQL As String
            sSQL = "EXEC LoadFull_Units " & iNull(g.ID)
            If gDT.SelectFill(sSQL, "Units", ds, eMsg) Then
                For Each row As DataRow In ds.Tables("Units").Rows
                    Me.List.Add(New Unit(row, False))
                Next
                g.AllUnits = Me.GetUnitsForGroupID(g.ID)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

    Public Sub ClearUnitsForGroupID(ByVal groupID As Integer)

        ' Matches are gathered first because removing from List inside the For Each over it would
        ' break the enumeration.
        Dim removalList As New ArrayList
        For Each u As Unit In List
            If u.GroupID = groupID Then
                removalList.Add(u)
            End If
        Next
        For Each u As Unit In removalList
            List.Remove(u)
        Next
    End Sub

    ''' <summary>
    ''' If the removal throws, for instance because u is not in the list, the exception is swallowed
    ''' and UnitDeleted is not raised.
    ''' </summary>
    Public Sub Remove(ByVal u As Unit)
        Try
            List.Remove(u)
            RaiseEvent UnitDeleted(u)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sorts with a single column through the two-value Sorter constructor, so addresses always use
    ''' the street-name-first order here.
    ''' </summary>
    Public Sub Sort(Optional sc As Sorter.SortColumns = Sorter.SortColumns.LotNumber, Optional bASC As Boolean = True)
        Dim s As New Sorter(sc, If(bASC, Sorter.SortDirections.ASC, Sorter.SortDirections.DESC))

        ' The items are copied out, sorted, and written back, because List itself has no sort.
        ' ArrayList.Sort is not stable, so units that compare equal may change order.
        Dim al As New ArrayList
        For Each u As Unit In List
            al.Add(u)
        Next
        al.Sort(s)
        List.Clear()
        For Each u As Unit In al
            List.Add(u)
        Next
    End Sub

    ''' <summary>
    ''' Returns a new ArrayList holding the same Unit objects, not copies; an empty list means no
    ''' match.
    ''' </summary>
    Public Function GetUnitsForClientID(ByVal clientID As Integer) As ArrayList
        Dim al As New ArrayList
        For Each u As Unit In List
            If u.ClientID = clientID Then
                al.Add(u)
            End If
        Next
        Return al
    End Function

    Public Function GetUnitsForGroupID(ByVal groupID As Integer) As ArrayList
        Dim al As New ArrayList
        For Each u As Unit In List
            If u.GroupID = groupID Then
                al.Add(u)
            End If
        Next
        Return al
    End Function

    Public Sub GetUnitsForGroup(ByRef g As Group, Optional ByRef eMsg As String = "")
        ' A group whose AllUnits is already filled is left alone. A group with no units triggers a
        ' fresh stub load on every call.
        If g IsNot Nothing AndAlso g.AllUnits.Count = 0 Then
            LoadStubs(g, eMsg)
        End If
    End Sub

    ''' <summary>
    ''' Returns the first unit with this ID, or Nothing when none matches.
    ''' </summary>
    Friend Function GetUnitFromID(ByVal unitID As Integer) As Unit
        For Each u As Unit In List
            If u.UnitID = unitID Then
                Return u
            End If
        Next
        Return Nothing
    End Function

    Public Class Sorter
        Implements IComparer

        ''' <summary>
        ''' Each entry is a column with its direction; Compare walks the entries in order and the
        ''' first one that tells the two items apart decides.
        ''' </summary>
        Private mSortList As List(Of (sc As Sorter.SortColumns, dir As Sorter.SortDirections))
        Private mSortAddressByStreetNumber As Boolean = False

        Public Enum SortColumns
            LotNumber
            Address
            DisplayName
            ParcelNumber
            UnitNumber
            Block
            FilingNumber
            ' Names the report files (089) give these columns.
            FullAddress = Address
            UnitAddress = Address
            UnitAddress1 = Address
            sun_Addr = Address
            LotNum = LotNumber
            UnitLotNumber = LotNumber
            UnitNum = UnitNumber
            sun_UnitNumber = UnitNumber
            ByUnit = UnitNumber
            ID = LotNumber
            ByGrouping = LotNumber
            ' Names the program (005) uses: the same as a member above, or one no member above stands for.
            Lot = LotNumber
            ''' <summary>
            ''' These continue the numbering after FilingNumber. Compare has no case for them or for
            ''' DisplayName, so they leave rc at 0 and the next entry in the sort list decides.
            ''' </summary>
            ExternalID = 7
            SeqNo = 8
        End Enum

        Public Enum SortDirections
            ASC
            DESC
            ' Names the report files (089) use.
            Ascending = ASC
            ''' <summary>
            ''' Aliases share the values of ASC and DESC, so Compare treats them the same; any value
            ''' other than ASC reverses the order.
            ''' </summary>
            Descending = DESC
            sdAsc = ASC
            sdDesc = DESC
        End Enum

        Sub New(ByVal sc As SortColumns, ByVal dir As SortDirections, Optional bSortAddressByStreetNumber As Boolean = False)
            mSortList = New List(Of (sc As Sorter.SortColumns, dir As Sorter.SortDirections)) _
                        From {(sc, dir)}
            mSortAddressByStreetNumber = bSortAddressByStreetNumber
        End Sub

        Sub New(sortDefinitions As List(Of (sc As Sorter.SortColumns, dir As Sorter.SortDirections)), Optional bSortAddressByStreetNumber As Boolean = False)
            ' Keeps the caller's list itself, so changing that list later changes how this sorter
            ' orders items.
            mSortList = sortDefinitions
            mSortAddressByStreetNumber = bSortAddressByStreetNumber
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Try

                For Each sd In mSortList
                    ' For example, if rc is 1 for a DESC entry, Compare returns -1.
                    Dim multiplier As Integer = If(sd.dir = SortDirections.ASC, 1, -1)
                    Dim rc As Integer = 0

                    ' IMPORTANT NOTE: When adding columns to support SortColumns, the case label in the Select statement
                    '                 must be the same value as the enumeration constant.  This allows legacy code to
                    '                 call with only 1 value by simply casting a long to SortColumns.
                    '                 ALWAYS add new columns to the end of SortColumns enumeration.
                    Select Case sd.sc
                        Case SortColumns.Address
                            ' Both modes read Address1, not a full address field.
                            Dim addressX = ParseAddress(GetValue(x, "Address1"))
                            Dim addressY = ParseAddress(GetValue(y, "Address1"))
                            If mSortAddressByStreetNumber Then
                                ' Street-number mode: 5 Oak St sorts before 12 Elm St, with the
                                ' name deciding only between equal numbers.
                                rc = addressX.StreetNumber.CompareTo(addressY.StreetNumber)
                                If rc = 0 Then
                                    rc = String.Compare(addressX.StreetName, addressY.StreetName, True)
                                End If
                            Else
                                ' Default mode: name, ignoring case, then direction, then number,
                                ' then unit number, so every unit on one street stays together.
                                rc = String.Compare(addressX.StreetName, addressY.StreetName, True)
                                If rc = 0 Then
                                    rc = String.Compare(addressX.StreetDirection, addressY.StreetDirection)
                                    If rc = 0 Then
                                        rc = addressX.StreetNumber.CompareTo(addressY.StreetNumber)
                                        If rc = 0 Then
                                            rc = CompareUnitNumber(x, y)
                                        End If
                                    End If
                                End If
                            End If

                        Case SortColumns.LotNumber
                            rc = CompareMixedString(GetValue(x, "LotNumber"), GetValue(y, "LotNumber"))

                        Case SortColumns.UnitNumber
                            rc = CompareMixedString(GetValue(x, "UnitNumber"), GetValue(y, "UnitNumber"))

                        Case SortColumns.Block
                            Dim blockX As String = GetValue(x, "Block")
                            Dim blockY As String = GetValue(y, "Block")
                            ' Uses the first run of digits, so "Block 2" sorts before "Block 10"
                            ' and ties fall back to the full strings.
                            Dim blockNumX As Integer = iNull(System.Text.RegularExpressions.Regex.Match(blockX, "(?<Num>\d+)").Groups("Num").Value, 0, True)
                            Dim blockNumY As Integer = iNull(System.Text.RegularExpressions.Regex.Match(blockY, "(?<Num>\d+)").Groups("Num").Value, 0, True)
                            rc = blockNumX.CompareTo(blockNumY)
                            If rc = 0 Then
                                rc = String.Compare(blockX, blockY)
                            End If

                        Case SortColumns.FilingNumber
                            rc = String.Compare(GetValue(x, "FilingNumber"), GetValue(y, "FilingNumber"))

                        Case SortColumns.ParcelNumber
                            rc = String.Compare(GetValue(x, "ParcelNumber"), GetValue(y, "ParcelNumber"))
                    End Select

                    If rc <> 0 Then
                        ' If descending then multiply by -1 to reverse sort order
                        Return rc * multiplier
                    End If
                Next

                Return 0
            Catch ex As Exception
                ' Any exception during comparison makes the pair count as equal instead of
                ' stopping the sort.
                Return 0
            End Try
        End Function

        Private Function GetValue(obj As Object, fieldName As String) As String
            Try
                If TypeOf obj Is Unit Then
                    ' Reads the named property through reflection and casts it to String. Another
                    ' object type, or a failure, gives "".
                    Return CType(obj.GetType().GetProperty(fieldName).GetValue(obj, Nothing), String)
                ElseIf TypeOf obj Is DataRow Then
                    Return sNull(CType(obj, DataRow)(fieldName), 0, True).ToString
                End If
            Catch ex As Exception
                ' Just fall through
            End Try

            Return ""
        End Function

        ''' <summary>Returns  (streetNumber, streetDirection, streetName)</summary>
        Private Function ParseAddress(address As String) As (streetNumber As Integer, streetDirection As String, streetName As String)
            ' Match address into leading number, optional street direction, and remaining street name.
            Dim m = System.Text.RegularExpressions.Regex.Match(address, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
            ' The second pattern is only tried when the first finds nothing and the address is not
            ' empty. If neither matches, all three group values are empty.
            If m.Captures.Count = 0 AndAlso address <> "" Then
                ' re match in case there was no direction extracted
                m = System.Text.RegularExpressions.Regex.Match(address, "(?<StreetNum>\d+) (?<StreetName>.+)\b")
            End If
            Dim streetNum = iNull(m.Groups("StreetNum").Value, 0, True)
            Dim streetDir = m.Groups("Dir").Value
            Dim streetName = m.Groups("StreetName").Value

            ' Keep only a recognized street direction apart from streetName;
            ' anything else that was captured as a direction is moved back into streetName.
            Select Case streetDir.Trim.ToLower
                ' Only these forms are kept as a direction. For "123 Main St", the lazy Dir group
                ' captures "Main", which is not listed, so the name becomes "Main St" and the
                ' direction is empty.
                Case "n", "s", "e", "w", "ne", "nw", "se", "sw",
                     "north", "south", "east", "west",
                     "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                    ' recognized street direction: leave it as it is

                Case Else
                    ' not a street direction, so move it from the 1st part of the address to the street name
                    streetName = streetDir & " " & streetName
                    streetDir = ""
            End Select
            ' Only the name is trimmed; a kept direction is returned as captured.
            Return (streetNum, streetDir, streetName.Trim)
        End Function

        Private Function CompareMixedString(valX As String, valY As String) As Integer
            ' Remove hyphens from both values
            valX = valX.Replace("-", "")
            valY = valY.Replace("-", "")

            Dim numX = ParseMixedValue(valX)
            Dim numY = ParseMixedValue(valY)

            ' The numbers decide first and the trailers only break ties: "12A" versus "12B" gives
            ' 12 and 12, then "A" before "B", and "9" sorts before "10A".
            Dim rc = CDec(numX.number).CompareTo(CDec(numY.number))
            If rc = 0 Then
                rc = String.Compare(numX.trailer, numY.trailer)
            End If

            Return rc
        End Function

        Private Function ParseMixedValue(value As String) As (number As Decimal, trailer As String)
            ' Grows a prefix until it stops being numeric and splits there: "12A" gives 12 and
            ' "A". "B7" fails at once, so it gives 0 and "B7", and "" gives 0 and "".
            If Not IsNumeric(value) Then
                For i = 1 To value.Length
                    Dim number As Decimal
                    If Not IsNumeric(value.Substring(0, i)) Then
                        If IsNumeric(value.Substring(0, i - 1)) Then
                            number = CDec(value.Substring(0, i - 1))
                        Else
                            number = 0D
                        End If
                        Return (number, value.Substring(i - 1))
                    End If
                Next i
                Return (0D, value)
            Else
                Return (CDec(value), "")
            End If
        End Function

        ''' <summary>Compares as an integer (#fromstring(X)#.CompareTo(#fromstring(Y)#) unless
        ''' one or both can't be converted to a number, in which case it compares the original 
        ''' values as strings.</summary>
        Private Function CompareUnitNumber(x As Object, y As Object) As Integer
            ' It is known that for unit numbers, any unusual case is safe to be completely ignored and dropped,
            ' e.g., #101-4 has the same unit number as #1014.  So strip the # and - characters and the compare.
            Dim unitNumberX = GetValue(x, "UnitNumber").Replace("#", "").Replace("-", "")
            Dim unitNumberY = GetValue(y, "UnitNumber").Replace("#", "").Replace("-", "")

            Dim numberX As Integer
            Dim numberY As Integer
            ' Both values must parse, otherwise the stripped strings are compared: "12" is after
            ' "9", but "12A" is before "9".
            If Integer.TryParse(unitNumberX, numberX) AndAlso Integer.TryParse(unitNumberY, numberY) Then
                Return numberX.CompareTo(numberY)
            Else
                Return String.Compare(unitNumberX, unitNumberY)
            End If
        End Function

    End Class
End Class
