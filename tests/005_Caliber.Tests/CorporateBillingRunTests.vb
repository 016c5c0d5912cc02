Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Corporate accounting: the corporate billing run (frmMCBRunBilling, as the billing records'
' Run opens it on the company dashboard of the rental client chosen in the tree: for the corporate accounting client)
' opens with no error box and, with two items ticked, Post passes
' its checks (the corporate transaction accounts, the corporate payee vendor, each client's code), asks for the
' workflow level and posting date and writes one invoice of each client to the corporate payee and its charge in the
' corporate client's books.
Public Class CorporateBillingRunTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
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
                    ' the run's two items are ticked and posted; the closer answers each modal window over it: the message boxes are noted and closed, the workflow/date dialog is noted and confirmed
                    Dim closer As New Timer With {.Interval = 200}, runner As New Timer With {.Interval = 200}
                    AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(m) m.Visible AndAlso m.Modal AndAlso Not m.InvokeRequired AndAlso Not TypeOf m Is CalveNix.frmMCBRunBilling AndAlso Not TypeOf m Is Common_Objects.frmStatusComplex AndAlso Not TypeOf m Is Common_Objects.frmStatus).ToList().ForEach(
                        Sub(m)
                            shown.Add(If(TypeOf m Is CalveNix.frmSelectWFAndDate, "posting dialog", m.GetType().GetField("msgbox_text", Any)?.GetValue(m)))
                            If TypeOf m Is CalveNix.frmSelectWFAndDate Then m.DialogResult = DialogResult.OK Else m.Close()
                        End Sub)
                    AddHandler runner.Tick, Sub()
                                                ' the run window of this test once it is shown with its items listed
                                                Dim f = Application.OpenForms.OfType(Of CalveNix.frmMCBRunBilling)().FirstOrDefault(Function(x) x.Visible AndAlso Not x.InvokeRequired)
                                                Dim items = If(f Is Nothing, Nothing, TryCast(CType(GetType(CalveNix.frmMCBRunBilling).GetField("dgItems", Any).GetValue(f), DevExpress.XtraGrid.GridControl).DataSource, DataTable))
                                                If items Is Nothing OrElse items.Rows.Count = 0 Then Exit Sub
                                                runner.Stop()
                                                For Each r As DataRow In items.Rows
                                                    r("Selected") = True
                                                Next
                                                GetType(CalveNix.frmMCBRunBilling).GetMethod("UpdateTotalsLabels", Any).Invoke(f, Nothing)
                                                total = f.Controls.Find("lblTotalAmount", True).Select(Function(c) c.Text).FirstOrDefault()
                                                Click(f, "btnSave")
                                                f.Close()
                                            End Sub
                    Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Using tv As New Caliber.frmDXMainTreeView(), host As New Form()
                        tv.uAdmin = New Caliber.ucAdmin()
                        host.Controls.Add(tv.uAdmin)
                        host.Show()
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        tv.LoadControl()
                        If CType(GetType(Caliber.frmDXMainTreeView).GetProperty("tsbShowHideInactiveClients", Any).GetValue(tv), DevExpress.XtraBars.BarButtonItem).Caption = "Show Inactive Clients" Then
                            Click(tv, "tsbShowHideInactiveClients")
                        End If
                        Dim tree = CType(GetType(Caliber.frmDXMainTreeView).GetProperty("tvMain", Any).GetValue(tv), DevExpress.XtraTreeList.TreeList)
                        tree.FocusedNode = tree.Nodes(0).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().First(Function(n) TypeOf n.Tag Is Common_Objects.Client AndAlso CType(n.Tag, Common_Objects.Client).ClientID = 2)
                        Dim company = Assert.IsType(Of Caliber.ucCompany)(Caliber.Globals.gCore.CurrentDashboard)
                        Sta.WaitForToolWindowWorkers(company)
                        Dim records = GetType(Caliber.ucCompany).GetProperty("fBR", Any).GetValue(company)
                        closer.Start()
                        runner.Start()
                        Click(records, "bbiRun")
                        closer.Stop()
                    End Using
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
