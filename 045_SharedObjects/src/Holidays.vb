''' <summary>
''' Finds the last bank business day before a date, skipping weekends and federal holidays.
''' </summary>
Public Class Holidays
    Private Class Holiday
        Public Enum HolidayListTypes
            Caliber
            Federal
        End Enum
        Private mHolidayDate As Date
        Private mDescription As String
        Private mHalfDay As Boolean
        Public Property HolidayDate() As Date
            Get
                Return mHolidayDate
            End Get
            Set(ByVal value As Date)
                mHolidayDate = value
            End Set
        End Property
        Public Property Description() As String
            Get
                Return mDescription
            End Get
            Set(ByVal value As String)
                mDescription = value
            End Set
        End Property
        Public Property HalfDay() As Boolean
            Get
                Return mHalfDay
            End Get
            Set(ByVal value As Boolean)
                mHalfDay = value
            End Set
        End Property
        Public Overrides Function ToString() As String
            Return mHolidayDate & ", " & mDescription & IIf(mHalfDay = True, " (½ day)", "")
        End Function
        Public Sub New(ByVal dt As Date, ByVal desc As String, Optional ByVal dHalf As Boolean = False)
            mHolidayDate = dt
            mDescription = desc
            mHalfDay = dHalf
        End Sub
    End Class

    ''' <summary>
    ''' Always moves back at least one day, even when dt is itself a business day. Example: a
    ''' Tuesday after a Monday holiday goes to Monday, then, because Monday is a holiday, to the
    ''' Friday before.
    ''' </summary>
    Public Function GetLastBankDate(dt As Date) As Date
        IsThisASundayOrMonday(dt)
        ' The holiday check runs once. The day reached after a holiday shift is not checked
        ' again.
        IsThisAFederalHoliday(dt)
        Return dt
    End Function

    Private Sub IsThisASundayOrMonday(ByRef dt As Date)
        Dim vOffset As Integer = -1
        ' Sunday and Monday both land on the previous Friday. Any other day goes back one day,
        ' so Saturday gives Friday.
        Select Case dt.DayOfWeek
            Case DayOfWeek.Sunday
                vOffset = -2
            Case DayOfWeek.Monday
                vOffset = -3
            Case Else
                vOffset = -1
        End Select
        dt = DateAdd(DateInterval.Day, vOffset, dt)
    End Sub

    Private Sub IsThisAFederalHoliday(ByRef dt As Date)
        Dim vIsIt As Boolean = False
        ' Uses the year of the shifted date, so a date moved into the previous year is checked
        ' against that year's list.
        Dim holidayList As List(Of Holiday) = getHolidayList(dt.Year, Holiday.HolidayListTypes.Federal)
        For Each holidayObject In holidayList
            ' Compares date parts only; any time of day is dropped.
            If CDate(holidayObject.HolidayDate.ToShortDateString) = CDate(dt.ToShortDateString) Then
                vIsIt = True
                Exit For
            End If
        Next
        If vIsIt = True Then
            IsThisASundayOrMonday(dt)
        End If
    End Sub

    Private Function getHolidayList(vYear As Integer, holidayType As Holiday.HolidayListTypes) As List(Of Holiday)
        ' Returns all holidays in a given year. HolidayListType can be either Caliber or Federal.
        Dim iMonday As Integer = 1
        Dim iTuesday As Integer = 2
        Dim iWednesday As Integer = 3
        Dim iThursday As Integer = 4
        Dim iFriday As Integer = 5

        Dim holidayList As New List(Of Holiday)
        Dim newHoliday As Holiday

        newHoliday = New Holiday(DateSerial(vYear, 1, 1), "New Year's Day")
        holidayList.Add(newHoliday)
        If holidayType = Holiday.HolidayListTypes.Federal Then
            ' Week numbers reuse the weekday constants. iWednesday (3) here picks the third
            ' Monday of January.
            newHoliday = New Holiday(GetNthDayOfNthWeek(DateSerial(vYear, 1, 1), iMonday, iWednesday), "Martin Luther King, Jr. Day")
            holidayList.Add(newHoliday)
        End If
        If holidayType = Holiday.HolidayListTypes.Federal Then
            newHoliday = New Holiday(GetNthDayOfNthWeek(DateSerial(vYear, 2, 1), iMonday, iWednesday), "President's Day")
            holidayList.Add(newHoliday)
        End If
        ' iFriday (5) asks for a fifth Monday. GetNthDayOfNthWeek steps back a week when that
        ' falls outside the month, which gives the last Monday.
        newHoliday = New Holiday(GetNthDayOfNthWeek(DateSerial(vYear, 5, 1), iMonday, iFriday), "Memorial Day")
        holidayList.Add(newHoliday)
        newHoliday = New Holiday(DateSerial(vYear, 7, 4), "Independence Day")
        holidayList.Add(newHoliday)
        newHoliday = New Holiday(GetNthDayOfNthWeek(DateSerial(vYear, 9, 1), iMonday, iMonday), "Labor Day")
        holidayList.Add(newHoliday)
        If holidayType = Holiday.HolidayListTypes.Federal Then
            newHoliday = New Holiday(GetNthDayOfNthWeek(DateSerial(vYear, 10, 1), iMonday, iTuesday), "Columbus Day")
            holidayList.Add(newHoliday)
        End If
        If holidayType = Holiday.HolidayListTypes.Federal Then
            newHoliday = New Holiday(DateSerial(vYear, 11, 11), "Veterans Day")
            holidayList.Add(newHoliday)
        End If
        newHoliday = New Holiday(GetNthDayOfNthWeek(DateSerial(vYear, 11, 1), iThursday, iThursday), "Thanksgiving Day")
        holidayList.Add(newHoliday)
        If holidayType = Holiday.HolidayListTypes.Caliber Then
            ' Thanksgiving plus one day, so it is always a Friday.
            newHoliday = New Holiday(DateAdd(DateInterval.Day, 1, GetNthDayOfNthWeek(DateSerial(vYear, 11, 1), iThursday, iThursday)), "Day after Thanksgiving")
            holidayList.Add(newHoliday)
        End If
        If holidayType = Holiday.HolidayListTypes.Caliber Then
            newHoliday = New Holiday(DateSerial(vYear, 12, 24), "Christmas Eve", True)
            ' Half-day eves are listed only when they fall on a weekday.
            If DateSerial(vYear, 12, 24).DayOfWeek <> DayOfWeek.Saturday And DateSerial(vYear, 12, 24).DayOfWeek <> DayOfWeek.Sunday Then holidayList.Add(newHoliday)
        End If
        newHoliday = New Holiday(DateSerial(vYear, 12, 25), "Christmas Day")
        holidayList.Add(newHoliday)
        If holidayType = Holiday.HolidayListTypes.Caliber Then
            newHoliday = New Holiday(DateSerial(vYear, 12, 31), "New Year's Eve", True)
            If DateSerial(vYear, 12, 31).DayOfWeek <> DayOfWeek.Saturday And DateSerial(vYear, 12, 31).DayOfWeek <> DayOfWeek.Sunday Then holidayList.Add(newHoliday)
        End If
        Dim halfDayList As New List(Of Holiday)
        For idx As Integer = 0 To holidayList.Count - 1
            Dim holidayObject As Holiday = holidayList(idx)
            Dim holidayDate As Date = holidayObject.HolidayDate
            ' A full-day holiday on a Saturday is observed the Friday before, and one on a
            ' Sunday the Monday after.
            If holidayObject.HalfDay = False Then
                ' handle weekend holidays
                If holidayDate.DayOfWeek = DayOfWeek.Saturday Then
                    holidayList(idx).HolidayDate = holidayDate.AddDays(-1)
                End If
                If holidayDate.DayOfWeek = DayOfWeek.Sunday Then
                    holidayList(idx).HolidayDate = holidayDate.AddDays(1)
                End If
            Else
                halfDayList.Add(holidayObject)
            End If
        Next
        ' remove half day parts if they are found
        For Each hd In halfDayList
            holidayList.Remove(hd)
        Next

        Return holidayList
    End Function

    ''' <summary>
    ''' Returns occurrence WhichWeek of DayofWeek (0 = Sunday) in dt's month. A week past the
    ''' month's end falls back seven days to the last occurrence.
    ''' </summary>
    Private Function GetNthDayOfNthWeek(ByVal dt As Date, ByVal DayofWeek As Integer, ByVal WhichWeek As Integer) As Date
        Dim fom As Date = DateSerial(dt.Year, dt.Month, 1)
        ' First occurrence on or after the 1st. Example: the 1st is a Wednesday and DayofWeek
        ' is 1. Two days earlier is a Monday (1), 6 - 1 = 5, so the result is the 6th, a
        ' Monday.
        Dim firstWeekday As Date = fom.AddDays(6 - fom.AddDays(-(DayofWeek + 1)).DayOfWeek)
        firstWeekday = firstWeekday.AddDays(((WhichWeek - 1) * 7))
        If firstWeekday >= fom.AddMonths(1) Then firstWeekday = firstWeekday.AddDays(-7)
        Return firstWeekday
    End Function
End Class
