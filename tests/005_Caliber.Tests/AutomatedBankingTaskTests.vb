Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The automated banking integration task (frmAutomatedBankingIntegration, as the scheduler opens it) saved and
' opened again with the settings other forms write for it, the banks set on the Master Bank List, on the sample book.
Public Class AutomatedBankingTaskTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Common_Objects.Globals.SecurityService = mDB.Data.SecurityService
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
    End Sub

    ' The integration form of the task shown, messages closed; work runs with the form open.
    Private Shared Sub WithTask(si As Common_Objects.ScheduleItem, work As Action(Of Common_Objects.frmAutomatedBankingIntegration))
        Using answerer As New Timer With {.Interval = 200, .Enabled = True}, f As New Common_Objects.frmAutomatedBankingIntegration(si)
            AddHandler answerer.Tick, Sub()
                                          For Each d In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                              d.Close()
                                          Next
                                      End Sub
            f.Show()
            work(f)
        End Using
    End Sub

    ' The bank's integration (its place in the Master Bank List's choice: 1 Columbia Bank, 2 Western Alliance) saved there.
    Private Shared Sub SetIntegration(bankId As Integer, choice As Integer)
        WithBank(bankId, Nothing, Sub(b)
                                      CType(Member(b, "cboAdvancedIntegration"), ControlsLib.BMComboBox).SelectedIndex = choice
                                      SaveBank(b)
                                  End Sub)
    End Sub

    ' A new integration task for the given bank, lockbox processing on, saved; fill sets the rest.
    Private Shared Function NewTask(bankId As Integer, fill As Action(Of Common_Objects.frmAutomatedBankingIntegration)) As Common_Objects.ScheduleItem
        Dim si As New Common_Objects.ScheduleItem
        WithTask(si, Sub(f)
                         Dim banks = CType(Member(f, "cmbBanks"), ControlsLib.BMComboBox)
                         banks.SelectedItem = banks.Items.Cast(Of Common_Objects.ListItem)().First(Function(li) CInt(li.Value) = bankId)
                         CType(Member(f, "chkProcessLockbox"), ControlsLib.TGCheckBox).Checked = True
                         fill(f)
                         Click(f, "btnSave")
                     End Sub)
        Return si
    End Function

    ' A Western Alliance bank's ConnectLive! (ELMENIA) credentials saved anew: the integration task
    ' that runs for that bank (task type and parameters as its form stores them) opens with the new sign-on.
    <Fact>
    Public Sub ElmeniaCredentials_ReachTheBanksIntegrationTask()
        Dim user As String = "", pass As String = ""
        Sta.Run(Sub()
                    SetIntegration(1, 2)
                    Dim si = NewTask(1, Sub(f)
                                            CType(Member(f, "txtConnectLiveUsername"), ControlsLib.DJTextBox).Text = "old-user"
                                            CType(Member(f, "txtConnectLivePassword"), ControlsLib.DJTextBox).Text = "old-pass"
                                        End Sub)
                    Using s As New Caliber.frmELMENIASettings("wab-key", "1", 1, 0)
                        s.GetType().GetMethod("UpdateCredentialsForScheduledTasks", Any).Invoke(s, {"wab-user", "wab-pass"})
                    End Using
                    WithTask(si, Sub(f)
                                     user = CType(Member(f, "txtConnectLiveUsername"), ControlsLib.DJTextBox).Text
                                     pass = CType(Member(f, "txtConnectLivePassword"), ControlsLib.DJTextBox).Text
                                 End Sub)
                End Sub)
        Assert.Equal({"wab-user", "wab-pass"}, {user, pass})
    End Sub

    ' A Columbia Bank (Data Vault) integration task saved with prior account validation ticked opens
    ' with it ticked: its Save makes the Data Vault validation task and keeps the choice in that task's
    ' parameter 5, which the form reads when it opens.
    <Fact>
    Public Sub DataVaultPriorAccountValidation_OpensAsSaved()
        Dim ticked As Boolean = False
        Sta.Run(Sub()
                    SetIntegration(2, 1)
                    Dim si = NewTask(2, Sub(f) CType(Member(f, "chkTALBEROPriorAccountValidation"), ControlsLib.TGCheckBox).Checked = True)
                    WithTask(si, Sub(f) ticked = CType(Member(f, "chkTALBEROPriorAccountValidation"), ControlsLib.TGCheckBox).Checked)
                End Sub)
        Assert.True(ticked)
    End Sub

    ' A task saved with Active unticked opens unticked again from the scheduled tasks' list (its row, Edit).
    <Fact>
    Public Sub ATaskSavedInactive_OpensFromTheListInactive()
        Dim active As Boolean = True
        Sta.Run(Sub()
                    SetIntegration(1, 2)
                    Dim si = NewTask(1, Sub(f) CType(Member(f, "chkActive"), ControlsLib.TGCheckBox).Checked = False)
                    Using f As New Caliber.frmScheduleItems(False), answerer = Answer(Sub(d)
                                                                                          If TypeOf d Is Common_Objects.frmAutomatedBankingIntegration Then active = CType(Member(d, "chkActive"), ControlsLib.TGCheckBox).Checked
                                                                                          d.Close()
                                                                                      End Sub)
                        f.Show()
                        Dim grid = CType(Member(f, "dgMain"), ControlsLib.DJDataGridView)
                        grid.SelectRow(grid.AllRows.First(Function(r) CType(r.Tag, Common_Objects.ScheduleItem).ItemID = si.ItemID))
                        Click(f, "tsbEdit")
                    End Using
                End Sub)
        Assert.False(active)
    End Sub
End Class
