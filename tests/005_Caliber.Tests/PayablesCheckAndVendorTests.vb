Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Payables jobs (checks, vendors, positive pay, central disbursing) through the program's own forms and classes, on the local database
' (db/setup.sh sample), behind the edition check as the other tests of this project.
Public Class PayablesCheckAndVendorTests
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

    ' A dialog the job opens is answered as a user does: the date picker and the print dialog with
    ' their defaults, each message with OK.
    Private Shared Sub Answer(Optional messages As List(Of String) = Nothing)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
            If TypeOf f Is SharedObjects.frmSelectDate Then
                CType(f.GetType().GetField("_btnSave", Any).GetValue(f), Button).PerformClick()
            Else
                Dim ok = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso (b.Text = "OK" OrElse b.Text = "&OK"))
                If ok IsNot Nothing AndAlso messages IsNot Nothing Then messages.Add(CStr(f.GetType().GetField("msgbox_text", Any)?.GetValue(f)))
                If ok IsNot Nothing Then ok.PerformClick()
            End If
        Next
    End Sub

    ' Pay invoices (the Invoice Viewer on the portfolio's home, filter Ready to Pay): the viewer lists the two ready
    ' invoices (GL-1002 and BSE-2002); ticked and paid (Pay Selected Invoices, then Make Payments in Pending Invoice
    ' Payments) each gets its check. A second viewer, loaded before they were paid, refuses them: it says each is no
    ' longer valid to pay and opens no payments window.
    <Fact>
    Public Sub InvoiceViewer_PaysTheReadyInvoicesByCheck_AndRefusesAPaidOne()
        Dim listed As String() = Nothing, refused As New List(Of String), er As String = ""
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Assert.True(mDB.Data.Login(er), er)
        Sta.Run(Sub()
                    Caliber.Globals.gUserSettingsPath = IO.Path.GetTempPath()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), answerer As New Timer With {.Interval = 300, .Enabled = True},
                          viewer As New Caliber.frmInvoiceViewer(), stale As New Caliber.frmInvoiceViewer()
                        Dim payOpened As Boolean = False
                        AddHandler answerer.Tick, Sub()
                                                      Array.ForEach(Application.OpenForms.OfType(Of Common_Objects.frmStatus)().Where(Function(d) d.Visible).ToArray(), Sub(d) d.Close())
                                                      For Each f In Application.OpenForms.OfType(Of Caliber.frmInvoicePayments)().Where(Function(d) d.Visible).ToArray()
                                                          If payOpened Then f.Close() : Continue For
                                                          payOpened = True
                                                          f.BeginInvoke(New Action(AddressOf f.btnMakePayments.PerformClick)) ' after this tick, so the next ones answer its dialogs
                                                      Next
                                                      Answer(refused)
                                                  End Sub
                        tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
                        host.Controls.Add(tv.uAdmin)
                        host.Show()
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        tv.LoadControl()
                        Dim ready = Function(v As Caliber.frmInvoiceViewer) As List(Of DataGridViewRow)
                                        host.Controls.Add(v)
                                        v.bbcboFilters.EditValue = "Ready to Pay"
                                        v.bbRefresh.PerformClick()
                                        Return v.dgMain.AllRows
                                    End Function
                        Dim rows = ready(viewer)
                        listed = rows.Select(Function(r) CStr(CType(r.Tag, DataRow)("InvoiceNumber"))).OrderBy(Function(n) n).ToArray()
                        Dim staleRows = ready(stale)
                        For Each v In {viewer, stale}
                            For Each r In v.dgMain.AllRows
                                If Not CBool(v.dgMain.GetCellValue(r, v.colCheck.Index)) Then v.dgMain.SetCellValue(r, v.colCheck.Index, True)
                            Next
                        Next
                        viewer.bbPayInvoices.PerformClick()
                        Assert.True(payOpened)
                        payOpened = False
                        stale.bbPayInvoices.PerformClick()
                        Assert.False(payOpened)
                    End Using
                End Sub)
        Assert.Equal({"BSE-2002", "GL-1002"}, listed)
        Assert.Equal(2, refused.Where(Function(m) m IsNot Nothing AndAlso m.Contains("is no longer valid to pay")).Count())
        Dim paid = mDB.Read("SELECT i.InvoiceNumber, p.Amount, p.CheckNumber FROM AppliedPaymentsAP a JOIN Invoices i ON i.InvoiceID = a.InvoiceID " &
                            "JOIN Payments p ON p.PaymentID = a.PaymentID WHERE i.InvoiceNumber IN (?, ?) ORDER BY 1", "GL-1002", "BSE-2002")
        Assert.Equal({"BSE-2002|145|2002", "GL-1002|300|1001"}, paid.Rows.Cast(Of DataRow)().Select(Function(r) r(0) & "|" & CDec(r(1)).ToString("0") & "|" & r(2)).ToArray())
    End Sub
    ' Vendors (Vendor.LoadVendorNotes, LoadMailingMatrix): a note saved by its class is read back by the vendor
    ' with its author; the vendor's mailing matrix lists its kind of correspondence with its own choice.
    <Fact>
    Public Sub Vendor_ReadsBackItsSavedNote_AndItsMailingChoices()
        Dim cp As New CaliberData.ConnectionParameters(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, SharedObjects.Globals.gUsr)
        Dim note As New CommonClasses.VendorNote(cp) With {.VendorID = 2, .NoteText = "Invoice terms net 30", .NoteDate = New Date(2026, 2, 1), .AuthorID = 1}
        Dim er As String = ""
        Assert.True(note.Save(er), er)
        Dim v As New APClasses.Vendor(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.VendorID = 2}
        v.LoadVendorNotes(er)
        v.LoadMailingMatrix()
        Assert.Equal({"Invoice terms net 30|Maria Lopez"}, v.Notes.Select(Function(n) n.NoteText & "|" & n.Author).ToArray())
        Assert.Equal({"Remittance Advice|False|True"}, v.MailingMatrices.Cast(Of CommonClasses.MailingMatrixSetting)().Select(Function(m) m.Correspondence & "|" & m.Mail & "|" & m.Email).ToArray())
    End Sub
    ' Positive pay (AP > Create Positive Pay File, then View Past Positive Pay Operations): the bank that takes files
    ' is offered, a file of its unsent check is built and listed with its count, and clearing it frees the check again.
    <Fact>
    Public Sub PositivePayFile_IsBuiltForTheBank_ListedAndCleared()
        Dim offered As String() = Nothing
        Dim listed = Function() As String()
                         Dim rows As String() = Nothing
                         Sta.Run(Sub()
                                     Using f As New Caliber.frmPosPayBatches(SharedObjects.Globals.gUsr)
                                         f.Show()
                                         rows = CType(f.Controls.Find("dgPosPayFiles", True)(0), DataGridView).Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) String.Concat(r.Cells(0).Value, "|", r.Cells(3).Value)).ToArray()
                                     End Using
                                 End Sub)
                         Return rows
                     End Function
        Sta.Run(Sub()
                    Using main As New Caliber.frmMain()
                        GetType(Caliber.frmMain).GetMethod("CreatePositivePayFileToolStripMenuItem_DropDownOpening", Any).Invoke(main, {Nothing, EventArgs.Empty})
                        Dim menu = CType(GetType(Caliber.frmMain).GetProperty("CreatePositivePayFileToolStripMenuItem", Any).GetValue(main), Caliber.DJBarSubItem)
                        Dim items As New List(Of String)
                        For Each link As DevExpress.XtraBars.BarItemLink In menu.ItemLinks
                            Dim bank = TryCast(link.Item.Tag, DataRow)
                            If bank IsNot Nothing Then items.Add(link.Item.Caption & "|" & CStr(bank("PPOutputType")))
                        Next
                        offered = items.ToArray()
                    End Using
                End Sub)
        Assert.Equal({"First Community Bank|4"}, offered)
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "pospay-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Dim pp As New BelteLin.PositivePayFileGeneration(1, New Date(2025, 1, 1), 4, folder)
        Dim er As String = ""
        Assert.True(pp.BuildFile(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, er), er)
        Assert.Contains("2001", IO.File.ReadAllText(pp.GetWrittenFileName))
        Assert.Equal({"First Community Bank|1"}, listed())
        Assert.True(pp.RollBackPPFile(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, er), er)
        Assert.Empty(listed())
        ' The check is free again: a new file takes it.
        Dim again As New BelteLin.PositivePayFileGeneration(1, New Date(2025, 1, 1), 4, folder)
        Assert.True(again.BuildFile(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, er), er)
        Assert.Contains("2001", IO.File.ReadAllText(again.GetWrittenFileName))
    End Sub
    ' Central disbursing (AP > Central Disbursing): the window lists the management company's own accounts and, as
    ' pending transfers, the associations' payments made through it (GL-1003, BSE-2003) alone.
    <Fact>
    Public Sub CentralDisbursing_ListsItsAccountsAndTheAssociationsPendingPayments()
        Sta.Run(Sub()
                    Using answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub() Answer()
                        Using f As New Caliber.frmCentralDisbursing()
                            Dim cells = Function(grid As DataGridView, col As Integer) grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(col).Value)).ToArray()
                            Assert.Equal({"1000|Disbursing Cash", "2100|Due to Associations"}, f.dgMain.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value & "|" & r.Cells(1).Value).OrderBy(Function(x) x).ToArray())
                            Assert.Equal({"Bright Spark Electric", "Greenway Landscaping"}, cells(f.dgPendingTransfers, 2).OrderBy(Function(x) x).ToArray())
                            Assert.Equal(0, f.dgPendingPayments.Rows.Count) ' the pending payments are the transfers made: none yet
                        End Using
                    End Using
                End Sub)
    End Sub
    ' Default AP payment accounts (AP > Configure Default AP Payment Accounts): each association offers its bank
    ' accounts by their shown names; the one chosen and saved is the one shown when the window opens again.
    <Fact>
    Public Sub DefaultAPPaymentAccounts_OfferTheBankAccounts_AndKeepTheSavedChoice()
        Dim combo = Function(f As Caliber.frmAPPaymentAccounts) f.Controls.Find("Panel1", True)(0).Controls.OfType(Of ControlsLib.BMComboBox)().First(Function(c) CInt(c.Tag) = 1)
        Sta.Run(Sub()
                    Using answerer As New Timer With {.Interval = 300, .Enabled = True}, f As New Caliber.frmAPPaymentAccounts()
                        AddHandler answerer.Tick, Sub() Answer()
                        f.Show()
                        Dim c = combo(f)
                        Assert.Equal({"None", "1000 - Operating Cash", "1010 - Reserve Cash", "1020 - Money Market"}, c.Items.Cast(Of SharedObjects.ComboObj)().Select(Function(o) o.ToString()).ToArray())
                        c.SelectedIndex = 2
                        Click(f, "btnSave")
                    End Using
                    Using f As New Caliber.frmAPPaymentAccounts()
                        f.Show()
                        Assert.Equal(2, CType(combo(f).SelectedItem, SharedObjects.ComboObj).ID)
                    End Using
                End Sub)
    End Sub

    ' 1099 print settings (AP > 1099 Output > Configure 1099 Print Settings): each form type shows its layout image.
    <Fact>
    Public Sub Configure1099Layouts_ShowsTheLayoutImageOfEachFormType()
        Sta.Run(Sub()
                    Using f As New Caliber.frmConfigure1099Layouts()
                        f.Show()
                        For i = 0 To 1
                            f.rdoDocType.SelectedIndex = i
                            Assert.NotNull(f.pbCheck.BackgroundImage)
                        Next
                    End Using
                End Sub)
    End Sub

    ' 1099 IRIS file's warnings (IrisValidator.ValidateRow on a row laid out as OutputIris1099File writes it, name type
    ' at index 22): a business recipient with no business name is warned about; a nine-digit recipient TIN is not.
    Private Shared Function IrisWarnings(index As Integer, value As String) As String
        Dim row As New List(Of String)(Enumerable.Repeat("", 40))
        row(0) = "1099-NEC"
        row(index) = value
        Return CStr(GetType(Caliber.frmMain).Assembly.GetType("Caliber.IrisValidator").GetMethod("ValidateRow").Invoke(Nothing, {row}))
    End Function

    <Fact>
    Public Sub Iris1099Warnings_BusinessRecipientWithoutName_IsWarned()
        Assert.Contains("<b>Recipient Business or Entity Name Line 1</b>", IrisWarnings(22, "B"))
    End Sub

    <Fact>
    Public Sub Iris1099Warnings_NineDigitRecipientTin_IsAccepted()
        Assert.DoesNotContain("<b>Recipient Taxpayer ID Number</b>", IrisWarnings(21, "123456789"))
    End Sub
End Class
