' Checks that importing a two-payment lockbox file through the main window, with its payment
' applications run, posts the expected ledger entries. The constructor points each module's shared
' data globals at the fixture database and logs in before any form is made. Balances reads the
' per-account totals before and after the run. The import runs on an STA thread, where a 300 ms
' timer answers each modal dialog: the import path dialog gets the temp file and its options, and
' any other dialog gets No or OK.
Imports Xunit

' The receivables ledger of the sample book's cash-basis association (Willow Creek HOA: Operating Cash 1000, Homeowner
' Receivables 1200; its charges post no GL, its two January payments 250 against the receivables). A lockbox file of
' two payments, imported through the main window's Import Lockbox File with its applications run, raises cash once and
' moves the applied amounts to income.
Public Class ReceivablesLedgerJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        DataImport.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        ' Login must succeed before the management company and core objects below are built; er
        ' carries the reason shown if it fails.
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
    End Sub

    Private Function Balances() As String()
        ' Debits count as positive and credits as negative, so a credit balance reads negative.
        ' The "0.##" format drops trailing zeros, so 250.00 becomes "250". Ordering by account
        ' number fixes the array order the asserts compare.
        Return mDB.Read("SELECT a.AccountNumber, sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END) FROM GeneralLedger g JOIN Accounts a ON a.AccountID = g.AccountID " &
                        "WHERE g.ClientID = ? GROUP BY a.AccountNumber ORDER BY a.AccountNumber", 1).Rows.Cast(Of DataRow)().Select(Function(r) $"{r(0)} {CDec(r(1)):0.##}").ToArray()
    End Function

    <Fact>
    Public Sub LockboxOfTwoPayments_RaisesCashOnce_AndItsApplicationsMoveThemToIncome()
        ' This is the starting point: the two payments sit as 250 of cash against 250 of
        ' receivables.
        Assert.Equal({"1000 250", "1200 -250"}, Balances())
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "lockbox-ledger-" & Guid.NewGuid().ToString("N") & ".txt")
        IO.File.WriteAllText(file, "Data" & vbLf & "0412,WCH-0002,50.00,1201,01/20/2026" & vbLf & "0412,WCH-0003,175.00,1202,01/20/2026" & vbLf)
        Sta.Run(Sub()
                    Using main As New Caliber.frmMain(), answerer As New Windows.Forms.Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub()
                                                      ' The Tag marks a dialog as already answered, so
                                                      ' later ticks skip it while its queued click is
                                                      ' still pending.
                                                      For Each f In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Where(Function(x) x.Visible AndAlso x.Modal AndAlso x.Tag Is Nothing).ToArray()
                                                          f.Tag = "answered"
                                                          Dim path = TryCast(f, Caliber.frmSimplePath)
                                                          If path IsNot Nothing Then
                                                              path.txtExcelPath.Text = file
                                                              path.chkShowPreview.Checked = False
                                                              path.chkRunAutoApplications.Checked = True
                                                              path.txtDescription.Text = "Lockbox of two checks"
                                                              ' BeginInvoke queues the click to run after this
                                                              ' tick returns, instead of running the dialog's work
                                                              ' inside the timer handler.
                                                              path.BeginInvoke(New Action(AddressOf path.btnContinue.PerformClick))
                                                              Continue For
                                                          End If
                                                          Dim answer = f.Controls.OfType(Of Windows.Forms.Button)().FirstOrDefault(Function(x) x.Text = "No" OrElse x.Text = "&No" OrElse x.Text = "OK" OrElse x.Text = "&OK")
                                                          ' A dialog with no No or OK button is unmarked, so a
                                                          ' later tick looks at it again.
                                                          If answer IsNot Nothing Then f.BeginInvoke(New Action(AddressOf answer.PerformClick)) Else f.Tag = Nothing
                                                      Next
                                                  End Sub
                        ' The private opening handler is called by reflection, as opening the menu
                        ' would call it, before the next line reads the menu's items.
                        GetType(Caliber.frmMain).GetMethod("LockboxToolStripMenuItem_DropDownOpening", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, {Nothing, EventArgs.Empty})
                        ' Clicks the first entry whose Tag is a DataRow; First throws if there is
                        ' no such entry.
                        main.LockboxToolStripMenuItem.ItemLinks.Cast(Of DevExpress.XtraBars.BarItemLink)().Select(Function(l) l.Item).First(Function(i) TypeOf i.Tag Is DataRow).PerformClick()
                    End Using
                End Sub)
        IO.File.Delete(file)
        ' Cash is 250 + 50 + 175 = 475. Receivables stay at -250. The 225 that was applied is
        ' credited as 200 and 25 to the two income accounts.
        Assert.Equal({"1000 475", "1200 -250", "4000 -200", "4100 -25"}, Balances())
        ' Each of the two paying unit accounts nets to zero once its payment is applied.
        Assert.Equal({"WCH-0002 0", "WCH-0003 0"}, mDB.Read("SELECT ua.AccountNumber, sum(t.Amount) FROM ARTransactions t JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID " &
                                                            "WHERE t.UnitAccountID IN (2, 3) GROUP BY ua.AccountNumber ORDER BY 1").Rows.Cast(Of DataRow)().Select(Function(r) $"{r(0)} {CDec(r(1)):0.##}").ToArray())
    End Sub
End Class
