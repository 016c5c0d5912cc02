' Adds a 300 MGMT charge on a client's Management Fees transaction account through
' frmMCBTransactionAccount, then presses Show Reversals with the invoice row selected and checks
' that the button stays down and that four transactions are listed, the invoice among them. The
' constructor sets the globals the forms read: the database, one fresh settings folder for both
' settings paths, a logged-in manager, MgmtCo, deposit settings and gCore with its stubs. A timer
' polls the open modal forms and marks each one it handles through Tag. It fills in the entry
' form, confirms the billing item dialog and presses OK or Yes on message boxes.
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Corporate accounting: Harbor View Rentals' Management Fees account (frmMCBTransactionAccount), a 300 MGMT charge added
' and posted to the client AP (an invoice row), then Show Reversals pressed with that invoice row selected.
Public Class CorporateShowReversalsTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        ' A unique temp folder with a temp subfolder; gmUserSettingsPath is its parent plus a
        ' forward slash, and Caliber's path is set to the same string.
        Common_Objects.Globals.gmUserSettingsPath = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString(), "temp")).Parent.FullName & "/"
        Caliber.Globals.gUserSettingsPath = Common_Objects.Globals.gmUserSettingsPath
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er) ' the user's role properties, as the login loads them
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    <Fact>
    Public Sub ShowReversals_WithAnInvoiceRowSelected_ShowsAllRows()
        ' Only TAcctID is set, looked up by the system code MGMTFEE; an empty result throws on
        ' Rows(0).
        Dim tacct As New Common_Objects.TransactionAccount With {.TAcctID = CInt(mDB.Read("SELECT TAcctID FROM TransactionAccounts WHERE SystemTAcctID = ?", "MGMTFEE").Rows(0)(0))}
        Dim types As New List(Of String), down As Boolean
        Sta.Run(Sub()
                    ' The new entry's form: a 300 MGMT charge; the billing item offered first; message boxes: Yes or OK.
                    Dim answer As New Timer With {.Interval = 200}
                    ' Tag Is Nothing selects forms not yet handled, so each dialog is answered
                    ' once even though the timer fires every 200 ms.
                    AddHandler answer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(m) m.Modal AndAlso m.Visible AndAlso m.Tag Is Nothing).ToList().ForEach(
                        Sub(m)
                            ' Marked before answering, so later ticks skip the form while its
                            ' queued click is still pending.
                            m.Tag = "answered"
                            If TypeOf m Is Caliber.frmMCBAREntry Then
                                m.Controls.Find("cboPostingCodes", True)(0).Text = "MGMT"
                                m.Controls.Find("txtAmount", True)(0).Text = "300"
                                m.Controls.Find("txtDescription", True)(0).Text = "March management fee"
                                m.Controls.Find("cmbCostCenter", True)(0).Text = "1-Corporate"
                                Dim save As Object = m.Controls.Find("btnSaveExit", True)(0)
                                ' The click is queued with BeginInvoke, so the Tick handler
                                ' returns before the entry's save runs and opens any dialog of its
                                ' own.
                                m.BeginInvoke(New Action(Sub() save.PerformClick()))
                            ElseIf TypeOf m Is Caliber.frmMCBBilllingItemByPostingCode Then
                                m.DialogResult = DialogResult.OK
                            Else
                                Dim b = m.Controls.OfType(Of Button)().FirstOrDefault(Function(x) {"OK", "Yes"}.Contains(x.Text.Replace("&", "")))
                                ' A dialog with no OK or Yes button has its mark cleared, so a
                                ' later tick looks at it again.
                                If b IsNot Nothing Then m.BeginInvoke(New Action(AddressOf b.PerformClick)) Else m.Tag = Nothing
                            End If
                        End Sub)
                    answer.Start()
                    Using f As New Caliber.frmMCBTransactionAccount(3)
                        f.LoadForm(2, tacct, True)
                        ' The loader is invoked directly on this thread before tsbNew, and again
                        ' after the entry, so ARTCollection includes the new charge.
                        f.GetType().GetMethod("LoadTransactionAccount_THREADED", Flags).Invoke(f, Nothing)
                        Field(Of DevExpress.XtraBars.BarButtonItem)(f, "tsbNew").PerformClick()
                        ' A function rather than a value, so each call reads ARTCollection as it
                        ' stands at that moment, before and after Show Reversals.
                        Dim shown = Function() CType(f.GetType().GetProperty("ARTCollection", Flags).GetValue(f), ArrayList).Cast(Of MCBClasses.MCBTransactions.IMcbTransaction)().ToList()
                        f.GetType().GetMethod("LoadTransactionAccount_THREADED", Flags).Invoke(f, Nothing)
                        Dim view = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(f, "gvmain")
                        view.ClearSelection()
                        ' FindIndex gives -1 when no invoice is listed, and the collection's index
                        ' is used as the grid row, so the order of ARTCollection must match the
                        ' view's.
                        view.SelectRow(shown().FindIndex(Function(t) TypeOf t Is MCBClasses.MCBTransactions.McbArInvoiceTransaction))
                        Dim button = Field(Of DevExpress.XtraBars.BarButtonItem)(f, "tsbShowReversals")
                        button.PerformClick()
                        down = button.Down
                        types.AddRange(shown().Select(Function(t) t.TransactionType.ToString()))
                    End Using
                    answer.Stop()
                End Sub)
        Assert.True(down)
        Assert.Contains("Invoice", types)
        Assert.Equal(4, types.Count)
    End Sub
End Class
