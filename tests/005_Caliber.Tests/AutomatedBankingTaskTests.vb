Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Issue 46's sweep of the added scheduler task and parameter names: the automated banking
' integration task (frmAutomatedBankingIntegration) read and written under the names other forms use
' for its settings, through the program's own forms on the sample book.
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
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    Private Shared Function Member(o As Object, name As String) As Object
        Dim t As Type = o.GetType()
        Do Until t Is Nothing
            Dim f = t.GetField(name, Any Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return f.GetValue(o)
            Dim p = t.GetProperty(name, Any Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return p.GetValue(o)
            t = t.BaseType
        Loop
        Return Nothing
    End Function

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

    ' A new integration task for the given bank, lockbox processing on, saved; fill sets the rest.
    Private Shared Function NewTask(bankId As Integer, fill As Action(Of Common_Objects.frmAutomatedBankingIntegration)) As Common_Objects.ScheduleItem
        Dim si As New Common_Objects.ScheduleItem
        WithTask(si, Sub(f)
                         Dim banks = CType(Member(f, "cmbBanks"), ControlsLib.BMComboBox)
                         banks.SelectedItem = banks.Items.Cast(Of Common_Objects.ListItem)().First(Function(li) CInt(li.Value) = bankId)
                         CType(Member(f, "chkProcessLockbox"), ControlsLib.TGCheckBox).Checked = True
                         fill(f)
                         f.GetType().GetMethod("btnSave_Click", Any).Invoke(f, {Nothing, EventArgs.Empty})
                     End Sub)
        Return si
    End Function

    ' A Western Alliance bank's ConnectLive! (ELMENIA) credentials saved anew: the integration task
    ' that runs for that bank opens with the new sign-on (the settings form looked for task type 32
    ' and parameters 164-166, which nothing stores).
    <Fact>
    Public Sub ElmeniaCredentials_ReachTheBanksIntegrationTask()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("UPDATE Banks SET UseAdvancedIntegration = 2 WHERE BankID = 1", er), er)
        Dim user As String = "", pass As String = ""
        Sta.Run(Sub()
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
    ' with it ticked: the form finds and reads the Data Vault validation task's parameter 5, and wrote
    ' it back as ABIPPRequireValidForAutoRec (103), so it read nothing. The row's ID is the task's own,
    ' where the form's lookup (SELECT ItemID FROM ScheduleItemParams, a column this host's table
    ' lacks) leaves it.
    <Fact>
    Public Sub DataVaultPriorAccountValidation_OpensAsSaved()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("UPDATE Banks SET UseAdvancedIntegration = 1 WHERE BankID = 2; " &
                                        "INSERT INTO ScheduleItems (ItemID, ItemName, TaskType, IntervalType, Interval, TaskID) VALUES (900, 'Data Vault Automated Validation', 16, 5, 0, 0); " &
                                        "INSERT INTO ScheduleItemParams (ID, TaskTypeID, ParamType, ParamValue, ParentID) VALUES (900, 16, 5, 'False', 900)", er), er)
        Dim ticked As Boolean = False
        Sta.Run(Sub()
                    Dim si = NewTask(2, Sub(f) CType(Member(f, "chkTALBEROPriorAccountValidation"), ControlsLib.TGCheckBox).Checked = True)
                    WithTask(si, Sub(f) ticked = CType(Member(f, "chkTALBEROPriorAccountValidation"), ControlsLib.TGCheckBox).Checked)
                End Sub)
        Assert.True(ticked)
    End Sub
End Class
