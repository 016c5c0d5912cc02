' Handlers for the architectural item form. Clicks and double-clicks on the documents and letters
' grids are routed to shared toolbar buttons and document routines. ViewThisLetter reprints a
' letter that was printed before. The other handlers add a checklist step to the current stage or
' remove a step action through a stored procedure. Each change reloads data on mArcItem or
' mCurStage first and then refreshes the grids that show that data.
Imports Common_Objects
Imports Caliber.Common
Imports Caliber.Common.Classes
Imports Common
Imports Alerts
Imports Common.Classes
Imports Common.Classes.ClientClass
Imports ControlsLib
Imports Caliber.BusinessActionsImplementation
Imports ArcClasses
Imports Architectural
Imports AlmeVo
Imports AlmeVo.Enums
Imports AlmeVo.Globals
Imports SharedObjects.Globals

Partial Public Class frmArchitectural
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Opens the types dialog modally, and any exception appears as a message box titled with
    ''' gBrandName.
    ''' </summary>
    Private Sub btnConfigTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim mTypes As frmArcTypes = New frmArcTypes
            mTypes.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' A double-click on a document clicks the view button, so it runs the same path as that
    ''' button, which is ViewDocument.
    ''' </summary>
    Private Sub dgDocs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDocs.DoubleClick
        tsbViewDocDX.PerformClick()
    End Sub

    Private Sub dgDocs_SelectionChanged(sender As Object, e As EventArgs) Handles dgDocs.SelectionChanged
        ' View, edit and delete are enabled only while at least one row is selected, so with
        ' nothing selected all three stay disabled.
        tsbViewDocDX.Enabled = (dgDocs.SelectedRows.Count > 0)
        tsbEditDocDX.Enabled = (dgDocs.SelectedRows.Count > 0)
        tsbDeleteDocDX.Enabled = (dgDocs.SelectedRows.Count > 0)
    End Sub

    Private Sub tsbView_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbViewDocDX.ItemClick
        ViewDocument()
    End Sub

    Private Sub tsbNewDocDX_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNewDocDX.ItemClick
        NewDocument()
    End Sub

    Private Sub tsbEditDocDX_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEditDocDX.ItemClick
        EditDocument()
    End Sub

    Private Sub tsbDeleteDocDX_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDeleteDocDX.ItemClick
        DeleteDocument()
    End Sub


    ''' <summary>
    ''' The menu item and a double-click on the letters grid share this handler, and both pass the
    ''' action to bbiView.
    ''' </summary>
    Private Sub ViewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewToolStripMenuItem.Click, dgLetters.DoubleClick

        bbiView.PerformClick()

    End Sub


    ''' <summary>
    ''' Returns True when earlier printed documents exist for this reference and template, even if
    ''' the user cancels the selection. It returns False only when the query returns no rows.
    ''' </summary>
    Private Function ViewThisLetter(ByVal templateID As Integer, ByVal refID As Integer, ByVal refType As ObjectTypes, ByVal pDocID As Integer) As Boolean
        Dim error_message As String = ""
        Dim ds As New DataSet
        Dim sSQL As String = ""
        Dim dr As DataRow

        ' The procedure arguments are built in the order object type, reference ID, then template
        ' ID, and each one goes through iNull with 1 as the fallback.
        sSQL = "EXEC GetPreviouslyPrintedDocIDs " & xNullFunctions.iNull(refType, 1, True) & ", " & xNullFunctions.iNull(refID, 1, True) & ", " & xNullFunctions.iNull(templateID, 1, True)
        DT.SelectFill(sSQL, "PD", ds, error_message)
        If ds.Tables("PD").Rows.Count > 0 Then

            Dim myDocs As New ArrayList

            ' With one match the document is reprinted directly. With several, frmSelectDocument
            ' lists them and the chosen ID is reprinted.
            If ds.Tables("PD").Rows.Count = 1 Then
                dr = ds.Tables("PD").Rows(0)
                myDocs.Add(xNullFunctions.iNull(dr("PDocID"), 0, True))
            Else
                Dim fSel As New Common_Objects.frmSelectDocument(ds)
                ' Cancelling still returns True, so the caller counts the letter as found.
                If fSel.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                    Return True
                End If
                myDocs.Add(fSel.SelectedDocID)
            End If

            If myDocs.Count > 0 Then
                Reprint(myDocs, Nothing)
            End If

            Return True
        Else
            Return False
        End If
    End Function

    Private Sub frmArchitectural_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.Light)
    End Sub

    Private Sub tpActions_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.Light)
    End Sub

    ''' <summary>
    ''' Gives a new step the display order one above the highest order currently in the grid. For
    ''' example, orders 1, 3 and 2 give 4, and an empty grid gives 1.
    ''' </summary>
    Private Sub bbiAddStep_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiAddStep.ItemClick
        Try
            Dim MaxDO As Integer = 0

            Dim zAction As New ArcStep(mArcItem.CurrentStageID, mArcItem.ClientID)

            With Me.gvSteps
                For i = 0 To (.RowCount - 1)
                    ' The loop counts up to gvSteps.RowCount but reads from the dgSteps list. This
                    ' relies on the two holding the same number of rows.
                    If (CType(dgSteps.DataSource, List(Of GridFriendlyArcStep))(i).ArcStep.DisplayOrder > MaxDO) Then
                        MaxDO = CInt(CType(dgSteps.DataSource, List(Of GridFriendlyArcStep))(i).ArcStep.DisplayOrder)
                    End If
                Next
            End With

            zAction.DisplayOrder = MaxDO + 1

            Dim modEventAction As New frmCheckedlistItem(zAction, Me.curClient.ClientID, False, False)
            ' The override flag and item ID are set before ShowDialog, so they are already on the
            ' step when the dialog runs.
            zAction.ArcItemOverride = True
            zAction.ArcItemID = mArcItem.ID

            ' Only after OK does the stage reload its steps from storage, and then the grid is
            ' rebuilt from them.
            If modEventAction.ShowDialog = Windows.Forms.DialogResult.OK Then
                mCurStage.LoadSteps("")
                LoadSteps()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub bbiViewDetails_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiViewDetails.ItemClick

    End Sub

    Private Sub bbiDeleteAction_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiDeleteAction.ItemClick
        ' The handler does nothing unless a row has focus.
        If gvActions.FocusedRowHandle > -1 Then
            ' The focused row handle is mapped to a data-source index, so the correct action is
            ' chosen even when the grid view is sorted or filtered.
            Dim z As ArcClasses.ArcStepAction = Me.gvActions.DataSource(Me.gvActions.GetDataSourceRowIndex(Me.gvActions.FocusedRowHandle))

            ' CompleteStep actions are refused before the confirmation prompt appears.
            If z.StepType = ArcStepActions.CompleteStep Then
                MsgBox("This action type cannot be removed.", MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If

            ' Only Yes goes ahead. No and Cancel both leave the action in place.
            If (MsgBox("Are you sure you wish to permanently remove this action and associated actions/items?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Confirm") = MsgBoxResult.Yes) Then
                Dim mRemoveItems As Boolean = False
                Dim mTriggerNewOrder As Boolean = False

                ' Every listed type except CompleteStep sets mRemoveItems, and AddFollowUp and
                ' AddLetter also set mTriggerNewOrder. A type that is not listed leaves both flags
                ' False, so there is no second prompt and @RemoveItems is sent as False.
                Select Case z.StepType
                    Case ArcStepActions.CompleteStep
                        MsgBox("This action type cannot be removed.", MsgBoxStyle.Information, gBrandName)
                    Case ArcStepActions.ChangeStatus
                        mRemoveItems = True
                    Case ArcStepActions.ScheduleTask
                        mRemoveItems = True
                    Case ArcStepActions.AddFollowUp
                        mRemoveItems = True
                        mTriggerNewOrder = True
                    Case ArcStepActions.AddAlert
                        mRemoveItems = True
                    Case ArcStepActions.AddEmail
                        mRemoveItems = True
                    Case ArcStepActions.AddLetter
                        mRemoveItems = True
                        mTriggerNewOrder = True
                    Case ArcStepActions.AddNote
                        mRemoveItems = True
                    Case ArcStepActions.ApplyFeeTemplate
                        mRemoveItems = True
                    Case ArcStepActions.SetTaskDueDate
                        mRemoveItems = True
                    Case ArcStepActions.UpdateInformation
                        mRemoveItems = True
                End Select

                If mRemoveItems Or mTriggerNewOrder Then
                    ' From here the flag holds the user's answer instead of the action type's
                    ' default. The earlier flags only decide whether the question is asked.
                    mRemoveItems = False
                    If (MsgBox("Do you wish to remove associated items?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Remove Items") = MsgBoxResult.Yes) Then
                        mRemoveItems = True
                    End If
                End If

                ' The parameters are the action ID, the removal choice and the current user's
                ' RefID, gathered in an ArrayList and converted to an OleDbParameter array.
                Dim mParams() As System.Data.OleDb.OleDbParameter = New ArrayList From {
                    BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, z.ID, "@ActionID", ParameterDirection.Input, 0),
                    BuildParam.BuildParam(System.Data.OleDb.OleDbType.Boolean, mRemoveItems, "@RemoveItems", ParameterDirection.Input, 0),
                    BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0)
                }.ToArray(GetType(System.Data.OleDb.OleDbParameter))


                Dim ds As New DataSet
                Dim error_message As String = ""

                ' If the procedure fails, its message is shown and nothing is reloaded.
                If DT.ExecuteSPFill("[Arc_RemoveStepAction]", mParams, "Fees", ds, error_message) = False Then
                    MsgBox(error_message, MsgBoxStyle.Information, gBrandName)
                    Exit Sub
                Else
                    ' The item's step actions, documents and printed documents are reset or
                    ' reloaded before the three grids are refreshed, so the grids show the state
                    ' after the removal.
                    mArcItem.StepActions = Nothing
                    mArcItem.LoadDocuments()
                    mArcItem.LoadPrintedDocuments()
                    LoadActions()
                    LoadDocuments()
                    LoadLetters()
                End If
            End If
        End If
    End Sub

End Class
