' Bulk-prints architectural letters for the rows checked in the grid. RunBulkPrint gathers the
' checked, printable rows and turns each row's step/template list into print job items in the
' shared pjItems list. It then starts the bwPrepPrinting worker to generate the documents while
' the modal fStatus form blocks, and the worker's completion handler closes that form. After that
' it edits, saves, prints or emails the documents, logs an action per successful result, can merge
' everything into one file and print labels. The fields cppe, pjItems, fStatus and
' bPrintPrepSuccess are shared between RunBulkPrint and the worker handlers; the remaining
' handlers edit the detail filter and rename the column chooser.
Imports Common_Objects
Imports CaliberPrinting
Imports CaliberData
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports AlmeVo
Imports Caliber.Reports

Partial Public Class frmDXArchitecturalViewer
    Inherits XtraUserControl

    ''' <summary>
    ''' Toolbar entry point; all work happens in RunBulkPrint.
    ''' </summary>
    Private Sub tsbRunBulkPrint_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbRunBulkPrint.ItemClick
        RunBulkPrint()
    End Sub

#Region " Methods"
    ''' <summary>
    ''' Runs the whole bulk print from validation to reload. Each early exit shows a message box and
    ''' leaves the grid as it was. The grid is reloaded after a run that generated at least one
    ''' document, and also after one that generated none because preparation failed.
    ''' </summary>
    Private Sub RunBulkPrint()
#If Not DEBUG Then
' Only release builds catch exceptions and show them as a message box; DEBUG builds let them
' propagate to the debugger.
Try
#End If
        Dim xLog As New LoggingService.MethodTimeLogger("RunBulkPrint", "Toolboxes.Architectural Viewer.Bulk Print", True)

        Dim sSQL As String = ""
        Dim BatchId As Integer = 0
        Dim ErrMsg As String = ""
        Dim args As OleDb.OleDbParameter() = {}
        ' The batch number is requested before any validation, so it is fetched even when the
        ' method exits early. Every step-action record saved by this run carries this same
        ' BatchId.
        Globals.DT.ExecuteSPScalarInteger("[GetNextArcBatch]", args, BatchId, "")

        ' Closing the menus and the active grid editor posts any pending checkbox edit to the row,
        ' so the colPrint checks below see the user's latest clicks.
        BarManager1.CloseMenus()
        gvMain.CloseEditor()

        If gvMain.RowCount = 0 Then
            MsgBox("There is nothing to print.  Check your filter settings and click the 'Reload' button.", MsgBoxStyle.Exclamation, "Nothing To Print")
            Exit Sub
        End If

        Dim bNothingToPrint = True
        ' Scans the rows the view currently shows and stops at the first one that is both checked
        ' and printable; it only decides whether the filter dialog is worth showing.
        For r = 0 To gvMain.RowCount - 1
            Dim dr = DirectCast(gvMain.GetRow(r), DataRowView).Row
            ' Null flags go through bNull first, so a row counts only when both colPrint and
            ' CanPrint come out True.
            If xNullFunctions.bNull(dr("colPrint"), 0, True) And (xNullFunctions.bNull(dr("CanPrint"), 0, True) = True) Then
                bNothingToPrint = False
                Exit For
            End If
        Next
        If bNothingToPrint Then
            MsgBox("There is nothing to print.  You must first check at least one architectural items to print.", MsgBoxStyle.Exclamation, "Nothing To Print")
            Exit Sub
        End If

        'launch run method
        Dim bulkPrintSettings As New BulkPrintSettings(ViewerSettings.ViewerTypes.arc)
        Dim showSaveOnly As Boolean = True
        Dim shouldViewMergedDoc As Boolean = False
        ' The filter dialog receives the settings object and returns the user's choices through
        ' BulkSettings, which replace the defaults after OK.
        Dim bf As New frmBulkPrintFilter(bulkPrintSettings, showSaveOnly, False)
        Dim results As New List(Of SendLetterResult)
        Dim addLabelInfoList As New ArrayList()

        'get last active printer name
        Dim strPrinter As String = pd.PrinterSettings.PrinterName

        If bf.ShowDialog = DialogResult.OK Then
            Dim bGroupBy = bf.GroupByTemplate()
            bulkPrintSettings = bf.BulkSettings
            ' pjItems is the shared list the background worker reads, so it is cleared to keep
            ' jobs from an earlier run out of this one.
            pjItems.Clear()

            Dim drList As New List(Of DataRow)
            'get collection of items
            For r = 0 To gvMain.RowCount - 1
                Dim dr = DirectCast(gvMain.GetRow(r), DataRowView).Row
                If xNullFunctions.bNull(dr("colPrint"), 0, True) And (xNullFunctions.bNull(dr("CanPrint"), 0, True) = True) Then
                    drList.Add(dr)
                End If
            Next

            Dim groupByMf As Boolean = False

            Dim PJIcount As Integer = 0
            If drList.Count > 0 Then
                'build print job list based on selected template

                For Each arc As DataRow In drList
                    ' StepTemplateIDS holds entries separated by "|", each
                    ' "stepID,templateID,stageID". For example "12,5,3|14,7,3" yields two jobs for
                    ' stage 3, using templates 5 and 7. Entries without exactly three parts are
                    ' skipped, so an empty value adds no job.
                    Dim templates As String() = xNullFunctions.sNull(arc("StepTemplateIDS"), 0, True).Split("|")
                    For i = 0 To templates.Count - 1
                        Dim obj = templates(i).Split(",")
                        If obj.Length = 3 Then
                            Dim stepID = CInt(xNullFunctions.iNull(obj(0), 0, True))
                            Dim templateID = CInt(xNullFunctions.iNull(obj(1), 0, True))
                            Dim stageID = CInt(xNullFunctions.iNull(obj(2), 0, True))

                            ' The ArcStep is built from the stage and the row's ClientID, and its
                            ' ids are set explicitly. It rides along as the job's Tag so each
                            ' result can later be traced back to its step.
                            Dim aStep As New ArcClasses.ArcStep(stageID, xNullFunctions.iNull(arc("ClientID"), 0, True))
                            aStep.StepID = stepID
                            aStep.StageID = stageID
                            aStep.TemplateID = templateID

                            'Create a print job
                            Dim jitem As New PrintLetterJobItem
                            jitem.JobItemType = AlmeVo.Enums.ObjectTypes.ArchitecturalTemplateStage
                            jitem.ID = arc.Item("ArchitecturalID")
                            jitem.TemplateID = templateID
                            jitem.Tag = aStep
                            ' The timestamp taken here becomes the ActionDate of every action and
                            ' step-action record logged for this job.
                            jitem.AsOfDate = Date.Now

                            pjItems.Add(jitem)
                            PJIcount += 1
                        End If
                    Next
                Next

                Dim bContinue = True
                If groupByMf Then
                    ' Failed job items are offered for review, and anything but OK in the
                    ' error-list dialog cancels the run.
                    Dim items = pjItems.FindAll(Function(c) c.Failed = True)
                    If items IsNot Nothing AndAlso items.Count > 0 Then
                        Dim bf2 As New frmBulkPrintErrorList(items)
                        If bf2.ShowDialog() <> DialogResult.OK Then
                            bContinue = False
                        End If
                    End If
                End If

                Dim ds = New DataSet()

                If bContinue Then

                    'Make the PrintEngine Object
                    cppe = New PrintEngine

                    'Execute backgroundworker
                    bwPrepPrinting = New System.ComponentModel.BackgroundWorker
                    bwPrepPrinting.WorkerReportsProgress = True
                    bwPrepPrinting.WorkerSupportsCancellation = True
                    ' The worker is started before the status form opens modally. Its completion
                    ' handler closes that form, so ShowDialog returns only once document
                    ' generation has finished or thrown.
                    bwPrepPrinting.RunWorkerAsync()

                    fStatus = New frmStatus("Generating architectural letters.", True, True, False)
                    fStatus.ShowDialog()

                    ' bPrintPrepSuccess is set by the worker and forced to False by the completion
                    ' handler when the worker threw.
                    If bPrintPrepSuccess Then
                        If cppe.Documents.Count > 0 Then

                            ' Documents are combined into one file only when SaveToOneDocument is
                            ' on and the type is not PDF; the editing step is skipped unless
                            ' EditBeforeSending is set.
                            If cppe.EditAndSaveDocuments(bulkPrintSettings.SaveToOneDocument And bulkPrintSettings.DocumentType <> AlmeVo.Enums.DocumentMergeTypes.PDF, Not bulkPrintSettings.EditBeforeSending, True) Then

                                'Now CREATE AN ACTION FOR EACH JOB THAT WAS SUCCESSFUL
                                Dim success As Boolean = True

                                ' Delivery choice: separate documents, or one document that is not
                                ' save-only, are printed and transmitted. A save-only single
                                ' document with emails is only transmitted. A save-only single
                                ' document without emails is just marked successful, so its
                                ' actions are still logged below.
                                If (bulkPrintSettings.SaveToOneDocument And (Not bulkPrintSettings.SaveOnly)) Or (Not bulkPrintSettings.SaveToOneDocument) Then
                                    success = cppe.PrintAndTransmitDocuments(Globals.gMgmtCO.UseWordPrintDialog, Nothing, Nothing, bulkPrintSettings.SaveToOneDocument, Nothing)
                                ElseIf bulkPrintSettings.SaveToOneDocument And bulkPrintSettings.SaveOnly And bulkPrintSettings.SendEmails Then
                                    success = cppe.TransmitDocuments(Nothing, Nothing)
                                ElseIf bulkPrintSettings.SaveToOneDocument And bulkPrintSettings.SaveOnly And Not bulkPrintSettings.SendEmails Then
                                    cppe.MarkAllSuccessful()
                                End If

                                Dim labelParams As New List(Of ActionLinkBulkPrintHelper)

                                ' Actions are logged only when the delivery step reported success;
                                ' each document may carry several results, one per recipient.
                                If success Then
                                    For Each bulkPrintDoc As PrintDocument In cppe.Documents
                                        For Each result As PrintResult In bulkPrintDoc.Results
                                            Dim aStep = DirectCast(bulkPrintDoc.Job.Tag, ArcClasses.ArcStep)
                                            Dim aaction As New ArcClasses.ArchitecturalAction
                                            ' Failed results leave no action or step-action
                                            ' record.
                                            If result.Success Then
                                                'log the action in ArcAction table.
                                                Dim arcAction As New ArcClasses.ArchitecturalAction With {
                                                    .Action = "Sent '" & aStep.TemplateName & "' letter.",
                                                    .ActionDate = bulkPrintDoc.Job.AsOfDate,
                                                    .ActionType = AlmeVo.Enums.ArchitecturalActions.Letter,
                                                    .ArchitecturalID = bulkPrintDoc.Job.ID,
                                                    .StageID = aStep.StageID,
                                                    .TemplateID = aStep.TemplateID,
                                                    .PDocID = bulkPrintDoc.DocumentID
                                                }
                                                ' The letter action links to the generated document
                                                ' through PDocID.
                                                arcAction.Save(ErrMsg)

                                                'Now add an action step record so reporting shows on each step
                                                'Add Step Actions
                                                Dim obj As New ArcClasses.ArcStepAction
                                                obj.BatchID = BatchId
                                                obj.ActionDate = bulkPrintDoc.Job.AsOfDate
                                                obj.ArcID = bulkPrintDoc.Job.ID
                                                obj.StageID = aStep.StageID
                                                obj.StepID = aStep.StepID
                                                ' Email and EmailAndPrint both produce an Email step
                                                ' record that includes the address. A plain Print
                                                ' result produces a Print record without it. Any
                                                ' other delivery method leaves StepText and StepType
                                                ' at their defaults.
                                                If result.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.Email Or result.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.EmailAndPrint Then
                                                    obj.StepText = "Emailed '" & aStep.TemplateName & "' for " & result.Recipient & ", to " & result.Address
                                                    obj.StepType = AlmeVo.Enums.ArcStepActions.Email
                                                ElseIf result.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.Print Then
                                                    obj.StepText = "Printed '" & aStep.TemplateName & "' for " & result.Recipient
                                                    obj.StepType = AlmeVo.Enums.ArcStepActions.Print
                                                End If

                                                obj.TemplateID = bulkPrintDoc.Job.TemplateID
                                                obj.RefID = bulkPrintDoc.DocumentID
                                                obj.Save(ErrMsg, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)

                                                'Created new ActionType to include address information
                                                If result.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.EmailAndPrint Then
                                                    ' EmailAndPrint results get a second, Print-type
                                                    ' step record, so one result yields two rows with
                                                    ' the same BatchId.
                                                    obj = New ArcClasses.ArcStepAction
                                                    obj.BatchID = BatchId
                                                    obj.ActionDate = bulkPrintDoc.Job.AsOfDate
                                                    obj.ArcID = bulkPrintDoc.Job.ID
                                                    obj.StageID = aStep.StageID
                                                    obj.StepID = aStep.StepID
                                                    obj.StepText = "Printed '" & aStep.TemplateName & "' for " & result.Recipient & ", to " & result.Address
                                                    obj.StepType = AlmeVo.Enums.ArcStepActions.Print
                                                    obj.TemplateID = bulkPrintDoc.Job.TemplateID
                                                    obj.RefID = bulkPrintDoc.DocumentID
                                                    obj.Save(ErrMsg, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)

                                                End If
                                            End If

                                        Next

                                        'Add params to labelParams
                                        If bulkPrintSettings.PrintLabels Then
                                            ' Label address rows are looked up per generated
                                            ' document through its RefID and collected into
                                            ' addLabelInfoList.
                                            sSQL = "EXEC GetAddressLabelInfoForContactID " & xNullFunctions.iNull(bulkPrintDoc.RefID, 1, True) & ", 0"

                                            If Globals.DT.SelectFill(sSQL, "ALI", ds, ErrMsg) Then
                                                For Each row As DataRow In ds.Tables("ALI").Rows
                                                    addLabelInfoList.Add(New AddLabelInfo(row, False))
                                                Next
                                            End If


                                        End If
                                    Next

                                End If

                                ' Merging happens only for a single-document run whose delivery
                                ' step succeeded.
                                If (bulkPrintSettings.SaveToOneDocument And success) Then
                                    If Not bulkPrintSettings.BatchPrint Then
                                        If bulkPrintSettings.SaveOnly Then
                                            ' The question is asked before merging so the merged
                                            ' file can be opened afterwards. The warning that
                                            ' edits are not carried back is added only for non-PDF
                                            ' output.
                                            If MsgBox("Would you like to view this document?" & IIf(Not bulkPrintSettings.DocumentType = AlmeVo.Enums.DocumentMergeTypes.PDF, vbCrLf & vbCrLf & "Please keep in mind that any edits you make to this document will not be reflected back into Caliber.", ""), MsgBoxStyle.Question + MsgBoxStyle.YesNo, "View Document") = MsgBoxResult.Yes Then
                                                shouldViewMergedDoc = True
                                            End If
                                        End If

                                        ' The merged file is named "ArcItems " followed by today's
                                        ' date as month-day-year with dashes.
                                        success = cppe.MergeDocuments(bulkPrintSettings.DocumentType, bulkPrintSettings.PrintAll, "ArcItems " & Today.ToString("MM-dd-yyyy"), Nothing)
                                        If success And shouldViewMergedDoc Then
                                            'we need to reset the officeApplication for the PDF converting to work
                                            Functions.officeApplication = Nothing
                                            ' The path is wrapped in quotes so a path with spaces
                                            ' opens with its default application.
                                            System.Diagnostics.Process.Start("""" & cppe.MergedFilePath & """")
                                        End If

                                    Else
                                        ' Batch print mode merges through a separate call that
                                        ' also takes mMaxPrintJobItemCount.
                                        success = cppe.MergeViolationBatchDocuments(bulkPrintSettings.DocumentType, bulkPrintSettings.PrintAll, mMaxPrintJobItemCount, Nothing)
                                        If success And shouldViewMergedDoc Then
                                            'we need to reset the officeApplication for the PDF converting to work
                                            Functions.officeApplication = Nothing
                                            System.Diagnostics.Process.Start("""" & cppe.MergedFilePath & """")
                                        End If
                                    End If

                                End If

                                'Print Labels
                                If bulkPrintSettings.PrintLabels Then
                                    ' Labels are offered after all document steps; cancelling the
                                    ' options form skips label generation.
                                    Dim frm As New frmSimpleLabelOptions
                                    If frm.ShowDialog() = DialogResult.OK Then
                                        cppe.GenerateAddressLabels(frm.LabelSet)
                                    End If
                                End If
                            End If

                            'Show the results.
                            cppe.ShowResults("Architectural Bulk Print", "", True, False)

                        Else
                            ' Reached when generation succeeded but produced no documents; the
                            ' method exits without reloading the grid.
                            MsgBox("Letters were not generated in this bulk print process.  There were recipients for this letter but the recipient's mail matrix settings are incorrect.  Please check these settings and then try again.", MsgBoxStyle.Exclamation, "No Letters Generated")
                            Exit Sub
                        End If

                        'reload
                        tsbReload.PerformClick()
                    Else
                        ' Generation failed or threw in the worker; the grid is still reloaded
                        ' afterwards.
                        MsgBox("Letters were not generated in this bulk print process.", MsgBoxStyle.Exclamation, "No Letters Generated")
                    End If

                Else
                    ' Only the error-list dialog can clear bContinue, so this means the user
                    ' declined to continue past failed items.
                    MsgBox("Bulk Print cancelled by User.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                End If

            Else
                ' Reached when the second pass finds no checked, printable row.
                MsgBox("There were not any letters printed. Please refresh your viewer and try again.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If

        End If
#If Not DEBUG Then
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End Try
#End If
    End Sub
#End Region

#Region "Bulk Print Filter"

    ''' <summary>
    ''' Runs on the worker thread and fills cppe from pjItems. Its result is stored in the shared
    ''' field that RunBulkPrint reads after the status form closes.
    ''' </summary>
    Private Sub bwPrepPrinting_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwPrepPrinting.DoWork
        Dim xLog As New LoggingService.MethodTimeLogger("bwPrepPrinting_DoWork", "Toolboxes.Architectural Viewer.Bulk Print", sender, e)

        Dim errMsg = ""
        Dim totalErrorMessage = String.Empty

        bPrintPrepSuccess = cppe.GenerateDocuments(pjItems, errMsg, totalErrorMessage, False, 0D, 0D)

        If Not bPrintPrepSuccess Then
            MsgBox(errMsg, MsgBoxStyle.Exclamation, "Print Preparation Error")
        End If
    End Sub

    ''' <summary>
    ''' Closing fStatus releases the ShowDialog call in RunBulkPrint. An exception thrown in DoWork
    ''' arrives here as e.Error and turns the run into a failure.
    ''' </summary>
    Private Sub bwPrepPrinting_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwPrepPrinting.RunWorkerCompleted
        fStatus.Close()
        If e.Error IsNot Nothing Then
            bPrintPrepSuccess = False
            MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, "Print Preparation Error")
        End If
    End Sub
#End Region

#Region "Events"

    Private Sub gvMain_StartSorting(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvMain.StartSorting
        'column sorting
    End Sub

    Private Sub gvMain_SubstituteSortInfo(ByVal sender As Object, ByVal e As DevExpress.Data.SubstituteSortInfoEventArgs) Handles gvMain.SubstituteSortInfo
        'column sorting
    End Sub

    ''' <summary>
    ''' Lets the user change the request types and entry-source filters held in the viewer settings.
    ''' The settings are saved on OK and the grid reloads at once when auto load is on.
    ''' </summary>
    Private Sub mniDetailFilter_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mniDetailFilter.ItemClick
        Dim xLog As New LoggingService.MethodTimeLogger("mniDetailFilter_ItemClick", "Toolboxes.Architectural Viewer", sender, e)

        BarManager1.CloseMenus()
        Dim af As New frmArchFilter2(vs)

        ' The dialog's own Reload option is shown only when auto load is off, since otherwise the
        ' grid reloads automatically after OK.
        af.ReloadVisible = tsbAutoLoad.Down = False
        If af.ShowDialog() = DialogResult.OK Then
            vs.ArchRequestTypes = af.RequestTypes
            vs.ArchShowCalUserEntries = af.ShowCalUserEntries
            vs.ArchShowHomeownerEntries = af.ShowHomeOwnerEntries
            vs.Save()

            If tsbAutoLoad.Down Then
                tsbReload.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renames the grid's column customization window to "Column Chooser" whenever it is opened.
    ''' </summary>
    Private Sub gvMain_ShowCustomizationForm(sender As Object, e As EventArgs) Handles gvMain.ShowCustomizationForm
        If gvMain.CustomizationForm IsNot Nothing Then
            gvMain.CustomizationForm.Text = "Column Chooser"
        End If
    End Sub
#End Region

End Class
