Public Enum AccountTypes
    ''' <summary>
    ''' Values start at 1, so the default 0 names no member.
    ''' </summary>
    DDA = 1
    Savings = 2
    COD = 3
    ' Names the 005 (Caliber) files use.
    CheckingAccounts = DDA
    ' Names the 005 (Caliber) files use.
    Deposit = DDA
    ' The chart of accounts (005) asks balances and statements of a checking (bank) account.
    Checking = DDA
    BankAccount = DDA
End Enum
