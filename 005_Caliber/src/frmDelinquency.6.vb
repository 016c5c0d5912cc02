' Sends the current delinquency's next notification letter and records the send as a Print action.
' btnSend_Click takes the oldest pending notification or, if the user agrees, the newest printed
' one to resend, and hands it to PrintThisDelinquency. That function saves the delinquency and
' queues a single print job. The print engine then builds documents behind a modal status dialog,
' each with a contact header. Each document can be opened for editing, is archived as a PDF
' (merged with a statement when collating), and is emailed and/or printed by the delivery method
' in its header. Per-contact outcomes collect into a SendLetterResult list shown as a report,
' after which btnSend_Click saves the new action and refreshes the actions list and follow-up
' label.
Imports Caliber.Base
Imports AlmeVo.Extensions
Imports Serilog
Partial Public Class frmDelinquency
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

#End Region

#Region "Delinquency Notifications"

    ''' <summary>
    ''' Returns without changes when nothing is pending and the user declines, or when no earlier
    ''' printed letter exists. Otherwise, a True result from PrintThisDelinquency adds a new Print
    ''' action at the front of mCurDelinquency.Actions.
    ''' </summary>
    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        Using _MTL = Serilog.Log.ForContext(Of Extensions.MethodTimeLogger).ForContext("Caller", "Toolboxes.Delinquency Viewer.Delinquency.Send Letter").MeLogger(, New Dictionary(Of String, Object) From {{"sender", sender}, {"e", e}})
            Dim da As Common_Objects.DelinquencyAction
            Dim delActions As Common_Objects.DelinquencyAction
            ' Marks a resend of an already printed letter. It is passed ByRef as bReprinted, so
            ' PrintThisDelinquency may overwrite it before the "Resent" or "Sent" wording is
            ' chosen.
            Dim bIsLateLetter As Boolean = False

            Try
                'If the pending item was a notification, print it again.
                delActions = GetReadyToPrintDelinquencyAction() 'must start with a pending notification  Get the oldest pending notification 
                If IsNothing(delActions) Then
                    If MsgBox("There is not a pending letter.  Do you want to resend the last notification letter?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Resend Previous Letter") = MsgBoxResult.Yes Then
                        delActions = GetLastPrintDelinquencyAction() ' Get the newest 'print' action
                        If IsNothing(delActions) Then
                            MsgBox("Unable to resend the last notification letter.  To resend a letter, try going to the Actions/Notifications tab and right-click on a sent letter for more options.", MsgBoxStyle.Exclamation, "Resend Letter Failed")
                            Exit Sub
                        End If
                        ' Resend path: the action text below says "Resent" unless
                        ' PrintThisDelinquency resets this flag.
                        bIsLateLetter = True
                    Else
                        Exit Sub
                    End If
                End If

                ' Receives the message shown if saving the new action fails.
                Dim originID As String = ""
                ' Passed ByRef through PrintThisDelinquency to the archive call, so the new
                ' action's PDocID is whatever that call leaves in it, or 0 if it is never reached.
                Dim pdocID As Integer = 0

                ' The labels and email arguments are literal False; nothing is read back from the
                ' email flag.
                If PrintThisDelinquency(delActions, Now, False, False, bIsLateLetter, pdocID) Then
                    ' A fresh action is built for the same stage and template as the action just
                    ' sent, rather than changing that action.
                    da = New Common_Objects.DelinquencyAction(mCurDelinquency.DelinquencyID)
                    If bIsLateLetter = True Then
                        da.Action = "Resent '" & delActions.TemplateName & "' letter."
                    Else
                        da.Action = "Sent '" & delActions.TemplateName & "' letter."
                    End If

                    da.ActionDate = Now
                    da.ActionType = AlmeVo.Enums.DelinquencyActions.Print
                    da.StageID = delActions.StageID
                    da.TemplateID = delActions.TemplateID
                    da.TemplateName = delActions.TemplateName
                    da.PDocID = pdocID
                    If Not (da.Save(originID, Globals.DT)) Then
                        MsgBox(originID, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    End If
                    ' Index 0 puts the new action first in the in-memory list before the actions
                    ' are reloaded.
                    mCurDelinquency.Actions.Insert(0, da)
                    ' Persists the delinquency now that it carries the new action.
                    SaveDelinquency(False)
                    LoadActions()

                    'update the Last Notification date and let the user know what it is
                    LastNotificationDate = GetLastNotificationDateAndSetNextAction()
                    ' bLastNotificationExists is read right after
                    ' GetLastNotificationDateAndSetNextAction, so this check must stay after that
                    ' call. With no prior notification the label shows "Now".
                    If bLastNotificationExists = True Then
                        Me.lblFollowUpDate.Text = Me.dpNextFollowUpDate.Value.ToShortDateString

                    Else
                        Me.lblFollowUpDate.Text = "Now"
                    End If

                    Me.chkPrint.Checked = False

                End If


            Catch ex As Exception
                ' Logs the fault on the method timer and rethrows, so the caller still sees the
                ' exception.
                _MTL.Fault(ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Returns True once letters are generated and the send loop runs, even if some emails or
    ''' prints fail. Returns False on Cancel, when no documents are generated, or when preparation
    ''' fails. When PreviouslyPrinted reports True, nothing is built here and both the result and
    ''' bReprinted take bHadErrors. statementPDFsByContact maps contact IDs to statement PDFs used
    ''' for collation.
    ''' </summary>
    Private Function PrintThisDelinquency(ByVal da As Common_Objects.DelinquencyAction, ByVal ActionDate As Date, ByVal PrintLabels As Boolean, ByRef bEmail As Boolean, ByRef bReprinted As Boolean, ByRef pDocID As Integer, Optional statementPDFsByContact As Dictionary(Of Integer, String) = Nothing) As Boolean
        Using _MTL = Serilog.Log.ForContext(Of Extensions.MethodTimeLogger).ForContext("Caller", "Toolboxes.Delinquency Viewer.Delinquency").MeLogger(, New Dictionary(Of String, Object) From {{"da", da}, {"ActionDate", ActionDate}, {"PrintLabels", PrintLabels}, {"bEmail", bEmail}, {"bReprinted", bReprinted}, {"pDocID", pDocID}, {"statementPDFsByContact", statementPDFsByContact}})
            Dim OriginID As String = ""

            Dim bHadErrors As Boolean = False
            ' Chosen at most once per call from the print dialog and reused for later documents;
            ' stays empty while the user cancels the dialog.
            Dim destPrinter As String = ""
            Dim pMethod As Common_Objects.SendLetterResult
            ' Collects one result per contact and delivery method; this list feeds the results
            ' report.
            Dim printArray As New List(Of Common_Objects.SendLetterResult)

            ' Captured before any print dialog can change pd, so PrintRTFDocument gets both the
            ' printer in effect at entry and the chosen one.
            Dim defaultPrinter As String = pd.PrinterSettings.PrinterName

            ' Persists the form's delinquency before the letter is generated from it.
            SaveDelinquency(False)
            ' If an error is gotten while attempting to create the letter then errRTFMergeDoc is returned
            Dim errRTFMergeDoc As ArrayList = Nothing

            ' PreviouslyPrinted fills bHadErrors ByRef; only a False result goes on to build a new
            ' letter.
            If PreviouslyPrinted(da.TemplateID, mCurDelinquency.DelinquencyID, AlmeVo.Enums.ObjectTypes.Delinquency, bHadErrors, True, Nothing, errRTFMergeDoc) = False Then
                Dim pJob As New Common_Objects.PrintLetterJobItem
                ' Cleared so the print engine works on this one job only.
                pjItems.Clear()

                'Create a new print letter job item
                pJob.JobItemType = AlmeVo.Enums.ObjectTypes.Delinquency
                pJob.ID = da.DelinquencyID
                pJob.ActionID = da.DelinquencyActionID
                pJob.TemplateID = da.TemplateID
                pJob.AsOfDate = ActionDate
                pJob.TAcctID = mCurDelinquency.TacctID
                pJob.SendToAllAddressess = da.SendToAllUnitAddressess1
                pJob.CollateStatementsAndLetters = da.CollateStatementsAndLetters1
                pJob.StatementPDFsByContactID = statementPDFsByContact
                pJob.MailingType = da.MailingType
                pJob.OverrideMailMatrix = da.OverrideMailMatrix
                pjItems.Add(pJob)

                'Use the print engine to create the RTF and PDF files
                pe = New CaliberPrinting.PrintEngine()
                ' pe.Documents and bPrintPrepSuccess are read only after the modal status dialog
                ' returns, so preparation on the worker must finish and set them before the dialog
                ' closes.
                bwPrepPrinting = New System.ComponentModel.BackgroundWorker
                bwPrepPrinting.RunWorkerAsync()
                fStatus = New Common_Objects.frmStatus("Preparing to send this delinquency letter.")
                fStatus.ShowDialog()
                If bPrintPrepSuccess = True Then
                    If pe.Documents.Count > 0 Then
                        ' MsgBoxStyle.OkCancel (1) Or AbortRetryIgnore (2) gives 3, the
                        ' YesNoCancel value, so the buttons are Yes, No and Cancel. Yes opens each
                        ' letter for editing, No sends without viewing, and Cancel stops.
                        Dim msg As MsgBoxResult = MsgBox("There " & IIf(pe.Documents.Count = 1, "was ", "were ") & pe.Documents.Count & " letter" & IIf(pe.Documents.Count = 1, "", "s") & " generated for this delinquency.  Would you like to View/Edit " & IIf(pe.Documents.Count = 1, "this", "these") & " letter" & IIf(pe.Documents.Count = 1, "", "s") & " now?", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore, "View/Edit Letter" & IIf(pe.Documents.Count = 1, "", "s"))
                        ' Cancel returns before anything is archived, emailed or printed.
                        If Not msg = MsgBoxResult.Cancel Then
                            'Set the various objects and properties that the Letter Object uses
                            Dim pDocCount As Integer = 0
                            ' pDocCount counts documents in engine order so the nth document can
                            ' be paired with the nth job address.
                            For Each printDoc As CaliberPrinting.PrintDocument In pe.Documents
                                Dim RTF As String = System.IO.File.ReadAllText(printDoc.FilePathRTF)
                                Dim bPrintError As Boolean = False
                                Dim pd_ErrString As String = ""
                                Dim origDocPath As String = printDoc.FilePathRTF
                                Dim fromDocPath As String = printDoc.FilePathPDF
                                Dim contactID As Integer
                                Dim ContactType As AlmeVo.Enums.ObjectTypes = AlmeVo.Enums.ObjectTypes.Obligation
                                Dim ContactItemDM As AlmeVo.Enums.DeliveryMethods
                                ' The hidden header is the text up to the first "}". For example,
                                ' "{\rtf1\v{123|5|2|77}" becomes "123|5|2|77" and splits into
                                ' contact 123, type 5, delivery method 2 and PM 77. An RTF with no
                                ' "}" makes IndexOf return -1, and Substring then throws.
                                Dim ContactItems() As String = RTF.Substring(0, RTF.IndexOf("}")).Replace("{\rtf1\v{", "").Replace("}", "").Split("|")
                                ' With fewer than four fields the defaults stand: contactID 0,
                                ' ContactType Obligation, and ContactItemDM at its zero value.
                                If ContactItems.Length >= 4 Then
                                    contactID = CInt(ContactItems(0))
                                    ContactType = CInt(ContactItems(1))
                                    ContactItemDM = CInt(ContactItems(2))
                                    Dim ContactItemPM = CInt(ContactItems(3))
                                End If
                                'Newest use of the PM section is to show the Obligation ID that this statement was generated for.
                                'Later this may be used to determine if we should look at the override email on the letter (which could be set in addition to the coded email)
                                'OR to determine which eStatement will be merged with a Letter.
                                'Display the final document for this contact with contactID
                                If msg = MsgBoxResult.Yes Then
                                    ' Only a Yes answer opens the editor. A failed edit stores its
                                    ' message and blocks archiving, sending and printing for this
                                    ' document.
                                    If Not ViewEditDocument(printDoc.FilePathRTF, OriginID) Then
                                        bPrintError = True
                                        pd_ErrString = OriginID
                                    Else
                                        RTF = System.IO.File.ReadAllText(printDoc.FilePathRTF)
                                    End If
                                End If

                                'Save the document to the archive
                                If bPrintError = False Then
                                    fromDocPath = printDoc.FilePathPDF
                                    ' Converts the RTF to a PDF at FilePathPDF. On failure,
                                    ' OriginID holds the reason.
                                    If SaveRTFDocumentAs(printDoc.FilePathRTF, printDoc.FilePathPDF, 2, OriginID) Then
                                        ' Check if appened statement
                                        If pJob.CollateStatementsAndLetters AndAlso pJob.StatementPDFsByContactID IsNot Nothing AndAlso pJob.StatementPDFsByContactID.ContainsKey(contactID) Then
                                            Dim statementPDF As String = pJob.StatementPDFsByContactID(contactID)
                                            Dim mergeError As String = ""
                                            Dim mergeOutputPath As String = MergeLetterAndStatementPDF(printDoc.FilePathPDF, statementPDF, mergeError)
                                            If mergeOutputPath <> "" Then
                                                fromDocPath = mergeOutputPath
                                            Else
                                                bPrintError = True
                                                pd_ErrString = mergeError
                                            End If
                                        End If
                                        ' If the merge failed, fromDocPath is still the plain
                                        ' letter PDF, so that file is archived while bPrintError
                                        ' makes the later steps report the merge error.
                                        Dim f As New System.IO.FileInfo(fromDocPath)
                                        SaveDocToArchive1(f.DirectoryName & "\", f.Name, contactID, AlmeVo.Enums.ObjectTypes.Obligation, da.DelinquencyID, AlmeVo.Enums.ObjectTypes.Delinquency, da.TemplateID, pDocID, OriginID)
                                    Else
                                        bPrintError = True
                                        pd_ErrString = OriginID
                                    End If

                                    'Send an email for this contact
                                    Dim bEmailSendFailed As Boolean = False
                                    ' Email and Both deliveries get an email result, even when an
                                    ' earlier error means no email is sent.
                                    If ContactItemDM = AlmeVo.Enums.DeliveryMethods.Email Or ContactItemDM = AlmeVo.Enums.DeliveryMethods.Both Then
                                        Dim sTo As String = ""
                                        Dim sManagerName As String = ""
                                        Dim sManagerEmail As String = ""
                                        Dim sClientName As String = ""
                                        Dim sFirstName As String = ""

                                        pMethod = New Common_Objects.SendLetterResult(AlmeVo.Enums.ObjectTypes.Obligation, contactID)
                                        Dim attachPath As List(Of String) = New List(Of String) From {fromDocPath}
                                        pMethod.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.Email

                                        ' Earlier failures are recorded against the email without
                                        ' trying to send.
                                        If bPrintError = True Then
                                            pMethod.Success = False
                                            pMethod.FailReason = pd_ErrString
                                        Else
                                            'Ideally this should get the recipient and who the letter is addressed to BEFORE it is mailed. 
                                            'We could do another merge fields replacement for the body of the email after applying the stock coded email addresses 
                                            'and then get all of the information right here.
                                            GetDelinquencyEmailParameters(ContactType, contactID, mCurDelinquency.ClientID, mCurDelinquency.GroupID, sTo, sFirstName, sManagerName, sManagerEmail, sClientName)

                                            pMethod.Address = sTo
                                            Dim sEmail As New EmailLibrary.Email(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
                                            ' The newer email path takes a recipient list parsed
                                            ' from the joined address string plus attachment and
                                            ' field-code objects; the older SendEmail takes the
                                            ' raw strings.
                                            If EmailLibrary.Email.IsEmailBeta(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)) Then
                                                Dim recipients As List(Of String) = SharedObjects.EmailRecipientList.FromJoined(sTo)
                                                Dim attachments As List(Of CommonClasses.AttachmentHelper) = New List(Of CommonClasses.AttachmentHelper)
                                                For Each attach As String In attachPath
                                                    attachments.Add(New CommonClasses.AttachmentHelper(attach))
                                                Next
                                                ' Work order and violation field codes are replaced
                                                ' with empty text for delinquency letters.
                                                Dim replacements As List(Of EmailLibrary.Classes.FieldCodeHelper) = New List(Of EmailLibrary.Classes.FieldCodeHelper) From {New EmailLibrary.Classes.FieldCodeHelper("[Name]", sFirstName), New EmailLibrary.Classes.FieldCodeHelper("[Manager]", sManagerName), New EmailLibrary.Classes.FieldCodeHelper("[ManagerEmail]", sManagerEmail), New EmailLibrary.Classes.FieldCodeHelper("[ClientName]", sClientName), New EmailLibrary.Classes.FieldCodeHelper("[WONum]", ""), New EmailLibrary.Classes.FieldCodeHelper("[WorkOrderNumber]", ""), New EmailLibrary.Classes.FieldCodeHelper("[ViolationNumber]", "")}
                                                pMethod.Success = sEmail.SendEmail(EmailLibrary.Email.EmailSettingTypes.DelinquencyLetters, False, recipients, Nothing, attachments, "", "", OriginID, replacements, Nothing, False, printDoc.RefType, printDoc.RefID)
                                            Else
                                                pMethod.Success = SendEmail(sTo, sManagerEmail, sManagerName, New ArrayList(), attachPath, EmailFactory.Email.Setting.EmailSettingTypes.DelinquencyLetters, OriginID)
                                            End If
                                            ' For email-only contacts a failed send falls back to
                                            ' printing. For example, "Server unreachable." becomes
                                            ' "Server unreachable (printed instead)." Both
                                            ' contacts already print, so their reason is left as
                                            ' is.
                                            If pMethod.Success = False Then
                                                pMethod.FailReason = OriginID
                                                If ContactItemDM = AlmeVo.Enums.DeliveryMethods.Email Then
                                                    bEmailSendFailed = True
                                                    pMethod.FailReason = IIf(pMethod.FailReason.EndsWith("."), pMethod.FailReason.Substring(0, pMethod.FailReason.Length - 1), pMethod.FailReason) & " (printed instead)."

                                                End If
                                            End If
                                        End If
                                        printArray.Add(pMethod)
                                    End If

                                    'Print the letter
                                    If ContactItemDM = AlmeVo.Enums.DeliveryMethods.Both Or ContactItemDM = AlmeVo.Enums.DeliveryMethods.Print Or (ContactItemDM = AlmeVo.Enums.DeliveryMethods.Email And bEmailSendFailed = True) Then
                                        Dim addr As Common_Objects.SendLetterResult
                                        ' With no job addresses, or more documents than addresses,
                                        ' the result is keyed by contact. Otherwise document n
                                        ' uses address n and the job's recipient; for example,
                                        ' with two addresses, document 2 falls back to the
                                        ' contact.
                                        If pJob.AddressItems.Count = 0 Then
                                            addr = New Common_Objects.SendLetterResult(AlmeVo.Enums.ObjectTypes.Obligation, contactID)
                                        Else
                                            addr = New Common_Objects.SendLetterResult()
                                            If pJob.AddressItems.Count > pDocCount Then
                                                addr.Address = pJob.AddressItems.Item(pDocCount)
                                                addr.Recipient = pJob.Recipient
                                            Else
                                                addr = New Common_Objects.SendLetterResult(AlmeVo.Enums.ObjectTypes.Obligation, contactID)
                                            End If
                                        End If
                                        addr.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.Print

                                        If bPrintError = True Then
                                            addr.Success = False
                                            addr.FailReason = pd_ErrString
                                        Else
                                            Dim bSkippedPrint As Boolean = False
                                            ' The print dialog appears only until a printer is
                                            ' chosen. Cancelling skips this document and leaves
                                            ' destPrinter empty, so the next document asks again.
                                            If destPrinter = "" Then
                                                If pd.ShowDialog() = DialogResult.OK Then
                                                    destPrinter = pd.PrinterSettings.PrinterName
                                                Else
                                                    bSkippedPrint = True
                                                End If
                                            End If

                                            ' A skipped print leaves Success unchanged and records
                                            ' the skip as the fail reason.
                                            If Not bSkippedPrint Then
                                                'Printer was set/chosen, go ahead and the print
                                                addr.Success = PrintRTFDocument(printDoc.FilePathRTF, defaultPrinter, destPrinter, OriginID)
                                                If addr.Success = False Then
                                                    addr.FailReason = OriginID
                                                End If
                                            Else
                                                'User skipped the print since they did not choose a default printer
                                                addr.FailReason = "User skipped the printing of this letter"
                                            End If
                                        End If
                                        printArray.Add(addr)
                                    End If
                                End If
                                ' Advances for every document, including ones neither emailed nor
                                ' printed, so address pairing stays aligned with engine order.
                                pDocCount = pDocCount + 1
                            Next
                        Else
                            ''***********************************
                            Return 0 'User pressed cancel
                            ''***********************************
                        End If
                        ' Unchecks the print box once the send loop is done.
                        Me.chkPrint.Checked = False
                        ' The report is offered only if at least one email or print result was
                        ' recorded.
                        If printArray.Count > 0 Then
                            If MsgBox("The 'Send Delinquency Letter' function is complete.  Would you like to see the results?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Success: View Results") = MsgBoxResult.Yes Then
                                RunSendLetterReport(printArray, da.TemplateName)
                            End If
                        End If
                        ' True here means the loop ran; individual failures show only in the
                        ' report.
                        Return True
                    Else
                        'There are no print path returned
                        MsgBox("A letter was not generated for this delinquency.", MsgBoxStyle.Exclamation, "No Letters Generated")
                        Return False
                    End If
                Else
                    ' Preparation failed, so nothing was sent and the caller adds no action.
                    MsgBox(OriginID, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Return False
                End If
            End If
            ' Reached only when PreviouslyPrinted returned True. bHadErrors becomes both the
            ' reprint flag and the result.
            bReprinted = bHadErrors
            If bReprinted = False Then
                Return False
            End If
            Return True
        End Using
    End Function

#End Region

End Class
