' Drives accounting requests from owner ledgers, the update of a request under review, a corporate
' fee's details, the 1096 output menu and a payment's void and reissue through the program's forms
' on the sample data. The forms open modal windows that would block the test, so each test starts
' WinForms timers on the UI thread that find open windows by type, copy what they show into
' captured locals and then close or answer them. Assertions run on those locals after Sta.Run
' returns. The constructor logs in and loads the core's stubs, which the forms then find through
' globals; Answerer and RequestShown serve the request tests.
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Accounting requests from the ledgers, a corporate fee's details, 1096s and a payment's void and reissue,
' through the program's own forms on the sample book.
Public Class LedgerRequestsAndTaxFormTests
    Implements IClassFixture(Of LocalDatabase)

    ''' <summary>
    ''' Private, public and instance together, so one lookup finds designer fields and private
    ''' methods.
    ''' </summary>
    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    ''' <summary>
    ''' Unlike the other suites, Reports also gets the data handle, and the user carries a password
    ''' for the login below.
    ''' </summary>
    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Reports.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        ' LoadStubs fills gCore before the tests pick clients from gCore.Clients.
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    ' A timer on the UI thread that closes the status windows, hands each open accounting request
    ' dialog to seen (then closes it) and answers other modal windows with OK, after also.
    Private Shared Function Answerer(seen As Action(Of Caliber.frmUnitAccountingRequest), Optional also As Action = Nothing) As Timer
        ' Ticks are raised only while the UI thread pumps messages, so the timer acts during a
        ' modal dialog's loop or a message box.
        Dim t As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler t.Tick, Sub()
                               ' Status windows are closed on every tick; the array is a snapshot
                               ' because closing a form changes OpenForms.
                               Array.ForEach(Application.OpenForms.OfType(Of Common_Objects.frmStatus)().Where(Function(d) d.Visible).ToArray(), Sub(d) d.Close())
                               ' also runs before modal windows are answered, so a caller can see
                               ' message boxes while they are still open.
                               also?.Invoke()
                               ' Only visible modal windows are handled, copied to an array first
                               ' because closing them changes OpenForms.
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                   ' The request dialog is handed to seen before it closes, while
                                   ' its controls still hold what it shows.
                                   If TypeOf f Is Caliber.frmUnitAccountingRequest Then
                                       seen(CType(f, Caliber.frmUnitAccountingRequest))
                                       f.Close()
                                   Else
                                       ' The first visible OK button is clicked, with or without
                                       ' its mnemonic; a modal window with no such button is left
                                       ' open.
                                       f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso (b.Text = "OK" OrElse b.Text = "&OK"))?.PerformClick()
                                   End If
                               Next
                           End Sub
        Return t
    End Function

    ''' <summary>
    ''' Returns the chosen request type's text (Nothing when the selection is not a ComboObj), the
    ''' dialog grid's row count and the ARTransactionID of the request the dialog holds.
    ''' </summary>
    Private Shared Function RequestShown(f As Caliber.frmUnitAccountingRequest) As (Kind As String, Rows As Integer, ARTransactionID As Integer)
        Dim kind = TryCast(CType(Member(f, "cboRequestTypes"), DevExpress.XtraEditors.ComboBoxEdit).SelectedItem, SharedObjects.ComboObj)
        Return (kind?.Text, CType(Member(f, "dgMain"), DataGridView).Rows.Count, CType(Member(f, "mCurRequest"), Caliber.AccountingRequest).ARTransactionID)
    End Function

    ' The rental owner ledger (Harbor View Rentals, HVR-0102, Owner Dues) with its $200.00 charge
    ' selected, Request New Entry (AccountingRequestTypes.Entry): the request opens as a New Entry,
    ' not tied to the selected charge.
    <Fact>
    Public Sub RentalLedger_RequestNewEntry_OpensANewEntryRequest()
        ' Written by the timers on the UI thread and read after Sta.Run returns.
        Dim shown As (Kind As String, Rows As Integer, ARTransactionID As Integer) = Nothing, opened As Boolean = False, started As Boolean = False
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    ' Client 2 and its unit account 5, with its unit loaded, become the current
                    ' objects the ledger forms read.
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 2))
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(5)
                    Caliber.Globals.gCore.CurrentUnitAccount.LoadUnit("")
                    Using host As New Form(), summary As New Caliber.frmUnitAccountTransactionAccounts(),
                          answering As Timer = Answerer(Sub(r)
                                                            opened = True
                                                            shown = RequestShown(r)
                                                        End Sub),
                          ticker As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler ticker.Tick, Sub()
                                                    Dim d = Application.OpenForms.OfType(Of Caliber.frmRentalUnitTransactionAccount)().FirstOrDefault(Function(f) f.Visible)
                                                    ' The ticker acts once, only after the rental ledger
                                                    ' window is open and its today's-balance label lacks
                                                    ' the text '9,999.99'.
                                                    If d Is Nothing OrElse started OrElse CType(Member(d, "lblTodaysBal"), Control).Text.Contains("9,999.99") Then Return
                                                    started = True
                                                    ' Row 0 (the charge) is selected before Request New
                                                    ' Entry, so the request would show it if it were
                                                    ' tied to the selection.
                                                    CType(Member(d, "gvmain"), DevExpress.XtraGrid.Views.Grid.GridView).SelectRow(0)
                                                    CType(Member(d, "RequestNewEntryToolStripMenuItem"), ToolStripMenuItem).PerformClick()
                                                    ' Closing the ledger lets the double-click call
                                                    ' below return.
                                                    d.Close()
                                                End Sub
                        ' The summary is a control, so it is placed in a plain host form to get a
                        ' window.
                        host.Controls.Add(summary)
                        host.Show()
                        summary.SelectUnitAccount()
                        Dim grid = CType(Member(summary, "dgMain"), ControlsLib.DJDataGridView)
                        grid.SelectRow(grid.AllRows(0))
                        ' The private double-click handler is called directly, with no sender or
                        ' event arguments, to open the selected account's ledger.
                        Invoke(summary, "dgMain_CellDoubleClick", Nothing, Nothing)
                    End Using
                End Sub)
        Assert.True(opened)
        Assert.Equal("New Entry", shown.Kind)
        Assert.Equal(0, shown.Rows)
        ' ARTransactionID 0 with no rows shows the request is not tied to the selected charge.
        Assert.Equal(0, shown.ARTransactionID)
    End Sub

    ' The homeowner ledger (Willow Creek HOA, its first account's ledger) with no row selected:
    ' Request Correction asks for a transaction first (FieldCorrection), and Request New Entry
    ' opens its request, tied to no charge (Other), where both failed on the grid's selection.
    <Fact>
    Public Sub HomeLedger_RequestsWithNoRowSelected()
        ' linked starts at -1 so a final 0 proves the dialog was read; ticks bounds the wait;
        ' messages counts message boxes seen.
        Dim kinds As New List(Of String), ticks As Integer = 0, asked As Boolean = False, messages As Integer = 0, linked As Integer = -1
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 1))
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(3)
                    Caliber.Globals.gCore.CurrentUnitAccount.LoadUnit("")
                    Using host As New Form(), summary As New Caliber.frmUnitAccountTransactionAccounts(),
                          answering As Timer = Answerer(Sub(r)
                                                            kinds.Add(RequestShown(r).Kind)
                                                            linked = RequestShown(r).ARTransactionID
                                                        End Sub,
                                                        Sub()
                                                            ' Counts visible modal windows whose type comes from
                                                            ' the same assembly as Form, the framework's own
                                                            ' dialogs rather than the program's forms; one
                                                            ' message may be counted on several ticks, which the
                                                            ' check for more than zero allows.
                                                            messages += Application.OpenForms.Cast(Of Form)().Where(Function(m) m.Visible AndAlso m.Modal AndAlso m.GetType().Assembly Is GetType(Form).Assembly).Count()
                                                            Dim d = Application.OpenForms.OfType(Of Caliber.frmTransactionAccount)().FirstOrDefault(Function(f) f.Visible)
                                                            If d Is Nothing Then Return
                                                            ticks += 1
                                                            ' After 60 ticks, about 18 seconds at 300 ms, the
                                                            ' ledger is closed so the test cannot wait forever.
                                                            If ticks > 60 Then d.Close() : Return
                                                            If asked Then Return
                                                            ' Under Mono the ledger's worker hands its rows to no window of a test's thread: its load is run here.
                                                            If Member(d, "SourceDT") Is Nothing Then Invoke(d, "LoadThisTransactionAccount")
                                                            ' Nothing is clicked until the ledger has rows, so
                                                            ' the empty selection comes from ClearSelection, not
                                                            ' from an empty grid.
                                                            If Member(d, "SourceDT") Is Nothing OrElse CType(Member(d, "SourceDT"), DataTable).Rows.Count = 0 Then Return
                                                            asked = True
                                                            ' The clicks are queued, so they run after this tick
                                                            ' handler has returned.
                                                            d.BeginInvoke(Sub()
                                                                              ' With no row selected, Request Correction must show
                                                                              ' a message and open no request, so kinds ends with
                                                                              ' New Entry alone.
                                                                              CType(Member(d, "gvmain"), DevExpress.XtraGrid.Views.Grid.GridView).ClearSelection()
                                                                              CType(Member(d, "RequestCorrectionToolStripMenuItem"), ToolStripMenuItem).PerformClick()
                                                                              CType(Member(d, "RequestNewEntryToolStripMenuItem"), ToolStripMenuItem).PerformClick()
                                                                              d.Close()
                                                                          End Sub)
                                                        End Sub)
                        host.Controls.Add(summary)
                        host.Show()
                        summary.SelectUnitAccount()
                        ' Opens the first account's ledger, which the also action above then works
                        ' on.
                        summary.OpenAccount(1)
                    End Using
                End Sub)
        Assert.True(asked)
        Assert.True(messages > 0)
        Assert.Equal({"New Entry"}, kinds.ToArray())
        Assert.Equal(0, linked)
    End Sub

    ' A Willow Creek review request under review (AccountRequestStatuses.InProgress, which the dialog's
    ' status list doesn't offer), opened to act on it, its note changed and Update: the note is saved
    ' and the request stays under review.
    <Fact>
    Public Sub AccountingRequest_UnderReview_UpdateSavesTheNote()
        ' InProgress is not in the dialog's status list, so the test checks that Update keeps it
        ' instead of taking a listed status.
        Dim request As New Caliber.AccountingRequest With {.ClientID = 1, .UnitID = 3, .UnitAccountID = 3, .RequestDate = Today,
                                                          .RequestType = AlmeVo.Enums.AccountingRequestTypes.Review, .RequestText = "Please check the May dues.",
                                                          .Status = AlmeVo.Enums.AccountRequestStatuses.InProgress}
        Dim er As String = ""
        Assert.True(request.Save(er), er)
        Sta.Run(Sub()
                    Using f As New Caliber.frmUnitAccountingRequest()
                        f.LoadForm(request, True, False, True)
                        f.Show()
                        ' The note goes into txtNote; the query below reads it back from
                        ' RequestText.
                        CType(Member(f, "txtNote"), Control).Text = "May dues checked: they are right."
                        Click(f, "btnUpdate")
                    End Using
                End Sub)
        ' Column 0 is RequestText and column 1 is Status, read straight from the table by the
        ' request's ID.
        Dim saved = mDB.Read("SELECT RequestText, Status FROM AccountingRequests WHERE AccountingRequestID = ?", request.AccountingRequestID).Rows(0)
        Assert.Equal("May dues checked: they are right.", CStr(saved(0)))
        Assert.Equal(CInt(AlmeVo.Enums.AccountRequestStatuses.InProgress), CInt(saved(1)))
    End Sub

    ' Harbor View Rentals' corporate Management Fees account: View Details on the January management
    ' fee (a non-billable entry, tested as MCBTransactionType.AR_Interest) lists its general ledger
    ' lines, from the entry's own GL transaction.
    <Fact>
    Public Sub CorporateAccount_ViewDetailsOfAFee_ListsItsGLLines()
        Dim lines As Integer = -1
        ' A fresh directory under the temp path: CreateDirectory makes a GUID folder with temp
        ' inside, Parent gives the GUID folder, and a trailing slash is added to the path.
        Common_Objects.Globals.gmUserSettingsPath = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString(), "temp")).Parent.FullName & "/"
        Caliber.Globals.gUserSettingsPath = Common_Objects.Globals.gmUserSettingsPath
        Dim ds As New DataSet, er As String = ""
        ' The management fee account is found by its SystemTAcctID, not by a fixed TAcctID.
        Assert.True(mDB.Data.SelectFill("SELECT TAcctID FROM TransactionAccounts WHERE SystemTAcctID = 'MGMTFEE'", "T", ds, er), er)
        Dim tacct As New Common_Objects.TransactionAccount With {.TAcctID = CInt(ds.Tables("T").Rows(0)(0))}
        Sta.Run(Sub()
                    Using f As New Caliber.frmMCBTransactionAccount(3),
                          viewing As New Timer With {.Interval = 300, .Enabled = True}
                        ' Records how many GL lines the detail window lists, then closes it so the
                        ' menu click returns.
                        AddHandler viewing.Tick, Sub()
                                                     For Each v In Application.OpenForms.OfType(Of Caliber.frmViewMCBARTransactionRecord)().Where(Function(x) x.Visible).ToArray()
                                                         lines = CType(Member(v, "dgCorporateGeneralLedgerEntries"), ControlsLib.DJDataGridView).AllRows.Count
                                                         v.Close()
                                                     Next
                                                 End Sub
                        f.LoadForm(2, tacct, True)
                        ' The loader is called directly, so ARTCollection is filled before the row
                        ' is looked up.
                        Invoke(f, "LoadTransactionAccount_THREADED")
                        Dim shown = CType(Member(f, "ARTCollection"), ArrayList).Cast(Of MCBClasses.MCBTransactions.IMcbTransaction)().ToList()
                        Dim view = CType(Member(f, "gvmain"), DevExpress.XtraGrid.Views.Grid.GridView)
                        view.ClearSelection()
                        ' The January fee's row index comes from ARTCollection's order, matched on
                        ' its first AR transaction's description.
                        view.SelectRow(shown.FindIndex(Function(t) t.ARTransactions(0).Description = "January management fee"))
                        Click(f, "ViewDetailsToolStripMenuItem")
                    End Using
                End Sub)
        ' Two GL lines are expected from the entry's own GL transaction.
        Assert.Equal(2, lines)
    End Sub

    ' A corporate entry's record (View Details): its general ledger lines fill their tab, as the
    ' tab control lays out its pages once the record is set up.
    <Fact>
    Public Sub CorporateEntryRecord_GLLinesFillTheirTab()
        Sta.Run(Sub()
                    Using v As New Caliber.frmViewMCBARTransactionRecord(800, Drawing.Point.Empty)
                        v.Show()
                        ' DoEvents lets the pending layout messages run, so the tab page gets its
                        ' size before it is read.
                        Application.DoEvents()
                        Dim page = CType(Member(v, "tabCorporateGeneralEntries"), Control).DisplayRectangle.Size
                        ' The non-empty check keeps two zero sizes from passing the equality
                        ' below.
                        Assert.False(page.IsEmpty)
                        Assert.Equal(page, CType(Member(v, "dgCorporateGeneralLedgerEntries"), Control).Size)
                    End Using
                End Sub)
    End Sub

    ' AP > Output 1096's (TaxFormOutputTypes.Standard): the client selection offers to output 1096's,
    ' not 1099's, for Central Disbursing.
    <Fact>
    Public Sub Output1096s_OffersCentralDisbursing1096s()
        Dim caption As String = Nothing
        Sta.Run(Sub()
                    Dim fm As New Caliber.frmMain()
                    Caliber.Globals.fMain = fm
                    ' The timer copies the client selection's checkbox caption and closes the
                    ' dialog, which lets the menu click return.
                    Using closing As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler closing.Tick, Sub()
                                                     For Each s In Application.OpenForms.OfType(Of Common_Objects.frmClientSelect)().Where(Function(x) x.Visible).ToArray()
                                                         caption = CType(Member(s, "chkCentralDisbursing1"), Control).Text
                                                         s.Close()
                                                     Next
                                                 End Sub
                        Click(fm, "Output1096sToolStripMenuItem")
                    End Using
                End Sub)
        Assert.Equal("Output 1096's for Central Disbursing", caption)
    End Sub

    ' The AP payment view of Bright Spark Electric's check 2001 (Harbor View Rentals), Void & Reissue:
    ' the reissue is posted in an Invoice Payments batch (BatchTypes.InvoicePayments), as the
    ' payment viewer's own void and reissue does, and the new check pays the invoice's $180.00 again
    ' with its GL pair.
    <Fact>
    Public Sub PaymentVoidAndReissue_PostsInAnInvoicePaymentsBatch()
        ' The payment is found by client 2 and check number 2001; clicked makes sure Void &
        ' Reissue is pressed only once.
        Dim paymentID = CInt(mDB.Read("SELECT PaymentID FROM Payments WHERE ClientID = 2 AND CheckNumber = '2001'").Rows(0)(0)), clicked As Boolean = False
        ' The void and reissue runs with fresh client closing settings in the global.
        SharedObjects.Globals.CCSettings = New SharedObjects.ClientClosingSettings
        Sta.Run(Sub()
                    Using v As New AP.frmViewPayment(mDB.Data), answering As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answering.Tick, Sub()
                                                       ' The payment viewer and windows already answered
                                                       ' (Tag set) are skipped, so a dialog still closing
                                                       ' is not answered twice.
                                                       For Each m In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal AndAlso x IsNot v AndAlso x.Tag Is Nothing).ToArray()
                                                           If TypeOf m Is APVBCheckPrinting.frmReason Then
                                                               m.Tag = "answered"
                                                               m.Controls.Find("txtReason", True)(0).Text = "Check lost in the mail"
                                                               ' Held as Object, so Value and Checked are reached
                                                               ' late-bound.
                                                               Dim day As Object = m.Controls.Find("dtpPostingDate", True)(0)
                                                               day.Value = Today
                                                               day.Checked = True
                                                               ' The click is queued, so it runs after the tick
                                                               ' handler has returned.
                                                               m.BeginInvoke(New Action(AddressOf CType(m.Controls.Find("btnContinue", True)(0), Button).PerformClick))
                                                           Else
                                                               ' Buttons are collected from the top-level controls
                                                               ' and one level inside them.
                                                               Dim buttons = m.Controls.Cast(Of Control)().SelectMany(Function(c) c.Controls.Cast(Of Control)().Concat({c})).OfType(Of Button)().Where(Function(b) b.Visible).ToList()
                                                               ' Yes is preferred, then Cancel, then OK; a window
                                                               ' with none of these is left open.
                                                               Dim answer = If(buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes"), If(buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Cancel"), buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = "OK")))
                                                               If answer IsNot Nothing Then m.Tag = "answered" : m.BeginInvoke(New Action(AddressOf answer.PerformClick))
                                                           End If
                                                       Next
                                                       ' Void & Reissue is pressed once, only after the
                                                       ' viewer is visible.
                                                       If v.Visible AndAlso Not clicked Then
                                                           clicked = True
                                                           v.BeginInvoke(New Action(AddressOf CType(Member(v, "btnVoidReissue"), Button).PerformClick))
                                                       End If
                                                   End Sub
                        v.LoadPayment(paymentID)
                        v.ShowDialog()
                    End Using
                End Sub)
        ' The batch is found by the SupportingText made from the payment ID; COALESCE gives ''
        ' when no batch exists, so that case fails the comparison instead of returning null.
        Assert.Equal("Invoice Payments", CStr(mDB.Read("SELECT COALESCE(max(t.BatchType), '') FROM Batch b LEFT JOIN BatchTypes t ON t.BatchTypeID = b.BatchTypeID WHERE b.SupportingText = ?",
                                                       "Void and reissue of payment (PaymentID = " & paymentID & ")").Rows(0)(0)))
        ' For each payment in that batch that is not voided, builds 'sum applied, GL row count GL
        ' rows' and joins them with '; '; one reissued check gives a single entry.
        Dim reissued = mDB.Read("SELECT coalesce(string_agg((SELECT sum(a.Amount) FROM AppliedPaymentsAP a WHERE a.PaymentID = p.PaymentID AND NOT a.IsDeleted) || ' applied, ' || " &
                                "(SELECT count(*) FROM GeneralLedger g WHERE g.TransactionID = p.GLTransactionID AND p.GLTransactionID > 0 AND NOT g.IsDeleted) || ' GL rows', '; '), '') " &
                                "FROM Payments p JOIN Batch b ON b.BatchID = p.BatchID WHERE b.SupportingText = ? AND NOT p.Voided", "Void and reissue of payment (PaymentID = " & paymentID & ")")
        ' 180.0000 is the invoice's 180 as the database writes the sum, and 2 is the new check's
        ' GL pair.
        Assert.Equal("180.0000 applied, 2 GL rows", CStr(reissued.Rows(0)(0)))
    End Sub
End Class
