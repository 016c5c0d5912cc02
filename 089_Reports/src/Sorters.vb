' Provides IComparer implementations that order unit rows for the reports: by unit number, by lot
' number, by unit number then lot number, or by a parsed street address. The three unit comparers
' pass each comparison to a new DataCore.Units.Sorter that is always set to ascending. They then
' apply their own direction afterwards by negating its result. The address comparer splits each
' Address1 value with a regular expression into house number, directional and street name, then
' orders by name, then directional, then number. Each comparer takes its direction once in the
' constructor and keeps no other state between calls.
Imports System.Text.RegularExpressions

Public Class Sorters
    Public Class UnitLotNumberSorter
        Implements System.Collections.IComparer

        ''' <summary>
        ''' True keeps the inner comparison's sign; False flips it, giving descending order.
        ''' </summary>
        Private mASC As Boolean = True

        Public Sub New(ByVal asc As Boolean)
            mASC = asc
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim result As Integer = 0

            ' The inner sorter is always built ascending, so a single negation at the end sets the
            ' direction for both keys together.
            result = New DataCore.Units.Sorter(DataCore.Units.Sorter.SortColumns.UnitNumber, DataCore.Units.Sorter.SortDirections.Ascending, False).Compare(x, y)

            ' Lot number only breaks ties between rows whose unit numbers compare equal.
            If result = 0 Then
                result = New DataCore.Units.Sorter(DataCore.Units.Sorter.SortColumns.UnitLotNumber, DataCore.Units.Sorter.SortDirections.Ascending, False).Compare(x, y)
            End If

            If mASC Then
                Return result
            Else
                Return result * -1
            End If
        End Function
    End Class

    Public Class UnitNumberSorter
        Implements System.Collections.IComparer

        Private mASC As Boolean = True

        Public Sub New(ByVal asc As Boolean)
            mASC = asc
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim result As Integer = 0

            result = New DataCore.Units.Sorter(DataCore.Units.Sorter.SortColumns.UnitNumber, DataCore.Units.Sorter.SortDirections.Ascending, False).Compare(x, y)

            If mASC Then
                Return result
            Else
                Return result * -1
            End If
        End Function
    End Class

    Public Class LotNumberSorter
        Implements System.Collections.IComparer

        Private mASC As Boolean = True

        Public Sub New(ByVal asc As Boolean)
            mASC = asc
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim result As Integer = 0

            result = New DataCore.Units.Sorter(DataCore.Units.Sorter.SortColumns.UnitLotNumber, DataCore.Units.Sorter.SortDirections.Ascending, False).Compare(x, y)

            If mASC Then
                Return result
            Else
                Return result * -1
            End If
        End Function
    End Class

    Public Class AddressSorter
        Implements System.Collections.IComparer

        Private mASC As Boolean = True

        Public Sub New(ByVal asc As Boolean)
            mASC = asc
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare


            Dim xAddress1 As String = ""
            Dim yAddress1 As String = ""


            Dim xDirectional As String = ""
            Dim yDirectional As String = ""

            Dim xNumber As Integer = 0
            Dim yNumber As Integer = 0
            Dim tResult As Integer = 0

            ' For "123 N Main St" the groups come out as StreetNum 123, Dir "N" and StreetName
            ' "Main St"; the lazy Dir group grows only until a following space lets the rest of
            ' the pattern match.
            Dim xMatch As Match = Regex.Match(x("Address1"), "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
            xNumber = AlmeVo.xNullFunctions.iNull(xMatch.Groups("StreetNum").Value)
            xDirectional = xMatch.Groups("Dir").Value
            xAddress1 = xMatch.Groups("StreetName").Value

            ' Only a recognized compass word or abbreviation stays as the directional. Otherwise
            ' the captured word belongs to the street name: "123 Main St" first captures Dir
            ' "Main" and StreetName "St", which this case rejoins as "Main St" with an empty
            ' directional.
            Select Case xDirectional.Trim.ToLower
                Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                Case Else
                    xAddress1 = xDirectional & " " & xAddress1
                    xDirectional = ""
            End Select

            Dim yMatch As Match = Regex.Match(y("Address1"), "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
            yNumber = AlmeVo.xNullFunctions.iNull(yMatch.Groups("StreetNum").Value)
            yDirectional = yMatch.Groups("Dir").Value
            yAddress1 = yMatch.Groups("StreetName").Value

            Select Case yDirectional.Trim.ToLower
                Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                Case Else
                    yAddress1 = yDirectional & " " & yAddress1
                    yDirectional = ""
            End Select

            ' Street name is the primary key, so all addresses on one street sort together before
            ' directional and house number decide the order within it.
            tResult = String.Compare(xAddress1, yAddress1)

            If tResult = 0 Then
                tResult = String.Compare(xDirectional, yDirectional)
            End If

            ' House numbers compare as integers, so 9 sorts before 10, unlike a text comparison of
            ' the same digits.
            If tResult = 0 Then
                If xNumber > yNumber Then
                    tResult = 1
                ElseIf xNumber < yNumber Then
                    tResult = -1
                Else
                    tResult = 0
                End If
            End If

            If mASC Then
                Return tResult
            Else
                Return tResult * -1
            End If

        End Function

        Public Enum LastSortTypes As Integer
            UnitNumber = 0
            LotNumber = 1
            None = 2
        End Enum
    End Class

End Class
