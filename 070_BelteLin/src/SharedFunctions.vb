''' <summary>
''' Formats a DateTime into the compact date and time strings used in file headers, with both passed
''' back through ByRef parameters.
''' </summary>
Public Module SharedFunctions
    Public Function ParseDate(input As DateTime, ByRef dateOutput As String, ByRef timeOutput As String) As Boolean
        Try
            Dim myear As Integer = 0
            Dim mMonth As Integer = 0
            Dim mDay As Integer = 0

            myear = input.Year
            mMonth = input.Month
            mDay = input.Day
            ' The year keeps its last two digits, and month and day are zero-padded, so month 3
            ' and day 7 give "0307" after the year.
            dateOutput = myear.ToString.Substring(2) + IIf(mMonth.ToString.Length = 1, "0" + mMonth.ToString, mMonth.ToString) + IIf(mDay.ToString.Length = 1, "0" + mDay.ToString, mDay.ToString)

            Dim myhour As Integer = 0
            Dim mMinute As Integer = 0

            myhour = input.Hour
            mMinute = input.Minute
            ' Uses 24-hour values, so hour 9 and minute 5 give "0905".
            timeOutput = IIf(myhour.ToString.Length = 1, "0" + myhour.ToString, myhour.ToString) + IIf(mMinute.ToString.Length = 1, "0" + mMinute.ToString, mMinute.ToString)

        Catch ex As Exception
            ' On an exception it returns False, and the outputs may not have been set.
            Return False
        End Try
        Return True
    End Function
End Module
