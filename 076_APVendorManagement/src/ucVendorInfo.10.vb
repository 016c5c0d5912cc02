' Holds the vendor screen's handlers for contact links, masked tax IDs, context menus, grid edits
' and viewing an invoice's cleared check. Viewing a check is a relay: the menu click starts
' bwViewCheck with the selected invoice and blocks on a modal status dialog. DoWork picks a bank
' integration from the payment account and leaves a list of check images in e.Result.
' RunWorkerCompleted closes that dialog, which releases the click handler, and opens the image
' viewer. The fields bDemoMode, bNoItemFound, fStatus and talbero carry state between the UI
' thread, the worker and the integration's events, so they must be set before the worker starts
' and read only after the dialog closes.
Imports APClasses
Imports Common_Objects
Imports ControlsLib
Imports DataCore
Imports DevExpress.Data
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList.Nodes
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects
Imports System.ComponentModel
Imports System.IO
Imports System.Xml.Serialization
Imports Caliber

Partial Public Class ucVendorInfo
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Each delegate fixes the parameter list that a handler of the matching event must accept. For
    ''' example, a save notification carries the vendor and three flags.
    ''' </summary>
    Public Delegate Sub SavedEventHandler(v As Vendor, bIsNew As Boolean, bNameChanged As Boolean, bNeedsReload As Boolean)
    Public Delegate Sub ReloadEventHandler(v As Vendor)
    Public Delegate Sub UpdateStatusEventHandler(StatusText As String, ProgressBarValue As Decimal, Index As Integer)
    Public Delegate Sub CloseFormEventHandler()
    Public Delegate Sub CancelEventHandler()
    Public Delegate Sub InvoiceAddedEventHandler()

    Private Sub pbEmail_Click(sender As Object, e As EventArgs) Handles pbEmail.Click



        Dim usr As UserLibrary.User = New UserLibrary.User
        Dim sError As String = ""

        ' An empty address does nothing. Otherwise the in-app composer is used only when the beta
        ' email check passes and the user has not chosen the default client. In every other case a
        ' mailto: URI is handed to the shell.
        If txtEmail.Text <> "" Then

            Dim cp As CaliberData.ConnectionParameters = New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL,
                                             DT.ConnectionType,
                                             gUsr)
            If EmailLibrary.Email.IsEmailBeta(cp) And
                  Not usr.UseDefaultEmailClient(cp, gUsr.RefID, sError) Then
                Dim email = New EmailFormsLibrary.Forms.frmMain(CType(txtEmail.Text, Object), Nothing, cp, Nothing, False, Nothing, "", "", False, -1, 0, Nothing)

                email.Show()
            Else
                Try
                    Process.Start("mailto:" & txtEmail.Text)
                Catch ex As Exception
                    MsgBox("Email client failed to start.", MsgBoxStyle.Information, gBrandName)
                End Try
            End If
        End If
    End Sub
    Private Sub ViewClearedCheckToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewClearedCheckToolStripMenuItem.Click


        ' Only the first selected row is used, even when several rows are selected.
        If gvInvoices.GetSelectedRows.Count > 0 Then
            Dim inv As Invoice = CType(gvInvoices.GetRow(gvInvoices.GetSelectedRows(0)), Invoice)
            ' Reset before every lookup. Only talbero_ItemNotFound sets it, and it is read after the
            ' status dialog closes.
            bNoItemFound = False
            If inv IsNot Nothing Then

                ' Holding Ctrl while clicking turns on demo mode for this one lookup. The worker
                ' reads the flag, and it is cleared only after the modal dialog returns, which is
                ' after the worker has finished.
                bDemoMode = My.Computer.Keyboard.CtrlKeyDown()
                bwViewCheck = New BackgroundWorker
                bwViewCheck.WorkerSupportsCancellation = True
                bwViewCheck.RunWorkerAsync(inv)

                ' ShowDialog blocks here until RunWorkerCompleted or StatusForm_THREADSAFE closes
                ' the form. This is why the flags below can be read safely afterwards.
                fStatus = New frmStatus("Loading check.", True, False, False)
                fStatus.ShowDialog()
                bDemoMode = False

                If bNoItemFound Then
                    MsgBox("Unable to locate the check at Columbia Bank.  It may not have cleared yet, or it may be a check that was cleared prior to starting DataVault integration.", MsgBoxStyle.Exclamation, "Check Not Found")
                End If

            End If
        End If
    End Sub
    Private Sub bwViewCheck_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwViewCheck.DoWork
        ' Runs on a background thread. A check image list put into e.Result is shown by
        ' RunWorkerCompleted. Branches that leave e.Result empty produce no viewer.
        Dim inv As Invoice = CType(e.Argument, Invoice)

        Dim acct As Account = CommonFunctions.GetAccount(inv.PaymentGLAccountID1, DT)

        ' Without a bank on the payment account, there is no integration to ask.
        If acct Is Nothing OrElse acct.Bank Is Nothing Then Exit Sub

        Select Case acct.Bank.AdvancedIntegration
            Case 1 'QUAVENO Bank
                Dim sAuthKey As String = ""
                Dim sClientCode As String = ""
                Dim sBankID As String = ""
                CommonFunctions.GetPPBIAPIInfo(1, inv.PaymentGLAccountID1, sAuthKey, sClientCode, sBankID)


                ' The auth key is not checked here. Only a client code and a bank ID are required
                ' before calling the integration.
                If sClientCode <> "" And sBankID <> "" Then
                    ' The argument order is account number, check number, then amount, all passed
                    ' as strings. GetBankAccountNumber throws on a database error, and that
                    ' exception reaches RunWorkerCompleted as e.Error.
                    Dim args As New List(Of String)
                    args.Add(GetBankAccountNumber(inv.PaymentGLAccountID1))
                    args.Add(inv.LastPaymentCheckNumber)
                    args.Add(inv.LastPaymentAmount)

                    talbero = New QUAVENO.Integration(sAuthKey, sClientCode, sBankID)


                    ' This branch never sets e.Result. The integration reports back through its
                    ' CancelWaitThread and ItemNotFound events, which this class handles.
                    talbero.ViewCheck(QUAVENO.Integration.QUAVENOCheckTypes.AP, 0, bDemoMode, args)

                End If


            Case 4 'SmartStreet

                Dim ssService As New BelteLin.com.mysmartstreet.www.HOADTS

                Dim SsUsername As String = acct.Bank.CABMOHuname
                Dim SsPassword As String = acct.Bank.CABMOHpword

                Dim args As New List(Of String)
                args.Add(GetBankAccountNumber(inv.PaymentGLAccountID1))
                args.Add(inv.LastPaymentCheckNumber)
                args.Add(inv.LastPaymentAmount)
                Dim loopCheckNum = inv.LastPaymentCheckNumber
                Dim checkImageFront As Byte() = {}
                Dim checkImageBack As Byte() = {}
                Dim checkAmount As Decimal

                ' If the amount text does not parse, checkAmount stays 0 and the cleared-date
                ' lookup runs with a zero amount. A value of "125.50" parses to 125.50.
                Decimal.TryParse(args(2), checkAmount)

                Dim checkDate = CommonFunctions.GetCheckClearedDate(acct.AccountID, args(1), checkAmount, DT)
                ' Asks the service for the transactions on the cleared date. The XML reply is then
                ' deserialized into TranRqResp and searched for the invoice's check number.
                Dim xmlstring As String = ssService.TranRq(SsUsername, SsPassword, checkDate)

                Dim checkImageResponse As String

                Dim xserial As New XmlSerializer(GetType(TranRqResp))
                Using stream As StringReader = New StringReader(xmlstring)
                    Dim deserialize = xserial.Deserialize(stream)
                    Dim myInfoReader As TranRqResp

                    myInfoReader = CType(deserialize, TranRqResp)

                    Dim transaction = myInfoReader.Transactions.Find(Function(t) t.CheckNumber = loopCheckNum)

                    If transaction IsNot Nothing Then
                        ' On success, the service fills the front and back byte arrays and returns
                        ' a status string.
                        checkImageResponse = ssService.GetCheckImageData(SsUsername, SsPassword, transaction.TransactionID, checkImageFront, checkImageBack)


                    Else
                        checkImageResponse = "No image"
                    End If

                End Using

                Dim listOfCheckImages As New List(Of Integrations.Banking.CheckImage)

                ' The status is compared case-insensitively, so "Success" also counts. Any other
                ' reply, including "No image" when no transaction matched, leads to the message
                ' instead of a result.
                If checkImageResponse.ToLower.Equals("success") Then
                    listOfCheckImages.Add(New Integrations.Banking.CheckImage() With {
                      .FrontOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(checkImageFront),
                      .BackOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(checkImageBack)
                    })

                    e.Result = listOfCheckImages
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("SmartStreet does not have an available image for Check Number " & loopCheckNum & ".", "Missing Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If


            Case Else
                ' Accounts that are not integration partners fall through silently, with no result
                ' and no message.
                If CommonFunctions.IsBankIntegrationPartner(acct.AccountID) Then
                    If acct.Bank.IsBankIntegrationV1() Then 'Bank Integration V1
                        Dim bankInt = CommonFunctions.GetBankIntegrationPartner(acct.Bank.BankID, "ap_check_image")
                        Dim listOfCheckImages As New List(Of Integrations.Banking.CheckImage)
                        Dim bank = BankIntegration.BankIntegrationFactory.GetIntegratedBank(bankInt)
                        Dim sLockbox = CommonFunctions.GetLockbox(acct.ClientID, acct.Bank.BankID)

                        Dim checkDate = CommonFunctions.GetCheckClearedDate(acct.AccountID, inv.LastPaymentCheckNumber, inv.LastPaymentAmount, DT)

                        ' Version 1 needs an actual cleared date. When none is recorded, the user
                        ' is told the check is not posted yet and the lookup stops.
                        If checkDate = Nothing Then
                            XtraMessageBox.Show($"Check number {inv.LastPaymentCheckNumber} has not been posted by the bank yet.", "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If

                        Try
                            Dim aplistOfCheckImages As New List(Of Integrations.Banking.CheckImage)
                            Dim apCheckImage As Integrations.Banking.CheckImage = bank.GetApCheckImage(bankInt.CustomerId, sLockbox, acct.BankAccountNumber, checkDate, inv.LastPaymentCheckNumber)
                            If apCheckImage IsNot Nothing Then
                                aplistOfCheckImages.Add(apCheckImage)
                                e.Result = aplistOfCheckImages
                            End If

                        Catch ex As Exception
                            XtraMessageBox.Show($"Error getting check image for check number {inv.LastPaymentCheckNumber}.", "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    ElseIf acct.Bank.IsBankIntegrationV2() Then 'Bank Integration V2
                        'View Check
                        Dim bankAcctProvider As Caliber.BankingIntegration.Clients.IBankAccountProvider = CommonFunctions.GetBankAccountProvider(acct.Bank.BankID, DT, False)
                        Dim sLockbox = CommonFunctions.GetLockbox(acct.ClientID, acct.Bank.BankID)
                        Dim integrationPartner = CommonFunctions.GetBankIntegrationPartner(acct.Bank.BankID)
                        ' The void transaction ID is the default. It is replaced only for
                        ' integration partner 13.
                        Dim transactionId As String = inv.VoidGLTransactionID
                        Dim customerName = CommonFunctions.GetClientNameFromClientID(acct.ClientID, DT)
                        Dim mgmtCo As Telmevia.Base.Models.MgmtCoSetting = CommonFunctions.GetMgmtCoSetting(DT)


                        If integrationPartner.IntegrationPartnerID = 13 Then 'Auto reconciliation bank
                            transactionId = Common_Objects.CommonFunctions.GetAutoReconciliationTransactionId(acct.AccountID, inv.LastPaymentCheckNumber, DT)
                        End If

                        Try
                            Dim checkDate = CommonFunctions.GetCheckClearedDate(acct.AccountID, inv.LastPaymentCheckNumber, inv.LastPaymentAmount, DT)
                            ' Version 2 does not stop when no cleared date is recorded. It falls
                            ' back to the invoice's last payment date and sends it as yyyy-MM-dd.
                            Dim checkDateAsDate As Date = If(checkDate = Nothing, inv.LastPaymentDate, checkDate)
                            Dim checkImagesReq As New Caliber.BankingIntegration.Models.CheckImagesRequest With {
                                .CheckNumber = inv.LastPaymentCheckNumber,
                                .Date = checkDateAsDate.ToString("yyyy-MM-dd"),
                                .RoutingNumber = acct.Bank.CheckRoutingNumber,
                                .ManagementCode = acct.Bank.MgmtCoID,
                                .BankAccountNumber = acct.BankAccountNumber,
                                .TransactionId = transactionId,
                                .AssociationCode = sLockbox,
                                .ShortName = acct.Bank.ShortName,
                                .ClientId = integrationPartner.ClientId,
                                .ClientSecret = integrationPartner.ClientSecret,
                                .ManagementCompanyName = mgmtCo.Name,
                                .CustomerId = acct.ClientID,
                                .CustomerName = customerName
                                                }
                            ' Task.Run(...).Result blocks the worker thread until the provider's
                            ' call completes. A failure inside the call is rethrown here wrapped
                            ' in an AggregateException, which the Catch below handles.
                            Dim checkImagesResp As Caliber.BankingIntegration.Models.CheckImagesResponse = Task.Run(Function() bankAcctProvider.GetCheckImages(checkImagesReq)).Result

                            Dim listOfCheckImages As New List(Of Integrations.Banking.CheckImage)

                            If checkImagesResp IsNot Nothing Then
                                ' Non-PDF replies are turned into bitmaps for the viewer. PDF
                                ' replies are opened as files instead and leave e.Result empty, so
                                ' no viewer follows.
                                If checkImagesResp.FileType <> "PDF" Then
                                    listOfCheckImages.Add(New Integrations.Banking.CheckImage() With {
                                          .FrontOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(checkImagesResp.FrontImage),
                                          .BackOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(checkImagesResp.BackImage)
                                          })

                                    e.Result = listOfCheckImages
                                Else
                                    ShowPDFFile(checkImagesResp.FrontImage)
                                    ShowPDFFile(checkImagesResp.BackImage)
                                End If
                            End If

                        Catch ex As Exception
                            XtraMessageBox.Show($"Error getting check image for check number {inv.LastPaymentCheckNumber}.", "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End Try

                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Expects base64 text. It writes the decoded bytes to a new temp file and opens that file with
    ''' the program the system associates with .pdf.
    ''' </summary>
    Private Sub ShowPDFFile(pdf As String)

        Dim filename = CommonFunctions.GetTempFileName(".pdf")

        ' The temp folder under the user settings path must already exist, because FileStream does
        ' not create directories. If the base64 text is invalid, Convert.FromBase64String throws
        ' after the file has been created, and the exception goes to the caller's Catch.
        Dim oFileStream As New FileStream(gUserSettingsPath & "\temp\" & filename, FileMode.Create)
        Dim bytes As Byte() = Convert.FromBase64String(pdf)
        oFileStream.Write(bytes, 0, bytes.Length)
        oFileStream.Flush()
        oFileStream.Dispose()
        oFileStream.Close()

        System.Diagnostics.Process.Start(gUserSettingsPath & "\temp\" & filename)

    End Sub
    Private Sub bwViewCheck_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwViewCheck.RunWorkerCompleted
        ' Closing the status dialog is what lets the menu click handler continue past ShowDialog.
        If fStatus IsNot Nothing Then
            fStatus.Close()
            fStatus.Dispose()
        End If

        ' e.Error holds any exception that escaped DoWork, for example one thrown by
        ' GetBankAccountNumber.
        If e.Error IsNot Nothing Then
            XtraMessageBox.Show("Error getting check image.", "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf e.Result IsNot Nothing Then
            ' DoWork only ever stores a List of CheckImage in e.Result, so this cast matches every
            ' branch that sets it.
            Dim listOfCheckImages As List(Of Integrations.Banking.CheckImage) = CType(e.Result, List(Of Integrations.Banking.CheckImage))
            Dim checkForm As ControlsLib.frmCheck = New ControlsLib.frmCheck(listOfCheckImages.ToArray())
            checkForm.ShowDialog()
        End If

    End Sub
    Private Delegate Sub DEL_Close()
    ''' <summary>
    ''' May be called from the integration's event on a non-UI thread. In that case it re-invokes
    ''' itself on the form's thread so that Close runs where the form was created.
    ''' </summary>
    Private Sub StatusForm_THREADSAFE() 'Close the status form if the threads get canceled
        If fStatus Is Nothing Then Exit Sub
        If fStatus.InvokeRequired Then
            Dim d As New DEL_Close(AddressOf StatusForm_THREADSAFE)
            fStatus.Invoke(d)
        Else
            fStatus.Close()
        End If
    End Sub
    Private Function GetBankAccountNumber(AccountID As Integer) As String
        Dim sSQL As String = ""
        Dim sBankAcctNum As String = ""
        Dim sError As String = ""

        ' Any error is raised to the caller instead of returning an empty account number.
        sSQL = "EXEC GetBankAccountNumber " & xNullFunctions.iNull(AccountID, 1, True)
        ' The procedure's scalar result is written into sBankAcctNum, and any error text into
        ' sError.
        DT.SelectScalarString(sSQL, sBankAcctNum, sError)

        If sError <> "" Then
            Throw New Exception(sError)
        End If

        Return sBankAcctNum
    End Function
    ''' <summary>
    ''' Raised by the check integration to stop waiting. It requests cancellation of a busy worker
    ''' and closes the status dialog. When the worker is idle, nothing happens.
    ''' </summary>
    Private Sub CancelWaitThread() Handles talbero.CancelWaitThread

        If bwViewCheck IsNot Nothing Then
            If bwViewCheck.IsBusy Then
                bwViewCheck.CancelAsync()
                StatusForm_THREADSAFE()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Cancels the wait before setting the flag. The click handler reports the missing check after
    ''' its dialog returns.
    ''' </summary>
    Private Sub talbero_ItemNotFound() Handles talbero.ItemNotFound

        CancelWaitThread()
        bNoItemFound = True


    End Sub
    Private Sub cmnuInvoices_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuInvoices.Opening
        ' Starts hidden on every opening. It is shown again only for an editable vendor whose
        ' selected invoice has a check number above 0, with null treated as 0.
        ViewClearedCheckToolStripMenuItem.Visible = False
        ' Open depends only on a row being selected, even in read-only mode.
        OpenToolStripMenuItem.Enabled = gvInvoices.GetSelectedRows.Count > 0

        If bReadOnly = False Then
            If gvInvoices.GetSelectedRows.Count > 0 Then 'If the user clicks and opens the context menu on an invoice, show invoice context menu, otherwise show the default
                Dim inv As Invoice = CType(gvInvoices.GetRow(gvInvoices.GetSelectedRows(0)), Invoice)
                ViewClearedCheckToolStripMenuItem.Visible = xNullFunctions.iNull(inv.LastPaymentCheckNumber, 0, True) > 0
            End If

        Else
            ' In read-only mode, the view-check item stays hidden and the items that create data
            ' are disabled.
            EnterNewInvoiceToolStripMenuItem.Enabled = False
            MakePaymentToolStripMenuItem.Enabled = False
        End If

    End Sub
#Region "---SOCIAL MEDIA---"
    Private Sub pbLinkedIn_Click(sender As Object, e As EventArgs) Handles pbLinkedIn.Click
        OpenURL(txtLinkedIn.Text)
    End Sub
    Private Sub pbTwitter_Click(sender As Object, e As EventArgs) Handles pbTwitter.Click
        OpenURL(txtTwitter.Text)

    End Sub
    Private Sub pbFacebook_Click(sender As Object, e As EventArgs) Handles pbFacebook.Click
        OpenURL(txtFacebook.Text)
    End Sub
    Private Sub pbWebsite_Click(sender As Object, e As EventArgs) Handles pbWebsite.Click
        OpenURL(txtWebsite.Text)
    End Sub
    Private Sub OpenURL(url As String)
        If url <> "" Then
            If Not url.ToLower.StartsWith("http://") And Not url.ToLower.StartsWith("https://") Then
                url = "http://" & url
            End If
            Try
                Process.Start(url)
            Catch ex As Exception
            End Try
        End If

    End Sub

#End Region

    Private Sub cmnuInsurance_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuInsurance.Opening
        ' For a read-only vendor, the menu does not open at all. Otherwise, editing and deleting
        ' need a selected policy.
        If bReadOnly = False Then
            EditPolicyToolStripMenuItem.Enabled = gvInsurance.GetSelectedRows.Count > 0
            DeletePolicyToolStripMenuItem.Enabled = gvInsurance.GetSelectedRows.Count > 0
        Else
            e.Cancel = True
        End If
    End Sub
#Region "---SSN, EIN, STATE TAX ID---"
    Private Sub btnEditEIN_Click(sender As Object, e As EventArgs) Handles btnEditEIN.Click
        ' The fourth argument is True only when the button caption, trimmed, is exactly "view".
        ' The compare is case-sensitive. The field changes only when the dialog returns OK.
        Dim frm As New frmCaliberInputBox("Federal Tax ID", "Enter Federal Tax ID Number:", txtEIN.Text.Trim, CBool(IIf(btnEditEIN.Text.Trim = "view", True, False)), 0)

        If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            txtEIN.Text = frm.ReturnVal
        End If
    End Sub
    Private Sub btnStateTaxID_Click(sender As Object, e As EventArgs) Handles btnStateTaxID.Click
        Dim frm As New frmCaliberInputBox("State Tax ID", "Enter State Tax ID Number:", txtStateTaxIDNumber.Text.Trim, CBool(IIf(btnStateTaxID.Text.Trim = "view", True, False)), 0)

        If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            txtStateTaxIDNumber.Text = frm.ReturnVal
        End If
    End Sub
    Private Sub btnEditSSN_Click(sender As Object, e As EventArgs) Handles btnEditSSN.Click
        Dim frm As New frmCaliberInputBox("SSN", "Enter Sole Proprieter SSN:", txtSoleProprietorSSN.Text.Trim, CBool(IIf(btnEditSSN.Text.Trim = "view", True, False)), 0)

        If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            txtSoleProprietorSSN.Text = frm.ReturnVal
        End If
    End Sub
#End Region
    Private Sub Panel5_Paint(sender As Object, e As PaintEventArgs) Handles Panel5.Paint

    End Sub
    ''' <summary>
    ''' For users with the tax ID role property, hovering an icon unmasks its field and leaving it
    ''' masks the field again. Other users never see the value unmasked this way.
    ''' </summary>
    Private Sub pbEIN_MouseEnter(sender As Object, e As EventArgs) Handles pbStateTaxID.MouseEnter, pbEIN.MouseEnter, pbSSN.MouseEnter
        If gUsr.CheckRoleProperty("Vendor Tax IDs") = True Then
            If sender Is pbEIN Then
                txtEIN.Properties.UseSystemPasswordChar = False
            ElseIf sender Is pbStateTaxID Then
                txtStateTaxIDNumber.Properties.UseSystemPasswordChar = False
            ElseIf sender Is pbSSN Then
                txtSoleProprietorSSN.Properties.UseSystemPasswordChar = False
            End If
        End If
    End Sub
    Private Sub pbEIN_MouseLeave(sender As Object, e As EventArgs) Handles pbStateTaxID.MouseLeave, pbEIN.MouseLeave, pbSSN.MouseLeave
        If gUsr.CheckRoleProperty("Vendor Tax IDs") = True Then
            If sender Is pbEIN Then
                txtEIN.Properties.UseSystemPasswordChar = True
            ElseIf sender Is pbStateTaxID Then
                txtStateTaxIDNumber.Properties.UseSystemPasswordChar = True
            ElseIf sender Is pbSSN Then
                txtSoleProprietorSSN.Properties.UseSystemPasswordChar = True
            End If
        End If
    End Sub
    Private Sub gvContacts_RowStyle(sender As Object, e As RowStyleEventArgs) Handles gvContacts.RowStyle
        ' Negative handles are not data rows, so they are skipped.
        If e.RowHandle >= 0 Then
            If TypeOf (gvContacts.GetRow(e.RowHandle)) Is VendorContact Then
                Dim row As VendorContact = CType(gvContacts.GetRow(e.RowHandle), VendorContact)
                ' Changes the bound contact's Name itself, not just how it is displayed. The
                ' StartsWith check keeps repeated RowStyle calls from adding the mark twice:
                ' "Sales" becomes "*Sales" and then stays that way.
                If row.IsPrimary = True Then
                    If row.Name.StartsWith("*") = False Then
                        row.Name = "*" & row.Name
                    End If
                End If

            End If
        End If

    End Sub

    Private Sub ucVendorInfo_Resize(sender As Object, e As EventArgs) Handles Me.Resize

    End Sub
    Private Sub gvMailMatrix_CellValueChanging(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvMailMatrix.CellValueChanging
        ' Edits made while loading or in read-only mode are not recorded.
        If bReadOnly = False And bIsLoading = False Then
            If e.RowHandle >= 0 Then
                Dim dv As System.Data.DataRowView = CType(gvMailMatrix.GetRow(e.RowHandle), System.Data.DataRowView)
                Dim row As System.Data.DataRow = dv.Row

                ' The grid row handle is used as the index into curVendor.MailingMatrices. This
                ' relies on the grid rows staying in the same order as that list.
                Dim item As CommonClasses.MailingMatrixSetting = CType(curVendor.MailingMatrices(e.RowHandle), CommonClasses.MailingMatrixSetting)
                item.State = Enums.ObjectStates.Modified
                If e.Column.FieldName = "Mail" Then
                    item.Mail = CType(e.Value, Boolean)
                ElseIf e.Column.FieldName = "Email" Then
                    item.Email = CType(e.Value, Boolean)
                End If
                item.UserType = CommonClasses.MailingMatrixItem.UserTypes.Vendor
                item.RefID = curVendor.VendorID

                ' Moves only from None to Updating. A form that is already in another state keeps
                ' that state, and Save is enabled the first time the form becomes dirty.
                If State = Enums.FormStates.None Then
                    State = Enums.FormStates.Updating
                    btnSave.Enabled = True
                End If
            End If
        End If
    End Sub
    Private Sub tsbInsuranceExempt_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbInsuranceExempt.ItemClick
        ' EditValue is flipped by hand on each click. The form is marked dirty only outside
        ' loading and only from the None state.
        tsbInsuranceExempt.EditValue = Not tsbInsuranceExempt.EditValue
        If bIsLoading = False And State = Enums.FormStates.None Then
            State = Enums.FormStates.Updating
            btnSave.Enabled = True
        End If

    End Sub

    Private Sub clstActivityTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clstActivityTypes.SelectedIndexChanged

    End Sub
End Class
