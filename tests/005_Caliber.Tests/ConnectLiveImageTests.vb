Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Lockbox document types and sources: a ledger's
' check and coupon items of a payment whose bank works through ConnectLive (Alliance), through the
' program's own forms on the sample book.
Public Class ConnectLiveImageTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Reports.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Common_Objects.Globals.SecurityService = mDB.Data.SecurityService
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        ' Both associations keep their operating cash at bank 1, here made a ConnectLive (Western Alliance) bank on the Master Bank List.
        Sta.Run(Sub() WithBank(1, Nothing, Sub(b)
                                               CType(Member(b, "cboAdvancedIntegration"), ControlsLib.BMComboBox).SelectedIndex = 2
                                               SaveBank(b)
                                           End Sub))
    End Sub

    ' The payment (ledger entry GLTransactionID gl) with a lockbox document of the given type. The program only reads
    ' this link (its ledgers, HasBankDocument): no form or job of it writes one, so it stands here as the data host keeps it.
    Private Function PaymentWithDocument(gl As Integer, docType As Integer) As Integer
        Dim id = CInt(mDB.Read("SELECT ARTransactionID FROM ARTransactions WHERE GLTransactionID = ?", gl).Rows(0)(0))
        mDB.Read("INSERT INTO LinkARTransactionToLockboxDocument (ARTransactionID, DocumentID, DocType) VALUES (?, 501, ?)", id, docType)
        Return id
    End Function

    ' Right-click on the ledger's row of the payment, as the grid selects it.
    Private Shared Sub RightClick(ledger As Form, id As Integer)
        Dim i = CType(Member(ledger, "ARTCollection"), ArrayList).Cast(Of Common_Objects.ARTransaction)().ToList().FindIndex(Function(t) t.ID = id)
        Dim gv = CType(Member(ledger, "gvmain"), DevExpress.XtraGrid.Views.Grid.GridView)
        gv.ClearSelection()
        gv.SelectRow(i)
        Dim menu = CType(Member(ledger, "ContextMenuStrip1"), ContextMenuStrip)
        menu.Show(ledger, New Drawing.Point(40, 40))
        menu.Close()
    End Sub

    ' Willow Creek HOA, WCH-0002's ledger: its $100.00 payment with a coupon in the lockbox offers View
    ' Coupon (LockboxDocumentTypes.Coupon), and View Coupon loads it from ConnectLive
    ' (LockboxSources.ELMENIAConnectLive, the value GetAutoLockboxSource gives).
    <Fact>
    Public Sub AccountLedger_PaymentWithCoupon_ViewCouponLoadsFromConnectLive()
        Dim id = PaymentWithDocument(1005, 2)
        Dim offered As Boolean = False, status As String = "", started As Boolean = False
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.LoadStubs()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 1))
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(2)
                    Caliber.Globals.gCore.CurrentUnitAccount.LoadUnit("")
                    Using host As New Form(), summary As New Caliber.frmUnitAccountTransactionAccounts(), ticker As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler ticker.Tick, Sub()
                                                    Dim d = LoadedLedger(Of Caliber.frmTransactionAccount)()
                                                    If d Is Nothing OrElse started Then Return
                                                    started = True
                                                    RightClick(d, id)
                                                    offered = CType(Member(d, "ViewCouponToolStripMenuItem"), ToolStripMenuItem).Available
                                                    Click(d, "ViewCouponToolStripMenuItem")
                                                    Dim st = Member(d, "fStatus")
                                                    If st IsNot Nothing Then status = CType(Member(st, "lblMessage"), Control).Text
                                                    d.Close()
                                                End Sub
                        host.Controls.Add(summary)
                        host.Show()
                        summary.SelectUnitAccount()
                        summary.OpenAccount(1)
                    End Using
                End Sub)
        Assert.True(offered)
        Assert.StartsWith("Loading coupon from ConnectLive!", status)
    End Sub

    ' Harbor View Rentals, HVR-0101's owner ledger: its $200.00 payment with a check image in the
    ' lockbox offers View Check (LockboxDocumentTypes.Check), and View Coupon loads from
    ' ConnectLive (LockboxSources.ELMENIAConnectLive); the payment's record shows View
    ' Check too (CheckImage, from its Check document).
    <Fact>
    Public Sub RentalLedger_PaymentWithCheck_ViewCheck_AndViewCouponFromConnectLive()
        Dim id = PaymentWithDocument(1009, 0)
        Dim check As Boolean = False, record As Boolean = False, status As String = "", started As Boolean = False
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.LoadStubs()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 2))
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(4)
                    Using host As New Form(), summary As New Caliber.frmUnitAccountTransactionAccounts(), ticker As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler ticker.Tick, Sub()
                                                    Dim d = LoadedLedger(Of Caliber.frmRentalUnitTransactionAccount)()
                                                    If d Is Nothing OrElse started Then Return
                                                    started = True
                                                    RightClick(d, id)
                                                    check = CType(Member(d, "ViewCheckToolStripMenuItem"), ToolStripMenuItem).Available
                                                    Click(d, "ViewCouponToolStripMenuItem")
                                                    Dim st = Member(d, "fStatus")
                                                    If st IsNot Nothing Then status = CType(Member(st, "lblMessage"), Control).Text
                                                    Using v As New Caliber.frmViewARTransactionRecord(800, Drawing.Point.Empty)
                                                        v.LoadForm(CType(Member(d, "ARTCollection"), ArrayList).Cast(Of Common_Objects.ARTransaction)().First(Function(t) t.ID = id))
                                                        v.Show()
                                                        record = CType(Member(v, "btnViewCheck"), Control).Visible
                                                    End Using
                                                    d.Close()
                                                End Sub
                        host.Controls.Add(summary)
                        host.Show()
                        summary.SelectUnitAccount()
                        ' The user double-clicks the owner account's row.
                        Dim grid = CType(Member(summary, "dgMain"), Control).Controls.OfType(Of DataGridView)().Single()
                        Dim cell = grid.GetCellDisplayRectangle(0, 0, False)
                        For Each clicks In {1, 2} ' as the window system hands the grid a double click
                            Dim at As New MouseEventArgs(MouseButtons.Left, clicks, cell.Left + cell.Width \ 2, cell.Top + cell.Height \ 2, 0)
                            For Each m In {"OnMouseDown", If(clicks = 1, "OnClick", "OnDoubleClick"), If(clicks = 1, "OnMouseClick", "OnMouseDoubleClick"), "OnMouseUp"}
                                GetType(Control).GetMethod(m, Any).Invoke(grid, {at})
                            Next
                        Next
                    End Using
                End Sub)
        Assert.True(check)
        Assert.StartsWith("Loading coupon from ConnectLive!", status)
        Assert.True(record)
    End Sub

    ' A ConnectLive lockbox batch posted (AutomatedBankingIntegration, ConnectLive): its check
    ' documents are written to the lockbox documents (the ELMENIAConnectLive case).
    <Fact>
    Public Sub ConnectLiveBatch_WritesItsCheckDocuments()
        Dim docs As New List(Of ZalnoTia.LockboxDocumentTransaction) From {
            New ZalnoTia.LockboxDocumentTransaction() With {.DocumentID = 7301, .DocumentType = "Check", .TransactionBatch = "CL0415"}}
        Dim abi As New BelteLin.AutomatedBankingIntegration(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, "")
        Invoke(abi, "WriteToLockboxDocumentsTable", AlmeVo.Enums.LockboxSources.ConnectLive, New DataTable(), docs, mDB.Data)
        Assert.Equal("CL0415", CStr(mDB.Read("SELECT BatchID FROM LockboxDocuments WHERE CheckID = 7301").Rows(0)(0)))
    End Sub
End Class
