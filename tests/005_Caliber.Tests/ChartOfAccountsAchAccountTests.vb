' Adds a bank account to Willow Creek's chart of accounts through the program's forms on an STA
' thread, then checks the stored ACH flags with a direct query. The constructor points the
' program's static globals at the shared local database before any form is built. A timer answers
' each modal dialog that New opens, one per tick: it fills the account form, picks the bank on the
' bank list and closes anything else.
Imports System.Windows.Forms
Imports Xunit

' The chart of accounts (frmChartofAccounts) of Willow Creek HOA on the sample book, whose operating
' cash 1000 is the association's ACH account: a new bank account added with New (frmAccount, its bank
' chosen on the bank list) and ticked as the ACH account.
Public Class ChartOfAccountsAchAccountTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    ''' <summary>
    ''' The globals are static, so the constructor that ran last decides what every form reads.
    ''' </summary>
    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
    End Sub

    ' Saved, the new account is the association's only ACH account: 1000 is stored without the flag.
    <Fact>
    Public Sub NewAccount_TickedAsTheACHAccount_IsTheOnlyACHAccountStored()
        Sta.Run(Sub()
                    Dim client As New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1}
                    Using host As New Form(), coa As New Caliber.frmChartofAccounts(False), answer As New Timer With {.Interval = 200, .Enabled = True}
                        AddHandler answer.Tick, Sub()
                                                    ' Only the newest unanswered modal form is handled
                                                    ' on each tick, since Reverse takes the last one
                                                    ' opened. The Tag mark stops a dialog that is still
                                                    ' open on a later tick from being filled twice.
                                                    For Each d In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal AndAlso x.Tag Is Nothing).Reverse().Take(1).ToArray()
                                                        d.Tag = "answered"
                                                        If TypeOf d Is Caliber.frmAccount Then
                                                            Member(d, "txtAccountNumber").Text = "1090"
                                                            Member(d, "txtAccountName").Text = "Reserve checking"
                                                            ' The combo is reached late-bound through Object;
                                                            ' choosing "Bank" is what gives the form its bank
                                                            ' choice.
                                                            Dim types As Object = Member(d, "_cboAccountTypes")
                                                            types.SelectedItem = CType(types.Items, IEnumerable).Cast(Of Common_Objects.ListItem)().First(Function(i) i.Text = "Bank")
                                                            ' The bank list opens once this tick has returned, so the timer answers it too.
                                                            d.BeginInvoke(New Action(Sub()
                                                                                         ' The bank list opens modally here, so this call
                                                                                         ' blocks until the timer has saved a bank in it;
                                                                                         ' only then are the ACH tick and Save applied.
                                                                                         Click(d, "btnSelectBank")
                                                                                         Member(d, "chkACHPaymentAccount").Checked = True
                                                                                         Click(d, "btnSave")
                                                                                     End Sub))
                                                        ElseIf TypeOf d Is Caliber.frmBankManagement Then
                                                            Dim grid = CType(Member(d, "dgMain"), DataGridView)
                                                            ' First throws if the sample banks lack BankID 1,
                                                            ' which fails the test.
                                                            Dim row = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CType(r.Tag, Common_Objects.Bank).BankID = 1)
                                                            grid.CurrentCell = row.Cells(0)
                                                            row.Selected = True
                                                            Click(d, "btnSave")
                                                        Else
                                                            ' Any other modal form, such as a message, is closed
                                                            ' without an answer.
                                                            d.Close()
                                                        End If
                                                    Next
                                                End Sub
                        coa.Dock = DockStyle.Fill
                        host.Controls.Add(coa)
                        host.Show()
                        coa.LoadForm(client)
                        ' The chart loads on a background worker, and New must wait until that
                        ' load has finished.
                        WaitFor(Function() Not CType(Member(coa, "bwLoad"), System.ComponentModel.BackgroundWorker).IsBusy)
                        ' The account form opens modally, so this returns only after the timer's
                        ' steps have saved and closed it.
                        Click(coa, "tsbNew")
                    End Using
                End Sub)
        ' COALESCE counts a null IsDeleted as not deleted. A result of only 1090 shows that saving
        ' the new flag cleared it from 1000.
        Dim ach = mDB.Read("SELECT AccountNumber FROM Accounts WHERE ClientID = 1 AND ACHAccount AND NOT COALESCE(IsDeleted, false) ORDER BY AccountNumber")
        Assert.Equal({"1090"}, ach.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray())
    End Sub
End Class
