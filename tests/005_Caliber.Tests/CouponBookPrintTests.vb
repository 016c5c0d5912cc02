Imports System.Windows.Forms
Imports Xunit

' A coupon book: Send Coupon Book on a home's transaction account (frmTransactionAccount) or a rental unit's
' (frmRentalUnitTransactionAccount), opened from the Accounting Summary, printed with the default coupon layout to the
' default printer, the print queue of services.sh.
' With the stand-in services up (a printer among them), a run of its own (.ci/test: the trait Needs=services).
<Trait("Needs", "services")>
Public Class CouponBookPrintTests
    Implements IClassFixture(Of LocalDatabase), IClassFixture(Of StandInServices)

    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mQueue As StandInServices

    Public Sub New(db As LocalDatabase, queue As StandInServices)
        mDB = db
        mQueue = queue
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    ' Each coupon (a 6.0625-inch picture) is drawn in its slot of the page, 6.19 inches wide, so the amount and date
    ' at its right lie on the page.
    <Fact>
    Public Sub CouponBook_DrawsEachCouponInItsSlot()
        AssertCouponsInSlots(PrintCouponBook(Of Caliber.frmTransactionAccount)(
            Sub(summary)
                Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1})
                Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(1)
                Caliber.Globals.gCore.CurrentUnitAccount.Unit = New Common_Objects.Unit(1)
                summary.SelectUnitAccount()
                summary.OpenAccount(1)
            End Sub))
    End Sub

    ' The rental ledger's coupon book (Harbor View Rentals, HVR-0101's account as the rental owner list gives it, without
    ' its unit): its coupons are printed, each in its slot.
    <Fact>
    Public Sub RentalCouponBook_DrawsEachCouponInItsSlot()
        AssertCouponsInSlots(PrintCouponBook(Of Caliber.frmRentalUnitTransactionAccount)(
            Sub(summary)
                Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 2))
                Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(4)
                summary.SelectUnitAccount()
                Dim grid = CType(Member(summary, "dgMain"), ControlsLib.DJDataGridView)
                grid.SelectRow(grid.AllRows(0))
                Click(summary, "bbiView")
            End Sub))
    End Sub

    ' Saves a default coupon layout, opens an account's ledger (form T) from the Accounting Summary as OPEN does, sends
    ' its coupon book to the printer and returns the pictures of the pages printed.
    Private Function PrintCouponBook(Of T As Form)(open As Action(Of Caliber.frmUnitAccountTransactionAccounts)) As String()()
        Dim before = mQueue.Printed
        Sta.Run(Sub()
                    ' Coupon Layouts: <new>, named at its prompt; 6.0625 x 2.75, Default ticked; Save.
                    Using layouts As New Caliber.frmCouponLayout(), namer = Answer(Sub(d)
                                                                                      For Each box In d.Controls.OfType(Of TextBox)() : box.Text = "Book coupon" : Next
                                                                                      Answer()
                                                                                  End Sub)
                        layouts.Show()
                        layouts.cboCouponSettings.SelectedIndex = 0
                        layouts.cboCoupDimensions.SelectedIndex = 0
                        layouts.chkDefault.Checked = True
                        layouts.btnSave.PerformClick()
                    End Using
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Dim sent As Boolean = False
                    Using host As New Form(), summary As New Caliber.frmUnitAccountTransactionAccounts(),
                          answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub()
                                                      Array.ForEach(Application.OpenForms.OfType(Of Common_Objects.frmStatus)().Where(Function(f) f.Visible).ToArray(), Sub(f) f.Close())
                                                      Dim options = Application.OpenForms.OfType(Of Caliber.frmCouponOptions)().FirstOrDefault(Function(f) f.Visible)
                                                      If options IsNot Nothing Then Click(options, "btnProcess") : Return
                                                      Answer() ' a message, the print dialog: OK
                                                      Dim account = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                                                      If account Is Nothing Then Return
                                                      If sent Then account.Close() : Return
                                                      sent = True
                                                      account.BeginInvoke(Sub() Click(account, "tsbPrintCouponBook"))
                                                  End Sub
                        host.Controls.Add(summary)
                        host.Show()
                        open(summary)
                    End Using
                End Sub)
        Return StandInServices.WaitFor(Function() mQueue.Printed.Except(before).ToArray(), 1).SelectMany(Function(p) StandInServices.ImageList(p)).ToArray()
    End Function

    ' Columns: page num type width height ... object ID x-ppi y-ppi; a picture's width in inches is its width over its x-ppi.
    Private Shared Sub AssertCouponsInSlots(images As String()())
        Assert.NotEmpty(images)
        Assert.All(images, Sub(i) Assert.InRange(CInt(i(3)) / CInt(i(12)), 6.0, 6.2))
    End Sub
End Class
