Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Result columns under the names their procedures declare, Advanced Search's Account tab,
' the lockbox repost's links, the notification processes' stages and the delinquency run's lock, through the
' program's own forms and classes on the sample book, from the point behind the edition check.
Public Class ViewerColumnsAndRunLockTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' Alerts toolbox, Alert History: the user's two alerts are listed under their date and type, the columns the
    ' window keeps of GetAlertHistory's (AlertDate as the procedure names it).
    <Fact>
    Public Sub AlertHistory_ShowsTheDateAndTypeOfEachAlert()
        Dim er As String = "", oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "columns-" & Guid.NewGuid().ToString("N"))).FullName)
        Try
            ' The alerts part reads its data object from the saved connection settings, kept in a folder of the test's own.
            Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = mDB.Data.ConnectionString, .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
            ' The alerts part keeps its data object until a logout clears it, as frmMain's logout does here.
            Dim logout As New Alerts.KillDT()
            Sta.Run(Sub()
                        Using f As New Alerts.frmAltHistory()
                            f.Show()
                            Dim gv = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(f, "mGV")
                            Assert.Equal({"AlertDate", "Type"}, gv.VisibleColumns.Cast(Of DevExpress.XtraGrid.Columns.GridColumn)().Select(Function(c) c.FieldName).ToArray())
                            Assert.Equal(2, gv.RowCount)
                        End Using
                    End Sub)
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
        End Try
    End Sub

    ' Violation viewer, Reload twice and Bulk Print: the columns saved at the first load are shown again at the second,
    ' and bulk print mode shows the check column (colPrint).
    <Fact>
    Public Sub ViolationViewer_KeepsItsColumnsOnTheSecondReload()
        Caliber.Globals.gUserSettingsPath = IO.Path.Combine(IO.Path.GetTempPath(), "columns-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(Caliber.Globals.gUserSettingsPath)
        AlmeVo.Globals.gUserSettingsPath = Caliber.Globals.gUserSettingsPath
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), closer As New Timer With {.Interval = 300, .Enabled = True},
                          v As New Caliber.frmDXViolationViewer()
                        AddHandler closer.Tick, Sub() Application.OpenForms.OfType(Of Common_Objects.frmStatus)().Where(Function(d) d.Visible).ToList().ForEach(Sub(d) d.Close())
                        tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        host.Controls.Add(v)
                        host.Show()
                        Dim gv = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(v, "gvMain")
                        Field(Of DevExpress.XtraBars.BarItem)(v, "tsbReload").PerformClick()
                        Dim first = gv.VisibleColumns.Count
                        Field(Of DevExpress.XtraBars.BarItem)(v, "tsbReload").PerformClick()
                        Assert.True(first > 1)
                        Assert.Equal(first, gv.VisibleColumns.Count)
                        Field(Of DevExpress.XtraBars.BarItem)(v, "tsbBulkPrint").PerformClick()
                        Assert.True(gv.Columns("colPrint").Visible)
                    End Using
                End Sub)
    End Sub

    ' Advanced Search, Account tab: the owner's name typed and Enter keep the one account of that owner, listed with
    ' its association, and the row holds the group the double-click opens.
    <Fact>
    Public Sub AdvancedSearch_FindsTheAccountOfAnOwnersName()
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.fMain.AdvancedSearchToolStripMenuItem.Checked = True
                    Using tv As New Caliber.frmDXMainTreeView(), host As New Form()
                        tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        host.Controls.Add(tv.uAdmin)
                        host.Show()
                        GetType(Caliber.ucAdmin).GetMethod("LoadAdvSearchWindow", Any).Invoke(tv.uAdmin, Nothing) ' made hidden at the start
                        tv.uAdmin.ToggleToolbox1("Advanced Search", True) ' View > Advanced Search
                        Dim f = tv.uAdmin.fAdvSearch
                        Dim name = f.Controls.Find("txtName", True).Single()
                        Dim gv = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(f, "gvMain")
                        name.Text = "Baker"
                        PressKey(name, Keys.Enter)
                        Assert.Equal(1, gv.RowCount)
                        Dim row = gv.GetDataRow(0)
                        Assert.Contains("Baker", CStr(row("DisplayName")))
                        Assert.Equal({"Willow Creek HOA", "1"}, {CStr(row("ClientName")), CStr(row("GroupID"))})
                        Assert.Contains("ClientName", gv.VisibleColumns.Cast(Of DevExpress.XtraGrid.Columns.GridColumn)().Select(Function(c) c.FieldName))
                    End Using
                End Sub)
    End Sub

    ' Alerts toolbox, an auto-lockbox payment matched by hand to Ana Silva's account in the match-owner dialog (which
    ' opens at its own size without a check image) and posted again: the record and the AR payment name each other.
    <Fact>
    Public Sub LockboxRepost_LinksTheRecordAndItsPayment()
        Dim er As String = "", recordID As Integer, width As Integer
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO BankBatches (BankID, BatchDate, Source) VALUES (1, LOCALTIMESTAMP, 'Bank');" &
            "INSERT INTO LockboxRecords (BankBatchID, ParentID, ItemAmount, PostingDate, RefNumber, Matched, Posted, DoNotProcess, Source, ExtraData, BankDataType, BankDataSource, BankAccountNumber) " &
            "SELECT max(BankBatchID), 7101, 250, LOCALTIMESTAMP, '8841', false, false, false, 0, 'Association ID=0412', 1, 'Bank', 4400990001 FROM BankBatches", er), er)
        Assert.True(mDB.Data.SelectScalarInteger("SELECT RecordID FROM LockboxRecords WHERE ParentID = 7101", recordID, er), er)
        Sta.Run(Sub()
                    Using closer As New Timer With {.Interval = 300, .Enabled = True}, u As New Caliber.ucAdmin()
                        AddHandler closer.Tick, Sub()
                                                    For Each m In Application.OpenForms.OfType(Of Common_Objects.frmMatchOwner)().ToArray()
                                                        Dim gv = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(m, "gvMain")
                                                        width = m.Width
                                                        gv.SelectRow(Enumerable.Range(0, gv.RowCount).First(Function(i) CStr(gv.GetDataRow(i)("AccountNumber")) = "WCH-0002"))
                                                        Click(m, "btnMatch")
                                                    Next
                                                    Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso TypeOf f IsNot Common_Objects.frmMatchOwner).ToList().ForEach(Sub(f) f.Close())
                                                End Sub
                        GetType(Caliber.ucAdmin).GetMethod("fAlerts_AutoLockboxMismatch", Any).Invoke(u, {recordID})
                    End Using
                End Sub)
        Assert.True(width > 500, "match-owner dialog " & width & " px wide")
        Dim ds = mDB.Read("SELECT ua.AccountNumber, r.ARTransactionID, a.ARTransactionID AS PaymentID, a.LockboxRecordID FROM LockboxRecords r " &
            "JOIN UnitAccounts ua ON ua.UnitAccountID = r.UnitAccountID JOIN ARTransactions a ON a.RefNumber = '8841' WHERE r.RecordID = ?", recordID)
        Dim link As DataRow = ds.Rows.Cast(Of DataRow)().Single()
        Assert.Equal("WCH-0002", CStr(link("AccountNumber")))
        Assert.Equal(CInt(link("PaymentID")), CInt(link("ARTransactionID")))
        Assert.Equal(recordID, CInt(link("LockboxRecordID")))
    End Sub

    ' Master Notification Processes: a process made with File > New Notification Process (its name typed into the
    ' question) and given a stage (New Stage, Save); focusing one process and then another shows the stages of the
    ' process focused.
    <Fact>
    Public Sub NotificationProcesses_ShowTheStagesOfTheProcessFocused()
        Dim er As String = ""
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Assert.True(mDB.Data.Login(er), er) ' the manager, whose role may manage the processes
        Sta.Run(Sub()
                    Using f As New Caliber.frmMasterNotificationProcesses(),
                          answerer = Answer(Sub(d)
                                                Dim all As New List(Of Control), walk As Action(Of Control) = Nothing
                                                walk = Sub(c)
                                                           For Each x As Control In c.Controls
                                                               all.Add(x)
                                                               walk(x)
                                                           Next
                                                       End Sub
                                                walk(d)
                                                Dim name = all.OfType(Of TextBox)().FirstOrDefault()
                                                If name IsNot Nothing Then name.Text = "Parking notices"
                                                all.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso {"OK", "Yes"}.Contains(b.Text.Replace("&", "")))?.PerformClick()
                                            End Sub)
                        f.Show()
                        Dim tree = Field(Of ControlsLib.DJTreeView)(f, "tvMain")
                        Dim grid = Field(Of ControlsLib.DJDataGridView)(f, "dgMain")
                        Dim nodes As Func(Of IEnumerable(Of DevExpress.XtraTreeList.Nodes.TreeListNode), IEnumerable(Of DevExpress.XtraTreeList.Nodes.TreeListNode)) = Nothing
                        nodes = Function(level) level.SelectMany(Function(n) {n}.Concat(nodes(n.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)())))
                        Dim node = Function(name As String) nodes(tree.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)()).Distinct().Single(Function(n) CStr(n.GetDisplayText(0)) = name)
                        tree.FocusedNode = node("Courtesy letters")
                        Click(f, "tsFileNewNotificationProcess")
                        tree.FocusedNode = node("Parking notices")
                        Click(f, "NewStageToolStripMenuItem")
                        Field(Of Object)(f, "nudFollowUp").Value = 7
                        Click(f, "btnSave")
                        For Each p In {("Courtesy letters", 2), ("Parking notices", 1), ("Courtesy letters", 2)}
                            tree.FocusedNode = node(p.Item1)
                            Assert.Equal(p.Item1, CType(tree.SelectedNode.Tag, Object).ProcessName)
                            Assert.Equal(p.Item2, grid.AllRows.Count)
                        Next
                    End Using
                End Sub)
    End Sub

    ' Delinquency run while another user's run holds Willow Creek: the run stops before it posts, saying a run is in
    ' progress (SM_TryAcquireDelinquencyRunLock), with no error of its own.
    <Fact>
    Public Sub DelinquencyRun_StopsWhileAnotherRunHoldsTheAssociation()
        Dim er As String = "", batches As Integer, after As Integer, held As New DataSet, msg As String = ""
        Dim ids As New DataTable("ClientIDs") : ids.Columns.Add("ID", GetType(Integer)) : ids.Rows.Add(1)
        Assert.True(mDB.Data.ExecuteSPFillWithTableInputs(New Dictionary(Of String, DataTable) From {{"@ClientIDs", ids}},
            {New OleDb.OleDbParameter("@UserID", OleDb.OleDbType.Integer) With {.Value = 2}}, "SM_TryAcquireDelinquencyRunLock", held, msg), msg)
        Assert.Equal(0, held.Tables(0).Rows.Count)
        Assert.True(mDB.Data.SelectScalarInteger("SELECT count(*) FROM Batch", batches, er), er)
        Dim ok As Boolean = True, shown As New List(Of String)
        Sta.Run(Sub()
                    Using closer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler closer.Tick, Sub()
                                                    For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal).ToArray()
                                                        shown.Add(CStr(Member(f, "msgbox_text")))
                                                        f.Close()
                                                    Next
                                                End Sub
                        Dim units As New ArrayList From {New Delinquency.DelinquencyUnitItems(1)}
                        ok = New Caliber.DelinquencyProcessing(SharedObjects.Globals.gUsr).PostDelinquencies(units, 0, Today, Today, Today, Today, Today, New ArrayList, 0, False, True, "", False, False, Nothing, er)
                    End Using
                End Sub)
        Assert.False(ok)
        Assert.Equal({"A delinquency run is already in progress for one or more of the selected communities. Please wait for it to complete and try again."}, shown)
        Assert.Equal("", er)
        Assert.True(mDB.Data.SelectScalarInteger("SELECT count(*) FROM Batch", after, er), er)
        Assert.Equal(batches, after)
    End Sub
End Class
