Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Issue 46's sweep of the added AdvancedIntegrationBanks names: the bank integration numbers that the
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

    Private Shared Function Member(o As Object, name As String) As Object
        Dim t As Type = o.GetType()
        Do Until t Is Nothing
            Dim f = t.GetField(name, Any Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return f.GetValue(o)
            Dim p = t.GetProperty(name, Any Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return p.GetValue(o)
            t = t.BaseType
        Loop
        Return Nothing
    End Function

    Private Shared Sub Invoke(o As Object, name As String)
        o.GetType().GetMethod(name, Any).Invoke(o, {Nothing, EventArgs.Empty})
    End Sub

    ' The Master Bank List as its menu opens it, with the bank of the given id selected; each modal
    ' dialog on the way goes to reply (messages are closed).
    Private Shared Sub WithBank(bankId As Integer, reply As Action(Of Form), work As Action(Of Caliber.frmBankManagement))
        Using answerer As New Timer With {.Interval = 200, .Enabled = True}, f As New Caliber.frmBankManagement(False)
            AddHandler answerer.Tick, Sub()
                                          For Each d In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                              If TypeOf d Is Caliber.frmMutualPaySettings Then reply(d) Else d.Close()
                                          Next
                                      End Sub
            f.LoadForm(False)
            f.Show()
            Dim grid = CType(Member(f, "dgMain"), DataGridView)
            Dim row = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CType(r.Tag, Common_Objects.Bank).BankID = bankId)
            grid.CurrentCell = row.Cells(0)
            row.Selected = True
            work(f)
        End Using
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
                                    Invoke(d, "btnSave_Click")
                                End Sub,
                             Sub(f)
                                 CType(Member(f, "cboAdvancedIntegration"), ControlsLib.BMComboBox).SelectedIndex = 3
                                 CType(Member(f, "txtCheckingRoutingNumber"), Control).Text = "021000021"
                                 CType(Member(f, "txtFractional"), Control).Text = ""
                                 Invoke(f, "btnCabSettings_Click")
                                 Invoke(f, "btnSave_Click")
                             End Sub)
                    WithBank(1, Sub(d)
                                    shown = CType(Member(d, "txtAAClientID"), Control).Text
                                    Invoke(d, "btnCancel_Click")
                                End Sub,
                             Sub(f) Invoke(f, "btnCabSettings_Click"))
                End Sub)
        Common_Objects.CommonFunctions.GetMOOInfo(1, url, id, secret, mgmt, er)
        Assert.Equal({"mp-client", "mp-client", "mp-secret", "http://localhost/mutualpay/"}, {shown, id, secret, url})
    End Sub

    ' A Western Alliance bank (2) with its ELMENIA key keeps the key when its contact is changed and
    ' saved; a bank on an integration partner ("Other", stored 5) opens as Other with its partner
    ' named, not as the Heritage Bank entry at that position.
    <Fact>
    Public Sub AllianceAndPartnerBanks_OpenAndSaveAsStored()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("UPDATE Banks SET UseAdvancedIntegration = 2, ELMENIAMgmtCoAuthKey = 'wab-key' WHERE BankID = 1; " &
                                        "UPDATE Banks SET UseAdvancedIntegration = 5, IntegrationPartnerID = 3 WHERE BankID = 2", er), er)
        Dim choice As String = "", partner As String = ""
        Sta.Run(Sub()
                    WithBank(1, Nothing, Sub(f)
                                             CType(Member(f, "txtContact"), Control).Text = "Dana Ruiz"
                                             CType(Member(f, "txtCheckingRoutingNumber"), Control).Text = "021000021"
                                             CType(Member(f, "txtFractional"), Control).Text = ""
                                             Invoke(f, "btnSave_Click")
                                         End Sub)
                    WithBank(2, Nothing, Sub(f)
                                             choice = CType(CType(Member(f, "cboAdvancedIntegration"), ControlsLib.BMComboBox).SelectedItem, SharedObjects.ComboObj).Text
                                             partner = CType(Member(f, "lblIntegrationPartnerName"), Control).Text
                                         End Sub)
                End Sub)
        Dim t = mDB.Read("SELECT Contact, ELMENIAMgmtCoAuthKey FROM Banks WHERE BankID = ?", 1)
        Assert.Equal({"Dana Ruiz", "wab-key"}, {CStr(t.Rows(0)(0)), CStr(t.Rows(0)(1))})
        Assert.Equal({"Other", "Task Agent"}, {choice, partner})
    End Sub

    ' New Invoice Entry (Willow Creek HOA, Greenway Landscaping) whose bank accounts are on MutualPay
    ' banks: Mutual Pay stays among the payment methods once the vendor is chosen (the bank account's
    ' choice offers it; the vendor's list tested DalviTec, its own 17).
    <Fact>
    Public Sub InvoiceEntry_OnAMutualPayBank_KeepsMutualPayForTheVendor()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("UPDATE Banks SET UseAdvancedIntegration = 3", er), er)
        GetType(AP___Invoice_Entry.frmInvoiceEntry).Assembly.GetType("AP___Invoice_Entry.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        Dim methods As String() = Nothing
        Sta.Run(Sub()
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
