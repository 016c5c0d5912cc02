Imports System.Windows.Forms
Imports Xunit

' The rental owner ledger, opened from a rental home's Accounting Summary on the sample book, behind the edition check.
Public Class RentalOwnerLedgerTests
    Implements IClassFixture(Of LocalDatabase)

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
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    ' The rental owner ledger (Harbor View Rentals, HVR-0102's Accounting Summary, its
    ' account opened): its $200.00 charge is listed and the balance line shows it.
    <Fact>
    Public Sub RentalOwnerLedger_ListsTheChargeAndItsBalance()
        Dim rows As Integer = -1, balance As String = ""
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.LoadStubs()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 2))
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(5)
                    Using host As New Form(), summary As New Caliber.frmUnitAccountTransactionAccounts(), ticker As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler ticker.Tick, Sub()
                                                    Dim d = LoadedLedger(Of Caliber.frmRentalUnitTransactionAccount)()
                                                    If d Is Nothing Then Return
                                                    ' closed before it is read: a tick that throws stops its timer for good and would leave the ledger open
                                                    d.Close()
                                                    rows = CType(Member(d, "SourceDT"), DataTable).Rows.Count
                                                    balance = CType(Member(d, "lblTodaysBal"), Control).Text
                                                End Sub
                        host.Controls.Add(summary)
                        host.Show()
                        summary.SelectUnitAccount()
                        Dim grid = CType(Member(summary, "dgMain"), ControlsLib.DJDataGridView)
                        grid.SelectRow(grid.AllRows(0))
                        Click(summary, "bbiView")
                    End Using
                End Sub)
        Assert.Equal(1, rows)
        Assert.Contains("$200.00", balance)
    End Sub

    ' HVR-0101's ledger (its $200.00 dues and $200.00 payment, neither applied) coloured by the legend under it: the
    ' charge not fully paid red, the payment with an unapplied balance green.
    <Fact>
    Public Sub RentalOwnerLedger_ColoursTheUnpaidChargeRed_AndTheUnappliedPaymentGreen()
        Dim shown As String() = Nothing
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.LoadStubs()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 2))
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(4)
                    Using host As New Form(), summary As New Caliber.frmUnitAccountTransactionAccounts(), ticker As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler ticker.Tick, Sub()
                                                    Dim d = LoadedLedger(Of Caliber.frmRentalUnitTransactionAccount)()
                                                    If d Is Nothing Then Return
                                                    d.Close()
                                                    Dim arts = CType(Member(d, "ARTCollection"), ArrayList), colours = CType(Member(d, "CustomColors"), ArrayList)
                                                    shown = Enumerable.Range(0, arts.Count).Select(Function(i) $"{arts(i).Description} {arts(i).Amount:0.##} {If(colours(i) = Drawing.Color.Transparent, "plain", If(colours(i).R > colours(i).G, "red", "green"))}").ToArray()
                                                End Sub
                        host.Controls.Add(summary)
                        host.Show()
                        summary.SelectUnitAccount()
                        Dim grid = CType(Member(summary, "dgMain"), ControlsLib.DJDataGridView)
                        grid.SelectRow(grid.AllRows(0))
                        Click(summary, "bbiView")
                    End Using
                End Sub)
        Assert.Equal({"Monthly Owner Dues 200 red", "Payment -200 green"}, shown)
    End Sub

    ' HVR-0102's ledger opened with an empty ledger settings file (artsettings.bin) in the user's
    ' settings folder: the settings are left as they are and the ledger lists its $200.00 charge.
    <Fact>
    Public Sub RentalOwnerLedger_OpensWithAnEmptySettingsFile()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(dir & "artsettings.bin", "")
        Dim saved = Caliber.Globals.gUserSettingsPath
        Caliber.Globals.gUserSettingsPath = dir
        Dim rows As Integer = -1
        Try
            OpenLedger(5, Sub(d) rows = CType(Member(d, "SourceDT"), DataTable).Rows.Count)
        Finally
            Caliber.Globals.gUserSettingsPath = saved
        End Try
        Assert.Equal(1, rows)
    End Sub

    ' HVR-0102's ledger, with nothing posted after today: the "Balance as of today" line, which tells
    ' a balance that differs from the ledger's own, is hidden.
    <Fact>
    Public Sub RentalOwnerLedger_HidesTodaysBalance_WhenNothingIsPostedAfterToday()
        Dim shown As Boolean = True
        OpenLedger(5, Sub(d) shown = CType(Member(d, "lblTodaysBal"), Control).Visible)
        Assert.False(shown)
    End Sub

    ' Opens the unit account's ledger from the Accounting Summary and reads it once loaded, while it is still shown.
    Private Sub OpenLedger(unitAccountID As Integer, read As Action(Of Form))
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.LoadStubs()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 2))
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(unitAccountID)
                    Using host As New Form(), summary As New Caliber.frmUnitAccountTransactionAccounts(), ticker As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler ticker.Tick, Sub()
                                                    Dim d = LoadedLedger(Of Caliber.frmRentalUnitTransactionAccount)()
                                                    If d Is Nothing Then Return
                                                    ticker.Stop()
                                                    Try
                                                        read(d)
                                                    Finally
                                                        d.Close()
                                                    End Try
                                                End Sub
                        host.Controls.Add(summary)
                        host.Show()
                        summary.SelectUnitAccount()
                        Dim grid = CType(Member(summary, "dgMain"), ControlsLib.DJDataGridView)
                        grid.SelectRow(grid.AllRows(0))
                        Click(summary, "bbiView")
                    End Using
                End Sub)
    End Sub
End Class
