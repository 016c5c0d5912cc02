Imports Xunit

' Coupon layouts: a new layout, as the coupon layout form makes it (its default items, drawn with the
' OCR-A face), saves with its items, and the layouts' loader reads them back.
Public Class CouponLayoutTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    <Fact>
    Public Sub NewCouponLayout_Save_KeepsItsDefaultItems()
        Dim layout As New Common_Objects.CouponSetting With {.Name = "Stub Coupon"}
        Dim er As String = ""
        Assert.True(layout.Save(er), er)
        Dim ds As New DataSet
        Assert.True(mDB.Data.SelectFill("EXEC LoadCouponSettings", "CS", ds, er), er)
        Dim saved = ds.Tables("CS").Rows.Cast(Of DataRow)().Single(Function(r) CStr(r("Name")) = "Stub Coupon")
        Dim types = Function(c As Common_Objects.CouponSetting) c.LayoutItems.Cast(Of Common_Objects.LayoutItem)().Select(Function(i) CInt(i.ItemType)).ToList()
        Assert.NotEmpty(types(layout))
        Assert.Subset(New HashSet(Of Integer)(types(New Common_Objects.CouponSetting(saved, True))), New HashSet(Of Integer)(types(layout)))
    End Sub
End Class
