Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Bulk printing of work queue letters and the lockbox repost, through the program's own forms and loaders on the sample book, from the point behind the edition check.
Public Class BulkPrintAndLockboxRepostTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' Templates: the Welcome Letter is made a work order template too (its Work Order usage ticked, Save). Maintenance
    ' viewer: WO-1002 opened, its letter set to print (Print ticked, Save and Close), then in Bulk Print mode Run Bulk
    ' Print on it: the batch print overrides the company set (the batch option off, at most 12 letters a batch) reach
    ' the viewer and its Bulk Print Options.
    <Fact>
    Public Sub MaintenanceBulkPrint_TakesTheBatchPrintOverrides()
        Dim er As String = "", showBatch As Boolean = True
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Assert.True(mDB.Data.Login(er), er) ' the manager signed in, with the role's rights (Manage Templates)
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO Settings (SettingName, SettingValue) VALUES ('OverrideViolationBulkPrint', '1'), ('ViolationBulkPrintBatchMax', '12')", er), er)
        Caliber.Globals.gUserSettingsPath = IO.Path.Combine(IO.Path.GetTempPath(), "bulkprint-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(Caliber.Globals.gUserSettingsPath)
        AlmeVo.Globals.gUserSettingsPath = Caliber.Globals.gUserSettingsPath ' the viewer's own settings (its filters) start unsaved
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs() ' the portfolio's objects and the company, as the program loads them at its start
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Sta.Run(Sub()
                    Using closer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler closer.Tick, Sub()
                                                    ' A status window closes itself when its worker ends (the template's save, the viewer's loads).
                                                    For Each d In Application.OpenForms.OfType(Of Caliber.frmBulkPrintFilter)().ToArray()
                                                        showBatch = Field(Of Boolean)(d, "bShowPrintBatch") : d.Close()
                                                    Next
                                                    Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.Modal AndAlso TypeOf f IsNot Common_Objects.frmStatus).ToList().ForEach(Sub(f) f.Close())
                                                End Sub
                        Using t As New Caliber.frmTemplatesCE()
                            t.Show()
                            Dim tree = Field(Of ControlsLib.DJTreeView)(t, "tvMain")
                            Dim group = tree.Nodes.First(Function(n) CStr(n.GetValue(0)) = "Miscellaneous Letters")
                            group.Expand(False)
                            tree.SelectedNode = group.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().First(Function(n) CStr(n.GetValue(0)) = "Welcome Letter")
                            Dim usage = Field(Of ControlsLib.TGCheckedListBox)(t, "clstUsage")
                            usage.SetItemChecked(Enumerable.Range(0, usage.Items.Count).Single(Function(i) CType(usage.Items(i), Common_Objects.ListItem).Text = "Work Order"), True)
                            t.btnSave.PerformClick()
                        End Using
                        Caliber.Globals.fMain = New Caliber.frmMain()
                        Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), v As New Caliber.frmDXMaintenanceViewer()
                            tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
                            GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                            host.Controls.Add(v)
                            host.Show()
                            Dim reload = Field(Of DevExpress.XtraBars.BarItem)(v, "tsbReload")
                            reload.PerformClick()
                            Dim gv = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(v, "gvMain")
                            Dim wo = Function() Enumerable.Range(0, gv.RowCount).Single(Function(i) CStr(gv.GetDataRow(i)("WorkOrderNumber")) = "WO-1002")
                            gv.SelectRow(wo())
                            Field(Of DevExpress.XtraBars.BarItem)(v, "tsbEdit").PerformClick()
                            Using p = Application.OpenForms.OfType(Of Caliber.frmProblem)().Single()
                                p.cboTemplates.SelectedItem = p.cboTemplates.Items.Cast(Of Common_Objects.Template)().Single(Function(x) x.Name = "Welcome Letter")
                                p.chkPrint.Checked = True
                                p.btnSaveAndClose.PerformClick()
                            End Using
                            reload.PerformClick()
                            Field(Of DevExpress.XtraBars.BarItem)(v, "tsbBulkPrint").PerformClick()
                            gv.GetDataRow(wo())("colPrint") = True
                            Field(Of DevExpress.XtraBars.BarItem)(v, "tsbRunBulkPrint").PerformClick()
                            Assert.False(showBatch)
                            Assert.Equal(12, Field(Of Integer)(v, "mMaxPrintJobItemCount"))
                        End Using
                    End Using
                End Sub)
    End Sub

    ' Alerts toolbox, an auto-lockbox payment of no known association opened from its alert, matched by hand to James
    ' Carter's account and posted again: the bank's automated banking integration settings (today as the posting date,
    ' the custom description) are the ones the repost posts it with.
    <Fact>
    Public Sub LockboxRepost_PostsWithTheBanksIntegrationSettings()
        Dim er As String = "", ds As New DataSet, recordID As Integer
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO ScheduleItems (ItemName, TaskType, IntervalType, Interval, ProcessThisTask) VALUES ('Bank integration', 15, 0, 1, true);" &
            "INSERT INTO ScheduleItemParams (TaskTypeID, ParamType, ParamValue, ParentID) SELECT 15, x.p, x.v, i.ItemID FROM ScheduleItems i, " &
            "(VALUES (92, '1'), (83, 'True'), (84, 'True'), (85, 'True'), (86, 'Lockbox repost')) x (p, v) WHERE i.TaskType = 15;" &
            "INSERT INTO BankBatches (BankID, BatchDate, Source) VALUES (1, LOCALTIMESTAMP, 'Bank');" &
            "INSERT INTO LockboxRecords (BankBatchID, ParentID, ItemAmount, PostingDate, RefNumber, Matched, Posted, DoNotProcess, Source, ExtraData, ExternalID, BankDataType, BankDataSource, BankAccountNumber) " &
            "SELECT max(BankBatchID), 7001, 250, '2026-11-02', '7731', false, false, false, 10, 'Association ID=0412|Account Number=', 9001, 1, 'Bank', 4400990001 FROM BankBatches", er), er)
        Assert.True(mDB.Data.SelectScalarInteger("SELECT RecordID FROM LockboxRecords WHERE ParentID = 7001", recordID, er), er)
        Sta.Run(Sub()
                    Using closer As New Timer With {.Interval = 300, .Enabled = True}, u As New Caliber.ucAdmin()
                        AddHandler closer.Tick, Sub()
                                                    For Each m In Application.OpenForms.OfType(Of Common_Objects.frmMatchOwner)().ToArray()
                                                        Dim gv = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(m, "gvMain")
                                                        Dim carter = Enumerable.Range(0, gv.RowCount).Where(Function(i) CStr(gv.GetDataRow(i)("AccountNumber")) = "WCH-0001").DefaultIfEmpty(-1).First()
                                                        If carter < 0 Then m.Close() : Continue For
                                                        gv.SelectRow(carter)
                                                        Click(m, "btnMatch")
                                                    Next
                                                    Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso TypeOf f IsNot Common_Objects.frmMatchOwner).ToList().ForEach(Sub(f) f.Close())
                                                End Sub
                        GetType(Caliber.ucAdmin).GetMethod("fAlerts_AutoLockboxMismatch", Any).Invoke(u, {recordID})
                    End Using
                End Sub)
        Assert.True(mDB.Data.SelectFill("SELECT a.Description, a.PostingDate, ua.AccountNumber FROM ARTransactions a JOIN UnitAccounts ua ON ua.UnitAccountID = a.UnitAccountID WHERE a.RefNumber = '7731'", "AR", ds, er), er)
        Dim posted As DataRow = ds.Tables("AR").Rows.Cast(Of DataRow)().Single()
        Assert.Equal({"Lockbox repost", "WCH-0001"}, {CStr(posted("Description")), CStr(posted("AccountNumber"))})
        Assert.Equal(Today, CDate(posted("PostingDate")).Date)
    End Sub

    ' Violation viewer in bulk print mode, Run Bulk Print on a violation whose notice the user queued (its manual action): the options
    ' dialog takes the batch print overrides, and its Continue keeps the options the viewer prints with.
    <Fact>
    Public Sub ViolationBulkPrint_TakesTheOverridesAndKeepsTheOptions()
        Dim er As String = "", showBatch As Boolean = True
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO Settings (SettingName, SettingValue) VALUES ('OverrideViolationBulkPrint', '1'), ('ViolationBulkPrintBatchMax', '12')", er), er)
        Caliber.Globals.gUserSettingsPath = IO.Path.Combine(IO.Path.GetTempPath(), "bulkprint-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(Caliber.Globals.gUserSettingsPath)
        AlmeVo.Globals.gUserSettingsPath = Caliber.Globals.gUserSettingsPath ' the viewer's own settings (vset.bin) start unsaved too
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs() ' the portfolio's objects and the company, as the program loads them at its start
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), closer As New Timer With {.Interval = 300, .Enabled = True},
                          v As New Caliber.frmDXViolationViewer()
                        AddHandler closer.Tick, Sub()
                                                    ' The manual action: send the fence notice (its letter not now).
                                                    For Each a In Application.OpenForms.OfType(Of Caliber.frmAction)().Where(Function(d) d.Visible AndAlso d.Tag Is Nothing).ToArray()
                                                        a.Tag = "answered"
                                                        a.chkSendLetter.Checked = True
                                                        a.cboTemplates.SelectedItem = a.cboTemplates.Items.Cast(Of Common_Objects.Template)().First(Function(t) t.Name = "Fence Violation Notice")
                                                        a.BeginInvoke(New Action(AddressOf a.btnSave.PerformClick))
                                                    Next
                                                    For Each d In Application.OpenForms.OfType(Of Caliber.frmBulkPrintFilter)().ToArray()
                                                        showBatch = Field(Of Boolean)(d, "bShowPrintBatch")
                                                        Click(d, "btnContinue")
                                                    Next
                                                    Application.OpenForms.Cast(Of Form)().Where(Function(f) (f.Modal AndAlso TypeOf f IsNot Caliber.frmAction) OrElse TypeOf f Is Common_Objects.frmStatus).ToList().ForEach(Sub(f) f.Close())
                                                End Sub
                        tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        host.Controls.Add(v)
                        host.Show()
                        Field(Of DevExpress.XtraBars.BarItem)(v, "tsbReload").PerformClick()
                        Dim gv = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(v, "gvMain")
                        ' V-2001 opened from the viewer: its next action "[Manual Action]" queues the fence notice to print.
                        gv.SelectRow(Enumerable.Range(0, gv.RowCount).Single(Function(i) CStr(gv.GetDataRow(i)("ViolationNumber")) = "V-2001"))
                        Field(Of DevExpress.XtraBars.BarItem)(v, "tsbEdit").PerformClick()
                        Using fv = Application.OpenForms.OfType(Of Caliber.frmViolation)().Single()
                            Field(Of ControlsLib.BMComboBox)(fv, "cboNextActions").SelectedItem = "[Manual Action]"
                        End Using
                        Field(Of DevExpress.XtraBars.BarItem)(v, "tsbReload").PerformClick()
                        Field(Of DevExpress.XtraBars.BarItem)(v, "tsbBulkPrint").PerformClick()
                        Assert.True(v.vs.BulkPrintMode)
                        Enumerable.Range(0, gv.RowCount).Select(Function(i) gv.GetDataRow(i)).Single(Function(x) CStr(x("ViolationNumber")) = "V-2001")("colPrint") = True
                        Field(Of DevExpress.XtraBars.BarItem)(v, "tsbRunBulkPrint").PerformClick()
                        Assert.False(showBatch)
                        Assert.Equal(12, Field(Of Integer)(v, "mMaxPrintJobItemCount"))
                        Assert.True(IO.File.Exists(Caliber.Globals.gUserSettingsPath & "vBulkSet.bin"))
                    End Using
                End Sub)
    End Sub
End Class
