' Collects the details for a new account at the bank linked to an existing account, submits them
' to the bank's API and records the request locally. The constructor loads the account, community
' client, bank and lockbox code, and throws if any of them is missing or the bank has no supported
' integration. Load binds the attachment table, fills defaults and fetches account types on a
' BackgroundWorker. Editor Validating handlers enforce the required fields, and btnSave_Click
' forces them to run before it builds the request, attaches files, calls the API and saves a
' SUBMITTED record. The _unsavedChanges flag, set by ControlValidated and cleared after success,
' decides whether FormClosing asks before closing.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports ZalnoTia
Imports Caliber.Base.Models
Imports Caliber.Base.Utility
Imports Common_Objects
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Mask

Public Class frmRequestNewBankAccount
    ''' <summary>
    ''' True once any listed control passes validation. It is cleared only after a successful
    ''' submission, so closing after that does not prompt.
    ''' </summary>
    Private _unsavedChanges As Boolean = False

    Private Property _client As Client
    Private Property _bank As Common_Objects.Bank
    Private Property _lockboxCode As String
    Private Property _accountId As Integer

    ''' <summary>
    ''' Account types as label/response-text pairs. It is created in the constructor, filled by the
    ''' worker thread and bound to the lookup only after the worker completes.
    ''' </summary>
    Private _accountTypeItems As List(Of KeyValuePair(Of String, String))
    ''' <summary>
    ''' Declared WithEvents so the DoWork and RunWorkerCompleted handlers below attach automatically
    ''' when Load assigns a new instance.
    ''' </summary>
    Private WithEvents _accountTypeWorker As BackgroundWorker

    ''' <summary>
    ''' Fixed certification wording. On submit it goes after the beneficial owner's name and a
    ''' space, so it reads as a sentence about that person.
    ''' </summary>
    Private Const _certificationString As String = "was previously identified and has significant responsibility to control, manage or direct the associations named in this API communication. I hereby certify, to the best of my knowledge the information provided previously is complete and correct and has not changed since the last update; the company will notify the financial institution within 7 days after any change in such information; there are no individuals who, directly or indirectly, own 25 percent or more of the equity interest of the association(s) named in this communication."

    ''' <summary>
    ''' One row per attached supporting document, with columns DocType, Name and FullPath.
    ''' btnAddNew_Click allows at most one row per document type.
    ''' </summary>
    Private Property _fileTable As DataTable

    ''' <summary>
    ''' Any failure here propagates out of New, so the caller must catch it and the form is never
    ''' shown for an unsupported bank, a missing record or a missing lockbox code.
    ''' </summary>
    Public Sub New(ByVal accountId As Integer, ByVal bankId As Integer)
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon
        _accountId = accountId

        Try
            Dim account As Account
            account = CommonFunctions.GetAccount(accountId, Globals.DT)
            ' Lookup failures turn into exceptions with the offending ID, so the caller gets a
            ' message rather than a half-built form.
            If account Is Nothing Then Throw New ArgumentException(String.Format("Unable to load account for the specified ID ({0}.", accountId))

            ' The client is built for the current user's RefID and then fully loaded by ClientID
            ' taken from the account. Load reads its legal name, name and EIN.
            _client = New Client(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
            _client.ClientID = account.ClientID
            _client.LoadFull("")
            If _client Is Nothing Then Throw New Exception(String.Format("Unable to load community (ClientID: {0}).", account.ClientID))

            ' The bank supplies the integration type, the API credentials (MgmtCoID and auth key)
            ' and the name used in prompts.
            _bank = CommonFunctions.GetBank(bankId, Globals.DT)
            If _bank Is Nothing Then Throw New ArgumentException(String.Format("Unable to load bank  for the specified ID ({0}).", bankId))

            _accountTypeItems = New List(Of KeyValuePair(Of String, String))

            ' Only one integration type can open accounts. Every other value throws, so the rest
            ' of the form may assume this bank.
            Select Case _bank.AdvancedIntegration
                Case AlmeVo.Enums.AdvancedIntegrationBanks.AllianceAssociationBank
                    ' The lockbox code becomes the default Association ID on Load and is sent as
                    ' AssociationId, so an empty code stops the form before it opens.
                    _lockboxCode = CommonFunctions.GetLockbox(_client.ClientID, _bank.BankID)
                    If String.IsNullOrEmpty(_lockboxCode) Then
                        Throw New Exception("You must setup a lockbox code before you can open a new bank account.")
                    End If

                Case Else
                    Throw New NotSupportedException("This bank does not support opening new accounts.")
            End Select
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a worker thread. It only fills the list and touches no controls, because controls
    ''' must be updated on the UI thread in RunWorkerCompleted.
    ''' </summary>
    Private Sub AccountTypeWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles _accountTypeWorker.DoWork
        Dim API As New ZalnoTia.AllianceAPI(_bank.MgmtCoID, _bank.ELMENIAMgmtCoAuthKey, SharedObjects.Globals.gUsr.RefID)
        ' An exception from the API call is not caught here. The worker passes it to
        ' RunWorkerCompleted as e.Error.
        Dim result As List(Of AccountTypeRecord) = API.GetAccountTypes().AccountTypes

        For Each accountType As AccountTypeRecord In result
            ' Key is the label and Value is the response text. The lookup uses Key as its value
            ' member, so EditValue holds the label. That label is submitted as the request Type
            ' and compared with "ELMENIA CD" and "CDARS" in txtAmount_Validating.
            _accountTypeItems.Add(New KeyValuePair(Of String, String)(accountType.ElmeniaLabel, accountType.AccountTypesResponse))
        Next
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork. On success it binds the list and enables the lookup.
    ''' </summary>
    Private Sub AccountTypeWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles _accountTypeWorker.RunWorkerCompleted
        If e.Error Is Nothing Then
            If _accountTypeItems IsNot Nothing Then
                lupAccountTypes.Properties.DataSource = _accountTypeItems
                lupAccountTypes.Properties.ValueMember = "Key"
                lupAccountTypes.Properties.DisplayMember = "Value"
                lupAccountTypes.Properties.ShowHeader = False
            End If

            ' The lookup was disabled in Load while the types were loading, so the user cannot
            ' pick a type before the list exists.
            lupAccountTypes.Enabled = True
        Else
            ' On failure the lookup stays disabled, so no account type can be chosen and
            ' lupAccountTypes_Validating will block submission.
            XtraMessageBox.Show(e.Error.Message, "Error Loading Account Types", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If


    End Sub

    ''' <summary>
    ''' Order matters here. The table must exist before the grid binds to it and before
    ''' btnAddNew_Click or btnSave_Click read its rows.
    ''' </summary>
    Private Sub frmRequestNewBankAccount_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Setup filepath table
        _fileTable = New DataTable()
        ' The column order must match the argument order of _fileTable.Rows.Add in
        ' btnAddNew_Click.
        _fileTable.Columns.Add("DocType", GetType(String))
        _fileTable.Columns.Add("Name", GetType(String))
        _fileTable.Columns.Add("FullPath", GetType(String))

        'set datasource for file table
        gcSupportingDocs.DataSource = _fileTable

        'load defaults
        txtAssociationId.EditValue = _lockboxCode
        txtLegalName.EditValue = _client.LegalName
        txtShortName.EditValue = _client.Name
        txtTin.EditValue = _client.EIN

        ' Starts the account-type fetch only for the supported integration. The constructor has
        ' already rejected any other bank.
        Select Case _bank.AdvancedIntegration
            Case AlmeVo.Enums.AdvancedIntegrationBanks.AllianceAssociationBank
                lupAccountTypes.Enabled = False
                _accountTypeWorker = New BackgroundWorker()
                _accountTypeWorker.WorkerSupportsCancellation = True
                _accountTypeWorker.WorkerReportsProgress = True
                _accountTypeWorker.RunWorkerAsync()

        End Select

        'load current user
        Try
            ' A failure to load the current employee is ignored, so the requestor fields may stay
            ' empty. They are sent only when not Nothing.
            Dim usr As Common_Objects.Employee = Common_Objects.CommonFunctions.GetEmployee(SharedObjects.Globals.gUsr.RefID, Globals.DT)
            If usr IsNot Nothing Then
                txtRequestorName.EditValue = usr.DisplayNameFL
                txtRequestorEmail.EditValue = usr.Email
            End If
        Catch ex As Exception

        End Try

        'load default beneficial owner from mgmt co settings
        Try
            ' Unlike the requestor lookup, a failure here is shown to the user. The beneficial
            ' owner field can still be typed by hand.
            Dim settings As Telmevia.Base.Models.MgmtCoSetting = Common_Objects.CommonFunctions.GetMgmtCoSetting(Globals.DT)
            txtBeneficialOwner.EditValue = settings.BankingBeneficialOwnerName
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "Error Loading Mgmt Co", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Steps run in this order: validate, confirm, build and send the request, then record it
    ''' locally. A local save happens only after the bank returns an account.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        'initiate control validation so we can ensure all values are set
        txtAmount.IsModified = True
        txtBeneficialOwner.IsModified = True
        txtTin.IsModified = True
        ' Setting IsModified makes DoValidate run the Validating handlers even on editors the user
        ' never touched. The condition uses Or, not OrElse, so every DoValidate runs and each
        ' invalid editor shows its own error text at once.
        lupAccountTypes.IsModified = True

        'stop process if any controls are not valid
        If Not txtAmount.DoValidate Or Not lupAccountTypes.DoValidate Or Not txtTin.DoValidate Or Not txtBeneficialOwner.DoValidate Or Not txtDebitAccountNumber.DoValidate Or Not txtDebitRoutingNumber.DoValidate Then
            XtraMessageBox.Show("One of the required fields is missing or invalid.", "Invalid Request", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If _bank Is Nothing Then
            XtraMessageBox.Show("Error loading bank!", "Data Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Nothing is sent unless the user clicks OK. Cancel leaves the form as it was.
        If XtraMessageBox.Show(String.Format("Ready to submit new account request to {0}?", _bank.Name.TrimEnd), "Confirmation Required", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then

            ' A fresh API client is built from the bank's credentials and the current user's
            ' RefID, the same way the account-type worker builds one.
            Dim API As ZalnoTia.AllianceAPI = New ZalnoTia.AllianceAPI(_bank.MgmtCoID, _bank.ELMENIAMgmtCoAuthKey, SharedObjects.Globals.gUsr.RefID)
            Dim newAcct As New ZalnoTia.AccountRecord()

            Try
                Dim openAcctRequest As New ZalnoTia.OpenAccountRequest()

                'Set common required values
                openAcctRequest.Amount = CDec(txtAmount.EditValue)
                openAcctRequest.AssociationId = CStr(txtAssociationId.EditValue)
                ' For example, owner "Jane Roe" gives "Jane Roe was previously identified and
                ' ...".
                openAcctRequest.Certification = CStr(txtBeneficialOwner.EditValue & " " & _certificationString)

                ' Debit details are sent only when funding is requested. With an amount of 0 they
                ' are left unset, matching the debit validators, which skip when the amount is not
                ' above 0.
                If openAcctRequest.Amount > 0 Then
                    ' CLng throws if the account number is not a whole number that fits in a Long.
                    ' The general catch below turns that into the generic error message.
                    openAcctRequest.DebitAccount = CLng(txtDebitAccountNumber.EditValue)
                    openAcctRequest.RoutingNumber = CStr(txtDebitRoutingNumber.EditValue)

                End If

                ' Optional text fields are copied only when set, so an empty editor leaves the
                ' request property unset.
                If txtLegalName.EditValue IsNot Nothing Then openAcctRequest.LegalName = CStr(txtLegalName.EditValue)
                If txtShortName.EditValue IsNot Nothing Then openAcctRequest.ShortName = CStr(txtShortName.EditValue)
                If txtRequestorEmail.EditValue IsNot Nothing Then openAcctRequest.RequestorContact = CStr(txtRequestorEmail.EditValue)
                If txtRequestorName.EditValue IsNot Nothing Then openAcctRequest.RequestorName = CStr(txtRequestorName.EditValue)
                openAcctRequest.SetupAch = chkSetupACH.Checked
                openAcctRequest.SetupLockbox = chkSetupLockbox.Checked
                ' Sent as digits only, for example "12-3456789" becomes "123456789". A leading
                ' zero is kept: "01-2345678" becomes "012345678".
                openAcctRequest.Tin = New String(txtTin.EditValue.ToString.Where(Function(c) Char.IsDigit(c)).ToArray())
                If txtTitle.EditValue IsNot Nothing Then openAcctRequest.Title = CStr(txtTitle.EditValue)
                ' This is the lookup's Key, which is the account-type label and not the display
                ' text.
                openAcctRequest.Type = CStr(lupAccountTypes.EditValue)

                ' Each attachment is read from disk at submit time, so a file moved or deleted
                ' after it was attached makes ReadAllBytes throw. That lands in the generic catch
                ' and nothing is sent.
                For Each row As DataRow In _fileTable.Rows
                    Dim fileRecord As New ZalnoTia.AccountFileRecord()
                    Dim exists As Boolean = File.Exists(row("FullPath").ToString)

                    fileRecord.Name = row("Name").ToString
                    fileRecord.Type = row("DocType").ToString
                    fileRecord.Content = File.ReadAllBytes(row("FullPath").ToString)

                    ' Each document type fills its own request property. Because btnAddNew_Click
                    ' allows one row per type, no property is overwritten. A type outside these
                    ' four cases is read but not attached.
                    Select Case fileRecord.Type
                        Case "Management Agreement"
                            openAcctRequest.ManagementAgreement = New ZalnoTia.AccountFileRecord()
                            openAcctRequest.ManagementAgreement = fileRecord

                        Case "Articles"
                            openAcctRequest.Articles = New ZalnoTia.AccountFileRecord()
                            openAcctRequest.Articles = fileRecord

                        Case "Signature Card"
                            openAcctRequest.SignatureCard = New ZalnoTia.AccountFileRecord()
                            openAcctRequest.SignatureCard = fileRecord

                        Case "Other"
                            openAcctRequest.Other = New ZalnoTia.AccountFileRecord()
                            openAcctRequest.Other = fileRecord

                    End Select
                Next

                ' The request is sent here. A Nothing result counts as failure and reaches the
                ' generic catch below.
                newAcct = API.GetNewAccount(openAcctRequest)

                If newAcct Is Nothing Then Throw New Exception("Account not created at the bank.")
            Catch respEx As ZalnoTia.ResponseException
                ' Bank-side and network errors show their own message. Both exit, so nothing is
                ' recorded locally and the user can retry.
                XtraMessageBox.Show(respEx.Message, "Error Opening Account", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Catch webEx As Net.WebException
                XtraMessageBox.Show(webEx.Message, "Error Opening Account", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Catch ex As Exception
                ' Any other failure, including file reading and number conversion, shows a fixed
                ' message without details.
                XtraMessageBox.Show("An error occurred while opening the new account.", "Error Opening Account", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            Try
                ' Records the request against the original account with the bank's new account
                ' number, the current time, SUBMITTED status and the current user.
                CommonFunctions.SaveBankAccountRequest(New Telmevia.Base.Models.BankAccountRequest() With {.AccountId = _accountId, .SubmittedDate = Date.Now, .AccountNumber = newAcct.AccountNumber, .Status = Telmevia.Base.Utility.Enums.BankAccountRequestStatus.SUBMITTED, .UserId = SharedObjects.Globals.gUsr.RefID}, Globals.DT)
            Catch ex As Exception
                ' The bank already holds the account, so Save is disabled to stop a second account
                ' being opened. _unsavedChanges stays set, so closing will still ask.
                btnSave.Enabled = False
                XtraMessageBox.Show("The account was created at the bank, but the request could not be recorded: " & ex.Message, "Error Updating Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            XtraMessageBox.Show("A new bank account has been created, but it is not active yet. The bank will notify you when the account becomes active.", "Account Created Successfully", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Disabling Save and clearing the dirty flag ends the form's work. Closing now skips
            ' the unsaved-changes prompt.
            btnSave.Enabled = False
            _unsavedChanges = False
        End If
    End Sub

    ''' <summary>
    ''' Turns a tax ID into a number only to check that it holds digits. It returns 0 when no number
    ''' can be formed, and txtTin_Validating treats 0 as invalid.
    ''' </summary>
    Private Function TaxIdAsLong(ByVal taxIdNumber As String) As Long
        Dim result As Long
        Dim temp As String = String.Empty

        ' Plain digit strings parse directly, for example "123456789" gives 123456789.
        If Long.TryParse(taxIdNumber, result) Then Return result

        'Remove non-numerics from the string and try again
        For n As Integer = 0 To taxIdNumber.Length - 1
            ' Keeps only the single characters IsNumeric accepts. For example, "12-3456789"
            ' becomes "123456789", which then parses.
            If IsNumeric(taxIdNumber.Substring(n, 1)) Then temp &= taxIdNumber.Substring(n, 1)
        Next

        ' If nothing numeric remains, for example "abc", temp is empty and TryParse fails. Return
        ' Nothing then gives 0 for a Long.
        If Long.TryParse(temp, result) Then
            Return result
        Else
            'Unable to parse, return the default value of 0
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Removing a row also makes its document type available again in btnAddNew_Click.
    ''' </summary>
    Private Sub btnDelete_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles btnDelete.ButtonClick
        gvSupportingDocs.DeleteRow(gvSupportingDocs.FocusedRowHandle)

    End Sub

    ''' <summary>
    ''' First asks for a document type among those not yet attached, then for a file. A row is added
    ''' only if both prompts are confirmed.
    ''' </summary>
    Private Sub btnAddNew_Click(sender As Object, e As EventArgs) Handles btnAddNew.Click
        Dim inputBoxArgs As New XtraInputBoxArgs()
        Dim cboDocumentType As ComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()

        'set basic input box args
        inputBoxArgs.Caption = "Document Types"
        inputBoxArgs.Prompt = "Select Document Type"
        inputBoxArgs.DefaultButtonIndex = 0

        'Set combobox args
        cboDocumentType.Properties.Items.Add("Management Agreement")
        cboDocumentType.Properties.Items.Add("Articles")
        cboDocumentType.Properties.Items.Add("Signature Card")
        cboDocumentType.Properties.Items.Add("Other")

        'remove document types that are already attached
        For Each row As DataRow In _fileTable.Rows
            ' Items holds the same strings as the DocType column, so attached types are removed by
            ' value equality.
            cboDocumentType.Properties.Items.Remove(row("DocType"))
        Next

        'abort if there are no enabled items
        If cboDocumentType.Properties.Items.Count = 0 Then
            ' All four types are attached, so there is nothing left to offer.
            XtraMessageBox.Show("There is already one of each document type attached to this request. You may not attach any more supporting documents.", "Supporting Doc Limit", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        'set editor
        inputBoxArgs.Editor = cboDocumentType
        ' Defaults to the first remaining type, so confirming without a change picks it.
        inputBoxArgs.DefaultResponse = cboDocumentType.Properties.Items(0)

        'get value from user and make sure something wasn't cancelled
        Dim result As Object = XtraInputBox.Show(inputBoxArgs)

        ' XtraInputBox.Show returns Nothing when the user cancels.
        If result Is Nothing Then Exit Sub

        Dim docType As String = result.ToString()

        Dim fd As New OpenFileDialog()
        Dim rh As Integer = gvSupportingDocs.GetRowHandle(gvSupportingDocs.FocusedRowHandle)

        If fd.ShowDialog = DialogResult.OK Then
            Dim fileName As String = Path.GetFileName(fd.FileName)
            ' The file is read only at submit time. The table stores its display name and full
            ' path.
            _fileTable.Rows.Add(docType, fileName, fd.FileName)

            gcSupportingDocs.RefreshDataSource()
            gvSupportingDocs.RefreshData()
        End If


    End Sub

    ''' <summary>
    ''' After the amount changes, offers to pick a funding account, but only while no debit account
    ''' number is set, so it prompts once. Later changes go through btnEditDebitAccount_Click.
    ''' </summary>
    Private Sub txtAmount_Leave(sender As Object, e As EventArgs) Handles txtAmount.Leave
        If txtAmount.EditValue Is Nothing Or txtAmount.EditValue = txtAmount.OldEditValue Then Exit Sub

        'Only do this once if debit information hasn't been entered
        If txtDebitAccountNumber.EditValue IsNot Nothing Then Exit Sub

        EditDebitAccountInfo()
    End Sub

    ''' <summary>
    ''' Lists the client's existing bank account numbers plus a manual-entry option. Picking an
    ''' existing account fills the debit fields and locks them. Manual entry unlocks them for
    ''' typing.
    ''' </summary>
    Private Sub EditDebitAccountInfo()
        Dim inputBoxArgs As New XtraInputBoxArgs()
        Dim cboAccounts As ComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()

        inputBoxArgs.Caption = "Select Debit Account"
        inputBoxArgs.Prompt = "Please select an account to debit to fund the new account."
        inputBoxArgs.DefaultButtonIndex = 0

        ' Accounts come from the current client only, so the debit choices are limited to this
        ' community.
        Dim accounts As List(Of Common_Objects.Account) = Common_Objects.CommonFunctions.GetClientBankAccounts(_client.ClientID, Globals.DT)

        cboAccounts.Properties.Items.AddRange(accounts.Select(Function(x) x.BankAccountNumber).ToArray)

        ' This exact text is compared below, so the two strings must stay identical.
        cboAccounts.Properties.Items.Add("Enter Account Infomation Manually")

        'set editor configured dropdown
        inputBoxArgs.Editor = cboAccounts
        Dim result As Object = XtraInputBox.Show(inputBoxArgs)
        ' Cancelling leaves the debit fields and their enabled state unchanged.
        If result Is Nothing Then Exit Sub

        If result.ToString <> "Enter Account Infomation Manually" Then
            ' The account is found again by its number. If no match is found, the fields are left
            ' as they were.
            Dim account As Common_Objects.Account = accounts.FirstOrDefault(Function(x) x.BankAccountNumber = result)

            If account IsNot Nothing Then
                txtDebitAccountNumber.Enabled = False
                txtDebitRoutingNumber.Enabled = False
                txtDebitAccountNumber.EditValue = account.BankAccountNumber
                ' The routing number comes from the account's bank record, not from user input.
                txtDebitRoutingNumber.EditValue = account.Bank.CheckRoutingNumber
            End If
        Else
            ' Manual entry only enables the fields. Whatever they hold is kept for the user to
            ' edit.
            txtDebitAccountNumber.Enabled = True
            txtDebitRoutingNumber.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' The amount is required and must be numeric and not negative. Zero is allowed except for the
    ''' "ELMENIA CD" and "CDARS" account types, which need funding. This depends on the account type
    ''' already selected.
    ''' </summary>
    Private Sub txtAmount_Validating(sender As Object, e As CancelEventArgs) Handles txtAmount.Validating
        Dim txt As TextEdit = DirectCast(sender, TextEdit)
        If txt.EditValue Is Nothing Then
            e.Cancel = True
            txt.ErrorText = "You must enter an amount."
            Exit Sub
        End If

        Dim amount As Decimal
        ' Parsing uses the current culture, so group and decimal separators follow the user's
        ' locale.
        If Not Decimal.TryParse(txt.EditValue.ToString, amount) Then
            e.Cancel = True
            txt.ErrorText = "Amount must be numeric."
            Exit Sub
        End If
        ' Negative amounts fail. Zero passes here and is rejected below only for the funded types.
        If amount < 0.0 Then
            e.Cancel = True
            txt.ErrorText = "Amount must be greater than $0.00."
            Exit Sub
        End If
        ' If no type is chosen yet, only the checks above apply. btnSave_Click re-validates after
        ' a type is chosen.
        If lupAccountTypes.EditValue IsNot Nothing Then
            Dim accountType As String = CStr(lupAccountTypes.EditValue)
            If (accountType.Equals("ELMENIA CD") Or accountType.Equals("CDARS")) And amount = 0 Then
                e.Cancel = True
                txt.ErrorText = "You must enter an amount greater than $0 for this type of account."
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requires a non-empty value that TaxIdAsLong turns into a non-zero number. For example,
    ''' "12-3456789" passes, while "abc" and "00-0000000" both give 0 and fail.
    ''' </summary>
    Private Sub txtTin_Validating(sender As Object, e As CancelEventArgs) Handles txtTin.Validating
        Dim txt As TextEdit = DirectCast(sender, TextEdit)
        Dim value As String = String.Empty

        If txt.EditValue IsNot Nothing Then value = txt.EditValue.ToString
        If value = String.Empty Then
            e.Cancel = True
            txt.ErrorText = "Tax ID number is required."
        ElseIf TaxIdAsLong(value) = 0 Then
            e.Cancel = True
            txt.ErrorText = "Tax ID number contains invalid characters."
        End If

    End Sub

    ''' <summary>
    ''' Only presence is checked. The text is used as given in the certification and on submit.
    ''' </summary>
    Private Sub txtBeneficialOwner_Validating(sender As Object, e As CancelEventArgs) Handles txtBeneficialOwner.Validating
        Dim txt As TextEdit = DirectCast(sender, TextEdit)
        Dim value As String = String.Empty

        If txt.EditValue IsNot Nothing Then value = txt.EditValue.ToString
        If value = String.Empty Then
            e.Cancel = True
            txt.ErrorText = "You must enter the name of a beneficial owner."
        End If
    End Sub

    ''' <summary>
    ''' Rejects an unchecked certification box with an error message. No Handles clause is attached.
    ''' </summary>
    Private Sub chkCertify_Validating(sender As Object, e As CancelEventArgs)
        Dim chk As CheckEdit = DirectCast(sender, CheckEdit)
        If Not chk.Checked Then
            e.Cancel = True
            chk.ErrorText = "You must check the certification box."
        End If
    End Sub

    Private Sub txtDebitAccountNumber_Validating(sender As Object, e As CancelEventArgs) Handles txtDebitAccountNumber.Validating
        'only validate if the amount is > 0
        Dim amount As Decimal
        ' Skips when the amount is missing, non-numeric or not above 0, so the debit account is
        ' required only when funding is requested.
        If txtAmount.EditValue Is Nothing OrElse Not Decimal.TryParse(txtAmount.EditValue.ToString, amount) OrElse amount <= 0 Then Exit Sub

        Dim txt As TextEdit = DirectCast(sender, TextEdit)
        Dim value As String = String.Empty

        If txt.EditValue IsNot Nothing Then value = txt.EditValue.ToString
        If value = String.Empty Then
            e.Cancel = True
            txt.ErrorText = "You must enter an account number when the starting amount is greater than $0.00."
        End If
    End Sub

    ''' <summary>
    ''' Same gate as the account-number check, so both debit fields become required together when
    ''' the amount is above 0.
    ''' </summary>
    Private Sub txtDebitRoutingNumber_Validating(sender As Object, e As CancelEventArgs) Handles txtDebitRoutingNumber.Validating
        'only validate if the amount is > 0
        Dim amount As Decimal
        If txtAmount.EditValue Is Nothing OrElse Not Decimal.TryParse(txtAmount.EditValue.ToString, amount) OrElse amount <= 0 Then Exit Sub

        Dim txt As TextEdit = DirectCast(sender, TextEdit)
        Dim value As String = String.Empty

        If txt.EditValue IsNot Nothing Then value = txt.EditValue.ToString
        If value = String.Empty Then
            e.Cancel = True
            txt.ErrorText = "You must enter a routing number when the starting amount is greater than $0.00."
        End If
    End Sub

    ''' <summary>
    ''' Builds the owner name plus the certification wording and breaks it into 100-character lines
    ''' for a message box.
    ''' </summary>
    Private Function GetCertificationText(ByVal beneficialOwner As String) As String
        Dim result As New StringBuilder()
        Dim txt As String = beneficialOwner & " was previously identified and has significant responsibility to control, manage or direct the associations named in this API communication. I hereby certify, to the best of my knowledge the information provided previously is complete and correct and has not changed since the last update; the company will notify the financial institution within 7 days after any change in such information; there are no individuals who, directly or indirectly, own 25 percent or more of the equity interest of the association(s) named in this communication."

        'Wrap text every 100 characters
        Dim i As Integer = 0

        ' Takes fixed 100-character slices. For a 250-character text the slices are 100, 100 and
        ' 50 characters.
        Do While i < txt.Length
            Dim chunkSize As Integer = 100

            ' The last slice is shortened to the characters left, so Substring never runs past the
            ' end.
            If txt.Length - i <= chunkSize Then
                chunkSize = txt.Length - i
            End If

            ' Trims leading spaces so a slice that starts at a word break does not begin with a
            ' space. Words can still be split across lines.
            result.AppendLine(txt.Substring(i, chunkSize).TrimStart(" "c))

            i += chunkSize
        Loop

        Return result.ToString
    End Function

    Private Sub hyperlinkControlViewCertText_Click(sender As Object, e As EventArgs) Handles hyperlinkControlViewCertText.Click
        ' The message is shown only when a beneficial owner has been entered.
        If txtBeneficialOwner.EditValue Is Nothing Or txtBeneficialOwner.EditValue = String.Empty Then
            XtraMessageBox.Show("You must enter a beneficial owner.")
            Exit Sub
        End If

        XtraMessageBox.Show(GetCertificationText(CStr(txtBeneficialOwner.EditValue)), "Certification", MessageBoxButtons.OK)
    End Sub

    Private Sub btnBeneficialOwnerInfo_Click(sender As Object, e As EventArgs) Handles btnBeneficialOwnerInfo.Click
        XtraMessageBox.Show("The beneficial owner is an individual with 25% or more equity interest in the management company.", "What is a Beneficial Owner?", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' For the supported integration, offers to open the bank's contact page with the default
    ''' handler. Any other bank gets a plain message.
    ''' </summary>
    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Select Case _bank.AdvancedIntegration
            Case AlmeVo.Enums.AdvancedIntegrationBanks.AllianceAssociationBank
                Dim result As DialogResult = XtraMessageBox.Show(String.Format("Please contact {0} for more information about opening a new bank account. Click 'Yes' to visit their website.", _bank.Name.Trim), "Contact the Bank", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If result = Windows.Forms.DialogResult.Yes Then
                    Dim proc As New Process()
                    proc.StartInfo.FileName = "https://www.westernalliancebancorporation.com/alliance-bank-of-arizona-home/contact-us"
                    proc.StartInfo.Verb = "open"
                    proc.StartInfo.WindowStyle = ProcessWindowStyle.Normal

                    Try
                        ' A failure to open the page is ignored, so the dialog simply closes.
                        proc.Start()
                    Catch browseEx As Exception

                    End Try
                End If
            Case Else
                XtraMessageBox.Show(String.Format("Please contact {0} for more information about opening new bank accounts.", _bank.Name))
        End Select
    End Sub

    Private Sub btnDebitAccountInfo_Click(sender As Object, e As EventArgs) Handles btnDebitAccountInfo.Click
        XtraMessageBox.Show("The bank account to debit to fund the new account.", "What is a Debit Account?")
    End Sub

    ''' <summary>
    ''' Lets the user change the debit account at any time, which also locks or unlocks the debit
    ''' fields.
    ''' </summary>
    Private Sub btnEditDebitAccount_Click(sender As Object, e As EventArgs) Handles btnEditDebitAccount.Click
        EditDebitAccountInfo()
    End Sub

    Private Sub lupAccountTypes_Validating(sender As Object, e As CancelEventArgs) Handles lupAccountTypes.Validating
        Dim csd As LookUpEdit = DirectCast(sender, LookUpEdit)
        ' Nothing and an empty string are both rejected. The design-time EditValue is "", so an
        ' untouched lookup fails.
        If csd.EditValue Is Nothing OrElse String.IsNullOrEmpty(CStr(csd.EditValue)) Then
            e.Cancel = True
            csd.ErrorText = "You must select an account type"
        End If
    End Sub

    ''' <summary>
    ''' Closing raises FormClosing, so the unsaved-changes prompt applies here too.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancelling the close keeps the form open with all entered data.
    ''' </summary>
    Private Sub frmRequestNewBankAccount_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not AllowCloseWithUnsavedChanges() Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Returns True when there are no unsaved changes or the user confirms. No and Cancel both keep
    ''' the form open.
    ''' </summary>
    Private Function AllowCloseWithUnsavedChanges() As Boolean
        Dim result As Boolean

        If _unsavedChanges Then
            Select Case XtraMessageBox.Show("If you close this window your changes will be lost. Are you sure you want to close this window?", "Confirmation Required", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Cancel, Windows.Forms.DialogResult.No
                    result = False

                Case Windows.Forms.DialogResult.Yes
                    result = True

            End Select
        Else
            result = True
        End If

        AllowCloseWithUnsavedChanges = result
    End Function

    ''' <summary>
    ''' These controls mark the form dirty whenever they pass validation. The amount, debit fields
    ''' and attachments are not in this list, so changing only those does not set the flag.
    ''' </summary>
    Private Sub ControlValidated(sender As Object, e As EventArgs) Handles txtTitle.Validated, txtTin.Validated, txtShortName.Validated, txtLegalName.Validated,
        txtBeneficialOwner.Validated, txtAssociationId.Validated, lupAccountTypes.Validated, chkSetupLockbox.Validated, txtRequestorEmail.Validated, txtRequestorName.Validated
        _unsavedChanges = True
    End Sub

End Class
