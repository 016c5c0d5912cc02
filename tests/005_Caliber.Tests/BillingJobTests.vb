Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The billing jobs on the local database, through the forms and classes the program opens
' for them, behind the edition check (the session set up as after the login, on the sample
' association 1 'Willow Creek HOA').
Public Class BillingJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        ' The deposit settings, as the main window loads them after the login.
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1})
    End Sub

    Private Sub Exec(sql As String)
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL(sql, er), er)
    End Sub

    Private Shared Sub SetMember(o As Object, name As String, value As Object)
        Dim t As Type = o.GetType()
        Do
            Dim f As FieldInfo = t.GetField(name, Any)
            If f IsNot Nothing Then f.SetValue(o, value) : Return
            t = t.BaseType
        Loop
    End Sub

    ' Unit billing parameters (frmUnitBillingParameters): the list saved by the form is the list it
    ' shows when it opens again; a parameter taken out of the list stays out.
    <Fact>
    Public Sub UnitBillingParameters_SavedByTheForm_AreListedWhenItOpensAgain()
        Exec("DELETE FROM UnitBillingParameters; INSERT INTO UnitBillingParameters (Parameter) VALUES ('Old Parameter')")
        Sta.Run(Sub()
                    Using f As New Caliber.frmUnitBillingParameters()
                        Invoke(f, "LoadBillingParameters")
                        Dim lst = CType(Member(f, "lstMain"), ControlsLib.TGListBox)
                        lst.Items.Clear()
                        lst.Items.Add(New Common_Objects.ListItem("Ownership", 0))
                        lst.Items.Add(New Common_Objects.ListItem("Square Feet", 0))
                        Invoke(f, "btnSave_Click")
                    End Using
                    Using f As New Caliber.frmUnitBillingParameters()
                        Invoke(f, "LoadBillingParameters")
                        Dim lst = CType(Member(f, "lstMain"), ControlsLib.TGListBox)
                        Assert.Equal({"Ownership", "Square Feet"}, lst.Items.Cast(Of Common_Objects.ListItem).Select(Function(li) li.Text).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Statements: a statement definition saved by its class opens in frmStatementDefinition with
    ' its name, bank, coupon choice and transaction accounts.
    <Fact>
    Public Sub StatementDefinition_SavedByItsClass_OpensWithItsAccountsChecked()
        Dim er As String = ""
        Dim def As New Caliber.StatementDefinition(1) With {.Name = "Quarterly", .BankID = 1, .IncludePaymentCoupon = True}
        def.TransactionAccounts.Add(1)
        def.TransactionAccounts.Add(2)
        Assert.True(def.Save(er), er)
        Assert.True(def.StatementDefID > 0)
        Sta.Run(Sub()
                    Using f As New Caliber.frmStatementDefinition(1, def.StatementDefID)
                        Assert.Equal("Quarterly", f.Definition.Name)
                        Assert.Equal({1, 2}, f.Definition.TransactionAccounts.Cast(Of Integer).ToArray())
                        Assert.True(CType(Member(f, "chkCoupons"), ControlsLib.TGCheckBox).Checked)
                        Assert.Equal(2, CType(Member(f, "clbTransactionAccounts"), ControlsLib.TGCheckedListBox).CheckedIndices.Count)
                    End Using
                End Sub)
    End Sub
    ' A homeowner's transaction account (frmTransactionAccount): the ledger lists the account's
    ' charges and payments in posting order with the running balance.
    <Fact>
    Public Sub TransactionAccount_ListsTheChargesAndPaymentsWithTheRunningBalance()
        Exec("DELETE FROM ARTransactions WHERE UnitAccountID = 3 AND TAcctID = 1;" &
             "INSERT INTO ARTransactions (ClientID, UnitAccountID, TAcctID, PostingCodeID, PostingDate, Amount, Description) VALUES " &
             "(1, 3, 1, 1, '2026-01-01', 200, 'January assessment'), (1, 3, 1, 3, '2026-01-05', -75, 'Payment')")
        ' The divisions, associations and groups, as the main window loads them after the login.
        Caliber.Globals.gCore.LoadStubs()
        Sta.Run(Sub()
                    Using f As New Caliber.frmTransactionAccount()
                        SetMember(f, "mCurUnitAccount", New Common_Objects.UnitAccount() With {.ID = 3})
                        SetMember(f, "mCurUnitTransactionAccount", New Common_Objects.TransactionAccount() With {.TAcctID = 1})
                        SetMember(f, "bIsNormal", True)
                        Invoke(f, "LoadThisTransactionAccount")
                        Dim rows = CType(Member(f, "SourceDT"), System.Data.DataTable).Rows
                        Assert.Equal(2, rows.Count)
                        Assert.Equal(125D, CDec(rows(1)("Balance")))
                    End Using
                End Sub)
    End Sub
    ' Billing records (frmBillingRecords): the association's billing records are listed with their
    ' posting code, amount and posting day.
    <Fact>
    Public Sub BillingRecords_AreListedForTheAssociation()
        Exec("DELETE FROM BillingRecords;" &
             "INSERT INTO BillingRecords (ClientID, UnitAccountID, Name, PostingCodeID, Amount, CalcType, PostingDay, Frequency, StartDate, EndDate) " &
             "VALUES (1, 1, 'Monthly Dues', 1, 150, 0, 1, 0, '2026-01-01', '2030-12-31'), (2, 4, 'Owner Dues', 4, 200, 0, 1, 0, '2026-01-01', '2030-12-31')")
        Sta.Run(Sub()
                    Using f As New Caliber.frmBillingRecords()
                        SetMember(f, "_bwLoad", New System.ComponentModel.BackgroundWorker())
                        SetMember(f, "mSettings", Activator.CreateInstance(GetType(Caliber.frmBillingRecords).GetNestedType("BillingRecordToolboxSettings", BindingFlags.NonPublic)))
                        Invoke(f, "LoadBillingRecords")
                        Dim grid = CType(Member(f, "dgMain"), ControlsLib.DJDataGridView)
                        Assert.Equal(1, grid.AllRows.Count)
                        Assert.Equal("Monthly Dues", CStr(grid.GetCellValue(grid.AllRows(0), 0)))
                    End Using
                End Sub)
    End Sub
    ' Billing record (frmBillingRecord): New > Select All, a Fixed record with its amount left empty:
    ' Save asks for the amount and stores no record.
    <Fact>
    Public Sub BillingRecord_FixedWithNoAmount_AsksForTheAmount_AndIsNotSaved()
        SharedObjects.Globals.gUsr.AddProp("Manage Billing Records")
        Dim client As New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1}
        Dim shown As New List(Of String)
        Sta.Run(Sub()
                    Using answerer = Answer(Sub(m)
                                                shown.Add(CStr(Member(m, "msgbox_text")))
                                                m.Close()
                                            End Sub), f As New Caliber.frmBillingRecord()
                        f.LoadForm(client, Nothing)
                        f.Show()
                        Click(f, "bbiSelectAll")
                        Member(f, "txtName").Text = "Pool Fee"
                        Member(f, "cboPostingCodes").Text = "ASMT"
                        Member(f, "cboTransactionAccounts").Text = "Assessments"
                        Assert.Equal("Fixed", Member(f, "cboCalcTypes").Text)
                        Click(f, "btnSave")
                    End Using
                End Sub)
        Assert.Equal({"Please enter an amount for this billing record."}, shown)
        Assert.Equal(0L, CLng(mDB.Read("SELECT count(*) FROM BillingRecords WHERE Name = ?", "Pool Fee").Rows(0)(0)))
    End Sub
    ' A billing record's units for a rental client by its groups (frmUnitSelection, as frmBillingRecord
    ' opens it with Rental Groups): Select All checks Harbor View Units' owner account, Clear All clears it.
    <Fact>
    Public Sub UnitSelection_RentalGroups_SelectAllAndClearAll()
        SharedObjects.Globals.gUsr.AddProp("Manage Billing Record Unit Assignments")
        Dim selected As New List(Of Boolean)
        Sta.Run(Sub()
                    Caliber.Globals.gCore.LoadStubs()
                    Using f As New Caliber.frmUnitSelection(2, New ArrayList, AlmeVo.Enums.ObjectTypes.Client, True, True, True)
                        f.Show()
                        Dim grid = CType(Member(f, "dgMain"), DataGridView)
                        WaitFor(Function() grid.Rows.Count > 0)
                        Dim account = CType(grid.Rows(0).Tag, Common_Objects.RentalGroupUnitAccount)
                        Click(f, "bbiSelectAll")
                        selected.Add(account.Selected)
                        Click(f, "bbiClearAll")
                        selected.Add(account.Selected)
                    End Using
                End Sub)
        Assert.Equal({True, False}, selected.ToArray())
    End Sub
    ' Coupons (FrmPendingCouponQueue): the queued coupon books are listed with their association,
    ' account and amount.
    <Fact>
    Public Sub PendingCouponQueue_ListsTheQueuedBooks()
        Exec("DELETE FROM CouponQueue;" &
             "INSERT INTO CouponQueue (ClientID, UnitAccountID, StartDate, EndDate, Amount) VALUES " &
             "(1, 1, '2026-01-01', '2026-12-31', 1800), (1, 2, '2026-01-01', '2026-12-31', 1200)")
        Sta.Run(Sub()
                    Using f As New Caliber.FrmPendingCouponQueue()
                        Dim rows = CType(Member(f, "dgCoupons"), DataGridView).Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).ToList()
                        Assert.Equal(2, rows.Count)
                        Assert.Equal("Willow Creek HOA", CStr(rows(0).Cells(0).Value))
                        Assert.Equal(FormatCurrency(1800D), CStr(rows(0).Cells(5).Value))
                    End Using
                End Sub)
    End Sub
End Class
