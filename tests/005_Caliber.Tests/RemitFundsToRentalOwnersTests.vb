Imports System.Windows.Forms
Imports Xunit

' Remit Funds to Rental Owners (frmRemitFundsForRentalOwners, as the AP menu opens it) on the local database (db/setup.sh
' sample): Harbor View Rentals' owners, Priya Shah (paid $200.00, an ACH bank account on file) and Owen Reed (paid nothing).
Public Class RemitFundsToRentalOwnersTests
    Implements IClassFixture(Of LocalDatabase)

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

    ' Ticking Harbor View lists what Priya paid, by ACH; Post, paid from Operating Cash, writes the invoice of her $200 to
    ' the owner, and the form opened again lists nothing more for her (what was paid out is not remitted twice).
    <Fact>
    Public Sub RemittedFunds_AreInvoicedToTheOwner_AndNotListedAgain()
        Dim listed As New List(Of String())
        Sta.Run(Sub()
                    For Each round In {1, 2}
                        Using f As New Caliber.frmRemitFundsForRentalOwners(), answerer As New Timer With {.Interval = 300, .Enabled = True}
                            AddHandler answerer.Tick, Sub()
                                                          For Each m In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                                              Dim account = TryCast(m, Caliber.frmSelectPaymentAccount)
                                                              If account IsNot Nothing Then
                                                                  account.cmbPaymentGLs.SelectedItem = account.cmbPaymentGLs.Items.Cast(Of Object)().First(Function(i) i.ToString() = "1000 - Operating Cash")
                                                                  account.btnContinue.PerformClick()
                                                                  Continue For
                                                              End If
                                                              Dim ok = m.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = "OK")
                                                              If ok IsNot Nothing Then ok.PerformClick() Else m.Close()
                                                          Next
                                                      End Sub
                            f.Show()
                            f.tvClients.GetNodeList().Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().Single(Function(n) CStr(n.GetValue(0)) = "Harbor View Rentals").Checked = True
                            listed.Add(f.dgMain.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value & "|" & r.Cells(3).Value & "|" & r.Cells(6).Value)).ToArray())
                            If round = 1 Then f.btnPost.PerformClick()
                        End Using
                    Next
                End Sub)
        Assert.Equal({"Priya Shah|$200.00|ACH"}, listed(0))
        Assert.Empty(listed(1))
        Dim written = mDB.Read("SELECT i.Amount, a.AccountNumber FROM Invoices i JOIN Accounts a ON a.AccountID = i.PaymentGLAccountID " &
                               "WHERE i.InvoiceNumber = ? AND i.PayeeID = (SELECT c.ContactID FROM Contacts c WHERE c.DisplayName = ?)", "REMIT", "Priya Shah")
        Assert.Equal({"200|1000"}, written.Rows.Cast(Of DataRow)().Select(Function(r) CDec(r(0)).ToString("0") & "|" & r(1)).ToArray())
    End Sub
End Class
