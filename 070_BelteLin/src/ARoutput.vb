''' <summary>The base of the AR output writers (coupon files); ClientCouponOutput derives from it.</summary>
Public MustInherit Class ARoutput
End Class
