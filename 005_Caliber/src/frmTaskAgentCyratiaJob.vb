' Extends the base task-agent job form with a bank picker and a hold-for-funding checkbox for a
' scheduled job. The constructor fills the bank list, then restores both values from stored
' settings. The bank list must be loaded before the stored bank id is read, because that id is
' matched against the loaded items. Saving requires a bank, runs the base save when the task is
' valid, and then writes both settings back.
Option Explicit On

Imports Caliber.TaskAgent
Imports Common_Objects

Partial Public Class frmTaskAgentCYRATIAJob
    Inherits frmTaskAgentJob

    Private Const CYRATIA_HOLD_FOR_FUNDING_SETTING_NAME As String = "MutualPayHoldForFunding"
    Private Const CYRATIA_BANKID_SETTING_NAME As String = "MutualPayBankId"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Public Sub New(ByVal taskAgentClient As TaskAgentClient, ByVal scheduledJobId As Integer, ByVal jobType As TaskAgentJobType)
        MyBase.New(taskAgentClient, scheduledJobId, jobType, True)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        LoadBanks()
        GetCYRATIABankId()
        GetCYRATIAHoldForFunding()
    End Sub

    Private Sub LoadBanks()
        Dim eMessage As String = String.Empty
        Dim eSQL As String = String.Empty
        Dim dsBanks As New DataSet
        eSQL = "EXEC LoadBanks"
        If Not Globals.DT.SelectFill(eSQL, "Banks", dsBanks, eMessage) Then
            MsgBox(eMessage, vbInformation, AlmeVo.Globals.gBrandName)
        Else
            Dim dtBanks As DataTable = dsBanks.Tables("Banks")
            Dim foundRows() As DataRow
            ' Keeps banks that use advanced integration or have a partner id above zero. A null
            ' partner id counts as 0, so such a row is kept only if it uses advanced integration.
            foundRows = dtBanks.Select("UseAdvancedIntegration > 0 OR ISNULL(IntegrationPartnerID, 0) > 0")
            For Each r As DataRow In foundRows
                ' The display text is the name, plus the branch in parentheses when one exists
                ' (for example "Alpha (North)"). The item's value is BankID.
                Dim item As New ListItem(AlmeVo.xNullFunctions.sNull(r("Name")) & IIf(AlmeVo.xNullFunctions.sNull(r("Branch")) = "", "", " (" & AlmeVo.xNullFunctions.sNull(r("Branch")) + ")"), AlmeVo.xNullFunctions.iNull(r("BankID")), AlmeVo.xNullFunctions.iNull(r("UseAdvancedIntegration")))
                Me.cmbBanks.Items.Add(item)
            Next
        End If
    End Sub

    Private Sub GetCYRATIABankId()
        Dim bankId As String = ""
        Dim selectedBankId As Integer = 0
        Globals.DT.GetSettingValue(CYRATIA_BANKID_SETTING_NAME, bankId)
        If Not String.IsNullOrEmpty(bankId) Then
            ' If the stored text isn't an integer, the id stays 0.
            Integer.TryParse(bankId, selectedBankId)
            For Each item As ListItem In Me.cmbBanks.Items
                If item.Value = selectedBankId Then
                    Me.cmbBanks.SelectedItem = item
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub GetCYRATIAHoldForFunding()
        Dim holdForFunding As String = ""
        Globals.DT.GetSettingValue(CYRATIA_HOLD_FOR_FUNDING_SETTING_NAME, holdForFunding)
        ' An empty setting reads as "False". Boolean.Parse throws on any text other than "True" or
        ' "False".
        Me.chkHoldForFunding.Checked = Boolean.Parse(IIf(Not String.IsNullOrEmpty(holdForFunding), holdForFunding, "False"))
    End Sub

    Private Sub UnableClientSelection()
        Me.lueAllClients.Enabled = False
    End Sub

    Protected Overrides Sub btnSave_Click(sender As Object, e As EventArgs)
        ' The index is -1 both when the user picked nothing and when the stored id matched no
        ' loaded bank.
        If Me.cmbBanks.SelectedIndex = -1 Then
            MessageBox.Show("You must select a bank.", "Invalid parameters", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        If IsTaskValid() Then
            MyBase.btnSave_Click(sender, e)
            Dim setting As String = ""
            Globals.DT.SetSetting(CYRATIA_HOLD_FOR_FUNDING_SETTING_NAME, Me.chkHoldForFunding.Checked, setting)
            Globals.DT.SetSetting(CYRATIA_BANKID_SETTING_NAME, CType(Me.cmbBanks.SelectedItem, ListItem).Value, setting)

        End If
    End Sub

    Protected Overrides Sub LoadScheduledJobUI(id As Integer)
        MyBase.LoadScheduledJobUI(id)
        ' Runs after the base load, so the client lookup ends up disabled whenever an existing job
        ' is shown.
        UnableClientSelection()
    End Sub

    Private Sub grpboxSftpConfiguration_Enter(sender As Object, e As EventArgs) Handles grpboxSftpConfiguration.Enter

    End Sub
End Class
