''' <summary>
''' Orders Unit objects for an IComparer-based sort, by a column and direction fixed at
''' construction. Compare branches on that column. Addresses are split by a regular expression into
''' street number, optional compass direction and street name, then compared name-first. Lot and
''' unit numbers are split into a leading number and a trailing text part, and parcel numbers
''' compare as text. Address and parcel results are flipped for descending order at the end, while
''' the lot and unit branches return early with the sign already applied. Any exception during a
''' comparison makes the pair compare as equal.
''' </summary>
Public Class UnitSorter
    Implements IComparer
    ''' <summary>
    ''' Selects the key Compare uses; DisplayName has no branch in Compare.
    ''' </summary>
    Public Enum SortColumns
        LotNumber = 0
        Address = 1
        DisplayName = 2
        ParcelNumber = 3
        UnitNumber = 4
    End Enum
    ''' <summary>
    ''' Column read by Compare; the constructor is the only place that sets it, so the LotNumber
    ''' default is always replaced.
    ''' </summary>
    Private mSC As SortColumns = SortColumns.LotNumber
    ''' <summary>
    ''' Direction flag applied at the end of Compare, which only the Address and ParcelNumber
    ''' branches reach.
    ''' </summary>
    Private mASC As Boolean = True
    ''' <summary>
    ''' +1 for ascending and -1 for descending, used by the LotNumber and UnitNumber branches
    ''' because they return before the mASC check; the constructor keeps both fields in agreement.
    ''' </summary>
    Private sortOrderModifier As Integer = 1

    ''' <summary>
    ''' Passing ASC as False makes both mASC and sortOrderModifier describe descending order.
    ''' </summary>
    Sub New(sc As SortColumns, ASC As Boolean)
        mSC = sc
        mASC = ASC
        If Not mASC Then sortOrderModifier = -1
    End Sub
    ''' <summary>
    ''' Returns a negative, zero or positive value. x and y are read late-bound (Address1, Parcel)
    ''' and are also cast to Unit, so anything other than Unit instances ends in the catch and
    ''' compares equal.
    ''' </summary>
    Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
        Try
            ' -2 marks that no branch set a result; it is turned into 0 before the direction is
            ' applied.
            Dim compareResult As Integer = -2
            Select Case mSC
                Case SortColumns.Address
                    Dim xNum As Integer
                    Dim xDir As String = ""
                    Dim xSt As String = ""
                    Dim yNum As Integer
                    Dim yDir As String = ""
                    Dim ySt As String = ""
                    ' Example: '123 N Main St' gives StreetNum 123, Dir 'N' and StreetName 'Main
                    ' St'. '123 Main St' gives Dir 'Main' and StreetName 'St', because the lazy
                    ' Dir group stops at the first space that still leaves a street name.
                    Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(x.Address1, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
                    xNum = AlmeVo.xNullFunctions.iNull(m.Groups("StreetNum").Value, , True)
                    xDir = m.Groups("Dir").Value
                    xSt = m.Groups("StreetName").Value
                    ' Only a recognised compass word stays as the direction. Anything else is put
                    ' back in front of the street name, so '123 Main St' ends with direction ''
                    ' and street 'Main St'.
                    Select Case xDir.Trim.ToLower
                        Case "n", "s", "e", "w", "ne", "nw", "se", "sw", _
                            "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                        Case Else
                            xSt = xDir & " " & xSt
                            xDir = ""
                    End Select
                    m = System.Text.RegularExpressions.Regex.Match(y.Address1, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
                    yNum = AlmeVo.xNullFunctions.iNull(m.Groups("StreetNum").Value, , True)
                    yDir = m.Groups("Dir").Value
                    ySt = m.Groups("StreetName").Value
                    Select Case yDir.Trim.ToLower
                        Case "n", "s", "e", "w", "ne", "nw", "se", "sw", _
                            "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                        Case Else
                            ySt = yDir & " " & ySt
                            yDir = ""
                    End Select
                    ' Keys run street name, then direction, then street number, then unit number.
                    ' So '10 N Oak Ave' follows '5 Oak Ave' because the empty direction compares
                    ' before 'N', before the numbers are ever looked at.
                    compareResult = String.Compare(xSt, ySt)
                    If compareResult = 0 Then
                        compareResult = String.Compare(xDir, yDir)
                        If compareResult = 0 Then
                            If xNum > yNum Then
                                compareResult = 1
                            ElseIf xNum < yNum Then
                                compareResult = -1
                            Else
                                'COOP unit # used to be sorted by street#/direction/name or by lot#
                                'Now sorted by Street#/direction/name/unit#
                                'If two or more units have the same street#, direction and street name, then sort the unit#s
                                'Assuming unit#s are unique, the individual property would be identified
                                'If unit#s are blank for any of the units, then they have not been assigned
                                'Sort by Street#/direction/name/unit# seems to make more sense.

                                Dim bUsingNumericUnitNumber As Boolean = True
                                Dim xUnitNumberDecimal As Integer
                                Dim yUnitNumberDecimal As Integer
                                ' The numeric comparison is used only when both unit numbers parse
                                ' as integers. A single failure, such as 'A' or an empty string,
                                ' switches to the text fallback below.
                                Try
                                    xUnitNumberDecimal = Integer.Parse(CType(x, Unit).UnitNumber)
                                Catch ex As Exception
                                    bUsingNumericUnitNumber = False
                                End Try
                                Try
                                    yUnitNumberDecimal = Integer.Parse(CType(y, Unit).UnitNumber)
                                Catch ex As Exception
                                    bUsingNumericUnitNumber = False
                                End Try

                                If bUsingNumericUnitNumber Then
                                    If xUnitNumberDecimal > yUnitNumberDecimal Then
                                        compareResult = 1
                                    ElseIf xUnitNumberDecimal < yUnitNumberDecimal Then
                                        compareResult = -1
                                    Else
                                        compareResult = 0
                                    End If
                                ElseIf CType(x, Unit).UnitNumber <> "" Or CType(y, Unit).UnitNumber <> "" Then
                                    compareResult = String.Compare(CType(x, Unit).UnitNumber, CType(y, Unit).UnitNumber)
                                Else
                                    compareResult = 0
                                End If
                            End If
                        End If
                    End If
                Case SortColumns.ParcelNumber
                    ' Parcel numbers compare as text after CStr, so '100' precedes '20'.
                    compareResult = String.Compare(CStr(x.Parcel.ParcelNumber), CStr(y.Parcel.ParcelNumber))
                Case SortColumns.UnitNumber
                    Dim x1Num As Decimal = 0.0
                    Dim x1SubNum As String = ""
                    Dim y1Num As Decimal = 0.0
                    Dim y1SubNum As String = ""
                    ' Hyphens are removed first, so '1-2' is read as 12 and '12-A' as '12A'.
                    Dim xU1 As String = CType(x, Unit).UnitNumber.Replace("-", "")
                    Dim yU1 As String = CType(y, Unit).UnitNumber.Replace("-", "")
                    ' A fully numeric value converts straight to Decimal and leaves the text part
                    ' empty.
                    If IsNumeric(xU1) Then
                        x1Num = xU1
                    Else
                        ' Grows a prefix one character at a time and keeps the last numeric prefix
                        ' as the number. At the first non-numeric prefix, everything from that
                        ' character on becomes the text part. '12A' gives 12 and 'A', 'A5' gives 0
                        ' and 'A5', and an empty string gives 0 and ''.
                        For i As Integer = 1 To xU1.Length
                            Dim Mid As String = xU1.Substring(0, i)
                            If IsNumeric(Mid) Then
                                x1Num = Mid
                            Else
                                x1SubNum = xU1.Substring(i - 1)
                                Exit For
                            End If
                        Next i
                    End If
                    If IsNumeric(yU1) Then
                        y1Num = yU1
                    Else
                        For i As Integer = 1 To yU1.Length
                            Dim Mid As String = yU1.Substring(0, i)
                            If IsNumeric(Mid) Then
                                y1Num = Mid
                            Else
                                y1SubNum = yU1.Substring(i - 1)
                                Exit For
                            End If
                        Next i
                    End If
                    ' Compares the number first, then the text part, each signed by
                    ' sortOrderModifier. In ascending order, '12A' vs '9B' returns 1 and '12A' vs
                    ' '12B' returns -1.
                    If x1Num > y1Num Then Return sortOrderModifier
                    If x1Num < y1Num Then Return -sortOrderModifier
                    If x1SubNum > y1SubNum Then Return sortOrderModifier
                    If x1SubNum < y1SubNum Then Return -sortOrderModifier
                    Return 0

                ' Uses the same split-and-compare as UnitNumber, applied to LotNumber.
                Case SortColumns.LotNumber
                    Dim x1Num As Decimal = 0.0
                    Dim x1SubNum As String = ""
                    Dim y1Num As Decimal = 0.0
                    Dim y1SubNum As String = ""
                    Dim xU1 As String = CType(x, Unit).LotNumber.Replace("-", "")
                    Dim yU1 As String = CType(y, Unit).LotNumber.Replace("-", "")
                    If IsNumeric(xU1) Then
                        x1Num = xU1
                    Else
                        For i As Integer = 1 To xU1.Length
                            Dim Mid As String = xU1.Substring(0, i)
                            If IsNumeric(Mid) Then
                                x1Num = Mid
                            Else
                                x1SubNum = xU1.Substring(i - 1)
                                Exit For
                            End If
                        Next i
                    End If
                    If IsNumeric(yU1) Then
                        y1Num = yU1
                    Else
                        For i As Integer = 1 To yU1.Length
                            Dim Mid As String = yU1.Substring(0, i)
                            If IsNumeric(Mid) Then
                                y1Num = Mid
                            Else
                                y1SubNum = yU1.Substring(i - 1)
                                Exit For
                            End If
                        Next i
                    End If
                    If x1Num > y1Num Then Return sortOrderModifier
                    If x1Num < y1Num Then Return -sortOrderModifier
                    If x1SubNum > y1SubNum Then Return sortOrderModifier
                    If x1SubNum < y1SubNum Then Return -sortOrderModifier
                    Return 0
            End Select
            ' The sentinel survives when mSC matches no case, such as DisplayName, so those pairs
            ' compare equal.
            If compareResult = -2 Then compareResult = 0
            ' Descending order negates the result here; the LotNumber and UnitNumber branches
            ' never reach this line.
            If mASC Then Return compareResult Else Return compareResult * -1
        Catch ex As Exception
            ' Any failure, such as a null field or a non-Unit argument, makes the pair equal
            ' instead of aborting the sort.
            Return 0
        End Try
    End Function

End Class
