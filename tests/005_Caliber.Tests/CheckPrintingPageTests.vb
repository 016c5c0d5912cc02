Imports System.Windows.Forms
Imports Xunit

' A printed check: Bright Spark Electric's BSE-2002 of Harbor View Rentals paid by check from Make Payments (CheckPrinting),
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
        LogIn(db)
    End Sub

    ' The check and its two stubs land at their size: each picture at its own resolution, 304 dots an inch, so the
    ' whole check (2550 dots wide) lies on the letter page; so too in the check's copy (Payment Viewer > Select > Print
    ' Copy, its pictures as Make Payments stored them).
    <Fact>
    Public Sub CheckAndItsPrintCopy_PrintEachPictureAtItsResolution()
        Sta.Run(AddressOf PayBSE2002ByCheck)
        AssertPrintedAt304()
        Sta.Run(Sub()
                    Using answerer As New Timer With {.Interval = 300, .Enabled = True}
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
                        ViewInPaymentViewer(CheckOfBSE2002(mDB))
                    End Using
                End Sub)
        AssertPrintedAt304()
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

' The AP payment view of a check printed as Pay Invoices prints one, and its void and reissue, to the default printer,
' the print queue of services.sh (a run of its own, as above).
<Trait("Needs", "services")>
Public Class PrintedCheckViewTests
    Implements IClassFixture(Of LocalDatabase), IClassFixture(Of StandInServices)

    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mQueue As StandInServices

    Public Sub New(db As LocalDatabase, queue As StandInServices)
        mDB = db
        mQueue = queue
        LogIn(db)
    End Sub

    ' Bright Spark Electric's BSE-2002 paid by check from Make Payments: the check's picture takes its copy stamp and the
    ' invoice the check paid is listed under Application of Payment. Payment Viewer > Select > Void/Reissue then voids
    ' it and prints the new check (the print dialog accepted): a page of its own lands in the queue, not the voided
    ' check's page.
    <Fact>
    Public Sub PrintedCheck_ListsTheInvoiceItPaid_AndVoidReissuePrintsTheNewCheck()
        Dim invoice As String = ""
        Sta.Run(Sub()
                    PayBSE2002ByCheck()
                    Using v As New AP.frmViewPayment(mDB.Data)
                        v.LoadPayment(CheckOfBSE2002(mDB))
                        v.Show()
                        invoice = CStr(CType(Member(v, "dgMain"), DataGridView).Rows(0).Cells(0).Value)
                    End Using
                End Sub)
        Assert.Equal("BSE-2002", invoice)
        Dim voided = Assert.Single(StandInServices.WaitFor(Function() mQueue.Printed, 1))
        Sta.Run(Sub()
                    Using answering = Closer(Sub()
                                                 For Each d In Application.OpenForms.OfType(Of Caliber.frmPaymentViewerDetails)().Where(Function(x) x.Visible AndAlso x.Tag Is Nothing).ToArray()
                                                     d.Tag = "reissuing"
                                                     d.BeginInvoke(New Action(AddressOf d.btnVoidReissue.PerformClick))
                                                 Next
                                                 For Each r In Application.OpenForms.OfType(Of APVBCheckPrinting.frmReason)().Where(Function(x) x.Visible AndAlso x.Tag Is Nothing).ToArray()
                                                     r.Tag = "answered"
                                                     r.Controls.Find("txtReason", True)(0).Text = "Check lost in the mail"
                                                     Dim day As Object = r.Controls.Find("dtpPostingDate", True)(0)
                                                     day.Value = Today
                                                     day.Checked = True
                                                     r.BeginInvoke(New Action(AddressOf CType(r.Controls.Find("btnContinue", True)(0), Button).PerformClick))
                                                 Next
                                                 Answer() ' the void: Yes; the printer: OK
                                             End Sub)
                        ViewInPaymentViewer(CheckOfBSE2002(mDB))
                    End Using
                End Sub)
        Dim reissued = Assert.Single(StandInServices.WaitFor(Function() mQueue.Printed.Except({voided}).ToArray(), 1))
        Assert.NotEqual(CheckPicture(voided), CheckPicture(reissued))
    End Sub

    ' The check's picture on a printed page (pdfimages, written beside the PDF: page 1's third picture, after the two
    ' stubs), as its PNG file's bytes.
    Private Shared Function CheckPicture(pdf As String) As Byte()
        Process.Start(New ProcessStartInfo("pdfimages", "-png -f 1 -l 1 """ & pdf & """ """ & pdf & """") With {.UseShellExecute = False}).WaitForExit()
        Return IO.File.ReadAllBytes(pdf & "-002.png")
    End Function
End Class

' The steps the two classes above share, on the program's UI thread (Sta.Run).
Public Module PrintedCheckSteps
    ' The manager logged in on the sample book, as the program's login leaves the globals.
    Public Sub LogIn(db As LocalDatabase)
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(db.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(db.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    ' Pays BSE-2002 by check as a user does: the Invoice Viewer, filter Ready to Pay, BSE-2002 ticked, Pay Selected
    ' Invoices, Make Payments, the date and printer as offered, messages: OK, Yes. The check prints and its pictures
    ' are stored.
    Public Sub PayBSE2002ByCheck()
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
    End Sub

    ' The payment of the check that paid BSE-2002.
    Public Function CheckOfBSE2002(db As LocalDatabase) As Integer
        Return CInt(db.Read("SELECT a.PaymentID FROM AppliedPaymentsAP a JOIN Invoices i ON i.InvoiceID = a.InvoiceID WHERE i.InvoiceNumber = ?", "BSE-2002").Rows(0)(0))
    End Function

    ' The Payment Viewer (any client, all dates) with the payment selected, Select: its View Payment Details, open
    ' (modal) until it closes.
    Public Sub ViewInPaymentViewer(paymentID As Integer)
        Using f As New Caliber.frmPaymentViewer()
            f.Show()
            f.chkCAll.Checked = True
            f.rdAll.Checked = True
            f.btnRefresh.PerformClick()
            f.dgMain.ClearSelection()
            f.dgMain.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CType(r.Tag, APClasses.Payment).PaymentID = paymentID).Selected = True
            f.btnSelect.PerformClick()
        End Using
    End Sub
End Module
