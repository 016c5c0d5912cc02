' Runs the letter-sending form's actions: column configuration, reordering of the insert list,
' sending letters, exporting to Excel, closing and resizing. Sending follows a fixed order.
' btnSend_Click gathers the checked grid rows into recipients and sets the bContacts,
' bClientContacts and bVendors flags. It then starts bwPrep, whose DoWork reads those shared
' fields and fills cppe with documents while a modal status form holds the click handler. Once
' that form closes, the handler reads bPrintJobCancelled and cppe to save, print, email, attach
' and label the results. Every handler logs its entry, its elapsed time and any fault, then
' rethrows the fault.
Imports System.ComponentModel
Imports APVBCheckPrinting
Imports Common_Objects.ColumnSettings
Imports CaliberPrinting
Imports SharedObjects
Imports Caliber.Validation
Imports Common_Objects
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo
Imports AlmeVo.Enums
Imports System.Reflection
Imports CaliberData
Imports EmailLibrary.Email
Imports EmailFormsLibrary.Forms

Partial Public Class frmSendLetter2
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds a ColSetting for each grid column other than colSelect, sorts the list with ColSorter
    ''' and passes it to the column-order dialog; on OK the dialog's result replaces mColSett, is
    ''' saved and applied, and on any other result the layout is left as it was.
    ''' </summary>
    Private Sub pbConfigure_Click(sender As Object, e As EventArgs) Handles pbConfigure.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter", False)
        Dim stpwatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim ColSetts As New ArrayList
            Dim col As DataGridViewColumn
            For Each col In dgMain.Columns
                ' colSelect is the only column left out, so the dialog never offers it for hiding
                ' or reordering.
                If col IsNot colSelect Then
                    Dim cs As New Common_Objects.ColumnSettings.ColSetting
                    cs.ColumnName = col.Name
                    cs.DisplayName = col.HeaderText
                    cs.DisplayIndex = col.DisplayIndex
                    cs.Visible = col.Visible
                    ColSetts.Add(cs)
                End If
            Next
            ColSetts.Sort(New ColSorter)
            Dim frm As New frmColumnOrder(ColSetts)
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' mColSett is replaced before SaveSettings and SetColumns are called, in that
                ' order.
                mColSett = frm.ColSett
                SaveSettings()
                SetColumns()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwatch.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected insert up one place by removing it and inserting it again one index
    ''' lower, then reselects it; for example, with A,B,C and B at index 1, removal gives A,C,
    ''' inserting at 0 gives B,A,C, and index 0 is selected; btnSend_Click passes the inserts on in
    ''' this list order.
    ''' </summary>
    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter", False)
        Dim stpwatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim indx As Integer = lstInserts.SelectedIndex
            Dim sel As String = lstInserts.SelectedItem
            ' Remove works by value, so the item's old index is captured first to compute the new
            ' position.
            lstInserts.Items.Remove(sel)
            lstInserts.Items.Insert(indx - 1, sel)
            lstInserts.SelectedIndex = indx - 1
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwatch.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of btnUp_Click: with A,B,C and A at index 0, removal gives B,C, inserting at 1 gives
    ''' B,A,C, and index 1 is selected.
    ''' </summary>
    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter", False)
        Dim stpwatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim indx As Integer = lstInserts.SelectedIndex
            Dim sel As String = lstInserts.SelectedItem
            lstInserts.Items.Remove(sel)
            lstInserts.Items.Insert(indx + 1, sel)
            lstInserts.SelectedIndex = indx + 1
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwatch.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    ''' <summary>
    ''' Collects the checked recipients, gathers email settings when any recipient gets email,
    ''' prepares documents on bwPrep behind a modal status form, and then saves, merges, prints,
    ''' transmits, attaches and labels according to the form's check boxes.
    ''' </summary>
    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter.Send", True)
        Dim stpwatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim tmplatename As String = ""
            Dim bEmails As Boolean = False
            Dim printer As String = PrintDialog1.PrinterSettings.PrinterName
            Dim inserts As New List(Of String)
            ' Shared state from an earlier send is cleared here because bwPrep_DoWork reads
            ' recipients and the three recipient-type flags directly.
            arAddressesForLabels.Clear()
            recipients.Clear()
            EmptyTempFolder()
            bContacts = False
            bClientContacts = False
            bVendors = False
            listResults.Clear()

            'validation
            If IsValidated() = False Then Exit Sub

            ' The template name is reused as the default attachment name and as the start of the
            ' merged file's name.
            tmplatename = cboTemplates.SelectedItem.ToString
            For Each insrt As String In lstInserts.Items
                inserts.Add(insrt)
            Next
            Dim cntct As PrintRecipient
            Dim contact As SendLetterRecipient
            ' A row is sent only when its first cell holds True, and its Tag must hold the
            ' SendLetterRecipient the row was built from.
            For Each row As DataGridViewRow In dgMain.Rows
                If row.Cells(0).Value = True Then
                    cntct = New PrintRecipient
                    contact = CType(row.Tag, SendLetterRecipient)
                    cntct.RecipientID = contact.RefID
                    cntct.Recipient = contact.DisplayName
                    cntct.ClientID = contact.ClientID
                    ' The three flags record which kinds of recipient are present and are handed
                    ' to PreparePrintJob_Miscellaneous; a RefType other than these three sets no
                    ' flag and leaves RecipientType as the new object has it.
                    Select Case contact.RefType
                        Case ObjectTypes.Contact
                            bContacts = True
                            cntct.RecipientType = ObjectTypes.Contact
                        Case ObjectTypes.ClientContact
                            bClientContacts = True
                            cntct.RecipientType = ObjectTypes.ClientContact
                        Case ObjectTypes.Vendor
                            bVendors = True
                            cntct.RecipientType = ObjectTypes.Vendor
                    End Select
                    cntct.TemplateID = DirectCast(cboTemplates.SelectedItem, Template).TemplateID
                    cntct.ContextType = PrintContextTypes.PrintFromMiscellaneous
                    cntct.ContextID = 0

                    '-- determine if there is an override versus the src selection,
                    Select Case row.Cells(colDeliverBy.Index).Value.ToString.ToUpper
                        Case "MAIL"
                            cntct.DeliveryMethod = DeliveryMethods.Mail
                        Case "EMAIL"
                            cntct.DeliveryMethod = DeliveryMethods.Email
                            bEmails = True
                        Case "BOTH"
                            cntct.DeliveryMethod = DeliveryMethods.Both
                            bEmails = True
                        Case Else
                            cntct.DeliveryMethod = DeliveryMethods.None
                    End Select

                    cntct.Address = contact.MailingAddress

                    'only add this contact if we have a valid delivery method
                    If cntct.DeliveryMethod <> DeliveryMethods.None Then recipients.Add(cntct)
                End If
            Next


            ' Stays Nothing when no recipient gets email, and is passed on as Nothing to the print
            ' and transmit calls.
            Dim override As AlertEmailOverride = Nothing

            '-- if any email notifications are being sent, go see if an email template override 
            '   is unique for the selected letter, if so, prompt for the override (and reset the deliverables from email to mail if necessary, and email failure detected)...
            If bEmails = True Then

                Dim cp As New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr)
                ' There are two ways to gather the email settings: a saved email setting chosen in
                ' frmEmailSettings, or a local SMTP check followed by
                ' frmEmailSettingsForMiscLetters.
                If IsEmailBeta(cp) Then

                    Dim frm As New EmailFormsLibrary.Forms.frmEmailSettings(cp, False, True, EmailSettingTypes.MiscellaneousLetters)
                    If frm.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

                    override = New AlertEmailOverride()
                    ' The from address is built by joining the setting's FromEmail and FromDomain
                    ' parts directly.
                    override.FromAddress = frm.SelectedEmailSetting.FromEmail & frm.SelectedEmailSetting.FromDomain
                    override.FromName = frm.SelectedEmailSetting.FromDisplayName
                    override.ReplyToAddress = frm.SelectedEmailSetting.ReplyToEmail
                    override.ReplyToDisplayName = frm.SelectedEmailSetting.ReplyToDisplayName
                    override.CCAddress = frm.SelectedEmailSetting.CcAddressString
                    override.Subject = frm.SelectedEmailSetting.Subject
                    override.Body = frm.SelectedEmailSetting.Body
                    Dim rplyAttchmnt As String

                    ' The prompt offers the template name as its default; an empty answer gives an
                    ' empty attachment name, and unlike the other path no ".pdf" is added here.
                    rplyAttchmnt = DevExpress.XtraEditors.XtraInputBox.Show("Please enter the name of the primary email attachment:", "Attachment Name", tmplatename)
                    If Not String.IsNullOrEmpty(rplyAttchmnt) = True Then
                        override.PrimaryAttachmentName = rplyAttchmnt
                    Else
                        override.PrimaryAttachmentName = ""
                    End If

                Else
                    'determine if SMTP server has been configured...
                    If GetLocalSMTPServer() = "" Then
                        ' With no local SMTP server, Yes carries on and turns every Email or Both
                        ' recipient into Mail only, so Both recipients lose their email copy; any
                        ' other answer abandons the send.
                        If MsgBox("Emails will fail because you haven't configured your SMTP Server setting (and credentials) in your Local Email Settings (see 'Tools' menu).  Please select one of the following options:" & vbCrLf & vbCrLf & "    Click 'Yes' to continue, but have these email recipients receive this letter by mail instead, or" & vbCrLf & "    Click 'No' to cancel.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Email Failure Alert") <> MsgBoxResult.Yes Then Exit Sub
                        For Each r As PrintRecipient In recipients
                            If r.DeliveryMethod = DeliveryMethods.Email Or r.DeliveryMethod = DeliveryMethods.Both Then
                                r.DeliveryMethod = DeliveryMethods.Mail
                            End If
                        Next
                    End If

                    '-- now prompt for the override...
                    Dim eFrm As New frmEmailSettingsForMiscLetters(Functions.GetManagerName(curClientID), tmplatename)
                    If eFrm.ShowDialog = DialogResult.Cancel Then Exit Sub

                    override = New AlertEmailOverride()
                    override.FromAddress = eFrm.txtFrom.Text
                    override.FromName = eFrm.txtDisplay.Text
                    override.CCAddress = eFrm.txtCC.Text
                    override.Subject = eFrm.txtSubject.Text
                    override.Body = eFrm.txtBody.Text
                    ' ".pdf" is appended unless the name already ends with it in any case:
                    ' "Letter" becomes "Letter.pdf", while "Letter.PDF" is kept as it is.
                    override.PrimaryAttachmentName = eFrm.txtAttachmentName.Text & IIf(eFrm.txtAttachmentName.Text.ToLower.EndsWith(".pdf") = False, ".pdf", "")

                End If

            End If

            ' A new PrintEngine is created for each send, so its Documents hold only this send's
            ' output.
            cppe = New PrintEngine

            'set up processing thread
            bwPrep = New System.ComponentModel.BackgroundWorker
            bwPrep.WorkerReportsProgress = True
            bwPrep.WorkerSupportsCancellation = True
            bwPrep.RunWorkerAsync()

            'set-up status form
            fStatus = New frmStatus("Preparing the print job.", True, True, False)
            fStatus.ShowDialog()

            'if user clicked cancel, then exit this sub before generating printjob
            If bPrintJobCancelled = False Then

                Dim extraError As String = ""

                ' If no documents were produced, nothing is saved or sent and only the error
                ' message is shown.
                If cppe.Documents.Count > 0 Then
                    Dim SaveFormat As Enums.DocumentMergeTypes

                    ' Index 0, 1 and 2 of cboSaveFormat map to Word, HTML and PDF.
                    Select Case cboSaveFormat.SelectedIndex
                        Case 0
                            SaveFormat = Enums.DocumentMergeTypes.Word
                        Case 1
                            SaveFormat = Enums.DocumentMergeTypes.HTML
                        Case 2
                            SaveFormat = Enums.DocumentMergeTypes.Pdf
                    End Select

                    Dim result As Boolean = True
                    ' Documents are merged into one file only when that box is checked and the
                    ' format is not PDF; the edit step is skipped when the edit box is unchecked;
                    ' a False return skips every step up to ShowResults.
                    If cppe.EditAndSaveDocuments(chkSaveToOneDocument.Checked And SaveFormat <> Enums.DocumentMergeTypes.Pdf, Not chkEditBeforeSending.Checked, True) Then
                        '-- user has CLICKED 'YES' to Saving the Merged Document
                        If (chkSaveToOneDocument.Checked And Not chkSaveOnly.Checked) Or Not chkSaveToOneDocument.Checked Then
                            '-- user is creating individual documents, or merging without saving only, prompt to print and transmit...
                            result = cppe.PrintAndTransmitDocuments(gMgmtCO.UseWordPrintDialog, override, inserts, chkSaveToOneDocument.Checked, Nothing)
                        ElseIf chkSaveToOneDocument.Checked And chkSaveOnly.Checked And chkSendEmails.Checked Then
                            '-- user is merging to save only and sending emails (no print engine access)...
                            result = cppe.TransmitDocuments(override, inserts)
                        ElseIf chkSaveToOneDocument.Checked And chkSaveOnly.Checked Then
                            '-- user is merged to save only, they don't want to go to print engine, but we need to mark everything as success...
                            cppe.MarkAllSuccessful()
                        End If

                        '-- will attach documents to each recipient record if requested by the user...
                        If result = True And chkAttachDoc.Checked Then
                            cppe.AttachDocumentsToRecipientRecords()
                        End If

                        If chkSaveToOneDocument.Checked And result = True Then
                            If chkPrintBatch.Checked = False Then
                                ' The merged file is named from the template name, a space and
                                ' today's date as month-day-year with dashes.
                                If cppe.MergeDocuments(SaveFormat, chkAll.Checked, tmplatename & " " & Date.Today.ToString("MM-dd-yyyy"), Nothing) Then
                                    If chkSaveOnly.Checked Then
                                        ' The warning about edits not flowing back is left off for
                                        ' PDF output.
                                        If MsgBox("Would you like to view this document?" & IIf(SaveFormat <> Enums.DocumentMergeTypes.Pdf, vbCrLf & vbCrLf & "Please keep in mind that any edits you make to this document will not be reflected back into Caliber.", ""), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "View Document") = MsgBoxResult.Yes Then
                                            officeApplication = Nothing
                                            ' The path is wrapped in quotes so that a path
                                            ' containing spaces opens as a single argument.
                                            System.Diagnostics.Process.Start("""" & cppe.MergedFilePath & """")
                                        End If
                                    End If
                                Else
                                    ' A failed merge with no merged path but with attachment
                                    ' requested explains that letters were still attached; for one
                                    ' document the text reads "recipient's record", otherwise
                                    ' "recipients' records".
                                    If cppe.MergedFilePath = "" And chkAttachDoc.Checked Then
                                        extraError = "User cancelled saving the merged document, but letters were attached to the recipient" & IIf(cppe.Documents.Count = 1, "'s record.", "s' records.")
                                    End If
                                End If

                            Else
                                ' The batch merge is capped by mMaxPrintJobItemCount and, when it
                                ' succeeds, opens the merged file without asking first.
                                If cppe.MergeMiscBatchDocuments(SaveFormat, chkAll.Checked, mMaxPrintJobItemCount) Then
                                    officeApplication = Nothing
                                    System.Diagnostics.Process.Start("""" & cppe.MergedFilePath & """")
                                End If
                            End If
                        End If
                        ' The label dialog is offered only after a successful send, and cancelling
                        ' it produces no labels.
                        If chkPrintLabels.Checked And result = True Then
                            Dim frm As New frmSimpleLabelOptions

                            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                                cppe.GenerateAddressLabels(frm.LabelSet)
                            End If
                        End If
                    End If
                    ' Results are shown whenever documents exist, even if EditAndSaveDocuments
                    ' returned False.
                    cppe.ShowResults("Send Letter", extraError, False, False)
                Else
                    MsgBox("Unspecified error: No letters have been created.", MsgBoxStyle.Exclamation, "No Letters Generated")
                End If

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwatch.ElapsedMilliseconds, "Data Hierarchy.Send Letter.Send")
        End Try
    End Sub

    ''' <summary>
    ''' Optionally edits and saves the column prefixes, where cancelling abandons the export, then
    ''' runs bwExport behind a modal status form; bExportCanceled is reset before each run.
    ''' </summary>
    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter", False)
        Dim stpwtch As Stopwatch = Stopwatch.StartNew
        Try
            If chkShowColumnPrefixOptions.Checked Then
                LoadColumnPrefixes()
                Dim frm As New frmColumnPrefixes(ColumnPrefixes)
                If frm.ShowDialog = DialogResult.Cancel Then Exit Sub
                SaveColumnPrefixes()
            End If

            bwExport = New BackgroundWorker()
            bwExport.WorkerSupportsCancellation = True
            bwExport.WorkerReportsProgress = True
            bExportCanceled = False
            bwExport.RunWorkerAsync()
            fStatus = New frmStatus("Exporting data to Excel", True, True, False)
            fStatus.ShowDialog()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpwtch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwtch.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    ''' <summary>
    ''' The form is closed first and then disposed.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter", False)
        Dim stpwtch As Stopwatch = Stopwatch.StartNew
        Try
            Me.Close()
            Me.Dispose()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpwtch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwtch.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    '=========================================================================================
    'this sub traps for when the resizing of the form has ended
    'it refreshes the form
    Private Sub frmSendLetter2_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter", False)
        Dim stpwtch As Stopwatch = Stopwatch.StartNew
        Try
            Me.Refresh()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpwtch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwtch.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread: it prepares the job from the shared recipients and flags, then
    ''' generates the documents, and posts status text between steps.
    ''' </summary>
    Private Sub bwPrep_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwPrep.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter.Send", False)
        Dim stpwatch As Stopwatch = Stopwatch.StartNew
        Try
            ' The flag is reset at the start of each run, so only a cancel or failure during this
            ' run stops btnSend_Click from producing output.
            bPrintJobCancelled = False

            If cppe.PreparePrintJob_Miscellaneous(recipients, bContacts, bClientContacts, bVendors) Then
                ' The flag is checked between steps, so a cancel during preparation skips document
                ' generation.
                If bPrintJobCancelled = False Then
                    bwPrep.ReportProgress(0, "Generating documents." & vbCrLf & vbCrLf & "Please wait...")
                    If cppe.GenerateMiscellaneousDocuments(Nothing) Then
                        If bPrintJobCancelled = False Then
                            bwPrep.ReportProgress(0, "Document generation completed." & vbCrLf & vbCrLf & "Please wait...")
                        End If
                    End If
                End If
            Else
                ' A failed preparation sets the cancelled flag, so btnSend_Click skips all output;
                ' a failed generation does not set it and is instead caught by the Documents.Count
                ' check.
                MsgBox("The preparation of this print job failed.", MsgBoxStyle.Exclamation, "Print Job Failed")
                bPrintJobCancelled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwatch.ElapsedMilliseconds, "Data Hierarchy.Send Letter.Send")
        End Try
    End Sub

    ''' <summary>
    ''' Raised on the form's thread by BackgroundWorker; the percentage is always 0 here, so only
    ''' the text in UserState is copied into the status form's label.
    ''' </summary>
    Private Sub bwPrep_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwPrep.ProgressChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Data Hierarchy.Send Letter", False)
        Dim stpwatch As Stopwatch = Stopwatch.StartNew
        Try
            fStatus.lblMessage.Text = e.UserState.ToString
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stpwatch.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

End Class
