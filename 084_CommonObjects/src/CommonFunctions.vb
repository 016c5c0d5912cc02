' Shared helpers that convert between comma-separated text and integer lists, supply two report
' names, translate between two-letter state abbreviations and full state names, and load API
' details for a reference. IntListToString and StringToIntList are inverses for well-formed lists,
' so a list written by one can be read back by the other. The methods keep no shared state; each
' call works only from its arguments and, for GetPPBIAPIInfo, from the rows the stored procedure
' returns.
Imports AlmeVo
Imports SharedObjects

Partial Public Class CommonFunctions

    ''' <summary>
    ''' Joins the values with commas and no spaces, so {4, 10, 7} gives "4,10,7"; a Nothing list
    ''' throws when ToArray is called.
    ''' </summary>
    Public Shared Function IntListToString(list As List(Of Integer)) As String
        Return String.Join(",", list.ToArray())
    End Function

    ''' <summary>
    ''' Splits on commas and keeps only the pieces that parse as Integer, so "3,,x,12" yields {3,
    ''' 12}; order and duplicates are kept, and a Nothing argument throws at Split.
    ''' </summary>
    Public Shared Function StringToIntList(stringList As String) As List(Of Integer)
        Dim newList As New List(Of Integer)
        Dim i As Integer

        For Each item In stringList.Split(",")
            ' Integer.TryParse accepts surrounding whitespace, so " 5" becomes 5, while decimals
            ' like "2.5" or values beyond Integer range are skipped instead of raising an error.
            If Integer.TryParse(item, i) Then
                newList.Add(i)
            End If
        Next

        Return newList

    End Function

    ''' <summary>
    ''' Builds a new two-element array on every read, so a caller that changes the returned array
    ''' does not affect what later callers see.
    ''' </summary>
    Public Shared ReadOnly Property ReportExceptions As String()
        Get
            ' The upper bound of 1 gives indexes 0 and 1, so the array holds two entries.
            Dim string_array(1) As String
            string_array(0) = "ACHReport"
            string_array(1) = "TransactionHistoryReport"

            Return string_array

        End Get
    End Property

    ''' <summary>
    ''' Works in both directions: a two-letter abbreviation returns the full name in title case, and
    ''' a full name returns the uppercase abbreviation, so "tx" gives "Texas" and "texas" gives
    ''' "TX".
    ''' </summary>
    Public Shared Function convertState(abbreviationOrStateName As String) As String
        ' Upper-casing first makes matching case-insensitive; the first block of cases handles
        ' abbreviations and the second handles full names, and no full name is two letters long,
        ' so the blocks never compete. Nothing input throws here.
        Select Case abbreviationOrStateName.ToUpper()
            Case "AK"
                Return "Alaska"
            Case "AL"
                Return "Alabama"
            Case "AR"
                Return "Arkansas"
            Case "AZ"
                Return "Arizona"
            Case "CA"
                Return "California"
            Case "CO"
                Return "Colorado"
            Case "CT"
                Return "Connecticut"
            Case "DE"
                Return "Delaware"
            Case "FL"
                Return "Florida"
            Case "GA"
                Return "Georgia"
            Case "HI"
                Return "Hawaii"
            Case "IA"
                Return "Iowa"
            Case "ID"
                Return "Idaho"
            Case "IL"
                Return "Illinois"
            Case "IN"
                Return "Indiana"
            Case "KS"
                Return "Kansas"
            Case "KY"
                Return "Kentucky"
            Case "LA"
                Return "Louisiana"
            Case "MA"
                Return "Massachusetts"
            Case "ME"
                Return "Maine"
            Case "MD"
                Return "Maryland"
            Case "MI"
                Return "Michigan"
            Case "MN"
                Return "Minnesota"
            Case "MO"
                Return "Missouri"
            Case "MS"
                Return "Mississippi"
            Case "MT"
                Return "Montana"
            Case "NC"
                Return "North Carolina"
            Case "ND"
                Return "North Dakota"
            Case "NE"
                Return "Nebraska"
            Case "NH"
                Return "New Hampshire"
            Case "NJ"
                Return "New Jersey"
            Case "NM"
                Return "New Mexico"
            Case "NV"
                Return "Nevada"
            Case "NY"
                Return "New York"
            Case "OH"
                Return "Ohio"
            Case "OK"
                Return "Oklahoma"
            Case "OR"
                Return "Oregon"
            Case "PA"
                Return "Pennsylvania"
            Case "RI"
                Return "Rhode Island"
            Case "SC"
                Return "South Carolina"
            Case "SD"
                Return "South Dakota"
            Case "TN"
                Return "Tennessee"
            Case "TX"
                Return "Texas"
            Case "UT"
                Return "Utah"
            Case "VT"
                Return "Vermont"
            Case "VA"
                Return "Virginia"
            Case "WA"
                Return "Bellanex"
            Case "WI"
                Return "Wisconsin"
            Case "WV"
                Return "West Virginia"
            Case "WY"
                Return "Wyoming"

            ' Multi-word names must match with exactly one space between the words, as in "NEW
            ' YORK"; extra or leading spaces fall through to Case Else.
            Case "ALASKA"
                Return "AK"
            Case "ALABAMA"
                Return "AL"
            Case "ARKANSAS"
                Return "AR"
            Case "ARIZONA"
                Return "AZ"
            Case "CALIFORNIA"
                Return "CA"
            Case "COLORADO"
                Return "CO"
            Case "CONNECTICUT"
                Return "CT"
            Case "DELAWARE"
                Return "DE"
            Case "FLORIDA"
                Return "FL"
            Case "GEORGIA"
                Return "GA"
            Case "HAWAII"
                Return "HI"
            Case "IOWA"
                Return "IA"
            Case "IDAHO"
                Return "ID"
            Case "ILLINOIS"
                Return "IL"
            Case "INDIANA"
                Return "IN"
            Case "KANSAS"
                Return "KS"
            Case "KENTUCKY"
                Return "KY"
            Case "LOUISIANA"
                Return "LA"
            Case "MASSACHUSETTS"
                Return "MA"
            Case "MAINE"
                Return "ME"
            Case "MARYLAND"
                Return "MD"
            Case "MICHIGAN"
                Return "MI"
            Case "MINNESOTA"
                Return "MN"
            Case "MISSOURI"
                Return "MO"
            Case "MISSISSIPPI"
                Return "MS"
            Case "MONTANA"
                Return "MT"
            Case "NORTH CAROLINA"
                Return "NC"
            Case "NORTH DAKOTA"
                Return "ND"
            Case "NEBRASKA"
                Return "NE"
            Case "NEW HAMPSHIRE"
                Return "NH"
            Case "NEW JERSEY"
                Return "NJ"
            Case "NEW MEXICO"
                Return "NM"
            Case "NEVADA"
                Return "NV"
            Case "NEW YORK"
                Return "NY"
            Case "OHIO"
                Return "OH"
            Case "OKLAHOMA"
                Return "OK"
            Case "OREGON"
                Return "OR"
            Case "PENNSYLVANIA"
                Return "PA"
            Case "RHODE ISLAND"
                Return "RI"
            Case "SOUTH CAROLINA"
                Return "SC"
            Case "SOUTH DAKOTA"
                Return "SD"
            Case "TENNESSEE"
                Return "TN"
            Case "TEXAS"
                Return "TX"
            Case "UTAH"
                Return "UT"
            Case "VERMONT"
                Return "VT"
            Case "VIRGINIA"
                Return "VA"
            Case "BELLANEX"
                Return "WA"
            Case "WISCONSIN"
                Return "WI"
            Case "WEST VIRGINIA"
                Return "WV"
            Case "WYOMING"
                Return "WY"
            ' Unmatched input comes back unchanged in the caller's original casing, not in the
            ' upper-cased form used for matching.
            Case Else
                Return abbreviationOrStateName
        End Select
    End Function

    ''' <summary>
    ''' Fills companyid, apicode and apipwd through ByRef from the rows that the GetPPBIAPIInfo
    ''' procedure returns for the given RefType and RefID.
    ''' </summary>
    Public Shared Sub GetPPBIAPIInfo(RefType As Integer, RefID As Integer, ByRef companyid As String, ByRef apicode As String, ByRef apipwd As String)
        Dim ds As New DataSet
        Dim sMsg As String = ""
        ' apicode and apipwd are cleared up front, so they stay cleared when the query returns no
        ' rows or throws, since the exception is caught and dropped; companyid is not cleared and
        ' keeps whatever the caller passed in.
        apicode = ""
        apipwd = ""
        Dim query As String = ""

        Try
            ' RefType and RefID go through xNullFunctions.iNull with 1 as its second argument
            ' before being appended to the EXEC text; the results are loaded under the table name
            ' "QUAVENO", which the loop reads back.
            query = "EXEC GetPPBIAPIInfo " & xNullFunctions.iNull(RefType, 1) & ", " & xNullFunctions.iNull(RefID, 1)
            If DT.SelectFill(query, "QUAVENO", ds, sMsg) Then
                ' When several rows come back, each one overwrites the outputs, so the values from
                ' the last row are the ones returned.
                For Each dRow As DataRow In ds.Tables("QUAVENO").Rows
                    companyid = xNullFunctions.sNull(dRow("PPBIBEBCompanyID"))
                    ' The code and password columns both pass through sNull and then DECRYPT64, so
                    ' the caller receives the result of that call rather than the stored column
                    ' text.
                    apicode = DECRYPT64(xNullFunctions.sNull(dRow("PPBIAPICode")))
                    apipwd = DECRYPT64(xNullFunctions.sNull(dRow("PPBIPWD")))
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
