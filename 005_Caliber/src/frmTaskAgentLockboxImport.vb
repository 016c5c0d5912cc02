' Lets the user choose a lockbox import format for a bank link. Templates fetched from the Task
' Agent service and legacy import definitions from the local database are merged into one lookup
' list. On load the form fills the shared item list, binds it to the lookup editor and preselects
' the item that matches the bank link's current provider. The selected item's provider decides
' whether Test or Configure is enabled. Saving writes the chosen ID into the bank link, first
' creating a Task Agent scheduled job when none exists, and then closes the dialog with OK.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports Caliber.Base.Models
Imports Caliber.TaskAgent
Imports Caliber.TaskAgent.Models
Imports CommonClasses
Imports Common_Objects
Imports Integrations
Imports SharedObjects
Imports DataCore
Imports DataImport
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports Newtonsoft.Json

Public Class frmTaskAgentLockboxImport

#Region "Members"

    ''' <summary>
    ''' Passed to GetIntegrationPartner each time a Task Agent client is built, to read that
    ''' partner's base URL and token.
    ''' </summary>
    Private Const TASK_AGENT_PARTNER_ID As Integer = 3
    ''' <summary>
    ''' Filled once during Load from both sources. The lookup's data source is an ordered view of
    ''' it, and every selection is resolved back to an item by matching Key against this list.
    ''' </summary>
    Private _importItems As New List(Of ImportLookUpItem)()
    ''' <summary>
    ''' Zero means no scheduled job yet. Save creates one for Task Agent items and stores its ID
    ''' here, and test requests send whatever value it holds at that moment.
    ''' </summary>
    Private _scheduledJobId As Integer

#End Region

#Region "Properties"

    ''' <summary>
    ''' Read by the caller after the dialog closes, because Save may replace a zero ID with a newly
    ''' created job's ID.
    ''' </summary>
    Public ReadOnly Property ScheduledJobID As Integer
        Get
            Return _scheduledJobId
        End Get
    End Property

    ''' <summary>
    ''' The bank link being edited. Load reads its provider and IDs to pick the default item, and
    ''' Save changes it in place before persisting it.
    ''' </summary>
    Public Property ImportBank As LinkImportToBank

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Pass zero for scheduledJobId when the bank has no Task Agent job; Save treats zero as the
    ''' signal to create one.
    ''' </summary>
    Public Sub New(ByVal scheduledJobId As Integer, ByVal linkImportToBank As LinkImportToBank)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon
        ImportBank = linkImportToBank
        _scheduledJobId = scheduledJobId
    End Sub
#End Region

#Region "Methods"

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnConfigure_Click(sender As Object, e As EventArgs) Handles btnConfigure.Click
        ' Because ValueMember is "Key", EditValue is the selected item's Key, not its ID.
        Dim selectedAbsKey = lueFileImportTemplates.EditValue

        If selectedAbsKey Is Nothing Then
            XtraMessageBox.Show("You must select a Lockbox Import Format.", "Lockbox Import Format Required", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'This is a legacy import definition, so assume it is supported by the desktop workstations.
        Dim lookupItem = _importItems.FirstOrDefault(Function(x) x.Key = selectedAbsKey.ToString())
        Dim importDefinition As New DataImport.ImportDefinition(Globals.gCore, lookupItem.ID)
        Dim importFactory As New ImportFactory(Globals.gCore)
        ' Opens the lockbox mapper modally for the legacy definition's ID. EnableControls enables
        ' this button only for Legacy items.
        Dim mapper As New frmDataMapperLockbox(Globals.gCore, lookupItem.ID, "")
        mapper.ShowDialog()
    End Sub

    Private Sub lueFileImportTemplates_CloseUp(sender As Object, e As CloseUpEventArgs) Handles lueFileImportTemplates.CloseUp
        ' A popup closed without a value leaves the button states unchanged.
        If e.Value Is Nothing Then Exit Sub

        ' e.Value is a Key, matched against the items loaded in Load.
        Dim selectedItem = _importItems.FirstOrDefault(Function(x) x.Key = e.Value)

        Me.EnableControls(selectedItem)
    End Sub

    ''' <summary>
    ''' Enables Test only for TaskAgent items and Configure only for Legacy items. For Nothing or
    ''' any other provider, both flags stay False and both buttons are disabled.
    ''' </summary>
    Private Sub EnableControls(item As ImportLookUpItem)
        Dim hasTestButtonBeenEnabled As Boolean
        Dim hasConfigurationButtonBeenEnabled As Boolean

        If item IsNot Nothing Then
            If item.Provider = "TaskAgent" Then
                hasTestButtonBeenEnabled = True
                hasConfigurationButtonBeenEnabled = False
            ElseIf item.Provider = "Legacy" Then
                hasTestButtonBeenEnabled = False
                hasConfigurationButtonBeenEnabled = True
            End If
        End If

        btnTestImport.Enabled = hasTestButtonBeenEnabled
        btnConfigure.Enabled = hasConfigurationButtonBeenEnabled
    End Sub


    ''' <summary>
    ''' Returns Nothing when nothing is selected or when the selected Key is not in _importItems;
    ''' callers check for both cases.
    ''' </summary>
    Private Function GetSelectedTemplate() As ImportLookUpItem
        If lueFileImportTemplates.EditValue Is Nothing Then Return Nothing

        Dim selectedAbsKey = lueFileImportTemplates.EditValue.ToString()
        Return _importItems.FirstOrDefault(Function(x) x.Key = selectedAbsKey)
    End Function

    Private Async Sub frmTaskAgentLockboxImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim taskAgentPartner = CommonFunctions.GetIntegrationPartner(TASK_AGENT_PARTNER_ID)
        Dim taskAgentClient As New TaskAgentClient(taskAgentPartner.BaseUrl, taskAgentPartner.Token)

        '
        ' Task Agent Lockbox Import Format
        '
        Dim taskAgentFileTemplates As New List(Of TaskAgent.Models.FileTemplate)

        Try
            ' If the call or enumeration fails, the Catch shows the message and Load carries on,
            ' so the list may hold only legacy items.
            taskAgentFileTemplates = (Await taskAgentClient.GetFileTemplatesAsync()).ToList()

            For Each fileTemplate In taskAgentFileTemplates.Where(Function(x) x.TemplateTypeId = 1) ' Lockbox Import
                _importItems.Add(New ImportLookUpItem() With {.ID = fileTemplate.FileTemplateId, .DisplayName = fileTemplate.DisplayName, .Provider = "TaskAgent"})
            Next

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "Error reading file templates.", MessageBoxButtons.OK, MessageBoxIcon.Error)

            'Do not throw this exception so that we may support legacy lockbox import definitions.
        End Try

        '
        ' Legacy Lockbox Import Format
        '
        Dim legacyImportDefinitions As New List(Of CommonClasses.ImportDefinition)()
        ' Legacy definitions are added whether or not the Task Agent call succeeded.
        legacyImportDefinitions = CommonFunctions.GetImportDefinitions(Globals.DT)

        For Each legacyItemDefinition In legacyImportDefinitions
            _importItems.Add(New ImportLookUpItem() With {.ID = legacyItemDefinition.ImportDefinitionId, .DisplayName = legacyItemDefinition.DefinitionName, .Provider = "Legacy"})
        Next

        '
        ' Look Up Edit
        '
        lueFileImportTemplates.Properties.DataSource = _importItems.OrderBy(Function(x) x.DisplayName)
        ' Key becomes EditValue, which is what every FirstOrDefault lookup in this form compares
        ' against.
        lueFileImportTemplates.Properties.ValueMember = "Key"
        lueFileImportTemplates.Properties.DisplayMember = "DisplayName"
        ' PopulateColumns creates a column for each item property. The loop below hides every
        ' column except DisplayName, so the popup shows one column of names.
        lueFileImportTemplates.Properties.PopulateColumns()
        lueFileImportTemplates.Properties.PopupSizeable = False
        lueFileImportTemplates.Properties.ShowHeader = False
        lueFileImportTemplates.Properties.ShowFooter = False

        For i = 0 To lueFileImportTemplates.Properties.Columns.Count - 1
            If lueFileImportTemplates.Properties.Columns(i).FieldName <> lueFileImportTemplates.Properties.DisplayMember Then
                lueFileImportTemplates.Properties.Columns(i).Visible = False
            End If
        Next

        '
        ' Select a default option.
        '
        Dim selectedItem As ImportLookUpItem = Nothing

        ' Matching uses both the provider-specific ID and the provider, because a Task Agent
        ' template and a legacy definition can share a number; for example, ID 5 could exist for
        ' both. Any other provider throws after the list is already bound.
        Select Case ImportBank.GetProvider()
            Case "TaskAgent"
                selectedItem = _importItems.FirstOrDefault(Function(x) x.ID = ImportBank.TaskAgentFileTemplateId _
                                                               And x.Provider = ImportBank.GetProvider())
            Case "Legacy"
                selectedItem = _importItems.FirstOrDefault(Function(x) x.ID = ImportBank.ImportDefId _
                                                               And x.Provider = ImportBank.GetProvider())

            Case Else
                Throw New NotSupportedException($"'{ImportBank.GetProvider()} is not a supported provider for lockbox configurations.")
        End Select

        ' With no match the lookup stays empty, and EnableControls(Nothing) then disables both
        ' buttons.
        If selectedItem IsNot Nothing Then
            lueFileImportTemplates.EditValue = selectedItem.Key
        End If

        EnableControls(selectedItem)
    End Sub

    Private Async Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If lueFileImportTemplates.EditValue Is Nothing Then
            XtraMessageBox.Show("You must select an import template.", "Import Template Required", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim selectedTemplate = GetSelectedTemplate()

        ' EditValue is set, but no loaded item has that Key.
        If selectedTemplate Is Nothing Then
            XtraMessageBox.Show("Error loading import definition.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Select Case selectedTemplate.Provider
            Case "TaskAgent"
                ' Setting one ID and clearing the other leaves the bank link referring to only the
                ' chosen provider's format.
                ImportBank.TaskAgentFileTemplateId = selectedTemplate.ID
                ImportBank.ImportDefId = Nothing

                ' For an Integer, comparing to Nothing is comparing to zero, so a job is created
                ' only when none was passed in or created earlier.
                If _scheduledJobId = Nothing Then
                    Try
                        ' CreateScheduledJob reads ImportBank.TaskAgentFileTemplateId, so the
                        ' assignment above must happen first.
                        Dim scheduledJob = Await Me.CreateScheduledJob()
                        _scheduledJobId = scheduledJob.ScheduledJobId
                    Catch ex As Exception
                        ' Exits before saving, but ImportBank keeps the IDs assigned above in
                        ' memory.
                        XtraMessageBox.Show("Error configuring manual lockbox imports.", "Import Configuration Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End Try
                End If

            Case "Legacy"
                ImportBank.TaskAgentFileTemplateId = Nothing
                ImportBank.ImportDefId = selectedTemplate.ID

            Case Else
                XtraMessageBox.Show($"'{selectedTemplate.Provider}' is not supported. Your changes have not been saved.", "Error Saving Changes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
        End Select

        Try
            ' Setting DialogResult to OK below closes the form only after this save succeeds; on
            ' failure the form stays open with the message shown.
            CommonFunctions.SaveLinkImportToBank(ImportBank, Globals.DT)
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "Error Saving Changes", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        DialogResult = DialogResult.OK

    End Sub

    Private Async Sub btnTestImport_Click(sender As Object, e As EventArgs) Handles btnTestImport.Click
        Dim taskAgentPartner = CommonFunctions.GetIntegrationPartner(TASK_AGENT_PARTNER_ID)
        Dim taskAgentClient As New TaskAgentClient(taskAgentPartner.BaseUrl, taskAgentPartner.Token)
        Dim filePath As String = ""
        Dim selectedTemplate = GetSelectedTemplate()

        If selectedTemplate Is Nothing Then
            XtraMessageBox.Show("You must select a Lockbox Import Format.", "Lockbox Import Format Required", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        ElseIf selectedTemplate.Provider <> "TaskAgent" Then
            XtraMessageBox.Show("This import definition does not support testing or previewing.", "Invalid Import Definition", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' ScheduledJobId may be zero here if Save has not yet created a job in this session.
        Dim lockboxImportRequest = New LockboxImportRequest() With {.FileTemplateId = selectedTemplate.ID,
                                                       .PostingDate = Date.Today,
                                                       .ScheduledJobId = _scheduledJobId}

        ' Cancelling the file picker ends the test without contacting the service.
        Using dlg As New OpenFileDialog
            If dlg.ShowDialog() = DialogResult.OK Then
                filePath = dlg.FileName
            Else
                Exit Sub
            End If
        End Using

        ' LockboxFileException and any other exception show their message.
        Try
            ' A Nothing result triggers a second call with the same request and file, fetching
            ' malformed rows keyed by a Long. These are shown in a separate preview instead of the
            ' transaction preview.
            Dim lockboxTransactions As List(Of Caliber.TaskAgent.Models.LockboxTransaction) = Await taskAgentClient.GetLockboxTransactionsAsync(lockboxImportRequest, filePath)

            If lockboxTransactions Is Nothing Then
                Dim malformedLockboxTransactions As Dictionary(Of Long, String) = Await taskAgentClient.GetMalformedLockboxTransactions(lockboxImportRequest, filePath)

                Dim preview As New frmTaskAgentPreviewMalformedLockboxTransactions(malformedLockboxTransactions)
                preview.ShowDialog()
            Else
                Dim preview As New frmTaskAgentPreviewLockbox(lockboxTransactions)
                preview.ShowDialog()
            End If
        Catch ex As LockboxFileException
            XtraMessageBox.Show(ex.Message, "Invalid Lockbox File", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "Error Processing Lockbox File", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Builds a manual lockbox import job from the linked bank and the management company setting,
    ''' saves it through the Task Agent client and returns the saved job, whose ScheduledJobId the
    ''' caller keeps.
    ''' </summary>
    Private Async Function CreateScheduledJob() As Task(Of TaskAgent.Models.ScheduledJob)
        Dim taskAgentPartner = CommonFunctions.GetIntegrationPartner(TASK_AGENT_PARTNER_ID)
        Dim taskAgentClient As New TaskAgentClient(taskAgentPartner.BaseUrl, taskAgentPartner.Token)
        ' Looked up by the bank link's BankId; the bank's name labels the job and its description,
        ' and its BankID becomes TelmeviaBankId.
        Dim selectedBank As Bank = CommonFunctions.GetBank(ImportBank.BankId, Globals.DT)
        Dim selectedMgmtCoSetting As Telmevia.Base.Models.MgmtCoSetting = CommonFunctions.GetMgmtCoSetting(Globals.DT)
        Dim scheduledJob As TaskAgent.Models.ScheduledJob

        ' Create a scheduled job for importing lockbox transactions.
        scheduledJob = New TaskAgent.Models.ScheduledJob() With _
        {
            .Name = $"{selectedBank.Name} Manual Lockbox Import",
            .StartDate = Date.UtcNow,
            .CustomerId = selectedMgmtCoSetting.CustomerId,
            .JobType = "ProcessLockboxTransactions",
            .JobConfigurations = New List(Of TaskAgent.Models.JobConfig) From {
                New TaskAgent.Models.JobConfig() With {
                    .JobName = "Lockbox",
                    .Sequence = 0,
                    .Lockbox = New TaskAgent.Models.LockboxConfig() With {
                        .BankId = 1, 'The Task Agent integration only works with one bank for now.
                        .TelmeviaBankId = selectedBank.BankID,
                        .UsePriorAccountNumbers = False,
                        .UseTodayAsPostingDate = False,
                        .Description = $"{selectedBank.Name} Lockbox",
                        .FileTemplateId = ImportBank.TaskAgentFileTemplateId
                    }
                }
            }
        }

        ' The object returned by the service replaces the local one, so the caller receives the
        ' job ID assigned by the service rather than the unsaved default.
        Dim result = Await taskAgentClient.SaveScheduledJobAsync(scheduledJob)

        scheduledJob = result

        Return scheduledJob

    End Function

#End Region

End Class
