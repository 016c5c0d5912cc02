''' <summary>
''' Holds one coupon's date, amount and statement frequency, all freely settable, and orders coupons
''' by CouponDate alone so that a sort arranges them by date in ascending order.
''' </summary>
Public Class CouponObject : Implements IComparable
    Private mDate As Date
    Private mAmount As Decimal
    Private mFrequency As AlmeVo.Enums.StatementFrequencies


    Public Property CouponDate() As Date
        Get
            Return mDate
        End Get
        Set(ByVal Value As Date)
            mDate = Value
        End Set
    End Property

    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal Value As Decimal)
            mAmount = Value
        End Set
    End Property

    Public Property Frequency() As AlmeVo.Enums.StatementFrequencies
        Get
            Return mFrequency
        End Get
        Set(ByVal Value As AlmeVo.Enums.StatementFrequencies)
            mFrequency = Value
        End Set
    End Property

    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        ' Equal dates compare as 0 whatever the amounts; passing Nothing or an object that is not
        ' a CouponObject throws.
        Return Date.Compare(mDate, CType(obj, CouponObject).CouponDate)
    End Function
End Class
