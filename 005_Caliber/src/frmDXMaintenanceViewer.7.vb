' Runs the maintenance viewer's bulk print of checked work orders and toggles its street-name
' sort. The bulk print handler checks the grid's checked rows and fills in missing templates from
' the client default or a picker dialog. It then takes job options from frmBulkPrintFilter and
' builds one PrintLetterJobItem per checked row in sorted order. A BackgroundWorker, shown through
' a modal frmStatus, prepares documents in the PrintEngine cppe. The handler then edits, sends or
' saves them, records sent-letter actions, merges and labels as the settings ask, and reloads the
' grid. Both handlers share the vs settings, the reload button and the same enter, fault and
' timing logging pattern.
Imports System.Data.OleDb
Imports DevExpress.XtraBars
Imports CaliberPrinting
Imports Common_Objects
Imports System.ComponentModel
Imports DevExpress.XtraSplashScreen
Imports AlmeVo

Partial Public Class frmDXMaintenanceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl
#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Handles both the toolbar button and the menu item, so either entry point runs the same whole
    ''' bulk print flow, and every early Exit Sub still passes through the Finally timing log.
    ''' </summary>
    Private Sub tsbRunBulkPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbRunBulkPrint.ItemClick, RunToolStripMenuItem.ItemClick
        ' The MethodInfo is looked up by name and exact parameter types, so renaming the method or
        ' changing its signature makes GetMethod return Nothing for the logger unless this string
        ' and type array change too.
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXMaintenanceViewer).GetMethod("tsbRunBulkPrint_Click", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim swTSB As System.Diagnostics.Stopwatch = Stopwatch.StartNew
        Try
            BarManager1.CloseMenus()
            ' Closing the grid editor commits a pending cell edit first, so a colPrint box the
            ' user has just ticked is counted by the checks below.
            gvMain.CloseEditor()

            If gvMain.RowCount = 0 Then
                MsgBox("There is nothing to print.  Check your filter settings and click the 'Reload' button.", MsgBoxStyle.Exclamation, "Nothing To Print")
                Exit Sub
            End If

            'Check to see that at least one row is selected to print 
            Dim bNothingToPrint As Boolean = True
            Dim iR As Integer
            ' This pass only decides whether there is anything worth printing: a row counts when
            ' it is checked, not Monitored and has a TemplateName. Closed rows count only when the
            ' viewer setting allows them. The job list further down is built from colPrint alone.
            If vs.IncludeClosedItemsFromBulkPrint Then
                For iR = 0 To gvMain.RowCount - 1
                    Dim drHelper As DataRow = (TryCast(gvMain.GetRow(iR), DataRowView)).Row
                    If xNullFunctions.bNull(drHelper("colPrint"), 0, True) And xNullFunctions.sNull(drHelper("StatusText"), 0, True) <> "Monitored" And xNullFunctions.sNull(drHelper("TemplateName"), 0, True) <> "" Then
                        bNothingToPrint = False
                        Exit For
                    End If
                Next
            Else
                For iR = 0 To gvMain.RowCount - 1
                    Dim dr As DataRow = (TryCast(gvMain.GetRow(iR), DataRowView)).Row
                    If xNullFunctions.bNull(dr("colPrint"), 0, True) And xNullFunctions.sNull(dr("StatusText"), 0, True) <> "Monitored" And xNullFunctions.sNull(dr("StatusText"), 0, True) <> "Closed" And xNullFunctions.sNull(dr("TemplateName"), 0, True) <> "" Then
                        bNothingToPrint = False
                        Exit For
                    End If
                Next
            End If
            If bNothingToPrint Then
                MsgBox("There is nothing to print.  You must first check at least one work order to print.", MsgBoxStyle.Exclamation, "Nothing To Print")
                Exit Sub
            End If

            ' Seeds the filter dialog; it is replaced by the dialog's own BulkSettings once the
            ' user confirms.
            Dim bs As New BulkPrintSettings(ViewerSettings.ViewerTypes.Maintenance)
            Dim bDisplayBatch As Boolean = True

            Dim sError As String = ""
            Dim ds As New DataSet
            ' The procedure is expected to return two result sets. If any row of the first has
            ' SettingsValues 1, the batch option is hidden from the filter dialog. The first row
            ' of the second sets mMaxPrintJobItemCount, which is later passed to the batch merge.
            ' If the call fails, both keep their current values.
            If DT.ExecuteSPFill("[GetViolationBatchPrintOverrides]", "Overrides", ds, sError) Then
                If ds.Tables(0) IsNot Nothing Then
                    For Each dr As DataRow In ds.Tables(0).Rows
                        If xNullFunctions.iNull(dr("SettingsValues"), 0, True) = 1 Then
                            bDisplayBatch = False
                            Exit For
                        End If
                    Next
                End If
                If ds.Tables(1) IsNot Nothing Then
                    For Each dr As DataRow In ds.Tables(1).Rows
                        mMaxPrintJobItemCount = xNullFunctions.iNull(dr("SettingsValue"), 0, True)
                        Exit For
                    Next
                End If
            End If

            Dim bNeedDefaults As Boolean = False
            ' Only checked rows with no template (TemplateID zero or less) look up their client's
            ' default, one stored procedure call per such row; for ClientID 42 the text becomes
            ' "EXEC [GetDefaultWorkOrderTemplate] 42". Only the first returned row is used.
            For iR = 0 To gvMain.RowCount - 1
                Dim dr As DataRow = (TryCast(gvMain.GetRow(iR), DataRowView)).Row
                If xNullFunctions.bNull(dr("colPrint"), 0, True) AndAlso xNullFunctions.iNull(dr("TemplateID"), 0, True) <= 0 Then

                    'Get the default template for the client
                    Dim iTmpID As Integer = 0
                    Dim sTmpName As String = ""
                    ds = New DataSet
                    Dim sSQL As String = "EXEC [GetDefaultWorkOrderTemplate] " & xNullFunctions.iNull(dr("ClientID"), 0, True)
                    ' A failed lookup stops the whole bulk print at once; rows already given a
                    ' default keep it in the grid's data.
                    If Not (DT.SelectFillDataset(sSQL, "Defaults", ds, sError)) Then
                        MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    Else
                        For Each drDefault As DataRow In ds.Tables("Defaults").Rows
                            iTmpID = xNullFunctions.iNull(drDefault("TemplateID"), 0, True)
                            sTmpName = xNullFunctions.sNull(drDefault("TemplateName"), 0, True)
                            Exit For
                        Next
                    End If

                    'Assign the template to the row if it's valid
                    If iTmpID > 0 Then
                        dr("TemplateID") = xNullFunctions.iNull(iTmpID, 0, True)
                        dr("TemplateName") = xNullFunctions.sNull(sTmpName, 0, True)
                    Else
                        'Flag that we still have rows missing templates
                        bNeedDefaults = True
                    End If
                End If

            Next

            'Something is missing so we need to pop up the defaults screen
            If bNeedDefaults Then
                Dim frm As New frmSelectDefaultTemplate
                If frm.ShowDialog = DialogResult.OK Then
                    ' This pass does not test colPrint, so every grid row that still has no
                    ' template, checked or not, is given the template picked in the dialog.
                    For iR = 0 To gvMain.RowCount - 1
                        Dim dr As DataRow = (TryCast(gvMain.GetRow(iR), DataRowView)).Row
                        If xNullFunctions.iNull(dr("TemplateID"), 0, True) <= 0 Then
                            dr("TemplateID") = xNullFunctions.iNull(frm.TemplateID, 0, True)
                            dr("TemplateName") = xNullFunctions.sNull(frm.TemplateName, 0, True)
                        End If
                    Next
                    'If frm.UseAsDefault then save this default template type setting
                    If frm.UseAsDefault Then
                        ' The default is saved with @ClientID 0 and @IsDeleted 0, alongside the
                        ' chosen template and the current user's RefID. A failed save aborts the
                        ' print after the rows have already been filled in.
                        Dim parms As OleDbParameter() = New ArrayList From {
                            BuildParam.BuildParam(OleDbType.Integer, 0, "@ClientID", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(frm.TemplateID, 0, True), "@TemplateID", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, 0, "@IsDeleted", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 0, True), "@UserID", ParameterDirection.Input, 0)
                        }.ToArray(GetType(OleDbParameter))
                        If Not (DT.ExecuteSP("[SaveDefaultTemplate]", parms, sError)) Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If
                    End If
                Else
                    'Something missing with no default - exit
                    MsgBox("Cannot continue with print job due to missing templates.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            End If

            Dim bView As Boolean = False
            Dim frmFilter As New frmBulkPrintFilter(bs, bDisplayBatch, False)
            Dim arAddLabels As New ArrayList
            Dim sPrinterName As String = pd.PrinterSettings.PrinterName

            ' Cancelling the filter dialog ends the handler with no message and nothing queued.
            If frmFilter.ShowDialog() = DialogResult.OK Then

                Dim bGroupMerged As Boolean = frmFilter.GroupByTemplate

                'Grab all of the settings for the print job from the filter form
                bs = frmFilter.BulkSettings

                'Print the letters
                Dim j As New PrintLetterJobItem
                ' pjItems is a form-level list, so it is cleared here to drop items from any
                ' earlier run before this job is built.
                pjItems.Clear()

                'Now sort the list based on the column identified
                Dim sortedList As New List(Of DataRow)
                ' All grid rows, checked or not, are copied into a list and ordered with
                ' Caliber.DXRowIndexSorter before the job items are made, so job order follows
                ' that sorter rather than raw grid order.
                Dim sorter As New Caliber.DXRowIndexSorter()

                For i As Integer = 0 To Me.gvMain.RowCount - 1
                    'Convert to DevEx Grid Helper.
                    Dim dr As DataRow = TryCast(gvMain.GetRow(i), DataRowView).Row
                    sortedList.Add(dr)
                Next

                sortedList.Sort(sorter)

                'Now add them to the job function with the sorting done
                Dim bAddFailed As Boolean = False
                ' iCount numbers only the checked rows, so JobID runs 1, 2, 3 and so on in sorted
                ' order with no gaps for unchecked rows.
                Dim iCount As Integer = 0
                If sortedList.Count > 0 Then
                    For Each dr As DataRow In sortedList
                        If xNullFunctions.bNull(dr("colPrint"), 0, True) Then
                            iCount += 1
                            j = New PrintLetterJobItem
                            j.JobItemType = Enums.ObjectTypes.MaintenanceProblem
                            j.ID = xNullFunctions.iNull(dr("ProblemID"), 0, True)
                            j.ActionID = xNullFunctions.iNull(dr("ProblemActionID"), 0, True)
                            j.TemplateID = xNullFunctions.iNull(dr("TemplateID"), 0, True)
                            j.TemplateName = xNullFunctions.sNull(dr("TemplateName"), 0, True)
                            j.ClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
                            j.GroupID = xNullFunctions.iNull(dr("GroupID"), 0, True)
                            j.JobID = iCount
                            ' The MaintenanceProblem built from the row rides along in Tag, and it
                            ' is read back after sending to attach the new action.
                            j.Tag = New MaintenanceProblem(dr)

                            'Test for required elements for job
                            If (j.ActionID = 0) Or (j.TemplateID = 0) Or (xNullFunctions.iNull(dr("VendorID"), 0, True) = 0) Then
                                bAddFailed = True
                                'Print failed - tell user why
                                j.Failed = True
                                j.FailureMessage = xNullFunctions.sNull(dr("WorkOrderNumber"), 0, True) & ": "
                                Dim bHandled As Boolean = False
                                If j.ActionID = 0 Then
                                    bHandled = True
                                    j.FailureMessage &= "No actions taken. "
                                End If
                                If j.TemplateID = 0 Then
                                    bHandled = True
                                    j.FailureMessage &= "No assocatiated template. "
                                End If
                                If xNullFunctions.iNull(dr("VendorID"), 0, True) = 0 Then
                                    bHandled = True
                                    j.FailureMessage &= "Missing vendor information."
                                End If
                                If Not bHandled Then
                                    j.FailureMessage &= "Unhandled failure"
                                End If
                            End If
                            'add job primitives to job container
                            pjItems.Add(j)
                        End If
                    Next

                    Dim bDoContinuePrint As Boolean = True
                    ' When any item failed, the failed items are listed, and the print goes on
                    ' only if the user accepts that list with OK.
                    If bAddFailed Then
                        'Report to user in errors invalidated from print job - provide list
                        Dim fpjl As List(Of PrintLetterJobItem) = pjItems.FindAll(Function(c As PrintLetterJobItem) c.Failed)
                        If fpjl IsNot Nothing Then
                            If fpjl.Count > 0 Then
                                Dim fpe As New frmBulkPrintErrorList(fpjl)
                                If fpe.ShowDialog <> DialogResult.OK Then
                                    bDoContinuePrint = False
                                End If
                            End If
                        End If
                    End If

                    If bDoContinuePrint Then
                        cppe = New PrintEngine
                        ' The preparation worker is started before the modal status form is shown.
                        ' ShowDialog blocks this handler until that form closes, so
                        ' bPrintPrepSuccess is read only after that point.
                        bwPrepPrinting = New BackgroundWorker
                        bwPrepPrinting.WorkerReportsProgress = True
                        bwPrepPrinting.WorkerSupportsCancellation = True
                        bwPrepPrinting.RunWorkerAsync()
                        fStatus = New frmStatus("Preparing to send work orders.", True, True, False)
                        fStatus.ShowDialog()

                        If bPrintPrepSuccess Then
                            'Now generate the preview documents
                            If cppe.Documents.Count > 0 Then

                                ' Documents are edited and saved as one combined file only when
                                ' SaveToOneDocument is set and the type is not pdf. The second
                                ' argument is the inverse of EditBeforeSending.
                                If cppe.EditAndSaveDocuments(bs.SaveToOneDocument And Not bs.DocumentType = Enums.DocumentMergeTypes.pdf, Not bs.EditBeforeSending, True) Then
                                    Dim bSent As Boolean = True

                                    ' If not saving to one document, or saving to one without
                                    ' SaveOnly, documents are printed and transmitted. With
                                    ' SaveOnly and SendEmails they are only transmitted. With
                                    ' SaveOnly alone, all are marked successful and bSent stays
                                    ' True.
                                    If (bs.SaveToOneDocument And Not bs.SaveOnly) Or Not bs.SaveToOneDocument Then
                                        'send the documents as written if we aren't printing to one document.
                                        bSent = cppe.PrintAndTransmitDocuments(Globals.gMgmtCO.UseWordPrintDialog, Nothing, Nothing, bs.SaveToOneDocument, Nothing)
                                    ElseIf bs.SaveToOneDocument And bs.SaveOnly And bs.SendEmails Then
                                        'send the documents as written while saving.
                                        bSent = cppe.TransmitDocuments(Nothing, Nothing)
                                    ElseIf bs.SaveToOneDocument And bs.SaveOnly Then
                                        cppe.MarkAllSuccessful()
                                    End If

                                    'Save list of actions
                                    Dim aplhList As New List(Of ActionLinkBulkPrintHelper)

                                    'Now update the database with the IDs of the documents
                                    If bSent Then
                                        ' Each document is matched through lP.Exists against the
                                        ' helpers made so far. The first document with no match
                                        ' creates a Letter_Sent action at the top of its problem's
                                        ' Actions, clears Print and saves the problem. Later
                                        ' matching documents only add their DocumentID to that
                                        ' helper's DocList, so they share one action record.
                                        For Each job As PrintDocument In cppe.Documents
                                            'lambda pointer
                                            Dim lP As New lp(job)

                                            'Determine if Action Record is a prior action with linked document
                                            Dim pA As New ProblemAction

                                            'create a matching local maintenance problem  object with the data in the print job item
                                            Dim p As MaintenanceProblem = TryCast(job.Job.Tag, MaintenanceProblem)

                                            Dim matchedHelper As ActionLinkBulkPrintHelper = aplhList.Find(AddressOf lP.Exists)

                                            If matchedHelper Is Nothing Then
                                                'Create action and setup variables
                                                pA.Action = "Sent '" & job.Job.TemplateName & "' letter."
                                                pA.ActionDate = Now()
                                                pA.ActionType = Enums.MaintenanceActions.Letter_Sent
                                                pA.Author = SharedObjects.Globals.gUsr.DisplayFL
                                                pA.Printed = True
                                                pA.Source = Common_Objects.Violation.ViolationSources.Standard
                                                pA.TemplateID = job.Job.TemplateID
                                                pA.TemplateName = job.Job.TemplateName
                                                pA.ProblemID = job.Job.ID
                                                pA.PDocID = job.DocumentID
                                                'add the action to the work order action collection.
                                                p.Actions.Insert(0, pA)
                                                p.Print = False
                                                p.Save(sError)

                                                ' The helper is built after p.Save, so it takes
                                                ' pA.ID as it stands once the problem and its
                                                ' actions are saved.
                                                Dim aplh As New ActionLinkBulkPrintHelper(p.ProblemID, Enums.ObjectTypes.MaintenanceProblem, pA.ID, Date.Now, job.DocumentID)
                                                aplhList.Add(aplh)
                                            Else
                                                'add helper to the aplh
                                                matchedHelper.DocList.Add(job.DocumentID)
                                            End If

                                            ' When labels are asked for, each sent document adds
                                            ' one AddLabelInfo for every row the vendor label
                                            ' query returns for that document's RefID.
                                            If bs.PrintLabels Then
                                                ds = New DataSet
                                                Dim sSQL As String = "EXEC GetAddressLabelInfoForVendorID " & xNullFunctions.iNull(job.RefID, 1, True) & ", 0"
                                                If DT.SelectFill(sSQL, "ALI", ds, sError) Then
                                                    Dim drALI As DataRow
                                                    For Each drALI In ds.Tables("ALI").Rows
                                                        arAddLabels.Add(New AddLabelInfo(drALI, False))
                                                    Next
                                                End If
                                            End If
                                        Next

                                        'save all of the created action objects
                                        If aplhList.Count > 0 Then
                                            ' Helpers are saved only after every document is
                                            ' processed, so each holds its complete DocList when
                                            ' written.
                                            For Each aplh As ActionLinkBulkPrintHelper In aplhList
                                                aplh.Save()
                                            Next
                                        End If

                                    End If
                                    'If requested, merge all of the letters into a single document
                                    If bs.SaveToOneDocument And bSent Then
                                        If Not bs.BatchPrint Then
                                            If bs.SaveOnly Then
                                                Dim sMessage As String
                                                ' The warning about edits not flowing back is added
                                                ' only for non-pdf output.
                                                sMessage = "Would you like to view this document?" & IIf(bs.DocumentType = Enums.DocumentMergeTypes.pdf, "", vbCrLf & vbCrLf & "Please keep in mind that any edits you make to this document will not be reflected back into Caliber.")
                                                Dim x As DialogResult = MsgBox(sMessage, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "View Document")
                                                If x = DialogResult.Yes Then
                                                    bView = True
                                                End If
                                            End If

                                            ' Because And does not short-circuit, the merge always
                                            ' runs, and the file is opened only when the merge
                                            ' succeeded and the user chose to view it. The merged
                                            ' name carries today's date in MM-dd-yyyy form.
                                            If cppe.MergeDocuments(bs.DocumentType, bs.PrintAll, "WorkOrders " & Date.Today.ToString("MM-dd-yyyy"), Nothing) And bView Then
                                                'Display merged document
                                                Functions.officeApplication = Nothing
                                                ' The path is wrapped in double quotes so a path
                                                ' with spaces is passed to the shell as one
                                                ' argument.
                                                System.Diagnostics.Process.Start(Chr(34) & cppe.MergedFilePath & Chr(34))
                                            End If
                                        Else
                                            'Batch print all into one pdf document
                                            If cppe.MergeMaintenanceBatchDocuments(bs.DocumentType, bs.PrintAll, mMaxPrintJobItemCount) And bView Then
                                                'Display merged document
                                                Functions.officeApplication = Nothing
                                                System.Diagnostics.Process.Start(Chr(34) & cppe.MergedFilePath & Chr(34))
                                            End If
                                        End If
                                    End If
                                    ' The vendors' labels gathered above are made by the background pass below,
                                    ' so the labels are asked for here only when none were gathered.
                                    If bs.PrintLabels And arAddLabels.Count = 0 Then
                                        Dim fSimpleLabelOptions As New frmSimpleLabelOptions
                                        'job completed, now generate lables
                                        If fSimpleLabelOptions.ShowDialog() = DialogResult.OK Then
                                            'Create and print address lables
                                            cppe.GenerateAddressLabels(fSimpleLabelOptions.LabelSet)

                                        End If
                                    End If
                                End If

                                ' Results are shown whenever documents were prepared, whether or
                                ' not editing and saving succeeded.
                                cppe.ShowResults("Maintenance Bulk Print", "", True, False)

                            Else
                                ' Reaching here means preparation succeeded but produced no
                                ' documents; exiting also skips labels and the grid reload.
                                MsgBox("Letters were not generated in this bulk print process.  There were recipients for this letter but the recipient's mail matrix settings are incorrect.  Please check these settings and then try again.", MsgBoxStyle.Exclamation, "No Letters Generated")
                                Exit Sub
                            End If


                            'generate the address labels in a background process
                            If bs.PrintLabels And arAddLabels.Count > 0 Then
                                Dim fSimpleLabelOptions As New frmSimpleLabelOptions
                                If fSimpleLabelOptions.ShowDialog() = DialogResult.OK Then

                                    ' The chosen label set is kept in lblSet before the label
                                    ' worker starts, and the gathered label list is passed as its
                                    ' argument.
                                    lblSet = fSimpleLabelOptions.LabelSet
                                    bwLabels = New BackgroundWorker

                                    bwLabels.RunWorkerAsync(arAddLabels)
                                    fStatus = New frmStatus("Generating address labels.", True, False, False)

                                    fStatus.ShowDialog()

                                End If
                            End If

                            ' Reloading refreshes the grid so the cleared Print flags and new
                            ' actions show after a successful preparation.
                            tsbReload.PerformClick()
                        Else
                            ' Preparation reported failure, so nothing was sent and the grid is
                            ' not reloaded.
                            MsgBox("Letters were not generated in this bulk print process.", MsgBoxStyle.Exclamation, "No Letters Generated")
                        End If
                    Else
                        MsgBox("Bulk Print cancelled by User.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    End If
                Else
                    MsgBox("There were not any letters printed. Please refresh your viewer and try again.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXMaintenanceViewer).GetMethod("tsbRunBulkPrint_Click", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            ' The fault is logged with the same MethodInfo lookup, and a bare Throw rethrows it
            ' with its original stack.
            Throw
        Finally
            swTSB.Stop()
            ' Elapsed time is logged in Finally, so early exits, cancels and faults are all timed.
            LoggingService.MethodTimeLogger.Log(GetType(frmDXMaintenanceViewer).GetMethod("tsbRunBulkPrint_Click", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), swTSB.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try

    End Sub


    Private Sub SortByNameToolStripMenuItem_CheckedChanged(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles SortByNameToolStripMenuItem.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXMaintenanceViewer).GetMethod("SortByNameToolStripMenuItem_CheckedChanged", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(ItemClickEventArgs)}, Nothing), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim swTSB As System.Diagnostics.Stopwatch = Stopwatch.StartNew
        Try
            BarManager1.CloseMenus()

            ' The setting is applied first, then the grid reloads if AutoLoad is on and loading is
            ' not suppressed, and only after that are the settings persisted.
            Me.vs.SortByStreetName = Me.SortByNameToolStripMenuItem.Checked
            If Me.vs.AutoLoad And Not bSuppressLoad Then Me.tsbReload.PerformClick()
            Me.vs.Save()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXMaintenanceViewer).GetMethod("SortByNameToolStripMenuItem_CheckedChanged", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(ItemClickEventArgs)}, Nothing), ex)
            Throw
        Finally
            swTSB.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXMaintenanceViewer).GetMethod("SortByNameToolStripMenuItem_CheckedChanged", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(ItemClickEventArgs)}, Nothing), swTSB.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

End Class
