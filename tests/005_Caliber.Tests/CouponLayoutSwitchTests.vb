Imports System.Windows.Forms
Imports Xunit

' Coupon Layouts (frmCouponLayout): moving between layouts of different coupon sizes, then saving one, as the manager
' signed in.
Public Class CouponLayoutSwitchTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    ' Each field of the stored layout with its place: type, left, top.
    Private Function Places(layoutID As Integer) As String()
        Dim er As String = "", ds As New DataSet
        Assert.True(mDB.Data.SelectFill("EXEC LoadCouponSettings", "CS", ds, er), er)
        Dim layout As New Common_Objects.CouponSetting(ds.Tables("CS").Rows.Cast(Of DataRow)().Single(Function(r) CInt(r("CouponSettingID")) = layoutID), True)
        Return layout.LayoutItems.Cast(Of Common_Objects.LayoutItem)().Select(Function(i) CInt(i.ItemType) & "|" & i.Location.X & "|" & i.Location.Y).OrderBy(Function(s) s).ToArray()
    End Function

    Private Shared Sub Pick(f As Caliber.frmCouponLayout, name As String)
        f.cboCouponSettings.SelectedItem = f.cboCouponSettings.Items.OfType(Of Common_Objects.CouponSetting)().Single(Function(c) c.Name = name)
    End Sub

    ' A layout with a stub is picked, the size set to 6.0625 x 2.75, the plain layout picked, then the stub layout again
    ' and saved at its own size: each of its fields, the stub's among them, is where it was.
    <Fact>
    Public Sub CouponLayouts_AStubLayoutSavedAfterMovingBetweenSizes_KeepsItsFieldsInPlace()
        Dim er As String = ""
        Dim stub As New Common_Objects.CouponSetting With {.Name = "Stub coupon", .CouponDimensions = AlmeVo.Enums.CouponSizes.SmallWithStub}
        Assert.True(stub.Save(er), er)
        Dim plain As New Common_Objects.CouponSetting With {.Name = "Plain coupon", .CouponDimensions = AlmeVo.Enums.CouponSizes.Small}
        Assert.True(plain.Save(er), er)
        Dim before = Places(stub.ID)
        Sta.Run(Sub()
                    Using f As New Caliber.frmCouponLayout, closer As New Timer With {.Interval = 200, .Enabled = True}
                        AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal).ToList().ForEach(Sub(d) d.Close())
                        f.Show()
                        Pick(f, "Stub coupon")
                        f.cboCoupDimensions.SelectedIndex = 0
                        Pick(f, "Plain coupon")
                        Pick(f, "Stub coupon")
                        f.btnSave.PerformClick()
                    End Using
                End Sub)
        Assert.Equal(before, Places(stub.ID))
    End Sub

    ' The same in the statement coupon layouts (frmStatementLayouts): the stub layout saved after the moves keeps
    ' each of its fields, the stub's among them, where it was.
    <Fact>
    Public Sub StatementLayouts_AStubLayoutSavedAfterMovingBetweenSizes_KeepsItsFieldsInPlace()
        Dim er As String = ""
        Dim stub As New Common_Objects.CouponSetting With {.Name = "Statement stub coupon", .CouponDimensions = AlmeVo.Enums.CouponSizes.SmallWithStub}
        Assert.True(stub.Save(er), er)
        Dim plain As New Common_Objects.CouponSetting With {.Name = "Statement plain coupon", .CouponDimensions = AlmeVo.Enums.CouponSizes.Small}
        Assert.True(plain.Save(er), er)
        Dim before = Places(stub.ID)
        Sta.Run(Sub()
                    Using f As New Caliber.frmStatementLayouts, closer As New Timer With {.Interval = 200, .Enabled = True}
                        AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal).ToList().ForEach(Sub(d) d.Close())
                        f.Show()
                        Dim pick = Sub(name As String) f.cboCouponSettings.SelectedItem = f.cboCouponSettings.Items.OfType(Of Common_Objects.CouponSetting)().Single(Function(c) c.Name = name)
                        pick("Statement stub coupon")
                        f.cboCoupDimensions.SelectedIndex = 0
                        pick("Statement plain coupon")
                        pick("Statement stub coupon")
                        f.btnSave.PerformClick()
                    End Using
                End Sub)
        Assert.Equal(before, Places(stub.ID))
    End Sub
End Class
