' Drives the homeowner account screens on the sample database. The Accounting Summary control is
' hosted in a plain form, and it opens ledger and entry dialogs that block the calling code. A
' timer on the UI thread inspects and closes each dialog as it appears, which hands control back
' to the test. The constructor logs in and creates the data core and deposit settings as globals.
' Most tests then create the main form, set the current client and unit account, and only then
' call SelectUnitAccount and OpenAccount, in that order. Several tests instead build one dialog
' directly, and the last one changes a posting code and restores it in Finally.
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' A homeowner's account: the ledger dialog opened for one of the home's
' transaction accounts shows that account, and its entries are edited from it, behind the edition check.
Public Class HomeAccountLedgerTests
    Implements IClassFixture(Of LocalDatabase)

    ''' <summary>
    ''' Reaches private as well as public instance members, for the dialog fields read with
    ''' GetField.
    ''' </summary>
    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        ' Login has to succeed before the core is built; its error text becomes the assertion
        ' message.
        Assert.True(mDB.Data.Login(er), er)
        ' gCore is where each test sets the current client and unit account before opening the
        ' summary.
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        ' The deposit settings, as the main window loads them after the login.
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    ' Accounting Summary, OpenAccount(2) (the search's path): the ledger dialog shows the Fees
    ' account (TAcctID 2) of home 1's account, not the first listed (Assessments).
    <Fact>
    Public Sub OpenAccount_ShowsTheFeesLedgerAskedFor()
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    ' Client 1 is built directly here rather than picked from the loaded stubs, as
                    ' the later tests do.
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1})
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(1)
                    Dim shown As Common_Objects.TransactionAccount = Nothing
                    ' The summary is a control, so it needs a host form. The timer starts enabled
                    ' and keeps ticking while the dialog opened by OpenAccount is shown; closing
                    ' that dialog lets OpenAccount return.
                    Using host As New Form(), summary As New Caliber.frmUnitAccountTransactionAccounts(),
                          closer As New Timer With {.Interval = 500, .Enabled = True}
                        AddHandler closer.Tick, Sub()
                                                    ' On each tick, any visible status form is closed
                                                    ' before the ledger dialog is looked for.
                                                    Array.ForEach(Application.OpenForms.OfType(Of Common_Objects.frmStatus)().Where(Function(f) f.Visible).ToArray(), Sub(f) f.Close())
                                                    Dim d = Application.OpenForms.OfType(Of Caliber.frmTransactionAccount)().FirstOrDefault(Function(f) f.Visible)
                                                    If d Is Nothing Then Return
                                                    ' The account the dialog was opened on is read from
                                                    ' its private field before the dialog closes. If no
                                                    ' dialog ever appears, shown stays Nothing, and the
                                                    ' ?. below turns that into a failed comparison
                                                    ' rather than an exception.
                                                    shown = CType(d.GetType().GetField("mCurUnitTransactionAccount", Any).GetValue(d), Common_Objects.TransactionAccount)
                                                    d.Close()
                                                End Sub
                        host.Controls.Add(summary)
                        host.Show()
                        summary.SelectUnitAccount()
                        ' 2 is the TAcctID of Fees; the check proves the dialog was not simply
                        ' opened on the first account listed.
                        summary.OpenAccount(2)
                    End Using
                    Assert.Equal("Fees", shown?.TAcctName)
                End Sub)
    End Sub

    ' WCH-0001's Assessments ledger (its 150.00 assessment and 150.00 payment, neither applied) coloured by the legend
    ' under it: the charge not fully paid red, the payment with an unapplied balance green.
    <Fact>
    Public Sub Ledger_ColoursTheUnpaidChargeRed_AndTheUnappliedPaymentGreen()
        Dim shown As String() = Nothing
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    ' LoadStubs fills gCore.Clients, from which client 1 is chosen next.
                    Caliber.Globals.gCore.LoadStubs()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 1))
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(1)
                    Using host As New Form(), summary As New Caliber.frmUnitAccountTransactionAccounts(),
                          closer As New Timer With {.Interval = 500, .Enabled = True}
                        AddHandler closer.Tick, Sub()
                                                    Dim d = Application.OpenForms.OfType(Of Caliber.frmTransactionAccount)().FirstOrDefault(Function(f) f.Visible)
                                                    ' Returns while the dialog's worker is still
                                                    ' loading, so the lists below are read only after
                                                    ' loading has ended.
                                                    If d Is Nothing OrElse CType(Member(d, "bwLoadTransactions"), System.ComponentModel.BackgroundWorker).IsBusy Then Return
                                                    ' The two lists are parallel: the colour for
                                                    ' ARTCollection item i sits at index i of
                                                    ' CustomColors.
                                                    Dim arts = CType(Member(d, "ARTCollection"), ArrayList), colours = CType(Member(d, "CustomColors"), ArrayList)
                                                    ' Each row becomes its description, its amount with
                                                    ' at most two decimals, and a colour word.
                                                    ' Transparent gives plain; otherwise a red channel
                                                    ' above green gives red, and anything else gives
                                                    ' green. For example, the 150.00 charge shown in red
                                                    ' gives "Quarterly Assessment 150 red".
                                                    shown = Enumerable.Range(0, arts.Count).Select(Function(i) $"{arts(i).Description} {arts(i).Amount:0.##} {If(colours(i) = Drawing.Color.Transparent, "plain", If(colours(i).R > colours(i).G, "red", "green"))}").ToArray()
                                                    d.Close()
                                                End Sub
                        host.Controls.Add(summary)
                        host.Show()
                        summary.SelectUnitAccount()
                        summary.OpenAccount(1)
                    End Using
                End Sub)
        ' Order matters here: the assessment row must come before the payment row.
        Assert.Equal({"Quarterly Assessment 150 red", "Payment -150 green"}, shown)
    End Sub

    ' One Accounting Summary showing a rental home (Harbor View Rentals, HVR-0102), then WCH-0001: View on WCH-0001's
    ' first account opens the homeowner's ledger, not the rental owner ledger.
    <Fact>
    Public Sub View_AfterARentalHome_OpensTheHomeownersLedger()
        Dim opened As String = Nothing
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.LoadStubs()
                    Using host As New Form(), summary As New Caliber.frmUnitAccountTransactionAccounts(),
                          closer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler closer.Tick, Sub()
                                                    ' Either ledger type counts; the homeowner form is
                                                    ' tried first, and the rental owner form is used
                                                    ' only when no homeowner form is loaded.
                                                    Dim d As Form = If(CType(LoadedLedger(Of Caliber.frmTransactionAccount)(), Form), LoadedLedger(Of Caliber.frmRentalUnitTransactionAccount)())
                                                    If d Is Nothing Then Return
                                                    d.Close()
                                                    opened = d.GetType().Name
                                                End Sub
                        host.Controls.Add(summary)
                        host.Show()
                        ' The rental home (client 2, account 5) is selected first and WCH-0001
                        ' second, in one summary, so the second selection must replace whatever
                        ' the first left behind.
                        For Each home In {(Client:=2, Account:=5), (Client:=1, Account:=1)}
                            Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = home.Client))
                            Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(home.Account)
                            summary.SelectUnitAccount()
                        Next
                        Dim grid = CType(Member(summary, "dgMain"), ControlsLib.DJDataGridView)
                        ' The first row is selected before View is clicked, so the ledger opens
                        ' for WCH-0001's first account.
                        grid.SelectRow(grid.AllRows(0))
                        Click(summary, "bbiView")
                    End Using
                End Sub)
        Assert.Equal("frmTransactionAccount", opened)
    End Sub

    ' WCH-0001's Assessments ledger with its payment selected: a click on the grid below its rows clears the selection.
    <Fact>
    Public Sub Ledger_ClickBelowTheRows_ClearsTheSelection()
        ' Starts at -1 so that a click that never ran can be told apart from a cleared selection.
        Dim selected As Integer = -1
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.LoadStubs()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 1))
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(1)
                    Using host As New Form(), summary As New Caliber.frmUnitAccountTransactionAccounts(),
                          closer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler closer.Tick, Sub()
                                                    Dim d = LoadedLedger(Of Caliber.frmTransactionAccount)()
                                                    If d Is Nothing Then Return
                                                    ' Finally closes the dialog even if a lookup or the
                                                    ' click throws, so OpenAccount can still return and
                                                    ' the test fails instead of hanging.
                                                    Try
                                                        Dim gv = CType(Member(d, "gvmain"), DevExpress.XtraGrid.Views.Grid.GridView), grid = CType(Member(d, "dgMain"), Control)
                                                        ' Row 1 is the payment, the second of the ledger's
                                                        ' two rows.
                                                        gv.SelectRow(1)
                                                        ' The click handler is called directly at a point 30
                                                        ' pixels above the grid's bottom edge, which is
                                                        ' below both rows, standing for a click on empty
                                                        ' grid space.
                                                        Invoke(d, "dgMain_MouseClick", grid, New MouseEventArgs(MouseButtons.Left, 1, 20, grid.Height - 30, 0))
                                                        selected = gv.SelectedRowsCount
                                                    Finally
                                                        d.Close()
                                                    End Try
                                                End Sub
                        host.Controls.Add(summary)
                        host.Show()
                        summary.SelectUnitAccount()
                        summary.OpenAccount(1)
                    End Using
                End Sub)
        Assert.Equal(0, selected)
    End Sub

    ' A charge's record, Application Timeline: the timeline of a charge posted today opens.
    <Fact>
    Public Sub ApplicationTimeline_OfAChargePostedToday_Opens()
        ' Only the ID, the posting date and the amount are set; the test checks just that the form
        ' shows.
        Dim charge As New Common_Objects.ARTransaction() With {.ID = 1, .PostingDate = Today, .Amount = 150D}
        Sta.Run(Sub()
                    Using f As New Caliber.FrmApplicationTimeline(charge, 800, Drawing.Point.Empty)
                        f.Show()
                        Assert.True(f.Visible)
                    End Using
                End Sub)
    End Sub

    ' A record asked for an entry that isn't found (a linked entry double-clicked in a record, whose
    ' lookup gives none): the record loads empty.
    <Fact>
    Public Sub EntryRecord_OfNoEntry_LoadsEmpty()
        Sta.Run(Sub()
                    Using v As New Caliber.frmViewARTransactionRecord(800, Drawing.Point.Empty)
                        ' Nothing stands for the entry the lookup did not find, and LoadForm must
                        ' still return True.
                        Assert.True(v.LoadForm(Nothing))
                    End Using
                End Sub)
    End Sub

    ' WCH-0001's payment, applied to its assessment by the auto-application, opened from its Assessments ledger with
    ' Edit Entry (frmAREntry): Unapply All on the original posting dates reverses the payment's applications.
    <Fact>
    Public Sub LedgerEditEntry_UnapplyAll_ReversesThePaymentsApplications()
        Dim er As String = "", applied As Integer
        ' The first payment of unit account 1 is the one applied here and unapplied through the
        ' ledger.
        Dim payment = CInt(mDB.Read("SELECT ARTransactionID FROM LoadUnitAccountPayments(1)").Rows(0)(0))
        ' Applies that payment by its ID, starting from 1/1/2000, so that there are applications
        ' to reverse.
        Assert.True(New BelteLin.ARAutomation(SharedObjects.Globals.gUsr).RunAutoApplicationOfPaymentsByPaymentID(1, New ArrayList From {payment}, New Date(2000, 1, 1), applied, Nothing, mDB.Data, True, er), er)
        ' Written as a lambda so the same query can be run again after the UI steps; it gives one
        ' Reversed flag per application row.
        Dim reversed = Function() mDB.Read("SELECT Reversed FROM AppliedPayments WHERE ARTransPaymentID = ?", payment).Rows.Cast(Of DataRow)().Select(Function(r) CBool(r(0))).ToArray()
        ' Without this check, the final DoesNotContain(False) would also pass when there are no
        ' application rows at all.
        Assert.NotEmpty(reversed())
        Assert.DoesNotContain(True, reversed())
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.LoadStubs()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 1))
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(1)
                    ' stage drives the timer's steps: 1 means Edit Entry was clicked, 2 Unapply
                    ' All was clicked, 3 the reversal options were accepted, and 4 the entry
                    ' dialog was closed. Each tick advances at most one step.
                    Dim stage As Integer = 0
                    Using host As New Form(), summary As New Caliber.frmUnitAccountTransactionAccounts(),
                          closer As New Timer With {.Interval = 500, .Enabled = True}
                        AddHandler closer.Tick, Sub()
                                                    Dim d = Application.OpenForms.OfType(Of Caliber.frmTransactionAccount)().FirstOrDefault(Function(f) f.Visible)
                                                    Dim entry = Application.OpenForms.OfType(Of Caliber.frmAREntry)().FirstOrDefault(Function(f) f.Visible)
                                                    Dim options = Application.OpenForms.OfType(Of SharedObjects.frmApplicationReversalOptions)().FirstOrDefault(Function(f) f.Visible)
                                                    ' Any other visible modal form, such as a message
                                                    ' box, is closed first, and no step is taken on that
                                                    ' tick.
                                                    Dim others = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.Modal AndAlso Not {d, entry, options}.Contains(f)).ToArray()
                                                    If others.Any() Then
                                                        Array.ForEach(others, Sub(f) f.Close())
                                                    ElseIf stage = 0 AndAlso d IsNot Nothing AndAlso Not CType(Member(d, "bwLoadTransactions"), System.ComponentModel.BackgroundWorker).IsBusy Then
                                                        stage = 1
                                                        Dim arts = CType(Member(d, "ARTCollection"), ArrayList), gv = CType(Member(d, "gvmain"), DevExpress.XtraGrid.Views.Grid.GridView)
                                                        gv.ClearSelection()
                                                        ' The payment is found by its ID in ARTCollection,
                                                        ' and its index is used as the grid row; Single
                                                        ' fails if the ID is missing or repeated.
                                                        gv.SelectRow(Enumerable.Range(0, arts.Count).Single(Function(i) CType(arts(i), Common_Objects.ARTransaction).ID = payment))
                                                        ' BeginInvoke lets this tick return before the menu
                                                        ' click opens the entry dialog, so the timer keeps
                                                        ' running while that dialog is shown.
                                                        d.BeginInvoke(New Action(Sub() Click(d, "EditEntryToolStripMenuItem")))
                                                    ElseIf stage = 1 AndAlso entry IsNot Nothing Then
                                                        stage = 2
                                                        entry.BeginInvoke(New Action(Sub() Click(entry, "btnUnapplyAll")))
                                                    ElseIf stage = 2 AndAlso options IsNot Nothing Then
                                                        stage = 3
                                                        options.AcceptButton.PerformClick()
                                                    ElseIf stage >= 3 AndAlso options Is Nothing AndAlso entry IsNot Nothing Then
                                                        stage = 4
                                                        entry.Close()
                                                    ElseIf stage = 4 AndAlso d IsNot Nothing Then
                                                        d.Close()
                                                    End If
                                                End Sub
                        host.Controls.Add(summary)
                        host.Show()
                        summary.SelectUnitAccount()
                        summary.OpenAccount(1)
                    End Using
                    ' 4 proves that every step ran; a lower value means one of the dialogs never
                    ' appeared.
                    Assert.Equal(4, stage)
                End Sub)
        ' After unapplying, every application row of the payment must be flagged as reversed.
        Assert.DoesNotContain(False, reversed())
    End Sub

    ' Partial Credit on a charge (frmPartialCredit): Save with the amount box emptied is answered with the message asking
    ' for an amount, and the dialog stays open.
    <Fact>
    Public Sub PartialCredit_SaveWithTheAmountEmptied_AsksForAnAmount()
        Dim messages As New List(Of String), result As DialogResult
        Sta.Run(Sub()
                    Dim charge As New Common_Objects.ARTransaction() With {.PostingDate = Today, .Amount = 150D, .Description = "Assessment"}
                    Using f As New Caliber.frmPartialCredit(1, charge), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub()
                                                      For Each d As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                                          ' Forms without a msgbox_text field give Nothing
                                                          ' through ?., and that Nothing is added to the list
                                                          ' as well.
                                                          messages.Add(CStr(d.GetType().GetField("msgbox_text", Any)?.GetValue(d)))
                                                          d.Close()
                                                      Next
                                                  End Sub
                        f.Show()
                        ' Emptying the amount box is the input under test.
                        CType(Member(f, "txtCreditAmount"), Control).Text = ""
                        Click(f, "btnSave")
                        result = f.DialogResult
                    End Using
                End Sub)
        Assert.Contains("You have not configured an amount to credit, please check your settings and try again.", messages)
        ' None means Save did not close the dialog.
        Assert.Equal(DialogResult.None, result)
    End Sub

    ' Returned item (frmNFSWizard) for WCH-0002's payment, its fee charged with no reason on the Late Fee code stored
    ' without a line-item description: the fee is posted to the payment's account under the posting code's name.
    <Fact>
    Public Sub ReturnedItemFee_WithoutAReason_IsPostedUnderThePostingCode()
        Dim er As String = "", ds As New DataSet, posted As Boolean
        SharedObjects.Globals.CCSettings = New SharedObjects.ClientClosingSettings
        ' Clears the line-item description of the LATE code for client 1, so the fee has to fall
        ' back to the posting code's own name; Finally restores it to 'Late Fee'.
        Assert.True(mDB.Data.ExecuteSQL("UPDATE PostingCodes SET LineItemDescription = '' WHERE ClientID = 1 AND PostingCode = 'LATE'", er), er)
        Try
            Assert.True(mDB.Data.SelectFill("EXEC LoadUnitTransactionAccountDetails 2, 1", "D", ds, er), er)
            ' The details row described as Payment becomes the ARTransaction the wizard is opened
            ' on.
            Dim payment As New Common_Objects.ARTransaction(ds.Tables("D").Select("Description = 'Payment'").First(), 0)
            Assert.True(mDB.Data.SelectFill("EXEC LoadPostingCodes 1", "PC", ds, er), er)
            ' The payment is given the PMT code, read into the same DataSet under table PC.
            payment.PostingCode = New CaliberData.PostingCode(ds.Tables("PC").Select("PostingCode = 'PMT'").Single())
            Sta.Run(Sub()
                        Using f As New Caliber.frmNFSWizard(payment, Common_Objects.CommonFunctions.LoadUnitAccount(2)), answerer = Answer(Sub(d) d.Close())
                            Dim codes = CType(Member(f, "cboPostingCodes"), DevExpress.XtraEditors.ComboBoxEdit)
                            ' LATE is the only item added to the combo, so index 0 selects it.
                            codes.Properties.Items.Add(New CaliberData.PostingCode(ds.Tables("PC").Select("PostingCode = 'LATE'").Single()))
                            codes.SelectedIndex = 0
                            CType(Member(f, "txtNSFFee"), Control).Text = "25"
                            CType(Member(f, "dpPostingDateFee"), DevExpress.XtraEditors.DateEdit).DateTime = Today
                            ' PostFee is called directly with an empty reason, which is the case
                            ' under test; its result says whether the fee was posted.
                            posted = CBool(Invoke(f, "PostFee", ""))
                        End Using
                    End Sub)
            Assert.True(posted)
            ' The description 'LATE' is the posting code itself, because its line-item description
            ' was emptied, and exactly one such 25.00 row must exist.
            Assert.Equal(1, mDB.Read("SELECT Amount FROM ARTransactions WHERE UnitAccountID = 2 AND TAcctID = 1 AND Description = 'LATE' AND Amount = 25").Rows.Count)
        Finally
            ' Runs even when an assertion fails: restores the description and deletes the fee
            ' rows, so the shared database stays as the other tests expect.
            Assert.True(mDB.Data.ExecuteSQL("UPDATE PostingCodes SET LineItemDescription = 'Late Fee' WHERE ClientID = 1 AND PostingCode = 'LATE'; DELETE FROM ARTransactions WHERE UnitAccountID = 2 AND Description = 'LATE'", er), er)
        End Try
    End Sub
End Class
