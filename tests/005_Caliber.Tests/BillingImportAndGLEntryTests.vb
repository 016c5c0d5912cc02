Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Jobs that rest on payment types, invoice statuses and GL sources: billing import options, the invoice viewer's
' statuses, the GL viewer's edit and reverse and the journal entry batch, through the program's own forms on the
' sample book.
Public Class BillingImportAndGLEntryTests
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

    ' Import Billing Records > options: the payment type offered as 8, the value the options save, is
    ' System Credit (the list's value is the name's position in the enum's names).
    <Fact>
    Public Sub BillingImportOptions_OfferSystemCreditAsItsOwnValue()
        Dim ds As New DataSet
        ds.Tables.Add("Clients").Columns.AddRange({New DataColumn("ClientID", GetType(Integer)), New DataColumn("ClientName"), New DataColumn("ClientCode")})
        Using f As New Caliber.frmBillingRecordImportOptions("", New Caliber.BillingRecordImportOptions(), 0, ds)
            Dim cbo = f.GetType().GetField("_cmbPaymentType", Any).GetValue(f)
            Dim text As String = Nothing
            For Each it In cbo.Items
                If CInt(it.Value) = CInt(AlmeVo.Enums.PaymentTypes.SystemCredit) Then text = it.Text : Exit For
            Next
            Assert.Equal("System Credit", text)
        End Using
    End Sub

    ' Invoice Viewer, filter "Posted to GL": an invoice posted to GL and not yet approved is listed with
    ' its status "Posted to GL" (the viewer's rows carry PostedToGL for it).
    <Fact>
    Public Sub InvoiceViewer_ShowsAPostedInvoicesStatus()
        Dim d As CaliberData.Data = mDB.Data
        Dim inv As New APClasses.Invoice(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.ClientID = 1, .PayeeType = AlmeVo.Enums.ObjectTypes.Vendor, .PayeeID = 2,
            .InvoiceNumber = "ELEC-301", .InvoiceDate = New Date(2026, 3, 2), .DueDate = New Date(2026, 4, 1), .PostingDate = New Date(2026, 3, 2), .PaymentGLAccountID1 = 1,
            .Received = True, .ReceivedDate = New Date(2026, 3, 2), .APPosted = True}
        inv.LineItems.Add(New APClasses.InvoiceLineItem(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.Description = "Pool service", .Amount = 90D,
            .Quantity = 1, .UnitPrice = 90D, .ExpenseGLAccountID = 8, .CostCenterID = 1, .PostingDate = inv.InvoiceDate})
        inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.APPosted)
        Dim er As String = ""
        Assert.True(inv.Save(er), er)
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
                        shown = viewer.dgMain.AllRows.Select(Function(r) CStr(CType(r.Tag, DataRow)("InvoiceNumber")) & "|" & CStr(CType(r.Tag, DataRow)("StatusString"))).ToArray()
                    End Using
                End Sub)
        Assert.Equal({"ELEC-301|Posted to GL"}, shown)
    End Sub

    ' Chart of accounts > View (frmGLViewer) on Harbor View Rentals' 1000 Operating Cash: a GL row
    ' (Source GL, "Check 2001") lets an accounting user edit, reverse and copy it, as the viewer means
    ' for GL and other-deposit entries.
    <Fact>
    Public Sub GLViewer_LetsAGLEntryBeEditedAndReversed()
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill("EXEC LoadChartOfAccountsWithFY 2", "Accounts", ds, er), er)
        Dim acct As New Common_Objects.Account(ds.Tables("Accounts").Select("AccountNumber = '1000'")(0), mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType)
        Dim client As New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 2)
        Dim enabled As Boolean() = Nothing
        SharedObjects.Globals.gUsr.AddProp("Accounting Administrator") ' the role the viewer lets edit journal entries
        Sta.Run(Sub()
                    Caliber.Globals.gUserSettingsPath = IO.Path.GetTempPath()
                    Using f As New Caliber.frmGLViewer()
                        f.LoadForm(acct, client, True, Drawing.Point.Empty, New Drawing.Size(1000, 600))
                        Dim grid = CType(f.GetType().GetField("_dgMainGL", Any).GetValue(f), ControlsLib.DJDataGridView)
                        grid.SelectRow(grid.AllRows.First(Function(r) CStr(CType(r.Tag, DataRow)("Description")).StartsWith("Check 2001")))
                        enabled = {f.bbiEdit.Enabled, f.bbiReverse.Enabled, f.bbiCopyToJE.Enabled}
                    End Using
                End Sub)
        Assert.Equal({True, True, True}, enabled)
    End Sub

    ' Enter Journal Entry Batch (frmMultiJEs): the Client list of the grid's new row offers the active clients; a batch of a
    ' Willow Creek HOA entry (1000 Operating Cash debit, 5000 Landscaping credit) and a Harbor View Rentals one, each client
    ' picked in a new row, posts each line in its client's books as a GL journal entry (Source GL), the source the GL
    ' viewer shows as "GL" and lets edit and reverse.
    <Fact>
    Public Sub JournalEntryBatch_PostsItsLinesAsGLEntries()
        Sta.Run(Sub()
                    Using f As New Caliber.frmMultiJEs(), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub()
                                                      For Each d As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                                          d.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso {"OK", "Yes"}.Contains(b.Text.Replace("&", "")))?.PerformClick()
                                                      Next
                                                  End Sub
                        f.Show()
                        Application.DoEvents()
                        Dim grid = CType(f.GetType().GetField("_dgMain", Any).GetValue(f), DataGridView)
                        Dim clients = CType(grid.Rows(grid.NewRowIndex).Cells(0), DataGridViewComboBoxCell).Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToArray()
                        Assert.Equal({"Harbor View Rentals", "Lakeside Corporate", "Willow Creek HOA"}, clients)
                        Dim typeIn = Sub(row As Integer, col As Integer, value As String)
                                         grid.CurrentCell = grid.Rows(row).Cells(col)
                                         grid.BeginEdit(True)
                                         If TypeOf grid.EditingControl Is ComboBox Then CType(grid.EditingControl, ComboBox).SelectedItem = value Else grid.EditingControl.Text = value
                                         grid.EndEdit()
                                         Application.DoEvents()
                                     End Sub
                        For Each line In {({"Willow Creek HOA", "5000 - Landscaping", "", "125"}), ({"Willow Creek HOA", "1000 - Operating Cash", "125", ""}),
                                          ({"Harbor View Rentals", "5200 - Repairs and Maintenance", "", "80"}), ({"Harbor View Rentals", "1000 - Operating Cash", "80", ""})}
                            Dim r = grid.NewRowIndex
                            typeIn(r, 0, line(0))
                            typeIn(r, 2, line(1))
                            If line(2) <> "" Then typeIn(r, 3, line(2)) Else typeIn(r, 4, line(3))
                            typeIn(r, 5, "Gate repair")
                            typeIn(r, 6, "1 - Operating")
                        Next
                        CType(f.GetType().GetField("_btnSave", Any).GetValue(f), Button).PerformClick()
                        Application.DoEvents()
                    End Using
                End Sub)
        Dim posted = mDB.Read("SELECT g.ClientID, a.AccountNumber, g.Source FROM GeneralLedger g JOIN Accounts a ON a.AccountID = g.AccountID WHERE g.Description = ? ORDER BY 1, 2", "Gate repair")
        Assert.Equal({"1|1000|2", "1|5000|2", "2|1000|2", "2|5200|2"}, posted.Rows.Cast(Of DataRow)().Select(Function(r) r(0) & "|" & r(1) & "|" & r(2)).ToArray())
    End Sub
End Class
