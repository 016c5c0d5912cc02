' Drives the Caliber portal settings wizard: it keeps the side accordion and Back/Next buttons in
' step with the current wizard page, lists clients with a per-client portal checkbox, and saves
' each portal on/off change through the SaveCaliberWebSetting stored procedure. Turning a portal
' on always asks the user to accept a monthly charge first. The client grid uses two shared flags:
' mClientGlobalCheck makes the per-cell handlers skip prompts and saves while a header click
' rewrites every row, and mClientListSelect decides whether the next header click checks or
' unchecks all rows. Contact group settings are kept in mAllClientContactGroupSettings, with the
' selected group's entry in mCurrClientContactGroupSettings. The checkboxes edit either that entry
' or mGlobalSettings, depending on mViewType.
Imports AlmeVo.xNullFunctions
Imports SharedObjects
Imports Common_Objects
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports APVBCheckPrinting
Imports CaliberData
Imports APVBCentralDispersing
Imports MCBClasses
Imports ToolTips.ToolTipExtension.Win
Imports Integrations
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Partial Public Class frmCaliberWebClientWizard
    Inherits System.Windows.Forms.Form

#Region "Methods"

    ''' <summary>
    ''' Keeps the accordion highlight matched to the wizard page the user has moved to. Pages not
    ''' named in the Select Case leave the highlight unchanged, but the button state and accordion
    ''' tuning are still refreshed.
    ''' </summary>
    Private Sub wizMain_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardPageChangedEventArgs) _
    Handles wizMain.SelectedPageChanged

        '== Changing screens will also change the tree highlight
        Select Case DirectCast(e.Page, DevExpress.XtraWizard.WizardPage).Name
            ' Matching is done on the page's Name string, so renaming a page in the designer
            ' silently breaks its case here.
            Case "wpSettingsClientContacts"
                setAccordionSelection(aceSettingsClientContactsParent)
            Case "wpSettingsContacts"
                setAccordionSelection(aceSettingsContacts)
            Case "wpSettingsServiceRequest"
                setAccordionSelection(aceServiceRequestSettings)
            Case "wpDocuments"
                setAccordionSelection(aceDocuments)
            Case "wpLinks"
                setAccordionSelection(aceLinks)
            Case "wpClientPaymentProvider"
                setAccordionSelection(aceOnlinePaymentOptions)
            Case "wpEnableDisable"
                setAccordionSelection(aceEnableDisable)
            Case "wpClientList"
                setAccordionSelection(aceClientsUsingPortal)
            Case "wpSettingsGlobalMiscSettings"
                setAccordionSelection(ace_Settings_GlobalMisc)
            Case "wpGlobalPaymentOptions"
                setAccordionSelection(aceOnlinePaymentOptionsGlobal)
        End Select

        ' Runs after the accordion update so the Back/Next state always reflects the newly
        ' selected page.
        EnableDisableBackForwardButtons()
        tuneAccordion()

    End Sub

    ''' <summary>
    ''' Next is disabled on the two payment option pages, and Back is disabled on the welcome page.
    ''' Every other page enables both buttons.
    ''' </summary>
    Private Sub EnableDisableBackForwardButtons()
        If wizMain.SelectedPage Is wpGlobalPaymentOptions Or wizMain.SelectedPage Is wpClientPaymentProvider Then
            btnNext.Enabled = False
        Else
            btnNext.Enabled = True
        End If

        If wizMain.SelectedPage Is wpWelcomePage Then
            btnBack.Enabled = False
        Else
            btnBack.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the client grid. Each active client gets a row whose checkbox starts ticked when
    ''' the database marks that client as using the portal. The row's Tag holds the Client object,
    ''' and the grid event handlers rely on it.
    ''' </summary>
    Private Sub LoadClients()
        Dim sError As String = ""
        Try
            Dim DS As New DataSet
            Dim WebIDList As New ArrayList
            Dim sSQL As String
            Dim iRowCount As Integer = 0

            ' Only clients flagged for the portal that are neither deleted nor inactive are
            ' returned. A NULL InActive value counts as active.
            sSQL = "SELECT ClientID FROM Clients WHERE UseCaliberWeb = 1 AND IsDeleted = 0 AND ISNULL(InActive, 0) = 0"
            ' The SelectFill error text in sError is not examined here. The loop that follows
            ' reads the "WEB" table directly.
            DT.SelectFill(sSQL, "WEB", DS, sError)

            For Each R As DataRow In DS.Tables("WEB").Rows
                ' The IDs are collected so that each client's starting checkbox state can be found
                ' with a Contains lookup in the loop below.
                WebIDList.Add(iNull(R("ClientID"), 0, True))
            Next

            dgClients.ClearDG()

            ' Sorting the shared client collection sets the order of the grid rows.
            gCore.Clients.Sort()
            For Each C As Client In gCore.Clients

                If C.IsActive Then

                    Dim iRow = New DJDataGridViewRow()
                    ' StartEnable is True only when this client's ID appeared in the query result.
                    ' iRowCount counts these pre-checked rows.
                    Dim StartEnable As Boolean = WebIDList.Contains(C.ClientID)
                    If StartEnable Then iRowCount += 1

                    iRow.Tag = C
                    iRow.CreateCells(dgClients, New Object() {StartEnable, C.Name})
                End If

            Next

            ' If every row started checked, the next header click should uncheck all, so
            ' mClientListSelect is set to False. For example, 5 rows with 5 checked gives 5 = 5.
            ' An empty grid also matches (0 = 0). When some rows are unchecked, mClientListSelect
            ' keeps its existing value.
            If iRowCount = dgClients.AllRows.Count Then
                mClientListSelect = False
                dgClients.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
            End If

            dgClients.SetProperties()


        Catch ex As Exception
            ' Any exception replaces the detail with one generic message, so the cause is not
            ' shown to the user.
            sError = "Error loading client list."
            XtraMessageBox.Show(sError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Saves a single row's portal flag after its checkbox value has changed. It skips column 1,
    ''' header rows, and any change made during a bulk header-click update, when mClientGlobalCheck
    ''' is True.
    ''' </summary>
    Private Sub dgClients_CellValueChanged_1(sender As Object, e As DataGridViewCellEventArgs) _
    Handles dgClients.CellValueChanged
        Dim sError As String = ""
        Try


            Dim currentRow As DataGridViewRow = dgClients.AllRows(e.RowIndex)

            If mClientGlobalCheck = False And e.ColumnIndex = 0 And e.RowIndex >= 0 Then

                ' Checking the box first requires the user to accept the monthly charge. Declining
                ' puts the cell back to False and exits without saving anything.
                If dgClients.GetCellValue(currentRow, colCheck.Index) = True Then
                    If MsgBox("A monthly charge will be incurred for this client.  Are you sure you want to do this?" & vbCrLf & vbCrLf &
                                 "Click 'Yes' to accept this monthly charge, or 'No' to decline.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Monthly Charges Acceptance") = MsgBoxResult.No Then
                        dgClients.SetCellValue(currentRow, colCheck.Index, False)
                        Exit Sub
                    End If
                End If

                ' Calls SaveCaliberWebSetting with the client ID, a true or false flag, and the
                ' current user's RefID. It then updates UseCaliberWeb2 on the tagged Client so the
                ' in-memory object matches what was saved.
                If dgClients.GetCellValue(currentRow, e.ColumnIndex) = True Then

                    Dim SQL As String = "EXEC [SaveCaliberWebSetting] " & iNull(TryCast(dgClients.AllRows(e.RowIndex).Tag, Client).ClientID, 1, True) & ", " & bNull(True, 1, True) & ", " & iNull(gUsr.RefID, 1, True)
                    DT.ExecuteSQL(SQL, sError, Nothing)
                    TryCast(dgClients.AllRows(e.RowIndex).Tag, Client).UseCaliberWeb2 = True

                Else

                    Dim SQL As String = "EXEC [SaveCaliberWebSetting] " & iNull(TryCast(dgClients.AllRows(e.RowIndex).Tag, Client).ClientID, 1, True) & ", " & bNull(False, 1, True) & ", " & iNull(gUsr.RefID, 1, True)
                    DT.ExecuteSQL(SQL, sError, Nothing)
                    TryCast(dgClients.AllRows(e.RowIndex).Tag, Client).UseCaliberWeb2 = False

                End If
            End If

        Catch ex As Exception
            ' Here the full exception text is shown, unlike LoadClients, which shows a generic
            ' message.
            sError = ex.ToString
            XtraMessageBox.Show(sError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Handles the grid's value-changing event, which passes the incoming value as newvalue. It
    ''' uses the same guard, charge prompt and SaveCaliberWebSetting call as the CellValueChanged
    ''' handler. Both handlers contain this logic.
    ''' </summary>
    Private Sub dgClients_CellValueChanging(sender As Object, e As DataGridViewCellEventArgs, newvalue As Object) _
    Handles dgClients.CellValueChanging
        Dim sError As String = ""

        Dim currentRow As DataGridViewRow = dgClients.AllRows(e.RowIndex)

        If mClientGlobalCheck = False And e.ColumnIndex = 0 And e.RowIndex >= 0 Then

            ' The decision uses the incoming value, read through bNull, rather than the cell's
            ' current value.
            If bNull(newvalue, 0, True) = True Then
                If MsgBox("A monthly charge will be incurred for this client.  Are you sure you want to do this?" & vbCrLf & vbCrLf &
                               "Click 'Yes' to accept this monthly charge, or 'No' to decline.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Monthly Charges Acceptance") = MsgBoxResult.No Then
                    ' When the charge is declined, the row is deselected and reselected around
                    ' forcing the cell back to False. Application.DoEvents processes pending
                    ' window messages between each step before the method exits without saving.
                    dgClients.ClearSelection()
                    Application.DoEvents()
                    dgClients.SelectRow(currentRow)

                    Application.DoEvents()
                    dgClients.SetCellValue(currentRow, colCheck.Index, False)
                    Application.DoEvents()
                    dgClients.ClearSelection()
                    Application.DoEvents()
                    dgClients.SelectRow(currentRow)
                    Application.DoEvents()
                    Exit Sub
                End If
            End If

            ' Saves the new flag. The SQL differs from the CellValueChanged version only in having
            ' no space after the second comma.
            If bNull(newvalue, 0, True) = True Then
                Dim SQL As String = "EXEC [SaveCaliberWebSetting] " & iNull(TryCast(dgClients.AllRows(e.RowIndex).Tag, Client).ClientID, 1, True) & ", " & bNull(True, 1, True) & "," & iNull(gUsr.RefID, 1, True)
                DT.ExecuteSQL(SQL, sError, Nothing)
                TryCast(dgClients.AllRows(e.RowIndex).Tag, Client).UseCaliberWeb2 = True
            Else
                Dim SQL As String = "EXEC [SaveCaliberWebSetting] " & iNull(TryCast(dgClients.AllRows(e.RowIndex).Tag, Client).ClientID, 1, True) & ", " & bNull(False, 1, True) & "," & iNull(gUsr.RefID, 1, True)
                DT.ExecuteSQL(SQL, sError, Nothing)
                TryCast(dgClients.AllRows(e.RowIndex).Tag, Client).UseCaliberWeb2 = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Header click on the checkbox column sets every row to the same portal state in one batch.
    ''' Only users whose role has the "Administrator" property can do this, and clicks on other
    ''' columns are ignored.
    ''' </summary>
    Private Sub dgClients_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) _
    Handles dgClients.ColumnHeaderMouseClick

        If gUsr.CheckRoleProperty("Administrator") Then
            Dim sError As String = ""
            If e.ColumnIndex = 0 Then
                ' The charge prompt appears only when this click will check all rows. Unchecking
                ' all needs no confirmation.
                If mClientListSelect Then
                    If MsgBox("A monthly charge will be incurred for each client.  Are you sure you want to do this?" & vbCrLf & vbCrLf &
                                  "Click 'OK' to accept this monthly charge, or 'Cancel' to decline.", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Monthly Charges Acceptance") = MsgBoxResult.Cancel Then
                        Exit Sub
                    End If
                End If

                ' mClientGlobalCheck is raised before any cell is rewritten. This makes both
                ' per-cell handlers skip their prompts and individual saves while the loop below
                ' sets the values.
                mClientGlobalCheck = True
                dgClients.ClearSelection()
                Dim SQLList As New ArrayList
                For Each curRow As DataGridViewRow In dgClients.AllRows
                    ' Builds one SaveCaliberWebSetting statement per row, all carrying the same
                    ' flag, mClientListSelect. For example, with 3 rows and mClientListSelect =
                    ' True, three statements each pass the true flag.
                    Dim s As String = "EXEC [SaveCaliberWebSetting] " & iNull(TryCast(curRow.Tag, Client).ClientID, 1, True) & ", " & bNull(mClientListSelect, 1, True) & "," & iNull(gUsr.RefID, 1, True)
                    SQLList.Add(s)

                Next
                If SQLList.Count > 0 Then
                    ' The statements run together through ExecuteMultiple, so every save happens
                    ' before any cell in the grid is changed.
                    DT.ExecuteMultiple(SQLList, sError)
                End If
                ' If the batch reports an error, the bulk flag is cleared and the method exits.
                ' The grid and the Client objects are left unchanged.
                If sError <> "" Then
                    mClientGlobalCheck = False
                    XtraMessageBox.Show(sError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                ' Sets each checkbox and its Client.UseCaliberWeb2 only after the saves succeed,
                ' keeping the grid, the objects and the database in agreement.
                For Each curRow As DataGridViewRow In dgClients.AllRows
                    curRow.Cells(0).Value = mClientListSelect
                    TryCast(curRow.Tag, Client).UseCaliberWeb2 = mClientListSelect
                Next

                ' Flipping mClientListSelect makes the next click do the opposite. The header
                ' glyph and tooltip are updated to describe that next action.
                mClientListSelect = Not mClientListSelect
                If mClientListSelect Then
                    dgClients.Columns(0).HeaderText = "R"
                    dgClients.Columns(0).HeaderCell.ToolTipText = "Check All"
                Else
                    dgClients.Columns(0).HeaderText = "£"
                    dgClients.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
                End If
                ' Clearing the flag here turns normal per-cell handling back on for later
                ' single-row edits.
                mClientGlobalCheck = False
            End If

        End If
    End Sub


    Private Sub btn_EnableDisable_TurnOnOff_Click(sender As Object, e As EventArgs) _
    Handles btn_EnableDisable_TurnOnOff.Click
        turnPortalOnOff()
    End Sub

    ''' <summary>
    ''' Toggles the portal for the current client (mCurClient). Both directions ask for
    ''' confirmation: turning on asks the user to accept the monthly charge, and turning off asks
    ''' for plain confirmation.
    ''' </summary>
    Private Sub turnPortalOnOff()
        Dim sError As String = ""

        ' switch the value
        Dim iTurnOnOffClientPortal As Boolean = Not mCurClient.UseCaliberWeb2

        ' A "No" answer to either prompt exits before anything is saved or changed.
        If iTurnOnOffClientPortal Then
            If MsgBox("A monthly charge will be incurred for this client.  Are you sure you want to do this?" & vbCrLf & vbCrLf &
                            "Click 'Yes' to accept this monthly charge, or 'No' to decline.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Monthly Charges Acceptance") = MsgBoxResult.No Then
                Exit Sub
            End If
        Else
            If MsgBox("Are you sure you wish to disable Caliber Portal for this client?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        ' Unlike the grid handlers, the new state is joined to the SQL string directly rather than
        ' passed through bNull.
        Dim SQL As String = "EXEC [SaveCaliberWebSetting] " & iNull(mCurClient.ClientID, 1, True) & ", " & iTurnOnOffClientPortal & "," & iNull(gUsr.RefID, 1, True)
        DT.ExecuteSQL(SQL, sError, Nothing)
        ' On a save error, UseCaliberWeb2 and the labels keep their old values, so the screen
        ' still shows the stored state.
        If sError <> "" Then
            XtraMessageBox.Show(sError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        mCurClient.UseCaliberWeb2 = iTurnOnOffClientPortal

        ' The label and button text start in the DISABLED wording and switch to ENABLED wording
        ' only when the portal has just been turned on.
        Dim toggleString As String = "Caliber Portal is currently DISABLED for this client"
        Dim buttonString As String = "Turn Caliber Portal ON for this client"
        If iTurnOnOffClientPortal Then
            toggleString = "Caliber Portal is currently ENABLED for this client"
            buttonString = "Turn Caliber Portal OFF for this client"
        End If
        lbl_EnableDisable_MainLabel.Text = toggleString
        btn_EnableDisable_TurnOnOff.Text = buttonString
    End Sub

    ' Loads contact groups and settings for client contacts tab
    Private Sub loadContactGroups()
        ' sSql is not used for SQL here. LoadClientContactGroups writes its error message into it,
        ' and that message is shown on failure.
        Dim ds As New DataSet
        Dim sSql As String = ""
        Dim iDivisionID As Integer = 0

        ' With no current division, division ID 0 is passed to the helper.
        If gCore.CurrentDivision IsNot Nothing Then iDivisionID = gCore.CurrentDivision.DivisionID

        ' clear combo
        cmbSettings_ClientContacts_ContactGroup.Properties.Items.Clear()
        Dim mlstContactGroupComboItems As New List(Of ListItem)
        Dim mlstContactGroupSettings As New List(Of CaliberWebCCSettings)
        ' The helper fills both the combo item list and the per-group settings list for this
        ' client. It returns False on failure, and then neither list is used.
        If Not mHelper.LoadClientContactGroups(mCurClient.ClientID, iDivisionID, mlstContactGroupComboItems, mlstContactGroupSettings, sSql) Then
            XtraMessageBox.Show(sSql, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            ' Replaces the whole cached settings list. loadSettingsForContactGroup later searches
            ' this list by GroupID and SettingID.
            mAllClientContactGroupSettings = mlstContactGroupSettings
            cmbSettings_ClientContacts_ContactGroup.Properties.Items.AddRange(mlstContactGroupComboItems)
            ' Selects the first group. This expects the helper to have returned at least one combo
            ' item.
            cmbSettings_ClientContacts_ContactGroup.SelectedIndex = 0
        End If

    End Sub

    ' Loads settings for the client contacts tab
    Private Sub loadSettingsForContactGroup(ByVal iContactGroupID As Integer)
        ' Stores the edits for the previously shown group, then loads or creates the settings for
        ' iContactGroupID and refreshes the checkboxes and invoice settings from them.
        Try

            Dim currClientContactGroupSetting As CaliberWebCCSettings = Nothing

            ' Writes the current group's settings back into the list at the same index, matched on
            ' SettingID, so the list order stays the same. If the current object was taken from
            ' the list, this replaces the entry with the same reference. A new entry with
            ' SettingID 0 is written back only if an entry with SettingID 0 is already in the
            ' list.
            If mCurrClientContactGroupSettings IsNot Nothing Then
                ' save changes to the current contact group setting
                For Each existingCCSetting As CaliberWebCCSettings In mAllClientContactGroupSettings
                    If existingCCSetting.SettingID = mCurrClientContactGroupSettings.SettingID Then
                        Dim index = mAllClientContactGroupSettings.IndexOf(existingCCSetting)
                        mAllClientContactGroupSettings.Remove(existingCCSetting)
                        mAllClientContactGroupSettings.Insert(index, mCurrClientContactGroupSettings)
                        Exit For
                    End If
                Next
            End If

            ' find the settings for the selected contact group ID
            For Each newCCSetting As CaliberWebCCSettings In mAllClientContactGroupSettings
                ' The first entry whose GroupID matches is used, so any duplicates after it are
                ' ignored.
                If newCCSetting.GroupID = iContactGroupID Then
                    currClientContactGroupSetting = newCCSetting
                    Exit For
                End If
            Next


            ' default to whatever current settings are (normally this means the global settings will be defaulted onto the client settings)

            If currClientContactGroupSetting Is Nothing Then
                ' A group with no stored settings gets a new entry with SettingID 0. Its flags
                ' default from the client's settings.
                mCurrClientContactGroupSettings = New CaliberWebCCSettings
                ' If there are no client settings, mCurrClientSettings is permanently pointed at
                ' mGlobalSettings. Later reads of mCurrClientSettings then see the global object.
                If mCurrClientSettings Is Nothing Then mCurrClientSettings = mGlobalSettings
                With mCurrClientContactGroupSettings
                    .SettingID = 0
                    .ClientID = mCurClient.ClientID
                    .GroupID = iContactGroupID
                    .CCCompliance = mCurrClientSettings.CCCompliance
                    .CCArchitectural = mCurrClientSettings.CCArchitectural
                    .CCDelinquency = mCurrClientSettings.CCDelinquency
                    .CCDocuments = mCurrClientSettings.CCDocuments
                    .CCInvoices = mCurrClientSettings.CCInvoices
                    ' Invoice settings are taken from the client settings only when invoices are
                    ' enabled. Otherwise a new empty CaliberWebInvoiceSettings is assigned.
                    If .CCInvoices Then
                        .CaliberWebInvoiceSettings = mCurrClientSettings.CaliberWebInvoiceSettings
                    Else
                        .CaliberWebInvoiceSettings = New CaliberWebInvoiceSettings()
                    End If
                    .CCMaintenance = mCurrClientSettings.CCMaintenance
                    .CCNotifications = mCurrClientSettings.CCNotifications
                    .CCServiceRequest = mCurrClientSettings.CCServiceRequest
                    .CCProfile = mCurrClientSettings.CCProfile
                    .CCWebLinks = mCurrClientSettings.CCWebLinks
                End With
            Else
                mCurrClientContactGroupSettings = currClientContactGroupSetting
            End If

            ' Refreshes the controls after mCurrClientContactGroupSettings has been set, because
            ' both calls read it.
            setClientContactGroupControls()
            loadInvoiceSettings()

        Catch ex As Exception
            ' Any failure shows a generic message. mCurrClientContactGroupSettings may then be
            ' left at whatever point the exception stopped the method.
            XtraMessageBox.Show("Failed to load settings for Client Contact Group", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Copies the ten client contact flags into their checkboxes. In client view they come from the
    ''' selected group's settings, and in any other view from mGlobalSettings. Setting Checked can
    ''' raise the CheckedChanged handlers, but these write the same value back to the same object.
    ''' </summary>
    Private Sub setClientContactGroupControls()
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            ' In client view with no group settings loaded, the checkboxes keep whatever values
            ' they already had.
            If mCurrClientContactGroupSettings IsNot Nothing Then
                With mCurrClientContactGroupSettings
                    cb_Settings_ClientContacts_Compliance.Checked = .CCCompliance
                    cb_Settings_ClientContacts_Architectural.Checked = .CCArchitectural
                    cb_Settings_ClientContacts_Delinquency.Checked = .CCDelinquency
                    cb_Settings_ClientContacts_Documents.Checked = .CCDocuments
                    cb_Settings_ClientContacts_Invoices.Checked = .CCInvoices
                    cb_Settings_ClientContacts_Maintenance.Checked = .CCMaintenance
                    cb_Settings_ClientContacts_Notifications.Checked = .CCNotifications
                    cb_Settings_ClientContacts_AllowServiceRequest.Checked = .CCServiceRequest
                    cb_Settings_ClientContacts_UpdateProfile.Checked = .CCProfile
                    cb_Settings_ClientContacts_WebLinks.Checked = .CCWebLinks
                End With
            End If
        Else
            With mGlobalSettings
                cb_Settings_ClientContacts_Compliance.Checked = .CCCompliance
                cb_Settings_ClientContacts_Architectural.Checked = .CCArchitectural
                cb_Settings_ClientContacts_Delinquency.Checked = .CCDelinquency
                cb_Settings_ClientContacts_Documents.Checked = .CCDocuments
                cb_Settings_ClientContacts_Invoices.Checked = .CCInvoices
                cb_Settings_ClientContacts_Maintenance.Checked = .CCMaintenance
                cb_Settings_ClientContacts_Notifications.Checked = .CCNotifications
                cb_Settings_ClientContacts_AllowServiceRequest.Checked = .CCServiceRequest
                cb_Settings_ClientContacts_UpdateProfile.Checked = .CCProfile
                cb_Settings_ClientContacts_WebLinks.Checked = .CCWebLinks
            End With
        End If
    End Sub


#End Region

#Region "Events"
    ''' <summary>
    ''' Each CheckedChanged handler below follows the same rule. In client view the flag is written
    ''' to the selected group's settings, and otherwise to mGlobalSettings. In client view,
    ''' mCurrClientContactGroupSettings must already be set, or the assignment throws.
    ''' </summary>
    Private Sub cb_Settings_ClientContacts_Architectural_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cb_Settings_ClientContacts_Architectural.CheckedChanged
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            mCurrClientContactGroupSettings.CCArchitectural = cb_Settings_ClientContacts_Architectural.Checked
        Else
            mGlobalSettings.CCArchitectural = cb_Settings_ClientContacts_Architectural.Checked
        End If
    End Sub


    ''' <summary>
    ''' Stores the Compliance checkbox into the CCCompliance flag of the object chosen by mViewType.
    ''' </summary>
    Private Sub cb_Settings_ClientContacts_Compliance_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cb_Settings_ClientContacts_Compliance.CheckedChanged
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            mCurrClientContactGroupSettings.CCCompliance = cb_Settings_ClientContacts_Compliance.Checked
        Else
            mGlobalSettings.CCCompliance = cb_Settings_ClientContacts_Compliance.Checked
        End If
    End Sub


    ''' <summary>
    ''' Stores the Delinquency checkbox into CCDelinquency, following the same view-based rule.
    ''' </summary>
    Private Sub cb_Settings_ClientContacts_Delinquency_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cb_Settings_ClientContacts_Delinquency.CheckedChanged
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            mCurrClientContactGroupSettings.CCDelinquency = cb_Settings_ClientContacts_Delinquency.Checked
        Else
            mGlobalSettings.CCDelinquency = cb_Settings_ClientContacts_Delinquency.Checked
        End If
    End Sub


    ''' <summary>
    ''' Stores the Documents checkbox into CCDocuments, following the same view-based rule.
    ''' </summary>
    Private Sub cb_Settings_ClientContacts_Documents_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cb_Settings_ClientContacts_Documents.CheckedChanged
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            mCurrClientContactGroupSettings.CCDocuments = cb_Settings_ClientContacts_Documents.Checked
        Else
            mGlobalSettings.CCDocuments = cb_Settings_ClientContacts_Documents.Checked
        End If
    End Sub


    ''' <summary>
    ''' Stores the Maintenance checkbox into CCMaintenance, following the same view-based rule.
    ''' </summary>
    Private Sub cb_Settings_ClientContacts_Maintenance_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cb_Settings_ClientContacts_Maintenance.CheckedChanged
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            mCurrClientContactGroupSettings.CCMaintenance = cb_Settings_ClientContacts_Maintenance.Checked
        Else
            mGlobalSettings.CCMaintenance = cb_Settings_ClientContacts_Maintenance.Checked
        End If
    End Sub

    ''' <summary>
    ''' The AllowServiceRequest checkbox maps to CCServiceRequest, so the control name and the
    ''' property name differ.
    ''' </summary>
    Private Sub cb_Settings_ClientContacts_AllowServiceRequest_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cb_Settings_ClientContacts_AllowServiceRequest.CheckedChanged
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            mCurrClientContactGroupSettings.CCServiceRequest = cb_Settings_ClientContacts_AllowServiceRequest.Checked
        Else
            mGlobalSettings.CCServiceRequest = cb_Settings_ClientContacts_AllowServiceRequest.Checked
        End If
    End Sub

    ''' <summary>
    ''' Stores the Notifications checkbox into CCNotifications, following the same view-based rule.
    ''' </summary>
    Private Sub cb_Settings_ClientContacts_Notifications_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cb_Settings_ClientContacts_Notifications.CheckedChanged
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            mCurrClientContactGroupSettings.CCNotifications = cb_Settings_ClientContacts_Notifications.Checked
        Else
            mGlobalSettings.CCNotifications = cb_Settings_ClientContacts_Notifications.Checked
        End If
    End Sub

    ''' <summary>
    ''' The UpdateProfile checkbox maps to the CCProfile flag.
    ''' </summary>
    Private Sub cb_Settings_ClientContacts_UpdateProfile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cb_Settings_ClientContacts_UpdateProfile.CheckedChanged
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            mCurrClientContactGroupSettings.CCProfile = cb_Settings_ClientContacts_UpdateProfile.Checked
        Else
            mGlobalSettings.CCProfile = cb_Settings_ClientContacts_UpdateProfile.Checked
        End If
    End Sub

    ''' <summary>
    ''' Stores the WebLinks checkbox into CCWebLinks, following the same view-based rule.
    ''' </summary>
    Private Sub cb_Settings_ClientContacts_WebLinks_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cb_Settings_ClientContacts_WebLinks.CheckedChanged
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            mCurrClientContactGroupSettings.CCWebLinks = cb_Settings_ClientContacts_WebLinks.Checked
        Else
            mGlobalSettings.CCWebLinks = cb_Settings_ClientContacts_WebLinks.Checked
        End If
    End Sub

    ''' <summary>
    ''' Unlike the handlers above, this checkbox stores no flag here. It only calls
    ''' setContactGroupUse.
    ''' </summary>
    Private Sub cb_Settings_ClientContacts_AllowClientContacts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cb_Settings_ClientContacts_AllowClientContacts.CheckedChanged
        setContactGroupUse()
    End Sub

#End Region

End Class
