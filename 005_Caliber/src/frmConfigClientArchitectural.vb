' Lets a user set, for one client, which stages of an architectural process are included and which
' architectural types apply. On load it makes sure the process has its stages, fills the type
' checklist from the type list and the client's type overrides, attaches each stage's client
' override, and then builds the stage grid. Save writes a stage override for each row that is
' unchecked or already has an override, and writes every type override only when some checkbox
' differs from its loaded value. Reset rebuilds the grid from stage defaults and writes nothing
' until Save.
Option Explicit On

Imports ArcClasses

Imports AlmeVo.xNullFunctions
Imports SharedObjects.Globals
Imports System.ComponentModel
Imports ControlsLib


Public Class frmConfigClientArchitectural

    Private mArchitecturalProcessID As Integer = 0
    Private mArcProcOverride As ClientArchitecturalProcessOverride
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Holds the client process whose ArcProcess.Stages feed the grid and whose
    ''' ArchitecturalProcessID keys the type overrides when saving.
    ''' </summary>
    Private mCAP As ArcClasses.ClientArchitectural

    Private bIsChanged As Boolean = False
    ''' <summary>
    ''' True while the Load handler fills the grid and checklist, so the change events those fills
    ''' raise do not enable Save.
    ''' </summary>
    Private bIsLoading As Boolean = False

    Public Sub New(ByVal iArchitecturalProcessID As Integer, ByVal ap As ArcClasses.ClientArchitectural,
                   ByVal iClientID As Integer)
        MyBase.New

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.Icon = SharedObjects.Globals.Favicon

        Me.mArchitecturalProcessID = iArchitecturalProcessID
        Me.mClientID = iClientID
        Me.mCAP = ap
        ' The label shows the process object's ToString text.
        lblNotificationProcess.Text = Me.mCAP.ToString

    End Sub

    ''' <summary>
    ''' Builds a row for each stage of the process, in collection order, and tags it with its
    ''' ArchitecturalStage. Approval rows are dark green, rejection rows are firebrick, and both are
    ''' read-only so their include box stays set. IgnoreOverride is passed on to decide whether
    ''' saved exclusions are shown.
    ''' </summary>
    Private Sub LoadDG(ByVal IgnoreOverride As Boolean)

        dgMain.ClearDG()


        Me.dgMain.CustomDraw = True


        For Each arcS As ArcClasses.ArchitecturalStage In mCAP.ArcProcess.Stages

            Dim dgr As New DJDataGridViewRow
            Dim bStartEndStage As Boolean = False

            If arcS.ApprovalStage Or arcS.RejectionStage Then
                bStartEndStage = True
            End If

            ' The tag links a row to its stage, and the cell-change handler, Save and
            ' ConfigureProcess all read it back.
            dgr.Tag = arcS

            Try

                If (arcS.ApprovalStage) Then

                    dgr.CreateCells(Me.dgMain, LoadStageDGVRArray(arcS, IgnoreOverride, bStartEndStage))
                    Me.dgMain.SetCustomColor(dgr, Color.DarkGreen)
                    Me.dgMain.SetCellReadonly(dgr, True)

                ElseIf (arcS.RejectionStage) Then

                    dgr.CreateCells(Me.dgMain, LoadStageDGVRArray(arcS, IgnoreOverride, bStartEndStage))
                    Me.dgMain.SetCustomColor(dgr, Color.Firebrick)
                    Me.dgMain.SetCellReadonly(dgr, True)

                Else

                    dgr.CreateCells(Me.dgMain, LoadStageDGVRArray(arcS, IgnoreOverride, bStartEndStage))


                End If

            Catch ex As Exception


            End Try
        Next

        ' Reordering, column changes and sorting are turned off after the fill, so rows stay in
        ' stage order.
        Me.dgMain.DisableReorder = True
        Me.dgMain.DisableColumnChanging = True

        Me.dgMain.SetProperties()
        Me.dgMain.DisableSorting()

    End Sub

    ''' <summary>
    ''' Returns the cell values {include, stage name, stage code}. Include defaults to True and
    ''' becomes False only when overrides are honoured and the stage's override is Excluded. For
    ''' example, a normal stage with an Excluded override gives {False, name, code}, but the same
    ''' stage gives {True, name, code} when IgnoreOverride is True.
    ''' </summary>
    Private Function LoadStageDGVRArray(ByVal arcS As ArcClasses.ArchitecturalStage,
                                     ByVal IgnoreOverride As Boolean, ByVal bStartEndStage As Boolean) As Object()

        Dim dgvra As New ArrayList

        Dim bIncludeStage As Boolean = True

        Dim sStageName As String = arcS.StageName
        Dim iStageLength As Integer = arcS.NumberOfDays
        Dim sStageCode As String = arcS.StageCode

        If Not IgnoreOverride Then 'IgnoreOverride if resetting, load app default values

            If arcS.ArchitecturalOverride IsNot Nothing Then

                If arcS.ArchitecturalOverride.Excluded = True Then
                    bIncludeStage = False
                End If

                Dim bAutoAdvance As Boolean = arcS.ArchitecturalOverride.AutoAdvance
                Dim bAutoApprove As Boolean = arcS.ArchitecturalOverride.AutoApprove
                Dim bAutoReject As Boolean = arcS.ArchitecturalOverride.AutoReject

            End If

        End If

        ' Approval and rejection stages always show as included, even if their override says
        ' Excluded.
        If Not bStartEndStage Then
            dgvra.Add(bIncludeStage)
        Else
            dgvra.Add(True)
        End If


        dgvra.Add(sStageName)
        dgvra.Add(sStageCode)

        Return dgvra.ToArray(GetType(Object))

    End Function

    Private Sub LoadStages()

        Dim ds As New DataSet
        Dim sOut As String = ""

        Dim sSQL As String = ""

        sSQL = "EXEC LoadClientStageOverrides " & iNull(mClientID, 1, True)
        If Not Globals.DT.SelectFill(sSQL, "OV", ds, sOut) Then
            MsgBox(sOut, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        For Each dr As DataRow In ds.Tables("OV").Rows
            Dim csoClient As New ClientStageOverride

            csoClient.ClientID = mClientID
            csoClient.StageID = iNull(dr.Item("StageID"), 0, True)
            csoClient.FollowUpDays = iNull(dr.Item("FollowUpDays"), 0, True)
            csoClient.FineAmount = sNull(dr.Item("FineAmount"), 0, True)
            csoClient.AssessFine = bNull(dr.Item("AssessFine"), 0, True)


        Next

        Me.dgMain.ClearSelection()

    End Sub

    ''' <summary>
    ''' Does nothing without a selection. Otherwise it opens the stage editor modally for the first
    ''' selected row's stage. It passes the client and whether the process has an approval stage and
    ''' a rejection stage anywhere among its stages.
    ''' </summary>
    Private Sub ConfigureProcess()

        If Me.dgMain.SelectedRows.Count = 0 Then Exit Sub


        Dim bHasApprovalStage As Boolean = False
        Dim bHasRejectionStage As Boolean = False

        For Each arcstage As ArchitecturalStage In Me.mCAP.ArcProcess.Stages
            ' Because of the ElseIf, a stage flagged as both approval and rejection counts only as
            ' an approval stage.
            If (arcstage.ApprovalStage) Then
                bHasApprovalStage = True
            ElseIf (arcstage.RejectionStage) Then
                bHasRejectionStage = True
            End If
        Next


        Dim arcS As ArcClasses.ArchitecturalStage = Me.dgMain.SelectedRows.Item(0).Tag


        Dim ar As New Architectural.frmArcStage(arcS, Me.mClientID, True, bHasApprovalStage, bHasRejectionStage)
        ar.ShowDialog()


    End Sub

    ''' <summary>
    ''' Every user edit goes through here, so Save lights up only after the load has finished.
    ''' </summary>
    Private Sub EnableSave()
        If bIsLoading Then Exit Sub
        Me.btnSave.Enabled = True
    End Sub

#Region " Event Handlers "

    Private Sub frmViewNP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        bIsLoading = True

        Dim sOut As String = ""

        ' Stages are fetched only when the collection is empty, so a process that already holds
        ' stages is reused as is. A failure is reported but the load continues.
        If Me.mCAP.ArcProcess.Stages.Count = 0 Then
            If Not mCAP.ArcProcess.LoadStages(mClientID, 0, sOut) Then
                MsgBox(sOut, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If
        End If


        'arch types
        Dim sSQL As String = ""
        Dim ds As New DataSet

        sSQL = "EXEC [LoadClientArchitecturalAppliesToTypes] " & iNull(mClientID, 1, True) & "," & iNull(mCAP.ArcProcess.ProcessID, 1, True)

        ' Each query below loads a named table into the same DataSet. A failure shows the message
        ' and ends the load at that point.
        If Not Globals.DT.SelectFill(sSQL, "ArcTypeOverrides", ds, sOut) Then
            MsgBox(sOut, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        sSQL = "EXEC [LoadArchitecturalTypes]"

        If Not Globals.DT.SelectFill(sSQL, "AT", ds, sOut) Then
            MsgBox(sOut, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        Dim co As SharedObjects.ComboObj
        Dim bIncludeType As Boolean = False

        ' Each type is checked by default. Its override rows are matched by TypeID, and the last
        ' matching row supplies OverrideID and decides inclusion. For example, a type with one
        ' override row where Excluded is 1 is unchecked with OriginalValue False. A type with no
        ' override rows is checked with OriginalValue True.
        For Each dr As DataRow In ds.Tables("AT").Rows

            Dim ao As New ArcTypeOverride

            co = New SharedObjects.ComboObj(iNull(dr.Item("ID"), 0, True),
                                            sNull(dr.Item("ArchitecturalType"), 0, True))
            bIncludeType = True

            For Each drOverride As DataRow In ds.Tables("ArcTypeOverrides").Select("TypeID = " & iNull(co.ID, 1, True))
                ao.OverrideID = iNull(drOverride.Item("OverrideID"), 0, True)
                If Not bNull(drOverride.Item("Excluded"), 0, True) Then
                    bIncludeType = True
                Else
                    bIncludeType = False
                End If

            Next

            ' The loaded state is kept so Save can tell whether the user changed any type.
            ao.OriginalValue = bIncludeType
            co.Tag = ao
            clbArcTypes.Items.Add(co, bIncludeType)

        Next


        'overrides
        sSQL = "EXEC [LoadArchitecturalClientSettings] " & iNull(mClientID, 1, True)
        If Not Globals.DT.SelectFill(sSQL, "ArchitecturalConfig", ds, sOut) Then
            MsgBox(sOut, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        sSQL = "EXEC [LoadClientArchitecturalOverrides] " & iNull(mClientID, 1, True)
        If Not Globals.DT.SelectFill(sSQL, "ArchitecturalOverrides", ds, sOut) Then
            MsgBox(sOut, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' Each stage gets the override row whose StageID matches. If several rows match, the last
        ' one wins. A stage with no matching row keeps whatever override it already had.
        For Each arcStage As ArcClasses.ArchitecturalStage In mCAP.ArcProcess.Stages

            For Each drOv As DataRow In ds.Tables("ArchitecturalOverrides").Select("StageID = " & iNull(arcStage.StageID, 1, True))

                Dim arcOv As New ArcClasses.ArchitecturalStageOverride(drOv)
                arcStage.ArchitecturalOverride = arcOv

            Next

        Next

        ' Grid and checklist events fire during filling, so Save is disabled and the flags are
        ' cleared only after the grid is built.
        LoadDG(False)

        Me.btnSave.Enabled = False
        bIsChanged = False
        bIsLoading = False


    End Sub

    ''' <summary>
    ''' Runs on any cell value change. It enables Save and forces column 0 back to True on every
    ''' approval and rejection row, so those stages can never be excluded. If setting a value raises
    ''' this event again, the cell is already True and nothing more is changed.
    ''' </summary>
    Private Sub dgMain_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellValueChanged

        EnableSave()

        For Each dgr As DataGridViewRow In dgMain.AllRows

            'click 1 checkbox, then all start and end stages
            If dgr.Tag IsNot Nothing Then

                If CType(dgr.Tag, ArchitecturalStage).ApprovalStage Or CType(dgr.Tag, ArchitecturalStage).RejectionStage Then

                    If Not dgMain.GetCellValue(dgr, 0) Then

                        dgMain.SetCellValue(dgr, 0, True)

                    End If

                End If

            End If

        Next
    End Sub

    Private Sub clbArcTypes_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clbArcTypes.ItemCheck

        EnableSave()

    End Sub

    ''' <summary>
    ''' Saves stage overrides first, then type overrides. The first failed save shows its message
    ''' and stops, leaving later items unsaved and the dialog open. Every grid row is expected to
    ''' carry an ArchitecturalStage tag.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Dim sOut As String = ""

        For Each dgr As DataGridViewRow In dgMain.AllRows

            Dim arcS As ArcClasses.ArchitecturalStage = CType(dgr.Tag, ArchitecturalStage)

            ' For example, a checked stage with no override writes nothing. An unchecked one gets
            ' a new override saved with Excluded True. A previously excluded stage that is now
            ' checked saves its existing override with Excluded False.
            If bNull(Me.dgMain.GetCellValue(dgr, 0), 0, True) = False Or arcS.ArchitecturalOverride IsNot Nothing Then 'This stage is disabled or has an override

                If arcS.ArchitecturalOverride Is Nothing Then
                    arcS.ArchitecturalOverride = New ArcClasses.ArchitecturalStageOverride(Me.mClientID, arcS.StageID)
                End If

                With arcS.ArchitecturalOverride

                    .Excluded = Not bNull(Me.dgMain.GetCellValue(dgr, 0), 0, True)

                    If Not .Save(sOut) Then
                        MsgBox(sOut, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If


                End With
            End If
        Next

        'stage type stuff

        Dim bIsChanged As Boolean = False
        ' When any type's checkbox differs from its loaded value, every type is saved, not only
        ' the changed ones. Each is saved with Excluded set to the opposite of its checked state.
        For iIndex = 0 To clbArcTypes.Items.Count - 1
            Dim ao As ArcTypeOverride = CType(CType(clbArcTypes.Items.Item(iIndex), SharedObjects.ComboObj).Tag, ArcTypeOverride)

            If clbArcTypes.GetItemChecked(iIndex) <> ao.OriginalValue Then
                bIsChanged = True
            End If
        Next

        If bIsChanged Then
            For iIndex = 0 To clbArcTypes.Items.Count - 1
                Dim co As SharedObjects.ComboObj = CType(clbArcTypes.Items.Item(iIndex), SharedObjects.ComboObj)
                Dim ao As ArcTypeOverride = CType(co.Tag, ArcTypeOverride)

                If Not ao.Save(mCAP.ArchitecturalProcessID, mClientID, co.ID, Not clbArcTypes.GetItemChecked(iIndex), False, sOut) Then
                    MsgBox(sOut, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

            Next
        End If


        ' Setting DialogResult closes the modal form.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click

        ' Close also returns OK, so the caller cannot use the result to tell a save from a close.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    ''' <summary>
    ''' After confirmation, the grid is rebuilt with overrides ignored, so every stage shows as
    ''' included. Only the grid is reset; the type checklist is untouched. Nothing is stored until
    ''' Save, which this handler enables.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click

        If MsgBox("Are you sure you wish to reset this process to the default settings?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then
            Exit Sub
        End If

        LoadDG(True)
        Me.btnSave.Enabled = True

    End Sub

    Private Sub frmConfigClientArchitectural_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.Vertical)

    End Sub
#Region "Toolstrip Buttons"
    Private Sub tsbConfigureProcessDX_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbConfigureProcessDX.ItemClick

        ConfigureProcess()

    End Sub
#End Region
    ''' <summary>
    ''' Both check boxes act as buttons. Their CheckedChanged handlers pin the box to a fixed state,
    ''' and their Click handlers apply that state to every type in the list.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        chkCheckAll.Checked = True
    End Sub

    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        chkUncheckAll.Checked = False
    End Sub

    Private Sub chkUncheckAll_Click(sender As Object, e As EventArgs) Handles chkUncheckAll.Click
        chkUncheckAll.Checked = False
        CheckAll(False)
    End Sub

    Private Sub chkCheckAll_Click(sender As Object, e As EventArgs) Handles chkCheckAll.Click
        chkCheckAll.Checked = True
        CheckAll(True)
    End Sub

    ''' <summary>
    ''' Sets each item of the type list to the given state, which in turn raises the list's
    ''' ItemCheck handler.
    ''' </summary>
    Private Sub CheckAll(checked As Boolean)
        For i = 0 To clbArcTypes.Items.Count - 1
            clbArcTypes.SetItemChecked(i, checked)
        Next
    End Sub

#End Region

    Private Sub dgMain_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
    End Sub

    ''' <summary>
    ''' Double-clicking the grid raises the toolbar button's click, which opens the stage editor for
    ''' the selected row.
    ''' </summary>
    Private Sub dgMain_DoubleClick(sender As Object, e As EventArgs) Handles dgMain.DoubleClick
        tsbConfigureProcessDX.PerformClick()
    End Sub
End Class
