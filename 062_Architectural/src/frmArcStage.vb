' Provides a dialog for creating or editing one architectural stage: its name, code, duration,
' auto flags, its type (standard, approval or rejection) and its ordered list of steps. Three
' constructors load the stage into the controls, and the steps grid is bound to mArcStage.GFSteps
' through LoadSteps. The add, edit and insert commands open frmCheckedlistItem and then rebuild
' the grid through ReloadSteps. Deleting a step is either queued in mArcStage.DeletedSteps or
' saved at once, depending on mClientID. btnSave copies the controls back into the stage and saves
' it, renumbers the steps in grid order, and closes with DialogResult.OK only if every save in
' that sequence succeeds.
Imports System.ComponentModel
Imports ArcClasses
Imports ControlsLib.BMDataGridView
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports SharedObjects

Public Class frmArcStage

#Region " Fields "
    ''' <summary>
    ''' Stage being edited and the source of every step list shown in the grid; the ArcStage
    ''' property hands it back to the caller.
    ''' </summary>
    Private mArcStage As ArchitecturalStage
    Private mProcessID As Integer = 0
    Private mDisplayOrder As Integer = 0
    ''' <summary>
    ''' A non-zero value switches deleting and saving to the override path (DeletedSteps,
    ''' SaveOverride, SaveClientSettingsOverride), and hides the reorder buttons on load.
    ''' </summary>
    Private mClientID As Integer = 0
    ''' <summary>
    ''' When True, name and code are locked and new steps are flagged with ArcItemOverride.
    ''' </summary>
    Private mClientMode As Boolean = False
    ''' <summary>
    ''' Whether the process already has an approval stage; btnSave uses it to ask before this stage
    ''' takes that role.
    ''' </summary>
    Private mApprovalStageExists As Boolean = False
    Private mRejectionStageExists As Boolean = False
    ''' <summary>
    ''' Original type of the stage, so that re-saving an existing approval or rejection stage does
    ''' not trigger the replacement prompt.
    ''' </summary>
    Private mIsApprovalStage As Boolean = False
    Private mIsRejectionStage As Boolean = False

#End Region
    ''' <summary>
    ''' Gives callers the edited stage after the dialog closes; for the first constructor this is
    ''' the stage created there.
    ''' </summary>
    Public ReadOnly Property ArcStage As ArchitecturalStage
        Get
            Return mArcStage
        End Get
    End Property
#Region " Constructors "
    ''' <summary>
    ''' Creates a brand-new stage for a client. Unlike the other constructors, it leaves the grid
    ''' options and the auto-flag controls at their designer settings, and mIsApprovalStage and
    ''' mIsRejectionStage stay False, so choosing a type that already exists always prompts.
    ''' </summary>
    Public Sub New(ByVal iClientID As Integer, ByVal ProcessID As Integer, ByVal iDisplayOrder As Integer, ByVal clientMode As Boolean, ByVal bHasApprovalStage As Boolean, ByVal bHasRejectionStage As Boolean)
        
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Globals.Favicon
        mApprovalStageExists = bHasApprovalStage
        mRejectionStageExists = bHasRejectionStage
        mClientMode = clientMode
        mClientID = iClientID

        ' The new stage is saved right away, before any step exists; AddStep and InsertStep build
        ' steps from mArcStage.StageID.
        mArcStage = New ArchitecturalStage(iClientID, 0, 0)
        mArcStage.Save("")

        mProcessID = ProcessID
        mDisplayOrder = iDisplayOrder

        ' Radio index 0 is standard, 1 approval and 2 rejection; approval is tested first, so a
        ' stage carrying both flags shows as approval.
        rdoStageType.SelectedIndex = 0
        If mArcStage.ApprovalStage Then
            rdoStageType.SelectedIndex = 1
        ElseIf mArcStage.RejectionStage Then
            rdoStageType.SelectedIndex = 2
        End If

        LoadSteps()

        ' In client mode a stage's name and code can be viewed but not changed.
        If mClientMode Then
            txtStageName.Enabled = False
            txtStageCode.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Edits an existing stage with no client context; mClientID and mClientMode keep 0 and False,
    ''' so deletes and saves take the direct, non-override path.
    ''' </summary>
    Public Sub New(ByVal arcs As ArchitecturalStage, ByVal bHasApprovalStage As Boolean, ByVal bHasRejectionStage As Boolean, ByVal x As Integer)
        
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Globals.Favicon
        mApprovalStageExists = bHasApprovalStage
        mRejectionStageExists = bHasRejectionStage

        ' Record the original type.
        mIsApprovalStage = arcs.ApprovalStage
        mIsRejectionStage = arcs.RejectionStage

        ' The grid is made read-only with no grouping, adding or deleting rows; every change goes
        ' through the dialogs and buttons instead.
        gvSteps.ActiveFilterEnabled = False
        gvSteps.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        gvSteps.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
        gvSteps.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
        gvSteps.OptionsBehavior.Editable = False
        gvSteps.OptionsSelection.UseIndicatorForSelection = False
        gvSteps.OptionsView.EnableAppearanceOddRow = True
        gvSteps.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.None
        gvSteps.OptionsView.ShowDetailButtons = False
        gvSteps.OptionsView.ShowGroupPanel = False
        gvSteps.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False
        gvSteps.OptionsSelection.EnableAppearanceFocusedCell = False
        gvSteps.OptionsView.ShowIndicator = False
        gvSteps.OptionsView.ColumnAutoWidth = False
        gvSteps.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.False
        gvSteps.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.False
        gvSteps.OptionsCustomization.AllowGroup = False
        gvSteps.RowHeight = 22

        mArcStage = arcs
        mProcessID = mArcStage.ProcessID

        chkAutoAdvance.Checked = mArcStage.AutoAdvance
        chkAutoApprove.Checked = mArcStage.AutoApprove
        chkAutoReject.Checked = mArcStage.AutoReject
        nudStageLength.Value = mArcStage.NumberOfDays
        txtStageCode.Text = mArcStage.StageCode
        txtStageName.Text = mArcStage.StageName

        ' Approval and rejection stages hide the auto flags and the duration, but the loaded
        ' values stay in the hidden controls and btnSave still writes them back.
        If mArcStage.ApprovalStage Or mArcStage.RejectionStage Then
            chkAutoAdvance.Visible = False
            chkAutoApprove.Visible = False
            chkAutoReject.Visible = False
            lblDuration.Visible = False
            nudStageLength.Visible = False
        End If

        ' The stage keeps its position; btnSave writes mDisplayOrder back unchanged.
        mDisplayOrder = arcs.DisplayOrder

        LoadSteps()

        rdoStageType.SelectedIndex = 0
        If mArcStage.ApprovalStage Then
            rdoStageType.SelectedIndex = 1
        ElseIf mArcStage.RejectionStage Then
            rdoStageType.SelectedIndex = 2
        End If

        If mClientMode Then
            txtStageName.Enabled = False
            txtStageCode.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Edits an existing stage for a client, with the same loading as the constructor above plus
    ''' the client ID and mode.
    ''' </summary>
    Public Sub New(ByVal arcs As ArchitecturalStage, ByVal iClientID As Integer, ByVal clientMode As Boolean, ByVal bHasApprovalStage As Boolean, ByVal bHasRejectionStage As Boolean)
        
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Globals.Favicon
        mApprovalStageExists = bHasApprovalStage
        mRejectionStageExists = bHasRejectionStage
        mClientMode = clientMode
        mClientID = iClientID

        mIsApprovalStage = arcs.ApprovalStage
        mIsRejectionStage = arcs.RejectionStage

        gvSteps.ActiveFilterEnabled = False
        gvSteps.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        gvSteps.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
        gvSteps.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
        gvSteps.OptionsBehavior.Editable = False
        gvSteps.OptionsSelection.UseIndicatorForSelection = False
        gvSteps.OptionsView.EnableAppearanceOddRow = True
        gvSteps.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.None
        gvSteps.OptionsView.ShowDetailButtons = False
        gvSteps.OptionsView.ShowGroupPanel = False
        gvSteps.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False
        gvSteps.OptionsSelection.EnableAppearanceFocusedCell = False
        gvSteps.OptionsView.ShowIndicator = False
        gvSteps.OptionsView.ColumnAutoWidth = False
        gvSteps.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.False
        gvSteps.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.False
        gvSteps.OptionsCustomization.AllowGroup = False
        gvSteps.RowHeight = 22

        mArcStage = arcs
        mProcessID = mArcStage.ProcessID

        chkAutoAdvance.Checked = mArcStage.AutoAdvance
        chkAutoApprove.Checked = mArcStage.AutoApprove
        chkAutoReject.Checked = mArcStage.AutoReject
        nudStageLength.Value = mArcStage.NumberOfDays
        txtStageCode.Text = mArcStage.StageCode
        txtStageName.Text = mArcStage.StageName

        If mArcStage.ApprovalStage Or mArcStage.RejectionStage Then
            chkAutoAdvance.Visible = False
            chkAutoApprove.Visible = False
            chkAutoReject.Visible = False
            lblDuration.Visible = False
            nudStageLength.Visible = False
        End If

        mDisplayOrder = arcs.DisplayOrder

        LoadSteps()

        rdoStageType.SelectedIndex = 0
        If mArcStage.ApprovalStage Then
            rdoStageType.SelectedIndex = 1
        ElseIf mArcStage.RejectionStage Then
            rdoStageType.SelectedIndex = 2
        End If

        If mClientMode Then
            txtStageName.Enabled = False
            txtStageCode.Enabled = False
        End If
    End Sub
#End Region
#Region " Private "
    ''' <summary>
    ''' Builds a step for this stage and client whose DisplayOrder is one more than the largest in
    ''' the grid; for orders 0, 10 and 20 the new step gets 21. The grid is rebuilt only if the step
    ''' dialog returns OK.
    ''' </summary>
    Private Sub AddStep()
        Dim step1 As New ArcStep(mArcStage.StageID, mClientID)

        Dim iLargest As Integer = 0
        ' Reads the bound list by position, from 0 up to the grid's row count.
        For i As Integer = 0 To gvSteps.RowCount - 1
            Dim gfStep As GridFriendlyArcStep = CType(dgSteps.DataSource, List(Of GridFriendlyArcStep))(i)
            If gfStep.ArcStep.DisplayOrder > iLargest Then
                iLargest = gfStep.ArcStep.DisplayOrder
            End If
        Next
        step1.DisplayOrder = iLargest + 1

        If mClientMode Then
            step1.ArcItemOverride = True
        End If

        ' The dialog receives the step object itself, so any changes it makes land on that object.
        Dim frm As New frmCheckedlistItem(step1, mClientID, False, False)

        If frm.ShowDialog = DialogResult.OK Then
            ReloadSteps()
        End If
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Edits the focused step in place through the step dialog; a negative handle, meaning no data
    ''' row is focused, does nothing.
    ''' </summary>
    Private Sub EditStep()
        If gvSteps.FocusedRowHandle >= 0 Then
            Dim itm As ArcStep = CType(gvSteps.GetFocusedRow, GridFriendlyArcStep).ArcStep
            Dim frm As New frmCheckedlistItem(itm, mClientID, False, False)

            If frm.ShowDialog = DialogResult.OK Then
                ReloadSteps()
            End If
            frm.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' With a client ID, deleting is deferred: the step moves from Steps to DeletedSteps and
    ''' nothing is stored until btnSave runs SaveOverride on each. Without one, the step is flagged
    ''' IsDeleted and saved at once.
    ''' </summary>
    Private Sub DeleteStep()
        If gvSteps.FocusedRowHandle > -1 Then
            If mClientID <> 0 Then
                If MsgBox("Are you sure you wish to delete this step?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.Yes Then
                    Dim step1 As ArcStep = CType(gvSteps.GetFocusedRow, GridFriendlyArcStep).ArcStep
                    ' A client cannot delete a step whose ClientID is 0; it is only reported.
                    If mClientMode And step1.ClientID = 0 Then
                        MsgBox("Global Architectural Stage Step connot be deleted", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Else
                        Dim iLocation As Integer = mArcStage.Steps.IndexOf(step1)
                        mArcStage.DeletedSteps.Add(step1)
                        mArcStage.Steps.Remove(step1)
                        ' Rebinding to GFSteps is needed because the step was removed from Steps,
                        ' not from the grid's list.
                        dgSteps.DataSource = mArcStage.GFSteps
                        dgSteps.RefreshDataSource()
                        gvSteps.RefreshData()
                    End If
                End If
            Else
                If MsgBox("Are you sure you wish to delete this step?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.Yes Then
                    Dim step1 As ArcStep = CType(gvSteps.GetFocusedRow, GridFriendlyArcStep).ArcStep
                    Dim sMessage As String = ""
                    ' If the save fails, the flag is reset so the in-memory step is not left
                    ' marked deleted while the message is shown.
                    step1.IsDeleted = True
                    If Not step1.Save(mClientID, sMessage) Then
                        step1.IsDeleted = False
                        MsgBox(sMessage, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Else
                        ReloadSteps()
                    End If
                End If
            End If
        End If
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' Clears the stage's steps and rebinds, so the grid reflects the stage after a step dialog or
    ''' an insert.
    ''' </summary>
    Private Sub ReloadSteps()
        mArcStage.ClearSteps()
        LoadSteps()
    End Sub
    ''' <summary>
    ''' Binds the grid to the stage's steps, hides internal and bookkeeping columns by their
    ''' trimmed, lower-cased field names, and captions the step text column as "Step". Columns not
    ''' named here keep their defaults.
    ''' </summary>
    Private Sub LoadSteps()
        dgSteps.DataSource = mArcStage.GFSteps
        Dim columns As GridColumnCollection = gvSteps.Columns

        For Each col As GridColumn In columns
            If col.FieldName.Trim.ToLower = "displayorder" Or col.FieldName.Trim.ToLower = "steplongtext" Or col.FieldName.Trim.ToLower = "sendletter" Or col.FieldName.Trim.ToLower = "templateid" Or
            col.FieldName.Trim.ToLower = "senddocument" Or col.FieldName.Trim.ToLower = "approvalcount" Or col.FieldName.Trim.ToLower = "requiresmgmtcoverification" Or col.FieldName.Trim.ToLower = "isdeleted" Or col.FieldName.Trim.ToLower = "stageid" Or col.FieldName.Trim.ToLower = "selected" Or col.FieldName.Trim.ToLower = "arcstep" Then
                col.Visible = False
                col.OptionsColumn.ShowInCustomizationForm = False
            ElseIf col.FieldName.Trim.ToLower = "steptext" Then
                col.Caption = "Step"
            End If

        Next
        dgSteps.SetProperties(True, gvSteps, False, True)
    End Sub

    ''' <summary>
    ''' Enables Save whenever the name, code or duration is edited.
    ''' </summary>
    Private Sub ChangeState()
        btnSave.Enabled = True
    End Sub
#End Region
#Region " Event Handlers "
    ''' <summary>
    ''' Applies the form to the stage and saves it, then saves any step whose position changed. A No
    ''' to a confirmation, or a failed main save without a client ID, returns early and leaves the
    ''' dialog open.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If mArcStage Is Nothing Then mArcStage = New ArchitecturalStage(mClientID, 0, 0)

        ' Asks only when the chosen type already exists on another stage and this stage did not
        ' have it before; answering No leaves the stage untouched.
        Select Case rdoStageType.SelectedIndex
            Case 1
                If mApprovalStageExists And Not mIsApprovalStage Then
                    If MsgBox("Setting this stage to the Approval stage will cause the existing Approval stage to be set as a Standard stage.  Do you wish to continue?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
                mArcStage.ApprovalStage = True
                mArcStage.RejectionStage = False
            Case 2
                If mRejectionStageExists And Not mIsRejectionStage Then
                    If MsgBox("Setting this stage to the Rejection stage will cause the existing Rejection stage to be set as a Standard stage.  Do you wish to continue?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
                mArcStage.ApprovalStage = False
                mArcStage.RejectionStage = True
        End Select

        mArcStage.AutoAdvance = chkAutoAdvance.Checked
        mArcStage.AutoApprove = chkAutoApprove.Checked
        mArcStage.AutoReject = chkAutoReject.Checked
        mArcStage.DisplayOrder = mDisplayOrder
        mArcStage.NumberOfDays = nudStageLength.Value
        mArcStage.StageCode = txtStageCode.Text.Trim
        mArcStage.StageName = txtStageName.Text.Trim

        mArcStage.ProcessID = mProcessID


        ' Sets both flags for every choice, including clearing them for a standard stage, which
        ' the first Select does not do.
        Select Case rdoStageType.SelectedIndex
            Case 0  'standard
                mArcStage.ApprovalStage = False
                mArcStage.RejectionStage = False
            Case 1  'Approval
                mArcStage.ApprovalStage = True
                mArcStage.RejectionStage = False
            Case 2  'Rejection
                mArcStage.ApprovalStage = False
                mArcStage.RejectionStage = True
        End Select

        mArcStage.StatusID = 0

        Dim sMessage As String = ""
        ' Client override path: queued deletions, client settings and type overrides are each
        ' saved, and a failure is shown without stopping the sequence.
        If mClientID <> 0 Then

            For Each step1 As ArcStep In mArcStage.DeletedSteps
                ' Deleted steps are stamped with this client before saving, so the override
                ' applies to that client.
                step1.ClientID = mClientID
                If Not step1.SaveOverride(sMessage) Then
                    MsgBox(sMessage, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                End If
            Next

            If Not mArcStage.SaveClientSettingsOverride(sMessage) Then
                MsgBox(sMessage, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            End If
            If Not mArcStage.SaveTypeOverrides(sMessage) Then
                MsgBox(sMessage, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            End If
        Else
            ' Direct path: a failed stage save stops here, before any step is renumbered.
            If Not mArcStage.Save(sMessage) Then
                MsgBox(sMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
        End If
        ' Renumbers steps in grid order as 0, 10, 20 and so on, saving only those whose order
        ' changed. After moving the third step up, orders 0, 20, 10 become 0, 10, 20, and the two
        ' moved steps are saved. A failure stops the loop with earlier saves kept and the dialog
        ' still open.
        Dim grid As List(Of GridFriendlyArcStep) = dgSteps.DataSource
        Dim iOrder As Integer = 0
        For Each gfs As GridFriendlyArcStep In grid
            Dim iLastDispOrder As Integer = gfs.ArcStep.DisplayOrder
            gfs.ArcStep.DisplayOrder = iOrder
            iOrder += 10
            If gfs.ArcStep.DisplayOrder <> iLastDispOrder Then
                If Not gfs.ArcStep.Save(mClientID, sMessage) Then
                    MsgBox(sMessage, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            End If
        Next
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Shared by four edit events, each of which only enables Save.
    ''' </summary>
    Private Sub txtStageName_TextChanged(sender As Object, e As EventArgs) Handles txtStageName.TextChanged, txtStageCode.TextChanged, nudStageLength.ValueChanged, nudStageLength.KeyPress
        ChangeState()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub AddFeeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mniAddStep.Click
        AddStep()
    End Sub

    Private Sub EditFeeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mniEditStep.Click
        EditStep()
    End Sub

    Private Sub DeleteFeeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mniDeleteStep.Click
        DeleteStep()
    End Sub

    Private Sub cmFees_Opening(sender As Object, e As CancelEventArgs) Handles cmSteps.Opening
    End Sub

    ''' <summary>
    ''' Sorting is turned off so the grid's row order matches the bound list, which the up and down
    ''' buttons and the renumbering in btnSave depend on. With a client ID the reorder buttons are
    ''' hidden and the steps panel widens to fill the space.
    ''' </summary>
    Private Sub frmArcStage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dgSteps.DisableSorting()

        If mClientID <> 0 Then
            btnUp.Visible = False
            btnDown.Visible = False
            pnlSteps.Width = Me.Width - pnlSteps.Left * 2
        End If
    End Sub
    ''' <summary>
    ''' Draws the themed gradient background on every repaint.
    ''' </summary>
    Private Sub frmArchitecturalStage_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.VistaWhite)
    End Sub

    Private Sub tsFeesAdd_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsAddStep.ItemClick
        AddStep()
    End Sub

    Private Sub tsFeesEdit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsEditStep.ItemClick
        EditStep()
    End Sub

    Private Sub tsFeesDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsDeleteStep.ItemClick
        DeleteStep()
    End Sub
    Private Sub InsertStep_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiInsertStep.ItemClick
        InsertStep()
    End Sub
    ''' <summary>
    ''' Creates a step with ClientID 0 placed just before the focused step's order. If the dialog
    ''' returns OK, the step is inserted into Steps at the focused row and marked Selected. Any
    ''' exception is shown rather than raised.
    ''' </summary>
    Private Sub InsertStep()
        Try
            Dim iDisplayOrder As Decimal = 0.0
            ' With no focused row the base order stays 0.
            If gvSteps.FocusedRowHandle >= 0 Then
                iDisplayOrder = CType(gvSteps.DataSource(gvSteps.GetDataSourceRowIndex(gvSteps.FocusedRowHandle)), GridFriendlyArcStep).ArcStep.DisplayOrder
            End If

            Dim newStep As New ArcStep(mArcStage.StageID, 0)

            Dim frm As New frmCheckedlistItem(newStep, mClientID, False, False)
            ' The override flag is set after the dialog is constructed but before it is shown.
            If mClientMode Then
                newStep.ArcItemOverride = True
            End If
            newStep.DisplayOrder = iDisplayOrder - 0.1
            If frm.ShowDialog = DialogResult.OK Then
                Dim iIndex As Integer = 0

                ' Row 0, or no focused row, both insert at the top of the list.
                If gvSteps.FocusedRowHandle > 0 Then
                    iIndex = gvSteps.FocusedRowHandle
                End If

                newStep.GridFriendlyObject.Selected = True
                mArcStage.Steps.Insert(iIndex, newStep)

            End If
            frm.Dispose()
            ' The grid is rebuilt whether the dialog was accepted or not.
            ReloadSteps()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user choose types for this stage; with a client ID, btnSave stores them through
    ''' SaveTypeOverrides.
    ''' </summary>
    Private Sub btnConfigureTypes_Click(sender As Object, e As EventArgs) Handles btnConfigureTypes.Click
        Try
            Dim frm As New frmSelecttypes(mArcStage)
            frm.ShowDialog()
            frm.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Sub mniInsertStep_Click(sender As Object, e As EventArgs) Handles mniInsertStep.Click
        InsertStep()
    End Sub

    ''' <summary>
    ''' Moves the focused step one place earlier in the bound list and moves the focus with it; the
    ''' new order is stored only when btnSave renumbers.
    ''' </summary>
    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        If gvSteps.FocusedRowHandle > 0 Then
            Dim mysteps As List(Of GridFriendlyArcStep) = dgSteps.DataSource
            Dim step1 As GridFriendlyArcStep = gvSteps.GetFocusedRow
            If mysteps.IndexOf(step1) > 0 Then
                Dim idx As Integer = mysteps.IndexOf(step1)
                mysteps.Remove(step1)
                mysteps.Insert(idx - 1, step1)
            End If
            dgSteps.RefreshDataSource()
            gvSteps.FocusedRowHandle -= 1
        End If
    End Sub

    ''' <summary>
    ''' The guard excludes the last row, so the step always has a place to move to.
    ''' </summary>
    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        If gvSteps.FocusedRowHandle >= 0 AndAlso gvSteps.FocusedRowHandle < gvSteps.RowCount - 1 Then
            Dim mysteps As List(Of GridFriendlyArcStep) = dgSteps.DataSource
            Dim step1 As GridFriendlyArcStep = gvSteps.GetFocusedRow
            If mysteps.IndexOf(step1) < mysteps.Count Then
                Dim idx As Integer = mysteps.IndexOf(step1)
                mysteps.Remove(step1)
                mysteps.Insert(idx + 1, step1)
            End If
            dgSteps.RefreshDataSource()
            gvSteps.FocusedRowHandle += 1
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking routes through the toolbar Edit item, so it behaves exactly like EditStep.
    ''' </summary>
    Private Sub dgSteps_DoubleClick(sender As Object, e As EventArgs) Handles dgSteps.DoubleClick
        tsEditStep.PerformClick()
    End Sub
#End Region
End Class
