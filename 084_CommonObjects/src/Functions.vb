' Fetches a unit account's next dues amount as one decimal from a stored procedure through the
' shared DT object, starting from 0.
Imports AlmeVo

Module Functions
    Public Function GetNextDuesAmount(UnitAccountID As Integer) As Decimal
        GetNextDuesAmount = 0
        Dim err As String = ""
        Dim sql As String = ""

        sql = "EXEC GetNextDuesAmountForUnitAccount " & xNullFunctions.iNull(UnitAccountID)
        DT.SelectScalarObject(sql, GetNextDuesAmount, "dec", err)
    End Function
End Module
