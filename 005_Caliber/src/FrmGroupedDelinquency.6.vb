' Generates, reviews, archives and delivers delinquency letters for the grouped delinquency form,
' and reprints earlier letters or statements chosen in its action grid. PrintThisDelinquency
' builds one print job item and starts bwPrepPrinting. The worker's DoWork generates documents
' into pe while a modal frmStatus blocks the UI until RunWorkerCompleted closes it. The shared
' fields pjItems, pe, bPrintPrepSuccess and mPrintPrepErrMsg carry the job and its outcome between
' the UI thread and the worker, so they are set before RunWorkerAsync and read only after the
' dialog returns. Each generated RTF is then converted to PDF, archived, emailed and/or printed,
' and each delivery attempt is collected for a results report. The reprint menu handler finds the
' clicked action, either reruns PrintThisDelinquency or reconstitutes a statement, and records a
' new action.
Imports Caliber.Common_Objects
Imports Caliber.Constants
Imports CaliberPrinting
Imports Common_Objects
Imports DevExpress.XtraGrid.Views.Base
Imports AlmeVo
Imports AlmeVo.Enums
Imports LoggingService
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection

Partial Public Class FrmGroupedDelinquency
    Inherits DevExpress.XtraEditors.XtraForm

    ' Error text left by the print preparation worker, shown once the status dialog has closed.
    Private mPrintPrepErrMsg As String = ""



#Region "Print preparation"

    ''' <summary>
    ''' Returns True when the user chose Yes or No for the generated letters, even if single
    ''' deliveries failed, or when the document was already printed and bPrintedBefore came back
    ''' set. Returns False on Cancel, on zero documents, on a generation failure, or on an already
    ''' printed document that was not flagged. bReprinted is assigned only in the already-printed
    ''' branch, and pDocID is handed to SaveDocToArchive1 for each archived letter.
    ''' </summary>
    Private Function PrintThisDelinquency(da As Common_Objects.DelinquencyAction, ActionDate As DateTime, PrintLabels As Boolean, ByRef bEmail As Boolean, ByRef bReprinted As Boolean,
                                          ByRef pDocID As Integer, AllowCreateNew As Boolean, Optional statementPDFsByContact As Dictionary(Of Integer, String) = Nothing) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {da, ActionDate, PrintLabels, bEmail, bReprinted, pDocID, AllowCreateNew, statementPDFsByContact}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try


            Dim RTFPath As String
            Dim PDFPath As String
            Dim ViewErrMsg As String
            Dim bPrintedBefore As Boolean
            Dim currPrinter As String
            Dim PrinterName As String


            ViewErrMsg = ""
            bPrintedBefore = False
            currPrinter = ""
            Dim sendLetterResults As New List(Of Common_Objects.SendLetterResult)
            ' Captured before pd.ShowDialog can change the settings, and passed to
            ' PrintRTFDocument alongside the printer the user picks later.
            PrinterName = pd.PrinterSettings.PrinterName
            'Check for printed Already.  If printed already, ask user if they want to reprint and grab the records only.


            SaveDelinquency(False)

            ' When PreviouslyPrinted returns True, no documents are generated and the result comes
            ' from bPrintedBefore in the Else branch. Otherwise a fresh single-item job is built
            ' for this delinquency action.
            If Not Functions.PreviouslyPrinted(da.TemplateID, da.DelinquencyID, 47, bPrintedBefore, AllowCreateNew) Then
                Dim JItem As New PrintLetterJobItem
                ' pjItems is read by the worker thread, so clearing it makes the job hold only
                ' this delinquency's item.
                pjItems.Clear()

                JItem.JobItemType = 47
                JItem.ID = da.DelinquencyID
                JItem.ActionID = da.DelinquencyActionID
                JItem.TemplateID = da.TemplateID
                JItem.AsOfDate = ActionDate
                JItem.TAcctID = mPrimaryDelinquency.TacctID
                JItem.SendToAllAddressess = da.SendToAllUnitAddressess1
                JItem.CollateStatementsAndLetters = da.CollateStatementsAndLetters1
                ' May be Nothing; the merge step below checks for that before looking up a
                ' contact.
                JItem.StatementPDFsByContactID = statementPDFsByContact
                JItem.MailingType = da.MailingType

                pjItems.Add(JItem)
                ' A new engine per call means pe.Documents holds only this run's output when the
                ' loop below reads it.
                pe = New PrintEngine()


                ' Reset so that a success flag or message left by an earlier run cannot be
                ' mistaken for this run's result.
                bPrintPrepSuccess = False
                mPrintPrepErrMsg = ""
                ' Assigning a new instance to the WithEvents field rebinds the Handles-declared
                ' DoWork and RunWorkerCompleted methods to it.
                bwPrepPrinting = New BackgroundWorker
                bwPrepPrinting.RunWorkerAsync()

                ' ShowDialog blocks here until bwPrepPrinting_RunWorkerCompleted closes fStatus,
                ' so the checks below see the worker's final flag and message.
                fStatus = New frmStatus("Preparing to send this delinquency letter.", True)
                fStatus.ShowDialog()


                If bPrintPrepSuccess Then
                    If pe.Documents.Count > 0 Then

                        Dim ret As MsgBoxResult
                        ' OkCancel (1) Or YesNoCancel (3) gives 3, so the box shows Yes/No/Cancel.
                        ' Yes opens each letter for editing, No sends them as generated, and
                        ' Cancel returns False without sending. With 2 documents the text reads
                        ' "There were 2 letters generated for this delinquency.  Would you like to
                        ' View/Edit these letters now?".
                        ret = MsgBox("There " & IIf(pe.Documents.Count = 1, "was ", "were ") & pe.Documents.Count & " letter" & IIf(pe.Documents.Count = 1, "", "s") &
                                     " generated for this delinquency.  Would you like to View/Edit " & IIf(pe.Documents.Count = 1, "this", "these") & " letter" & IIf(pe.Documents.Count = 1, "", "s") & " now?",
                                     MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "View/Edit Letter" & IIf(pe.Documents.Count = 1, "", "s"))

                        If ret <> MsgBoxResult.Cancel Then

                            For Each doc As PrintDocument In pe.Documents
                                Dim rtfdata As String = File.ReadAllText(doc.FilePathRTF)
                                Dim docViewError As Boolean = False
                                Dim docViewErrorMessage As String = ""
                                Dim PrimaryContactID As Integer
                                Dim deliverMethod As DeliveryMethods
                                RTFPath = doc.FilePathRTF
                                PDFPath = doc.FilePathPDF
                                Dim primaryObjTypeID As ObjectTypes = ObjectTypes.FCTacctID

                                ' The RTF starts with a hidden header group holding contact ID,
                                ' object type, delivery method and header template ID. For text
                                ' beginning "{\rtf1\v{12|3|1|7}", Substring keeps
                                ' "{\rtf1\v{12|3|1|7", the Replace calls leave "12|3|1|7", and
                                ' Split yields four fields. With no "}" IndexOf returns -1 and
                                ' Substring throws; that exception, like a CInt failure below, is
                                ' logged and rethrown by the Catch.
                                Dim payment = rtfdata.Substring(0, rtfdata.IndexOf("}")).Replace("{\rtf1\v{", "").Replace("}", "").Split("|") 'Remove Junk Char
                                'Reset the contactid of the Primary Contact for email
                                If payment.Length >= 4 Then
                                    ' Reached only with at least four fields; otherwise
                                    ' PrimaryContactID stays 0, the object type stays FCTacctID
                                    ' and deliverMethod keeps its default value.
                                    PrimaryContactID = CInt(payment(0))
                                    primaryObjTypeID = CInt(payment(1))
                                    deliverMethod = CInt(payment(2))
                                    Dim headerTemplateID As Integer = CInt(payment(3))
                                End If

                                ' Only a Yes answer opens the editor. An editor failure marks this
                                ' document, which then skips conversion, archiving and delivery
                                ' and adds no result.
                                If ret = MsgBoxResult.Yes Then
                                    If Not Functions.ViewEditDocument(doc.FilePathRTF, ViewErrMsg) Then
                                        docViewError = True
                                        docViewErrorMessage = ViewErrMsg
                                    Else
                                        rtfdata = File.ReadAllText(doc.FilePathRTF)
                                    End If
                                End If


                                'If there was no problem generating the document then Proceed
                                If Not docViewError Then
                                    ' Starts as the plain letter PDF and is replaced by the merged
                                    ' file when a statement is collated; this path is both
                                    ' archived and emailed.
                                    Dim SavePDF As String = doc.FilePathPDF
                                    ' A failed conversion skips only the archive step; the
                                    ' delivery branches below still run with SavePDF.
                                    If Functions.SaveRTFDocumentAs(doc.FilePathRTF, doc.FilePathPDF, 2, ViewErrMsg) Then
                                        'Save the file to the Archive

                                        'Archive merged PDF
                                        If JItem.CollateStatementsAndLetters AndAlso JItem.StatementPDFsByContactID IsNot Nothing _
                                            AndAlso JItem.StatementPDFsByContactID.ContainsKey(PrimaryContactID) Then

                                            ' Merging happens only when collation is on and this
                                            ' letter's primary contact has a statement PDF in the
                                            ' dictionary.
                                            Dim Statementpdf = JItem.StatementPDFsByContactID(PrimaryContactID)
                                            Dim strJoinPDFError As String = ""
                                            Dim mergedPDF As String = Functions.MergeLetterAndStatementPDF(doc.FilePathPDF, Statementpdf, strJoinPDFError)

                                            ' An empty return from MergeLetterAndStatementPDF
                                            ' keeps the letter alone as the file to archive and
                                            ' send.
                                            If mergedPDF <> "" Then SavePDF = mergedPDF

                                        End If

                                        Dim UnifiedUserSettingsPath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                                        Dim FI As New FileInfo(SavePDF)
                                        ' The archive call takes the folder and file name split
                                        ' out of SavePDF and links the document to the contact,
                                        ' the delinquency and the template.
                                        Functions.SaveDocToArchive1(FI.DirectoryName, FI.Name, PrimaryContactID, ObjectTypes.FCTacctID, da.DelinquencyID, 47, da.TemplateID, pDocID, ViewErrMsg)   'Save the Doc to the archive and Insert a DocHistory for eDoc Audit
                                    End If

                                    'Written to make sure that emails don't get resent again when printing if the 
                                    'email fails to deliver. (very unlikely to ever happen now)
                                    Dim deliveryMethodFailedOverToPrint As Boolean = False

                                    ' Attempt to send as email IF eligible
                                    ' Handle the delivery type of Both Print & Email and Email ONLY
                                    If deliverMethod = DeliveryMethods.Email Or deliverMethod = DeliveryMethods.Both Then

                                        '---------------------------------------------------------------------
                                        'Proceed with just getting the email address on the primary Contact
                                        '---------------------------------------------------------------------
                                        Dim toEmailAddress As String = ""
                                        ' Filled by GetDelinquencyEmailParameters and used either
                                        ' as field code values or as the manager details for the
                                        ' legacy send.
                                        Dim strManager As String = ""
                                        Dim strManagerEmail As String = ""
                                        Dim strName As String = ""
                                        Dim strClientName As String = ""

                                        ' Create the result
                                        Dim sendLetterResult As New Common_Objects.SendLetterResult(ObjectTypes.FCTacctID, PrimaryContactID)

                                        Dim attachments As New List(Of String)
                                        attachments.Add(SavePDF)
                                        ' The email result always records Email, even for Both;
                                        ' the print half writes its own result below, so a Both
                                        ' letter adds two entries.
                                        sendLetterResult.DeliveryMethod = DeliveryMethods.Email
                                        If docViewError Then
                                            sendLetterResult.Success = False
                                            sendLetterResult.FailReason = docViewErrorMessage
                                        Else
                                            'This object can be PropOwnID, AcctID etc.
                                            Functions.GetDelinquencyEmailParameters(primaryObjTypeID, PrimaryContactID, mPrimaryDelinquency.ClientID, mPrimaryDelinquency.GroupID, toEmailAddress, strName, strManager, strManagerEmail, strClientName)
                                            ' Recorded before sending so the report shows the
                                            ' address even when the send fails.
                                            sendLetterResult.Address = toEmailAddress

                                            Dim objEmail = New EmailLibrary.Email(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
                                            ' IsEmailBeta selects between the EmailLibrary send
                                            ' with field codes and the older Functions.SendEmail
                                            ' call.
                                            Dim sendWithBetaFlow As Boolean = EmailLibrary.Email.IsEmailBeta(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
                                            If sendWithBetaFlow Then
                                                Dim toAddresses = SharedObjects.EmailRecipientList.FromJoined(toEmailAddress)
                                                Dim attachmentsBeta = New List(Of CommonClasses.AttachmentHelper)()
                                                For Each attachment In attachments
                                                    attachmentsBeta.Add(New CommonClasses.AttachmentHelper(attachment))
                                                Next
                                                Dim fieldCodeHelpers As New List(Of EmailLibrary.Classes.FieldCodeHelper)
                                                ' These codes are passed to the Delinquency email
                                                ' setting; the work order and violation codes are
                                                ' supplied as empty strings.
                                                fieldCodeHelpers.AddRange({
                                                                     New EmailLibrary.Classes.FieldCodeHelper("[Name]", strName),
                                                                     New EmailLibrary.Classes.FieldCodeHelper("[Manager]", strManager),
                                                                     New EmailLibrary.Classes.FieldCodeHelper("[ManagerEmail]", strManagerEmail),
                                                                     New EmailLibrary.Classes.FieldCodeHelper("[ClientName]", strClientName),
                                                                     New EmailLibrary.Classes.FieldCodeHelper("[WONum]", ""),
                                                                     New EmailLibrary.Classes.FieldCodeHelper("[WorkOrderNumber]", ""),
                                                                     New EmailLibrary.Classes.FieldCodeHelper("[ViolationNumber]", "")
                                                                 })
                                                ' doc.RefType and doc.RefID pass the generated
                                                ' document's reference along with the email.
                                                sendLetterResult.Success = objEmail.SendEmail(EmailLibrary.Email.EmailSettingTypes.Delinquency, False, toAddresses, Nothing, attachmentsBeta, "", "", ViewErrMsg, fieldCodeHelpers, Nothing, False, doc.RefType, doc.RefID, Nothing)
                                            Else
                                                ' Passes the manager's email and name, an empty
                                                ' extra recipient list and the PDF attachments.
                                                sendLetterResult.Success = Functions.SendEmail(toEmailAddress, strManagerEmail, strManager, New ArrayList, attachments, EmailFactory.Email.Setting.EmailSettingTypes.Delinquency, ViewErrMsg)
                                            End If
                                            If Not sendLetterResult.Success Then
                                                sendLetterResult.FailReason = ViewErrMsg
                                                ' If SendEmail failed for an email only letter, we'll force printing to happen
                                                If deliverMethod = DeliveryMethods.Email Then
                                                    deliveryMethodFailedOverToPrint = True
                                                    ' Trims one trailing period before appending, so
                                                    ' "Mailbox unavailable." becomes "Mailbox
                                                    ' unavailable (printed instead).". An empty reason
                                                    ' becomes " (printed instead).".
                                                    sendLetterResult.FailReason = $"{If(sendLetterResult.FailReason.EndsWith("."), sendLetterResult.FailReason.Substring(0, sendLetterResult.FailReason.Length - 1), sendLetterResult.FailReason)} (printed instead)."
                                                End If
                                            End If
                                        End If

                                        sendLetterResults.Add(sendLetterResult)
                                    End If

                                    ' Prints for Print and Both, and for Email only when the email
                                    ' send above failed and forced a fallback.
                                    If deliverMethod = DeliveryMethods.Print Or deliverMethod = DeliveryMethods.Both Or (deliverMethod = DeliveryMethods.Email And deliveryMethodFailedOverToPrint) Then
                                        'Print the RTF and record errors in the results class 
                                        Dim sendLetterResult As New Common_Objects.SendLetterResult(ObjectTypes.FCTacctID, PrimaryContactID) With {
                                        .DeliveryMethod = DeliveryMethods.Print
                                    }
                                        If docViewError Then
                                            sendLetterResult.Success = False
                                            sendLetterResult.FailReason = docViewErrorMessage
                                        Else

                                            Dim userClickedCancel As Boolean = False

                                            ' The printer dialog is shown once per call and the
                                            ' chosen printer is reused for later letters. After a
                                            ' cancel currPrinter stays empty, so the next letter
                                            ' asks again.
                                            If currPrinter = "" Then
                                                If pd.ShowDialog() = DialogResult.OK Then
                                                    currPrinter = pd.PrinterSettings.PrinterName
                                                Else
                                                    userClickedCancel = True
                                                End If
                                            End If

                                            If Not userClickedCancel Then
                                                sendLetterResult.Success = Functions.PrintRTFDocument(doc.FilePathRTF, PrinterName, currPrinter, ViewErrMsg)
                                                If Not sendLetterResult.Success Then sendLetterResult.FailReason = ViewErrMsg
                                            Else
                                                ' The result is still added, so the report lists the
                                                ' skipped letter with this reason.
                                                sendLetterResult.FailReason = "User skipped the printing of this letter"
                                            End If
                                        End If
                                        'Added at the end and only when we tried to print the delinquency
                                        sendLetterResults.Add(sendLetterResult)
                                    End If
                                End If
                            Next

                            ' The report is offered only when at least one email or print attempt
                            ' was recorded.
                            If sendLetterResults.Count > 0 Then
                                Dim viewResults As MsgBoxResult = MsgBox("The 'Send Delinquency Letter' function is complete.  Would you like to see the results?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Success: View Results")
                                If viewResults = MsgBoxResult.Yes Then Functions.RunSendLetterReport(sendLetterResults, da.TemplateName)
                            End If

                            ' Reached for both Yes and No, regardless of how many single
                            ' deliveries failed.
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        MsgBox("A letter was not generated for this delinquency.", MsgBoxStyle.Exclamation, "No Letters Generated")
                        Return False
                    End If
                Else
                    ' Shows the message from GenerateDocuments or from the worker's exception.
                    MsgBox(mPrintPrepErrMsg, MsgBoxStyle.Exclamation, gBrandName)
                    Return False
                End If
            Else
                'This was a reprinted Doc
                'It worked the first time because the action was never saved so we could not rewrite it to the archive
                'And it would not be viewable to report from outside the grid either.
                bReprinted = bPrintedBefore
                ' Already-printed branch: the reprint handler uses bReprinted to word the new
                ' action and decide whether to save it directly.
                If Not bReprinted Then Return False
            End If

            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Function

    ''' <summary>
    ''' Runs the SetDelinquencyWebAccessByUnitAccount procedure for the primary delinquency's unit
    ''' account and the current user's RefID, then marks the form's DialogResult as OK. Errors are
    ''' logged and rethrown to the caller.
    ''' </summary>
    Private Sub SaveDelinquency(bShowMessage As Boolean)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {bShowMessage}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try


            Dim ssql As String

            ssql = ""

            ssql = "EXEC [SetDelinquencyWebAccessByUnitAccount] " & xNullFunctions.iNull(mPrimaryDelinquency.UnitAccountID) & "," & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID)
            Globals.DT.ExecuteSQL(ssql, "")
            ' On a form shown with ShowDialog, a non-None DialogResult ends the modal loop; the
            ' reprint handler sets it back to None before returning.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub

#Region "Handler for Create Statements in progress"
    ''' <summary>
    ''' Runs on the worker thread and fills pe.Documents from pjItems. An exception rethrown here is
    ''' handed by BackgroundWorker to RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub bwPrepPrinting_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwPrepPrinting.DoWork
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try


            Dim ViewErrMsg As String = ""
            Dim JobName As String = String.Empty ' Will be auto-assigned at time of PrintEngine.GenerateDocuments() execution. (GUID string + increment)
            ' GenerateDocuments reports failure through its return value and message; only the
            ' failure case copies the message for the UI thread.
            bPrintPrepSuccess = pe.GenerateDocuments(pjItems, ViewErrMsg, JobName)
            If Not bPrintPrepSuccess Then
                mPrintPrepErrMsg = ViewErrMsg
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread once the worker ends. An exception from DoWork overrides the flag and
    ''' message, and closing fStatus lets ShowDialog in PrintThisDelinquency return.
    ''' </summary>
    Private Sub bwPrepPrinting_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwPrepPrinting.RunWorkerCompleted
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try


            If e.Error IsNot Nothing Then
                bPrintPrepSuccess = False
                mPrintPrepErrMsg = e.Error.Message
            End If
            ' Closed on every path, including errors; otherwise the modal status dialog would
            ' never return control.
            fStatus.Close()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub
#End Region

#End Region

#Region "Reprint Functionality"
    ''' <summary>
    ''' Reprints the action in the first selected row of gvLetters. Letter actions go back through
    ''' PrintThisDelinquency, and statement actions are rebuilt as a PDF; either way a new action is
    ''' recorded first in the primary delinquency's list.
    ''' </summary>
    Private Sub ReprintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReprintToolStripMenuItem.Click
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try


            ' Only the first selected row is used.
            If gvLetters.GetSelectedRows.Count > 0 Then
                Dim dr As DataRow
                dr = gvLetters.GetDataRow(gvLetters.GetSelectedRows(0))

                'This is the old Delinquency Action that was sent!!!
                Dim da As Common_Objects.DelinquencyAction = Nothing
                Dim bReprinted As Boolean = False
                Dim daID As Integer = 0
                ' CInt throws if the ActionID cell is DBNull; that exception is logged and
                ' rethrown.
                daID = CInt(dr("ActionID"))
                ' Searches every delinquency in mARDelinquencies, not just the primary one, and
                ' stops at the first action whose ID matches.
                For Each curDel As Delinquency.Delinquency In mARDelinquencies
                    'Find the Delinquency Action that the user clicked on
                    For Each curdaction As Common_Objects.DelinquencyAction In curDel.Actions

                        If curdaction.DelinquencyActionID = daID Then
                            da = curdaction
                            Exit For
                        End If
                    Next

                    If da IsNot Nothing Then Exit For
                Next

                ' An ID with no matching action leaves the handler without doing anything.
                If da Is Nothing Then Exit Sub

                ' Types 3 and 8 reprint a letter; the action created here is itself type 8, so a
                ' resend can be resent again.
                If da.ActionType = 3 Or da.ActionType = 8 Then
                    Dim ViewErrMsg As String = ""
                    Dim PDocID As Integer = 0

                    ' AllowCreateNew is True and the action date is the current time; the ByRef
                    ' bEmail argument gets Nothing.
                    If PrintThisDelinquency(da, Now(), False, Nothing, bReprinted, PDocID, True) Then
                        Dim Action As New Common_Objects.DelinquencyAction(mPrimaryDelinquency.DelinquencyID)
                        ' For a template named "Late Notice" that was flagged as reprinted, the
                        ' text is "Resent 'Late Notice' letter from archive.".
                        Action.Action = "Resent '" & da.TemplateName & "' letter" & IIf(bReprinted, " from archive", "") & "."
                        Action.ActionDate = Now
                        Action.ActionType = 8
                        Action.StageID = da.StageID
                        Action.TemplateID = da.TemplateID
                        Action.TemplateName = da.TemplateName
                        Action.PDocID = PDocID

                        ' Action.Save is called only for a flagged reprint. In both cases the
                        ' action is inserted first in the list, SaveDelinquency runs and
                        ' LoadActions(True) is called.
                        If bReprinted Then
                            Action.Save("", Globals.DT)
                        End If
                        mPrimaryDelinquency.Actions.Insert(0, Action) 'It goes in 1st
                        SaveDelinquency(False)
                        LoadActions(True)
                    Else
                        If ViewErrMsg <> "" Then
                            MsgBox(ViewErrMsg, MsgBoxStyle.Exclamation, gBrandName)
                        End If
                    End If

                ElseIf da.ActionType = 11 Or da.ActionType = 13 Or da.ActionType = 14 Then
                    'If we are reprinting a statement, we need to reprint the original Statement.
                    Dim stmt As New Statements
                    Dim pdfPath, strError As String
                    pdfPath = ""
                    strError = ""

                    Dim Action As Common_Objects.DelinquencyAction = da

                    ' The original action's date is used so the reconstituted statement is built
                    ' for the date it was first sent.
                    Dim stmtDate As Date
                    If Action IsNot Nothing Then
                        stmtDate = Action.ActionDate
                    End If

                    ' On success pdfPath holds the rebuilt statement file that is opened below.
                    If stmt.ReconstitueIndividualStatement(mPrimaryDelinquency.DelinquencyID, 47, pdfPath, stmtDate, strError) Then

                        ' Dated today, and copies the original's statement options, stage and
                        ' template so the recorded reprint carries the same settings.
                        Action = New Common_Objects.DelinquencyAction(mPrimaryDelinquency.DelinquencyID) With {
                                                                    .Action = "Reprinted 'Account Statement'.",
                                                                    .ActionDate = Date.Today,
                                                                    .ActionType = DelinquencyActions.StatementSent,
                                                                    .SendLetter = da.SendLetter,
                                                                    .SendToAllUnitAddressess1 = da.SendToAllUnitAddressess1,
                                                                    .OverrideMailMatrix = da.OverrideMailMatrix,
                                                                    .SendStatement = da.SendStatement,
                                                                    .IncludeCoupon = da.IncludeCoupon,
                                                                    .StatementBeginDate = da.StatementBeginDate,
                                                                    .StatementRunDate = da.StatementRunDate,
                                                                    .StatementDueDate = da.StatementDueDate,
                                                                    .StageID = da.StageID,
                                                                    .TemplateID = da.TemplateID,
                                                                    .TemplateName = da.TemplateName
                                                                     }


                        ' Inserted before saving, so a failed Save leaves the action in the
                        ' in-memory list while the handler exits with the error.
                        mPrimaryDelinquency.Actions.Insert(0, Action) 'It goes in 1st
                        If Not Action.Save(strError, Globals.DT) Then
                            MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End If

                        'Open the statement as a PDF
                        Process.Start(pdfPath)

                    Else
                        ' No new action is recorded when reconstitution fails.
                        MsgBox("Unable to reconstitute the statement." & vbCrLf & strError)
                        Exit Sub


                    End If


                End If
            End If
            ' Resets the OK that SaveDelinquency may have set, so a modally shown form stays open
            ' after a reprint.
            Me.DialogResult = DialogResult.None
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub
#End Region

End Class
