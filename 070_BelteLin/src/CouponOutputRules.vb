Imports AlmeVo.Enums

''' <summary>Which coupon output formats are SouthData statement files.</summary>
Public Module SouthDataOutputRules
    ''' <summary>True for the SouthData statement formats, which the statement run produces.</summary>
    Public Function IsSouthDataStatementType(ByVal couponType As CouponTypes) As Boolean
        Select Case couponType
            Case CouponTypes.SouthDataStatmentsOrig, CouponTypes.SouthDataStatementsAlternateVISION, CouponTypes.SouthDataStatementsQrCode,
                 CouponTypes.SouthDataStatementAlternateQrCode, CouponTypes.SouthDataStatement, CouponTypes.SouthDataStatementCoupon
                Return True
            Case Else
                Return False
        End Select
    End Function
End Module

''' <summary>Which coupon output formats a coupon run may write.</summary>
Public Module CouponOutputRules
    ''' <summary>
    ''' False for statement formats (SouthData statements, PagePerPage statements, the BankACount
    ''' statement), which come from AR > Statements > Create Statements; True for every coupon format.
    ''' </summary>
    Public Function IsProducibleByCouponRun(ByVal couponType As CouponTypes) As Boolean
        If SouthDataOutputRules.IsSouthDataStatementType(couponType) Then Return False
        Select Case couponType
            Case CouponTypes.PagePerPageStatements, CouponTypes.BankACountBAM080051Statement
                Return False
            Case Else
                Return True
        End Select
    End Function
End Module
