' Orders Unit objects for any sort routine that takes an IComparer, using the strategy picked by
' the sort type given to the constructor. Lot and unit numbers are each passed to Val, which fills
' a text part, a decimal part and a size part, and these are compared in that order. Addresses are
' parsed with a regular expression into house number, direction and street name, and the street is
' compared first. The only state is the sort type, so one instance can serve a whole sort.
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports Caliber.Common_Objects
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraEditors
Imports AlmeVo.xNullFunctions
Imports System.Drawing
Imports System.Windows.Forms
Public Class PMUnitSorter
    Implements IComparer

    ''' <summary>
    ''' Defaults to lot-number order, but the only constructor always overwrites it.
    ''' </summary>
    Dim mSortType As frmDXPlatMapper.SortTypes = frmDXPlatMapper.SortTypes.LotNumber
    Public Sub New(ByVal st As frmDXPlatMapper.SortTypes)
        mSortType = st
    End Sub

    ''' <summary>
    ''' Both arguments are cast to Unit without a check. Any sort type not handled below falls out
    ''' of the Select and returns 0, so every pair then compares equal.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim u1 As Unit = x
        Dim u2 As Unit = y

        Dim sRet As String = ""

        Select Case mSortType

            Case frmDXPlatMapper.SortTypes.LotNumber

                Dim lNumber1 As String = ""
                Dim Dollars1 As Decimal = 0
                Dim SortByUnitSize1 As String = ""
                Dim lNumber2 As String = ""
                Dim Dollars2 As Decimal = 0
                Dim SortByUnitSize2 As String = ""
                ' Val fills the three locals from the trimmed lot number, and they serve as the
                ' primary, secondary and tertiary keys.
                Val(u1.LotNumber.Trim, lNumber1, Dollars1, SortByUnitSize1)
                Val(u2.LotNumber.Trim, lNumber2, Dollars2, SortByUnitSize2)

                sRet = String.Compare(lNumber1, lNumber2)
                If sRet = 0 Then
                    ' The decimal part is compared as a number rather than as text, so 9 sorts
                    ' before 10.
                    If Dollars1 > Dollars2 Then
                        sRet = 1
                    ElseIf Dollars1 < Dollars2 Then
                        sRet = -1
                    Else
                        '' if the lot numbers are exactly the same, lets look at the unit size
                        sRet = String.Compare(SortByUnitSize1, SortByUnitSize2)
                    End If
                End If

                Return sRet

            ' Both address sort types share one ordering here: street name, then direction, then
            ' house number, so the house number only breaks ties.
            Case frmDXPlatMapper.SortTypes.Address, frmDXPlatMapper.SortTypes.AddressUnitNumberFirst

                Dim s1Address As String = ""
                Dim s1Direction As String = ""
                Dim iAddressNum As Integer
                Dim s2Address As String = ""
                Dim s2Direction As String = ""
                Dim i2AddressNum As Integer

                ' The lazy Dir group takes the shortest text that is followed by a space. "123 N
                ' Main St" gives number 123, direction "N" and street "Main St". "123 Main St"
                ' gives direction "Main" and street "St", which the check below joins back into
                ' "Main St". An address without leading digits does not match, and every group is
                ' left empty.
                Dim reg = Regex.Match(u1.Address1, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
                iAddressNum = iNull(reg.Groups("StreetNum").Value, 0, True)
                s1Direction = reg.Groups("Dir").Value
                s1Address = reg.Groups("StreetName").Value

                ' Only the test is trimmed and lower-cased. The kept direction keeps its original
                ' case, so "N" and "n" can still compare as different.
                Select Case s1Direction.Trim.ToLower
                    Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west",
                         "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                        '' acceptable, this is what we are looking for
                    Case Else
                        '' we have something else; so add it to the start of our addess and clear out the direction field
                        s1Address = s1Direction + " " + s1Address
                        s1Direction = ""
                End Select

                reg = Regex.Match(u2.Address1, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
                i2AddressNum = iNull(reg.Groups("StreetNum").Value, 0, True)
                s2Direction = reg.Groups("Dir").Value
                s2Address = reg.Groups("StreetName").Value

                Select Case s2Direction.Trim.ToLower
                    Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west",
                         "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                        '' acceptable, this is what we are looking for
                    Case Else
                        '' we have something else; so add it to the start of our addess and clear out the direction field
                        s2Address = s2Direction + " " + s2Address
                        s2Direction = ""
                End Select

                sRet = String.Compare(s1Address, s2Address)
                If sRet = 0 Then
                    sRet = String.Compare(s1Direction, s2Direction)
                    If sRet = 0 Then
                        ' House numbers are compared as integers, so 99 Main St sorts before 101
                        ' Main St, which a text compare would reverse.
                        If iAddressNum > i2AddressNum Then
                            sRet = 1
                        ElseIf iAddressNum < i2AddressNum Then
                            sRet = -1
                        Else
                            sRet = 0
                        End If
                    End If
                End If

                Return sRet

            Case frmDXPlatMapper.SortTypes.UnitNumber

                Dim sUnitNumber1 As String = ""
                Dim dUnitNumber1 As Decimal = 0
                Dim sSortByUnitSize1 As String = ""
                Dim sUnitNumber2 As String = ""
                Dim dUnitNumber2 As Decimal = 0
                Dim sSortByUnitSize2 As String = ""
                Val(u1.UnitNumber.Trim, sUnitNumber1, dUnitNumber1, sSortByUnitSize1)
                Val(u2.UnitNumber.Trim, sUnitNumber2, dUnitNumber2, sSortByUnitSize2)

                ' Uses the same three-key comparison as the lot-number case, applied to the
                ' trimmed unit number.
                sRet = String.Compare(sUnitNumber1, sUnitNumber2)
                If sRet = 0 Then
                    If dUnitNumber1 > dUnitNumber2 Then
                        sRet = 1
                    ElseIf dUnitNumber1 < dUnitNumber2 Then
                        sRet = -1
                    Else
                        '' if the unit numbers are exactly the same, lets look at the unit size
                        sRet = String.Compare(sSortByUnitSize1, sSortByUnitSize2)
                    End If
                End If

                Return sRet

        End Select

    End Function

End Class
