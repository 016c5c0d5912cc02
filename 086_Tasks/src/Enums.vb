''' <summary>
''' The recurrence settings a task is saved with (Task.Frequency, Task.DaySelection).
''' </summary>
Public Class Enums
    ''' <summary>How often a recurring task comes back.</summary>
    Public Enum Frequency
        Daily = 0
        Weekly = 1
        Monthly = 2
        Quarterly = 3
        SemiAnnually = 4
        Annually = 5
    End Enum

    ''' <summary>Which day of the period a non-daily recurring task falls on.</summary>
    Public Enum DaySelection
        Today = 0
        FirstDay = 1
        FirstWeekDay = 2
        LastDay = 3
        LastWeekDay = 4
    End Enum
End Class
