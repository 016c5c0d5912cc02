Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Administration jobs that stopped on good input: templates, the checked client lists, the portal's
' payment providers and Advanced Automation through the task agent stand-in.
Public Class TemplatesAndAutomationTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    ' A user's tick on a checked list: the check box of the list's item.
    Private Shared Sub Tick(list As DevExpress.XtraEditors.CheckedListBoxControl, index As Integer, value As Boolean)
        DirectCast(list.Controls(0), CheckedListBox).SetItemChecked(index, value)
    End Sub

    ' Templates > New Template: the usage types ticked in the options dialog are what the templates form saves.
    <Fact>
    Public Sub TemplateOptions_GiveTheTickedUsageTypes()
        Sta.Run(Sub()
                    Using f As New Common_Objects.frmTemplateOptions(False, False, False)
                        f.Show()
                        Field(Of Control)(f, "txtTemplateName").Text = "Pool rules notice"
                        Dim usage = Field(Of DevExpress.XtraEditors.CheckedListBoxControl)(f, "clbUsageTypes")
                        Tick(usage, 0, True)
                        Tick(usage, 1, True)
                        Assert.Equal({AlmeVo.Enums.TemplateUsageTypes.Violation, AlmeVo.Enums.TemplateUsageTypes.WorkOrder}, f.UsageTypes.ToArray())
                    End Using
                End Sub)
    End Sub

    ' Templates (edit): a violation letter template chosen in the tree shows its usage ticked, and an edit of it can be saved.
    <Fact>
    Public Sub TemplatesForm_ShowsAViolationTemplatesUsage()
        Sta.Run(Sub()
                    Using f As New Caliber.frmTemplatesCE()
                        f.Show()
                        Dim tree = Field(Of ControlsLib.DJTreeView)(f, "tvMain")
                        Dim group = tree.Nodes.First(Function(n) CStr(n.GetValue(0)) = "Violation Letters")
                        group.Expand(False)
                        tree.SelectedNode = group.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().First(Function(n) CStr(n.GetValue(0)) = "Fence Violation Notice")
                        Dim usage = Field(Of ControlsLib.TGCheckedListBox)(f, "clstUsage")
                        Assert.Equal({"Violation Letter"}, usage.CheckedItems().Cast(Of Common_Objects.ListItem)().Select(Function(i) i.Text).ToArray())
                        Field(Of Control)(f, "txtName").Text = "Fence and hedge notice"
                        Assert.True(Field(Of Control)(f, "btnSave").Enabled)
                    End Using
                End Sub)
    End Sub

    ' A client picker's Uncheck All (the validation file's and the 1099 run's): unticked in code, the clients are left out
    ' of the selection, and a client ticked again is in it.
    <Fact>
    Public Sub ClientPicker_UncheckAllLeavesOutTheClients()
        Sta.Run(Sub()
                    Using f As New Common_Objects.frmClientSelect("Select", True, AlmeVo.Enums.TaxFormOutputTypes.Form1099, 2026, 0)
                        f.Show()
                        Field(Of DevExpress.XtraEditors.CheckEdit)(f, "chkUncheckAll").Checked = True
                        Dim list = Field(Of DevExpress.XtraEditors.CheckedListBoxControl)(f, "clbClients")
                        Tick(list, 1, True)
                        Click(f, "btnOK")
                        Assert.Equal({CType(list.Items(1).Value, SharedObjects.ComboObj).ID}, f.SelectedClients.Cast(Of Integer)().ToArray())
                    End Using
                End Sub)
    End Sub

    ' Portal settings: the payment providers chosen for an association are read back when the settings are opened again.
    <Fact>
    Public Sub PortalSettings_ReadBackTheChosenPaymentProviders()
        Dim s As New Common_Objects.CaliberWebSettings()
        s.LoadSettings(1)
        s.ClientID = 1
        s.SelectedPaymentProviders = New List(Of Integer) From {2, 3}
        s.SaveSettings(New List(Of Integer) From {1, 2, 3})
        Dim again As New Common_Objects.CaliberWebSettings()
        again.LoadSettings(1)
        Assert.Equal({2, 3}, again.SelectedPaymentProviders.OrderBy(Function(i) i).ToArray())
    End Sub

    ' Advanced Automation (Management): two jobs added through their job form and one edited are listed by the form,
    ' through the task agent stand-in at the address the task agent partner names.
    <Fact>
    Public Sub AdvancedAutomation_ListsTwoAddedJobsAndTheEdit()
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim url = "http://localhost:" & CType(free.LocalEndpoint, Net.IPEndPoint).Port & "/taskagent"
        free.Stop()
        Dim host As New TaskAgentStandIn.TaskAgentHost(url & "/")
        Try
            Dim partner = Common_Objects.CommonFunctions.GetIntegrationPartner(3, mDB.Data, Nothing)
            partner.BaseUrl = url
            Common_Objects.CommonFunctions.SaveIntegrationPartner(partner, mDB.Data)
            Sta.Run(Sub()
                        Dim agent As New Caliber.TaskAgent.TaskAgentClient(url, partner.Token)
                        For Each job In {New With {.Id = 0, .Name = "Nightly payments"}, New With {.Id = 0, .Name = "Weekly payments"}, New With {.Id = 1, .Name = "Nightly payments at 3"}}
                            Using f As New Caliber.frmTaskAgentPaymentsJob(agent, job.Id, Caliber.TaskAgentJobType.ApplicationOfPaymentsJob)
                                f.Show()
                                Field(Of Control)(f, "txtName").Text = job.Name
                                Click(f, "btnSave")
                                Assert.Equal(DialogResult.OK, f.DialogResult)
                            End Using
                        Next
                        Using jobs As New Telmevia.frmTaskAgentJobs(3), closer As New Timer With {.Interval = 200, .Enabled = True}
                            AddHandler closer.Tick, Sub() Array.ForEach(Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal).ToArray(), Sub(d) d.Close())
                            jobs.Show()
                            Dim listed = CType(Field(Of DevExpress.XtraGrid.GridControl)(jobs, "JobsGridControl").DataSource, IEnumerable(Of Caliber.TaskAgent.Models.ScheduledJob))
                            Assert.Equal({"Nightly payments at 3", "Weekly payments"}, listed.Select(Function(j) j.Name).OrderBy(Function(n) n).ToArray())
                        End Using
                    End Sub)
        Finally
            host.Stop()
        End Try
    End Sub
End Class
