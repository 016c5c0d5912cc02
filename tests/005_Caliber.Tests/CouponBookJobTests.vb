Imports Xunit

' Coupon books (a homeowner's Send Coupon Book, letters with a coupon): each coupon is drawn by the association's
' coupon layout (a new layout's default items) as a picture; the program goes on after the books are drawn and the
' collector has finalized what drawing them left (a Graphics left undisposed on a coupon bitmap is finalized after the
' bitmap is gone, and libgdiplus ends the process there).
Public Class CouponBookJobTests
    Implements IClassFixture(Of LocalDatabase)

    Public Sub New(db As LocalDatabase)
        Common_Objects.Globals.DT = db.Data
    End Sub

    <Fact>
    Public Sub TwoCouponBooks_AreDrawn_AndTheProgramGoesOn()
        Dim layout As New Common_Objects.CouponSetting()
        Dim pictures As New List(Of Byte())
        For Each account In {"WCH-0001", "WCH-0002"}
            For coupon = 1 To 4
                pictures.Add(layout.GetCouponImageBytesForTemplate(account, "$150.00", $"{coupon * 3 - 2}/1/2027", "$175.00", $"{coupon * 3 - 2}/16/2027", "PO Box 412", "12 Willow Ln",
                                                        "12 Willow Ln", "0412", "Willow Creek HOA", "", "James Carter", coupon.ToString("0000"), "12 Willow Ln", False, 0, 0,
                                                        "Willow Creek HOA", "", AlmeVo.Enums.ScanLineTypes.ClassicResidential, AlmeVo.Enums.CouponSizes.Small))
            Next
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Next
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Assert.Equal(8, pictures.Count)
        Assert.All(pictures, Sub(p) Assert.True(p.Length > 0))
    End Sub
End Class
