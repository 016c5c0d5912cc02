' Runs the bank form's actions for building ACH files and for configuring each bank integration.
' mCurBank is the shared bank object: most dialogs here edit a copy of its values and write them
' back only on OK, and DT carries every database call. The initial lockbox load has a fixed order.
' The click handler starts bwLoadData and then blocks in fStatus.ShowDialog. DoWork replaces
' talbero and calls LinkLockboxRecords, whose events update the counters and report progress. The
' status form closes when RunWorkerCompleted or CancelWaitThread runs, which releases the click
' handler.
Imports System.IO
Imports ControlsLib
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports AlmeVo
Imports AlmeVo.Enums

Partial Public Class frmBankManagement
    Inherits DevExpress.XtraEditors.XtraForm

    Private Const SmartStreetIntegrationPartnerID As Integer = 13

    Private Sub btnBuildNachaFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuildNachaFile.Click
        ' The Unbalanced check box state is given to the generator when it is created, so it must
        ' be set before the button is clicked.
        Dim ACHGen As New BelteLin.ACHFileGeneration(chkUnbalanced.Checked)
        Dim msg As String = ""
        Dim NachaFileName As String = ""
        Dim sSQL As String = ""
        ' DoEvents lets the pending repaint run, so the wait cursor shows before the synchronous
        ' query and file build hold the UI thread.
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        Dim ClientsDS As New DataSet

        sSQL = "EXEC GetACHClientsPerBank " & xNullFunctions.iNull(mCurBank.BankID)

        ' SelectFill returns False with the reason in msg. On success the per-bank client list is
        ' in the DataSet table named "Clients", which BuildNachaFile receives whole.
        If Not DT.SelectFill(sSQL, "Clients", ClientsDS, msg) Then
            MsgBox(msg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Else
            ' The options dialog is given the bank's format ID. It supplies the end date, the
            ' effective date and BankFType, which are all passed to the generator.
            Dim frm As New frmACHTimeOptions(mCurBank.BankFormatID)
            Dim EndDate As DateTime
            Dim EffectiveDate As DateTime
            If frm.ShowDialog() <> DialogResult.Cancel Then
                EndDate = frm.ACHEndDate
                EffectiveDate = frm.ACHEffectiveDate

                ' msg and NachaFileName are read after this call, so the generator reports its
                ' error text or the saved file path through them.
                If Not ACHGen.BuildNachaFile(msg, NachaFileName, ClientsDS, mCurBank,
                                             EndDate, "", EffectiveDate, False, False, DT.ConnectionString,
                                             DT.URL, DT.ConnectionType, "", True, frm.BankFType) Then
                    ' The cursor is reset before the message box on both branches, so the dialog
                    ' is not shown under the wait cursor.
                    Me.Cursor = Cursors.Default
                    System.Windows.Forms.Application.DoEvents()
                    MsgBox(msg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Else
                    Me.Cursor = Cursors.Default
                    System.Windows.Forms.Application.DoEvents()
                    MsgBox("The NACHA file has been successfully generated and saved at: " & vbNewLine & NachaFileName &
                           "", MsgBoxStyle.Information,
                           AlmeVo.Globals.gBrandName)
                    ' Process.Start opens the new file with whatever program the shell associates
                    ' with its extension.
                    Process.Start(NachaFileName)
                End If
            End If
        End If
    End Sub

    Private Sub chkAlternate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlternate.CheckedChanged
        ' Unchecking also empties the box, so a disabled field never keeps an old alternate
        ' routing number.
        If chkAlternate.Checked Then
            txtAlternateRtNumber.Enabled = True
        Else
            txtAlternateRtNumber.Enabled = False
            txtAlternateRtNumber.Text = ""
        End If
    End Sub

#Region "border on each form"

    Private Sub frmBankManagement_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' One handler serves five tab pages. Casting sender lets each page fill its own rectangle, and
    ''' any control added to Handles must be an XtraTabPage or CType throws.
    ''' </summary>
    Private Sub tpAddress_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tpRoutingNum.Paint, tpContact.Paint, tpCoupon.Paint, tpLockbox.Paint, tpAddress.Paint
        ThemeTools.Functions.PaintGradient(CType(sender, DevExpress.XtraTab.XtraTabPage).ClientRectangle, e)
    End Sub

#End Region

    Private Sub pbHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbHelp.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub

    ''' <summary>
    ''' Credentials reach mCurBank only when the dialog returns OK, the API code and password are
    ''' both non-empty, and building the integration object raised no exception. A blank code or
    ''' password closes silently without changing anything.
    ''' </summary>
    Private Sub btnQUAVENO_Click(sender As Object, e As EventArgs) Handles btnQUAVENO.Click
        Dim f = New frmQUAVENOSettings(mCurBank)

        bTALBEROError = False
        If f.ShowDialog() = DialogResult.OK Then

            Dim bebCompanyId = f.txtPPBIBEBCompanyID.Text
            Dim apiCode = f.txtPPBIAPICode.Text
            Dim pwd = f.txtPPBIPWD.Text

            If apiCode <> "" And pwd <> "" Then

                ' Building the integration object is what tests the credentials. Assigning it to
                ' the WithEvents field also moves the Handles talbero handlers onto this new instance.
                talbero = New QUAVENO.Integration(bebCompanyId, apiCode, pwd)

                ' The values are read again from the dialog text boxes, which are the same ones
                ' just tested, and then copied onto the bank object.
                If Not talbero.HasException Then
                    mCurBank.PPBIBEBCompanyID = f.txtPPBIBEBCompanyID.Text
                    mCurBank.PPBIAPICode = f.txtPPBIAPICode.Text
                    mCurBank.PPBIPWD = f.txtPPBIPWD.Text
                    txtName_TextChanged(sender, e)
                Else
                    ' Each case compares the exact exception text. Any other wording, including a
                    ' difference only in case, falls through to the general message.
                    Select Case talbero.ExceptionMessage
                        Case "The operation has timed out"
                            MsgBox(
                                "An error occurred while testing these Columbia Bank DataVault settings.  The error message was:  """ &
                                talbero.ExceptionMessage &
                                """" & vbNewLine & vbNewLine &
                                "This could be because your IP address is unknown to DataVault's firewall.  You should " &
                                "contact your DataVault representative for guidance.", MsgBoxStyle.Exclamation,
                                "Columbia Bank DataVault Settings Error")

                        Case "Authorization failed"
                            MsgBox(
                                "An error occurred while testing these Columbia Bank DataVault settings.  The error message was:  """ &
                                talbero.ExceptionMessage &
                                """" & vbNewLine & vbNewLine &
                                "You should check your APICode and Password for accuracy and then try again.",
                                MsgBoxStyle.Exclamation,
                                "Columbia Bank DataVault Settings Error")

                        Case Else
                            MsgBox(
                                "An error occurred while testing these Columbia Bank DataVault settings.  The error message was:  """ &
                                talbero.ExceptionMessage &
                                """",
                                MsgBoxStyle.Exclamation,
                                "Columbia Bank DataVault Settings Error")


                    End Select
                End If
            End If

        End If
    End Sub


    Private Sub btnLoadQUAVENOData_Click(sender As Object, e As EventArgs) Handles btnLoadQUAVENOData.Click

        ' In this form these two values are written only after a successful test in
        ' btnQUAVENO_Click, so an empty one means the settings step has not passed yet.
        If mCurBank.PPBIAPICode = "" Or
           mCurBank.PPBIPWD = "" Then

            MsgBox(
                "You must first click 'Settings...' and enter valid credentials.", MsgBoxStyle.Exclamation,
                "Missing Settings")

        Else
            ' AlreadyRun reads the persisted flag that RunWorkerCompleted writes. The user may
            ' still choose to run the load again.
            If AlreadyRun() Then
                If MsgBox(
                    "This initial load process has already been run and shouldn't need to be run again." & vbNewLine &
                    vbNewLine & "Do you want to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                    "Run Load Process") = MsgBoxResult.No Then

                    Exit Sub
                End If
            End If

            ' Save runs first when the button caption is exactly " Save", including its leading
            ' space. DoWork reads the credentials from mCurBank afterwards.
            If btnSave.Text = " Save" Then Save()


            ' bwLoadData is a WithEvents field, so assigning a new worker moves the DoWork,
            ' ProgressChanged and RunWorkerCompleted handlers onto it. ReportProgress needs
            ' WorkerReportsProgress set before RunWorkerAsync is called.
            bwLoadData = New System.ComponentModel.BackgroundWorker()
            bwLoadData.WorkerSupportsCancellation = True
            bwLoadData.WorkerReportsProgress = True

            ' The counters are reset before the worker starts, because the talbero record handler
            ' increments them during the run.
            QUAVENOTotalCount = 0
            QUAVENOUpdatedCount = 0
            bwLoadData.RunWorkerAsync()


            fStatus = New Common_Objects.frmStatus("Loading data from Columbia Bank.", True, False, False)
            ' ShowDialog blocks here until RunWorkerCompleted or CancelWaitThread closes the
            ' status form.
            fStatus.ShowDialog()
        End If


    End Sub

    Private Function AlreadyRun() As Boolean
        Return xNullFunctions.bNull(Common_Objects.CommonFunctions.GetSetting("AlreadyRanQUAVENOInitialLoad"))
    End Function

    Private Sub bwLoadData_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadData.DoWork
        ' Credentials come from mCurBank, not from the settings dialog, so only values that passed
        ' the test in btnQUAVENO_Click are used.
        Dim BEBCompanyID = mCurBank.PPBIBEBCompanyID
        Dim APIcode = mCurBank.PPBIAPICode
        Dim pwd = mCurBank.PPBIPWD
        Dim errMessage As String = ""

        ' This code runs on the worker thread. The new talbero instance takes over the Handles
        ' talbero handlers, so the record and cancel events of this run reach this form.
        If APIcode <> "" And pwd <> "" Then
            talbero = New QUAVENO.Integration(BEBCompanyID, APIcode, pwd)
            talbero.LinkLockboxRecords(errMessage)
            ' An exception thrown here becomes e.Error in RunWorkerCompleted, which shows the
            ' message and skips writing the AlreadyRan flag.
            If errMessage <> "" Then Throw New Exception(errMessage)
        End If

    End Sub
    ''' <summary>
    ''' The worker was started from the UI thread, so this handler runs there and can touch fStatus
    ''' directly. UserState is always the status string built in the record handler.
    ''' </summary>
    Private Sub bwLoadData_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwLoadData.ProgressChanged
        If Not fStatus Is Nothing Then
            fStatus.SetMessage(e.UserState.ToString())
        End If
    End Sub
    ''' <summary>
    ''' Closing the status form releases the ShowDialog call in btnLoadQUAVENOData_Click, whether
    ''' the run failed or not.
    ''' </summary>
    Private Sub bwLoadData_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadData.RunWorkerCompleted
        If Not fStatus Is Nothing Then fStatus.Close()
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return
        End If
        ' Written whatever e.Cancelled holds when no error was raised, so AlreadyRun returns True
        ' after any attempt that finished without an error.
        Common_Objects.CommonFunctions.SetSetting("AlreadyRanQUAVENOInitialLoad", True)
    End Sub
    Private Delegate Sub DEL_Close()
    ''' <summary>
    ''' When called off the UI thread, the method invokes itself through fStatus. The second call
    ''' then finds InvokeRequired False and closes the form on its owning thread.
    ''' </summary>
    Private Sub StatusForm_THREADSAFE()
        If Not fStatus Is Nothing Then
            If fStatus.InvokeRequired Then
                Dim d As DEL_Close = AddressOf StatusForm_THREADSAFE
                fStatus.Invoke(d)
            Else
                fStatus.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Closing the status form is what lets btnLoadQUAVENOData_Click return from ShowDialog.
    ''' </summary>
    Private Sub CancelWaitThread() Handles talbero.CancelWaitThread
        ' This only acts while the worker is running. CancelAsync sets CancellationPending, and
        ' the thread-safe close returns control to the user.
        If Not bwLoadData Is Nothing Then
            If bwLoadData.IsBusy Then
                bwLoadData.CancelAsync()
                Call StatusForm_THREADSAFE()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs once per lockbox record that talbero reports during LinkLockboxRecords. Status text goes
    ''' through ReportProgress rather than to fStatus directly, which needs WorkerReportsProgress
    ''' set to True before the worker starts.
    ''' </summary>
    Private Sub talbero_FindAndUpdateQUAVENOLockboxCheckID(ad As Common_Objects.QUAVENOAttributeData, LockboxCheckID As Integer, PostingDate As Date, totalCount As Integer) Handles talbero.FindAndUpdateQUAVENOLockboxCheckID

        QUAVENOTotalCount += 1

        ' Progress shows the counts from before this record's lookup. For example, when the third
        ' record arrives after one link, the text reads "…: 1 linked of 3".
        bwLoadData.ReportProgress(0, "Loading data from Columbia Bank." & vbNewLine &
                                   PostingDate.ToShortDateString() & ":  " &
                                   QUAVENOUpdatedCount & " linked" &
                                   " of " & QUAVENOTotalCount)

        Dim sError As String = ""
        Dim oParams As ArrayList
        Dim bUpdated As Boolean = False

        oParams = New ArrayList
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, ad.AccountNumber, "@AccountNumber", ParameterDirection.Input, 20))
        ' The amount's sign is flipped before it is sent, so an Amount of 125.50 arrives as
        ' @Amount -125.50.
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Decimal, -ad.Amount, "@Amount", ParameterDirection.Input, 50))
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, PostingDate, "@PostingDate", ParameterDirection.Input))
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, LockboxCheckID, "@QUAVENOLockboxCheckID", ParameterDirection.Input))
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, bUpdated, "@Updated", ParameterDirection.Output))

        Dim sp() As OleDb.OleDbParameter = oParams.ToArray(GetType(OleDb.OleDbParameter))
        If DT.ExecuteSP("FindAndUpdateQUAVENOLockboxCheckID", sp, sError) Then
            ' The last parameter is read as @Updated, so that Add must stay last in the list. If
            ' the procedure call fails, the record simply does not count as linked.
            bUpdated = xNullFunctions.bNull(sp(sp.Count - 1).Value)
            If bUpdated Then
                QUAVENOUpdatedCount += 1
            End If
        End If

    End Sub

    Private Sub btnClearImport_Click(sender As Object, e As EventArgs) Handles btnClearImport.Click
        Dim msg As String = ""
        Dim sSQL As String = ""

        ' Every ImportLinkToBank row for the current bank is deleted, with no confirmation step.
        sSQL = "DELETE FROM ImportLinkToBank WHERE BankID = " & xNullFunctions.iNull(mCurBank.BankID)

        If Not DT.ExecuteSQL(sSQL, msg) Then
            MsgBox(msg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        MsgBox("Import configuration has been removed.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
    End Sub


    Private Sub cboAdvancedIntegration_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAdvancedIntegration.SelectedIndexChanged
        ' Every partner panel is hidden first and then only the one for the selected ID is shown,
        ' so index 0 leaves them all hidden.
        pnlQUAVENO.Visible = False
        pnlELMENIA.Visible = False
        pnlUnion.Visible = False
        chkNoPositivePay.Visible = False
        pnlCAB.Visible = False
        pnlTruist.Visible = False
        pnlAdvancedPartner.Visible = False
        btnChangePartner.Visible = False
        chkCheckAltIntegration.Enabled = True

        If cboAdvancedIntegration.SelectedIndex > 0 Then
            Select Case CType(cboAdvancedIntegration.SelectedItem, SharedObjects.ComboObj).ID
                Case 1
                    pnlQUAVENO.Visible = True
                    chkNoPositivePay.Visible = True
                    ' Only partner ID 1 disables the alternate integration check box. Every other
                    ' selection re-enables it through the reset above.
                    chkCheckAltIntegration.Enabled = False
                Case 2
                    pnlELMENIA.Visible = True
                    chkNoPositivePay.Checked = False
                Case 3
                    pnlCAB.Visible = True
                Case 4
                    pnlUnion.Visible = True
                    chkNoPositivePay.Visible = False
                Case 9
                    pnlUnion.Visible = False
                    chkNoPositivePay.Visible = False
                Case -1
                    pnlAdvancedPartner.Visible = True
                    btnAdvancedPartnerSettings.Enabled = True
                    ' A partner ID of 0 means none has been chosen yet. The user is asked for one,
                    ' and the lockbox output default for that partner is applied.
                    If mCurBank.IntegrationPartnerID = 0 Then
                        mCurBank.IntegrationPartnerID = ChooseIntegrationPartnerDialog()
                        DefaultValidationOutputForPartner(mCurBank.IntegrationPartnerID)
                    End If

                    ' If no positive ID was chosen, the advanced panel stays visible but without a
                    ' partner name or the change button.
                    If mCurBank.IntegrationPartnerID <= 0 Then
                        Return
                    End If

                    btnChangePartner.Visible = True
                    PopulateAdvancedIntegrationV2Controls(mCurBank.IntegrationPartnerID)
                Case 7
                    ' Choosing ID 7 opens its settings dialog at once. Only the short name is
                    ' written back, and only on OK.
                    Dim websterSettings As New frmWebsterBankSettings(mCurBank.ShortName)
                    If websterSettings.ShowDialog() = DialogResult.OK Then
                        mCurBank.ShortName = websterSettings.ShortName
                        txtName_TextChanged(sender, e)
                    End If
                Case Else
                    chkNoPositivePay.Checked = False
            End Select
        End If
    End Sub

    Private Sub btnELMENIASettings_Click(sender As Object, e As EventArgs) Handles btnELMENIASettings.Click
        ' The dialog receives the current key and credential IDs. Only the key and the task agent
        ' credential ID come back on OK.
        Dim f As New frmELMENIASettings(mCurBank.ELMENIAMgmtCoAuthKey, mCurBank.MgmtCoID, mCurBank.BankID, mCurBank.TaskAgentCredentialID)

        If f.ShowDialog() = DialogResult.OK Then
            mCurBank.ELMENIAMgmtCoAuthKey = f.txtKey.Text
            mCurBank.TaskAgentCredentialID = f.CredentialID
            txtName_TextChanged(sender, e)
        End If
    End Sub


    Private Sub btnChangePartner_Click(sender As Object, e As EventArgs) Handles btnChangePartner.Click
        mCurBank.IntegrationPartnerID = ChooseIntegrationPartnerDialog()

        ' The partner controls and default output are refreshed only for a positive partner ID.
        If mCurBank.IntegrationPartnerID > 0 Then
            DefaultValidationOutputForPartner(mCurBank.IntegrationPartnerID)
            PopulateAdvancedIntegrationV2Controls(mCurBank.IntegrationPartnerID)
            txtName_TextChanged(sender, e)
        End If
    End Sub


    Private Sub DefaultValidationOutputForPartner(integrationPartnerId As Integer)
        ' This applies only to partner 13, and only when no lockbox item, or the ID 0 item, is
        ' selected. It then selects the item with ID 17 if the list has one, and leaves any other
        ' existing choice alone.
        If integrationPartnerId = 13 Then 'SmartStreet
            Dim selectedLockbox = TryCast(cmbLockbox.SelectedItem, SharedObjects.ComboObj)
            If selectedLockbox Is Nothing OrElse selectedLockbox.ID = 0 Then
                For Each item As SharedObjects.ComboObj In cmbLockbox.Items
                    If item.ID = 17 Then
                        cmbLockbox.SelectedItem = item
                        Return
                    End If
                Next
            End If
        End If
    End Sub


    Private Sub cmbBankingFormats_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBankingFormats.SelectedIndexChanged

    End Sub

    Private Sub btnNOnStandardACH_Click(sender As Object, e As EventArgs) Handles btnNOnStandardACH.Click
        Dim NSACHSettings = New Common_Objects.NonStandardACHSettings
        Dim frm As Common_Objects.frmNonStandardACHConfig
        Dim DS As New DataSet
        Dim oParam As ArrayList
        Dim Datarw As DataRow
        Dim NSSetting As Common_Objects.NonStandardACHSetting
        Dim args() As OleDb.OleDbParameter
        Dim msg As String = ""

        oParam = New ArrayList
        oParam.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mCurBank.BankID, "@BankID", ParameterDirection.Input))
        args = oParam.ToArray(GetType(OleDb.OleDbParameter))

        If Not DT.ExecuteSPFill("[LoadNonStandardACHSettings]", args, "SET", DS, msg) Then
            MsgBox(msg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        Else
            ' Each row of the "SET" table becomes one setting object that the configuration dialog
            ' can edit.
            For Each Datarw In DS.Tables("SET").Rows
                NSSetting = New Common_Objects.NonStandardACHSetting(Datarw)
                NSACHSettings.NSSettings.Add(NSSetting)
            Next

            frm = New Common_Objects.frmNonStandardACHConfig(mCurBank, Globals.gMgmtCO.Name, NSACHSettings)

            If frm.ShowDialog() = DialogResult.OK Then
                NSACHSettings.NSSettings = frm.NSSettings
                For Each NSSetting2 As Common_Objects.NonStandardACHSetting In NSACHSettings.NSSettings
                    ' A setting that was added and then deleted in the dialog has IsDeleted set
                    ' and ID still 0, so it is skipped rather than saved. Saving stops at the
                    ' first failure, and settings saved before it stay saved.
                    If Not (NSSetting2.IsDeleted And NSSetting2.ID = 0) Then
                        If Not NSSetting2.Save(msg) Then
                            MsgBox(msg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub btnCabSettings_Click(sender As Object, e As EventArgs) Handles btnCabSettings.Click
        ' The bank's credential settings go to the dialog with the current username and password.
        ' Only the username and password are copied back.
        Dim bcs = mCurBank.CredentialSettings
        Dim mps = New frmMutualPaySettings(mCurBank.CABMOHuname, mCurBank.CABMOHpword, bcs)
        If mps.ShowDialog = DialogResult.OK Then
            mCurBank.CABMOHuname = mps.Uname
            mCurBank.CABMOHpword = mps.Password
            txtName_TextChanged(sender, e)
        End If
    End Sub

    Private Sub btnUnion_Click(sender As Object, e As EventArgs) Handles btnUnion.Click
        Dim mgmtCoId As Integer = 0
        If Not String.IsNullOrEmpty(mCurBank.MgmtCoID) Then
            ' MgmtCoID is a string. A value that fails to parse, such as "12a", leaves mgmtCoId at
            ' 0 because TryParse sets 0 on failure.
            Integer.TryParse(mCurBank.MgmtCoID, mgmtCoId)
        End If

        Dim ubs As New frmUnionBankSettings(mCurBank.CABMOHuname, mCurBank.CABMOHpword, mgmtCoId, mCurBank.TaskAgentCredentialID)
        If ubs.ShowDialog = DialogResult.OK Then
            mCurBank.CABMOHuname = ubs.Uname
            mCurBank.CABMOHpword = ubs.Password
            txtName_TextChanged(sender, e)
        End If
    End Sub

    Private Sub btnGenerateAccountIDReport_Click(sender As Object, e As EventArgs) Handles btnGenerateAccountIDReport.Click
        Try
            ' The report is built only when the bank's AdvancedIntegration matches the enum member
            ' tested here. For any other bank the button does nothing.
            If mCurBank Is Nothing OrElse
               mCurBank.AdvancedIntegration <> AdvancedIntegrationBanks.MutualPay Then Return

            Dim bankId As Integer = mCurBank.BankID
            Dim accountIdDt As New DataTable
            Dim errMessage As String = ""

            Dim sSQL = "EXEC [MP_GetCSIReportData] " & xNullFunctions.iNull(bankId)

            If Not DT.SelectFillTable(sSQL, accountIdDt, errMessage, "AccountIDS") Then
                MsgBox(errMessage, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Return
            End If

            Dim report = New Reports.DataTableReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr),
                                                     accountIdDt,
                                                     "Mutual Pay Account IDs",
                                                     Date.Today.ToShortDateString())

            With report
                Dim ms As String = ""
                ' The report is rendered to HTML before the viewer adds it as a page.
                .RunHTMLReport(ms)
                Dim rpf = New ReportGenUtility.frmSuperReportViewer("Caliber")
                rpf.AddPage(report, False)
                rpf.Show()
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Sub btnAdvancedPartnerSettings_Click(sender As Object, e As EventArgs) Handles btnAdvancedPartnerSettings.Click
        ' If no partner is set, one is chosen first. A result of 0 stops before any form opens.
        If mCurBank.IntegrationPartnerID = 0 Then
            mCurBank.IntegrationPartnerID = ChooseIntegrationPartnerDialog()
            If mCurBank.IntegrationPartnerID = 0 Then Exit Sub
            txtName_TextChanged(sender, e)
            PopulateAdvancedIntegrationV2Controls(mCurBank.IntegrationPartnerID)
            ' PopulateAdvancedIntegrationV2Controls has just set this button's Enabled state from
            ' the partner's AllowCredentialsEdit flag. A partner that does not allow editing stops
            ' here after the notice.
            If Not btnAdvancedPartnerSettings.Enabled Then
                XtraMessageBox.Show(
                    "The integration partner that you selected does not require further configuration so the settings button has been disabled.",
                    "Selection Saved",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information)
                Exit Sub
            End If

        End If

        ' Form2Open has no declared type, so its members are late bound. ShortName is read only
        ' after the TypeOf check confirms the form type.
        Dim Form2Open
        Select Case mCurBank.IntegrationPartnerID
            Case 6
                Form2Open = New frmTruistBankSettings(mCurBank.IntegrationPartnerID)

            Case 8
                Form2Open = New frmWebsterBankSettings(mCurBank.ShortName)

            Case 9
                Form2Open = New frmBankUnitedSettings(mCurBank.IntegrationPartnerID)

            Case Else
                Form2Open = New frmIntegrationPartner(mCurBank.IntegrationPartnerID, False) With {
                    .StartPosition = FormStartPosition.CenterParent
                }

        End Select

        Form2Open.ShowDialog()

        ' Only the Webster settings form writes a value back here, which is the short name. For
        ' the other partner forms nothing is copied back.
        If Form2Open.DialogResult = DialogResult.OK Then
            If TypeOf (Form2Open) Is frmWebsterBankSettings Then
                mCurBank.ShortName = Form2Open.ShortName
                txtName_TextChanged(sender, e)
            End If
        End If
    End Sub

    Private Sub Args_Showing(ByVal sender As Object, ByVal e As XtraMessageShowingArgs)
        TryCast(e.Form, XtraForm).Icon = Me.Icon
    End Sub


    ''' <summary>
    ''' The partner list drops ID 0 and is sorted by Text, and the first entry becomes the default
    ''' answer. First throws if no partner with a non-zero ID is loaded.
    ''' </summary>
    Private Function ChooseIntegrationPartnerDialog() As Integer

        'sets properties of the xtra input box
        Dim args As New XtraInputBoxArgs
        args.Caption = "Select Integration Partner"
        args.Prompt = "Banks"
        args.DefaultButtonIndex = 0

        'sets the app icon on the input box when it is shown
        AddHandler args.Showing, AddressOf Args_Showing

        Dim MyList = LoadIntegrationPartners()

        'filters the list available to the user
        Dim MyFilteredOrderedList = From x In MyList
                                    Where x.ID <> 0
                                    Order By x.Text

        Dim CL As New LookUpEdit
        CL.Properties.Columns.Add(New LookUpColumnInfo("Text"))
        CL.Properties.DataSource = MyFilteredOrderedList
        CL.Properties.DisplayMember = "Text"
        CL.Properties.ValueMember = "ID"
        CL.Properties.ShowFooter = False
        CL.Properties.ShowHeader = False

        'sets up the xtra input box as a look up edit for users
        args.Editor = CL
        args.DefaultResponse = MyFilteredOrderedList.First.ID

        ' ValueMember is "ID", so the input box returns the chosen partner's ID. Assigning it to
        ' the function name makes it the return value.
        ChooseIntegrationPartnerDialog = XtraInputBox.Show(args)
    End Function


    ''' <summary>
    ''' The label changes only when the partner is found, so an unknown ID keeps the previous name.
    ''' The settings button is enabled only for a found partner whose AllowCredentialsEdit is True.
    ''' </summary>
    Private Sub PopulateAdvancedIntegrationV2Controls(integrationPartnerId As Integer)
        Dim integrationPartner = Common_Objects.CommonFunctions.GetIntegrationPartner(integrationPartnerId)

        If integrationPartner IsNot Nothing Then
            lblIntegrationPartnerName.Text = integrationPartner.CompanyName
        End If

        btnAdvancedPartnerSettings.Enabled = integrationPartner IsNot Nothing AndAlso integrationPartner.AllowCredentialsEdit
    End Sub

    Private Sub pbNachaWebHeader_Click(sender As Object, e As EventArgs) Handles pbNachaWebHeader.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub

End Class
