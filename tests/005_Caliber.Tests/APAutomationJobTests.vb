Imports System.Reflection
Imports Xunit

' The AP automation job (frmAPAutomation, opened by frmMain's APAutomationBarButtonItem) on the local
' database, behind the edition check as the other tests: the payments the program sent through an
' outside payment provider, with the invoices each pays.
Public Class APAutomationJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    ' Sample invoice GL-1002 (Willow Creek HOA owes Greenway Landscaping 300) paid through Veltalix by
    ' the program's payment post: the Veltalix payments view lists the payment, pending while no
    ' Veltalix batch holds it yet, with the invoice it pays.
    <Fact>
    Public Sub VeltalixPayment_PostedByTheProgram_IsListedPendingWithItsInvoice()
        Dim invoiceID As Long, er As String = ""
        Assert.True(mDB.Data.SelectScalarInteger("SELECT InvoiceID FROM Invoices WHERE InvoiceNumber = 'GL-1002'", invoiceID, er), er)
        Dim entry As New APApplicationLayer.APInvoiceEntry(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1, "manager", "", "manager")
        Dim payment = entry.GetPayment(1, 1, 1, 1, Date.Today, {CInt(invoiceID)}, AlmeVo.Enums.ObjectTypes.Vendor)
        payment.PaymentType = AlmeVo.Enums.PaymentTypes.Veltalix
        entry.PostPayment(payment, False)

        Caliber.Globals.gMgmtCO.AllowVeltalixPayAutomation = True
        Sta.Run(Sub()
                    Using f As New Caliber.frmAPAutomation()
                        Dim t As Type = GetType(Caliber.frmAPAutomation)
                        ' The date filter as the form's Load sets it: from a month ago to today.
                        CType(t.GetField("_dateFilterFrom_DateEdit", Any).GetValue(f), DevExpress.XtraEditors.DateEdit).DateTime = Date.Today.AddMonths(-1)
                        CType(t.GetField("_dateFilterTo_DateEdit", Any).GetValue(f), DevExpress.XtraEditors.DateEdit).DateTime = Date.Today
                        t.GetMethod("SelectVeltalixPaymentGroup", Any).Invoke(f, {True, Nothing})
                        Dim grid = CType(t.GetField("_dataView_GridControl", Any).GetValue(f), DevExpress.XtraGrid.GridControl)
                        Dim listed = Assert.Single(CType(grid.DataSource, List(Of APClasses.VeltalixBatchPayments)))
                        Assert.Equal(payment.PaymentID, listed.PaymentId)
                        Assert.Equal(0, listed.BatchId)
                        Assert.Equal("PENDING", listed.PaymentStatus)
                        Assert.Equal(300.0, listed.Amount)
                        Assert.Equal("GL-1002", listed.InvoiceNumbers)
                        Assert.Equal({"GL-1002|300"}, listed.Invoices.Select(Function(i) i.InvoiceNumber & "|" & i.Amount).ToArray())
                    End Using
                End Sub)
    End Sub
End Class
