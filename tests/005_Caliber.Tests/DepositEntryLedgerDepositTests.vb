' Drives the deposit entry form in its ledger-deposit mode to enter two deposits into the same
' bank account and post them as one batch. It then reads the database to check how they were
' stored. A timer stands in for the user on the windows that posting opens: it accepts the batch
' description prompt and closes the report viewer, either of which would otherwise block the test.
' The constructor sets the data, user, management, deposit-settings and core globals that the form
' reads, all against the class fixture's database.
Imports System.Windows.Forms
Imports Xunit

' Ledger deposits in Accounting > Deposit Entry (Enter G/L Deposits), on the sample book (Willow
' Creek HOA: Operating Cash 1000, Assessment Income 4000, Late Fee Income 4100).
Public Class DepositEntryLedgerDepositTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    ' Two deposits into Operating Cash, one credited to Assessment Income (ref 3001, 40.00) and one
    ' to Late Fee Income (ref 3002, 15.00), posted in one batch: both are stored under the
    ' transaction of the ledger lines that debit Operating Cash for 55.00.
    <Fact>
    Public Sub TwoDepositsIntoOneBank_AreStoredUnderTheirLedgerTransaction()
        Sta.Run(Sub()
                    Using f As New Caliber.frmDepositEntry(), answering As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answering.Tick, Sub()
                                                       For Each d As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                                           ' Setting DialogResult on a shown modal form closes
                                                           ' it with that result, which accepts the prompt
                                                           ' without a click.
                                                           If d.Visible AndAlso d.Text = "Batch Description" Then d.DialogResult = DialogResult.OK
                                                           If d.Visible AndAlso d.GetType().Name = "frmSuperReportViewer" Then d.Close()
                                                       Next
                                                   End Sub
                        f.Show()
                        Invoke(f, "frmDepositEntry_Activated", f, EventArgs.Empty)
                        Click(f, "tsbGLDeposits")
                        Dim uSGL As Caliber.ucSearchGL = Field(Of Caliber.ucSearchGL)(f, "uSGL")
                        uSGL.cboClients.EditValue = 1
                        For Each deposit In {Tuple.Create("4000", "3001", "40.00"), Tuple.Create("4100", "3002", "15.00")}
                            Dim gv = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(uSGL, "gvMain")
                            ' Single fails the test if the account number is missing or listed
                            ' twice; the handle it finds is then focused and selected so the
                            ' double-click takes that account.
                            Dim handle = Enumerable.Range(0, gv.RowCount).Single(Function(h) CStr(gv.GetDataRow(h)("AccountNumber")) = deposit.Item1)
                            gv.ClearSelection()
                            gv.FocusedRowHandle = handle
                            gv.SelectRow(handle)
                            Invoke(uSGL, "gvMain_DoubleClick", gv, EventArgs.Empty)
                            Dim banks = Field(Of ComboBox)(f, "cboDebitGLAccount")
                            ' Value 1 is the bank account picked for both deposits, the same
                            ' AccountID the ledger query below looks for.
                            banks.SelectedItem = banks.Items.Cast(Of Common_Objects.ListItem)().Single(Function(b) CInt(b.Value) = 1)
                            Field(Of Control)(f, "txtRefNumber").Text = deposit.Item2
                            Field(Of Control)(f, "txtAmount").Text = deposit.Item3
                            Click(f, "btnEnter")
                        Next
                        Click(f, "btnPost")
                    End Using
                End Sub)
        ' These reads run after the form is disposed, so they see only what posting wrote to the
        ' database.
        Dim deposits = mDB.Read("SELECT RefNumber, GLTransactionID FROM GLDeposits WHERE RefNumber IN ('3001', '3002') ORDER BY RefNumber")
        Assert.Equal(2, deposits.Rows.Count)
        ' 55 is 40.00 plus 15.00, so exactly one debit of that amount today shows the two deposits
        ' were combined into one bank line.
        Dim bank = mDB.Read("SELECT TransactionID FROM GeneralLedger WHERE AccountID = 1 AND Debit AND Amount = 55 AND PostingDate = CURRENT_DATE")
        Assert.Equal(1, bank.Rows.Count)
        Dim transactionID = CInt(bank.Rows(0)(0))
        ' Without this check, a default 0 on both deposits and on the ledger line could pass the
        ' final comparison.
        Assert.NotEqual(0, transactionID)
        ' Rows come back ordered by RefNumber, so 3001 is first, and each must carry the bank
        ' line's transaction ID.
        Assert.Equal({$"3001 {transactionID}", $"3002 {transactionID}"}, deposits.Rows.Cast(Of DataRow)().Select(Function(r) $"{r(0)} {r(1)}").ToArray())
    End Sub

End Class
