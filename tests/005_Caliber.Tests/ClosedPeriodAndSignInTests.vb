' Drives two program forms on an STA thread against the shared sample database, then checks what
' they showed once the thread has finished. The first test closes the rental client's AR through
' the client closing form and opens that client's unit-account ledger from the transaction summary
' control. It reverses the ledger's first entry while two timers answer the dialogs that appear,
' capturing the closed-period question's text and the balance left after answering No. The second
' test points the user settings path at an empty temporary folder and reads whether the sign-in
' sheet options open with Lot Number selected.
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' A reversal into a closed AR period and the sign-in sheet's options, through the program's own forms on the
' sample book.
Public Class ClosedPeriodAndSignInTests
    Implements IClassFixture(Of LocalDatabase)

    ''' <summary>
    ''' Lets reflection reach the summary control's non-public double-click handler.
    ''' </summary>
    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    ''' <summary>
    ''' Points each module's global data access at the fixture database; the login is asserted so a
    ''' failed connection stops the test with its error text.
    ''' </summary>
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
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    ' Harbor View Rentals' AR closed through Client Period Closings (its default date, the end of last
    ' month), then on the rental owner ledger (HVR-0102, Owner Dues) the $200.00 dues of 1/1/2026
    ' reversed on 1/15/2026: the reversal (ClosingTypes.A_RClosed) asks the closed-period question, and
    ' No leaves the charge as it was.
    <Fact>
    Public Sub RentalLedgerReversal_IntoTheClosedARPeriod_AsksTheClosedPeriodQuestion()
        ' Written on the STA thread by the timer handlers and read after Sta.Run returns; started
        ' makes the reversal run only once.
        Dim asked As String = "", balance As String = "", started As Boolean = False
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.LoadStubs()
                    Using closing As New Caliber.frmClientClosing()
                        closing.Show()
                        Dim row = CType(Member(closing, "dgCC"), DataGridView).Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "Harbor View Rentals")
                        ' The close-AR cell is found by the column index the form keeps in
                        ' closeARChkIndex; saving it closes the period that the later reversal
                        ' posts into.
                        row.Cells(CInt(Member(closing, "closeARChkIndex"))).Value = True
                        CType(Member(closing, "btnSave"), Button).PerformClick()
                    End Using
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 2))
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(5)
                    ' Each pass handles every visible modal dialog. The date-and-reason dialog is
                    ' filled in and saved, the closed-period dialog's text is captured and
                    ' answered No, and any other dialog is closed with its visible OK button.
                    Dim answer As Action = Sub()
                                               For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                                   If TypeOf f Is SharedObjects.frmSelDateAndReasonValidated Then
                                                       Dim d = CType(f, SharedObjects.frmSelDateAndReasonValidated)
                                                       d.dtpPostingDate.Value = #1/15/2026#
                                                       d.dtpPostingDate.Checked = True
                                                       CType(Member(d, "txtReason"), Control).Text = "entered in error"
                                                       CType(Member(d, "btnSave"), Button).PerformClick()
                                                   ElseIf TypeOf f Is SharedObjects.frmClosedPeriodDialog Then
                                                       asked = CType(Member(f, "lblText"), Control).Text
                                                       CType(Member(f, "btnNo"), Button).PerformClick()
                                                   Else
                                                       ' A dialog with no visible OK button is left open.
                                                       f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso (b.Text = "OK" OrElse b.Text = "&OK"))?.PerformClick()
                                                   End If
                                               Next
                                           End Sub
                    ' Both timers keep ticking while a modal dialog pumps messages, so the
                    ' answerer can reply to dialogs raised from inside the ticker's own click.
                    Using host As New Form(), summary As New Caliber.frmUnitAccountTransactionAccounts(),
                          answerer As New Timer With {.Interval = 300, .Enabled = True}, ticker As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub() answer()
                        AddHandler ticker.Tick, Sub()
                                                    Dim d = Application.OpenForms.OfType(Of Caliber.frmRentalUnitTransactionAccount)().FirstOrDefault(Function(f) f.Visible)
                                                    ' Waits until the ledger window is visible and its
                                                    ' balance label no longer shows 9,999.99. It also
                                                    ' waits until no status window is visible, so the
                                                    ' reversal acts on a loaded ledger.
                                                    If d Is Nothing OrElse started OrElse CType(Member(d, "lblTodaysBal"), Control).Text.Contains("9,999.99") OrElse
                                                       Application.OpenForms.OfType(Of Common_Objects.frmStatus)().Any(Function(s) s.Visible) Then Return
                                                    started = True
                                                    ' The Reverse Entry click returns only after the
                                                    ' answerer has handled its dialogs, so the balance
                                                    ' read next reflects the No answer.
                                                    CType(Member(d, "gvmain"), DevExpress.XtraGrid.Views.Grid.GridView).SelectRow(0)
                                                    CType(Member(d, "ReverseEntryToolStripMenuItem"), ToolStripMenuItem).PerformClick()
                                                    balance = CType(Member(d, "lblTodaysBal"), Control).Text
                                                    d.Close()
                                                End Sub
                        host.Controls.Add(summary)
                        host.Show()
                        summary.SelectUnitAccount()
                        Dim grid = CType(Member(summary, "dgMain"), ControlsLib.DJDataGridView)
                        grid.SelectRow(grid.AllRows(0))
                        ' The handler is invoked directly with no sender or event arguments, after
                        ' the first summary row has been selected.
                        summary.GetType().GetMethod("dgMain_CellDoubleClick", Any).Invoke(summary, {Nothing, Nothing})
                    End Using
                End Sub)
        ' Checked off the STA thread on the text captured there.
        Assert.StartsWith("You are attempting to post a transaction into a closed accounting period.", asked)
        Assert.Contains("$200.00", balance)
    End Sub

    ' Generate Sign-in Sheet on Willow Creek HOA with no saved sheet settings: the options open with
    ' the default sort (SortByTypes.LotNumber) ticked as Lot Number.
    <Fact>
    Public Sub SignInSheetOptions_NewSettings_TickLotNumber()
        Dim lot As Boolean = False
        Sta.Run(Sub()
                    ' A fresh uniquely named temp folder, ending in a separator, holds no saved
                    ' sheet settings, so the form starts from its defaults.
                    Caliber.Globals.gUserSettingsPath = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "signin46-" & Guid.NewGuid().ToString("N"))).FullName & IO.Path.DirectorySeparatorChar
                    Using f As New Caliber.frmSignInSheetOptions(1, "Willow Creek HOA")
                        f.Show()
                        lot = CType(Member(f, "rSortLotNumber"), RadioButton).Checked
                    End Using
                End Sub)
        Assert.True(lot)
    End Sub
End Class
