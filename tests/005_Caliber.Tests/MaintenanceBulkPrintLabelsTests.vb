' Runs a bulk print with labels through the real forms on an STA thread and counts how often the
' label options dialog is shown. The constructor points the data globals of three assemblies at
' the fixture database, logs in, and gives each instance its own temporary settings folder. The
' test first ticks Work Order usage on the Welcome Letter template, sets WO-1002 to print it, and
' records an action on it. Then it runs Bulk Print. A timer answers every dialog along the way,
' and the count it keeps is checked once Sta.Run has returned.
Imports System.Windows.Forms
Imports Xunit

' Maintenance viewer, Run Bulk Print with Print Labels ticked: the work order letters are made and saved to
' one document, and the user is asked once for the label options.
Public Class MaintenanceBulkPrintLabelsTests
    Implements IClassFixture(Of LocalDatabase)

    ''' <summary>
    ''' Lets reflection reach the mAdmin property on frmMain, which need not be public.
    ''' </summary>
    Private Const Any As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        ' The printing assembly's Globals type is found by name from the PrintEngine assembly, so
        ' that its DT reads the same fixture database.
        GetType(CaliberPrinting.PrintEngine).Assembly.GetType("CaliberPrinting.Globals").GetProperty("DT").SetValue(Nothing, db.Data)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        ' A new GUID folder for each test instance means settings saved by an earlier run cannot
        ' change what the viewer or the print code see here.
        Caliber.Globals.gUserSettingsPath = IO.Path.Combine(IO.Path.GetTempPath(), "bulklabels-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(Caliber.Globals.gUserSettingsPath)
        AlmeVo.Globals.gUserSettingsPath = Caliber.Globals.gUserSettingsPath
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    ' Templates: the Welcome Letter made a work order template too. WO-1002 set to print it (Save and Close), an
    ' action on it recorded, then Bulk Print mode, Run Bulk Print on it: Save to one document (save only), Print
    ' Labels, Continue. The label options are cancelled each time they are asked; the other questions are answered
    ' No (the folder to save in is not chosen).
    <Fact>
    Public Sub BulkPrintWithLabels_AsksForTheLabelOptionsOnce()
        ' Raised by the timer each time it finds a label options dialog visible; the test expects
        ' exactly one.
        Dim asked As Integer = 0
        Sta.Run(Sub()
                    ' The timer ticks every 300 ms on this STA thread, including while modal
                    ' dialogs run their own message loops, so it can answer them as they appear.
                    Using closer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler closer.Tick, Sub()
                                                    ' The Tag marks a filter dialog as answered, so
                                                    ' later ticks do not tick its boxes or press
                                                    ' Continue a second time. BeginInvoke defers the
                                                    ' Continue click until after this tick handler
                                                    ' returns.
                                                    For Each d In Application.OpenForms.OfType(Of Caliber.frmBulkPrintFilter)().Where(Function(x) x.Visible AndAlso x.Tag Is Nothing).ToArray()
                                                        d.Tag = "answered"
                                                        Field(Of ControlsLib.TGCheckBox)(d, "chkSaveToOneDocument").Checked = True
                                                        Field(Of ControlsLib.TGCheckBox)(d, "chkSaveOnly").Checked = True
                                                        Field(Of ControlsLib.TGCheckBox)(d, "chkPrintLabels").Checked = True
                                                        d.BeginInvoke(New Action(Sub() Click(d, "btnContinue")))
                                                    Next
                                                    ' Setting DialogResult on a modal form closes it,
                                                    ' and Cancel declines the labels each time they are
                                                    ' asked.
                                                    For Each d In Application.OpenForms.OfType(Of Caliber.frmSimpleLabelOptions)().Where(Function(x) x.Visible).ToArray()
                                                        asked += 1
                                                        d.DialogResult = DialogResult.Cancel
                                                    Next
                                                    ' Any other visible modal form, such as the question
                                                    ' about the folder to save in, gets No clicked (the
                                                    ' & mnemonic is ignored), or is closed when it has
                                                    ' no No button.
                                                    For Each d In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.Modal AndAlso TypeOf f IsNot Common_Objects.frmStatus AndAlso TypeOf f IsNot Caliber.frmBulkPrintFilter AndAlso TypeOf f IsNot Caliber.frmSimpleLabelOptions).ToArray()
                                                        Dim no = d.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = "No")
                                                        If no IsNot Nothing Then no.PerformClick() Else d.Close()
                                                    Next
                                                End Sub
                        Using t As New Caliber.frmTemplatesCE()
                            t.Show()
                            Dim tree = Field(Of ControlsLib.DJTreeView)(t, "tvMain")
                            Dim group = tree.Nodes.First(Function(n) CStr(n.GetValue(0)) = "Miscellaneous Letters")
                            group.Expand(False)
                            tree.SelectedNode = group.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().First(Function(n) CStr(n.GetValue(0)) = "Welcome Letter")
                            Dim usage = Field(Of ControlsLib.TGCheckedListBox)(t, "clstUsage")
                            ' Single fails the test unless exactly one usage item reads Work
                            ' Order.
                            usage.SetItemChecked(Enumerable.Range(0, usage.Items.Count).Single(Function(i) CType(usage.Items(i), Common_Objects.ListItem).Text = "Work Order"), True)
                            t.btnSave.PerformClick()
                        End Using
                        Caliber.Globals.fMain = New Caliber.frmMain()
                        ' The viewer is a control, so a plain form hosts it. The tree view's
                        ' ucAdmin is placed on the global frmMain through the reflected mAdmin.
                        Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), v As New Caliber.frmDXMaintenanceViewer()
                            tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
                            GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                            host.Controls.Add(v)
                            host.Show()
                            Dim reload = Field(Of DevExpress.XtraBars.BarItem)(v, "tsbReload")
                            reload.PerformClick()
                            Dim gv = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(v, "gvMain")
                            ' A function rather than a value, so the row index of WO-1002 is
                            ' looked up again after each reload. Single fails if that work order
                            ' is missing or appears twice.
                            Dim wo = Function() Enumerable.Range(0, gv.RowCount).Single(Function(i) CStr(gv.GetDataRow(i)("WorkOrderNumber")) = "WO-1002")
                            gv.SelectRow(wo())
                            Field(Of DevExpress.XtraBars.BarItem)(v, "tsbEdit").PerformClick()
                            ' The Edit click opens one problem form, and Single expects it to be
                            ' the only one.
                            Using p = Application.OpenForms.OfType(Of Caliber.frmProblem)().Single()
                                p.cboTemplates.SelectedItem = p.cboTemplates.Items.Cast(Of Common_Objects.Template)().Single(Function(x) x.Name = "Welcome Letter")
                                p.chkPrint.Checked = True
                                p.btnSaveAndClose.PerformClick()
                            End Using
                            ' The vendor's call about the leak, recorded on the work order.
                            mDB.Read("INSERT INTO ProblemActions (ProblemID, Action, ActionType, ActionDate, Author, Printed) SELECT ProblemID, 'Vendor called about the leak', 0, now(), 'Maria Lopez', false FROM MaintenanceProblems WHERE WorkOrderNumber = ?", "WO-1002")
                            ' Reloading shows the new action, and Bulk Print mode adds the
                            ' colPrint column, which is then ticked for WO-1002 before the run.
                            reload.PerformClick()
                            Field(Of DevExpress.XtraBars.BarItem)(v, "tsbBulkPrint").PerformClick()
                            gv.GetDataRow(wo())("colPrint") = True
                            Field(Of DevExpress.XtraBars.BarItem)(v, "tsbRunBulkPrint").PerformClick()
                        End Using
                    End Using
                End Sub)
        Assert.Equal(1, asked)
    End Sub
End Class
