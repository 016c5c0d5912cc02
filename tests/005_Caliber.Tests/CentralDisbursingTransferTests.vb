Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Central disbursing: the associations' payments made through the management company (GL-1003 of Willow Creek HOA, $210.00,
' and BSE-2003 of Harbor View Rentals, $95.00) transferred to its books and paid by its checks, on the local database
' (db/setup.sh sample), through frmCentralDisbursing as the AP menu opens it.
Public Class CentralDisbursingTransferTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        GetType(APVBCentralDispersing.CDPayment).Assembly.GetType("APVBCentralDispersing.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
    End Sub

    ' View Pending Transfers, then Process Transfers (no transfer report first): the company's ledger takes the money in,
    ' Disbursing Cash debited and Due to Associations credited $305.00 (not the associations' own cash accounts), and the
    ' checks the transfers wait for are drawn on Disbursing Cash.
    <Fact>
    Public Sub Transfers_CreditDueToAssociations_AndTheirChecksAreDrawnOnDisbursingCash()
        Dim drawnOn As Object() = Nothing, processed As Boolean = False
        Sta.Run(Sub()
                    Using f As New Caliber.frmCentralDisbursing(), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub()
                                                      For Each m In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal AndAlso Not TypeOf x Is Caliber.frmCDTransferPreview).ToArray()
                                                          Dim buttons = m.Controls.OfType(Of Button)().ToList()
                                                          If buttons.Count = 0 Then m.Close() : Continue For
                                                          Dim answer = buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = "No")
                                                          If answer Is Nothing Then answer = buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = "OK")
                                                          answer?.PerformClick()
                                                      Next
                                                      For Each p In Application.OpenForms.OfType(Of Caliber.frmCDTransferPreview)().Where(Function(x) x.Visible AndAlso Not processed).ToArray()
                                                          processed = True
                                                          ' Clicked after this tick, so that the next ticks answer what the click asks.
                                                          p.BeginInvoke(New Action(AddressOf p.btnProcess.PerformClick))
                                                      Next
                                                  End Sub
                        f.Show()
                        f.btnViewTransfers.PerformClick()
                        Dim loaded = CType(GetType(Caliber.frmCentralDisbursing).GetField("mDS", Any).GetValue(f), DataSet)
                        Using payments As New Caliber.frmCDPayments(loaded)
                            drawnOn = payments.SelectedPayments.Cast(Of APClasses.ClientAccountCollection)().
                                SelectMany(Function(c) c.Accounts.Cast(Of APClasses.AccountPaymentCollection)()).Select(Function(a) CObj(a.AccountID1)).ToArray()
                        End Using
                    End Using
                End Sub)
        Dim ledger = mDB.Read("SELECT a.AccountNumber, g.Debit, g.Amount FROM GeneralLedger g JOIN Accounts a ON a.AccountID = g.AccountID WHERE g.ClientID = ? ORDER BY g.GLID", -1)
        Assert.Equal({"1000 True 305", "2100 False 305"}, ledger.Rows.Cast(Of DataRow)().Select(Function(r) $"{r(0)} {r(1)} {CDec(r(2)):0.##}").ToArray())
        Dim cash = mDB.Read("SELECT AccountID FROM Accounts WHERE ClientID = ? AND AccountName = ?", -1, "Disbursing Cash").Rows(0)(0)
        Assert.Equal({cash, cash}, drawnOn)
    End Sub
End Class
