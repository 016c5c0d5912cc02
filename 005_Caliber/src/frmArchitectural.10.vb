' Handles the step grid of an architectural request form: inserting and removing steps in the
' current stage, selecting steps by clicking the first column, reversing a completed step's
' recorded actions in the database, colouring rows by state, and enabling the process button.
' Insert and remove persist the step through ArcStep.Save and then rebind the grid with LoadSteps
' or SetStepDataSource. A cell click may call ReverseStep and ReloadArchitectural, and each click
' that does not exit early ends in SetProcessButton. The handlers share mCurStage, mArcItem,
' curClient and the gvSteps rows, each a GridFriendlyArcStep wrapping an ArcStep. Every method
' logs its entry, logs elapsed time in a Finally block, and logs faults before rethrowing them.
Imports ArcClasses
Imports AlmeVo
Imports CaliberData
Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports System.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTab
Imports SharedObjects
Imports System.Reflection
Imports DevExpress.XtraEditors
Imports Common_Objects
Imports DevExpress.XtraEditors.Controls

Partial Public Class frmArchitectural
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Adds a step picked in the checked-list dialog just ahead of the focused row, saves it first
    ''' when it is new, and then rebuilds the grid.
    ''' </summary>
    Private Sub bbiInsert_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiInsert.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim insertOrder As Decimal = 0    'originally, insert would be added at the end of the datasource
                ' The focused step's DisplayOrder is the base for ordering; with no focused row
                ' the base stays 0.
                If gvSteps.FocusedRowHandle >= 0 Then
                    insertOrder = (CType(gvSteps.DataSource(gvSteps.GetDataSourceRowIndex(gvSteps.FocusedRowHandle)), GridFriendlyArcStep)).ArcStep.DisplayOrder
                End If
                ' The new step belongs to the current stage and starts with step ID 0;
                ' ArcItemOverride, DisplayOrder and ArcItemID are all set before ShowDialog runs.
                Dim stp As New ArcClasses.ArcStep(mCurStage.StageID, 0)
                Dim choices As New Architectural.frmCheckedlistItem(stp, curClient.ClientID, True, False)
                stp.ArcItemOverride = True
                ' Subtracting 0.1 sorts the new step just before the focused one; e.g. a focused
                ' step at DisplayOrder 3 gives 2.9, and with no focus the step gets -0.1, ahead of
                ' every step ordered 0 or higher.
                stp.DisplayOrder = insertOrder - 0.1
                stp.ArcItemID = mArcItem.ID
                If choices.ShowDialog = DialogResult.OK Then
                    Dim i As Integer = 0
                    ' The focused row handle is used directly as the insert index into
                    ' mCurStage.Steps; row 0 or no focus both give index 0.
                    If gvSteps.FocusedRowHandle > 0 Then
                        i = gvSteps.FocusedRowHandle
                    End If
                    stp.GridFriendlyObject.Selected = True
                    ' The save runs only for a step whose StepID is still 0 after the dialog. A
                    ' failed save shows errmsg and exits before the step joins Steps, and the
                    ' Finally block still logs the timing.
                    If stp.StepID = 0 Then
                        Dim errmsg As String = ""
                        If Not stp.Save(curClient.ClientID, errmsg) Then
                            MsgBox(errmsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If
                    End If
                    mCurStage.Steps.Insert(i, stp)
                End If
                ' LoadSteps runs whether the dialog was confirmed or cancelled, and again after
                ' any caught exception, so the grid is rebuilt from the stage in every outcome.
                LoadSteps()
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
                MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                LoadSteps()
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the focused step from the current stage after the user confirms, by saving the step
    ''' as deleted.
    ''' </summary>
    Private Sub bbiRemoveStep_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiRemoveStep.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim stp As ArcStep = Nothing
            If gvSteps.FocusedRowHandle > -1 Then
                ' Only a Yes answer proceeds; No and Cancel leave the step untouched.
                If MsgBox("Are you sure you wish to remove this step from this arc process?  This will only affect the current Architectural request.", MsgBoxStyle.YesNoCancel, "Confirm") = MsgBoxResult.Yes Then
                    stp = (CType(gvSteps.DataSource(gvSteps.GetDataSourceRowIndex(gvSteps.FocusedRowHandle)), GridFriendlyArcStep)).ArcStep
                    stp.IsDeleted = True
                    ' The step moves from Steps to DeletedSteps and is flagged deleted before the
                    ' save. If the save fails, the step is put back in Steps and the grid is
                    ' rebound.
                    Dim idx As Integer = mCurStage.Steps.IndexOf(stp)
                    ' idx is captured before Remove so that a failed save can put the step back at
                    ' its old position; a step missing from Steps gives -1, and then nothing is
                    ' reinserted.
                    mCurStage.Steps.Remove(stp)
                    mCurStage.DeletedSteps.Add(stp)
                    ' GFSteps is cleared here, and SetStepDataSource is called afterwards on both
                    ' the success and the failure path to rebind the grid.
                    mCurStage.GFSteps = Nothing
                    stp.ArcItemID = mArcItem.ID    'just in case the deleted item is not saved.
                    Dim errmsg As String = ""
                    If Not stp.Save(curClient.ClientID, errmsg) Then
                        stp.IsDeleted = False
                        mCurStage.DeletedSteps.Remove(stp)
                        If idx >= 0 Then mCurStage.Steps.Insert(idx, stp)
                        SetStepDataSource()
                        MsgBox(errmsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    SetStepDataSource()
                End If
            Else
                MsgBox("You have not selected a step to remove.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' Only logs entry and elapsed time; the Try block is empty, so a click on the grid control
    ''' does nothing else.
    ''' </summary>
    Private Sub dgSteps_Click(sender As Object, e As EventArgs) Handles dgSteps.Click
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' Changes a step's selection from a first-column click, and reverses the step's recorded
    ''' actions first when the step is already complete.
    ''' </summary>
    Private Sub gvSteps_RowCellClick(sender As Object, e As RowCellClickEventArgs) Handles gvSteps.RowCellClick
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Only clicks in the first column on a data row change selection; clicks in other
            ' columns, or on rows with negative handles, go straight to SetProcessButton.
            If gvSteps.Columns.IndexOf(e.Column) = 0 Then
                If e.RowHandle > -1 Then

                    Dim gfstp As GridFriendlyArcStep = gvSteps.GetRow(e.RowHandle)

                    Dim itm As ArcStep = gfstp.ArcStep
                    ' Three cases by Selected and ActionComplete: a selected, complete step asks
                    ' to reverse its actions; a selected, incomplete step is just deselected; an
                    ' unselected row, complete or not, goes through the management check to become
                    ' selected.
                    If gfstp.Selected And itm.ActionComplete Then
                        If MsgBox("Do you want to reverse this action now?  Associated items will be removed as well, this operation cannot be reversed.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then Exit Sub
                        Dim ermsg As String = ""
                        ' Reversal uses the current user's RefID and the DT connection settings.
                        ' On failure it shows ermsg and exits with the row still selected and
                        ' complete, and SetProcessButton is skipped.
                        If Not ReverseStep(mArcItem, itm, SharedObjects.Globals.gUsr.RefID, DT.ConnectionString, DT.URL, DT.ConnectionType, ermsg) Then
                            MsgBox(ermsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        Else
                            ReloadArchitectural()
                        End If
                        ' After a successful reversal the row is deselected and its step marked
                        ' incomplete, so row styling and the process button no longer treat it as
                        ' done.
                        gfstp.Selected = False
                        gfstp.ArcStep.ActionComplete = False
                        gvSteps.UpdateCurrentRow()
                    ElseIf gfstp.Selected And Not itm.ActionComplete Then
                        gfstp.Selected = False
                        gvSteps.UpdateCurrentRow()
                    ElseIf Not gfstp.Selected Then

                        'make sure it's a management company step
                        Dim allowSelection As Boolean = False
                        ' Steps whose ResponsibleParty is Management are selected without a
                        ' prompt; any other step needs a Yes answer.
                        If itm.ResponsibleParty = ArcClasses.ArcStep.ResponsibleParties.Management Then
                            allowSelection = True
                        Else
                            If MsgBox("This step is not specified as a management company step, do you wish to continue anyway?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.Yes Then allowSelection = True
                        End If

                        If allowSelection Then
                            gfstp.Selected = True
                            gvSteps.UpdateCurrentRow()
                        End If
                    End If
                End If
            End If

            ' Runs after every click that does not exit early, so the process button reflects the
            ' new selection.
            SetProcessButton()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' Enables btnProcessSteps only while at least one row in mCurStage.GFSteps is selected and not
    ''' yet complete. E.g. rows (selected, complete) and (unselected, incomplete) leave it disabled,
    ''' and adding a (selected, incomplete) row enables it. With no current stage the button stays
    ''' disabled.
    ''' </summary>
    Private Sub SetProcessButton()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            btnProcessSteps.Enabled = False
            If mCurStage IsNot Nothing Then
                For Each gfstp As GridFriendlyArcStep In mCurStage.GFSteps
                    If gfstp.Selected = True AndAlso Not gfstp.ArcStep.ActionComplete Then
                        btnProcessSteps.Enabled = True
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub


    ''' <summary>
    ''' Undoes a completed step's recorded actions and returns True on success, or False with the
    ''' reason in ermsg.
    ''' </summary>
    Private Function ReverseStep(ai As ArchitecturalItem, stp As ArcStep, usrID As Integer, cnstring As String, wsurl As String, ct As AlmeVo.Enums.ConnectionTypes, ByRef ermsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {ai, stp, usrID, cnstring, wsurl, ct, ermsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' One data object, built from the given connection string, web service URL and
                ' connection type, carries every stored procedure call and action save below.
                Dim s As New CaliberData.Data(cnstring, wsurl, ct)

                'GET ACTIONS FOR STEP:
                Dim Actions As New List(Of ArcStepAction)
                ' Collects the actions in mArcItem.StepActions whose StepID matches stp; an empty
                ' list means the Select below does no database work.
                For Each act As ArcClasses.ArcStepAction In mArcItem.StepActions
                    'tie actions to steps
                    If act.StepID = stp.StepID Then
                        Actions.Add(act)
                    End If
                Next

                ' Each listed step type clears the outside record that certain actions created,
                ' keyed by the action's RefID, and then saves every action except
                ' Record_Start_Date ones as deleted.
                Select Case stp.StepType
                    Case Enums.ARC_StepTypes.Board_Approval
                        For Each act As ArcClasses.ArcStepAction In Actions
                            ' Example: a Board_Approval step with actions Set_Building_Approval
                            ' (RefID 42) and Record_Start_Date calls ARC_ClearBoardApproval with
                            ' @RefID 42 and the user ID, saves the first action as deleted, and
                            ' leaves the start-date action undeleted in the database.
                            If act.RefID <> 0 And act.StepType = Enums.ArcStepActions.Set_Building_Approval Then

                                Dim p() As OleDbParameter
                                p = DirectCast((New ArrayList From {AlmeVo.BuildParam.BuildParam(OleDbType.Integer, act.RefID, "@RefID", ParameterDirection.Input, 0),
                                                     AlmeVo.BuildParam.BuildParam(OleDbType.Integer, usrID, "@UserID", ParameterDirection.Input, 0)}).ToArray(GetType(System.Data.OleDb.OleDbParameter)), System.Data.OleDb.OleDbParameter())
                                ' Any failed call returns False at once. Actions earlier in the
                                ' loop stay cleared and saved as deleted, and later ones are
                                ' untouched.
                                If Not s.ExecuteSP("[ARC_ClearBoardApproval]", p, ermsg) Then Return False
                            End If
                            If act.StepType <> Enums.ArcStepActions.Record_Start_Date Then
                                act.IsDeleted = True
                                If Not act.Save(ermsg, s.ConnectionString, s.URL, s.ConnectionType, usrID) Then Return False
                            End If
                        Next
                    Case Enums.ARC_StepTypes.Financial_Subordination
                        For Each act As ArcClasses.ArcStepAction In Actions
                            If act.RefID <> 0 And act.StepType = Enums.ArcStepActions.Create_Refund_Transaction Then

                                Dim arr As New ArrayList()
                                Dim art As Common_Objects.ARTransaction = Nothing
                                Dim ds As New DataSet
                                arr.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, act.RefID, "@ARTransactionID", ParameterDirection.Input, 0))

                                Dim p() As OleDbParameter
                                p = DirectCast(arr.ToArray(GetType(System.Data.OleDb.OleDbParameter)), System.Data.OleDb.OleDbParameter())
                                ' The transaction detail loads into table ART. If several rows
                                ' come back, art ends as the one built from the last row; with no
                                ' rows art stays Nothing and no reversal is posted.
                                If Not s.ExecuteSPFill("[LoadARTransactionDetail]", p, "ART", ds, ermsg) Then Return False
                                For Each rw As DataRow In ds.Tables("ART").Rows
                                    art = New ARTransaction(rw, AlmeVo.xNullFunctions.iNull(rw("CostCenterID"), 0, True))
                                Next
                                If art IsNot Nothing Then
                                    ' The reversal is posted on the original transaction's
                                    ' PostingDate with the description ARC Process Reversal.
                                    If Not art.ReverseEntry(s, art.PostingDate, False, "ARC Process Reversal", ermsg, False, False) Then Return False
                                End If
                            End If
                            If act.StepType <> Enums.ArcStepActions.Record_Start_Date Then
                                act.IsDeleted = True
                                If Not act.Save(ermsg, s.ConnectionString, s.URL, s.ConnectionType, usrID) Then Return False
                            End If
                        Next
                    Case Enums.ARC_StepTypes.Set_Conditions_of_Approval
                        For Each act As ArcClasses.ArcStepAction In Actions
                            If act.StepType <> Enums.ArcStepActions.Record_Start_Date Then
                                act.IsDeleted = True
                                If Not act.Save(ermsg, s.ConnectionString, s.URL, s.ConnectionType, usrID) Then Return False
                            End If
                        Next

                    Case Enums.ARC_StepTypes.Send_Conditions_of_Approval
                        For Each act As ArcClasses.ArcStepAction In Actions
                            ' Printed and emailed letter actions that carry a RefID are both
                            ' cleared through the same ARC_ClearDocument call.
                            If act.RefID <> 0 And (act.StepType = Enums.ArcStepActions.Create_Printed_Letter Or act.StepType = Enums.ArcStepActions.Create_Email_Letter) Then
                                'remove the uploaded document from the client docs list
                                Dim p() As OleDbParameter
                                p = DirectCast((New ArrayList From {AlmeVo.BuildParam.BuildParam(OleDbType.Integer, act.RefID, "@RefID", ParameterDirection.Input, 0),
                                                     AlmeVo.BuildParam.BuildParam(OleDbType.Integer, usrID, "@UserID", ParameterDirection.Input, 0)}).ToArray(GetType(System.Data.OleDb.OleDbParameter)), System.Data.OleDb.OleDbParameter())
                                If Not s.ExecuteSP("[ARC_ClearDocument]", p, ermsg) Then Return False
                            End If
                            If act.StepType <> Enums.ArcStepActions.Record_Start_Date Then
                                act.IsDeleted = True
                                If Not act.Save(ermsg, s.ConnectionString, s.URL, s.ConnectionType, usrID) Then Return False
                            End If
                        Next

                    Case Enums.ARC_StepTypes.Record_Letter
                        For Each act As ArcClasses.ArcStepAction In Actions
                            ' Clear_Printed_Letter and Receive_Letter actions that carry a RefID
                            ' are both cleared through ARC_ClearPrintedLetter.
                            If act.RefID <> 0 And (act.StepType = Enums.ArcStepActions.Clear_Printed_Letter Or act.StepType = Enums.ArcStepActions.Receive_Letter) Then

                                Dim p() As OleDbParameter
                                p = DirectCast((New ArrayList From {AlmeVo.BuildParam.BuildParam(OleDbType.Integer, act.RefID, "@RefID", ParameterDirection.Input, 0),
                                                         AlmeVo.BuildParam.BuildParam(OleDbType.Integer, usrID, "@UserID", ParameterDirection.Input, 0)}).ToArray(GetType(System.Data.OleDb.OleDbParameter)), System.Data.OleDb.OleDbParameter())
                                If Not s.ExecuteSP("[ARC_ClearPrintedLetter]", p, ermsg) Then Return False
                            End If
                            If act.StepType <> Enums.ArcStepActions.Record_Start_Date Then
                                act.IsDeleted = True
                                If Not act.Save(ermsg, s.ConnectionString, s.URL, s.ConnectionType, usrID) Then Return False
                            End If
                        Next

                    Case Enums.ARC_StepTypes.Receive_Conditions_of_Approval
                        For Each act As ArcClasses.ArcStepAction In Actions
                            ' Only Set_Attached_Document actions clear a document for this step
                            ' type.
                            If act.RefID <> 0 And act.StepType = Enums.ArcStepActions.Set_Attached_Document Then
                                'remove the uploaded document from the client docs list
                                Dim p() As OleDbParameter
                                p = DirectCast((New ArrayList From {AlmeVo.BuildParam.BuildParam(OleDbType.Integer, act.RefID, "@RefID", ParameterDirection.Input, 0),
                                                     AlmeVo.BuildParam.BuildParam(OleDbType.Integer, usrID, "@UserID", ParameterDirection.Input, 0)}).ToArray(GetType(System.Data.OleDb.OleDbParameter)), System.Data.OleDb.OleDbParameter())
                                If Not s.ExecuteSP("[ARC_ClearDocument]", p, ermsg) Then Return False
                            End If
                            If act.StepType <> Enums.ArcStepActions.Record_Start_Date Then
                                act.IsDeleted = True
                                If Not act.Save(ermsg, s.ConnectionString, s.URL, s.ConnectionType, usrID) Then Return False
                            End If
                        Next
                    ' Unlisted step types leave the database alone, but their actions are still
                    ' removed from memory below.
                    Case Else

                End Select

                ' The in-memory removal runs only after every action has been handled, so an
                ' earlier return or exception leaves mArcItem.StepActions unchanged.
                ' Record_Start_Date actions are removed here too, although they are never saved as
                ' deleted.
                For Each act As ArcClasses.ArcStepAction In Actions
                    mArcItem.StepActions.Remove(act)
                Next

            Catch ex As Exception
                ' Exceptions from the database work become a False result with the message in
                ' ermsg, so the caller shows the message instead of this handler rethrowing.
                ermsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Function

    ''' <summary>
    ''' Colours a row by its step state: completed steps get a Firebrick gradient, selected
    ''' incomplete steps a DarkGreen one, and other rows keep the default look. Completion takes
    ''' priority over selection.
    ''' </summary>
    Private Sub gvSteps_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles gvSteps.RowCellStyle
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim gfst As GridFriendlyArcStep = CType(Me.gvSteps.GetRow(e.RowHandle), GridFriendlyArcStep)
            If gfst.ArcStep.ActionComplete Then
                ' The original BackColor is copied into BackColor2 before it is replaced, so the
                ' vertical gradient blends the state colour with the row's default colour.
                e.Appearance.BackColor2 = e.Appearance.BackColor
                e.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
                e.Appearance.BackColor = Color.Firebrick
            Else
                If gfst.Selected Then
                    e.Appearance.BackColor2 = e.Appearance.BackColor
                    e.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
                    e.Appearance.BackColor = Color.DarkGreen
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True unless some step in mCurStage.Steps lacks ActionComplete, stopping at the first
    ''' incomplete one. It also returns True when there is no current stage or the stage has no
    ''' steps. Steps moved to DeletedSteps are not counted.
    ''' </summary>
    Private Function AllItemsDone() As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim allitmsdone As Boolean = True
            If mCurStage IsNot Nothing Then
                For Each stp As ArcClasses.ArcStep In mCurStage.Steps
                    If Not stp.ActionComplete Then
                        allitmsdone = False
                        Exit For
                    End If
                Next
            End If
            Return allitmsdone
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Function

End Class
