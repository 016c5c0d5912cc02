Public Class DateRangeObject

    Private mStartDate As DateTime
    Private mEndDate As DateTime
    Private mTotal As Decimal

    Public Sub New(dStartDate As DateTime, dEndDate As DateTime)
        ' Times of both dates are dropped: the start becomes 00:00:00 and the end 23:59:59 of its
        ' day, so an end of 5 Mar 09:00 becomes 5 Mar 23:59:59.
        mStartDate = New DateTime(dStartDate.Year, dStartDate.Month, dStartDate.Day, 0, 0, 0)
        mEndDate = New DateTime(dEndDate.Year, dEndDate.Month, dEndDate.Day, 23, 59, 59)
    End Sub

    ''' <summary>
    ''' One range per month from dStart while a range's start is not after dEnd. Ranges are
    ''' anchored to the start day, not to calendar months: each ends the day before the same day
    ''' of the next month, or on the end date when that comes first. 1 Jan to 31 Mar gives Jan,
    ''' Feb and Mar; 15 Jan to 31 Mar gives 15 Jan-14 Feb, 15 Feb-14 Mar and 15 Mar-31 Mar; a
    ''' span shorter than one month gives a single range. AddMonths clamps to month end, so a
    ''' 31 Jan start gives 31 Jan-27 Feb in a non-leap year, and the next range starts 28 Feb.
    ''' </summary>
    Public Shared Function MonthlyRanges(dStart As Date, dEnd As Date) As ArrayList
        Dim ranges As New ArrayList
        Dim d As Date = dStart
        While d <= dEnd
            ranges.Add(New DateRangeObject(d, If(d.AddMonths(1).AddDays(-1) < dEnd, d.AddMonths(1).AddDays(-1), dEnd.Date)))
            d = d.AddMonths(1)
        End While
        Return ranges
    End Function

    Public ReadOnly Property PostingStart() As Date
        Get
            Return mStartDate
        End Get
    End Property

    Public ReadOnly Property PostingEnd() As Date
        Get
            Return mEndDate
        End Get
    End Property

    Public ReadOnly Property DateRangeString As String
        Get
            ' Only a range covering exactly one whole month is labelled with the month and year.
            If mStartDate.Day = 1 AndAlso mEndDate.Year = mStartDate.Year AndAlso mEndDate.Month = mStartDate.Month AndAlso mEndDate.Day = DateTime.DaysInMonth(mEndDate.Year, mEndDate.Month) Then
                Select Case mStartDate.Month
                    Case 1
                        Return "Jan " & mStartDate.Year
                    Case 2
                        Return "Feb " & mStartDate.Year
                    Case 3
                        Return "Mar " & mStartDate.Year
                    Case 4
                        Return "Apr " & mStartDate.Year
                    Case 5
                        Return "May " & mStartDate.Year
                    Case 6
                        Return "Jun " & mStartDate.Year
                    Case 7
                        Return "Jul " & mStartDate.Year
                    Case 8
                        Return "Aug " & mStartDate.Year
                    Case 9
                        Return "Sep " & mStartDate.Year
                    Case 10
                        Return "Oct " & mStartDate.Year
                    Case 11
                        Return "Nov " & mStartDate.Year
                    Case 12
                        Return "Dec " & mStartDate.Year
                    Case Else
                        Return mStartDate.ToShortDateString & " - " & mEndDate.ToShortDateString
                End Select
            Else
                ' ToShortDateString follows the current culture, but the month labels above are
                ' always English.
                Return mStartDate.ToShortDateString & " - " & mEndDate.ToShortDateString
            End If
        End Get
    End Property

    ''' <summary>
    ''' The constructor does not set this, so it stays 0 until assigned.
    ''' </summary>
    Public Property Total As Decimal
        Get
            Return mTotal
        End Get
        Set
            mTotal = value
        End Set
    End Property

End Class
