Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Corporate accounting (issue 32, point 13): the corporate billing run (frmMCBRunBilling, as the billing records'
' Run opens it for the corporate accounting client) opens with no error box and, with two items ticked, Post passes
' its checks (the corporate transaction accounts, the corporate payee vendor, each client's code), asks for the
' workflow level and posting date and writes one invoice of each client to the corporate payee and its charge in the
' corporate client's books.
Public Class Issue32CorporateRunTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        ' a settings folder of its own, with one temp folder for the invoice's RTF and PDF
        Common_Objects.Globals.gmUserSettingsPath = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString(), "temp")).Parent.FullName & "/"
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    <Fact>
    Public Sub BillingRun_PostsTheTwoTickedItems()
        Dim shown As New List(Of String)
        Dim total As String = Nothing
        Sta.Run(Sub()
                    ' answers each modal window: the message boxes are noted and closed, the workflow/date dialog is noted and confirmed
                    Dim closer As New Timer With {.Interval = 200}
                    AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(m) m.Modal AndAlso Not TypeOf m Is Common_Objects.frmStatusComplex).ToList().ForEach(
                        Sub(m)
                            shown.Add(If(TypeOf m Is CalveNix.frmSelectWFAndDate, "posting dialog", m.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(m)))
                            If TypeOf m Is CalveNix.frmSelectWFAndDate Then m.DialogResult = DialogResult.OK Else m.Close()
                        End Sub)
                    closer.Start()
                    Using f As New CalveNix.frmMCBRunBilling(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, SharedObjects.Globals.gUsr, Caliber.Globals.gCore, 3, True)
                        f.Show()
                        Dim items = CType(CType(GetType(CalveNix.frmMCBRunBilling).GetField("dgItems", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                        For Each r As DataRow In items.Rows
                            r("Selected") = True
                        Next
                        GetType(CalveNix.frmMCBRunBilling).GetMethod("UpdateTotalsLabels", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
                        total = f.Controls.Find("lblTotalAmount", True).Select(Function(c) c.Text).FirstOrDefault()
                        GetType(CalveNix.frmMCBRunBilling).GetMethod("btnSave_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
                    End Using
                    closer.Stop()
                End Sub)
        Assert.Equal({"posting dialog", "Process completed correctly."}, shown)
        Assert.Contains("2,150.00", total)
        Dim er As String = "", posted As New DataTable, invoices As New DataTable
        Assert.True(mDB.Data.SelectFillTable("SELECT ClientID, UnitAccountID, Amount FROM ARTransactions WHERE RefundInvoiceID > 0 ORDER BY UnitAccountID", posted, er, ""), er)
        Assert.Equal({"3 -2 900", "3 -1 1250"}, posted.Rows.Cast(Of DataRow)().Select(Function(r) $"{r(0)} {r(1)} {CDec(r(2)):0}").ToArray())
        Assert.True(mDB.Data.SelectFillTable("SELECT i.ClientID, v.VendorCode, i.Amount FROM Invoices i JOIN Vendors v ON v.VendorID = i.PayeeID WHERE v.CorporateAccountingPayee ORDER BY i.ClientID", invoices, er, ""), er)
        Assert.Equal({"1 LPM 1250", "2 LPM 900"}, invoices.Rows.Cast(Of DataRow)().Select(Function(r) $"{r(0)} {r(1)} {CDec(r(2)):0}").ToArray())
    End Sub
End Class
