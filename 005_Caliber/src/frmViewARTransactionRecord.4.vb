' Serves an AR transaction detail form: it switches between the interest-charge grid and the
' applied-payment grid, saves the ShowReversal flag for a transaction and its reversal partner,
' and fetches check images. To view a check, the code takes the value returned by
' GetAutoLockboxSource and uses it to start one of three BackgroundWorkers. It then shows
' frmStatus modally until that worker's completion handler closes the status form. The generic
' worker hands a CheckImage back through e.Result for frmCheck to display. The QUAVENO and ELMENIA
' workers show the check themselves and report failure through the shared AABCHeckSuccesss and
' ELMENIACheckError fields. A CancelWaitThread event from talbero cancels the QUAVENO worker and
' closes the status form from any thread.
Imports Common_Objects
Imports Common_Objects.CommonFunctions
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports AlmeVo.xNullFunctions

Partial Public Class frmViewARTransactionRecord
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' The link's own caption holds the toggle state. Either charge caption switches to the
    ''' interest grid, and any other caption switches back to the application grid. The payment and
    ''' reversal grids are hidden in both branches. Example: the caption "View Charges" shows
    ''' dgInterestApplied and changes the caption to "View Applied Payments". The next click shows
    ''' dgApplication again and restores "View Charges", because InterestHasBeenApplied is False.
    ''' </summary>
    Private Sub llViewInterestSummary_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llViewInterestSummary.LinkClicked

        If llViewInterestSummary.Text = "View Interest Charges" Or llViewInterestSummary.Text = "View Charges" Then
            dgInterestApplied.Visible = True
            dgApplication.Visible = False
            dgPayments.Visible = False
            dgReverse.Visible = False
            llViewInterestSummary.Text = "View Applied Payments"
            If mCurTransDetail.InterestHasBeenApplied Then
                lblPayments.Text = "Interest Charges:"
            Else
                lblPayments.Text = "Application of Interest:"
            End If
        Else
            dgInterestApplied.Visible = False
            dgApplication.Visible = True
            dgPayments.Visible = False
            dgReverse.Visible = False
            If mCurTransDetail.InterestHasBeenApplied Then
                llViewInterestSummary.Text = "View Interest Charges"
            Else
                llViewInterestSummary.Text = "View Charges"
            End If
            lblPayments.Text = "Payments Applied to this Charge:"
        End If

    End Sub

    ''' <summary>
    ''' No update is made while bIsLoading is True, so setting the checkbox while the form is
    ''' loading does not write anything back.
    ''' </summary>
    Private Sub chkShowReversal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowReversal.CheckedChanged

        If bIsLoading = False Then

            Dim ctlname As String = ""
            Dim sSQL As String = ""

            ' The flag is stored on the current transaction first and then copied to its partner
            ' row, so the original and its reversal are shown or hidden together.
            sSQL = "UPDATE ARTransactions SET ShowReversal = " & bNull(chkShowReversal.Checked, 1, True) & " WHERE ARTransactionID = " & iNull(mCurTrans.ID, 1, True)
            DT.Update(sSQL, ctlname)

            ' The direction of the link decides which row is the partner. Example: transaction 100
            ' is reversed and row 205 has ReversalID = 100, so row 205 gets the flag. If instead
            ' the current row has ReversalID = 100, row 100 is updated by its ARTransactionID.
            If mCurTrans.Reversed = True Then
                sSQL = "UPDATE ARTransactions SET ShowReversal = " & bNull(chkShowReversal.Checked, 1, True) & " WHERE ReversalID = " & iNull(mCurTrans.ID, 1, True)
                DT.Update(sSQL, ctlname)
            ElseIf mCurTrans.ReversalID > 0 Then
                sSQL = "UPDATE ARTransactions SET ShowReversal = " & bNull(chkShowReversal.Checked, 1, True) & " WHERE ARTransactionID = " & iNull(mCurTrans.ReversalID, 1, True)
                DT.Update(sSQL, ctlname)
            End If

        End If

    End Sub

    Public ReadOnly Property NeedToReload() As Boolean
        Get
            Return bNeedToReload
        End Get
    End Property

    Private Sub frmViewARTransactionRecord_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub btnViewCheck_Click(sender As Object, e As EventArgs) Handles btnViewCheck.Click
        If mCurTrans IsNot Nothing Then
            Dim advancedIntegrationBank = -1
            Dim result = ""
            ' advancedIntegrationBank starts at -1, and the Select below sees that value unless
            ' the scalar call replaces it.
            Dim sSQL = "EXEC GetAutoLockboxSource " & xNullFunctions.iNull(mCurTrans.ID, 1, True)
            DT.SelectScalarInteger(sSQL, advancedIntegrationBank, result)
            ' Holding Ctrl while clicking turns on demo mode for the QUAVENO viewer. The flag is
            ' cleared only after ShowDialog returns, and that happens after the worker has
            ' completed, so the worker always sees the value set here.
            bDemoMode = My.Computer.Keyboard.CtrlKeyDown
            ' 1 and 2 send the request to the QUAVENO and ELMENIA workers. Every other value, including
            ' -1, falls back to the bank's own integration flags.
            Select Case advancedIntegrationBank
                Case 1
                    bwViewCheckQUAVENO = New System.ComponentModel.BackgroundWorker()
                    bwViewCheckQUAVENO.WorkerSupportsCancellation = True
                    bwViewCheckQUAVENO.RunWorkerAsync(mCurTrans)
                    fStatus = New frmStatus("Loading check from Columbia Bank.", True, False, False)
                    fStatus.ShowDialog()
                Case 2
                    bwViewCheckELMENIA = New System.ComponentModel.BackgroundWorker()
                    bwViewCheckELMENIA.WorkerSupportsCancellation = True
                    bwViewCheckELMENIA.RunWorkerAsync(mCurTrans)
                    fStatus = New frmStatus("Loading check from ConnectLive!", True, False, False)
                    fStatus.ShowDialog()
                Case Else
                    ' This branch reaches the generic worker only if the bank found through the
                    ' transaction's debit AR account has either integration flag set.
                    Dim oBank = GetBank(GetBankIdForDebitArAccount(mCurTrans.ID), DT)
                    If oBank.IsBankIntegrationV1 Or oBank.IsBankIntegrationV2 Then
                        loadCheckBackgroundWorker = New System.ComponentModel.BackgroundWorker() With {.WorkerSupportsCancellation = True}
                        loadCheckBackgroundWorker.RunWorkerAsync(mCurTrans)
                        fStatus = New frmStatus("Loading Check", True, False, False)
                        fStatus.ShowDialog()
                    Else
                        ' The caption casts the code to AdvancedIntegrationBanks to get a name. A
                        ' value that matches no enum member, such as -1 if -1 is undefined, prints
                        ' as its number.
                        XtraMessageBox.Show($"The specified bank ({CType(advancedIntegrationBank, AlmeVo.Enums.AdvancedIntegrationBanks).ToString()}) does not support viewing checks.", "Unsupported Bank", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
            End Select
            bDemoMode = False
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It finds the live lockbox document linked to the transaction and
    ''' loads that lockbox record, then asks whichever integration the bank uses for the image.
    ''' e.Result stays Nothing whenever no image is obtained, so the completion handler then shows
    ''' nothing.
    ''' </summary>
    Private Sub loadCheckBackgroundWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles loadCheckBackgroundWorker.DoWork
        Dim ar = DirectCast(e.Argument, ARTransaction)
        ' DirectCast lets Nothing through without an error, so this check is what catches a
        ' missing argument. A wrong type has already thrown at the cast.
        If ar Is Nothing Then Throw New InvalidCastException("Error casting DoWorkEventArgs.Argument to ARTransaction.")

        'Get the ExternalTransactionID.
        Dim LockboxDocumentId = 0
        Dim strLockboxDocumentId = ""
        ' Only links that are not deleted and have DocType 0 are considered.
        Dim sSQL = "SELECT DocumentID FROM LinkARTransactionToLockboxDocument WHERE ARTransactionID = " & xNullFunctions.iNull(ar.ID, 1, True) & " AND DocType = 0 AND IsDeleted = 0"
        DT.SelectScalarInteger(sSQL, LockboxDocumentId, strLockboxDocumentId)
        Dim transaction = GetLockboxRecordByExternalID(LockboxDocumentId, ar.PostingDate, DT)

        Dim bankId = GetBankIdForDebitArAccount(ar.ID)
        Dim bank = GetBank(bankId, DT)
        Dim bip = GetBankIntegrationPartner(bankId)
        Dim img As Integrations.Banking.CheckImage = Nothing

        ' The order of these checks matters. A bank with UseCheckaltIntegration set takes the
        ' request path even if IsBankIntegrationV1 is also set. The Checkalt path passes the
        ' lockbox record's posting date, while the V2 path passes the transaction's own posting
        ' date.
        If bank.UseCheckaltIntegration Then
            img = RequestBISARCheckImage(ar, bank, transaction.UnitAccountNumber, transaction.PostingDate)
        ElseIf bank.IsBankIntegrationV1 Then
            Dim integratedBank = BankIntegration.BankIntegrationFactory.GetIntegratedBank(bip)

            Try
                img = integratedBank.GetArCheckImage(bip.CustomerId, transaction.LockboxCode, transaction.BankAccountNumber.ToString, transaction.PostingDate, transaction.GetExternalId())
            Catch ex As Exception
                ' After the message the method returns with e.Result unset, so the completion
                ' handler shows neither an error nor an image.
                XtraMessageBox.Show($"Error getting check image for check number {transaction.RefNumber}.", "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
        ElseIf bank.IsBankIntegrationV2 Then
            img = RequestBISARCheckImage(ar, bank, transaction.UnitAccountNumber, ar.PostingDate)
        End If

        If img IsNot Nothing Then
            e.Result = img
        End If
    End Sub

    ''' <summary>
    ''' Builds a PaymentImagesRequest from bank, lockbox, account, client and management-company
    ''' lookups, calls the provider, and converts the response. Every outcome other than a non-PDF
    ''' image shows a message or opens a file, and then returns Nothing. Callers therefore only need
    ''' to test for Nothing.
    ''' </summary>
    Private Function RequestBISARCheckImage(ar As ARTransaction, b As Bank, homeOwnerId As String, postingDate As Date) As Integrations.Banking.CheckImage
        Try
            Dim client = GetBankAccountProvider(b.BankID, DT, b.UseCheckaltIntegration)
            Dim associationCode = GetLockbox(ar.ClientID, b.BankID)
            Dim bankAccountNumber = GetBankAccountFromARTransactionId(ar.ID)
            Dim customerName = GetClientNameFromClientID(ar.ClientID, DT)
            Dim mgmtCoSetting = GetMgmtCoSetting(DT)

            'Create an empty request
            Dim myRequest = New BankingIntegration.Models.PaymentImagesRequest()
            ' Populate the request object based on requirement
            myRequest.CheckNumber = ar.RefNumber
            myRequest.[Date] = postingDate
            myRequest.RoutingNumber = b.CheckRoutingNumber
            myRequest.ManagementCode = b.MgmtCoID
            myRequest.HomeOwnerId = homeOwnerId
            myRequest.AssociationCode = associationCode
            myRequest.ShortName = b.ShortName
            myRequest.BankAccountNumber = bankAccountNumber
            myRequest.ManagementCompanyName = mgmtCoSetting.Name
            myRequest.CustomerId = ar.ClientID
            myRequest.CustomerName = customerName

            ' Only for partner ID 12 with the Checkalt flag set: CompanyName is added, and
            ' HomeOwnerId is replaced by the unit account number. Each value is applied only when
            ' its lookup returns an object, so otherwise the value set above is kept.
            If b.IntegrationPartnerID = 12 AndAlso b.UseCheckaltIntegration Then
                Dim integrationPartner = GetIntegrationPartner(b.IntegrationPartnerID)
                Dim unitAccount = LoadUnitAccount(ar.UnitAccountID)
                If integrationPartner IsNot Nothing Then myRequest.CompanyName = integrationPartner.CompanyName
                If unitAccount IsNot Nothing Then myRequest.HomeOwnerId = unitAccount.AccountNumber
            End If

            ' .Result blocks the worker thread until GetPaymentImages finishes. Failures arrive
            ' wrapped in an AggregateException, which is why the first Catch reports
            ' InnerException.Message.
            Dim imagesResponse = Task.Run(Function() client.GetPaymentImages(myRequest)).Result

            If imagesResponse Is Nothing Then
                XtraMessageBox.Show($"There is no image for check number {ar.RefNumber} available to download yet.", "No available Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If

            If imagesResponse.FrontImage IsNot Nothing Then
                ' The comparison is case-sensitive and exact. Any FileType other than "PDF" is
                ' treated as base64 bitmap data, and the back image is optional in both formats.
                If imagesResponse.FileType <> "PDF" Then
                    'Convert from base64
                    Return New Integrations.Banking.CheckImage() With {
                                .FrontOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(imagesResponse.FrontImage),
                                .BackOfCheck = If(String.IsNullOrEmpty(imagesResponse.BackImage), Nothing, Integrations.Banking.CheckImage.ConvertToBitmap(imagesResponse.BackImage))
                            }
                Else
                    'Since C1PdfDocument requires ComponentOne to be licensed, I'm just going to save the file
                    'PDF will show up in the browser or Adobe or whatever.
                    ShowPDFFile(imagesResponse.FrontImage)
                    If Not String.IsNullOrEmpty(imagesResponse.BackImage) Then ShowPDFFile(imagesResponse.BackImage)
                    Return Nothing
                End If
            End If
            ' Reached when the response exists but has no FrontImage. The user sees the same
            ' message as for a missing response.
            XtraMessageBox.Show($"There is no image for check number {ar.RefNumber} available to download yet.", "No available Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Catch ex As AggregateException
            XtraMessageBox.Show("Error retrieving check image: " & ex.InnerException.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Catch ex As Exception
            XtraMessageBox.Show("Error retrieving check image: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Decodes the base64 text into a new .pdf file under gUserSettingsPath\temp, named by
    ''' GetTempFileName, and then opens it with Process.Start.
    ''' </summary>
    Private Sub ShowPDFFile(pdf As String)
        Dim FileName = GetTempFileName(".pdf")
        Dim fs = New IO.FileStream(gUserSettingsPath & "\temp\" & FileName, IO.FileMode.Create)
        Dim data() As Byte = Convert.FromBase64String(pdf)
        fs.Write(data, 0, data.Length)
        fs.Flush()
        fs.Dispose()
        fs.Close()
        Process.Start(gUserSettingsPath & "\temp\" & FileName)
    End Sub

    ''' <summary>
    ''' This worker sets no result. talbero.ViewCheck displays the check itself. If there is no linked
    ''' document or either credential is empty, the worker ends without showing anything.
    ''' </summary>
    Private Sub bwViewCheck_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwViewCheckQUAVENO.DoWork
        ' Set to True at the start because the completion handler shared with the ELMENIA worker
        ' reports ELMENIACheckError whenever the flag is False. This worker never sets it to
        ' False.
        AABCHeckSuccesss = True
        Dim ar = DirectCast(e.Argument, ARTransaction)

        'Get the ExternalTransactionID.
        Dim LockboxDocumentId = 0
        Dim result = ""
        Dim sSQL = "SELECT DocumentID FROM LinkARTransactionToLockboxDocument WHERE ARTransactionID = " & xNullFunctions.iNull(ar.ID, 1, True) & " AND DocType = 0 AND IsDeleted = 0"
        DT.SelectScalarInteger(sSQL, LockboxDocumentId, result)

        'The check image is already in the database, we just need to query it.
        If LockboxDocumentId > 0 Then
            Dim URL = ""
            Dim UserName = ""
            Dim Pass = ""

            ' URL, UserName and Pass are passed in empty. The viewer is created only if both
            ' credentials are non-empty after this call.
            GetPPBIAPIInfo(0, ar.ID, URL, UserName, Pass)

            If UserName <> "" And Pass <> "" Then
                ' talbero is declared WithEvents so that its CancelWaitThread event reaches
                ' CancelWaitThread below.
                talbero = New QUAVENO.Integration(URL, UserName, Pass)
                talbero.ViewCheck(QUAVENO.Integration.QUAVENOCheckTypes.QUAVENOCheckTypeImage, LockboxDocumentId, bDemoMode, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs two lookups in sequence, and each later step runs only if the previous one succeeded.
    ''' This is the only worker that sets AABCHeckSuccesss to False and fills ELMENIACheckError.
    ''' </summary>
    Private Sub bwViewCheckELMENIA_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwViewCheckELMENIA.DoWork
        ' The flag is reset at the start of each ELMENIA run so that an earlier failure is not
        ' reported again.
        AABCHeckSuccesss = True
        Dim ar = DirectCast(e.Argument, ARTransaction)

        'get the ELMENIA MgmtCoID, AssociationID, and MemberID
        Dim LockboxDocumentId As Integer
        Dim MemberID, MgmtCoID, AssociationID As String
        LockboxDocumentId = 0
        MgmtCoID = ""
        AssociationID = ""
        MemberID = ""

        Dim ds As New DataSet
        Dim Result As String = ""

        Dim sSQL = "EXEC GetELMENIAMgmtCoIDAssociationIDAndMemberID " & xNullFunctions.iNull(ar.ID, 1, True)

        If DT.SelectFill(sSQL, "ELMENIA", ds, Result) Then
            ' If several rows come back, the last row's values win. With no rows, all three IDs
            ' stay empty strings.
            For Each r As DataRow In ds.Tables("ELMENIA").Rows
                MgmtCoID = xNullFunctions.sNull(r("MgmtCoID"), 0, True)
                AssociationID = xNullFunctions.sNull(r("AssociationID"), 0, True)
                MemberID = xNullFunctions.sNull(r("MemberID"), 0, True)
            Next

            'Get the ExternalTransactionID.
            sSQL = "EXEC GetELMENIADocument " & xNullFunctions.iNull(ar.ID, 1, True) & ", " & xNullFunctions.iNull(AlmeVo.Enums.LockboxDocumentTypes.ARCheck, 1, True)

            If DT.SelectScalarInteger(sSQL, LockboxDocumentId, Result) = True Then
                'The check image is already in the database, we just need to query it.
                If LockboxDocumentId > 0 Then
                    Dim Pass = ""

                    GetAABAPIInfo(0, ar.ID, MgmtCoID, Pass)

                    If Pass <> "" Then
                        Dim alliance As ZalnoTia.AllianceAPI = New ZalnoTia.AllianceAPI(MgmtCoID, Pass, SharedObjects.Globals.gUsr.RefID)
                        'Always pass true to bShowChecksInBrowser
                        If alliance.GetLockboxDocument(LockboxDocumentId, MgmtCoID, AssociationID, MemberID, Nothing, Nothing, Result, True, "Check") = False Then
                            ' The failure text returned in Result is kept in ELMENIACheckError so
                            ' the completion handler can show it after the worker finishes.
                            AABCHeckSuccesss = False
                            ELMENIACheckError = Result
                        End If
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closing fStatus ends the ShowDialog call in btnViewCheck_Click. e.Error is checked first
    ''' because reading e.Result throws when DoWork ended with an exception, such as the
    ''' InvalidCastException raised for a null argument.
    ''' </summary>
    Private Sub loadCheckBackgroundWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles loadCheckBackgroundWorker.RunWorkerCompleted
        If fStatus IsNot Nothing Then
            fStatus.Close()
            fStatus.Dispose()
        End If

        If e.Error IsNot Nothing Then
            XtraMessageBox.Show("Error retrieving check image: " & e.Error.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf e.Result IsNot Nothing Then
            Dim img = DirectCast(e.Result, Integrations.Banking.CheckImage)
            ' frmCheck takes an array of images, and here it gets a single one.
            Dim f As New frmCheck({img})
            f.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Shared by the QUAVENO and ELMENIA workers. After closing the status form, it shows a message
    ''' only if the ELMENIA worker set the flag to False.
    ''' </summary>
    Private Sub bwViewCheck_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwViewCheckQUAVENO.RunWorkerCompleted, bwViewCheckELMENIA.RunWorkerCompleted
        If fStatus IsNot Nothing Then
            fStatus.Close()
            fStatus.Dispose()
        End If

        If AABCHeckSuccesss = False Then MsgBox(ELMENIACheckError, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
    End Sub

    Private Delegate Sub DEL_Close()

    ''' <summary>
    ''' Controls must be closed on the thread that created them. When called from another thread,
    ''' this method re-invokes itself on fStatus's thread through the DEL_Close delegate and closes
    ''' the form there.
    ''' </summary>
    Private Sub StatusForm_THREADSAFE()
        If fStatus IsNot Nothing Then
            If fStatus.InvokeRequired Then
                Dim d As New DEL_Close(AddressOf StatusForm_THREADSAFE)
                fStatus.Invoke(d)
            Else
                fStatus.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' CancelAsync only marks the worker as cancellation-pending. Closing the status form right
    ''' away is what lets ShowDialog in btnViewCheck_Click return.
    ''' </summary>
    Private Sub CancelWaitThread() Handles talbero.CancelWaitThread
        If bwViewCheckQUAVENO IsNot Nothing Then
            If bwViewCheckQUAVENO.IsBusy Then
                bwViewCheckQUAVENO.CancelAsync()
                StatusForm_THREADSAFE()
            End If
        End If
    End Sub

    Public ReadOnly Property SelectedARTransactionID
        Get
            Return mSelectedARTransactionID
        End Get
    End Property

    Private Sub ApplicationTimeline_Click(sender As Object, e As EventArgs) Handles btnApplicationTimeline.Click
        Dim fATimeline As New FrmApplicationTimeline(mCurTrans, mWid, mLoc)
        If fATimeline.ShowDialog = Windows.Forms.DialogResult.Yes Then
            ' The transaction chosen in the timeline is kept for SelectedARTransactionID. Setting
            ' this form's DialogResult to Yes closes it and passes the Yes result to the caller.
            mSelectedARTransactionID = fATimeline.SelectedARTRansaction
            Me.DialogResult = Windows.Forms.DialogResult.Yes
        End If
    End Sub

    Private Sub TextEdit1_EditValueChanged(sender As Object, e As EventArgs)

    End Sub
End Class
