' Event handlers for a form that shows one delinquency record: they open letters and statements
' from the actions grid, open stored documents from the documents grid, store a manual-process
' reason, paint gradient backgrounds, run print preparation on a background worker, and pass note
' toolbar clicks to note routines. Every handler uses the same wrapper: a MethodTimeLogger.Enter
' call, a Stopwatch, a Catch that logs a Fault and rethrows, and a Finally that logs the elapsed
' milliseconds. The handlers share form fields, chiefly mCurDelinquency, bIsLoading, pe, pjItems,
' bPrintPrepSuccess and fStatus. Print preparation needs pe and pjItems set before bwPrepPrinting
' starts, and fStatus open before the worker completes. DelinquencyActionShort is a small value
' holder filled from a DataRow, and its ToString returns the template name for display.
Imports Common_Objects
Imports System.ComponentModel
Imports System.Reflection
Imports CaliberPrinting
Imports Delinquency
Imports AlmeVo.xNullFunctions

Partial Public Class frmDelinquency
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variable Declarations/Properties"

#Region "Internal Variables"

#End Region 'Internal Variables

#Region "Controls"

#End Region 'Controls

#Region "Property Bags"

#End Region 'Property Bags

#End Region 'Variable Declarations/Properties

#Region "In Form Event Procedures"
    ''' <summary>
    ''' One handler serves both a double-click on dgLetters and the View Document menu item, and it
    ''' acts only on the first selected row. Letter actions are opened through ViewThisLetter.
    ''' Statement actions (print, send, mass-emailed) are rebuilt into a file that is opened with
    ''' the shell. Any other action type does nothing.
    ''' </summary>
    Private Sub mniViewDocument_Click(sender As Object, e As EventArgs) Handles dgLetters.CellDoubleClick, mniViewDocument.Click
        ' GetMethod finds this handler by its name string, nonpublic instance binding and exact
        ' parameter types. If the method is renamed or its signature changes, the same string in
        ' all three logger calls must change too, or GetMethod returns Nothing.
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquency).GetMethod("mniViewDocument_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        ' The elapsed time is reported in the Finally block, so it covers the early Exit Sub paths
        ' as well.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            Dim pAction As Common_Objects.DelinquencyAction
            ' With no row selected nothing is opened, but DialogResult is still reset below.
            If dgLetters.SelectedRows.Count > 0 Then
                ' The row Tag is converted to DelinquencyAction without a check. A tag of any
                ' other type throws here, and the outer Catch logs and rethrows the error.
                pAction = dgLetters.SelectedRows(0).Tag
                ' Or does not short-circuit in VB, but both sides only read ActionType, so no side
                ' effect depends on evaluation order.
                If pAction.ActionType = AlmeVo.Enums.DelinquencyActions.Letter Or pAction.ActionType = AlmeVo.Enums.DelinquencyActions.LetterMassGenerated Then

                    ' A False result means the stored letter could not be shown. The cursor is
                    ' reset before the message box so the user is not left with a busy cursor
                    ' behind the dialog.
                    If ViewThisLetter(pAction.TemplateID, pAction.DelinquencyID, AlmeVo.Enums.ObjectTypes.Delinquency, pAction.PDocID) = False Then
                        Cursor = Cursors.Default
                        Cursor.Show()
                        MsgBox("This letter is not available in the database.  The letter was not properly saved upon generation.", vbExclamation + vbOKOnly, "Letter Not Available")
                    End If

                ElseIf pAction.ActionType = AlmeVo.Enums.DelinquencyActions.PrintStatement _
                    Or pAction.ActionType = AlmeVo.Enums.DelinquencyActions.SendStatement _
                    Or pAction.ActionType = AlmeVo.Enums.DelinquencyActions.StatementMassEmailed Then

                    'Reconstitute Statement
                    Dim mStatements As New Statements
                    ' Set to True only when the statement file was written and pFilePath points to
                    ' it.
                    Dim pResult As Boolean

                    ' Both strings start empty and are filled by ReconstitueIndividualStatement:
                    ' pFilePath with the file to open on success, ErrMsg with the reason on
                    ' failure.
                    Dim pFilePath As String = ""
                    Dim ErrMsg As String = ""

                    'Here we are using pAction.ActionDate because in the database Statement Blob is saved with message date instead of file date
                    Dim PrintDate = pAction.ActionDate
                    ' The statement is rebuilt for mCurDelinquency.DelinquencyID, the form's
                    ' current record, together with the action date taken from the selected row.
                    pResult = mStatements.ReconstitueIndividualStatement(mCurDelinquency.DelinquencyID, AlmeVo.Enums.ObjectTypes.Delinquency, pFilePath, PrintDate, ErrMsg)


                    ' On success the file opens in whatever application the shell associates with
                    ' its extension.
                    If pResult = True Then
                        Process.Start(pFilePath)
                    Else
                        ' The generic line is shown first, then the error text from the
                        ' reconstitution, separated by a newline.
                        MsgBox("Unable to reconstitute the statement." & ControlChars.NewLine & ErrMsg)
                        ' Leaving here skips the DialogResult reset, but the Finally block still
                        ' logs the timing.
                        Exit Sub
                    End If
                End If

            End If
            ' Setting DialogResult to None stops a modally shown form from closing as a side
            ' effect of the click, so the user stays on the record.
            DialogResult = DialogResult.None
        Catch ex As Exception
            ' Fault records the exception against this method. The bare Throw that follows
            ' rethrows it with its original stack trace.
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquency).GetMethod("mniViewDocument_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquency).GetMethod("mniViewDocument_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Enables View on the documents context menu only while a document row is selected. The menu
    ''' is never cancelled, so it still opens with the item greyed out.
    ''' </summary>
    Private Sub cmDocs_Opening(sender As Object, e As CancelEventArgs) Handles cmDocs.Opening
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquency).GetMethod("cmDocs_Opening", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(CancelEventArgs)}, Nothing), "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dgDocuments.SelectedRows.Count > 0 Then
                mniViewDoc.Enabled = True
            Else
                mniViewDoc.Enabled = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquency).GetMethod("cmDocs_Opening", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(CancelEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquency).GetMethod("cmDocs_Opening", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(CancelEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the selected document's ComboObj. A Tag of 0 sends the ID to Reprint, a Tag of 1
    ''' downloads a saved statement blob and opens it, and any other Tag value does nothing.
    ''' </summary>
    Private Sub mniViewDoc_Click(sender As Object, e As EventArgs) Handles mniViewDoc.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquency).GetMethod("mniViewDoc_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dgDocuments.SelectedRows.Count > 0 Then
                Dim tdoc As SharedObjects.ComboObj
                tdoc = dgDocuments.SelectedRows(0).Tag
                If tdoc.Tag = 0 Then
                    ' Reprint receives a one-element list holding this document's ID, with Nothing
                    ' as its second argument.
                    Call Reprint(New ArrayList From {tdoc.ID}, Nothing)
                ElseIf tdoc.Tag = 1 Then
                    ' This inner Try turns download, file-write and Process.Start failures into a
                    ' message box. Those errors therefore never reach the outer Catch, so they are
                    ' neither Fault-logged nor rethrown.
                    Try
                        Dim dbB() As Byte = Nothing
                        Dim sError As String = ""
                        ' Reads column StatementBlob from table Statements where StatementID
                        ' equals tdoc.ID. It fills dbB with the bytes and sError with the reason
                        ' when it returns False.
                        If DT.DownloadObject(dbB, "Statements", "StatementID", "StatementBlob", tdoc.ID, sError) = False Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If

                        Dim sFile As String = ""

                        ' A fresh Statements instance supplies the path that the blob is written
                        ' to and then opened from.
                        sFile = (New Statements).GetNextFileName(False)

                        ' FileMode.Create overwrites any existing file at sFile, so a reused name
                        ' gets the new blob rather than stale bytes.
                        Using f As New IO.FileStream(sFile, IO.FileMode.Create, IO.FileAccess.Write)
                        ' The whole array is written in one call. If dbB is still Nothing at this
                        ' point, dbB.Length throws and the inner Catch shows the message.
                        f.Write(dbB, 0, dbB.Length)
                        f.Flush()
                        ' End Using closes the stream before Process.Start, so the whole blob is on
                        ' disk and the handle is released before the file is opened.
                        End Using

                        Process.Start(sFile)
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    End Try


                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquency).GetMethod("mniViewDoc_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquency).GetMethod("mniViewDoc_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

#End Region 'In Form Event Procedures

    ''' <summary>
    ''' Copies the chosen manual-process reason ID into mCurDelinquency. It does so only when the
    ''' manual-only box is checked and bIsLoading is False, so filling the combo while the form
    ''' loads does not overwrite the record's stored reason.
    ''' </summary>
    Private Sub cmbManualReasons_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbManualReasons.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquency).GetMethod("cmbManualReasons_SelectedIndexChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If chkManualONly.Checked And bIsLoading = False Then
                ' A cleared selection leaves ManualProcessReason unchanged instead of resetting
                ' it.
                If Me.cmbManualReasons.SelectedItem IsNot Nothing Then
                    mCurDelinquency.ManualProcessReason = DirectCast(cmbManualReasons.SelectedItem, SharedObjects.ComboObj).ID
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquency).GetMethod("cmbManualReasons_SelectedIndexChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquency).GetMethod("cmbManualReasons_SelectedIndexChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Repaints the gradient over the whole client area on every Paint event, so resizing or
    ''' uncovering the form redraws the theme background.
    ''' </summary>
    Private Sub frmDelinquency_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquency).GetMethod("frmDelinquency_Paint", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PaintEventArgs)}, Nothing), "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.theme_color)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquency).GetMethod("frmDelinquency_Paint", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PaintEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquency).GetMethod("frmDelinquency_Paint", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PaintEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the BackgroundWorker thread. It asks pe to generate documents for pjItems and keeps
    ''' the outcome in bPrintPrepSuccess, so code that runs after completion can check whether
    ''' preparation worked.
    ''' </summary>
    Private Sub bwPrepPrinting_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwPrepPrinting.DoWork
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquency).GetMethod("bwPrepPrinting_DoWork", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DoWorkEventArgs)}, Nothing), "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Filled by GenerateDocuments with the failure text, which is shown when the call
            ' returns False.
            Dim sError = ""
            Dim sAcha As String = String.Empty
            bPrintPrepSuccess = pe.GenerateDocuments(pjItems, sError, sAcha, False, 0, 0)

            ' On failure the error is shown and the method exits. bPrintPrepSuccess stays False
            ' for later checks, and the Finally block still logs the timing.
            If bPrintPrepSuccess = False Then
                MsgBox(sError, vbExclamation + vbOKOnly, "Print Preparation Error")
                Exit Sub
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquency).GetMethod("bwPrepPrinting_DoWork", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DoWorkEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquency).GetMethod("bwPrepPrinting_DoWork", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DoWorkEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' When the worker is started from the UI thread, BackgroundWorker raises this on that thread,
    ''' which makes it the place to close fStatus. It closes fStatus whether or not preparation
    ''' succeeded, so fStatus must already be shown and not Nothing.
    ''' </summary>
    Private Sub bwPrepPrinting_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwPrepPrinting.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquency).GetMethod("bwPrepPrinting_RunWorkerCompleted", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(RunWorkerCompletedEventArgs)}, Nothing), "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            fStatus.Close()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquency).GetMethod("bwPrepPrinting_RunWorkerCompleted", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(RunWorkerCompletedEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquency).GetMethod("bwPrepPrinting_RunWorkerCompleted", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(RunWorkerCompletedEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' One handler paints six tab pages. Sender is cast to XtraTabPage, so only controls of that
    ''' type should be attached to it, or the cast throws.
    ''' </summary>
    Private Sub tabPage_Paint(sender As Object, e As PaintEventArgs) Handles tpInfo.Paint, tpActions.Paint, tpFines.Paint, tpNotes.Paint, tpCharges.Paint, tpDocuments.Paint
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquency).GetMethod("tabPage_Paint", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PaintEventArgs)}, Nothing), "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The gradient fills the page's own client rectangle, not the form's, so each page
            ' paints its full area.
            ThemeTools.Functions.PaintGradient(DirectCast(sender, DevExpress.XtraTab.XtraTabPage).ClientRectangle, e, ThemeTools.Functions.GradientTypes.theme_color)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquency).GetMethod("tabPage_Paint", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PaintEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquency).GetMethod("tabPage_Paint", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PaintEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    'Notes
    Private Sub tsbNewNoteDX_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNewNoteDX.ItemClick
        ' Each note toolbar handler wraps exactly one note routine in the timing logger: New,
        ' Edit, Delete, View and Print call NewNote, EditNote, DeleteNote, ViewNote and PrintNote.
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquency).GetMethod("tsbNewNoteDX_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The wrapper catches nothing itself, so an exception from NewNote is Fault-logged and
            ' rethrown to the caller.
            NewNote()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquency).GetMethod("tsbNewNoteDX_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquency).GetMethod("tsbNewNoteDX_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    Private Sub tsbEditNoteDX_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEditNoteDX.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquency).GetMethod("tsbEditNoteDX_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Errors from EditNote follow the same log-and-rethrow path as every other handler
            ' here.
            EditNote()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquency).GetMethod("tsbEditNoteDX_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquency).GetMethod("tsbEditNoteDX_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    Private Sub tsbDeleteNoteDX_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDeleteNoteDX.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquency).GetMethod("tsbDeleteNoteDX_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Any confirmation or refresh after deleting happens inside DeleteNote, not in this
            ' wrapper.
            DeleteNote()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquency).GetMethod("tsbDeleteNoteDX_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquency).GetMethod("tsbDeleteNoteDX_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    Private Sub tsbViewNoteDX_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbViewNoteDX.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquency).GetMethod("tsbViewNoteDX_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Only the timing log wraps ViewNote; no selection check is made here.
            ViewNote()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquency).GetMethod("tsbViewNoteDX_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquency).GetMethod("tsbViewNoteDX_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    Private Sub tsbPrintDX_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPrintDX.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquency).GetMethod("tsbPrintDX_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The Print toolbar button prints a note through PrintNote, not a delinquency
            ' document.
            PrintNote()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquency).GetMethod("tsbPrintDX_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquency).GetMethod("tsbPrintDX_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

End Class

#Region "Helper Classes"

''' <summary>
''' Holds one delinquency action row: template name and ID, follow-up days, fine amount, whether to
''' assess the fine, and stage ID. It is filled either through its properties or straight from a
''' DataRow.
''' </summary>
Public Class DelinquencyActionShort
    Private mTemplateName As String
    Private mFollowUpDays As Integer
    ''' <summary>
    ''' FineAmount is kept as a String exactly as it comes from the row, so callers that need a
    ''' number must convert it themselves.
    ''' </summary>
    Private mFineAmount As String
    Private mAssessFine As Boolean
    Private mStageID As Integer
    Private mTemplateID As Integer

    Public Property TemplateName() As String
        Get
            Return mTemplateName
        End Get
        Set(value As String)
            mTemplateName = value
        End Set
    End Property

    Public Property FollowUpDays As Integer
        Get
            Return mFollowUpDays
        End Get
        Set(value As Integer)
            mFollowUpDays = value
        End Set
    End Property

    Public Property FineAmount As String
        Get
            Return mFineAmount
        End Get
        Set(value As String)
            mFineAmount = value
        End Set
    End Property

    Public Property AssessFine As Boolean
        Get
            Return mAssessFine
        End Get
        Set(value As Boolean)
            mAssessFine = value
        End Set
    End Property

    Public Property StageID As Integer
        Get
            Return mStageID
        End Get
        Set(value As Integer)
            mStageID = value
        End Set
    End Property

    Public Property TemplateID As Integer
        Get
            Return mTemplateID
        End Get
        Set(value As Integer)
            mTemplateID = value
        End Set
    End Property

    ''' <summary>
    ''' Returning the template name makes list controls display this object by that name. An
    ''' instance that was never filled returns Nothing.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mTemplateName
    End Function

    ''' <summary>
    ''' A parameterless constructor leaves every field at its default (Nothing, 0 or False) so the
    ''' object can be filled through its properties.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Reads the columns Name, FollowUpDays, FineAmount, AssessFine, StageID and TemplateID, each
    ''' passed through sNull, iNull or bNull before assignment. A row without one of these columns
    ''' makes the DataRow indexer throw an ArgumentException.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mTemplateName = sNull(dr("Name"))
        mFollowUpDays = iNull(dr("FollowUpDays"))
        mFineAmount = sNull(dr("FineAmount"))
        mAssessFine = bNull(dr("AssessFine"))
        mStageID = iNull(dr("StageID"))
        mTemplateID = iNull(dr("TemplateID"))
    End Sub

End Class

#End Region  'Helper Classes
