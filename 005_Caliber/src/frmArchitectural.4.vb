' Loads an architectural item's fees, vendors, step actions and stage workflow into this form's
' grids and combos, applies role-based edit limits, and saves the item with its actions, notes and
' documents. The methods share form state: mArcItem is the item being shown, curClient supplies
' the client ID, and flags such as bReadOnly, bFeesLoaded, bActionsLoaded and bLoadingActions
' record progress. mArcItem must be set before LoadActions, SaveArchitectural and LoadNextActions
' run, because only LoadFees checks it for Nothing. Every method follows the same timing pattern:
' Enter is logged, a stopwatch runs, Fault is logged and the exception rethrown, and elapsed
' milliseconds are logged in Finally. Most loaders also have an inner Try that shows errors in a
' message box and swallows them.
Imports Caliber.Base
Imports Caliber.Base.Events
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports Newtonsoft.Json
Imports System.Data.OleDb
Imports System.Reflection
Imports Serilog.Events
Imports Common_Objects
Imports CaliberData
Imports DataCore
Imports ArcClasses
Imports AlmeVo

Partial Public Class frmArchitectural
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Architectural Information"

    ''' <summary>
    ''' Rebuilds the fee grid from mArcItem.Fees, one row per fee. Each row's Tag holds its ArcFee
    ''' so other handlers can reach the object behind a row.
    ''' </summary>
    Private Sub LoadFees()

        ' The Finally block of the outer Try pairs with this call, so every exit logs elapsed
        ' time, including the early Exit Sub below.
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try

            ' Errors while filling are shown to the user and swallowed here. After such an error
            ' bFeesLoaded keeps its previous value.
            Try

                ' While the form is still loading the grid is left untouched and the fees are not
                ' marked loaded; Finally still logs the timing.
                If bIsLoading Then Exit Sub

                Me.dgFees.ClearDG()
                ' Lets the cleared grid repaint before rows are added; pending UI events can also
                ' run at this point.
                Application.DoEvents()

                ' With no item the grid stays empty, but the fees are still marked as loaded.
                If mArcItem IsNot Nothing Then

                    For Each f As ArcFee In mArcItem.Fees

                        Dim r As New ControlsLib.DJDataGridViewRow
                        r.Tag = f
                        ' Cell values must follow the grid's column order: posting date as
                        ' short-date text in the current culture, then amount, then description.
                        r.CreateCells(Me.dgFees, New Object() {f.PostingDate.ToShortDateString, f.Amount, f.Description})

                    Next

                End If

                Me.dgFees.ClearSelection()
                dgFees.SetProperties()

                Me.bFeesLoaded = True

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try

        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try

    End Sub

    ''' <summary>
    ''' Sets bReadOnly from the "Manage Architectural Items" role property and hides delete options
    ''' for non-administrators, as two separate checks. A user who can manage items but is not an
    ''' Administrator can edit, but cannot delete steps or actions.
    ''' </summary>
    Private Sub LoadPermissions()

        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try

            If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Architectural Items") Then
                Me.bReadOnly = False

            Else
                Me.bReadOnly = True

            End If

            ' The Administrator test reads AllowedRoleProperties directly instead of going through
            ' CheckRoleProperty.
            If Not SharedObjects.Globals.gUsr.AllowedRoleProperties.Contains("Administrator") Then
                mniDeleteStep.Visible = False
                dgActions.ContextMenu = Nothing
                DeleteStepToolStripMenuItem.Enabled = False
                bbiDeleteAction.Enabled = False

            End If

            If bReadOnly Then
                ' After the recursive read-only pass, the approve, reject, advance and save
                ' buttons are also disabled explicitly.
                Functions.RecurseReadonlyControlsDX(Me, btnCancel)
                btnApprove.Enabled = False
                btnReject.Enabled = False
                btnAdvanceStage.Enabled = False
                btnSave.Enabled = False

            End If

        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try

    End Sub

#End Region

#Region "Actions"

    ''' <summary>
    ''' Binds mArcItem.StepActions to the actions grid. bLoadingActions is True during binding so
    ''' handlers that check it can ignore binding events. It is reset in Finally, even when binding
    ''' fails.
    ''' </summary>
    Private Sub LoadActions()

        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try

            Try

                Me.bLoadingActions = True

                'AND does it not just make sense JUST TO BIND ON THE DG!?
                dgActions.DataSource = Nothing
                ' Clearing DataSource first makes the grid rebind even when the same list instance
                ' is assigned again.
                dgActions.DataSource = mArcItem.StepActions

                Dim col As GridColumn

                For Each col In gvActions.Columns
                    ' Only StepText and ActionDate stay visible, matched case-insensitively. Other
                    ' columns are also removed from the customization form, so users cannot show
                    ' them again.
                    If col.FieldName.ToLower <> "steptext" AndAlso col.FieldName.ToLower <> "actiondate" Then
                        col.OptionsColumn.ShowInCustomizationForm = False
                        col.Visible = False
                    End If
                Next

                dgActions.SetProperties(True, gvActions, False, True)
                Me.bActionsLoaded = True

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Finally
                Me.bLoadingActions = False
            End Try

        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try

    End Sub

    ''' <summary>
    ''' Fills the vendor combo for the current client. SaveArchitectural later reads the ID of the
    ''' selected entry.
    ''' </summary>
    Private Sub LoadVendors()

        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try

            Try

                cmbVendor.Items.Clear()
                ' A blank entry with ID 0 always comes first. "None" (also ID 0) and the vendors
                ' are added only if the query succeeds, so choosing blank or None both save
                ' VendorID 0.
                cmbVendor.Items.Add(New SharedObjects.ComboObj(0, ""))
                Dim ds As New DataSet
                Dim alParams As New ArrayList
                Dim strMessage As String = ""
                ' The stored procedure takes curClient.ClientID as its only input, so curClient
                ' must be set first.
                alParams.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, curClient.ClientID, "@ClientID", ParameterDirection.Input, 0))
                Dim prams() As OleDbParameter = DirectCast(alParams.ToArray(GetType(OleDbParameter)), OleDbParameter())
                ' On failure the procedure's message is shown and the combo keeps only the blank
                ' entry.
                If Not Globals.DT.ExecuteSPFill("LoadVendorsForClient", prams, "Vendors", ds, strMessage) Then
                    MsgBox(strMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub

                End If

                cmbVendor.Items.Add(New SharedObjects.ComboObj(0, "None"))
                For Each r As DataRow In ds.Tables("Vendors").Rows
                    ' Each vendor row becomes a ComboObj holding the VendorID and VendorName
                    ' column values, passed through iNull and sNull.
                    Dim vendorCombo As New SharedObjects.ComboObj(CInt(xNullFunctions.iNull(r("VendorID"), 0, True)), xNullFunctions.sNull(r("VendorName"), 0, True))
                    cmbVendor.Items.Add(vendorCombo)
                Next

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try

        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try

    End Sub

    ''' <summary>
    ''' Saves the item first, so a new item has its ID before the actions, notes and documents that
    ''' reference it are saved. Only a failed item save stops the method. Later failures show a
    ''' message and the loop continues.
    ''' </summary>
    Private Sub SaveArchitectural(ByVal bShowMessage As Boolean)

        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {bShowMessage}, False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try

            Dim strMessage As String = ""

            ' With nothing selected, the item's existing VendorID is left as it was.
            If cmbVendor.SelectedItem IsNot Nothing Then
                mArcItem.VendorID = DirectCast(cmbVendor.SelectedItem, SharedObjects.ComboObj).ID

            End If

            If Not mArcItem.Save(strMessage) Then
                MsgBox(strMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub

            End If

            For Each act As ArchitecturalAction In mArcItem.StandardActions
                ' New actions (ID <= 0) are saved, and AddNote actions are saved every time. For
                ' example, an existing action with ID 15 of another type is skipped, while an
                ' AddNote action with ID 15 is saved again.
                If act.ArchitecturalActionID <= 0 Or act.ActionType = Enums.ArchitecturalActions.AddNote Then
                    If Not act.Save(strMessage) Then
                        MsgBox(strMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    End If
                End If
            Next

            ' RefID is set only after the item save so that notes on a new item point at its new
            ' ID. Only notes whose State is True are written.
            For Each n As CommonClasses.Note In mArcItem.Notes
                n.RefID = mArcItem.ID
                n.RefType = Enums.ObjectTypes.Architectural
                If n.State Then
                    If Not n.Save(strMessage, CInt(xNullFunctions.iNull(Me.curClient.ClientID, 0, True))) Then
                        MsgBox(strMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    End If
                End If
            Next

            Dim alDeleted As New ArrayList
            ' Active and Modified documents are saved and Deleted ones are deleted. Each document
            ' gets a fresh ConnectionParameters built from Globals.DT and the current user.
            For Each d As CommonClasses.Document In mArcItem.Documents
                d.ItemID = mArcItem.ID
                If d.State = Enums.ObjectStates.Active Or d.State = Enums.ObjectStates.Modified Then
                    If Not d.Save(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), strMessage) Then
                        MsgBox(strMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)

                    End If
                ElseIf d.State = Enums.ObjectStates.Deleted Then
                    If Not d.Delete(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), strMessage) Then
                        MsgBox(strMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)

                    End If

                    ' A deleted document is queued for removal even if its Delete call failed.
                    alDeleted.Add(d)
                End If
            Next

            ' Removal happens in a second loop because changing Documents while For Each is
            ' enumerating it would throw.
            For Each d As CommonClasses.Document In alDeleted
                mArcItem.Documents.Remove(d)
            Next

            ' The confirmation appears even if some action, note or document saves failed above.
            If bShowMessage Then
                MsgBox("This architectural item was saved.", MsgBoxStyle.Information, "Item Saved")

            End If

        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the workflow for the item. It ensures standard actions are loaded, rebuilds mCarc and
    ''' mArcProcess, keeps only the stages that apply to the request type, attaches client
    ''' overrides, fills cboNextActions, lists the current stage's required items in dgSteps, and
    ''' sets the current and next stage labels.
    ''' </summary>
    Private Sub LoadNextActions()

        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try
            Dim strMessage As String = ""
            Dim dsCarc As New DataSet
            Dim s As String = ""

            If mArcItem.StandardActions.Count = 0 Then mArcItem.LoadStandardActions()

            ' Each call replaces mCarc and mArcProcess with new objects; mArcProcess and
            ' mCarc.ArcProcess refer to the same instance.
            Me.mCarc = New ClientArchitectural(mArcItem.ClientID)
            mArcProcess = New ArchitecturalProcess(mArcItem.ID, mArcItem.ClientID)
            mArcProcess.ProcessID = mArcItem.ProcessID
            mArcProcess.ProcessName = mArcItem.ProcessName
            Me.mCarc.ArcProcess = mArcProcess

            ' Stages are loaded only if the new process holds none. If loading fails, a message is
            ' shown and the method continues with whatever stages exist.
            If Me.mCarc.ArcProcess.Stages.Count = 0 AndAlso Not Me.mCarc.ArcProcess.LoadStages(mArcItem.ClientID, mArcItem.RequestTypeID, strMessage) Then
                MsgBox(strMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)

            End If

            ' A stage is kept if AppliesToAll is set or AppliesToTypes contains the item's
            ' RequestTypeID. For request type 4, a stage limited to types {2,3} is removed.
            ' Removals are collected first so the Stages collection is not changed while it is
            ' being enumerated.
            Dim alRemove As New ArrayList
            For Each ast As ArchitecturalStage In Me.mCarc.ArcProcess.Stages
                If Not ast.AppliesToAll AndAlso Not ast.AppliesToTypes.Contains(Me.mArcItem.RequestTypeID) Then
                    alRemove.Add(ast)
                End If
            Next

            If alRemove.Count > 0 Then
                For Each ast As ArchitecturalStage In alRemove
                    Me.mCarc.ArcProcess.Stages.Remove(ast)
                Next
            End If

            dsCarc = New DataSet
            ' If the overrides query fails, the method exits before cboNextActions is cleared, so
            ' the combo and labels keep their earlier contents.
            s = "EXEC [LoadClientArchitecturalOverrides] " & xNullFunctions.iNull(Me.curClient.ClientID, 1, True)
            If Not Globals.DT.SelectFill(s, "ArchitecturalOverrides", dsCarc, strMessage) Then
                MsgBox(strMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub

            End If

            For Each at As ArchitecturalStage In Me.mCarc.ArcProcess.Stages
                ' Each matching row overwrites ArchitecturalOverride, so when several rows share a
                ' StageID the last one wins. A stage with no row keeps whatever override it
                ' already had.
                For Each r As DataRow In dsCarc.Tables("ArchitecturalOverrides").Select("StageID = " & xNullFunctions.iNull(at.StageID, 1, True))
                    Dim aso As New ArchitecturalStageOverride(r)
                    at.ArchitecturalOverride = aso

                Next

            Next

            'Now figure out all of the possible stages
            cboNextActions.Items.Clear()

            Dim csCurrent As SharedObjects.ComboObj = Nothing
            Dim csNext As SharedObjects.ComboObj = Nothing
            Dim csApprove As SharedObjects.ComboObj = Nothing
            Dim csReject As SharedObjects.ComboObj = Nothing

            'now find the stage associated with my current status

            For Each s1 As ArchitecturalStage In Me.mArcProcess.Stages

                Dim bIsMakable As Boolean = True
                ' An excluded stage is left out completely: it is not in the combo, and it cannot
                ' become the current stage or be listed.
                If Not s1.ArchitecturalOverride Is Nothing AndAlso s1.ArchitecturalOverride.Excluded Then
                    bIsMakable = False

                End If

                If bIsMakable Then
                    Dim csTemp As New SharedObjects.ComboObj(s1.StageID, s1.StageName)
                    csTemp.Tag = s1

                    ' Approval and rejection stages are held back and appended after the regular
                    ' stages, in that order. If several stages have the same flag, the last one
                    ' wins.
                    If s1.ApprovalStage Then
                        csApprove = csTemp
                    ElseIf s1.RejectionStage Then
                        csReject = csTemp
                    Else
                        cboNextActions.Items.Add(csTemp)
                    End If

                    If Not csCurrent Is Nothing AndAlso csNext Is Nothing Then
                        csNext = (csTemp)
                    End If

                    ' The current stage's required items become unchecked rows with an empty third
                    ' cell, each tagged with its ArchitecturalRequiredItem.
                    If csTemp.ID = Me.mArcItem.CurrentStageID Then
                        csCurrent = csTemp
                        For Each ari As ArchitecturalRequiredItem In s1.RequiredItems
                            Dim r As New ControlsLib.DJDataGridViewRow
                            r.CreateCells(dgSteps, New Object() {False, ari.Text, ""})
                            r.Tag = ari
                        Next
                    End If
                End If
            Next

            'add these to the end
            If csApprove IsNot Nothing Then cboNextActions.Items.Add(csApprove)
            If csReject IsNot Nothing Then cboNextActions.Items.Add(csReject)

            ' The combo can only be empty when every stage was excluded. In that case the
            ' process's last stage is offered and selected anyway.
            If cboNextActions.Items.Count = 0 And Me.mArcProcess.Stages.Count > 0 Then
                Dim ast As ArchitecturalStage = CType(Me.mArcProcess.Stages(Me.mArcProcess.Stages.Count - 1), ArchitecturalStage)
                Dim cs As New SharedObjects.ComboObj(ast.StageID, ast.StageName)
                cs.Tag = ast
                Me.cboNextActions.Items.Add(cs)
                Me.cboNextActions.SelectedItem = cs

            End If

            Me.lblCurrentStage.Text = ""
            If Not csCurrent Is Nothing Then
                Me.lblCurrentStage.Text = csCurrent.ToString

            Else
                ' When no makable stage matches CurrentStageID, the label shows the approval stage
                ' if PrimaryStatus is -2 or the rejection stage if it is -3. Otherwise it stays
                ' blank.
                If Not csApprove Is Nothing AndAlso mArcItem.PrimaryStatus = -2 Then
                    Me.lblCurrentStage.Text = csApprove.ToString
                End If
                If Not csReject Is Nothing AndAlso mArcItem.PrimaryStatus = -3 Then
                    Me.lblCurrentStage.Text = csReject.ToString
                End If
            End If

            ' Preselects the entry after the current stage. With items [Review (current), Board,
            ' Approve, Reject], index 0 gives a selection of 1 (Board). If the current stage is
            ' the last item, nothing is selected. If it is not in the list, IndexOf returns -1 and
            ' item 0 is selected.
            If Not csCurrent Is Nothing Then
                Me.cboNextActions.SelectedIndex = -1
                Try
                    Dim iNext As Integer = cboNextActions.Items.IndexOf(csCurrent)
                    If iNext < cboNextActions.Items.Count - 1 Then
                        Me.cboNextActions.SelectedIndex = iNext + 1
                    End If
                Catch ex As Exception

                End Try

            End If

            ' The next-stage label mirrors whatever the combo ended up selecting, or stays blank.
            Me.lblNextStage.Text = ""
            If cboNextActions.SelectedItem IsNot Nothing Then
                Me.lblNextStage.Text = cboNextActions.SelectedItem.ToString

            End If

            dgSteps.SetProperties()

        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try

    End Sub

#End Region

End Class
