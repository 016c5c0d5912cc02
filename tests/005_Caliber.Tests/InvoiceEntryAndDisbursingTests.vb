Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Payables jobs (invoice entry, memorized invoices, central disbursing, check images) through the program's own forms and classes, on the local database
' (db/setup.sh sample), behind the edition check as the other tests of this project.
Public Class InvoiceEntryAndDisbursingTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        GetType(AP___Invoice_Entry.frmInvoiceEntry).Assembly.GetType("AP___Invoice_Entry.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    ' A dialog the job opens is answered as a user does: the date and workflow pickers with their defaults, each message with OK.
    Private Shared Sub Answer()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
            Dim ok = f.Controls.Find("btnSave", True).Concat(f.Controls.Find("btnSelect", True)).OfType(Of Button)().FirstOrDefault()
            If ok Is Nothing Then ok = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso (b.Text = "OK" OrElse b.Text = "&OK" OrElse b.Text = "&Yes"))
            If ok IsNot Nothing Then
                ok.PerformClick()
            ElseIf f.AcceptButton IsNot Nothing Then
                f.AcceptButton.PerformClick()
            End If
        Next
    End Sub

    ' New Invoice Entry: choosing Willow Creek HOA lists the vendors it may use, with their payment types and terms, and
    ' its bank accounts by their shown names; choosing a vendor offers Check.
    <Fact>
    Public Sub InvoiceEntry_ListsTheClientsVendorsAndBankAccounts()
        Sta.Run(Sub()
                    Using f As New AP___Invoice_Entry.frmInvoiceEntry(AP___Invoice_Entry.frmInvoiceEntry.EntryType.Invoice, 0, 0, SharedObjects.Globals.gUsr, False, Nothing)
                        f.Show()
                        Dim clients = CType(f.GetType().GetProperty("cboClients", Any).GetValue(f), AP___Invoice_Entry.InvoiceEntryGridLookup)
                        Dim vendors = CType(f.GetType().GetProperty("cboVendors", Any).GetValue(f), AP___Invoice_Entry.InvoiceEntryGridLookup)
                        Dim banks = CType(f.GetType().GetProperty("cboBankGLAccounts", Any).GetValue(f), AP___Invoice_Entry.InvoiceEntryComboBox)
                        WaitFor(Function() clients.Properties.DataSource IsNot Nothing)
                        clients.EditValue = 1
                        WaitFor(Function() vendors.Properties.DataSource IsNot Nothing AndAlso banks.Items.Count > 0)
                        Dim listed = CType(vendors.Properties.DataSource, IEnumerable).Cast(Of APClasses.InvoiceEntry.Vendor)()
                        Assert.Equal({"Bright Spark Electric|0:0", "Greenway Landscaping|0:0"}, listed.Where(Function(v) v.Id <= 2).Select(Function(v) v.ShortName & "|" & v.PaymentTypesTerms).OrderBy(Function(x) x).ToArray())
                        Assert.Equal({"1000 - Operating Cash", "1010 - Reserve Cash", "1020 - Money Market"}, banks.Items.Cast(Of Common_Objects.ListItem)().Select(Function(i) i.Text).ToArray())
                        vendors.EditValue = 1
                        Dim methods = CType(f.GetType().GetProperty("cboPaymentMethods", Any).GetValue(f), ControlsLib.BMComboBox)
                        WaitFor(Function() methods.Text <> "")
                        Assert.Equal("Check", methods.Text)
                    End Using
                End Sub)
    End Sub

    ' Vendor line item codes in New Invoice Entry: a code Willow Creek HOA books for Greenway Landscaping (SaveVendorCodeDetails, as a
    ' work order's invoice keeps it), typed on a line of the vendor's invoice, fills the line's description, expense account and cost center.
    <Fact>
    Public Sub InvoiceEntry_VendorsLineItemCode_FillsTheLine()
        Dim er As String = ""
        Dim code = {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 1, "@VendorID"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 1, "@ClientID"),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, "MOW", "@Code"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, "Weekly mowing", "@Description"),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 8, "@ExpenseGLAccountID"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 1, "@CostCenterID"),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 1, "@UserID")}
        Assert.True(mDB.Data.ExecuteSP("[SaveVendorCodeDetails]", code, er), er)
        Sta.Run(Sub()
                    Using f As New AP___Invoice_Entry.frmInvoiceEntry(AP___Invoice_Entry.frmInvoiceEntry.EntryType.Invoice, 0, 0, SharedObjects.Globals.gUsr, False, Nothing)
                        f.Show()
                        Dim clients = CType(f.GetType().GetProperty("cboClients", Any).GetValue(f), AP___Invoice_Entry.InvoiceEntryGridLookup)
                        Dim vendors = CType(f.GetType().GetProperty("cboVendors", Any).GetValue(f), AP___Invoice_Entry.InvoiceEntryGridLookup)
                        Dim methods = CType(f.GetType().GetProperty("cboPaymentMethods", Any).GetValue(f), ControlsLib.BMComboBox)
                        WaitFor(Function() clients.Properties.DataSource IsNot Nothing)
                        clients.EditValue = 1
                        WaitFor(Function() vendors.Properties.DataSource IsNot Nothing)
                        vendors.EditValue = 1
                        WaitFor(Function() methods.Text <> "")
                        Dim view = CType(CType(f.GetType().GetProperty("dgILIS", Any).GetValue(f), ControlsLib.BMDataGridView).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                        view.FocusedRowHandle = 0
                        view.SetRowCellValue(0, view.Columns("Code"), "MOW")
                        Assert.Equal("Weekly mowing|8|1", view.GetRowCellValue(0, "Description") & "|" & view.GetRowCellValue(0, "Expense GL Account") & "|" & view.GetRowCellValue(0, "Cost Center"))
                    End Using
                End Sub)
    End Sub

    ' Memorized invoices: an invoice memorized from the entry form is listed by the Memorized Invoices window, and
    ' Generate Invoices makes a new invoice of it with its lines.
    <Fact>
    Public Sub MemorizedInvoice_IsListed_AndGenerateMakesIt()
        Dim d As CaliberData.Data = mDB.Data
        Dim inv As New APClasses.Invoice(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.ClientID = 1, .PayeeType = AlmeVo.Enums.ObjectTypes.Vendor, .PayeeID = 2,
            .InvoiceNumber = "MEM-101", .InvoiceDate = New Date(2026, 3, 2), .DueDate = New Date(2026, 4, 1), .PaymentGLAccountID1 = 1, .Recurring = True}
        For Each amount In {80D, 45D}
            inv.LineItems.Add(New APClasses.InvoiceLineItem(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.Description = "Light " & amount, .Amount = amount,
                .Quantity = 1, .UnitPrice = amount, .ExpenseGLAccountID = 8, .CostCenterID = 1, .PostingDate = inv.InvoiceDate})
        Next
        Dim er As String = ""
        Assert.True(inv.Save(er), er)
        Sta.Run(Sub()
                    Using f As New Caliber.frmRecurringInvoices(), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub() Answer()
                        f.Show()
                        Dim view = CType(f.dgMain.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                        WaitFor(Function() view.RowCount > 0)
                        Assert.Equal(1, view.RowCount)
                        GetType(Caliber.frmRecurringInvoices).GetMethod("btnGenerateInvoices_Click", Any).Invoke(f, {Nothing, EventArgs.Empty})
                    End Using
                End Sub)
        Dim made = mDB.Read("SELECT i.Amount, (SELECT count(*) FROM InvoiceLineItems l WHERE l.InvoiceID = i.InvoiceID) AS Lines FROM Invoices i " &
                            "WHERE i.PayeeID = 2 AND i.ClientID = 1 AND i.InvoiceID > ?", inv.InvoiceID)
        Assert.Equal({"125|2"}, made.Rows.Cast(Of DataRow)().Select(Function(r) CDec(r(0)).ToString("0") & "|" & r(1)).ToArray())
    End Sub

    ' Central disbursing: the window's pending transfers preview lists the two waiting payments by client with their
    ' amounts, and the pending payments and processed transfers windows open on what it loaded.
    <Fact>
    Public Sub CentralDisbursing_PreviewsThePendingTransfers_AndItsWindowsOpen()
        Sta.Run(Sub()
                    Using f As New Caliber.frmCentralDisbursing()
                        Dim loaded = CType(GetType(Caliber.frmCentralDisbursing).GetField("mDS", Any).GetValue(f), DataSet)
                        Using preview As New Caliber.frmCDTransferPreview(loaded, 0), payments As New Caliber.frmCDPayments(loaded), posted As New Caliber.frmPostedTransfers(loaded)
                            Assert.Equal({"Willow Creek HOA|$210.00", "Harbor View Rentals|$95.00"},
                                         preview.dgTransfers.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(1).Value & "|" & r.Cells(3).Value).ToArray())
                            posted.Show()
                        End Using
                    End Using
                    ' View Posted Checks: the viewer opens (its load waits on its status dialog) and lists the disbursing checks.
                    Using viewer As New Caliber.frmCDPaymentViewer()
                        viewer.Show()
                        Assert.Equal(mDB.Read("SELECT count(*) FROM Payments WHERE ClientID = -1").Rows(0)(0), CLng(viewer.dgMain.Rows.Count))
                    End Using
                End Sub)
    End Sub

    ' Check images: check 2001's check drawn for its invoice as the payments window draws those it doesn't print
    ' (CheckPrinting, silent) stores its check and stub images; Select in the Payment Viewer shows the stored check, not
    ' "Check Image Missing".
    <Fact>
    Public Sub CheckImage_StoredForThePayment_IsShownByThePaymentViewer()
        Dim shown As Bitmap = Nothing
        Sta.Run(Sub()
                    Using f As New Caliber.frmPaymentViewer(), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub()
                                                      For Each v In Application.OpenForms.OfType(Of Caliber.frmPaymentViewerDetails)().Where(Function(x) x.Visible).ToArray()
                                                          shown = New Bitmap(v.pbCheck.Image) : v.Close()
                                                      Next
                                                      Answer()
                                                  End Sub
                        f.Show()
                        f.chkCAll.Checked = True
                        f.rdAll.Checked = True
                        f.btnRefresh.PerformClick()
                        Dim row = f.dgMain.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CType(r.Tag, APClasses.Payment).CheckNumber = "2001")
                        Dim p = CType(row.Tag, APClasses.Payment), d As CaliberData.Data = mDB.Data
                        p.Invoices.Add(New APClasses.Invoice(mDB.Read("EXEC LoadInvoicesLinkedToPayment ?", p.PaymentID).Rows(0), d.ConnectionString, d.URL, d.ConnectionType, 1))
                        Dim client As New APClasses.ClientAccountCollection(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.ClientID = p.ClientID, .APBasis = p.APBasis}
                        Dim account As New APClasses.AccountPaymentCollection(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.ClientID = p.ClientID, .AccountID1 = p.PaymentGLAccountID1}
                        Assert.True(New APClasses.CheckPrinting(False, False, d.ConnectionString, d.URL, d.ConnectionType, 1).PrintCheck(p, account, client, True, "Invoice # BSE-1990", New PrintDialog()))
                        f.dgMain.ClearSelection()
                        row.Selected = True
                        f.btnSelect.PerformClick()
                    End Using
                End Sub)
        Dim stored = mDB.Read("SELECT ImageBLOB FROM PaymentImages i JOIN Payments p ON p.PaymentID = i.PaymentID WHERE p.CheckNumber = ? AND i.ImageType = 0", "2001")
        Using check As New Bitmap(New IO.MemoryStream(CType(stored.Rows.Cast(Of DataRow)().Single()(0), Byte())))
            Assert.Equal(check.Size, shown.Size)
            Assert.Equal(check.GetPixel(check.Width \ 4, check.Height \ 4), shown.GetPixel(check.Width \ 4, check.Height \ 4))
        End Using
    End Sub

    ' Payment Viewer opened for Willow Creek HOA: the association is chosen and its bank accounts are listed; with
    ' corporate accounting not allowed, Lakeside Corporate (a corporate-accounting client) is not offered.
    <Fact>
    Public Sub PaymentViewer_OpenedForAClient_ChoosesItAndListsItsAccounts()
        Dim allowed = Common_Objects.Globals.gMgmtCoAllowCorporateAccounting
        Dim willowCreek = CInt(mDB.Read("SELECT ClientID FROM Clients WHERE ClientCode = ?", "WCH").Rows(0)(0))
        Dim clients As String() = Nothing, chosen As String = Nothing, accounts As Integer = 0
        Try
            Common_Objects.Globals.gMgmtCoAllowCorporateAccounting = False
            Sta.Run(Sub()
                        Using f As New Caliber.frmPaymentViewer(willowCreek)
                            f.Show()
                            clients = f.cboClients.Items.Cast(Of Common_Objects.Client)().Select(Function(c) c.Name).ToArray()
                            chosen = CType(f.cboClients.SelectedItem, Common_Objects.Client)?.Name
                            accounts = f.cboAccounts.Items.Count
                        End Using
                    End Sub)
        Finally
            Common_Objects.Globals.gMgmtCoAllowCorporateAccounting = allowed
        End Try
        Assert.Contains("Harbor View Rentals", clients)
        Assert.DoesNotContain("Lakeside Corporate", clients)
        Assert.Equal("Willow Creek HOA", chosen)
        Assert.NotEqual(0, accounts)
    End Sub

    ' New Invoice Entry paid to an other payee of Willow Creek HOA: the payee's name typed into the other payee box picks that
    ' payee when the box is left, and the email button is offered for it.
    <Fact>
    Public Sub InvoiceEntry_OtherPayeeTypedByName_IsPicked_AndCanBeEmailed()
        Dim er As String = ""
        Dim payee = {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@PayeeID"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, AlmeVo.Enums.ObjectTypes.OtherPayee, "@PayeeType"),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, "Lakeside Water District", "@PayeeName"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 1, "@ClientID"),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, "5 Dam Rd", "@Address1"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, "", "@Address2"),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, "Springfield", "@City"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, "IL", "@State"),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, "62701", "@Zip"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, "", "@Country"),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 1, "@UserID"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, False, "@IsDeleted"),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)}
        Assert.True(mDB.Data.ExecuteSP("SaveOtherPayee", payee, er), er)
        Dim picked As String = Nothing, emailShown As Boolean
        Sta.Run(Sub()
                    Using f As New AP___Invoice_Entry.frmInvoiceEntry(AP___Invoice_Entry.frmInvoiceEntry.EntryType.Invoice, 0, 0, SharedObjects.Globals.gUsr, False, Nothing)
                        f.Show()
                        Dim clients = CType(f.GetType().GetProperty("cboClients", Any).GetValue(f), AP___Invoice_Entry.InvoiceEntryGridLookup)
                        Dim others = CType(f.GetType().GetProperty("cboOtherPayees", Any).GetValue(f), AP___Invoice_Entry.InvoiceEntryComboBox)
                        WaitFor(Function() clients.Properties.DataSource IsNot Nothing)
                        clients.EditValue = 1
                        WaitFor(Function() CInt(f.GetType().GetField("curClientID", Any).GetValue(f)) = 1 AndAlso Not CBool(f.GetType().GetField("bSelecting", Any).GetValue(f)))
                        CType(f.GetType().GetProperty("rdoOtherPayee", Any).GetValue(f), RadioButton).Checked = True
                        WaitFor(Function() others.Items.Cast(Of Object)().Any(Function(p) p.ToString() = "Lakeside Water District"))
                        others.Text = "Lakeside Water District"
                        GetType(Control).GetMethod("OnLeave", Any).Invoke(others, {EventArgs.Empty})
                        picked = If(others.SelectedItem Is Nothing, Nothing, others.SelectedItem.ToString())
                        emailShown = CType(f.GetType().GetProperty("bbiEmailVendor", Any).GetValue(f), DevExpress.XtraBars.BarButtonItem).Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    End Using
                End Sub)
        Assert.Equal("Lakeside Water District", picked)
        Assert.True(emailShown)
    End Sub

    ' Approving a batch of invoices (Save & Next) of a vendor that has since been made inactive: the save is refused with its
    ' message, and Next and Save & Next stay usable, so the approver can go on through the batch.
    <Fact>
    Public Sub ApprovalBatch_InactiveVendorsInvoice_RefusedSaveLeavesNextUsable()
        Dim d As CaliberData.Data = mDB.Data
        Dim er As String = ""
        ' The vendor as the vendor window leaves it once made inactive (stored directly: a vendor saved through the program tells
        ' every open entry window of this test run to reload its vendors).
        Dim vendorID As Integer = CInt(mDB.Read("INSERT INTO Vendors (CompanyName, VendorCode, IsActive) VALUES (?, ?, false) RETURNING VendorID", "Closed Pools Co", "CLOSED").Rows(0)(0))
        Dim ids As New ArrayList
        For Each number In {"CP-1", "CP-2"}
            Dim inv As New APClasses.Invoice(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.ClientID = 1, .PayeeType = AlmeVo.Enums.ObjectTypes.Vendor, .PayeeID = vendorID,
                .InvoiceNumber = number, .InvoiceDate = New Date(2026, 3, 2), .DueDate = New Date(2026, 4, 1), .PaymentGLAccountID1 = 1}
            inv.LineItems.Add(New APClasses.InvoiceLineItem(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.Description = "Pool check", .Amount = 60D,
                .Quantity = 1, .UnitPrice = 60D, .ExpenseGLAccountID = 8, .CostCenterID = 1, .PostingDate = inv.InvoiceDate})
            Assert.True(inv.Save(er), er)
            ids.Add(inv.InvoiceID)
        Next
        Dim buttons As String = Nothing
        Sta.Run(Sub()
                    Using f As New AP___Invoice_Entry.frmInvoiceEntry(0, 1, CInt(ids(0)), SharedObjects.Globals.gUsr, True, ids), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub() Answer()
                        f.Show()
                        Dim vendors = CType(f.GetType().GetProperty("cboVendors", Any).GetValue(f), AP___Invoice_Entry.InvoiceEntryGridLookup)
                        WaitFor(Function() vendors.SelectedItem IsNot Nothing AndAlso Not CBool(f.GetType().GetField("bSelecting", Any).GetValue(f)))
                        CType(f.GetType().GetProperty("btnSaveNext", Any).GetValue(f), Button).PerformClick()
                        buttons = CType(f.GetType().GetProperty("btnNext", Any).GetValue(f), Button).Enabled & "|" & CType(f.GetType().GetProperty("btnSaveNext", Any).GetValue(f), Button).Enabled
                    End Using
                End Sub)
        Assert.Equal("True|True", buttons)
    End Sub

    ' AP workflow: a stage saved with no name (the AP setup's save) is loaded back with its process, with an empty name.
    <Fact>
    Public Sub WorkflowStage_SavedWithNoName_LoadsWithItsProcess()
        Dim conn As New Caliber.Models.General.UserConnection(mDB.Data.ConnectionString, mDB.Data.URL, CInt(AlmeVo.Enums.ConnectionTypes.DirectOnly), 1, "manager", "pw", "Maria Lopez")
        Dim newID As Integer = 0, er As String = ""
        Assert.True(New APFunctions.SaveFunctionsBusiness(conn).SaveProcessStage(New APBusiness.Models.APWorkFlowStage With {.ProcessID = 45, .IsActive = True}, newID, er), er)
        Dim helper = New APEmptyClasses.Functions.CreateEmptyClass().GetEmptyErrorHelper()
        Dim stages = New APFunctions.LoadFunctionsBusiness(conn).LoadProcessStagesFromProcessID(45, helper)
        Assert.False(helper.SomethingWrong, helper.Message)
        Assert.Equal({newID & "|"}, stages.Select(Function(x) x.StageID & "|" & x.StageName).ToArray())
    End Sub
End Class
