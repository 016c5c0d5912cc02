' Drives the payables classes and forms against the shared local database fixture, one class per
' area: invoices, vendors and 1099 adjustments, vendor credits, the invoice entry form and its
' dialogs, its settings file, and its payment methods and save. Data objects are built from the
' fixture's connection string, URL and connection type with user 1, saved, then read back through
' the same stored procedures the forms use, and expected names and totals come from the fixture's
' sample book. Form tests run on an STA thread through RunOnSta, reach private controls and fields
' by reflection, and close modal boxes from a timer so a message box cannot block the test.
Imports System.Data
Imports APClasses
Imports System.Windows.Forms
Imports Xunit

' AP invoice entry on the local database: an invoice with lines coded to GL accounts and cost
' centers, saved through the program's Invoice class, read back as the entry form reads it
' (LoadInvoiceFromID, LoadInvoiceLineItems), then approved.
Public Class PayablesInvoiceJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    ''' <summary>
    ''' xUnit builds a new instance per test, so the globals and the current user are set again
    ''' before each test; every class in this file does the same.
    ''' </summary>
    Public Sub New(db As LocalDatabase)
        mDB = db
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ''' <summary>
    ''' Builds an unsaved invoice for client 1 paid to vendor 1 from account 1, with two lines of
    ''' 300 and 45.5 (345.5 in all) coded to expense accounts 8 and 9 and cost centers 1 and 2. Each
    ''' test passes its own invoice number, since the class's tests share one database.
    ''' </summary>
    Private Function NewInvoice(number As String) As Invoice
        Dim d As CaliberData.Data = mDB.Data
        Dim inv As New Invoice(d.ConnectionString, d.URL, d.ConnectionType, 1)
        inv.ClientID = 1
        inv.PayeeType = AlmeVo.Enums.ObjectTypes.Vendor
        inv.PayeeID = 1
        inv.InvoiceNumber = number
        inv.InvoiceDate = New Date(2026, 3, 2)
        inv.DueDate = New Date(2026, 4, 1)
        inv.PaymentGLAccountID1 = 1
        For Each line In {New With {.Desc = "Mowing", .Amount = 300D, .Account = 8, .CC = 1}, New With {.Desc = "Pond pump power", .Amount = 45.5D, .Account = 9, .CC = 2}}
            Dim li As New InvoiceLineItem(d.ConnectionString, d.URL, d.ConnectionType, 1)
            li.Description = line.Desc
            li.Amount = line.Amount
            li.Quantity = 1
            ' Quantity 1 with the amount as unit price keeps quantity times price equal to the
            ' line amount.
            li.UnitPrice = line.Amount
            li.ExpenseGLAccountID = line.Account
            li.CostCenterID = line.CC
            ' Each line carries the invoice date as its own posting date.
            li.PostingDate = inv.InvoiceDate
            inv.LineItems.Add(li)
        Next
        Return inv
    End Function

    ''' <summary>
    ''' Reloads an invoice the way the entry form does: the header row from LoadInvoiceFromID into
    ''' table "Inv" and its lines from LoadInvoiceLineItems into "ILI", then builds the Invoice from
    ''' the first header row and one InvoiceLineItem per line row. The ID is written into the EXEC
    ''' text, and a failing call stops the test with its error text.
    ''' </summary>
    Private Function Reload(id As Integer) As Invoice
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill("EXEC LoadInvoiceFromID " & id, "Inv", ds, er), er)
        Assert.True(mDB.Data.SelectFill("EXEC LoadInvoiceLineItems " & id, "ILI", ds, er), er)
        Dim d As CaliberData.Data = mDB.Data
        Dim inv As New Invoice(ds.Tables("Inv").Rows(0), d.ConnectionString, d.URL, d.ConnectionType, 1)
        For Each r As DataRow In ds.Tables("ILI").Rows
            inv.LineItems.Add(New InvoiceLineItem(d.ConnectionString, d.URL, d.ConnectionType, 1, r))
        Next
        Return inv
    End Function

    <Fact>
    Public Sub SavingAnInvoice_WritesHeaderAndCodedLines_ThatTheEntryFormLoadsBack()
        Dim inv As Invoice = NewInvoice("PJ-100")
        Dim er As String = ""
        Assert.True(inv.Save(er), er)
        ' Save fills InvoiceID with the new row's ID, which must lie above 2.
        Assert.True(inv.InvoiceID > 2)

        Dim back As Invoice = Reload(inv.InvoiceID)
        ' ClientName and APAccountID were never set by NewInvoice; the reloaded header is expected
        ' to carry them from the database.
        Assert.Equal("PJ-100|1|Willow Creek HOA|4", back.InvoiceNumber & "|" & back.PayeeID & "|" & back.ClientName & "|" & back.APAccountID)
        ' Amount was never set either; it comes back as the sum of the lines, 300 + 45.5 = 345.5.
        Assert.Equal(345.5D, back.Amount)
        ' The "0.##" format drops trailing zeros, so 300 is written "300" and 45.5 "45.5".
        Assert.Equal({"Mowing 300 8 1", "Pond pump power 45.5 9 2"},
                     back.LineItems.Cast(Of InvoiceLineItem).Select(Function(l) l.Description & " " & l.Amount.ToString("0.##") & " " & l.ExpenseGLAccountID & " " & l.CostCenterID).ToArray())
        ' On an unpaid invoice each line's remaining balance equals its amount, so the balances
        ' also add up to 345.5.
        Assert.Equal(345.5D, back.LineItems.Cast(Of InvoiceLineItem).Sum(Function(l) CDec(l.RemainingBalance)))
    End Sub

    <Fact>
    Public Sub ApprovingAnInvoice_RecordsTheApproverAndTheFlag()
        ' The approval is made on a reloaded copy, as the form would, by setting the flag and date
        ' and adding one pending Approval in state New_ so the next Save inserts it.
        Dim inv As Invoice = NewInvoice("PJ-200")
        Dim er As String = ""
        Assert.True(inv.Save(er), er)
        Dim back As Invoice = Reload(inv.InvoiceID)
        back.APApproved = True
        back.APApprovedDate = New Date(2026, 3, 3)
        Dim d As CaliberData.Data = mDB.Data
        back.PendingApprovals.Add(New Approval(d.ConnectionString, d.URL, d.ConnectionType, 1) With {
            .ApproverType = Approval.ApproverTypes.AP, .ApproverID = 1, .ApproverName = "Pat Manager", .ApprovalDate = New Date(2026, 3, 3), .State = AlmeVo.Enums.ObjectStates.New_})
        Assert.True(back.Save(er), er)

        Dim again As Invoice = Reload(inv.InvoiceID)
        Assert.True(again.APApproved)
        Assert.Equal(New Date(2026, 3, 3), again.APApprovedDate)
        Dim ds As New DataSet
        ' The query keeps ApproverType 0 and expects the AP approval added above, so an AP
        ' approval is stored with type 0.
        Assert.True(d.SelectFill("SELECT * FROM APApprovals WHERE IsDeleted = 0 AND InvoiceID = " & inv.InvoiceID & " AND ApproverType = 0 ORDER BY ApprovalDate", "A", ds, er), er)
        ' Single requires exactly one live AP approval for the invoice, so a duplicate insert
        ' would fail here.
        Assert.Equal("Pat Manager", ds.Tables("A").Rows.Cast(Of DataRow).Single()("ApproverName"))
    End Sub
    <Fact>
    Public Sub PayingAnInvoice_TakesTheNextCheckOfTheAccount_AndLeavesNothingOwing()
        ' Pays the invoice with two check payments, 300 and 45.5, and applies each to the line of
        ' the same amount; after both, nothing is owing on any line.
        Dim inv As Invoice = NewInvoice("PJ-400")
        Dim er As String = ""
        Assert.True(inv.Save(er), er)
        Dim d As CaliberData.Data = mDB.Data
        Dim checks As New List(Of Long)
        For Each amount In {300D, 45.5D}
            Dim pmt As New Payment(d.ConnectionString, d.URL, d.ConnectionType, 1, False, AlmeVo.Enums.PaymentTypes.Check)
            pmt.ClientID = 1
            pmt.PaymentGLAccountID1 = 1
            pmt.PayeeType = AlmeVo.Enums.ObjectTypes.Vendor
            pmt.PayeeID = 1
            pmt.PayeeName = "Greenway Landscaping"
            pmt.Amount = amount
            pmt.PaymentDate = New Date(2026, 3, 10)
            pmt.Invoices.Add(inv)
            ' SaveNoPost saves the payment and assigns its check number, which PostedCheckNumber
            ' then holds.
            Assert.True(pmt.SaveNoPost(d, er), er)
            checks.Add(pmt.PostedCheckNumber)
            ' The two line amounts differ, so matching by amount finds exactly one line for each
            ' payment.
            Dim line As InvoiceLineItem = inv.LineItems.Cast(Of InvoiceLineItem).Single(Function(l) l.Amount = amount)
            ' The application ties payment, invoice, line, payment account and the line's cost
            ' center together; it is what reduces the line's remaining balance.
            Dim applied As New AppliedPaymentAP(d.ConnectionString, d.URL, d.ConnectionType, 1) With {
                .PaymentID = pmt.PaymentID, .InvoiceID = inv.InvoiceID, .LineItemID = line.LineItemID, .PaymentGLAccount = 1, .CostCenterID = line.CostCenterID, .Amount = amount}
            Assert.True(applied.Save(er), er)
        Next
        ' Checks of one account are numbered in series, from its starting number (1001) on.
        Assert.True(checks(0) >= 1001)
        ' The second check issued on the account must be numbered directly after the first.
        Assert.Equal(checks(0) + 1, checks(1))
        Assert.All(Reload(inv.InvoiceID).LineItems.Cast(Of InvoiceLineItem), Sub(l) Assert.Equal(0D, CDec(l.RemainingBalance)))

        ' The payment viewer lists them for the account (the arguments as frmPaymentViewer sends them).
        Dim ds As New DataSet
        ' The arguments are the ones the payment viewer sends for account 1, with a date range
        ' that brackets the payment date.
        Assert.True(d.SelectFill("EXEC LoadAllPaymentsAP 1, 0, '20260301 00:00:00', '20260331 23:59:59', 0, 1, 0, 0, 1", "Payments", ds, er), er)
        ' Rows are rebuilt as Payment objects and kept only for this test's two check numbers, so
        ' other payments in the shared database do not affect the counts.
        Dim listed = ds.Tables("Payments").Rows.Cast(Of DataRow).Select(Function(r) New Payment(r, d.ConnectionString, d.URL, d.ConnectionType, 1)).Where(Function(p) checks.Contains(p.CheckNumber)).ToList()
        ' Ordered by check number, the 300 payment comes first because it was issued first.
        Assert.Equal({300D, 45.5D}, listed.OrderBy(Function(p) p.CheckNumber).Select(Function(p) p.Amount).ToArray())
        ' The payee address was never set on the payment; it is expected to come from the vendor's
        ' record.
        Assert.Equal("77 Meadow Rd", listed(0).PayeeAddress.Address1)
    End Sub
    <Fact>
    Public Sub AMemorizedInvoice_IsListedByTheRecurringInvoicesFilter_WithItsCategory()
        ' Marks the invoice as recurring in category 2 with schedule frequency 3, and leaves the
        ' recurring description empty.
        Dim inv As Invoice = NewInvoice("PJ-500")
        inv.Recurring = True
        inv.RecInvCategoryID = 2
        inv.SchFrequency = 3
        Dim er As String = ""
        Assert.True(inv.Save(er), er)
        ' The description falls back to the first line's when none is given.
        Assert.Equal("Mowing", inv.RecurringDescription)

        ' The filter text as frmRecurringInvoices builds it for one association and one category.
        Dim ds As New DataSet
        ' The filter text selects client 1 and category 2 and is appended to the EXEC text the way
        ' the recurring invoices form passes it.
        Assert.True(mDB.Data.SelectFill("EXEC LoadAllRecurringInvoices " & AlmeVo.xNullFunctions.sNull(" AND (i.ClientID = 1) AND (i.RecInvCategoryID = 2)", 1), "Inv", ds, er), er)
        Dim row As DataRow = ds.Tables("Inv").Rows.Cast(Of DataRow).Single(Function(r) CInt(r("InvoiceID")) = inv.InvoiceID)
        ' Client, payee and category names come back from the list's joins, and the total is the
        ' 345.5 of the two lines.
        Assert.Equal("Willow Creek HOA|Greenway Landscaping|Landscaping|345.5", row("ClientName") & "|" & row("Payee") & "|" & row("Category") & "|" & CDec(row("InvoiceTotal")).ToString("0.##"))
    End Sub
    <Fact>
    Public Sub VoidingACashInvoice_MarksItVoided_FreesItsVendorCredits_AndIsDoneOnce()
        ' A credit of 20 is applied to the invoice's first line before the void; voiding must then
        ' mark the invoice, reopen that credit in full, and write a single void log entry even
        ' when voided twice.
        Dim inv As Invoice = NewInvoice("PJ-600")
        Dim er As String = ""
        Assert.True(inv.Save(er), er)
        Dim d As CaliberData.Data = mDB.Data
        Dim memo As New VendorCreditMemo(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.ClientID = 1, .PayeeType = AlmeVo.Enums.ObjectTypes.Vendor, .PayeeID = 1, .Amount = 20D, .EntryDate = New Date(2026, 3, 1)}
        Assert.True(memo.Save(er), er)
        Dim line As InvoiceLineItem = inv.LineItems.Cast(Of InvoiceLineItem).First()
        Assert.True(New VendorCreditApplication(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.CreditMemoID = memo.ID, .InvoiceID = inv.InvoiceID, .LineItemID = line.LineItemID, .AppliedAmount = 20D}.Save(er), er)

        Assert.True(inv.Void(New Date(2026, 3, 15), "Entered twice", er), er)
        Dim back As Invoice = Reload(inv.InvoiceID)
        Assert.True(back.Voided)
        ' The credit the voided invoice used is open again.
        Dim ds As New DataSet
        ' The parameters are client 1, payee 1 and the vendor payee type, the same the vendor
        ' credits list uses.
        Dim p As OleDb.OleDbParameter() = {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 1, "@ClientID", ParameterDirection.Input, 0),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 1, "@PayeeID", ParameterDirection.Input, 0),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, AlmeVo.Enums.ObjectTypes.Vendor, "@PayeeType", ParameterDirection.Input, 0)}
        Assert.True(d.ExecuteSPFill("[LoadSpecificVendorInvoiceCredits]", p, "Credits", ds, er), er)
        ' The credit's open balance is back to its full 20 once the invoice that used it is
        ' voided.
        Assert.Equal(20D, CDec(ds.Tables("Credits").Rows.Cast(Of DataRow).Single(Function(r) CInt(r("VendorCreditID")) = memo.ID)("OpenBalance")))

        ' A voided invoice is voided once: a second void returns at once, so the log holds one void.
        Assert.True(back.Void(New Date(2026, 4, 1), "Again", er), er)
        ' SelectScalarInteger writes the count into n; the query counts void entries logged for
        ' this invoice.
        Dim n As Long = 0
        Assert.True(d.SelectScalarInteger("SELECT count(*) FROM APLog WHERE Action = 'Void' AND RefID = " & inv.InvoiceID, n, er), er)
        Assert.Equal(1, n)
    End Sub
End Class

' Vendors (vendor management, add vendor): a vendor saved through the program's Vendor class with its
' assignment to an association, read back as the vendor forms read it (LoadVendor, its assignments).
Public Class PayablesVendorJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    <Fact>
    Public Sub SavingAVendor_WithAnAssignment_IsLoadedBackWithIt()
        Dim d As CaliberData.Data = mDB.Data
        Dim v As New Vendor(d.ConnectionString, d.URL, d.ConnectionType, 1)
        v.CompanyName = "Clearwater Pools"
        v.VendorCode = "CLEAR"
        v.Email = "office@clearwater.example.com"
        v.Requires1099 = True
        ' The 0 is the ID of a not-yet-saved assignment to client 2; Changed on the assignment and
        ' AssignmentsChanged on the vendor are both set so Save writes it.
        v.Assignments.Add(New VendorAssignment(0, AlmeVo.Enums.ObjectTypes.Client, 2, VendorAssignment.AssignStates.Assigned) With {.Changed = True})
        v.AssignmentsChanged = True
        Dim er As String = ""
        Assert.True(v.Save(er), er)
        Assert.True(v.VendorID > 2)

        Dim ds As New DataSet
        Assert.True(d.SelectFill("EXEC LoadVendor " & v.VendorID, "V", ds, er), er)
        Dim back As New Vendor(ds.Tables("V").Rows(0), d.ConnectionString, d.URL, d.ConnectionType, 1)
        Assert.Equal("Clearwater Pools|CLEAR|office@clearwater.example.com|True", back.CompanyName & "|" & back.VendorCode & "|" & back.Email & "|" & back.Requires1099)
        ' The vendor built from the loaded row is not relied on to hold its assignments;
        ' ReloadAssignments reads them before Assignments is checked.
        back.ReloadAssignments()
        Dim a As VendorAssignment = back.Assignments.Cast(Of VendorAssignment).Single()
        Assert.Equal("2|Assigned", a.ItemID & "|" & a.AssignState.ToString())
    End Sub

    ' 1099s: an adjustment of a vendor's 1099 amount at an association, saved and listed back with the vendor,
    ' changed and saved again; a deleted one drops out.
    <Fact>
    Public Sub A1099Adjustment_IsListedWithTheVendor_UntilDeleted()
        ' Vendor 2 at client 2 is expected to have no other adjustment, since Single on the
        ' reloaded list must find only this one.
        Dim d As CaliberData.Data = mDB.Data
        Dim adj As New Vendor1099(d.ConnectionString, d.URL, d.ConnectionType, 1)
        adj.VendorID = 2
        adj.ClientID = 2
        adj.Amount = 125D
        adj.PostingDate = New Date(2026, 12, 31)
        adj.Description = "Paid outside AP"
        Dim er As String = ""
        Assert.True(adj.Save(er), er)

        Dim ds As New DataSet
        Assert.True(d.SelectFill("EXEC LoadVendor 2", "V", ds, er), er)
        Dim v As New Vendor(ds.Tables("V").Rows(0), d.ConnectionString, d.URL, d.ConnectionType, 1)
        ' The adjustments arrive with the vendor built from the LoadVendor row.
        Dim back As Vendor1099 = v.Vendor1099s.Single()
        Assert.Equal("Harbor View Rentals|125|Paid outside AP", back.ClientName & "|" & back.Amount.ToString("0.##") & "|" & back.Description)

        ' Changed as loaded, it stays the vendor's.
        back.Amount = 150D
        ' Saving the loaded object updates its row: Single below would fail if this save had added
        ' a second adjustment.
        Assert.True(back.Save(er), er)
        v.LoadVendor1099s(er)
        Assert.Equal(150D, v.Vendor1099s.Single().Amount)

        ' Deleting is a flag set on the object and written by the same Save.
        back.IsDeleted = True
        Assert.True(back.Save(er), er)
        v.LoadVendor1099s(er)
        ' The check filters by description, so only this adjustment must have dropped out of the
        ' reloaded list.
        Assert.Empty(v.Vendor1099s.Where(Function(x) x.Description = "Paid outside AP"))
    End Sub
End Class

' Vendor credits: a credit saved through the program's VendorCreditMemo, partly applied to an invoice
' line (VendorCreditApplication), listed back for its payee as the vendor credits form lists it.
Public Class PayablesVendorCreditJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    <Fact>
    Public Sub ACreditAppliedInPart_IsListedForItsPayee_WithWhatRemainsOpen()
        Dim d As CaliberData.Data = mDB.Data
        Dim memo As New VendorCreditMemo(d.ConnectionString, d.URL, d.ConnectionType, 1)
        memo.ClientID = 2
        memo.PayeeType = AlmeVo.Enums.ObjectTypes.Vendor
        memo.PayeeID = 2
        memo.Amount = 80D
        memo.Description = "Returned fixtures"
        memo.EntryDate = New Date(2026, 2, 1)
        memo.CreditGLAccountID = 17
        memo.DebitGLAccountID = 13
        Dim er As String = ""
        Assert.True(memo.Save(er), er)
        Dim app As New VendorCreditApplication(d.ConnectionString, d.URL, d.ConnectionType, 1)
        app.CreditMemoID = memo.ID
        app.InvoiceID = 2
        app.LineItemID = 2
        app.AppliedAmount = 30D
        Assert.True(app.Save(er), er)

        Dim ds As New DataSet
        ' Client 2, payee 2 and the vendor payee type select this vendor's credits, as the vendor
        ' credits form asks for them.
        Dim p As OleDb.OleDbParameter() = {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 2, "@ClientID", ParameterDirection.Input, 0),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 2, "@PayeeID", ParameterDirection.Input, 0),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, AlmeVo.Enums.ObjectTypes.Vendor, "@PayeeType", ParameterDirection.Input, 0)}
        Assert.True(d.ExecuteSPFill("[LoadSpecificVendorInvoiceCredits]", p, "Credits", ds, er), er)
        ' Single expects this to be the payee's only credit in the list.
        Dim row As DataRow = ds.Tables("Credits").Rows.Cast(Of DataRow).Single()
        ' The memo is rebuilt from the listed row, whose payee name comes from the list rather
        ' than from the saved memo.
        Dim back As New VendorCreditMemo(row, d.ConnectionString, d.URL, d.ConnectionType, 1)
        Assert.Equal("Returned fixtures|80|Bright Spark Electric", back.Description & "|" & back.Amount.ToString("0.##") & "|" & back.PayeeName)
        Assert.Equal(50D, CDec(row("OpenBalance")))
    End Sub
End Class

' The invoice entry form (NewInvoiceEntryToolStripMenuItem, the invoice viewer's open): built as frmMain
' builds it for an invoice of the sample book, it holds that invoice.
Public Class PayablesInvoiceEntryFormTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Common_Objects.Globals.DT = mDB.Data
        ' The part's Globals module is Friend; its DT is the connection the form uses.
        GetType(AP___Invoice_Entry.frmInvoiceEntry).Assembly.GetType("AP___Invoice_Entry.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    <Fact>
    Public Sub OpeningASampleInvoice_HoldsIt()
        Dim failure As Exception = Nothing
        ' WinForms controls need a single-threaded apartment, so the form is built on a new STA
        ' thread; any exception, assertion failures included, is kept and rethrown after Join with
        ' its original stack trace.
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              Using f As New AP___Invoice_Entry.frmInvoiceEntry(0, 0, 1, SharedObjects.Globals.gUsr, False, Nothing)
                                                  Dim inv = CType(GetType(AP___Invoice_Entry.frmInvoiceEntry).GetField("curInvoice", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), Invoice)
                                                  Assert.Equal("GL-1001|1|Willow Creek HOA|450", inv.InvoiceNumber & "|" & inv.PayeeID & "|" & inv.ClientName & "|" & inv.Amount.ToString("0.##"))
                                              End Using
                                          Catch ex As Exception
                                              failure = ex
                                          End Try
                                      End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        t.Join()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ' Picking a vendor by name (cboVendors) puts the code list (cboVendorCode) on the same vendor, by position.
    <Fact>
    Public Sub AVendorPickedByName_IsPickedInTheCodeListToo()
        Dim picked As String = ""
        RunOnSta(Sub()
                     Using byName As New AP___Invoice_Entry.InvoiceEntryGridLookup, byCode As New AP___Invoice_Entry.InvoiceEntryGridLookup
                         Dim vendors As New List(Of Object) From {New APClasses.InvoiceEntry.Vendor With {.Id = 1, .Name = "Greenway Landscaping", .Code = "GREEN"},
                                                                  New APClasses.InvoiceEntry.Vendor With {.Id = 2, .Name = "Bright Spark Electric", .Code = "BRIGHT"}}
                         byName.Items = vendors
                         byCode.Items = vendors
                         byName.EditValue = 2
                         byCode.Selectedindex = byName.Selectedindex
                         picked = byName.Selectedindex & "|" & byCode.EditValue
                     End Using
                 End Sub)
        Assert.Equal("1|2", picked)
    End Sub

    ' Type-ahead in a list that must match: typing "g" picks the first item holding it; Backspace then clears the box.
    <Fact>
    Public Sub BackspaceAfterTypeAhead_ClearsTheBox()
        Dim shown As New List(Of String)
        RunOnSta(Sub()
                     Using host As New Form, cb As New AP___Invoice_Entry.InvoiceEntryComboBox
                         cb.Items.AddRange({"Greenway Landscaping", "Bright Spark Electric"})
                         host.Controls.Add(cb)
                         ' The host form is shown so the combo box has a handle and runs as it
                         ' would on screen.
                         host.Show()
                         For Each key In {"g"c, ChrW(8)}
                             ' OnKeyPress is protected, so it is called through reflection to feed
                             ' key presses without a real keyboard.
                             GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cb, {New KeyPressEventArgs(key)})
                             shown.Add(cb.Text)
                         Next
                     End Using
                 End Sub)
        Assert.Equal({"Greenway Landscaping", ""}, shown)
    End Sub

    ''' <summary>
    ''' Friend and Shared so the other test classes in this project can run their form work through
    ''' it. Join blocks until the work ends, and a caught exception is rethrown on the test thread
    ''' with its original stack trace.
    ''' </summary>
    Friend Shared Sub RunOnSta(work As Action)
        Dim failure As Exception = Nothing
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              work()
                                          Catch ex As Exception
                                              failure = ex
                                          End Try
                                      End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        t.Join()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub
End Class

' The rental contact search of the invoice entry form (rental remittance): opened on the association's rental
' owners as the entry form loads them (LoadRentalOwnersForAP), it narrows its list to what is typed.
Public Class PayablesRentalContactSearchTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ''' <summary>
    ''' Loads the rental owners of client 1 as the entry form does, types the last owner's address
    ''' into the search box, and expects the grid to drop to the owners whose address holds that
    ''' text, ignoring case.
    ''' </summary>
    <Fact>
    Public Sub TypingAnAddress_NarrowsTheContactsToThoseThatHoldIt()
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill("EXEC [LoadRentalOwnersForAP] 1", "OWNERS", ds, er), er)
        Dim owners As DataTable = ds.Tables("OWNERS")
        Dim typed As String = CStr(owners.Rows(owners.Rows.Count - 1)("Address1"))
        Dim expected As Integer = owners.Rows.Cast(Of DataRow).Count(Function(r) CStr(r("Address1")).IndexOf(typed, StringComparison.OrdinalIgnoreCase) >= 0)
        ' At least the last owner matches, and at least one owner must not, so typing is sure to
        ' narrow the list; otherwise the test could pass without any filtering.
        Assert.InRange(expected, 1, owners.Rows.Count - 1)
        PayablesInvoiceEntryFormTests.RunOnSta(Sub()
                                                   Using f As New AP___Invoice_Entry.frmSearchRentalContacts(ds)
                                                       Dim ctl = Function(name As String) GetType(AP___Invoice_Entry.frmSearchRentalContacts).GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
                                                       f.Show()
                                                       Dim gv = CType(ctl("gvSearch"), DevExpress.XtraGrid.Views.Grid.GridView)
                                                       Assert.Equal(owners.Rows.Count, gv.RowCount)
                                                       ' Only Text is set, with no key events, so the
                                                       ' search must react to the text change itself.
                                                       CType(ctl("txtSearch"), ControlsLib.DJTextBox).Text = typed
                                                       Assert.Equal(expected, gv.RowCount)
                                                   End Using
                                               End Sub)
    End Sub
End Class

' The approval dialog of the invoice entry form (AP, manager and board approvals): an approval taken back before the
' invoice is saved is not saved with it.
Public Class PayablesApprovalDialogTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Common_Objects.Globals.DT = mDB.Data
        GetType(AP___Invoice_Entry.frmInvoiceEntry).Assembly.GetType("AP___Invoice_Entry.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    <Fact>
    Public Sub UnapprovingAnUnsavedApproval_LeavesNothingToSave()
        ' A workflow needing 2 AP approvals and one invoice are shared by two dialogs: the first
        ' approves once, the second selects that approval and takes it back. Afterwards the count
        ' must be 0 and no approval may remain new or modified on the invoice.
        Dim d As CaliberData.Data = mDB.Data
        Dim inv As New Invoice(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.ClientID = 1}
        Dim pwod As New Common_Objects.PaymentWorkflowDefinition() With {.APApprovedNum = 2}
        PayablesInvoiceEntryFormTests.RunOnSta(Sub()
                                                   ' Controls declared WithEvents are properties in
                                                   ' Visual Basic, backed by a field whose name starts
                                                   ' with an underscore, so they are read here with
                                                   ' GetProperty and elsewhere through the underscore
                                                   ' field.
                                                   Dim ctl = Function(f As AP___Invoice_Entry.frmMultiApproval, name As String) GetType(AP___Invoice_Entry.frmMultiApproval).GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
                                                   Using f As New AP___Invoice_Entry.frmMultiApproval(inv, pwod, Approval.ApproverTypes.AP)
                                                       f.Show()
                                                       CType(ctl(f, "btnApprove"), Windows.Forms.Button).PerformClick()
                                                   End Using
                                                   Using f As New AP___Invoice_Entry.frmMultiApproval(inv, pwod, Approval.ApproverTypes.AP)
                                                       f.Show()
                                                       ' The first row is selected because Unapprove acts
                                                       ' on the selected approval.
                                                       CType(ctl(f, "dgMain"), Windows.Forms.DataGridView).Rows(0).Selected = True
                                                       CType(ctl(f, "UnapproveToolStripMenuItem"), Windows.Forms.ToolStripMenuItem).PerformClick()
                                                   End Using
                                               End Sub)
        Assert.Equal(0, pwod.APApprovals)
        Assert.Empty(inv.PendingApprovals.Cast(Of Approval).Where(Function(a) a.State = AlmeVo.Enums.ObjectStates.New_ Or a.State = AlmeVo.Enums.ObjectStates.Modified))
    End Sub
End Class

' The line item details of the invoice entry form (a line's double-click): on an accrual book, a line with its own
' posting date opened while everything is editable lets that date be changed, unless the invoice is held.
Public Class PayablesLineItemDetailsTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
    End Sub

    ''' <summary>
    ''' Builds a line with its own posting date, opens its details on an accrual book with
    ''' everything unlocked and the given hold state, and returns whether the posting date picker is
    ''' enabled.
    ''' </summary>
    Private Function PostingDateEditable(onHold As Boolean) As Boolean
        Dim d As CaliberData.Data = mDB.Data
        Dim li As New InvoiceLineItem(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.Description = "Mowing", .Amount = 300D, .PostingDate = New Date(2026, 3, 2)}
        Dim editable As Boolean
        PayablesInvoiceEntryFormTests.RunOnSta(Sub()
                                                   Using f As New AP___Invoice_Entry.frmLineItemDetails(li, New ArrayList, New ArrayList, AlmeVo.Enums.AccountingBasis.Accrual_Basis, AP___Invoice_Entry.frmInvoiceEntry.EditStatuses.UnlockEverything, False, onHold)
                                                       f.Show()
                                                       ' The picker is read through its underscore-prefixed
                                                       ' backing field, the field behind a WithEvents
                                                       ' control.
                                                       editable = CType(GetType(AP___Invoice_Entry.frmLineItemDetails).GetField("_dtpPostingDate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), Windows.Forms.Control).Enabled
                                                   End Using
                                               End Sub)
        Return editable
    End Function

    <Fact>
    Public Sub ALineWithItsPostingDate_CanHaveItChanged_UnlessTheInvoiceIsHeld()
        Assert.True(PostingDateEditable(False))
        Assert.False(PostingDateEditable(True))
    End Sub
End Class

' The invoice entry window's settings (size, place, options), kept in the user's settings folder: a file cut short, as a
' stopped program leaves it, is read as no settings, and the settings saved after it are read back.
Public Class PayablesInvoiceEntrySettingsTests

    Public Sub New()
        ' Logging is initialized once per process only; the key lookup gives Nothing for every
        ' key.
        If Not LoggingService.LogService.IsInitialized Then LoggingService.LogService.InitSerilog("test", Function(k) Nothing)
    End Sub

    ' What the window does with its settings object: LoadFormSettings(mFS) at its start, SaveFormSettings(mFS) on a resize.
    Private Shared Function Run(settings As Object, method As String) As Object
        ' The settings method takes the settings object as a ByRef argument; Invoke copies what
        ' the method leaves there back into the array, so args(0) is the object after the call,
        ' for a load the one read from the file.
        Dim args As Object() = {settings}
        settings.GetType().GetMethod(method).Invoke(settings, args)
        Return args(0)
    End Function

    <Fact>
    Public Sub SettingsSavedAfterAFileCutShort_AreReadBack()
        ' The settings class and the Globals module are not public, so both are reached through
        ' the form's assembly, and Activator is allowed a non-public constructor.
        Dim settingsType As Type = GetType(AP___Invoice_Entry.frmInvoiceEntry).Assembly.GetType("AP___Invoice_Entry.InvoiceFormSettings")
        Dim folder As String = CStr(GetType(AP___Invoice_Entry.frmInvoiceEntry).Assembly.GetType("AP___Invoice_Entry.Globals").GetField("gUserSettingsPath").GetValue(Nothing))
        IO.Directory.CreateDirectory(folder)
        ' The file the settings save to is named from the settings folder, the type's full name
        ' and "_settings.bin"; the read that follows needs the file to exist there after the save.
        Dim file As String = folder & settingsType.FullName & "_settings.bin"
        Dim saved As Object = Activator.CreateInstance(settingsType, True)
        Run(saved, "SaveFormSettings")
        Dim whole As Byte() = IO.File.ReadAllBytes(file)
        ' Keeps only the first half of the saved bytes, the way a program stopped in the middle of
        ' a write leaves the file.
        IO.File.WriteAllBytes(file, whole.Take(whole.Length \ 2).ToArray())

        ' Loading the cut file must not throw; the object it returns is not checked.
        Run(Activator.CreateInstance(settingsType, True), "LoadFormSettings")
        settingsType.GetProperty("FormSize").SetValue(saved, New Drawing.Size(900, 640))
        settingsType.GetProperty("ShowVendorAddress").SetValue(saved, False)
        Run(saved, "SaveFormSettings")

        ' A fresh object loaded after the second save must return the changed size and option, so
        ' a cut file must not block later saves.
        Dim back As Object = Run(Activator.CreateInstance(settingsType, True), "LoadFormSettings")
        Assert.Equal(New Drawing.Size(900, 640), CType(settingsType.GetProperty("FormSize").GetValue(back), Drawing.Size))
        Assert.False(CBool(settingsType.GetProperty("ShowVendorAddress").GetValue(back)))
    End Sub
End Class

' The invoice entry form's payment methods and save, on the form as frmMain builds it.
Public Class PayablesInvoiceEntryJobTests
    Implements IClassFixture(Of LocalDatabase)

    ''' <summary>
    ''' Covers private, public and instance members, so the same flags reach fields, properties and
    ''' methods of the form.
    ''' </summary>
    Private Shared ReadOnly Any As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public
    Private Shared ReadOnly Entry As Type = GetType(AP___Invoice_Entry.frmInvoiceEntry)

    Public Sub New(db As LocalDatabase)
        Common_Objects.Globals.DT = db.Data
        Entry.Assembly.GetType("AP___Invoice_Entry.Globals").GetProperty("DT").SetValue(Nothing, db.Data)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' A vendor who takes money orders only, with third-party payments on: the list leads with the third-party item, and
    ' the vendor's own method is the one picked.
    <Fact>
    Public Sub AVendorsMethod_IsPickedBehindTheLeadingItems()
        Dim picked As String = ""
        SharedObjects.Globals.MgmtCoAllowedAPAccounts = 2 + 4
        PayablesInvoiceEntryFormTests.RunOnSta(Sub()
                                                   Using f As New AP___Invoice_Entry.frmInvoiceEntry(0, 0, 0, SharedObjects.Globals.gUsr, False, Nothing)
                                                       ' Third-party payments are switched on through the
                                                       ' private field after construction and before the
                                                       ' method list is loaded.
                                                       Entry.GetField("mEnableThirdPartyVendorPayments", Any).SetValue(f, True)
                                                       Dim vendors = CType(Entry.GetProperty("cboVendors", Any).GetValue(f), AP___Invoice_Entry.InvoiceEntryGridLookup)
                                                       ' One vendor whose PaymentTypesTerms holds its own
                                                       ' payment method; that method, money order, is what
                                                       ' the list is expected to pick.
                                                       vendors.Items = New List(Of Object) From {New APClasses.InvoiceEntry.Vendor With {.Id = 1, .Name = "Greenway Landscaping", .Code = "GREEN", .PaymentTypesTerms = "4:30"}}
                                                       vendors.EditValue = 1
                                                       ' LoadPaymentMethodsForSelectedVendor is private and
                                                       ' is called directly instead of through a change of
                                                       ' the vendor box.
                                                       Entry.GetMethod("LoadPaymentMethodsForSelectedVendor", Any).Invoke(f, Nothing)
                                                       picked = CType(Entry.GetProperty("cboPaymentMethods", Any).GetValue(f), ControlsLib.BMComboBox).SelectedItem.ToString()
                                                   End Using
                                               End Sub)
        Assert.Equal("Money Order", picked)
    End Sub

    ' A window whose next invoice of a batch is not found (taken away meanwhile) holds none: saving checks the form as a
    ' new invoice and says what it lacks.
    <Fact>
    Public Sub SavingAWindowThatHoldsNoInvoice_ChecksItAsANewOne()
        Dim shown As New List(Of String)
        PayablesInvoiceEntryFormTests.RunOnSta(Sub()
                                                   ' The timer is a WinForms timer, so its Tick runs on
                                                   ' this thread's message loop even while a modal box
                                                   ' is open, and closes each modal form after
                                                   ' recording its message.
                                                   Using f As New AP___Invoice_Entry.frmInvoiceEntry(0, 0, 0, SharedObjects.Globals.gUsr, False, Nothing), closer As New Timer With {.Interval = 200}
                                                       ' Clearing curInvoice makes the form hold no
                                                       ' invoice, as when a batch's next invoice is not
                                                       ' found.
                                                       Entry.GetField("curInvoice", Any).SetValue(f, Nothing)
                                                       AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(m) m.Modal).ToList().ForEach(
                                                           Sub(m)
                                                               ' The message is read from a private msgbox_text
                                                               ' field; the null-conditional call yields Nothing
                                                               ' for a modal form that lacks that field.
                                                               shown.Add(CStr(m.GetType().GetField("msgbox_text", Any)?.GetValue(m)))
                                                               m.Close()
                                                           End Sub)
                                                       closer.Start()
                                                       Entry.GetMethod("SaveInvoice", Any).Invoke(f, {"", False})
                                                   End Using
                                               End Sub)
        ' Exactly one box is expected, asking for the client, the first check made on a new
        ' invoice.
        Assert.Equal({"You must first select a Client Name or Client Code.  Please try again."}, shown)
    End Sub
End Class
