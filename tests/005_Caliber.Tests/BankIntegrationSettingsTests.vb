Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Bank integrations: the bank integration numbers that the
' Master Bank List stores (1 Columbia Bank, 2 Western Alliance, 3 MutualPay, 5 Other partner) read
' back by the names the bank class tests, through the program's own forms on the sample book.
Public Class BankIntegrationSettingsTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Common_Objects.Globals.SecurityService = mDB.Data.SecurityService
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
    End Sub

    ' First Community Bank set to CYRATIA Property Pay (MutualPay) with its MutualPay settings entered
    ' and saved: the settings open again with the client id entered, and the MutualPay balance and
    ' transfer calls (GetMOOInfo) read the same client id and address.
    <Fact>
    Public Sub MutualPayBank_SettingsSaved_OpenAgainAndReachTheBalanceCall()
        Dim shown As String = Nothing, url As String = "", id As String = "", secret As String = "", mgmt As String = "", er As String = ""
        Sta.Run(Sub()
                    WithBank(1, Sub(d)
                                    CType(Member(d, "txtAAClientID"), Control).Text = "mp-client"
                                    CType(Member(d, "txtAAClientSecret"), Control).Text = "mp-secret"
                                    CType(Member(d, "txtUrl"), Control).Text = "http://localhost/mutualpay/"
                                    Click(d, "btnSave")
                                End Sub,
                             Sub(f)
                                 CType(Member(f, "cboAdvancedIntegration"), ControlsLib.BMComboBox).SelectedIndex = 3
                                 Invoke(f, "btnCabSettings_Click")
                                 SaveBank(f)
                             End Sub)
                    WithBank(1, Sub(d)
                                    shown = CType(Member(d, "txtAAClientID"), Control).Text
                                    Click(d, "btnCancel")
                                End Sub,
                             Sub(f) Invoke(f, "btnCabSettings_Click"))
                End Sub)
        Common_Objects.CommonFunctions.GetMOOInfo(1, url, id, secret, mgmt, er)
        Assert.Equal({"mp-client", "mp-client", "mp-secret", "http://localhost/mutualpay/"}, {shown, id, secret, url})
    End Sub

    ' A Western Alliance bank (2) with its ELMENIA key keeps the key and its routing number when
    ' its contact is changed and saved; a bank on an integration partner ("Other", stored 5) opens
    ' as Other with its partner named. The Master Bank List's partner choice offers public partners
    ' only: the sample's one partner, the Task Agent (3), is internal, so the bank is put on it here.
    <Fact>
    Public Sub AllianceAndPartnerBanks_OpenAndSaveAsStored()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("UPDATE Banks SET UseAdvancedIntegration = 2, ELMENIAMgmtCoAuthKey = 'wab-key' WHERE BankID = 1; " &
                                        "UPDATE Banks SET UseAdvancedIntegration = 5, IntegrationPartnerID = 3 WHERE BankID = 2", er), er)
        Dim choice As String = "", partner As String = "", routing = mDB.Read("SELECT RoutingNumber FROM Banks WHERE BankID = ?", 1).Rows(0)(0)
        Sta.Run(Sub()
                    WithBank(1, Nothing, Sub(f)
                                             CType(Member(f, "txtContact"), Control).Text = "Dana Ruiz"
                                             SaveBank(f)
                                         End Sub)
                    WithBank(2, Nothing, Sub(f)
                                             choice = CType(CType(Member(f, "cboAdvancedIntegration"), ControlsLib.BMComboBox).SelectedItem, SharedObjects.ComboObj).Text
                                             partner = CType(Member(f, "lblIntegrationPartnerName"), Control).Text
                                         End Sub)
                End Sub)
        Dim t = mDB.Read("SELECT Contact, ELMENIAMgmtCoAuthKey, RoutingNumber FROM Banks WHERE BankID = ?", 1)
        Assert.Equal({"Dana Ruiz", "wab-key", CStr(routing)}, {CStr(t.Rows(0)(0)), CStr(t.Rows(0)(1)), CStr(t.Rows(0)(2))})
        Assert.Equal({"Other", "Task Agent"}, {choice, partner})
    End Sub

    ' New Invoice Entry (Willow Creek HOA, Greenway Landscaping) whose bank accounts are on MutualPay
    ' banks: Mutual Pay stays among the payment methods once the vendor is chosen, as the bank account's
    ' choice offers it.
    <Fact>
    Public Sub InvoiceEntry_OnAMutualPayBank_KeepsMutualPayForTheVendor()
        GetType(AP___Invoice_Entry.frmInvoiceEntry).Assembly.GetType("AP___Invoice_Entry.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        Dim methods As String() = Nothing
        Sta.Run(Sub()
                    For Each bank In {1, 2}
                        WithBank(bank, Nothing, Sub(b)
                                                    CType(Member(b, "cboAdvancedIntegration"), ControlsLib.BMComboBox).SelectedIndex = 3
                                                    SaveBank(b)
                                                End Sub)
                    Next
                    Caliber.Globals.gCore.LoadStubs()
                    Using f As New AP___Invoice_Entry.frmInvoiceEntry(AP___Invoice_Entry.frmInvoiceEntry.EntryType.Invoice, 0, 0, SharedObjects.Globals.gUsr, False, Nothing)
                        f.Show()
                        Dim clients = CType(Member(f, "cboClients"), AP___Invoice_Entry.InvoiceEntryGridLookup)
                        Dim vendors = CType(Member(f, "cboVendors"), AP___Invoice_Entry.InvoiceEntryGridLookup)
                        Dim list = CType(Member(f, "cboPaymentMethods"), ControlsLib.BMComboBox)
                        WaitFor(Function() clients.Properties.DataSource IsNot Nothing)
                        clients.EditValue = 1
                        WaitFor(Function() vendors.Properties.DataSource IsNot Nothing)
                        vendors.EditValue = 1
                        WaitFor(Function() list.Text <> "")
                        methods = list.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray()
                    End Using
                End Sub)
        Assert.Contains("Mutual Pay", methods)
    End Sub
End Class
