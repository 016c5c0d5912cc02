' Edits one client's settings for a single delinquency process in a dialog: the posting codes, the
' start days, the balance limits, the fee cost center and which stages are used. Load runs a
' series of stored procedures into one DataSet. It lays any client process override over the
' process defaults, attaches stage overrides to the in-memory stages and fills the grid. Each grid
' row carries its DelinquencyStage in Tag, and save, reset and the stage editor all read it from
' there. Save rewrites the posting code links, saves or deletes the process override, then saves
' each stage override, and returns OK only if every step succeeds.
Imports CaliberData
Imports Common_Objects
Imports Delinquency
Imports AlmeVo
Imports LoggingService
Imports SharedObjects
Imports ThemeTools
Imports ToolTips


Public Class frmConfigDelinquency

    ''' <summary>
    ''' Set by the constructor, but the queries and saves below take the process ID from
    ''' mDP.DelinquencyProcessID instead.
    ''' </summary>
    Private mDelinquencyProcessID As Integer = 0
    ''' <summary>
    ''' The client's process-level override, or Nothing when the client has none. Save creates it
    ''' when values differ or a cost center applies, and otherwise marks it deleted.
    ''' </summary>
    Private mDelProcOverride As ClientDelinquencyProcessOverride
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Supplies the process defaults and DelProcess.Stages, which the grid shows. Its stages are
    ''' changed in place as overrides are attached.
    ''' </summary>
    Private mDP As ClientDelinquency
    Private bIsChanged As Boolean = False
    Private bIsLoading As Boolean = False

    ''' <summary>
    ''' Load depends on mDP and mClientID, so both must be set here before the form is shown.
    ''' </summary>
    Public Sub New(ByVal iDelinquencyProcessID As Integer, ByVal dp As ClientDelinquency, ByVal iClientID As Integer)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        mDelinquencyProcessID = iDelinquencyProcessID
        mClientID = iClientID
        mDP = dp
        lblNotificationProcess.Text = mDP.ToString

    End Sub


    ''' <summary>
    ''' Each query below stops loading on failure after showing its error, so any control filled
    ''' later stays empty and Save stays as it was.
    ''' </summary>
    Private Sub frmViewNP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The cost center panel is shown only for clients that use cost centers.
        pnlCostCenter.Visible = SharedObjects.Globals.CCSettings.UsesCostCenters(mClientID)

        bIsLoading = True

        ' Stages are fetched only when none are in memory. Stages loaded earlier are reused, and
        ' their overrides are reassigned further down.
        If mDP.DelProcess.Stages.Count = 0 Then mDP.DelProcess.LoadClientStages(mClientID, True)  'Load stages from DB if necessary

        Dim SQL As String = ""
        Dim ds As New DataSet
        Dim errMsg As String = ""

        'Load global selections for this client
        SQL = "EXEC [LoadDelinquencyClientSettings] " & iNull(mClientID)
        If Not DT.SelectFill(SQL, "DelinquencyConfig", ds, errMsg) Then
            MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        'Load client stage overrides at the client level
        SQL = "EXEC [LoadClientDelinquencyOverrides] " & iNull(mClientID)
        If Not DT.SelectFill(SQL, "DelinquencyOverrides", ds, errMsg) Then
            MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        'Load the client's override of this process
        SQL = "EXEC [LoadClientProcessOverride] " & iNull(mClientID) & "," & iNull(mDP.DelinquencyProcessID)
        ' This table supplies at most one row to the form; the loop further down keeps only the
        ' first row.
        If Not DT.SelectFill(SQL, "ClientProcessOverride", ds, errMsg) Then
            MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        'Load the stages associated with this process
        SQL = "EXEC LoadDelinquencyStages " & iNull(mDP.DelinquencyProcessID)
        If Not DT.SelectFill(SQL, "Stages", ds, errMsg) Then
            MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        'Load the cost centers for the client
        SQL = "EXEC LoadCostCenters " & iNull(mClientID)
        If Not DT.SelectFill(SQL, "CC", ds, errMsg) Then
            MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        'Load delinquency stage fees for the delinquency process
        SQL = "EXEC LoadDelinquencyStageFees " & iNull(mDP.DelinquencyProcessID) & ", " & iNull(mClientID)
        If Not DT.SelectFill(SQL, "Fees", ds, errMsg) Then
            MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        Dim c As ComboObj
        ' A "None" entry with ID 0 is offered only when the client is not forced to use cost
        ' centers. On save, ID 0 means no cost center.
        If Not SharedObjects.Globals.CCSettings.ForceCostCenters(mClientID) Then
            c = New ComboObj(0, "None")
            cmbCostCenters.Items.Add(c)
        End If


        For Each r As DataRow In ds.Tables("CC").Rows
            ' The display text joins the number and the name with a dash, for example number "100"
            ' and name "Main" give "100-Main". A blank number gives just "Main", with no dash.
            c = New ComboObj(iNull(r("CostCenterID")), sNull(r("CostCenterNumber")) & IIf(sNull(r("CostCenterNumber")) = "", "", "-") & sNull(r("CostCenterName")))
            cmbCostCenters.Items.Add(c)
        Next


        ' The default selection is the first item: "None" when it was added, otherwise the first
        ' cost center.
        If cmbCostCenters.Items.Count > 0 Then cmbCostCenters.SelectedIndex = 0

        ' Only the first row is turned into the process override; any further rows are ignored.
        For Each r As DataRow In ds.Tables("ClientProcessOverride").Rows
            mDelProcOverride = New ClientDelinquencyProcessOverride(r)
            Exit For
        Next

        LoadPostingCodes()

        ' Process defaults are written first and then replaced field by field when a client
        ' override exists.
        ndStartDays.Value = mDP.DaysToStartProcess
        txtMinimum.Text = mDP.MinimumBalance.ToString
        txtMaximum.Text = mDP.MaximumBalance.ToString
        If mDelProcOverride IsNot Nothing Then
            ndStartDays.Value = mDelProcOverride.DaysToStartProcess
            txtMinimum.Text = mDelProcOverride.MinimumBalance
            txtMaximum.Text = mDelProcOverride.MaximumBalance
            ' Selects the cost center whose ID matches the override's. With no match, the first
            ' item stays selected.
            For Each d As ComboObj In cmbCostCenters.Items
                If d.ID = mDelProcOverride.FeeCostCenterID Then
                    cmbCostCenters.SelectedItem = d
                End If
            Next
            ' If the stored option is neither value, both radio buttons keep their designer state.
            If mDelProcOverride.FeeCostCenterOption = Enums.DelinquencyFeeCostCenterOption.UseCostCenter Then
                rdoUseCharge.Checked = True
            ElseIf mDelProcOverride.FeeCostCenterOption = Enums.DelinquencyFeeCostCenterOption.SpecifiedCostCenter Then
                rdoSpecified.Checked = True
            End If
        End If

        'Load active overrides for this client's stages
        For Each ds1 As DelinquencyStage In mDP.DelProcess.Stages
            ' Rows are matched by StageID. When several rows match, each assignment replaces the
            ' one before, so the last row wins.
            Dim rows() As DataRow = ds.Tables("DelinquencyOverrides").Select("StageID = " & iNull(ds1.StageID))
            For Each r As DataRow In rows
                ' The whole DataSet is passed along with the row, not just the row.
                Dim d As New DelinquencyStageOverride(r, ds)
                ds1.DelinquencyOverride = d
            Next
        Next

        ' False means the overrides just attached are shown in place of the stage defaults.
        LoadDG(False)

        ' Disabled last because filling the controls above fires the change handlers that enable
        ' Save.
        btnSave.Enabled = False
        bIsChanged = False

        bIsLoading = False
    End Sub

    ''' <summary>
    ''' Rebuilds the grid with one row per stage, in stage order. IgnoreOverride = True shows plain
    ''' stage defaults and is used by reset. Sorting is turned off so that row order keeps matching
    ''' stage order.
    ''' </summary>
    Private Sub LoadDG(ByVal IgnoreOverride As Boolean)
        dgMain.Rows.Clear()
        For Each ds As DelinquencyStage In mDP.DelProcess.Stages
            Dim r As New DataGridViewRow
            r.CreateCells(dgMain, LoadStageDGVRArray(ds, IgnoreOverride))
            r.Tag = ds
            dgMain.Rows.Add(r)
        Next
        For Each column As DataGridViewColumn In dgMain.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
    End Sub

    ''' <summary>
    ''' Adds each posting code except system codes to the checklist. A code is pre-checked when its
    ''' ID is already in mDP.PostingCodeIDs. On an error the message is shown and the list may be
    ''' left partly filled.
    ''' </summary>
    Private Sub LoadPostingCodes()
        Try
            Dim ds As New DataSet
            Dim SQL As String = ""
            Dim errMsg As String = ""
            SQL = "EXEC [LoadPostingCodes] " & iNull(mClientID)
            If Not DT.SelectFill(SQL, "PC", ds, errMsg) Then
                MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            Else
                For Each dr As DataRow In ds.Tables("PC").Rows
                    If iNull(dr("Type")) <> Enums.PostingCodeTypes.SystemCode Then
                        Dim pc As New PostingCode(dr)
                        clbPostingCodes.Items.Add(pc, mDP.PostingCodeIDs.Contains(pc.ID))
                    End If

                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try


    End Sub

    ''' <summary>
    ''' Returns the cell values in grid column order: active, stage name, send letter, template,
    ''' send statement, coupon, assess fine and follow-up days. An override field replaces the stage
    ''' default only when it is neither Nothing nor DBNull. For example, an override holding only
    ''' FollowUpDays = 10 shows 10 and keeps every other default.
    ''' </summary>
    Private Function LoadStageDGVRArray(ByVal ds As DelinquencyStage, ByVal IgnoreOverride As Boolean) As Object()
        Dim al As New ArrayList()

        Dim bActive As Boolean = True
        Dim sStageName As String = ds.StageName
        Dim bSendLetter As Boolean = ds.SendLetter
        Dim bOverrideMailMatrix As Boolean = ds.OverrideMailMatrix
        Dim sTemplateName As String = ds.TemplateName
        Dim bSendStmt As Boolean = ds.SendStatement
        Dim bIncludeCoupon As Boolean = ds.IncludeCoupon
        Dim bAssessFine As Boolean = ds.AssessFine
        Dim iFollowUpDays As Integer = ds.FollowUpDays


        'Check for client process override
        If Not IgnoreOverride AndAlso ds.DelinquencyOverride IsNot Nothing Then
            ' An override flagged Excluded shows the stage as inactive in the first column.
            If CBool(ds.DelinquencyOverride.Excluded) = True Then
                bActive = False
            End If
            'Populate the cells with the appropriate data, either from the client stage table or from the delinquency process table by default
            If ds.DelinquencyOverride IsNot Nothing Then
                If Not (ds.DelinquencyOverride.SendLetter Is Nothing) AndAlso ds.DelinquencyOverride.SendLetter IsNot DBNull.Value Then bSendLetter = CBool(ds.DelinquencyOverride.SendLetter)
                If Not (ds.DelinquencyOverride.TemplateName Is Nothing) AndAlso ds.DelinquencyOverride.TemplateName IsNot DBNull.Value Then sTemplateName = CStr(ds.DelinquencyOverride.TemplateName)
                If Not (ds.DelinquencyOverride.SendStatement Is Nothing) AndAlso ds.DelinquencyOverride.SendStatement IsNot DBNull.Value Then bSendStmt = CBool(ds.DelinquencyOverride.SendStatement)
                If Not (ds.DelinquencyOverride.IncludeCoupon Is Nothing) AndAlso ds.DelinquencyOverride.IncludeCoupon IsNot DBNull.Value Then bIncludeCoupon = CBool(ds.DelinquencyOverride.IncludeCoupon)
                If Not (ds.DelinquencyOverride.AssessFine Is Nothing) AndAlso ds.DelinquencyOverride.AssessFine IsNot DBNull.Value Then bAssessFine = CBool(ds.DelinquencyOverride.AssessFine)
                If Not (ds.DelinquencyOverride.FollowUpDays Is Nothing) AndAlso ds.DelinquencyOverride.FollowUpDays IsNot DBNull.Value Then iFollowUpDays = CInt(ds.DelinquencyOverride.FollowUpDays)
            End If
        End If

        al.Add(bActive)
        al.Add(sStageName)
        al.Add(bSendLetter)
        al.Add(sTemplateName)
        al.Add(bSendStmt)
        al.Add(bIncludeCoupon)
        al.Add(bAssessFine)
        al.Add(iFollowUpDays)

        Return CType(al.ToArray(GetType(Object)), Object())

    End Function

    Private Sub LoadStages()
        Dim ds As New DataSet
        Dim SQL As String = ""
        Dim errMsg As String = ""
        SQL = "EXEC LoadClientStageOverrides " & iNull(mClientID)
        If Not DT.SelectFill(SQL, "OV", ds, errMsg) Then
            MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        For Each dr As DataRow In ds.Tables("OV").Rows
            Dim c As New ClientStageOverride
            c.ClientID = mClientID
            c.StageID = iNull(dr("StageID"))
            c.FollowUpDays = iNull(dr("FollowUpDays"))
            c.FineAmount = sNull(dr("FineAmount"))
            c.AssessFine = bNull(dr("AssessFine"))
        Next
        dgMain.ClearSelection()
    End Sub

    ''' <summary>
    ''' Any cell click enables Save, even when nothing is edited.
    ''' </summary>
    Private Sub dgMain_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellClick
        btnSave.Enabled = True
        Exit Sub
    End Sub

    Private Sub dgMain_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellEndEdit
        btnSave.Enabled = True
        Exit Sub
    End Sub

    ''' <summary>
    ''' Saving runs in a fixed order: posting code links, then the process override, then each stage
    ''' override. A failure at any step shows the error and leaves the dialog open, and steps
    ''' already done stay saved.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim al As New ArrayList

        ' The original IDs are captured before mDP.PostingCodeIDs is replaced, so the audit can
        ' compare before and after.
        Dim postingCodesOriginal = PostingCodeSelectionChange.IdsOf(mDP.PostingCodeIDs)

        Dim postingCodesSelected As New List(Of DelinquencyPostingCodeAudit.PostingCodeInfo)
        'Posting codes

        Dim newPostingCodeIDs As New ArrayList
        ' The links are replaced wholesale: one delete, then one insert per checked code, all sent
        ' together by ExecuteMultiple. With nothing checked, only the delete runs.
        al.Add("DELETE FROM LinkClientPCtoDelinquencyProcess WHERE ClientID = " & iNull(mClientID) & "AND DelinquencyProcessID = " & iNull(mDP.DelinquencyProcessID))
        For i As Integer = 0 To clbPostingCodes.Items.Count - 1
            If clbPostingCodes.GetItemChecked(i) = True Then
                Dim p As PostingCode = DirectCast(clbPostingCodes.Items(i), PostingCode)
                al.Add("INSERT INTO LinkClientPCtoDelinquencyProcess (DelinquencyProcessID,ClientID,PostingCodeID) VALUES (" & iNull(mDP.DelinquencyProcessID) & "," & iNull(mClientID) & "," & iNull(p.ID) & ")")
                newPostingCodeIDs.Add(p.ID)
                postingCodesSelected.Add(New DelinquencyPostingCodeAudit.PostingCodeInfo With {.Id = p.ID,
                                                                                           .Code = p.PostingCode,
                                                                                           .Description = p.LineItemDescription})
            End If

        Next

        Dim errMsg As String = ""
        ' The audit is logged on both failure and success. The in-memory IDs change only on
        ' success, and a failure stops the save before any override is written.
        If Not DT.ExecuteMultiple(al, errMsg) Then
            LogPostingCodeSave(postingCodesOriginal, postingCodesSelected, errMsg)

            MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        Else
            LogPostingCodeSave(postingCodesOriginal, postingCodesSelected, Nothing)
            mDP.PostingCodeIDs = newPostingCodeIDs
        End If

        ' bCC is True when a real cost center (ID > 0) is chosen or the specified option is on.
        ' iCC stays 0 for "None" or when nothing is selected.
        Dim bCC As Boolean = False
        Dim iCC As Integer = 0
        If Not (cmbCostCenters.SelectedItem Is Nothing) Then
            If DirectCast(cmbCostCenters.SelectedItem, ComboObj).ID > 0 Then
                bCC = True
            End If
            iCC = DirectCast(cmbCostCenters.SelectedItem, ComboObj).ID
        End If

        If rdoSpecified.Checked = True Then
            bCC = True
        End If

        ' An override is written when start days differ from mDP, when either balance differs from
        ' mDP.DelProcess, or when bCC is True. For example, choosing cost center 5 with every
        ' other value unchanged still writes an override with FeeCostCenterID 5.
        If ndStartDays.Value <> mDP.DaysToStartProcess Or mDP.DelProcess.MinimumBalance <> xNullFunctions.decNull(txtMinimum.Text) Or mDP.DelProcess.MaximumBalance <> xNullFunctions.decNull(txtMaximum.Text) Or bCC = True Then
            If mDelProcOverride Is Nothing Then
                mDelProcOverride = New ClientDelinquencyProcessOverride(mClientID, mDP.DelinquencyProcessID)
            End If
            mDelProcOverride.DaysToStartProcess = CInt(ndStartDays.Value)
            mDelProcOverride.MinimumBalance = xNullFunctions.decNull(txtMinimum.Text)
            mDelProcOverride.MaximumBalance = xNullFunctions.decNull(txtMaximum.Text)
            ' SpecifiedCostCenter is stored only when that radio is checked. UseCostCenter is
            ' stored in every other case, including when neither radio is checked.
            mDelProcOverride.FeeCostCenterOption = CType(IIf(rdoSpecified.Checked, Enums.DelinquencyFeeCostCenterOption.SpecifiedCostCenter, Enums.DelinquencyFeeCostCenterOption.UseCostCenter), Enums.DelinquencyFeeCostCenterOption)
            mDelProcOverride.FeeCostCenterID = iCC

            If mDelProcOverride.Save(errMsg) = False Then
                MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
        Else
            ' When nothing differs, an existing override is deleted. The flag is cleared again on
            ' failure so that a later save does not still treat it as deleted.
            If Not mDelProcOverride Is Nothing Then
                mDelProcOverride.IsDeleted = True
                If mDelProcOverride.Save(errMsg) = False Then
                    mDelProcOverride.IsDeleted = False
                    MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub

                End If
            End If
        End If
        Dim isExcluded As Boolean = False

        For Each ldr As DataGridViewRow In dgMain.Rows
            Dim dStageOV As DelinquencyStageOverride = Nothing
            Dim ds As DelinquencyStage = Nothing
            ds = DirectCast(ldr.Tag, DelinquencyStage)
            If Not (ds.DelinquencyOverride Is Nothing) Then
                dStageOV = ds.DelinquencyOverride
            End If
            ' The first cell holds the active flag built in LoadStageDGVRArray, so isExcluded
            ' receives that flag and Excluded is saved as its negation.
            isExcluded = bNull(ldr.Cells(0).Value)
            ' A stage without an override gets a new one only when it is unchecked, and it is then
            ' saved with Excluded True. A checked stage with no override writes nothing.
            If Not (isExcluded) And dStageOV Is Nothing Then
                dStageOV = New DelinquencyStageOverride(mClientID, ds.StageID, ds)
                ds.DelinquencyOverride = dStageOV
            End If
            If Not (dStageOV Is Nothing) Then
                dStageOV.Excluded = Not (isExcluded)
                ' A failed stage save stops the loop. Rows before it stay saved and the dialog
                ' stays open.
                If dStageOV.Save(errMsg) = False Then
                    MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            End If
        Next
        ' Reached only when the posting codes, the process override and every stage override were
        ' saved.
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Works out which posting code IDs were added and removed, then records them with the before
    ''' and after lists and any failure text. The user ID is 0 when no user is set. Exceptions are
    ''' swallowed so that logging cannot interrupt the save.
    ''' </summary>
    Private Sub LogPostingCodeSave(ByVal postingCodesBefore As Integer(), ByVal postingCodesAfter As List(Of DelinquencyPostingCodeAudit.PostingCodeInfo), ByVal failure As String)
        Try
            Dim postingCodesAfterIds = (From p In postingCodesAfter Select p.Id).ToArray()
            Dim changes = SharedObjects.PostingCodeSelectionChange.Compute(postingCodesBefore, postingCodesAfterIds)
            Dim requestingUserId = If(SharedObjects.Globals.gUsr Is Nothing, 0, SharedObjects.Globals.gUsr.RefID)
            DelinquencyPostingCodeAudit.LogSaved(Me.GetType(),
                                                 requestingUserId,
                                                 mClientID,
                                                 mDP.DelinquencyProcessID,
                                                 mDP.ToString(),
                                                 postingCodesBefore,
                                                 postingCodesAfter,
                                                 changes.Added,
                                                 changes.Removed,
                                                 failure)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Copies each stage default into its existing in-memory override and clears Excluded. It then
    ''' redraws the grid from defaults and restores the process values. Nothing is written until
    ''' Save, and Save still saves these overrides, with the exclusion taken from the grid.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click

        If MsgBox("Are you sure you wish to reset this process to the default settings?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then Exit Sub

        For Each ldr As DataGridViewRow In dgMain.Rows
            Dim ds As DelinquencyStage = Nothing

            ds = DirectCast(ldr.Tag, DelinquencyStage)
            If Not (ds.DelinquencyOverride Is Nothing) Then
                With ds.DelinquencyOverride
                    .AssessFine = ds.AssessFine
                    .DaysLate = ds.DaysLate
                    .Excluded = False
                    .FollowUpDays = ds.FollowUpDays
                    .IncludeCoupon = ds.IncludeCoupon
                    .SendLetter = ds.SendLetter
                    .SendStatement = ds.SendStatement
                    .StatementNote = ds.StatementNote
                    .StatementHold = ds.StatementHold
                    .TemplateID = ds.TemplateID
                    .TemplateName = ds.TemplateName
                End With
            End If
        Next

        ' True draws the grid from stage defaults, so every stage shows as active.
        LoadDG(True)
        ndStartDays.Value = mDP.DaysToStartProcess
        txtMinimum.Text = mDP.MinimumBalance.ToString
        txtMaximum.Text = mDP.MaximumBalance.ToString
        btnSave.Enabled = True


        Exit Sub
    End Sub


    Private Sub ndStartDays_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ndStartDays.ValueChanged
        btnSave.Enabled = True
    End Sub


    ''' <summary>
    ''' Also handles a double-click on the grid. Only the first selected row is edited, and the grid
    ''' is redrawn with overrides only when the editor returns OK.
    ''' </summary>
    Private Sub tsbConfigureProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbConfigureProcess.Click, dgMain.DoubleClick
        If dgMain.SelectedRows.Count = 0 Then Exit Sub

        Dim d As DelinquencyStage = DirectCast(dgMain.SelectedRows(0).Tag, DelinquencyStage)

        Dim c As New frmConfigDelinquencyStageOverride(d, mClientID, mDP.DelProcess.ProcessName, Globals.gMgmtCO.UseiColligoIntegration)
        If c.ShowDialog = Windows.Forms.DialogResult.OK Then
            LoadDG(False)
        End If

    End Sub

    Private Sub clbPostingCodes_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clbPostingCodes.ItemCheck
        btnSave.Enabled = True
    End Sub

    Private Sub txtMinimum_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinimum.TextChanged, txtMaximum.TextChanged
        btnSave.Enabled = True
        Exit Sub
    End Sub


    Private Sub btnInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' One handler covers the cost center list and both fee option radios.
    ''' </summary>
    Private Sub cmbCostCenters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCostCenters.SelectedIndexChanged, rdoSpecified.CheckedChanged, rdoUseCharge.CheckedChanged
        btnSave.Enabled = True
    End Sub

    Private Sub frmConfigDelinquency_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Fills the form background with a gradient over its client area on every paint.
        PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub pbHelp_Click(sender As Object, e As EventArgs) Handles pbHelp.Click
        MsgBox("If you select the 'Use charge cost center' option, a delinquency fee will be posted to the same cost center as the delinquent charge. However, if a delinquency fee needs to be posted which represents multiple delinquent charges across more than one cost center, it will be posted to the 'Default Cost Center' specified in the adjacent dropdown." & vbCrLf & vbCrLf &
               "Selecting the 'Always use default cost center' option will cause delinquency fees to always be posted to this cost center regardless of the cost center associated with the charge(s).",
               MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
    End Sub

    ''' <summary>
    ''' SetItemChecked raises ItemCheck when an item's state changes, and that handler enables Save.
    ''' </summary>
    Private Sub CheckUncheckPC(bCheck As Boolean)
        For i = 0 To clbPostingCodes.Items.Count - 1
            clbPostingCodes.SetItemChecked(i, bCheck)
        Next
    End Sub

    ''' <summary>
    ''' Writes the flag into the use-stage column of every row, then clears the selection.
    ''' </summary>
    Private Sub CheckUncheckStage(bCheck As Boolean)
        For i = 0 To dgMain.Rows.Count - 1
            dgMain.Rows(i).Cells(chkUseStage.Index).Value = bCheck
        Next
        dgMain.ClearSelection()
    End Sub

    ''' <summary>
    ''' Runs on any change to the box, so both checking and unchecking it check every code, and the
    ''' box is then held checked.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        CheckUncheckPC(True)
        chkCheckAll.Checked = True
    End Sub

    ''' <summary>
    ''' Likewise, any change unchecks every code and leaves the box unchecked.
    ''' </summary>
    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        CheckUncheckPC(False)
        chkUncheckAll.Checked = False
    End Sub

    ''' <summary>
    ''' Any change marks every stage as used and holds the box checked.
    ''' </summary>
    Private Sub chkCheckAllStages_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAllStages.CheckedChanged
        CheckUncheckStage(True)
        chkCheckAllStages.Checked = True

    End Sub

    ''' <summary>
    ''' Any change marks every stage as not used and holds the box unchecked.
    ''' </summary>
    Private Sub chkUncheckAllStages_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAllStages.CheckedChanged
        CheckUncheckStage(False)
        chkUncheckAllStages.Checked = False
    End Sub

    ''' <summary>
    ''' The clicked picture box is passed in as the control that the tooltip belongs to.
    ''' </summary>
    Private Sub pbProcAppHelp_Click(sender As Object, e As EventArgs) Handles pbProcAppHelp.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub

    Private Sub pbChkStagesHelp_Click(sender As Object, e As EventArgs) Handles pbChkStagesHelp.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub
End Class
