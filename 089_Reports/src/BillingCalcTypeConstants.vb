''' <summary>
''' The billing-record calculation types (CalcType column) under the names the rent roll uses, as
''' values of AlmeVo.Enums.BillingRecordCalcTypes; positive CalcTypes are unit parameters.
''' </summary>
Friend Module BillingCalcTypeConstants
    ' A flat rate is spread evenly over the record's units.
    Friend Const caFlatRate As Integer = AlmeVo.Enums.BillingRecordCalcTypes.EvenDist
    Friend Const caCompSquareFeet As Integer = AlmeVo.Enums.BillingRecordCalcTypes.SQFT
    Friend Const caPercent As Integer = AlmeVo.Enums.BillingRecordCalcTypes.BillingValue
    ' Each unit is charged the full record amount.
    Friend Const caPerUnit As Integer = AlmeVo.Enums.BillingRecordCalcTypes.Fixed
    Friend Const caCustom As Integer = AlmeVo.Enums.BillingRecordCalcTypes.RentalAmount
End Module
