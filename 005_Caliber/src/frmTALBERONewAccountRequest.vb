' Runs a four-step wizard that collects management company, client, account and contact details
' for a new account request, then submits it. The constructor fills the account purpose list,
' restores the last saved request into the controls through LoadSettings, and sets which extra
' fields are visible. Next and Back move the shared mCurStep counter and swap the four panels. On
' the last Next, Finish copies every control into mARS, saves it as JSON for the next session, and
' hands it to the data vault request object. The dialog closes with OK only when that submission
' succeeds.
Imports System.IO
Imports Newtonsoft.Json

Public Class frmTALBERONewAccountRequest
    ''' <summary>
    ''' Current wizard page; btnNext_Click and btnBack_Click read it to pick the panel to show, then
    ''' step it up or down by one.
    ''' </summary>
    Private mCurStep As ProcessSteps = ProcessSteps.MgmtCo
    ''' <summary>
    ''' Request data shared by LoadSettings, which restores it from disk to fill the controls, and
    ''' Finish, which replaces it with a new object built from the controls.
    ''' </summary>
    Private mARS As IntegrationUtils.AccountRequestSettings = Nothing
    ''' <summary>
    ''' Used only to build the request ID in Finish.
    ''' </summary>
    Private mClientID As Integer = 0
    Private mAccountID As Integer = 0
    Private mCurClient As Common_Objects.Client = Nothing

    Private Enum ProcessSteps
        MgmtCo = 0
        ClientInf = 1
        AccountInf = 2
        ContactInf = 3
    End Enum

    ''' <summary>
    ''' List box item for one extra attachment: it keeps the full path for submission, and the list
    ''' box shows the short file name because it displays ToString.
    ''' </summary>
    Private Class UploadDocObj
        Private mDocShortName As String = ""
        Private mDocPath As String = ""

        ''' <summary>
        ''' FileInfo only works out the name part of the path, so the file does not need to exist
        ''' when the item is built.
        ''' </summary>
        Public Sub New(fp As String)
            mDocPath = fp
            Dim fInf As New FileInfo(fp)
            mDocShortName = fInf.Name
        End Sub

        Property DocPath() As String
            Get
                Return mDocPath
            End Get
            Set(ByVal value As String)
                mDocPath = value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return mDocShortName
        End Function
    End Class

    Public Sub New(iClientID As Integer, iAccountID As Integer, curclient As Common_Objects.Client)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        mClientID = iClientID
        mAccountID = iAccountID
        mCurClient = curclient

        ' The wizard opens on the management company page, and there is no earlier page to go back
        ' to.
        pnlClientInfo.Visible = False
        pnlMgmtCoINfo.Visible = True
        pnlAccountInfo.Visible = False
        pnlContactInfo.Visible = False
        btnBack.Visible = False

        ' Sets the lockbox live date to the first day of next month: any day in a month gives the
        ' 1st of the next month, and December rolls to January of the next year.
        dtpLockboxLiveDate.EditValue = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(1)

        LoadTermLengths()

        ' The purpose list must be filled before LoadSettings, which selects the saved purpose by
        ' matching its text against these items. Only purposes in the checking list can match at
        ' this point.
        LoadAccountPurposes(IntegrationUtils.AccountRequestSettings.AccountTypes.Checking)

        LoadSettings()

        ' Runs last so the extra fields' visibility matches the purpose selected by the steps
        ' above.
        ManageAdditionalControls()

    End Sub

    ''' <summary>
    ''' Hides every panel, then shows the one after the current step. For example, from ClientInf
    ''' (1) it shows the account panel and mCurStep becomes 2.
    ''' </summary>
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        pnlClientInfo.Visible = False
        pnlMgmtCoINfo.Visible = False
        pnlAccountInfo.Visible = False
        pnlContactInfo.Visible = False

        btnBack.Text = "Back"
        Select Case mCurStep
            Case ProcessSteps.MgmtCo
                pnlClientInfo.Visible = True
                btnBack.Visible = True
            Case ProcessSteps.ClientInf
                pnlAccountInfo.Visible = True
            Case ProcessSteps.AccountInf
                pnlContactInfo.Visible = True
                btnNext.Text = "Finish"
            ' On the last page the contact panel stays visible while Finish runs. DoEvents lets
            ' the form repaint before the slow submission starts.
            Case ProcessSteps.ContactInf
                pnlContactInfo.Visible = True
                Application.DoEvents()

                ' A failed submission returns here without moving the step, so the user stays on
                ' the contact page and can retry.
                If Not Finish() Then Exit Sub

                ' Setting DialogResult closes a form shown with ShowDialog and reports OK to the
                ' caller.
                DialogResult = DialogResult.OK
                Exit Sub
        End Select

        mCurStep += 1
    End Sub

    ''' <summary>
    ''' Shows the panel for the step before the current one, then lowers the counter. For example,
    ''' at AccountInf (2) it shows the client panel and mCurStep becomes 1. The Back button is
    ''' hidden again once the first page is shown.
    ''' </summary>
    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        pnlClientInfo.Visible = False
        pnlMgmtCoINfo.Visible = False
        pnlAccountInfo.Visible = False
        pnlContactInfo.Visible = False

        ' Leaving the last page turns the Finish label back into Next.
        btnNext.Text = "Next"
        Select Case mCurStep
            Case ProcessSteps.MgmtCo
                pnlMgmtCoINfo.Visible = True
            Case ProcessSteps.ClientInf
                pnlMgmtCoINfo.Visible = True
                btnBack.Visible = False
            Case ProcessSteps.AccountInf
                pnlClientInfo.Visible = True
                btnBack.Visible = True
            Case ProcessSteps.ContactInf
                pnlAccountInfo.Visible = True
                btnBack.Visible = True
        End Select

        mCurStep -= 1
    End Sub

    ''' <summary>
    ''' Builds the request from the controls, saves it, and submits it. It returns True only after a
    ''' successful submission, and every error path shows a message box and returns False.
    ''' </summary>
    Private Function Finish() As Boolean
        Try
            Cursor = Cursors.WaitCursor
            Application.DoEvents()
            ' A new object is used, so any field not set below goes out at its default value, not
            ' at the value loaded by LoadSettings.
            mARS = New IntegrationUtils.AccountRequestSettings()


            mARS.AcctOnlineCaptureNickname = txtOnlineCaptureNickname.Text
            mARS.AcctPurpose = txtOtherExplanation.Text
            mARS.AcctRemoteDepositNickname = txtRemoteDepositNickname.Text
            mARS.AcctStatementLine1 = txtBankStatementLine1.Text
            mARS.AcctStatementLine2 = txtBankStatementLine2.Text

            ' Maps the radio group index to an account type. This is the same order
            ' rgAccountType_SelectedIndexChanged uses to reload the purpose list.
            Select Case rgAccountType.SelectedIndex
                Case 0
                    mARS.AcctType = IntegrationUtils.AccountRequestSettings.AccountTypes.Checking
                Case 1
                    mARS.AcctType = IntegrationUtils.AccountRequestSettings.AccountTypes.MoneyMarket
                Case 2
                    mARS.AcctType = IntegrationUtils.AccountRequestSettings.AccountTypes.CDs
            End Select

            mARS.ContactEmail = txtContactEmail.Text
            mARS.ContactName = txtContactName.Text
            mARS.ContactPhone = txtContactPhone.Text
            mARS.HOAAlternateMailingAddress = txtHOAAlternateMailingAddress.Text
            mARS.HOAAssessmentFrequency = CStr(cmbFrequency.SelectedItem)
            mARS.HOAAverageAmountAssessed = txtAvgAmountAssessed.Text
            mARS.HOABusinessEntityType = txtHOABusinessEntityType.Text
            mARS.HOAExistingCustomer = chkExistingCustomer.Checked
            mARS.HOALegalName = txtHOALegalName.Text
            mARS.HOALockboxIDNumber = txtLockboxID.Text
            mARS.HOALockboxLiveDate = CDate(dtpLockboxLiveDate.EditValue)
            mARS.HOANumberOfDoors = txtNumberOfDoors.Text
            mARS.HOAStateOfOrg = txtStateOfOrganizaion.Text
            mARS.HOATaxID = txtHOATaxID.Text
            mARS.MgmtCoCity = txtMgmtCoCity.Text
            mARS.MgmtCoFax = txtMgmtCoFax.Text
            mARS.MgmtCoName = txtMgmtCoName.Text
            mARS.MgmtCoPhone = txtMgmtCoPhone.Text
            mARS.MgmtCoState = txtMgmtCoState.Text
            mARS.MgmtCoStreetAddress = txtMgmtCoAddress.Text
            mARS.MgmtCoTaxID = txtTaxID.Text
            mARS.MgmtCoZip = txtMgmtCoZip.Text

            Dim uplObj As UploadDocObj

            mARS.Comments = txtComments.Text
            mARS.SigCardPath = llSigCard.Text
            mARS.AdditionalFiles = New List(Of String)
            ' Gets the full paths from the UploadDocObj items, not the short names shown in the
            ' list.
            For Each taskObj In ListBoxControl1.Items
                uplObj = DirectCast(taskObj, UploadDocObj)
                mARS.AdditionalFiles.Add(uplObj.DocPath)
            Next

            mARS.AccountPurpose = CStr(cmbAccountPurpose.SelectedItem.Text)
            mARS.OtherExplanation = txtOtherExplanation.Text
            mARS.ActualAmount = txtAmount.Text
            mARS.TermLength = txtTermLength.Text

            ' The request is saved before it is submitted, so the entries are restored next time
            ' even if the submission below fails. A failed write is ignored and does not block the
            ' submission.
            If File.Exists(Globals.gUserSettingsPath & "ppbacctreq.ini") Then
                File.Delete(Globals.gUserSettingsPath & "ppbacctreq.ini")
            End If

            Try
                File.WriteAllText(Globals.gUserSettingsPath & "ppbacctreq.ini", JsonConvert.SerializeObject(mARS))
            Catch ex As Exception

            End Try

            Dim msg As String = ""

            Dim vID As Integer = 0
            ' Puts the account ID and client ID side by side as text to form one ID. For example,
            ' account 12 and client 345 give 12345. If the joined text does not fit in an Integer,
            ' as with 123456 and 78901, TryParse fails and the account ID alone is used.
            If Not Integer.TryParse(String.Format("{0}{1}", mAccountID, mClientID), vID) Then vID = mAccountID

            Dim DVAR As New IntegrationUtils.DataVault.DataVaultAccountRequest(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.Username, SharedObjects.Globals.gUsr.Password, SharedObjects.Globals.gUsr.RefID, msg)
            ' SubmitRequest fills msg with the reason on failure. That text is shown and False
            ' keeps the wizard open.
            If Not DVAR.SubmitRequest(mARS, vID, msg) Then
                MsgBox(msg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Return False
            Else
                Cursor = Cursors.Default
                Application.DoEvents()
                MsgBox("Account request has been submitted.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            End If

        Catch ex As Exception
            ' Any exception shows its message and returns False, leaving the window open.
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        Finally
            ' Runs on every path, including the early returns, so the wait cursor is always reset.
            Cursor = Cursors.Default
            Application.DoEvents()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Restores the last saved request if its file can be read, and starts empty otherwise. It then
    ''' fills blanks from current defaults and pushes the values into the controls. It returns False
    ''' if any step throws, but the constructor does not check that result.
    ''' </summary>
    Private Function LoadSettings()
        Try
            If File.Exists(Globals.gUserSettingsPath & "ppbacctreq.ini") Then
                Try
                    mARS = JsonConvert.DeserializeObject(Of IntegrationUtils.AccountRequestSettings)(File.ReadAllText(Globals.gUserSettingsPath & "ppbacctreq.ini"))
                Catch ex As Exception

                End Try
            End If

            ' A missing or unreadable file leaves mARS as Nothing here, so a fresh object keeps
            ' the lines below from failing.
            If mARS Is Nothing Then mARS = New IntegrationUtils.AccountRequestSettings()

            ' The company name always comes from the current management company. The other company
            ' fields are filled from it only when the saved value is blank. In VB, comparing
            ' Nothing to "" is True, so missing values count as blank too.
            mARS.MgmtCoName = Globals.gMgmtCO.Name
            If mARS.MgmtCoCity = "" Then mARS.MgmtCoCity = Globals.gMgmtCO.Address.City
            If mARS.MgmtCoFax = "" Then mARS.MgmtCoFax = Globals.gMgmtCO.Fax
            If mARS.MgmtCoPhone = "" Then mARS.MgmtCoPhone = Globals.gMgmtCO.Phone
            If mARS.MgmtCoState = "" Then mARS.MgmtCoState = Globals.gMgmtCO.Address.State
            If mARS.MgmtCoStreetAddress = "" Then mARS.MgmtCoStreetAddress = Globals.gMgmtCO.Address.Address1
            If mARS.MgmtCoZip = "" Then mARS.MgmtCoZip = Globals.gMgmtCO.Address.Zip

            txtMgmtCoCity.Text = mARS.MgmtCoCity
            txtMgmtCoFax.Text = mARS.MgmtCoFax
            txtMgmtCoName.Text = mARS.MgmtCoName
            txtMgmtCoPhone.Text = mARS.MgmtCoPhone
            txtMgmtCoState.Text = mARS.MgmtCoState
            txtMgmtCoAddress.Text = mARS.MgmtCoStreetAddress
            txtTaxID.Text = mARS.MgmtCoTaxID
            txtMgmtCoZip.Text = mARS.MgmtCoZip

            txtOtherExplanation.Text = mARS.AcctPurpose
            txtBankStatementLine1.Text = mARS.AcctStatementLine1
            txtBankStatementLine2.Text = mARS.AcctStatementLine2
            txtOnlineCaptureNickname.Text = mARS.AcctOnlineCaptureNickname
            txtRemoteDepositNickname.Text = mARS.AcctRemoteDepositNickname


            ' The contact name defaults to the signed-in user's display name only when no name was
            ' saved.
            If mARS.ContactName = "" Then mARS.ContactName = CStr(SharedObjects.Globals.gUsr.DisplayFL)
            txtContactEmail.Text = mARS.ContactEmail
            txtContactName.Text = mARS.ContactName
            txtContactPhone.Text = mARS.ContactPhone

            ' The HOA legal name, state and tax ID always come from the client passed to the
            ' constructor, never from the saved file. The business entity type is kept from the
            ' file.
            mARS.HOALegalName = mCurClient.LegalName
            mARS.HOAStateOfOrg = mCurClient.OfficialState
            mARS.HOATaxID = mCurClient.EIN

            txtHOABusinessEntityType.Text = mARS.HOABusinessEntityType
            txtHOALegalName.Text = mARS.HOALegalName
            txtStateOfOrganizaion.Text = mARS.HOAStateOfOrg
            txtHOATaxID.Text = mARS.HOATaxID

            llSigCard.Text = mARS.SigCardPath

            ' Selects the saved purpose by its text. If the text is not in the current list, the
            ' selection stays where LoadAccountPurposes left it.
            If mARS.AccountPurpose <> "" Then
                For i As Integer = 0 To cmbAccountPurpose.Items.Count - 1
                    If DirectCast(cmbAccountPurpose.Items(i), SharedObjects.ComboObj).Text = mARS.AccountPurpose Then
                        cmbAccountPurpose.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If
            txtOtherExplanation.Text = mARS.OtherExplanation
            txtAmount.Text = mARS.ActualAmount
            ' A blank saved term leaves the text box as LoadTermLengths reset it.
            If mARS.TermLength <> "" Then txtTermLength.Text = mARS.TermLength

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Private Sub LoadTermLengths()
        txtTermLength.ResetText()
    End Sub

    ''' <summary>
    ''' Replaces the purpose list with the choices for the given account type: Amount or Term for
    ''' CDs, Reserve or Other for money market, and Operating, Petty Cash or Other for anything
    ''' else. Index 0 is then selected, so the list is never left without a selection after a
    ''' reload.
    ''' </summary>
    Private Sub LoadAccountPurposes(accountType As IntegrationUtils.AccountRequestSettings.AccountTypes)
        cmbAccountPurpose.Items.Clear()
        Dim cboData As SharedObjects.ComboObj()
        Select Case accountType
            Case IntegrationUtils.AccountRequestSettings.AccountTypes.CDs
                cboData = {
                    New SharedObjects.ComboObj(0, "Amount"),
                    New SharedObjects.ComboObj(1, "Term")
                }
            Case IntegrationUtils.AccountRequestSettings.AccountTypes.MoneyMarket
                cboData = {
                    New SharedObjects.ComboObj(0, "Reserve"),
                    New SharedObjects.ComboObj(1, "Other")
                }
            Case Else
                cboData = {
                    New SharedObjects.ComboObj(0, "Operating"),
                    New SharedObjects.ComboObj(1, "Petty Cash"),
                    New SharedObjects.ComboObj(2, "Other")
                }
        End Select
        cmbAccountPurpose.Items.AddRange(cboData)
        cmbAccountPurpose.SelectedIndex = 0
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Stores the chosen image path in the signature link label, which Finish sends as SigCardPath.
    ''' Cancelling the dialog leaves the current path unchanged.
    ''' </summary>
    Private Sub btnAttachSig_Click(sender As Object, e As EventArgs) Handles btnAttachSig.Click
        Try
            Dim fileDialog As New OpenFileDialog()
            fileDialog.Filter = "Image files (*.jpg, *.jpeg, *.jpe, *.jfif, *.png) | *.jpg; *.jpeg; *.jpe; *.jfif; *.png|All files (*.*)|*.*"
            Dim dr As DialogResult = fileDialog.ShowDialog()

            If dr = DialogResult.OK Then

                llSigCard.Text = fileDialog.FileName
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        llSigCard.Text = ""
    End Sub

    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs)
        Dim vID As Integer = 0
        If Not Integer.TryParse(String.Format("{0}{1}", mAccountID, mClientID), vID) Then vID = mAccountID

        Dim msg As String = ""

        Dim DVAR As New IntegrationUtils.DataVault.DataVaultAccountRequest(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.Username, SharedObjects.Globals.gUsr.Password, SharedObjects.Globals.gUsr.RefID, msg)
        Dim x As String = ""
        Dim y As Boolean = False
        If Not DVAR.CheckTALBERORequestStatus(CStr(vID), x, y, msg) Then
            MsgBox(msg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End If
    End Sub

    ''' <summary>
    ''' Adds one list item per selected file, so several attachments can be added at once. The same
    ''' file can be added more than once.
    ''' </summary>
    Private Sub llAddDoc_Click(sender As Object, e As EventArgs) Handles llAddDoc.Click
        Dim fDialog As New OpenFileDialog()
        fDialog.Multiselect = True
        If (fDialog.ShowDialog() = DialogResult.OK) Then
            For Each fp As String In fDialog.FileNames
                ListBoxControl1.Items.Add(New UploadDocObj(fp))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Does nothing if no attachment is selected.
    ''' </summary>
    Private Sub llRemove_Click(sender As Object, e As EventArgs) Handles llRemove.Click
        If ListBoxControl1.SelectedItem Is Nothing Then Exit Sub

        ListBoxControl1.Items.Remove(ListBoxControl1.SelectedItem)
    End Sub

    ''' <summary>
    ''' Index 0, 1 and 2 map to checking, money market and CDs, the same mapping Finish uses when it
    ''' sets AcctType.
    ''' </summary>
    Private Sub rgAccountType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rgAccountType.SelectedIndexChanged
        Select Case rgAccountType.SelectedIndex
            Case 0
                LoadAccountPurposes(IntegrationUtils.AccountRequestSettings.AccountTypes.Checking)
            Case 1
                LoadAccountPurposes(IntegrationUtils.AccountRequestSettings.AccountTypes.MoneyMarket)
            Case 2
                LoadAccountPurposes(IntegrationUtils.AccountRequestSettings.AccountTypes.CDs)
        End Select
    End Sub

    Private Sub cmbAccountPurpose_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAccountPurpose.SelectedIndexChanged
        ManageAdditionalControls()
    End Sub

    ''' <summary>
    ''' Shows each optional field only when its purpose is selected: the explanation for Other, the
    ''' amount for Amount, and the term length for Term. The check on Nothing leaves the current
    ''' visibility as it is when the item has no text.
    ''' </summary>
    Private Sub ManageAdditionalControls()
        If cmbAccountPurpose.SelectedItem.Text Is Nothing Then Return

        lblOtherExplanation.Visible = cmbAccountPurpose.SelectedItem.Text.Equals("Other")
        txtOtherExplanation.Visible = cmbAccountPurpose.SelectedItem.Text.Equals("Other")
        lblAmount.Visible = cmbAccountPurpose.SelectedItem.Text.Equals("Amount")
        txtAmount.Visible = cmbAccountPurpose.SelectedItem.Text.Equals("Amount")
        lblTerm.Visible = cmbAccountPurpose.SelectedItem.Text.Equals("Term")
        txtTermLength.Visible = cmbAccountPurpose.SelectedItem.Text.Equals("Term")
    End Sub
End Class
