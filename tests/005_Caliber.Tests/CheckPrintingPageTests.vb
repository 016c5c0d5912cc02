Imports System.Windows.Forms
Imports Xunit

' A printed check: check 2001 of Harbor View Rentals printed for its invoice as Pay Invoices prints a check (CheckPrinting),
' to the default printer, the print queue of services.sh.
' With the stand-in services up (a printer among them), a run of its own (.ci/test: the trait Needs=services).
<Trait("Needs", "services")>
Public Class CheckPrintingPageTests
    Implements IClassFixture(Of LocalDatabase), IClassFixture(Of StandInServices)

    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mQueue As StandInServices

    Public Sub New(db As LocalDatabase, queue As StandInServices)
        mDB = db
        mQueue = queue
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
    End Sub

    ' The check and its two stubs land at their size: each picture at its own resolution, 304 dots an inch, so the
    ' whole check (2550 dots wide) lies on the letter page.
    <Fact>
    Public Sub Check_PrintsEachPictureAtItsResolution()
        Sta.Run(Sub()
                    Using answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub() AnswerOK()
                        PrintCheck2001(False)
                    End Using
                End Sub)
        AssertPrintedAt304()
    End Sub

    ' Payment Viewer > Select > Print Copy: the copy of check 2001 (its pictures stored as the payments window stores
    ' them) prints its check and stubs at their size too.
    <Fact>
    Public Sub PrintCopy_PrintsEachPictureAtItsResolution()
        Sta.Run(Sub()
                    Using f As New Caliber.frmPaymentViewer(), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        Dim copied As Boolean = False
                        AddHandler answerer.Tick, Sub()
                                                      AnswerOK()
                                                      Dim v = Application.OpenForms.OfType(Of Caliber.frmPaymentViewerDetails)().FirstOrDefault(Function(x) x.Visible)
                                                      If v Is Nothing OrElse copied Then Return
                                                      copied = True
                                                      v.BeginInvoke(Sub()
                                                                        v.btnPrintCopy.PerformClick()
                                                                        v.Close()
                                                                    End Sub)
                                                  End Sub
                        PrintCheck2001(True)
                        f.Show()
                        f.chkCAll.Checked = True
                        f.rdAll.Checked = True
                        f.btnRefresh.PerformClick()
                        f.dgMain.ClearSelection()
                        f.dgMain.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CType(r.Tag, APClasses.Payment).CheckNumber = "2001").Selected = True
                        f.btnSelect.PerformClick()
                    End Using
                End Sub)
        AssertPrintedAt304()
    End Sub

    ' Check 2001 of Harbor View Rentals for its invoice, printed or (silent) only drawn and stored.
    Private Sub PrintCheck2001(silent As Boolean)
        Dim d As CaliberData.Data = mDB.Data
        Dim p As New APClasses.Payment(mDB.Read("EXEC LoadPayment ?", mDB.Read("SELECT PaymentID FROM Payments WHERE CheckNumber = ? AND ClientID = ?", "2001", 2).Rows(0)(0)).Rows(0), d.ConnectionString, d.URL, d.ConnectionType, 1)
        p.Invoices.Add(New APClasses.Invoice(mDB.Read("EXEC LoadInvoicesLinkedToPayment ?", p.PaymentID).Rows(0), d.ConnectionString, d.URL, d.ConnectionType, 1))
        Dim client As New APClasses.ClientAccountCollection(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.ClientID = p.ClientID, .APBasis = p.APBasis}
        Dim account As New APClasses.AccountPaymentCollection(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.ClientID = p.ClientID, .AccountID1 = p.PaymentGLAccountID1}
        Assert.True(New APClasses.CheckPrinting(False, False, d.ConnectionString, d.URL, d.ConnectionType, 1).PrintCheck(p, account, client, silent, "Invoice # BSE-1990", New PrintDialog()))
    End Sub

    ' A message: OK; the print dialog: its accept button (the queue chosen: the default printer).
    Private Shared Sub AnswerOK()
        For Each m In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
            If m.AcceptButton IsNot Nothing Then m.AcceptButton.PerformClick() : Continue For
            m.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = "OK")?.PerformClick()
        Next
    End Sub

    ' The one page printed holds pictures at 304 dots an inch only (pdfimages -list columns: page num type width
    ' height ... object ID x-ppi y-ppi); it is then taken off the queue.
    Private Sub AssertPrintedAt304()
        Dim pdf = Assert.Single(StandInServices.WaitFor(Function() mQueue.Printed, 1))
        Assert.Equal({"304x304"}, StandInServices.ImageList(pdf).Select(Function(i) i(12) & "x" & i(13)).Distinct().ToArray())
        IO.File.Delete(pdf)
    End Sub
End Class

' The AP payment view of a check printed as Pay Invoices prints one, to the default printer, the print queue of
' services.sh (a run of its own, as above).
<Trait("Needs", "services")>
Public Class PrintedCheckViewTests
    Implements IClassFixture(Of LocalDatabase), IClassFixture(Of StandInServices)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase, queue As StandInServices)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    ' Bright Spark Electric's BSE-2002 paid by check (the Invoice Viewer, filter Ready to Pay, BSE-2002 ticked; Make
    ' Payments, the date and printer as offered): the check's picture takes its copy stamp and the invoice the check paid
    ' is listed under Application of Payment.
    <Fact>
    Public Sub PaymentView_OfAPrintedCheck_ListsTheInvoiceItPaid()
        Dim invoice As String = ""
        Sta.Run(Sub()
                    Caliber.Globals.gUserSettingsPath = IO.Path.GetTempPath()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), viewer As New Caliber.frmInvoiceViewer(),
                          answering = Closer(Sub()
                                                 For Each f In Application.OpenForms.OfType(Of Caliber.frmInvoicePayments)().Where(Function(d) d.Visible AndAlso d.Tag Is Nothing).ToArray()
                                                     f.Tag = "paying"
                                                     f.BeginInvoke(New Action(AddressOf f.btnMakePayments.PerformClick))
                                                 Next
                                                 Array.ForEach(Application.OpenForms.OfType(Of SharedObjects.frmSelectDate)().Where(Function(d) d.Visible).ToArray(), Sub(d) Click(d, "_btnSave"))
                                                 Answer() ' the printer, messages: OK, Yes
                                             End Sub)
                        tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
                        host.Controls.Add(tv.uAdmin)
                        host.Show()
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        tv.LoadControl()
                        host.Controls.Add(viewer)
                        viewer.bbcboFilters.EditValue = "Ready to Pay"
                        viewer.bbRefresh.PerformClick()
                        viewer.dgMain.AllRows.ForEach(Sub(r) viewer.dgMain.SetCellValue(r, viewer.colCheck.Index, CStr(CType(r.Tag, DataRow)("InvoiceNumber")) = "BSE-2002"))
                        viewer.bbPayInvoices.PerformClick()
                    End Using
                    Using v As New AP.frmViewPayment(mDB.Data)
                        v.LoadPayment(CInt(mDB.Read("SELECT a.PaymentID FROM AppliedPaymentsAP a JOIN Invoices i ON i.InvoiceID = a.InvoiceID WHERE i.InvoiceNumber = ?", "BSE-2002").Rows(0)(0)))
                        v.Show()
                        invoice = CStr(CType(Member(v, "dgMain"), DataGridView).Rows(0).Cells(0).Value)
                    End Using
                End Sub)
        Assert.Equal("BSE-2002", invoice)
    End Sub
End Class
