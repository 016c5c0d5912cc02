' Lets the user edit one delinquency held in mCurDelinquency: saving it with its notes, choosing
' the next stage, loading tab contents the first time each tab is shown, and taking the next
' action now. Every method follows the same pattern: it logs entry, times itself with a stopwatch,
' logs and rethrows any exception, and logs the elapsed time in Finally. The action button calls
' AdvanceStage and then clears mCurDelinquency.Actions, so the LoadNextActions call that follows
' reloads them from the record. Saving stores the delinquency before its notes, so each note can
' take the DelinquencyID as its reference.
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports CaliberData
Imports ControlsLib
Imports Delinquency
Imports AlmeVo
Imports SharedObjects
Partial Public Class frmDelinquency
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Saves the delinquency first, then its notes, then runs the web access procedure, and finally
    ''' sets DialogResult to OK. If the delinquency itself fails to save, the error is shown and the
    ''' method returns at once, so the notes stay unsaved and the form stays open.
    ''' </summary>
    Private Sub SaveDelinquency(bShowMessage As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Delinquency", New Object() {bShowMessage}, False)

        Dim sSQL As String
        Dim sError As String
        Dim tmpNote As CommonClasses.Note
        Dim swTimer As Stopwatch = Stopwatch.StartNew()

        Try
            ' The status is cast straight from the combo index, so the combo's item order must
            ' match the enum values; index 2 becomes the enum member whose value is 2.
            mCurDelinquency.Status = CType(cboStatus.SelectedIndex, AlmeVo.Enums.DelinquencyStatuses)
            sError = ""

            If Not mCurDelinquency.Save(sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If

            ' Every note is stamped with the delinquency's ID and type after the save, so notes
            ' created before the record had an ID still point at it.
            For Each tmpNote In mCurDelinquency.Notes
                tmpNote.RefID = mCurDelinquency.DelinquencyID
                tmpNote.RefType = AlmeVo.Enums.ObjectTypes.otDelinquency

                ' Notes in the osUnknown state are skipped. Deleted notes are removed, and all
                ' other notes are saved against the client ID, with 0 given to iNull as the
                ' fallback. A failed note shows its error but does not stop the loop, and the
                ' dialog still closes with OK.
                If tmpNote.State <> AlmeVo.Enums.ObjectStates.osUnknown Then
                    If tmpNote.State = AlmeVo.Enums.ObjectStates.osDeleted Then
                        If Not tmpNote.Delete(sError) Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                        End If
                    Else
                        If Not tmpNote.Save(sError, xNullFunctions.iNull(mCurDelinquency.ClientID, 0, True)) Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                        End If
                    End If
                End If
            Next

            sSQL = ""
            ' The unit account ID and the user's RefID are joined into the EXEC text, each through
            ' iNull with 1 as the fallback.
            sSQL = "EXEC [SetDelinquencyWebAccessByUnitAccount] " & xNullFunctions.iNull(mCurDelinquency.UnitAccountID, 1, True) & "," & xNullFunctions.iNull(gUsr.RefID, 1, True)
            DT.ExecuteSQL(sSQL, "", Nothing)

            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Fills cboNextActions with every stage of the client's process, shows the current stage's
    ''' name in lblCurrentStage, and preselects the stage that follows the current one.
    ''' </summary>
    Private Sub LoadNextActions()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Delinquency", False)

        Dim dsTmp As New DataSet
        Dim tmpProcess As Common_Objects.DelinquencyProcess
        Dim tmpStage As Common_Objects.DelinquencyStage
        Dim tmpObject As SharedObjects.ComboObj
        Dim comboObjCurrentStage As SharedObjects.ComboObj = Nothing
        Dim comboObjNextStage As SharedObjects.ComboObj = Nothing
        Dim swTimer As Stopwatch = Stopwatch.StartNew()

        Try
            ' Actions are loaded only when the list is empty; btnActionNow_Click clears the list
            ' before calling here to force a fresh load.
            If mCurDelinquency.Actions.Count = 0 Then
                mCurDelinquency.LoadActions()
            End If

            tmpProcess = New Common_Objects.DelinquencyProcess
            tmpProcess.ProcessID = mCurDelinquency.ProcessID
            tmpProcess.LoadClientStages(mCurDelinquency.ClientID, False)

            cboNextActions.Items.Clear()

            For Each tmpStage In tmpProcess.Stages
                tmpObject = New SharedObjects.ComboObj(tmpStage.StageID, tmpStage.StageName)
                tmpObject.Tag = tmpStage
                cboNextActions.Items.Add(tmpObject)

                ' This test runs before the current-stage test, so only the item after the current
                ' one is taken as next. With stages 10, 20, 30 and current 20, item 20 is marked
                ' current and item 30 becomes next. If the current stage is last, no next stage is
                ' set and the selection is left alone.
                If comboObjCurrentStage IsNot Nothing AndAlso comboObjNextStage Is Nothing Then
                    comboObjNextStage = tmpObject
                End If

                If tmpObject.ID = mCurDelinquency.CurrentStageID Then
                    comboObjCurrentStage = tmpObject
                End If
            Next

            If cboNextActions.Items.Count = 0 And tmpProcess.Stages.Count > 0 Then
                tmpStage = tmpProcess.Stages(tmpProcess.Stages.Count - 1)
                tmpObject = New SharedObjects.ComboObj(tmpStage.StageID, tmpStage.StageName)
                tmpObject.Tag = tmpStage
                cboNextActions.Items.Add(tmpObject)

                cboNextActions.SelectedItem = tmpObject
            End If

            ' If no stage ID matches CurrentStageID, the label keeps its previous text.
            If comboObjCurrentStage IsNot Nothing Then
                lblCurrentStage.Text = comboObjCurrentStage.ToString
            End If
            If comboObjNextStage IsNot Nothing Then
                cboNextActions.SelectedItem = comboObjNextStage
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    Private Function GetLastStageID() As Integer
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Delinquency", False)

        Dim swTimer As Stopwatch = Stopwatch.StartNew()

        Try
            Return 0
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Function

    ''' <summary>
    ''' Loads each tab's data only the first time the tab is shown, guarded by its own flag. The
    ''' Actions and Fines tabs share the same loader and flag.
    ''' </summary>
    Private Sub TabControl1_SelectedPageChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedPageChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)

        Dim swTimer As Stopwatch = Stopwatch.StartNew()

        Try
            Select Case TabControl1.SelectedTabPage.Name
                Case "tpActions", "tpFines"
                    If Not bActionsLoaded Then LoadActions()
                Case "tpNotes"
                    If Not bNotesLoaded Then LoadNotes()
                Case "tpCharges"
                    If Not bChargesLoaded Then LoadCharges()
                Case "tpDocuments"
                    If Not bDocumentsLoaded Then LoadDocuments()
            End Select
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    Private Sub TabControl1_SelectionChanged(sender As Object, e As EventArgs) Handles TabControl1.TabIndexChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)

        Dim swTimer As Stopwatch = Stopwatch.StartNew()

        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' When the selected item is an action, its fine is shown with two decimals, and a null amount
    ''' is shown as 0.00. When the item is the "[Manual Action]" string, AddAction runs and the
    ''' action button's colours are reset to the system defaults.
    ''' </summary>
    Private Sub cboNextActions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboNextActions.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)

        Dim tmpAction As DelinquencyActionShort
        Dim swTimer As Stopwatch = Stopwatch.StartNew()

        Try
            If cboNextActions.SelectedIndex >= 0 Then
                If TypeOf cboNextActions.SelectedItem Is DelinquencyActionShort Then
                    tmpAction = cboNextActions.SelectedItem
                    txtNextFine.Text = Format(xNullFunctions.decNull(tmpAction.FineAmount, 0, True, Nothing), "0.00")
                Else
                    If TypeOf cboNextActions.SelectedItem Is String And cboNextActions.Text = "[Manual Action]" Then
                        AddAction()
                        btnActionNow.BackColor = SystemColors.Control
                        btnActionNow.ForeColor = SystemColors.ControlText
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    Private Sub AddAction()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Delinquency", False)

        Dim swTimer As Stopwatch = Stopwatch.StartNew()

        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)

        Dim swTimer As Stopwatch = Stopwatch.StartNew()

        Try
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Works out the date for the next action from the scheduled date and the latest existing
    ''' action, then advances the stage and refreshes the stage and action lists.
    ''' </summary>
    Private Sub btnActionNow_Click(sender As Object, e As EventArgs) Handles btnActionNow.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Delinquency.Action Now", New Object() {sender, e}, True)

        Dim sError As String
        Dim dtMinActionDate As Date
        Dim dtActionDate As Date
        Dim tmpAction As Common_Objects.DelinquencyAction
        Dim swTimer As Stopwatch = Stopwatch.StartNew()

        Try
            ' Drops the time part of the picker's value so the comparisons below are made by day.
            dpNextFollowUpDate.Value = New Date(dpNextFollowUpDate.Value.Year, dpNextFollowUpDate.Value.Month, dpNextFollowUpDate.Value.Day, 0, 0, 0)

            sError = ""
            ' Charges are loaded first if they have not been loaded yet, before the stage is
            ' advanced.
            If mCurDelinquency.Charges Is Nothing Then LoadCharges()

            ' Despite its name, this ends up holding the latest action date. It starts from a
            ' floor of 1 Jan 2000, so with no actions the floor is used.
            dtMinActionDate = #1/01/2000#
            For Each tmpAction In mCurDelinquency.Actions
                If tmpAction.ActionDate > dtMinActionDate Then dtMinActionDate = tmpAction.ActionDate
            Next

            ' The latest action is also cut to its day, so a new action on the same day as the
            ' last one is allowed. On rejection, the picker is set to the latest action date,
            ' including its time, and nothing is saved.
            If New Date(dtMinActionDate.Year, dtMinActionDate.Month, dtMinActionDate.Day, 0, 0, 0) > dpNextFollowUpDate.Value Then
                MsgBox("An action cannot be taken prior to existing actions, please adjust the 'Scheduled For:' date before proceeding.",
                       MsgBoxStyle.Information,
                       gBrandName)
                dpNextFollowUpDate.Value = dtMinActionDate
                Exit Sub
            Else
                ' For a future schedule the action is dated to the latest action, or to today if
                ' that action is itself in the future. For example, with the schedule five days
                ' ahead and the last action three days ago, the action takes the date of three
                ' days ago.
                If dpNextFollowUpDate.Value > Date.Today Then
                    If dtMinActionDate > Date.Today Then
                        dtActionDate = Today
                    Else
                        dtActionDate = dtMinActionDate
                    End If
                Else
                    ' A schedule of today or earlier that is not before the latest action is used
                    ' as the action date as it stands.
                    dtActionDate = dpNextFollowUpDate.Value
                End If
            End If

            ' If AdvanceStage fails with an empty error, no message is shown and the lists are not
            ' refreshed.
            If Not AdvanceStage(dtActionDate, sError) Then
                If sError <> "" Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                End If
            Else
                mCurDelinquency.Actions.Clear()
                LoadNextActions()
                LoadActions()
            End If

            ' Setting DialogResult to None keeps the modal form open after the action is taken.
            Me.DialogResult = DialogResult.None
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency.Action Now")
        End Try
    End Sub

End Class
