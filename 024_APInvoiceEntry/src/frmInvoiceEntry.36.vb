' Handles the invoice entry form's payee email button, payee selection changes, board approval
' override, GL account switch, document viewing and note display. Checking a payee type or picking
' a payee recomputes the email button's visibility and caption. For a homeowner on a rental client
' it also locks the cost center to the owner's entry. The email button resolves the same selected
' payee to an id and object type to look up addresses. A vendor change first runs the new-vendor
' check, which may raise a create-vendor event and clear the vendor section. Each method wraps its
' work in MethodTimeLogger enter and timing calls, and logs and rethrows faults.
Imports System.Data.SqlTypes
Imports System.Reflection
Imports AP.CommonCodeNew
Imports AP.apAppSettingsManager
Imports AP.My.Resources
Imports APApplicationLayer
Imports APApplicationLayer.InvoiceController
Imports APClasses
Imports AP___Invoice_Entry.APDataAccess
Imports Caliber.AP.BLL
Imports Caliber.Exceptions
Imports CaliberData
Imports CaliberDocuments
Imports CommonClasses
Imports CommonObjects
Imports ControlsLib
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo
Imports LoggingService
Imports MCBClasses
Imports Serilog
Imports SharedObjects
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports AP___Invoice_Entry.SelectorDataAccess
Imports AP___Invoice_Entry.APGetSimpleDataAccess
Imports AP.CommonCodeAp
Imports EmailLibrary
Imports EmailLibrary.Classes
Imports UserLibrary

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"
#End Region

#Region "Controls"
#End Region

#Region "Control Functions"
    ''' <summary>
    ''' Takes the payee of whichever payee option is checked and has a selection, and turns it into
    ''' an id and an object type. It then fetches that payee's addresses and opens either the in-app
    ''' mail form or the system mailto handler. If no checked option has a selection, iID stays 0
    ''' and oType keeps its default enum value when GetEmailAddresses is called.
    ''' </summary>
    Private Sub tsbEmail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbiEmailVendor.ItemClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e})
        Dim sw = Diagnostics.Stopwatch.StartNew()
        Try
            Dim iID As Integer = 0
            Dim oType As AlmeVo.Enums.ObjectTypes
            ' The vendor list gives its id through Vendor.Id and a payee of the other-payee list
            ' through Payee.PayeeID. The employee and owner lists give it through ListItem.Value.
            If rVendor.Checked And Not (cboVendors.SelectedItem Is Nothing) Then
                iID = CType(cboVendors.SelectedItem, InvoiceEntry.Vendor).Id
                oType = Enums.ObjectTypes.Vendor
            ElseIf rEmployee.Checked And Not (cboEmployees.SelectedItem Is Nothing) Then
                iID = CInt(CType(cboEmployees.SelectedItem, Common_Objects.ListItem).Value)
                oType = Enums.ObjectTypes.Employee
            ElseIf rdoOtherPayee.Checked And Not (cboOtherPayees.SelectedItem Is Nothing) Then
                ' Other payee items may be Payee objects or ListItems, so the type is tested
                ' before casting. A ListItem whose Value is "7" yields 7 through CInt.
                iID = If(TypeOf cboOtherPayees.SelectedItem Is APClasses.Payee, CType(cboOtherPayees.SelectedItem, APClasses.Payee).PayeeID, CInt(CType(cboOtherPayees.SelectedItem, Common_Objects.ListItem).Value))
                oType = Enums.ObjectTypes.OtherPayee
            ElseIf rdoHomeowner.Checked And Not (cboOwners.SelectedItem Is Nothing) Then
                iID = CInt(CType(cboOwners.SelectedItem, Common_Objects.ListItem).Value)
                ' Homeowners are looked up under the Investor object type.
                oType = Enums.ObjectTypes.Investor
            End If
            Dim sEmail As String = GetEmailAddresses(iID, oType)
            Dim oUser As New User
            Dim ErrMessage As String = String.Empty
            ' An empty address result opens nothing and shows no message.
            If sEmail <> "" Then
                Dim mDT As New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)

                ' The in-app mail form, sending through SendGrid, is used only when the beta email
                ' check passes and the user is not set to use the default email client. In every
                ' other case the mailto handler is launched instead.
                If (Email.IsEmailBeta(mDT)) And Not oUser.UseDefaultEmailClient(mDT, SharedObjects.Globals.gUsr.RefID, ErrMessage) Then
                    Dim frmNewMail As New EmailFormsLibrary.Forms.frmMain(sEmail, EmailLibrary.Email.EmailProviders.SendGrid,
                                                       mDT)
                    frmNewMail.Show()
                Else
                    Try
                        ' The address string is passed after mailto: exactly as GetEmailAddresses
                        ' returned it.
                        Process.Start("mailto:" & sEmail)
                    Catch ex As Exception
                        ' A failure to start the mail client is reported to the user and is not
                        ' rethrown.
                        Common_Objects.Globals.MessageBox_THREADSAFE(Me, "Email client failed to start.", AlmeVo.Globals.gBrandName,
                                     MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End Try
                End If

            End If
            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Displays a message box to query the user about creating a new vendor record. If YES, a create new vendor event is raised.
    ''' In addition, the panel is cleared for a new vendor entry.
    ''' </summary>
    ''' <returns>True if the new vendor is selected, meaning the user must clear out the record to continue</returns>
    ''' <remarks>#New Vendor</remarks>
    Private Function RequireValidateNewVendor() As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry")
        Dim sw = Diagnostics.Stopwatch.StartNew()
        Try
            ' An empty or whitespace _newVendorName returns False, so the selection handler
            ' carries on normally.
            If String.IsNullOrWhiteSpace(_newVendorName) Then Return False
            Dim message As String = $"A vendor by the name '{_newVendorName}' does not exist.  Do you want to create a new vendor record?"
            If Common_Objects.Globals.MessageBox_THREADSAFE(Me, message, "New Vendor", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                EventFactory.Factory.RaiseCreateNewVendorEvent(_newVendorName, curClientID)
            End If

            ' vendor name not valid, cleanup
            ClearVendorSection()
            FsThemeFix()
            ' True is returned whether the user answered Yes or No. Either way the vendor section
            ' has just been cleared, and cboVendors_SelectedItemChanged stops processing this
            ' change.
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function
    ''' <summary>
    ''' Shared by the four payee option buttons and the four payee combo boxes. Any change of payee
    ''' type or selection recomputes the email button and the cost center state. OwnerId is read
    ''' only on the homeowner path.
    ''' </summary>
    Private Sub cboVendors_SelectedItemChanged(sender As Object, e As EventArgs) Handles rEmployee.CheckedChanged,
        rdoHomeowner.CheckedChanged, rdoOtherPayee.CheckedChanged, rVendor.CheckedChanged,
        cboVendors.SelectedIndexChanged, cboEmployees.SelectedIndexChanged, cboOtherPayees.SelectedIndexChanged,
        cboOwners.SelectedIndexChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e})
        Dim OwnerId As Integer
        Dim sw = Diagnostics.Stopwatch.StartNew()
        Try
            If sender Is cboVendors Then
                ' Only vendor combo changes run the new-vendor check. When it returns True, the
                ' rest of this handler is skipped for the event.
                If RequireValidateNewVendor() Then
                    FsThemeFix()
                    Return
                End If
            End If
            Try
                ' Each payee type that the email handler can resolve makes the email button
                ' visible once a payee is selected.
                If (rVendor.Checked And cboVendors.SelectedItem IsNot Nothing) _
                Or (rEmployee.Checked And cboEmployees.SelectedItem IsNot Nothing) _
                Or (rdoOtherPayee.Checked And cboOtherPayees.SelectedItem IsNot Nothing) _
                Or (rdoHomeowner.Checked And cboOwners.SelectedItem IsNot Nothing) Then
                    bbiEmailVendor.Visibility = BarItemVisibility.Always
                Else
                    bbiEmailVendor.Visibility = BarItemVisibility.Never
                End If

                ' The caption is updated only while the button is shown. Other payees get the
                ' generic caption.
                If bbiEmailVendor.Visibility = BarItemVisibility.Always Then
                    If rVendor.Checked Then
                        bbiEmailVendor.Caption = "Send email to vendor"
                    ElseIf rEmployee.Checked Then
                        bbiEmailVendor.Caption = "Send email to employee"
                    ElseIf rdoHomeowner.Checked Then
                        bbiEmailVendor.Caption = "Send email to homeowner"
                    Else
                        bbiEmailVendor.Caption = "Send email"
                    End If
                End If
                ' The cost center first follows the client combo's enabled state. The homeowner
                ' steps below may then disable it.
                cmbCostCenter.Enabled = cboClients.Enabled
                ' Non-rental clients, and homeowner options without a selected owner, keep the
                ' cost center state set just above.
                If mCurClientIsRental = 0 Then Exit Sub
                If Not rdoHomeowner.Checked Or cboOwners.SelectedItem Is Nothing Then Exit Sub
                ' The cost center id comes from the owner ListItem's Tag, while the email handler
                ' uses its Value. With Tag 12, the cost center entry whose ID is 12 is selected
                ' and the combo is locked.
                OwnerId = CInt(CType(cboOwners.SelectedItem, Common_Objects.ListItem).Tag)
                ' A Tag of zero or less means there is no owner cost center, so the combo is left
                ' enabled as set above.
                If OwnerId <= 0 Then Exit Sub

                ' The combo is disabled before the search. If no entry matches, it stays disabled
                ' with its previous selection.
                cmbCostCenter.Enabled = False

                For Each tmpCostCenter As SharedObjects.ComboObj In cmbCostCenter.Items
                    If tmpCostCenter.ID = OwnerId Then
                        cmbCostCenter.SelectedItem = tmpCostCenter
                        Exit For
                    End If
                Next

            Catch ex As Exception
                ' Errors from the button and cost center updates are logged and not rethrown. Only
                ' failures outside this inner block reach the outer fault handler.
                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod().Name).Error(ex, ex.Message)
            End Try
            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the board override dialog. If the invoice already has approval overrides, the dialog
    ''' is seeded with its board override. On OK, the dialog's enable flag and approver count are
    ''' written back to the invoice.
    ''' </summary>
    Private Sub pbBoardOverride_Click(sender As Object, e As EventArgs) Handles pbBoardOverride.Click
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e})
        Dim sw = Diagnostics.Stopwatch.StartNew()
        Try

            Dim frmOverride As frmBoardOverride
            If curInvoice.ApprovalOverrides.Count > 0 Then
                frmOverride = New frmBoardOverride(curInvoice.BoardApprovalOverride)
            Else
                frmOverride = New frmBoardOverride
            End If

            If frmOverride.ShowDialog = DialogResult.OK Then
                Dim tmpBrdAppOver As APClasses.ApprovalOverride
                ' With no overrides yet, a new Board-type override is built from the current
                ' connection and user id. It is assigned to the invoice before its values are set,
                ' so the writes below reach it through curInvoice.
                If curInvoice.ApprovalOverrides.Count = 0 Then
                    tmpBrdAppOver = New APClasses.ApprovalOverride(APClasses.ApprovalOverride.OverrideTypes.Board, Globals.DT.ConnectionString,
                        Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                    curInvoice.BoardApprovalOverride = tmpBrdAppOver
                Else
                    tmpBrdAppOver = curInvoice.BoardApprovalOverride
                End If

                curInvoice.BoardApprovalOverride.IsEnabled = frmOverride.OverrideBoardApproval
                curInvoice.BoardApprovalOverride.NumberOfApprovers = frmOverride.NumberOfApprovers

                'Need to adjust approval workflow
                Dim curClient As InvoiceClient = Nothing
                ' The selected client's payment workflow is then brought in line with the
                ' override. If the override is enabled with 3 approvers, BoardApproved becomes
                ' True and BoardApprovedNum becomes 3. If it is disabled, BoardApproved is False
                ' and BoardApprovedNum resets to 1. The updated definition is then passed to
                ' SetAPWorkflow.
                If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboCodes) IsNot Nothing Then
                    curClient = CType(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients), InvoiceClient)
                    curClient.PaymentWorkflowDef.BoardApproved = tmpBrdAppOver.IsEnabled
                    If curClient.PaymentWorkflowDef.BoardApproved Then
                        curClient.PaymentWorkflowDef.BoardApprovedNum = tmpBrdAppOver.NumberOfApprovers
                    Else
                        curClient.PaymentWorkflowDef.BoardApprovedNum = 1
                    End If

                    SetAPWorkflow(curClient.PaymentWorkflowDef)

                End If

            Else
                ' Cancelling the dialog leaves the invoice override and the workflow untouched.
                FsThemeFix()
                Exit Sub
            End If


            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub pbBoardOverride_VisibleChanged(sender As Object, e As EventArgs) Handles pbBoardOverride.VisibleChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e})
        Dim sw = Diagnostics.Stopwatch.StartNew()
        Try
            ' Each visibility change first re-enables the button. It is then disabled only for a
            ' fully paid invoice, and stays enabled when there is no current invoice.
            pbBoardOverride.Enabled = True
            If curInvoice IsNot Nothing Then
                If curInvoice.IsFullyPaid Then
                    pbBoardOverride.Enabled = False
                End If
            End If
            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub chkAllAccountTypes_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllAccountTypes.CheckedChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e})
        Dim sw = Diagnostics.Stopwatch.StartNew()
        Try
            ' Checked loads every GL account into the line item grid and relabels the column "GL
            ' Account". Unchecked reloads only expense accounts and restores the "Expense GL
            ' Account" label.
            If chkAllAccountTypes.Checked Then
                LoadAllGLAccounts(False)
                gvILIS.Columns("Expense GL Account").Caption = "GL Account"
            Else
                ReLoadExpenseGLAccounts()
                gvILIS.Columns("Expense GL Account").Caption = "Expense GL Account"
            End If
            ' The switch setting is saved only when bIsLoading is False.
            If Not bIsLoading Then
                SaveSwitchSetting()
            End If
            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the selected document to Doc_&lt;ID&gt;.&lt;Extension&gt; in a Documents folder under
    ''' gUnifiedUserSettingsPath, then opens it through Explorer. For ID 42 and extension pdf, the
    ''' target is Documents\Doc_42.pdf. With no row selected, nothing happens.
    ''' </summary>
    Private Sub ViewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewToolStripMenuItem.Click
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e})
        Dim sw = Diagnostics.Stopwatch.StartNew()
        Try
            If uDocs.dgDocs.SelectedRows.Count <= 0 Then
                FsThemeFix()
                Exit Sub
            End If

            Dim tmpDoc As CommonClasses.Document = CType(uDocs.dgDocs.SelectedRows(0).Tag, CommonClasses.Document)
            Dim existingDirPath As String = gUnifiedUserSettingsPath
            Dim sSaveTo As String = existingDirPath & "Documents\Doc_" & tmpDoc.ID & "." & tmpDoc.Extension
            ' The folder is created when missing. Otherwise every file already in it is deleted
            ' first. Each failed delete is only logged as a warning, so a file that cannot be
            ' removed does not stop the view.
            If Not System.IO.Directory.Exists(existingDirPath & "Documents") Then
                System.IO.Directory.CreateDirectory(existingDirPath & "Documents")
            Else
                'Clear existing file(s)
                Try
                    Dim existingFiles As New ArrayList
                    For Each existingFile As System.IO.FileInfo In New System.IO.DirectoryInfo(existingDirPath & "Documents").GetFiles()
                        existingFiles.Add(existingFile.FullName)
                    Next
                    For Each existingFile As String In existingFiles
                        Try
                            System.IO.File.Delete(existingFile)
                        Catch ex As Exception
                            _logger.ForContext("MethodName", MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
                        End Try
                    Next
                Catch ex As Exception
                    _logger.ForContext("MethodName", MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
                End Try
            End If

            ' A document ID of 0 or less leads to the save prompt below instead of a download.
            If tmpDoc.ID > 0 Then
                ' Corporate documents and notes open only when the top-level control is named
                ' frmNote or frmVendorNotes. Other item types open from any host, and skipped
                ' items do nothing.
                If (Not tmpDoc.ItemType = Enums.ObjectTypes.CorpDocuments _
                    And Not tmpDoc.ItemType = Enums.ObjectTypes.Note) _
                    Or Me.TopLevelControl.Name = "frmNote" _
                    Or Me.TopLevelControl.Name = "frmVendorNotes" Then

                    ' If an old copy cannot be deleted, the target name gains a _tmp suffix, so
                    ' Doc_42.pdf becomes Doc_42_tmp.pdf.
                    If IO.File.Exists(sSaveTo) Then
                        Try
                            IO.File.Delete(sSaveTo)
                        Catch ex As Exception
                            sSaveTo = sSaveTo.Replace("." & tmpDoc.Extension, "_tmp." & tmpDoc.Extension)
                        End Try
                    End If
                    Dim fileBytes() As Byte = Nothing
                    Dim sTemp As String = ""
                    Dim bDownloadSuccess As Boolean = True
                    ' Statements are read from the Statements table's StatementBLOB column. All
                    ' other types come from Documents.DocBLOB. Both are keyed by the document ID,
                    ' and sTemp carries any error text back for the message below.
                    If tmpDoc.ItemType = Enums.ObjectTypes.Statement Then
                        bDownloadSuccess = Globals.mDT.DownloadObject(fileBytes, "Statements", "StatementID", "StatementBLOB", tmpDoc.ID, sTemp)
                    Else
                        bDownloadSuccess = Globals.mDT.DownloadObject(fileBytes, "Documents", "DocumentID", "DocBLOB", tmpDoc.ID, sTemp)
                    End If
                    If bDownloadSuccess Then
                        Dim browserStream As IO.FileStream = Nothing
                        Dim browserFilePath As String = sSaveTo
                        Dim browserFileEx As Integer = 1

                        ' On an IOException another name is tried, derived from sSaveTo with the
                        ' _tmp suffix added if it lacks it. For Doc_42_tmp.pdf the attempts are Doc_42(1)_tmp.pdf, then
                        ' Doc_42(2)_tmp.pdf, and so on. sSaveTo takes the name that finally
                        ' opened.
                        While browserStream Is Nothing
                            Try
                                browserStream = New IO.FileStream(browserFilePath, IO.FileMode.Create)
                                sSaveTo = browserFilePath
                            Catch ioEx As IO.IOException
                                If Not sSaveTo.EndsWith("_tmp." & tmpDoc.Extension) Then sSaveTo = sSaveTo.Insert(sSaveTo.LastIndexOf("."), "_tmp")
                                browserFilePath = sSaveTo.Replace("_tmp." & tmpDoc.Extension, "(" & browserFileEx.ToString() & ")_tmp." & tmpDoc.Extension)
                                browserFileEx += 1
                            End Try
                        End While
                        ' The Finally disposes the stream even if the write throws. The file is
                        ' opened only after a successful write.
                        Try
                            browserStream.Write(fileBytes, 0, fileBytes.Length)
                            browserStream.Close()
                        Finally
                            browserStream.Dispose()
                        End Try
                        ' The path is quoted so spaces in the settings path survive the Explorer
                        ' command line.
                        Shell("Explorer.exe " & """" & sSaveTo & """", AppWinStyle.NormalFocus)
                    Else
                        ' A failed download with no error text ends without any message.
                        If Not sTemp = "" Then
                            Common_Objects.Globals.MessageBox_THREADSAFE(Me, "An error occurred while opening this document.  The error was:  " & sTemp, "Document Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If

                End If
            Else
                If Common_Objects.Globals.MessageBox_THREADSAFE(Me, "You must save this record before you can view a document." & vbCrLf & vbCrLf & "Would you like to save now?", "Confirm Save", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    ' DocPath is captured before the save so the same document can be found in the
                    ' grid afterwards by path. The matching row is reselected, and this handler
                    ' runs again through PerformClick. If no row matches, nothing is opened.
                    Dim docPath As String = tmpDoc.DocPath
                    btnSave.PerformClick()

                    'Attempt to select the doc again
                    For Each dgRow As DJDataGridViewRow In uDocs.dgDocs.AllRows
                        Dim uDoc As CommonClasses.Document = CType(dgRow.Tag, CommonClasses.Document)
                        If uDoc.DocPath = docPath Then
                            uDocs.dgDocs.SelectRow(dgRow)
                            ViewToolStripMenuItem.PerformClick()
                            Exit For
                        End If
                    Next
                End If
            End If
            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Finds the note row whose NoteID matches and selects and scrolls to it. It then opens the
    ''' note for editing when that button is enabled, otherwise for viewing. With no matching row,
    ''' or both buttons disabled, no note opens.
    ''' </summary>
    Private Sub uDocs_DisplayNote(iNoteID As Integer, srcType As Enums.NoteTypes) Handles uDocs.DisplayNote
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {iNoteID, srcType})
        Dim sw = Diagnostics.Stopwatch.StartNew()
        Try
            For Each row As DataGridViewRow In dgNotes.AllRows
                If CType(row.Tag, CommonClasses.Note).NoteID = iNoteID Then
                    dgNotes.SelectAndScrollRow(row)
                    If bbiEditNote.Enabled Then
                        bbiEditNote.PerformClick()
                    ElseIf bbiViewNote.Enabled Then
                        bbiViewNote.PerformClick()
                    End If
                    Exit For
                End If
            Next
            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' A key press in the line item grid only reapplies the theme fix, inside the usual timing and
    ''' fault logging.
    ''' </summary>
    Private Sub gvILIS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles gvILIS.KeyPress
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e})
        Dim sw = Diagnostics.Stopwatch.StartNew()
        Try
            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
#End Region

End Class
