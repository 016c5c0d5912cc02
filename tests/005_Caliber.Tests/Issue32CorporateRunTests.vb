Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Corporate accounting (issue 32, point 13): the corporate billing run (frmMCBRunBilling, as the billing records'
' Run opens it for the corporate accounting client) opens with no error box and, with two items ticked, Post passes
' its checks (the corporate transaction accounts, the corporate payee vendor, each client's code) and asks for the
' workflow level and posting date of the two invoices.
Public Class Issue32CorporateRunTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    <Fact>
    Public Sub BillingRun_TwoTickedItemsReachThePostingDialog()
        Dim shown As New List(Of String)
        Dim total As String = Nothing
        Sta.Run(Sub()
                    ' answers each modal window: the message boxes are noted, the workflow/date dialog is noted and cancelled
                    Dim closer As New Timer With {.Interval = 200}
                    AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(m) m.Modal).ToList().ForEach(
                        Sub(m)
                            shown.Add(If(TypeOf m Is CalveNix.frmSelectWFAndDate, "posting dialog", String.Join(" ", m.Controls.Cast(Of Control)().Select(Function(c) c.Text))))
                            m.Close()
                        End Sub)
                    closer.Start()
                    Using f As New CalveNix.frmMCBRunBilling(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, SharedObjects.Globals.gUsr, Nothing, 3, True)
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
        Assert.Equal({"posting dialog"}, shown)
        Assert.Contains("2,150.00", total)
    End Sub
End Class
