' Lets a user edit one bank record held in mCurBank through the form's text boxes, combos and
' checkboxes, then validate it, save it and keep the dgMain grid sorted by bank name. The mode
' field mState (new, edit or view) decides how Save places the row and how Cancel and Delete
' behave, and bIsLoading is raised around each programmatic change to the grid and form. The form
' also deletes the bank, links a lockbox import task, writes a lockbox verification file through a
' chain of dialogs, and builds a pre-note chosen by the bank's saved format.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports AlmeVo.Enums
Imports SharedObjects
Imports Caliber.Global_Tables
Imports DevExpress.XtraEditors

Partial Public Class frmBankManagement
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Validates first, then copies every control into mCurBank and calls its Save. Only after that
    ''' succeeds is the grid row added or moved, the mode set to view and the buttons reset.
    ''' </summary>
    Private Sub Save()
        Dim eMsg As String = ""

        If IsValid(eMsg) = True Then

            With mCurBank
                .Name = txtName.Text
                .Branch = txtBranch.Text
                .Address1 = txtAddress1.Text
                .Address2 = txtAddress2.Text
                .City = txtCity.Text
                .State = txtState.Text
                .Zip = txtZip.Text
                .Country = txtCountry.Text
                .CheckRoutingNumber = txtCheckingRoutingNumber.Text
                .DepositRoutingNumber = txtDepositRoutingNumber.Text
                .CheckBranchIdentifier = txtBranchID.Text
                .CheckFractional = txtFractional.Text
                .Contact = txtContact.Text
                .Office = txtOfficePhone.Text
                .Mobile = txtMobilePhone.Text
                .Fax = txtFax.Text
                .UseCheckaltIntegration = chkCheckAltIntegration.Checked
                If cmbCoupon.SelectedItem IsNot Nothing Then
                    .CouponSettingID = CInt(iNull(CType(cmbCoupon.SelectedItem, ComboObj).ID, 0, True))
                Else
                    .CouponSettingID = 0
                End If
                If cmbLockbox.SelectedItem IsNot Nothing Then
                    ' The lockbox combo item carries two values: ID is the output type and Tag is
                    ' the custom file ID. With no selection, both fall back to 0.
                    .LockboxType = CType(CType(cmbLockbox.SelectedItem, ComboObj).ID, LockboxOutputTypes)
                    .CustomFileID = CInt(iNull(CType(cmbLockbox.SelectedItem, ComboObj).Tag, 0, True))
                Else
                    .LockboxType = 0
                    .CustomFileID = 0
                End If
                If cmbPositivePayOutput.SelectedItem IsNot Nothing Then
                    .PositivePayOutputType1 = CType(CType(cmbPositivePayOutput.SelectedItem, ComboObj).ID, PositivePayOutputTypes)
                Else
                    .PositivePayOutputType1 = 0
                End If
                If cmbScanLine.SelectedItem IsNot Nothing Then
                    .ScanLineType = CType(CType(cmbScanLine.SelectedItem, ComboObj).ID, ScanLineTypes)
                Else
                    .ScanLineType = 0
                End If
                If cmbACHICDCodes.SelectedItem IsNot Nothing Then
                    ' Unlike the other combos, an empty ACH selection defaults to 1 rather than 0.
                    .ACHCompanyIDType = (CType(cmbACHICDCodes.SelectedItem, ComboObj).ID)
                Else
                    .ACHCompanyIDType = 1
                End If
                .RemoveTAcctExtensionFromCoupons = chkRemoveTAcctExtension.Checked
                .UnbalancedACH = chkUnbalanced.Checked
                .RemitAddress1 = txtRemitAddr1.Text
                .RemitAddress2 = txtRemitAddr2.Text
                .RemitCity = txtRemitCity.Text
                .RemitState = txtRemitState.Text
                .RemitZip = txtRemitZip.Text
                .RemitCountry = txtRemitCountry.Text
                .MgmtCoID = txtMgmtCoID.Text
                ' The alternate routing number is kept, trimmed, only while chkAlternate is
                ' checked. Otherwise it is cleared even if the text box still holds a value.
                If chkAlternate.Checked = True Then
                    .AlternateDestinationRoutingNumber = txtAlternateRtNumber.Text.Trim
                Else
                    .AlternateDestinationRoutingNumber = ""
                End If
                ' The stored code comes from the item's position, not its ID: no selection gives
                ' 0, an item whose Id is -1 gives 5, and any other item gives its SelectedIndex.
                ' For example, the third item gives 2, so reordering the combo items changes the
                ' codes that get saved.
                If cboAdvancedIntegration.SelectedItem Is Nothing Then
                    .AdvancedIntegration = 0
                Else
                    If cboAdvancedIntegration.SelectedItem.Id = -1 Then
                        .AdvancedIntegration = 5
                    Else
                        .AdvancedIntegration = (cboAdvancedIntegration.SelectedIndex)
                    End If
                End If
                ' Only codes 0 and 3 force the partner ID (to 0 and 2). Any other code leaves the
                ' existing IntegrationPartnerID untouched.
                Select Case .AdvancedIntegration
                    Case 0
                        .IntegrationPartnerID = 0
                    Case 3
                        .IntegrationPartnerID = 2
                End Select

                ' The QUAVENO API code and password are kept only while AdvancedIntegration is 1 and
                ' are blanked for every other code.
                If .AdvancedIntegration <> 1 Then   'no positive pay selected
                    .PPBIAPICode = ""
                    .PPBIPWD = ""
                End If
                .NoPositivePay = (.AdvancedIntegration = 1) And chkNoPositivePay.Checked 'only allow selection of no positive pay if productivity allocation is selected
                ' With no banking format selected, BankFormatID keeps its previous value instead
                ' of being reset like the other combos.
                If cmbBankingFormats.SelectedItem IsNot Nothing Then
                    .BankFormatID = CType(cmbBankingFormats.SelectedItem, ComboObj).ID
                End If

                .UseNachaWebHeader = chkUseNachaWebHeader.Checked
                ' On failure the method returns before the grid or mState change, so the form
                ' stays in new or edit mode and the user can correct and retry.
                If Not .Save(eMsg) Then
                    MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            End With
            Dim bInserted As Boolean = False
            bIsLoading = True
            If mState = ObjectStates.eNewMode Then
                mState = ObjectStates.eViewMode
                Dim qRow As New DataGridViewRow
                qRow.Tag = mCurBank
                qRow.CreateCells(dgMain, mCurBank.Name, mCurBank.CheckRoutingNumber, mCurBank.DepositRoutingNumber, mCurBank.Address1)
                'insert the bank in the grid in the proper sort position
                For i As Integer = 0 To dgMain.Rows.Count - 1
                    ' Every row Tag must be a Bank, or DirectCast throws. The row goes before the
                    ' first row whose name is greater than or equal to the new name. For example,
                    ' with Alpha and Delta listed, Beta is inserted at index 1, and Zulu matches
                    ' no row and is appended.
                    If DirectCast(dgMain.Rows(i).Tag, Common_Objects.Bank).Name >= mCurBank.Name Then
                        dgMain.Rows.Insert(i, qRow)
                        bInserted = True
                        Exit For
                    End If
                Next
                If Not bInserted Then dgMain.Rows.Add(qRow)  'add the bank at the end

                qRow.Cells(0).Selected = True  'select the bank in the list
            Else
                ' Read after the With block set Name from txtName, so this holds the name just
                ' saved, and that name decides the reinsert position.
                Dim mOldUserName As String = mCurBank.Name
                mState = ObjectStates.eViewMode
                ' Assumes the edited bank's row is the selected one; with no selected row,
                ' SelectedRows(0) throws.
                Dim qRow As DataGridViewRow = dgMain.SelectedRows(0)
                qRow.Cells(0).Value = txtName.Text
                qRow.Cells(1).Value = txtCheckingRoutingNumber.Text
                qRow.Cells(2).Value = txtDepositRoutingNumber.Text
                qRow.Cells(3).Value = txtAddress1.Text

                'remove the bank row
                dgMain.Rows.Remove(qRow)

                'reinsert the updated bank row
                For i As Integer = 0 To dgMain.Rows.Count - 1
                    ' With the edited row already removed, the same ordering rule used for new
                    ' banks places it again, so a renamed bank moves to its sorted spot.
                    If DirectCast(dgMain.Rows(i).Tag, Common_Objects.Bank).Name >= mOldUserName Then
                        dgMain.Rows.Insert(i, qRow)
                        bInserted = True
                        Exit For
                    End If
                Next
                If Not bInserted Then dgMain.Rows.Add(qRow)  'add the bank at the end

                ' Selecting the first cell makes the inserted or moved row the grid's current
                ' selection.
                qRow.Cells(0).Selected = True  'select the bank in the list
            End If
            ' In select mode the button turns into an enabled Select so the saved bank can be
            ' chosen. Otherwise Save is disabled until it is enabled again elsewhere.
            If mSelectMode Then
                btnSave.Text = " Select"
                btnSave.ImageIndex = 4
                btnSave.Enabled = True
            Else
                btnSave.Text = " Save"
                btnSave.ImageIndex = 0
                btnSave.Enabled = False
            End If
            mState = ObjectStates.eViewMode
            bIsLoading = False
            btnCancel.Text = " Close"

        Else
            ' eMsg here holds the text set by IsValid.
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Validation Error")
        End If

    End Sub

    ''' <summary>
    ''' The routing checks run only when no banking format is selected or its ID is 0; any nonzero
    ''' format returns True untouched. An empty checking routing number skips both checks, and the
    ''' fractional check needs both fields filled. The validators' wording is rewritten, so a
    ''' message containing "Routing Number" reads "Checking Routing Number".
    ''' </summary>
    Private Function IsValid(ByRef eMsg As String) As Boolean
        Dim bIsValidCheckingAccount As Boolean = True
        If cmbBankingFormats.SelectedItem IsNot Nothing AndAlso CType(cmbBankingFormats.SelectedItem, ComboObj).ID <> 0 Then
            bIsValidCheckingAccount = False
        End If
        If bIsValidCheckingAccount Then
            If txtCheckingRoutingNumber.Text <> "" Then
                If Not ValidateBankRoutingNumber(txtCheckingRoutingNumber.Text, eMsg) Then
                    eMsg = eMsg.Replace("Routing Number", "Checking Routing Number")
                    Return False
                End If
            End If
            If txtCheckingRoutingNumber.Text <> "" And txtFractional.Text <> "" Then
                If Not ValidateBankFractionalRoutingSymbol(txtCheckingRoutingNumber.Text, txtFractional.Text, eMsg) Then
                    eMsg = eMsg.Replace("Routing Number", "Checking Routing Number")
                    Return False
                End If
            End If
        End If

        Return True
    End Function


    ''' <summary>
    ''' View mode closes the dialog with Cancel. New mode clears the form and the grid selection.
    ''' Any other mode clears the form and calls dgMain_SelectionChanged directly for the
    ''' still-selected row. Every path ends with pnlMain disabled.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'When in view mode close the form
        If mState = ObjectStates.eViewMode Then
            DialogResult = DialogResult.Cancel
        ElseIf mState = ObjectStates.eNewMode Then
            'if in new mode then switches back to view mode 
            bIsLoading = True
            mState = ObjectStates.eViewMode
            ClearForm()
            dgMain.ClearSelection()
            bIsLoading = False
        Else
            bIsLoading = True
            mState = ObjectStates.eViewMode
            ClearForm()
            dgMain_SelectionChanged(sender, e)
            bIsLoading = False
        End If
        pnlMain.Enabled = False

    End Sub
    ''' <summary>
    ''' Runs only on the first activation. The tab control is moved to tpRoutingNum and then to
    ''' tpAddress, so tpAddress is the page left showing.
    ''' </summary>
    Private Sub frmBankManagement_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If bIsFirst Then
            dgMain.ClearSelection()
            ClearForm()
            XtraTabControl1.SelectedTabPage = tpRoutingNum
            XtraTabControl1.SelectedTabPage = tpAddress
            bIsFirst = False
        End If
    End Sub


    'Deletes the selected bank from the database.
    Private Sub tsbDelete_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick
        ' Deletion needs a selected row outside new mode and removes mCurBank, which is expected
        ' to be the selected row's bank. In new mode, Delete simply performs the Cancel button's
        ' click.
        Dim eMsg As String = ""
        If dgMain.SelectedRows.Count > 0 And mState <> ObjectStates.eNewMode Then
            'Confirm delete
            If MsgBox("Are you sure you want to delete this Bank?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                If mCurBank.Delete(eMsg) Then
                    dgMain.Rows.Remove(dgMain.SelectedRows(0))
                Else
                    MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                End If
            End If
        ElseIf mState = ObjectStates.eNewMode Then
            btnCancel.PerformClick()
        End If
    End Sub

    Private Sub btnConfigureLockboxImport_Click(sender As System.Object, e As System.EventArgs) Handles btnConfigureLockboxImport.Click
        ' Does nothing when no bank is loaded. A failing lookup query shows its error and stops
        ' before the import definition is loaded.
        If Not mCurBank Is Nothing Then

            Dim eMsg As String = ""
            ' Assigning Nothing to an Integer gives 0 until the scalar query fills it.
            Dim iImportDefinitionID As Integer = Nothing
            Dim sSQL As String = ""

            'Try to look up the Import to Lockbox
            sSQL = "SELECT ImportDefID FROM ImportLinkToBank WHERE BankID = " & iNull(mCurBank.BankID, 1, True)
            If Globals.DT.SelectScalarInteger(sSQL, iImportDefinitionID, eMsg) = False Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            'Load it
            Dim clsDef As New CommonClasses.LinkImportToBank
            Try
                ' An exception while loading the bank's import link is shown in a message box and
                ' ends the method without opening the task dialog.
                clsDef = Common_Objects.CommonFunctions.GetLinkImportToBank(mCurBank.BankID, Globals.DT)
            Catch ex As Exception
                DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Error Loading Import Definition",
                                                           MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            Using frm As New frmTaskAgentLockboxImport(mCurBank.ManualLockboxTaskAgentJobID, clsDef)
            If frm.ShowDialog = DialogResult.OK Then
                'Assign any new ID back to where it should live
                mCurBank.ManualLockboxTaskAgentJobID = frm.ScheduledJobID
                'This is a little lazy but will set the state so the job is saved when you save
                'It's OK to leave everything else as is in this case because it is just setting one variable
                mState = ObjectStates.eEditMode
            End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Before any dialog opens, the current lockbox combo and T-account checkbox are written into
    ''' mCurBank. objThisBank refers to that same object, so the options dialog and the output
    ''' receive unsaved choices.
    ''' </summary>
    Private Sub btnOutputLockboxVerification_Click(sender As System.Object, e As EventArgs) Handles btnOutputLockboxVerification.Click
        Dim strError As String = ""
        Dim objThisBank As Common_Objects.Bank = mCurBank

        'show validation screen
        If cmbLockbox.SelectedItem IsNot Nothing Then
            mCurBank.LockboxType = CType(CType(cmbLockbox.SelectedItem, ComboObj).ID, LockboxOutputTypes)
        Else
            mCurBank.LockboxType = 0
        End If
        mCurBank.RemoveTAcctExtensionFromCoupons = chkRemoveTAcctExtension.Checked

        Dim strSQL As String = ""

        'get client grouping
        Dim ds As New DataSet
        strSQL = "EXEC GetClientIDsPerBank " & iNull(objThisBank.BankID, 0, True)
        ' The bank's clients fill the "Clients" table, and the client selection form is built on
        ' that dataset.
        If Not Globals.DT.SelectFillDataset(strSQL, "Clients", ds, strError) Then
            MsgBox(strError, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        'select clients
        Dim frmClients As New Common_Objects.frmClientSelect(ds, "", Nothing)

        strSQL = "EXEC [GetValidationPostingCodes]"
        ' The posting codes are added as table "PC" to the same dataset already handed to the
        ' client form, before that form is shown.
        If Not Globals.DT.SelectFillDataset(strSQL, "PC", ds, strError) Then
            MsgBox(strError, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        Dim bHideTaxAcct As Boolean = False
        Dim bIncludeCurrent As Boolean = False
        Dim bIncludePrior As Boolean = False
        ' The custom-save flag stays False and sCustomFileUpload stays empty; only the options
        ' dialog changes the other flags.
        Dim bIncludeCustomSave As Boolean = False
        Dim bIncludeBoth As Boolean = False
        Dim bIncludeNineDigit As Boolean = False
        Dim bIncludeTenDigit As Boolean = False
        Dim eOutputType As LockboxOutputTypes = 0
        Dim bRunApplications As Boolean = False
        Dim sCustomFileUpload As String = ""
        Dim strFilePath As String = ""
        If frmClients.ShowDialog() = DialogResult.OK Then
            Dim arSelectedClientObjects As ArrayList = frmClients.SelectedClientObjects

            Dim sfd As New SaveFileDialog
            sfd.Filter = "Text File (*.txt)|*.txt"
            sfd.DefaultExt = ".txt"
            sfd.FileName = "LockboxVerification"
            If sfd.ShowDialog = DialogResult.OK Then
                strFilePath = sfd.FileName
                ' The last argument is True only for a bank whose BankID is -1.
                Using frm As New frmValidationOptions(objThisBank.RemoveTAcctExtensionFromCoupons, objThisBank.LockboxType, objThisBank.CustomFileID, CBool(IIf(objThisBank.BankID = -1, True, False)))

                ' Any result other than Cancel is treated as acceptance and copies the chosen
                ' options.
                If frm.ShowDialog() <> DialogResult.Cancel Then
                    bHideTaxAcct = frm.HideTAcct
                    bIncludeCurrent = frm.IncludeCurrent
                    bIncludePrior = frm.IncludePrior
                    bIncludeCustomSave = False
                    eOutputType = frm.OutputType
                    bRunApplications = frm.RunApplications
                    bIncludeBoth = frm.IncludeBothOwners
                    bIncludeNineDigit = frm.IncludeNineDigit
                    bIncludeTenDigit = frm.IncludeTenDigit
                Else
                    Exit Sub
                End If
                End Using
            Else
                Me.Cursor = Cursors.Default
                Application.DoEvents()
                Exit Sub
            End If


            Dim lv As New LockboxValidation
            Dim params As Object = New Object
            ' Runs only after the client, file and options dialogs have all been accepted. A
            ' failure resets the cursor and shows strError; success just resets the cursor and
            ' returns.
            If Not lv.OutputValidation(strError, objThisBank, strFilePath, sCustomFileUpload, bHideTaxAcct, bIncludeCurrent, bIncludePrior, bIncludeCustomSave, eOutputType, bRunApplications, arSelectedClientObjects, bIncludeBoth, bIncludeNineDigit, bIncludeTenDigit, params) Then

                Me.Cursor = Cursors.Default
                Application.DoEvents()
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Else
                Me.Cursor = Cursors.Default
                Application.DoEvents()
                Exit Sub
            End If
        Else
            Me.Cursor = Cursors.Default
            Application.DoEvents()
            Exit Sub
        End If
    End Sub

    Private Sub btnPreNote_Click(sender As Object, e As EventArgs) Handles btnPreNote.Click
        ' The builder is picked from the bank's saved BankFormatID, not the combo, so a format
        ' change that has not been saved yet has no effect. Format 1 uses BuildPreNoteCAN, and
        ' every other value uses BuildPreNoteUS.
        If mCurBank.BankFormatID = 1 Then
            BuildPreNoteCAN()
        Else
            BuildPreNoteUS()
        End If
    End Sub
End Class
