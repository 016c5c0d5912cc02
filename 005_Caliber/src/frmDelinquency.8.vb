' Part of the delinquency form that works out the next collection stage, lists notes, drives the
' letter context menu (reprint and delete) and records manual-processing and vendor choices on the
' current delinquency. Every method acts on the shared mCurDelinquency and on form-level flags
' such as bIsPastDue, bLastNotificationExists and bNotesLoaded. Actions and notes are loaded
' lazily, only when their collections are empty. New actions are inserted at index 0 of the
' actions list before saving and reloading. Each method wraps its body the same way: it logs
' entry, times itself with a stopwatch, logs and rethrows any exception, and logs the elapsed
' milliseconds in Finally.
Imports AlmeVo

Partial Public Class frmDelinquency
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Walks the delinquency's actions to find a Notification whose template matches a stage in
    ''' cboNextActions, then selects the stage after it, enables the follow-up controls, colours the
    ''' action button by due state and returns that action's date. If nothing matches, it resets the
    ''' controls and flags and returns the delinquency's NextActionDate, or the picker date when
    ''' there is no delinquency.
    ''' </summary>
    Private Function GetLastNotificationDateAndSetNextAction() As Date
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Delinquency", False)
        Dim _t As System.Diagnostics.Stopwatch = Stopwatch.StartNew
        Try
            Dim curDate As Date
            If mCurDelinquency IsNot Nothing Then
                ' curDate is taken from the picker but is not read again in this method.
                curDate = dpNextFollowUpDate.Value
                ' Actions load only when the list is empty, so a delinquency with no actions runs
                ' this load on every call.
                If mCurDelinquency.Actions.Count = 0 Then mCurDelinquency.LoadActions()
                ' Actions are scanned in list order and the first matching notification wins;
                ' actions added by this form are inserted at index 0, so they are met first.
                For Each curAction As Common_Objects.DelinquencyAction In mCurDelinquency.Actions
                    If curAction.ActionType = AlmeVo.Enums.DelinquencyActions.Notification Then
                        ' The scan runs backwards from Count-2, so the last combo item is never
                        ' compared against a template name; every item checked must carry a
                        ' DelinquencyStage in its tag.
                        For i = cboNextActions.Items.Count - 2 To 0 Step -1
                            If CType(cboNextActions.Items(i).tag, Common_Objects.DelinquencyStage).TemplateName = curAction.TemplateName Then
                                ' Moves to the stage after the matched one unless the match is
                                ' already at the highest compared index. Example: with 5 items the
                                ' loop covers indexes 3 down to 0; a match at 1 selects 2, while a
                                ' match at 3 stays on 3.
                                If i < cboNextActions.Items.Count - 2 Then
                                    cboNextActions.SelectedIndex = i + 1
                                Else
                                    cboNextActions.SelectedIndex = i
                                End If
                                dpNextFollowUpDate.Enabled = True
                                btnActionNow.Enabled = True
                                ' A follow-up date of today or earlier marks the account past due
                                ' and paints the action button red with white text.
                                If dpNextFollowUpDate.Value.ToShortDateString <= Today Then
                                    btnActionNow.ForeColor = Color.White
                                    btnActionNow.BackColor = Color.Firebrick
                                    bIsPastDue = True
                                Else
                                    btnActionNow.ForeColor = SystemColors.ControlText
                                    btnActionNow.BackColor = SystemColors.Control
                                    bIsPastDue = False
                                End If
                                ' The Return leaves both loops at once, so later notifications are
                                ' never examined.
                                bLastNotificationExists = True
                                Return curAction.ActionDate
                            End If
                        Next
                    ElseIf curAction.ActionType = AlmeVo.Enums.DelinquencyActions.AccountNotes Then

                    End If
                Next
            End If
            ' Fallback when no notification matched: with more than one stage, it starts at the
            ' first stage from the delinquency date; with one or none, it pins the picker to today
            ' and locks the controls.
            If cboNextActions.Items.Count > 1 Then
                cboNextActions.SelectedIndex = 0
                If mCurDelinquency IsNot Nothing Then dpNextFollowUpDate.Value = mCurDelinquency.DelinquencyDate
                dpNextFollowUpDate.Enabled = True
                btnActionNow.Enabled = True
            Else
                dpNextFollowUpDate.Value = Today
                dpNextFollowUpDate.Enabled = False
                btnActionNow.Enabled = False
            End If
            ' NextActionDate is refreshed only on this fallback path; the matched-notification
            ' path returns before reaching it.
            NextActionDate = dpNextFollowUpDate.Value.ToShortDateString
            bIsPastDue = False
            btnActionNow.ForeColor = SystemColors.ControlText
            btnActionNow.BackColor = SystemColors.Control
            bLastNotificationExists = False
            If mCurDelinquency Is Nothing Then Return dpNextFollowUpDate.Value
            Return mCurDelinquency.NextActionDate
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _t.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the notes grid from the current delinquency and sets bNotesLoaded. Each row's Tag
    ''' holds its Note object, so later handlers can reach the note from the selected row.
    ''' </summary>
    Private Sub LoadNotes()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Delinquency", False)
        Dim _t As System.Diagnostics.Stopwatch = Stopwatch.StartNew
        Try
            dgNotes.ClearDG()
            ' Lets pending window messages run, so the cleared grid can repaint before the notes
            ' are loaded.
            Application.DoEvents()
            ' With no current delinquency the grid is left empty, but its properties are still
            ' applied and bNotesLoaded is still set.
            If mCurDelinquency Is Nothing = False Then
                ' Notes are fetched only when the in-memory list is empty.
                If mCurDelinquency.Notes.Count = 0 Then
                    mCurDelinquency.LoadNotes()
                End If
                For Each curNote As CommonClasses.Note In mCurDelinquency.Notes
                    Dim newDR As New ControlsLib.DJDataGridViewRow
                    newDR.Tag = curNote
                    ' Cells are filled in order: short date, text, author and category.
                    newDR.CreateCells(dgNotes, curNote.NoteDate.ToShortDateString, curNote.NoteText, curNote.Author, curNote.Category)
                Next
            End If
            dgNotes.SetProperties()
            dgNotes.ClearSelection()
            bNotesLoaded = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _t.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when a client is set and its main module is RentalManagement; a missing
    ''' client gives False.
    ''' </summary>
    Private Function IsRentalClient() As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Delinquency", False)
        Dim _t As System.Diagnostics.Stopwatch = Stopwatch.StartNew
        Try
            Dim retVal As Boolean = False
            If curClient Is Nothing = False Then
                retVal = curClient.MainModule = AlmeVo.Enums.CaliberMainModules.RentalManagement
            End If
            Return retVal
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _t.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Function

#Region "Actions tab Menus"
    ''' <summary>
    ''' A double-click with a row selected is routed through the edit-note toolbar button, so
    ''' editing follows that button's own click handler.
    ''' </summary>
    Private Sub dgNotes_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgNotes.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim _t As System.Diagnostics.Stopwatch = Stopwatch.StartNew
        Try
            If dgNotes.SelectedRows.Count > 0 Then tsbEditNoteDX.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _t.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' View, edit and delete are all enabled together whenever at least one note row is selected,
    ''' and all disabled otherwise.
    ''' </summary>
    Private Sub dgNotes_SelectionChanged(sender As Object, e As EventArgs) Handles dgNotes.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim _t As System.Diagnostics.Stopwatch = Stopwatch.StartNew
        Try
            tsbViewNoteDX.Enabled = dgNotes.SelectedRows.Count > 0
            tsbEditNoteDX.Enabled = dgNotes.SelectedRows.Count > 0
            tsbDeleteNoteDX.Enabled = dgNotes.SelectedRows.Count > 0
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _t.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub
#End Region

#Region "Letters tab"
    ''' <summary>
    ''' Reprints the selected letter or account statement and records the reprint as a new action.
    ''' Letters go through PrintThisDelinquency and a full delinquency save. Statements are rebuilt
    ''' from stored data, saved as a single action and opened.
    ''' </summary>
    Private Sub ReprintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReprintToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim _t As System.Diagnostics.Stopwatch = Stopwatch.StartNew
        Try
            If dgLetters.SelectedRows.Count > 0 Then
                ' The row's Tag must hold the DelinquencyAction that was shown in the letters
                ' grid.
                Dim curAction As Common_Objects.DelinquencyAction = dgLetters.SelectedRows(0).Tag
                Dim bWasArchived As Boolean = False
                If curAction.ActionType = AlmeVo.Enums.DelinquencyActions.PrintLetter Or curAction.ActionType = AlmeVo.Enums.DelinquencyActions.ReprintLetter Then
                    Dim sMsg As String = ""
                    Dim nPDoc As Integer = 0
                    ' bWasArchived and nPDoc are read after the call, which fills them in: they
                    ' decide the action text and the stored document ID.
                    If PrintThisDelinquency(curAction, curAction.ActionDate, False, False, bWasArchived, nPDoc, Nothing) Then
                        Dim newAction As New Common_Objects.DelinquencyAction(mCurDelinquency.DelinquencyID, 0)
                        ' Gives text like "Resent 'Past Due' letter from archive." when the
                        ' document came from the archive, or the same text without " from archive"
                        ' otherwise.
                        newAction.Action = "Resent '" & curAction.TemplateName & "' letter" & IIf(bWasArchived,
                    " from archive", "") & "."
                        newAction.ActionDate = Now
                        newAction.ActionType = AlmeVo.Enums.DelinquencyActions.ReprintLetter
                        newAction.StageID = curAction.StageID
                        newAction.TemplateID = curAction.TemplateID
                        newAction.TemplateName = curAction.TemplateName
                        newAction.PDocID = nPDoc
                        mCurDelinquency.Actions.Insert(0, newAction)
                        ' Saves the delinquency with the new action at the head of the list, then
                        ' reloads the actions view from it.
                        SaveDelinquency(False)
                        LoadActions()
                        ' bLastNotificationExists is whatever
                        ' GetLastNotificationDateAndSetNextAction last set; without a matched
                        ' notification the label shows "Now" instead of a date.
                        If bLastNotificationExists Then
                            lblFollowUpDate.Text = dpNextFollowUpDate.Value.ToShortDateString
                        Else
                            lblFollowUpDate.Text = "Now"
                        End If
                        ' Clears the print checkbox once the reprint is recorded.
                        chkPrint.Checked = False
                    Else
                        If sMsg <> "" Then
                            MsgBox(sMsg, MsgBoxStyle.Exclamation, gBrandName)
                        End If
                    End If
                ElseIf curAction.ActionType = AlmeVo.Enums.DelinquencyActions.PrintAccountStatement Or curAction.ActionType = AlmeVo.Enums.DelinquencyActions.ReprintAccountStatement Or curAction.ActionType = AlmeVo.Enums.DelinquencyActions.ReprintAccountStatementACH Then
                    Dim myCollectionStatements As New Statements
                    Dim sStatus As String = ""
                    Dim sStatementPath As String = ""
                    Dim d As Date
                    Dim tmpAction As New Common_Objects.DelinquencyAction(mCurDelinquency.DelinquencyID, 0)
                    If curAction Is Nothing = False Then d = curAction.ActionDate
                    ' The delinquency ID, the fixed argument and the original action date go in;
                    ' on success sStatementPath holds the rebuilt file and sStatus carries any
                    ' message.
                    If myCollectionStatements.ReconstitueIndividualStatement(mCurDelinquency.DelinquencyID, 47, sStatementPath, d, sStatus) Then
                        tmpAction = New Common_Objects.DelinquencyAction(mCurDelinquency.DelinquencyID, 0)
                        tmpAction.Action = "Reprinted 'Account Statement'."
                        tmpAction.ActionDate = Date.Today
                        tmpAction.ActionType = AlmeVo.Enums.DelinquencyActions.ReprintAccountStatement
                        ' The mailing and statement settings are copied from the original action
                        ' so the record reflects how the reprinted statement was built.
                        tmpAction.SendLetter = curAction.SendLetter
                        tmpAction.SendToAllUnitAddressess1 = curAction.SendToAllUnitAddressess1
                        tmpAction.OverrideMailMatrix = curAction.OverrideMailMatrix
                        tmpAction.SendStatement = curAction.SendStatement
                        tmpAction.IncludeCoupon = curAction.IncludeCoupon
                        tmpAction.StatementBeginDate = curAction.StatementBeginDate
                        tmpAction.StatementRunDate = curAction.StatementRunDate
                        tmpAction.StatementDueDate = curAction.StatementDueDate
                        tmpAction.StageID = curAction.StageID
                        tmpAction.TemplateID = curAction.TemplateID
                        tmpAction.TemplateName = curAction.TemplateName
                        ' The action is added to the in-memory list before its own Save; a failed
                        ' save shows sStatus and exits with the action still in the list.
                        mCurDelinquency.Actions.Insert(0, tmpAction)
                        If tmpAction.Save(sStatus, DT) = False Then
                            MsgBox(sStatus, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End If
                        ' Opens the rebuilt statement file with the program that Windows
                        ' associates with its type.
                        Process.Start(sStatementPath)
                    Else
                        MsgBox("Unable to reconstitute the statement." & vbNewLine & sStatus)
                        Exit Sub
                    End If
                End If
            End If
            ' Resetting DialogResult to None keeps the form open after the menu click; the Exit
            ' Sub paths above return before this line.
            DialogResult = DialogResult.None
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _t.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, soft-deletes the selected letter action by setting IsDeleted and saving.
    ''' On success it removes the action from the letters grid, the actions list and the matching
    ''' actions-grid row.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim _t As System.Diagnostics.Stopwatch = Stopwatch.StartNew
        Try
            If dgLetters.SelectedRows.Count > 0 Then
                If MsgBox("Are you sure you want to delete this letter?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                    Dim curAction As Common_Objects.DelinquencyAction = dgLetters.SelectedRows(0).Tag
                    Dim sMsg As String = ""
                    curAction.IsDeleted = True
                    ' If the save fails, the flag is restored so the in-memory action still
                    ' matches its stored state.
                    If curAction.Save(sMsg, DT) = False Then
                        curAction.IsDeleted = False
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, gBrandName)
                        Exit Sub
                    Else
                        dgLetters.RemoveRow(dgLetters.SelectedRows(0))
                        mCurDelinquency.Actions.Remove(curAction)
                        ' Actions-grid rows are matched by DelinquencyActionID, not by reference,
                        ' and the loop stops at the first match so only one row is removed.
                        For i = 0 To dgActions.AllRows.Count - 1
                            If CType(dgActions.AllRows(i).Tag, Common_Objects.DelinquencyAction).DelinquencyActionID = curAction.DelinquencyActionID Then
                                dgActions.RemoveRow(dgActions.AllRows(i))
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _t.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Sets which context-menu items are enabled for the selected letter row's action type. Printed
    ''' letters and printed or ACH statements can be reprinted and viewed. Reprinted letters can
    ''' only be viewed. Any other type, including ReprintAccountStatement, is only enabled for
    ''' deletion.
    ''' </summary>
    Private Sub cmnuLetters_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuLetters.Opening
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim _t As System.Diagnostics.Stopwatch = Stopwatch.StartNew
        Try
            ' Both items are made visible first; the delete item is hidden again at the end
            ' whatever was selected, so only its enabled state varies.
            DeleteToolStripMenuItem.Visible = True
            ReprintToolStripMenuItem.Visible = True
            If dgLetters.SelectedRows.Count > 0 Then
                If CType(dgLetters.SelectedRows(0).Tag, Common_Objects.DelinquencyAction).ActionType = AlmeVo.Enums.DelinquencyActions.PrintLetter Then
                    ReprintToolStripMenuItem.Enabled = True
                    mniViewDocument.Enabled = True
                    DeleteToolStripMenuItem.Enabled = False
                ElseIf CType(dgLetters.SelectedRows(0).Tag, Common_Objects.DelinquencyAction).ActionType = AlmeVo.Enums.DelinquencyActions.PrintAccountStatement Or CType(dgLetters.SelectedRows(0).Tag, Common_Objects.DelinquencyAction).ActionType = AlmeVo.Enums.DelinquencyActions.ReprintAccountStatementACH Then
                    ReprintToolStripMenuItem.Enabled = True
                    mniViewDocument.Enabled = True
                    DeleteToolStripMenuItem.Enabled = False
                ElseIf CType(dgLetters.SelectedRows(0).Tag, Common_Objects.DelinquencyAction).ActionType = AlmeVo.Enums.DelinquencyActions.ReprintLetter Then
                    ReprintToolStripMenuItem.Enabled = False
                    mniViewDocument.Enabled = True
                    DeleteToolStripMenuItem.Enabled = False
                Else
                    ReprintToolStripMenuItem.Enabled = False
                    mniViewDocument.Enabled = False
                    DeleteToolStripMenuItem.Enabled = True
                End If
            Else
                ' With no row selected, every item is disabled.
                ReprintToolStripMenuItem.Enabled = False
                DeleteToolStripMenuItem.Enabled = False
                mniViewDocument.Enabled = False
            End If
            DeleteToolStripMenuItem.Visible = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _t.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub
#End Region

#Region "Manual Tab"
    ''' <summary>
    ''' Syncs the manual-only checkbox with the delinquency. Checking it may ask for a reason, and
    ''' unchecking clears the manual flag and empties and disables the reason combo.
    ''' </summary>
    Private Sub chkManualOnly_CheckedChanged(sender As Object, e As EventArgs) Handles chkManualONly.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim _t As System.Diagnostics.Stopwatch = Stopwatch.StartNew
        Try
            If chkManualONly.Checked = True Then
                cmbManualReasons.Enabled = True
                ' The reason dialog only appears when the account is not yet manual and has no
                ' stored reason. If a reason is already stored, checking the box enables the
                ' combo and sets IsManualProcessOnly again.
                If mCurDelinquency.IsManualProcessOnly = False And mCurDelinquency.ManualProcessReason <= 0 Then
                    Dim frmMPR As New frmManualProcessReason
                    ' Accepting the dialog stores the chosen reason ID and text, marks the account
                    ' manual and refreshes the reasons combo so the new reason can be shown.
                    If frmMPR.ShowDialog = DialogResult.OK Then
                        mCurDelinquency.ManualProcessReason = frmMPR.SelectedReasonID
                        mCurDelinquency.IsManualProcessOnly = True
                        mCurDelinquency.ManualReasonString = frmMPR.SelectedReasonText
                        LoadManualReasons()
                    Else
                        ' Unchecking here raises this handler again, which runs the Else branch:
                        ' it clears IsManualProcessOnly and the combo selection and disables the
                        ' combo that was enabled above.
                        chkManualONly.Checked = False
                        Exit Sub
                    End If
                Else
                    mCurDelinquency.IsManualProcessOnly = True
                End If
            Else
                mCurDelinquency.IsManualProcessOnly = False
                cmbManualReasons.SelectedIndex = -1
                cmbManualReasons.Enabled = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _t.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps VendorID in step with the combo: no selection stores 0, otherwise the selected
    ''' ComboObj's ID is stored.
    ''' </summary>
    Private Sub cmbVendor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbVendor.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim _t As System.Diagnostics.Stopwatch = Stopwatch.StartNew
        Try
            If cmbVendor.SelectedItem Is Nothing Then
                mCurDelinquency.VendorID = 0
            Else
                mCurDelinquency.VendorID = CType(cmbVendor.SelectedItem, SharedObjects.ComboObj).ID
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _t.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub
#End Region
End Class
