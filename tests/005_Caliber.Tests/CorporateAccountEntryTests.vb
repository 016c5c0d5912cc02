Imports System.Windows.Forms
Imports Xunit

' Corporate accounting: Harbor View Rentals' corporate transaction account (frmMCBTransactionAccount,
' the corporate client's Management Fees account), as the dashboard opens it.
Public Class CorporateAccountEntryTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        ' a settings folder of its own, with the temp folder the program makes in it
        Common_Objects.Globals.gmUserSettingsPath = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString(), "temp")).Parent.FullName & "/"
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    Private Function Scalar(sql As String) As Object
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill(sql, "S", ds, er), er)
        Return ds.Tables("S").Rows(0)(0)
    End Function

    ' Add New Entry: an MGMT charge of 900 (cost center 1-Corporate), posted to the client AP as the default Yes answers,
    ' with the association's billing item of the code, is recorded in the transaction account and as an invoice of
    ' Harbor View Rentals to the corporate accounting payee.
    <Fact>
    Public Sub AddEntry_PostedToClientAP_RecordsTheChargeAndItsInvoice()
        Dim tacct As New Common_Objects.TransactionAccount With {.TAcctID = CInt(Scalar("SELECT TAcctID FROM TransactionAccounts WHERE SystemTAcctID = 'MGMTFEE'"))}
        Dim shown As New List(Of String)
        Sta.Run(Sub()
                    Dim closer As New Timer With {.Interval = 200}
                    AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(m) m.Modal AndAlso m.Visible AndAlso m.Tag Is Nothing).ToList().ForEach(
                        Sub(m)
                            m.Tag = "answered"
                            If TypeOf m Is Caliber.frmMCBAREntry Then
                                m.Controls.Find("cboPostingCodes", True)(0).Text = "MGMT"
                                m.Controls.Find("txtAmount", True)(0).Text = "900"
                                m.Controls.Find("txtDescription", True)(0).Text = "March management fee"
                                m.Controls.Find("cmbCostCenter", True)(0).Text = "1-Corporate"
                                m.BeginInvoke(New Action(AddressOf CType(m.Controls.Find("btnSaveExit", True)(0), Button).PerformClick))
                            ElseIf TypeOf m Is Caliber.frmMCBBilllingItemByPostingCode Then
                                m.DialogResult = DialogResult.OK
                            ElseIf m.AcceptButton IsNot Nothing Then
                                Dim text As String = CStr(m.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(m))
                                shown.Add(text)
                                m.AcceptButton.PerformClick()
                                ' an error leaves the entry form open: it is closed, so the add path ends
                                If Not {"Do you want to post this transaction to the client AP?", "Transaction Recorded"}.Contains(text) Then
                                    Application.OpenForms.OfType(Of Caliber.frmMCBAREntry)().ToList().ForEach(Sub(a) a.BeginInvoke(New Action(AddressOf a.Close)))
                                End If
                            End If
                        End Sub)
                    closer.Start()
                    Using f As New Caliber.frmMCBTransactionAccount(3)
                        f.LoadForm(2, tacct, True)
                        Click(f, "AddNewEntryToolStripMenuItem")
                    End Using
                    closer.Stop()
                End Sub)
        Assert.Contains("Transaction Recorded", shown)
        Assert.Equal(900D, CDec(mDB.Read("SELECT i.Amount FROM ARTransactions a JOIN Invoices i ON i.InvoiceID = a.RefundInvoiceID JOIN Vendors v ON v.VendorID = i.PayeeID " &
                                         "WHERE a.UnitAccountID = -2 AND a.TAcctID = ? AND a.Description = 'March management fee' AND i.ClientID = 2 AND v.CorporateAccountingPayee", tacct.TAcctID).Rows(0)(0)))
    End Sub
End Class
