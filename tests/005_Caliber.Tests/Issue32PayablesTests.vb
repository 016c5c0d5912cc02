Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Payables jobs of issue 32 through the program's own forms and classes, on the local database
' (db/setup.sh sample), behind the edition check as the other tests of this project.
Public Class Issue32PayablesTests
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

    Private Function Fill(sql As String) As DataTable
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill(sql, "T", ds, er), er)
        Return ds.Tables("T")
    End Function

    ' A dialog the job opens is answered as a user does: the date picker and the print dialog with
    ' their defaults, each message with OK.
    Private Shared Sub Answer()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
            If TypeOf f Is SharedObjects.frmSelectDate Then
                CType(f.GetType().GetField("_btnSave", Any).GetValue(f), Button).PerformClick()
            Else
                Dim ok = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso (b.Text = "OK" OrElse b.Text = "&OK"))
                If ok IsNot Nothing Then ok.PerformClick()
            End If
        Next
    End Sub

    ' Pay invoices (frmInvoiceViewer, Pay Selected Invoices): the viewer's ready-to-pay list (GL-1002
    ' and BSE-2002) gives records with their bank account; the paid BSE-1990 is refused, the ready
    ' one passes; Make Payments saves a check for each, applied to its invoice.
    <Fact>
    Public Sub InvoiceViewer_PaysTheReadyInvoicesByCheck_AndRefusesAPaidOne()
        Dim rows = Fill("EXEC LoadReadyToPayInvoicesByUser2 0, 0, 9, '1/1/1900', 0,'0000000',1")
        Assert.Equal({"BSE-2002|10|9", "GL-1002|1|9"}, rows.Rows.Cast(Of DataRow)().Select(Function(r) r("InvoiceNumber") & "|" & r("BankAccountID") & "|" & r("Status")).ToArray())
        Dim records As New ArrayList(rows.Rows.Cast(Of DataRow)().Select(Function(r) New Common_Objects.InvoiceViewerRecord(r, Nothing)).ToArray())
        Sta.Run(Sub()
                    Dim viewer As New Caliber.frmInvoiceViewer()
                    Dim valid = Function(number As String) As Boolean
                                    Dim row As New ControlsLib.DJDataGridViewRow With {.Tag = Fill("SELECT InvoiceID, InvoiceNumber FROM Invoices WHERE InvoiceNumber = '" & number & "'").Rows(0)}
                                    Return CBool(GetType(Caliber.frmInvoiceViewer).GetMethod("IsValidated", Any).Invoke(viewer, {row}))
                                End Function
                    Assert.False(valid("BSE-1990"))
                    Assert.True(valid("GL-1002"))
                    Using f As New Caliber.frmInvoicePayments(records), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub() Answer()
                        f.Show()
                        GetType(Caliber.frmInvoicePayments).GetMethod("btnMakePayments_Click", Any).Invoke(f, {Nothing, EventArgs.Empty})
                    End Using
                End Sub)
        Dim paid = Fill("SELECT i.InvoiceNumber, p.Amount, p.CheckNumber FROM AppliedPaymentsAP a JOIN Invoices i ON i.InvoiceID = a.InvoiceID " &
                        "JOIN Payments p ON p.PaymentID = a.PaymentID WHERE i.InvoiceNumber IN ('GL-1002', 'BSE-2002') ORDER BY 1")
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
        Dim banks = Fill("EXEC [LoadBanksForPP]")
        Assert.Equal({"First Community Bank|4"}, banks.Rows.Cast(Of DataRow)().Select(Function(r) r("Name") & "|" & r("PPOutputType")).ToArray())
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "h4-pospay-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Dim pp As New BelteLin.PositivePayFileGeneration(1, New Date(2025, 1, 1), 4, folder)
        Dim er As String = ""
        Assert.True(pp.BuildFile(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, er), er)
        Assert.Contains("2001", IO.File.ReadAllText(pp.GetWrittenFileName))
        Dim listed = Fill("EXEC LoadPositivePayBatches")
        Assert.Equal({"First Community Bank|1"}, listed.Rows.Cast(Of DataRow)().Select(Function(r) r("BankName") & "|" & r("TransactionCount")).ToArray())
        Assert.True(pp.RollBackPPFile(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, er), er)
        Assert.Empty(Fill("EXEC LoadPositivePayBatches").Rows)
        Assert.Equal(1, Fill("EXEC LoadPaymentsForPositivePayOutput 1, '1/1/2025'").Rows.Count)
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
                            Assert.Equal(0, f.dgPendingPayments.Rows.Count) ' the pending payments are the transfers made (issue 45.4): none yet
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
                        Assert.Equal({"None", "1000 - Operating Cash", "1010 - Reserve Cash"}, c.Items.Cast(Of SharedObjects.ComboObj)().Select(Function(o) o.ToString()).ToArray())
                        c.SelectedIndex = 2
                        GetType(Caliber.frmAPPaymentAccounts).GetMethod("btnSave_Click", Any).Invoke(f, {Nothing, EventArgs.Empty})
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
End Class
