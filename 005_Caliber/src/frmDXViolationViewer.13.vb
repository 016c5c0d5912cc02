' Runs the violation bulk-print job and reports its progress and outcome to the user.
' bwPrepPrinting_DoWork takes the shared print engine cppe through five steps: generate, edit and
' save, print or transmit, record violation actions, and save action links. It leaves its verdict
' in the mPrintResult and mPrintResultMessage fields and then calls FinishPrepPrinting, which
' merges or opens documents, offers labels and shows the result. Progress from every step and from
' five cppe status events goes through bwPrepPrinting_ProgressChanged into fStatusComplex. The
' BackgroundWorker handlers update or close the simpler fStatus form, and most methods log a fault
' through MethodLogger and then rethrow it.
Imports Common_Objects
Imports Common_Objects.Enums
Imports Common_Objects.Violation
Imports DevExpress.XtraEditors
Imports Electronic_Lien
Imports AlmeVo.Enums
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frmDXViolationViewer
    Inherits DevExpress.XtraEditors.XtraUserControl


#Region "Members"

#End Region


#Region "Report Events"

    ''' <summary>
    ''' Closes the loading form when the logging worker finishes; unlike
    ''' bwGeneric_RunWorkerCompleted, it does not check fStatus for Nothing first.
    ''' </summary>
    Private Sub bwLog_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLog.RunWorkerCompleted
        Using MethodLogger.LogWith(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", sender, e)
            Try
                'End Loading Animation
                fStatus.Close()
            Catch ex As Exception
                MethodLogger.LogFault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Runs the whole bulk print synchronously on the calling thread, reading the settings in bps
    ''' and the job items in pjItems, and reports only through fields: mPrintResult,
    ''' mPrintResultMessage, bPrintPrepSuccess and bPrintAndTransmitGood. Exceptions are caught and
    ''' turned into a failed result rather than rethrown.
    ''' </summary>
    Private Sub bwPrepPrinting_DoWork()
        Using MethodLogger.LogWith(MethodBase.GetCurrentMethod(),
                                   sAreas:="Toolboxes.Violation Viewer.Bulk Print")
            Try

                ' sError is handed to several calls in turn, so after a failure it holds the text
                ' from the last call that wrote to it.
                Dim sError As String = ""
                Dim viewError As String = String.Empty
                Dim ds As DataSet
                Dim alAddLabels As New ArrayList
                Dim processedCount As Integer = 0
                Dim sNotSaved As String = ""

                ' Cancel is offered only while documents are being generated; it is disabled again
                ' straight after, so the later steps cannot be cancelled from the status form.
                fStatusComplex.SetCancelButtonEnabled(True)

                'Generate Documents for each print job item
                bwPrepPrinting_ProgressChanged(ReportProgress.CreateFromMessage("Processing violations - Step 1 of 5"))
                bPrintPrepSuccess = cppe.GenerateDocuments(pjItems, sError, viewError, False, 0D, 0D) ' Need to determine that letters were actually generated
                fStatusComplex.SetCancelButtonEnabled(False)

                ' A generation failure ends the run with the engine's error text;
                ' FinishPrepPrinting still runs because it is called after the Try block.
                If Not bPrintPrepSuccess Then
                    mPrintResult = False
                    mPrintResultMessage = sError
                    Exit Sub
                Else


                    'Check to see if there are now to be any documents
                    If cppe.Documents.Count > 0 Then

                        ' Documents are combined into one file only when SaveToOneDocument is set
                        ' and the type is not email, and editing is skipped unless
                        ' EditBeforeSending is set.
                        bwPrepPrinting_ProgressChanged(ReportProgress.CreateFromMessage("Generating documents - Step 2 of 5"))
                        ' hopefully preventing some crashes from the document editing process
                        'does the editing and saving of 
                        'includes if only saving option is selected
                        If cppe.EditAndSaveDocuments(bps.SaveToOneDocument And bps.DocumentType <> DocumentMergeTypes.EMAIL _
                                                      , Not bps.EditBeforeSending, True) Then

                            'does the printing and transmitting of 
                            If (bps.SaveToOneDocument And bps.SaveOnly = False) Or bps.SaveToOneDocument = False Then
                                ' The three branches cover every combination of settings. Anything
                                ' that is not a save-only single document is printed and
                                ' transmitted. A save-only single document with emails is only
                                ' transmitted, and one without emails is just marked successful.
                                ' For example, SaveToOneDocument True, SaveOnly True and
                                ' SendEmails False takes the third branch.
                                bwPrepPrinting_ProgressChanged(ReportProgress.CreateFromMessage("Printing and transmitting documents - Step 3 of 5"))
                                bPrintAndTransmitGood = cppe.PrintAndTransmitDocuments(Globals.gMgmtCO.UseWordPrintDialog _
                                                                                       , Nothing, Nothing, bps.SaveToOneDocument, Me)
                            ElseIf bps.SaveToOneDocument And bps.SaveOnly And bps.SendEmails Then
                                bwPrepPrinting_ProgressChanged(ReportProgress.CreateFromMessage("Transmitting documents - Step 3 of 5"))
                                bPrintAndTransmitGood = cppe.TransmitDocuments(Nothing, Nothing)
                            ElseIf bps.SaveToOneDocument And bps.SaveOnly And bps.SendEmails = False Then
                                bwPrepPrinting_ProgressChanged(ReportProgress.CreateFromMessage("Marking documents as successful - Step 3 of 5"))
                                cppe.MarkAllSuccessful()
                                bPrintAndTransmitGood = True
                            End If

                            'Needed to add this for the task, because the links weren't happening if NOT combining into one document.
                            Dim actionLinks As List(Of ActionLinkBulkPrintHelper) = New List(Of ActionLinkBulkPrintHelper) 'create an empty list
                            ' This flag is a field that is never reset at the start of a run. Each
                            ' branch above assigns it for the current run.
                            If bPrintAndTransmitGood Then

                                bwPrepPrinting_ProgressChanged(ReportProgress.CreateFromMessage("Generating violation actions - Step 4 of 5"))

                                ' Several documents can belong to one violation. The first
                                ' document seen for a violation creates one LetterGenerated
                                ' action, puts it at the top of the violation's action list,
                                ' clears its Print flag and saves it. Later documents for the same
                                ' violation only add their DocumentID to that violation's link
                                ' helper, so each saved violation gets one action linked to all
                                ' its documents.
                                For Each lDoc As CaliberPrinting.PrintDocument In cppe.Documents

                                    processedCount += 1
                                    ' The percentage uses floating division, and CType rounds to
                                    ' the nearest integer with halves going to even: document 1 of
                                    ' 8 gives 12.5 and shows 12, and document 3 of 8 gives 37.5
                                    ' and shows 38.
                                    bwPrepPrinting_ProgressChanged(ReportProgress.CreateFromProgressMessage("Generating violation actions (" & processedCount & " of " & cppe.Documents.Count & ")", CType(processedCount * 100 / cppe.Documents.Count, Integer)))

                                    Dim va As ViolationAction = New ViolationAction()
                                    'action links here. Follow example in PrintEngines' BulkEnforceCallReviews method.
                                    Dim lViol As Violation = DirectCast(lDoc.Job.Tag, Violation)

                                    ' The lookup searches only the helpers created earlier in this
                                    ' loop, matched on the violation's own ID.
                                    Dim actionLink As ActionLinkBulkPrintHelper = actionLinks.Find(Function(item) item.ItemID = lViol.ViolationID)

                                    If actionLink Is Nothing Then
                                        va.Action = "Sent '" & lDoc.Job.TemplateName & "' letter."
                                        va.ActionDate = Now
                                        va.ActionType = ViolationActions.LetterGenerated
                                        va.Author = SharedObjects.Globals.gUsr.DisplayFL
                                        va.Printed = True
                                        va.RefType = ViolationActionReferenceTypes.NONE
                                        va.RefID = 0
                                        va.Source = Violation.ViolationSources.ViolationViewer
                                        va.StageID = lDoc.Job.StageID
                                        va.TemplateID = lDoc.Job.TemplateID
                                        va.TemplateName = lDoc.Job.TemplateName
                                        va.ViolationID = lDoc.Job.ID
                                        va.PDocID = lDoc.DocumentID
                                        lViol.Actions.Insert(0, va)
                                        lViol.Print = False

                                        'the template method no longer modifies the violation unless it is to "print",
                                        'so the violation is saved here.
                                        ' A violation that fails to save gets no link and is named
                                        ' in the result message.
                                        If lViol.Save(sError, False) Then
                                            ' Only a successfully saved violation gets a helper.
                                            ' If the save failed, a later document for the same
                                            ' violation finds no helper and builds and saves a
                                            ' fresh action.
                                            Dim actionLinkBP As ActionLinkBulkPrintHelper = New ActionLinkBulkPrintHelper(lViol.ViolationID, ObjectTypes.Violation, va.ID, DateTime.Now, lDoc.DocumentID)
                                            actionLinks.Add(actionLinkBP)
                                            actionLink = actionLinkBP
                                        Else
                                            ' The first unsaved violation number is added on its
                                            ' own and each later one after a comma and a space,
                                            ' giving the list shown in the final message.
                                            sNotSaved &= IIf(sNotSaved = "", "", ", ") & lViol.ViolationNumber
                                        End If
                                    Else
                                        actionLink.DocList.Add(lDoc.DocumentID)
                                    End If


                                    If bps.PrintLabels Then
                                        ' Address label data is fetched per document for the
                                        ' contact in lDoc.RefID, and each returned row becomes an
                                        ' AddLabelInfo entry; a failed query only skips that
                                        ' document's labels.
                                        Dim qry As String = "EXEC GetAddressLabelInfoForContactID " & AlmeVo.xNullFunctions.iNull(lDoc.RefID, 1, True) & ", 0"
                                        If DT.SelectFill(qry, "ALI", ds, sError) Then
                                            For Each r As DataRow In ds.Tables("ALI").Rows
                                                alAddLabels.Add(New AddLabelInfo(r, False))
                                            Next
                                        End If
                                    End If


                                Next


                                bwPrepPrinting_ProgressChanged(ReportProgress.CreateFromMessage("Generating violation links - Step 5 of 5"))

                                ' Links are saved only after every document has been processed, so
                                ' each helper's DocList already holds all documents of its
                                ' violation when it is stored.
                                If actionLinks.Count > 0 Then
                                    ' The counter is reset so that step 5 counts its own items
                                    ' from 1.
                                    processedCount = 0
                                    For Each al As ActionLinkBulkPrintHelper In actionLinks
                                        al.Save()
                                        processedCount += 1
                                        bwPrepPrinting_ProgressChanged(ReportProgress.CreateFromProgressMessage("Generating violation links (" & processedCount & " of " & actionLinks.Count & ")", CType(processedCount * 100 / actionLinks.Count, Integer)))
                                    Next
                                End If

                            End If

                            'All Good, set to true
                            mPrintResult = True
                            mPrintResultMessage = "Violations letter generated successfully."
                            ' When any violation failed to save, the success text is replaced
                            ' rather than added to, and mPrintResult stays True.
                            If sNotSaved <> "" Then mPrintResultMessage = "Violations letter generated, but these violations could not be saved: " & sNotSaved
                        Else
                            mPrintResult = False
                            mPrintResultMessage = "Documents could not be edited and saved."
                        End If

                    Else

                        ' Generation succeeded but produced no documents; bSavePrepSuccess is
                        ' cleared here and is not set anywhere else in this method.
                        mPrintResult = False
                        mPrintResultMessage = "Letters were Not generated in this bulk print process. There were recipients for this letter but the recipient's mail matrix settings are incorrect. Please check these settings and then try again."

                        bSavePrepSuccess = False

                    End If

                End If

            Catch ex As Exception
                ' The exception text becomes the result message shown by FinishPrepPrinting.
                mPrintResult = False
                mPrintResultMessage = ex.Message
            End Try

            ' Called outside the Try, so the user always gets a result dialog, whether the run
            ' succeeded, failed or threw.
            FinishPrepPrinting()

        End Using
    End Sub

    ''' <summary>
    ''' Acts on the result left by bwPrepPrinting_DoWork. It re-enables the top-level parent first.
    ''' On success it merges or opens the combined document, offers address labels, closes the
    ''' complex status form, shows the result and, if generation succeeded, shows the engine's
    ''' results window. On failure it shows only the error message.
    ''' </summary>
    Private Sub FinishPrepPrinting()

        Using MethodLogger.LogWith(MethodBase.GetCurrentMethod(),
                                   sAreas:="Toolboxes.Violation Viewer.Bulk Print")
            Try

                mTopParent.Enabled = True
                If mPrintResult Then 'only if true or everything went good do we go on. Letters Generated here...

                    'file that includes any kind of edit, open it.
                    Dim openMergedDoc As Boolean = False
                    ' Merging happens only for single-document runs whose step 3 succeeded. The
                    ' non-batch branch uses MergeDocuments and the batch branch uses
                    ' MergeViolationBatchDocuments, limited by mMaxPrintJobItemCount. VB's And
                    ' evaluates both operands, so each merge runs even when its second condition
                    ' is False (the user declined to view, or SaveOnly is not set).
                    If bps.SaveToOneDocument And bPrintAndTransmitGood Then 'including email, at this point only.
                        If Not bps.BatchPrint Then 'without using the edit options, it combines the each generated letter in cppe.Documents  
                            'AND delivers bps.DocumentType 
                            'if was save only, ask if they want to view before printing. In some cases the mailing is not necessarily letters.
                            If bps.SaveOnly Then
                                ' For save-only runs the user is asked before the merge whether to
                                ' open the result, and the note about edits not flowing back is
                                ' added for every type except email.
                                Dim string1 As String = "Would you like to view this document?" & If(bps.DocumentType <> DocumentMergeTypes.EMAIL, vbNewLine & vbNewLine & "Please keep in mind that any edits you make to this document will not be reflected back into Caliber.", "")

                                If Common_Objects.Globals.MessageBox_THREADSAFE(mTopParent, string1, "View Document", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                    openMergedDoc = True
                                End If

                            End If

                            'ok can continue...
                            If cppe.MergeDocuments(bps.DocumentType, bps.PrintAll, "Violations " & Today.ToString("MM-dd-yyyy"), Nothing) _
                                And openMergedDoc Then
                                'the merge does the real work, so make sure it worked, then check if the user wants to show the document.
                                'ask about opening the doc, it is merged now.
                                officeApplication = Nothing
                                ' The path is wrapped in quotes so that a path with spaces opens
                                ' as one file in its associated program. The merged file is named
                                ' with today's date in MM-dd-yyyy form.
                                Process.Start($"""{cppe.MergedFilePath}""")
                            End If

                        ElseIf cppe.MergeViolationBatchDocuments(bps.DocumentType, bps.PrintAll, mMaxPrintJobItemCount, Nothing) _
                                And bps.SaveOnly Then

                            'check if we want to view...
                            If Common_Objects.Globals.MessageBox_THREADSAFE(mTopParent, "Would you like to view this document?", "View Document", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                officeApplication = Nothing
                                ' In batch mode the view prompt appears only for save-only runs,
                                ' although the batch merge itself has already run.
                                Process.Start($"""{cppe.MergedFilePath}""")
                            End If
                        End If

                    End If

                    ' The label layout is chosen in a modal dialog after the run; any answer other
                    ' than OK skips label generation.
                    If bps.PrintLabels Then
                        Using lfrmLabelOptions As New frmSimpleLabelOptions
                            If lfrmLabelOptions.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                cppe.GenerateAddressLabels(lfrmLabelOptions.LabelSet)
                            End If
                        End Using
                    End If

                    'End Loading Animation
                    If Not fStatusComplex Is Nothing Then fStatusComplex.Close()

                    ' Shows the success text, which may list violations that could not be saved.
                    MessageBox.Show(mPrintResultMessage, "Letters Generated", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    If bPrintPrepSuccess Then
                        ' The engine's results window appears only when document generation
                        ' succeeded, which is always true by this point because a failed
                        ' generation leaves mPrintResult False.
                        cppe.ShowResults("Compliance Bulk Print", "", True, False)
                    End If


                Else
                    'letters were not generated 
                    MessageBox.Show(mPrintResultMessage, "No Letters Generated", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If


            Catch ex As Exception
                MethodLogger.LogFault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using

    End Sub

    ''' <summary>
    ''' Shows the worker's UserState text followed by a blank line and "Please wait...".
    ''' </summary>
    Private Sub bwReport_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwReport.ProgressChanged
        Using MethodLogger.LogWith(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", sender, e)
            Try
                fStatus.SetMessage(e.UserState & vbCrLf & vbCrLf & "Please wait...")
            Catch ex As Exception
                MethodLogger.LogFault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Forwards the engine's generation progress to the complex status form. Convert.ToInt32 rounds
    ''' the decimal percent to the nearest integer with halves going to even, so 42.5 shows 42 and
    ''' 43.5 shows 44.
    ''' </summary>
    Private Sub GenerateDocuments_StatusChanged(percent As Decimal, status As String) Handles cppe.GenerateDocuments_StatusChanged

        Using MethodLogger.LogWith(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", percent, status)
            Try
                bwPrepPrinting_ProgressChanged(ReportProgress.CreateFromProgressMessage(status, Convert.ToInt32(percent)))
            Catch ex As Exception
                MethodLogger.LogFault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Same forwarding and rounding as GenerateDocuments_StatusChanged, for the engine's save step.
    ''' </summary>
    Private Sub SaveDocuments_StatusChanged(percent As Decimal, status As String) Handles cppe.SaveDocuments_StatusChanged
        Using MethodLogger.LogWith(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", percent, status)
            Try
                bwPrepPrinting_ProgressChanged(ReportProgress.CreateFromProgressMessage(status, Convert.ToInt32(percent)))
            Catch ex As Exception
                MethodLogger.LogFault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Same forwarding, for the engine's print and transmit step.
    ''' </summary>
    Private Sub PrintAndTransmitDocuments_StatusChanged(percent As Decimal, status As String) Handles cppe.PrintAndTransmitDocuments_StatusChanged
        Using MethodLogger.LogWith(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", percent, status)
            Try
                bwPrepPrinting_ProgressChanged(ReportProgress.CreateFromProgressMessage(status, Convert.ToInt32(percent)))
            Catch ex As Exception
                MethodLogger.LogFault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Same forwarding, for the engine's merge processing.
    ''' </summary>
    Private Sub ProcessMergeDocuments_StatusChanged(percent As Decimal, status As String) Handles cppe.ProcessMergeDocuments_StatusChanged
        Using MethodLogger.LogWith(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", percent, status)
            Try
                bwPrepPrinting_ProgressChanged(ReportProgress.CreateFromProgressMessage(status, Convert.ToInt32(percent)))
            Catch ex As Exception
                MethodLogger.LogFault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Same forwarding, for the engine's document merge.
    ''' </summary>
    Private Sub MergeDocuments_StatusChanged(percent As Decimal, status As String) Handles cppe.MergeDocuments_StatusChanged
        Using MethodLogger.LogWith(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", percent, status)
            Try
                bwPrepPrinting_ProgressChanged(ReportProgress.CreateFromProgressMessage(status, Convert.ToInt32(percent)))
            Catch ex As Exception
                MethodLogger.LogFault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Single sink for all bulk-print progress. A non-empty Message replaces the headline text, and
    ''' a non-empty ProgressMessage updates the bar with rp.Progress, so a report carrying only a
    ''' message leaves the bar as it was. Application.DoEvents then processes pending window
    ''' messages so the status form repaints and its cancel button can respond while the synchronous
    ''' run goes on.
    ''' </summary>
    Private Sub bwPrepPrinting_ProgressChanged(ByVal rp As ReportProgress)
        Using MethodLogger.LogWith(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", rp)
            Try

                If Not String.IsNullOrEmpty(rp.Message) Then fStatusComplex.SetMessage(rp.Message)
                If Not String.IsNullOrEmpty(rp.ProgressMessage) Then fStatusComplex.SetProgress(rp.ProgressMessage, rp.Progress)

                Application.DoEvents()

            Catch ex As Exception
                MethodLogger.LogFault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Shared completion handler for the merge, label and report workers. fStatus may be Nothing
    ''' here, so it is checked before being closed.
    ''' </summary>
    Private Sub bwGeneric_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwMerge.RunWorkerCompleted, bwLabels.RunWorkerCompleted, bwReport.RunWorkerCompleted
        Using MethodLogger.LogWith(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", sender, e)
            Try
                'End Loading Animation
                If Not fStatus Is Nothing Then fStatus.Close()
            Catch ex As Exception
                MethodLogger.LogFault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Relays merge progress through bwMerge. The status text carries the position, so index 3 and
    ''' total 10 give "Merging Documents (3 of 10)" followed by the waiting note.
    ''' </summary>
    Private Sub DocumentMerged(index As Integer, total As Integer)
        Using MethodLogger.LogWith(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", index, total)
            Try
                bwMerge.ReportProgress(index / total, "Merging Documents (" & index & " of " & total & ")" & vbNewLine & vbNewLine & "Please wait...")
            Catch ex As Exception
                MethodLogger.LogFault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

#End Region


End Class
