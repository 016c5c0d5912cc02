Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Issue 46 sweep: a name added beside a member (an alias) must not take the member's name where the
' program shows a value by its name.
Public Class InvoiceViewerPaymentTypeTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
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

    ' Invoice Viewer: invoices paid by Avid and by Veltalix show those payment types, not the names
    ' added beside them (Electronic_Manual, VeltalixPayCard ...).
    <Fact>
    Public Sub InvoiceViewer_ShowsAvidAndVeltalixByTheirNames()
        Dim d As CaliberData.Data = mDB.Data
        For Each pt In {AlmeVo.Enums.PaymentTypes.Avid, AlmeVo.Enums.PaymentTypes.Veltalix}
            Dim inv As New APClasses.Invoice(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.ClientID = 1, .PayeeType = AlmeVo.Enums.ObjectTypes.Vendor, .PayeeID = 2,
                .InvoiceNumber = "L46-" & CInt(pt), .InvoiceDate = New Date(2026, 3, 2), .DueDate = New Date(2026, 4, 1), .PostingDate = New Date(2026, 3, 2), .PaymentGLAccountID1 = 1,
                .Received = True, .ReceivedDate = New Date(2026, 3, 2), .APPosted = True, .PaymentTypeID = pt}
            inv.LineItems.Add(New APClasses.InvoiceLineItem(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.Description = "Pool service", .Amount = 90D,
                .Quantity = 1, .UnitPrice = 90D, .ExpenseGLAccountID = 8, .CostCenterID = 1, .PostingDate = inv.InvoiceDate})
            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.APPosted)
            Dim er As String = ""
            Assert.True(inv.Save(er), er)
        Next
        Dim shown As String() = Nothing
        Sta.Run(Sub()
                    Caliber.Globals.gUserSettingsPath = IO.Path.GetTempPath()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), viewer As New Caliber.frmInvoiceViewer()
                        tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
                        host.Controls.Add(tv.uAdmin)
                        host.Show()
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        tv.LoadControl()
                        host.Controls.Add(viewer)
                        viewer.bbcboFilters.EditValue = "Posted to GL"
                        viewer.bbRefresh.PerformClick()
                        shown = viewer.dgMain.AllRows.Select(Function(r) CStr(CType(r.Tag, DataRow)("InvoiceNumber")) & "|" & CStr(CType(r.Tag, DataRow)("PaymentType"))).OrderBy(Function(x) x).ToArray()
                    End Using
                End Sub)
        Assert.Equal({"L46--10|Avid", "L46--9|Veltalix"}, shown)
    End Sub
End Class
