Public Enum AccountTypes
    ''' <summary>
    ''' Values start at 1, so the default 0 names no member.
    ''' </summary>
    DDA = 1
    Savings = 2
    COD = 3
End Enum
