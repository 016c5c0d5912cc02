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
