' Signs in as the manager and, the first time only, drives the account forms to queue a coupon
' book for accounts 1 and 2 of client 1. The callback handed to Closer steers the dialogs those
' forms open: it ticks the queue option and clicks Process on the coupon options form, then clicks
' Print Coupon Book on the transaction account form once its data is loaded, and closes that form
' afterwards. One test reads owner names from the pending queue grid. The other redirects
' XDG_CONFIG_HOME to a temporary folder, saves connection settings there, runs the queue output
' and parses the CSV it writes.
Imports Xunit

' The coupon queue: coupons queued for two Willow Creek homes by each homeowner's Send Coupon Book (Output to 3rd Party
' Queue), listed by View Pending Queued Coupons and written by Output Queued Coupons (the association's Optimal coupon list).
Public Class CouponQueueJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        ' The fixture's database outlives each test instance, so the queue is filled only while
        ' client 1 has no queued rows; the second test to run reuses the coupons the first one
        ' queued.
        If CLng(mDB.Read("SELECT count(*) FROM CouponQueue WHERE ClientID = ?", 1).Rows(0)(0)) = 0 Then Queue()
    End Sub

    ' Send Coupon Book on each home's Assessments ledger (opened from its Accounting Summary), Output to 3rd Party Queue
    ' ticked, then Process; each message answered with OK.
    Private Sub Queue()
        ' A fresh folder per run means no option choices saved by an earlier run are read back.
        Caliber.Globals.gUserSettingsPath = IO.Path.Combine(IO.Path.GetTempPath(), "coupon-book-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar ' where the options form keeps the queue choice
        IO.Directory.CreateDirectory(Caliber.Globals.gUserSettingsPath)
        For Each account In {1, 2}
            ' Each account gets its own STA run with a new main form, reloaded stubs and client 1
            ' and that account set as current, before the ledger is opened.
            Sta.Run(Sub()
                        Caliber.Globals.fMain = New Caliber.frmMain()
                        Caliber.Globals.gCore.LoadStubs()
                        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 1))
                        Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(account)
                        ' asked stops Print Coupon Book being clicked twice while the first click
                        ' is pending. done is set only after that click returns, so the ledger
                        ' form is closed on a later tick.
                        Dim asked As Boolean = False, done As Boolean = False
                        Using host As New Windows.Forms.Form(), summary As New Caliber.frmUnitAccountTransactionAccounts(),
                              closing As Windows.Forms.Timer = Closer(Sub()
                                                                          ' The Tag marks an options form already handled, so
                                                                          ' a form still open on the next tick is not ticked
                                                                          ' and processed again. BeginInvoke posts the click
                                                                          ' so this handler returns first.
                                                                          For Each o In Windows.Forms.Application.OpenForms.OfType(Of Caliber.frmCouponOptions)().Where(Function(x) x.Visible AndAlso x.Tag Is Nothing).ToArray()
                                                                              o.Tag = "queued"
                                                                              Member(o, "chkOutputToQueue").Checked = True
                                                                              o.BeginInvoke(Sub() Click(o, "btnProcess"))
                                                                          Next
                                                                          Answer()
                                                                          Dim d = Windows.Forms.Application.OpenForms.OfType(Of Caliber.frmTransactionAccount)().FirstOrDefault(Function(f) f.Visible)
                                                                          If d Is Nothing Then Return
                                                                          If done Then d.Close() : Return
                                                                          ' SourceDT stays Nothing until the ledger's data has
                                                                          ' loaded, and printing waits for it.
                                                                          If asked OrElse Member(d, "SourceDT") Is Nothing Then Return
                                                                          asked = True
                                                                          d.BeginInvoke(Sub()
                                                                                            Click(d, "tsbPrintCouponBook")
                                                                                            done = True
                                                                                        End Sub)
                                                                      End Sub)
                            host.Controls.Add(summary)
                            host.Show()
                            summary.SelectUnitAccount()
                            summary.OpenAccount(1)
                        End Using
                    End Sub)
        Next
    End Sub

    ' The pending list names each queued coupon's owner.
    <Fact>
    Public Sub PendingQueue_NamesEachCouponsOwner()
        Dim owners As String() = Nothing
        Sta.Run(Sub()
                    Using f As New Caliber.FrmPendingCouponQueue()
                        f.Show()
                        Dim grid = CType(f.Controls.Find("dgCoupons", True)(0), Windows.Forms.DataGridView)
                        owners = grid.Rows.Cast(Of Windows.Forms.DataGridViewRow)().Select(Function(r) CStr(r.Cells(2).Value)).ToArray()
                    End Using
                End Sub)
        ' Assert.Equal compares the arrays element by element, so both the count and the grid's
        ' row order must match.
        Assert.Equal({"James Carter", "Ana Silva"}, owners)
    End Sub

    ' Willow Creek's coupons are Optimal's: the Optimal coupon list carries each queued coupon's account and scan line.
    <Fact>
    Public Sub OutputQueuedCoupons_WritesEachCouponsAccountAndScanLine()
        Dim er As String = "", folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "coupon-queue-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Dim oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", folder)
        Try
            ' The output is given the connection string directly, but the settings saved here land
            ' in the redirected folder rather than the user's own.
            Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = mDB.Data.ConnectionString, .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
            Caliber.Globals.gCore.LoadStubs()
            ' .Result blocks until the output task finishes, so the CSV exists before it is
            ' searched for.
            Dim result = New BelteLin.OutputQueuedCoupons(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType).OutputCouponsFromQueue(folder, "", 3, Caliber.Globals.gCore.Clients).Result
            Assert.True(result.ReturnValue, result.ErrorMsg)
            ' Finalizers run here so that objects still holding the CSV open release it before it
            ' is read and the folder is deleted.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            Dim rows As New List(Of String())
            ' Single fails unless exactly one matching file exists in the folder tree. Quoted
            ' fields keep any commas inside them.
            Using csv As New Microsoft.VisualBasic.FileIO.TextFieldParser(IO.Directory.GetFiles(folder, "Optimal_Coupons_*.csv", IO.SearchOption.AllDirectories).Single()) With {.Delimiters = {","}, .HasFieldsEnclosedInQuotes = True}
                Do Until csv.EndOfData : rows.Add(csv.ReadFields()) : Loop
            End Using
            ' The header row supplies column positions, so Scanline is found by name, not by
            ' index.
            Dim header = rows(0).ToList()
            Dim coupons = rows.Skip(1).ToArray()
            Assert.Equal(2, coupons.Length)
            Assert.All(coupons, Sub(c) Assert.StartsWith("0412", c(header.IndexOf("Scanline"))))
            Assert.Contains(coupons, Function(c) String.Join(",", c).Contains("WCH-0002"))
        Finally
            ' The old value is restored even when an assertion fails, so later tests read the
            ' usual settings folder.
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
            IO.Directory.Delete(folder, True)
        End Try
    End Sub
End Class
