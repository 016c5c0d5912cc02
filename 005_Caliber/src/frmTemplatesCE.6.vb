' Handles the template editor form's events: it mirrors each template's assignments onto the
' tvAssign check tree, copies the field-code editor controls into the selected TemplateFieldCode,
' and moves the form and template from AlreadyExists to UpdatedObject when anything is edited.
' bIsLoading is the shared guard. Routines that fill controls from data set it, so the change
' handlers skip write-back and state changes, and they restore it afterwards. Editing a template
' first converts its file or starts it blank, then loads its RTF on a background worker behind a
' modal frmStatus, and finally opens it in Word next to a non-modal edit window. Demo-data output
' saves pending changes first, reloads field codes when needed, and renders the filled RTF as a
' PDF.
Imports System.ComponentModel
Imports Caliber.Globals
Imports Common_Objects
Imports DevExpress.Utils.Helpers
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports AlmeVo
Imports Serilog

Partial Public Class frmTemplatesCE
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Base Routines"

#Region "Routines Regarding Assigning and Populating Nodes"
    ''' <summary>
    ''' Resolves a tree node's Tag to an object type and an ID. A DataItemObject is typed by its
    ''' DataItemType, and its ID is read from the matching column of MyDataRow (DivisionID, ClientID
    ''' or GroupID). Division, Client and Group tags read their own ID properties, and a Group
    ''' counts as Investor. For any other Tag, nType and nID keep whatever the caller passed in. For
    ''' a DataItemObject of another DataItemType, nType is left as passed, and the second Select
    ''' reads the column for that value, if it names one.
    ''' </summary>
    Private Sub GetNodeTypeInfo(ByRef n As DevExpress.XtraTreeList.Nodes.TreeListNode,
                                ByRef nType As AlmeVo.Enums.ObjectTypes,
                                ByRef nID As Integer)
        Dim nDataType As Common_Objects.DataItemObject.DataItemTypes
        If TypeOf n.Tag Is Common_Objects.DataItemObject Then
            nDataType = CType(n.Tag, Common_Objects.DataItemObject).DataItemType
            Select Case nDataType
                Case DataItemObject.DataItemTypes.Division
                    nType = Enums.ObjectTypes.Division
                Case DataItemObject.DataItemTypes.Client
                    nType = Enums.ObjectTypes.Client
                Case DataItemObject.DataItemTypes.Investor
                    nType = Enums.ObjectTypes.Investor
            End Select
            Select Case nType
                Case Enums.ObjectTypes.Division
                    nID = xNullFunctions.iNull(CType(n.Tag, Common_Objects.DataItemObject).MyDataRow.Item("DivisionID"), 0, True)
                Case Enums.ObjectTypes.Client
                    nID = xNullFunctions.iNull(CType(n.Tag, Common_Objects.DataItemObject).MyDataRow.Item("ClientID"), 0, True)
                Case Enums.ObjectTypes.Investor
                    nID = xNullFunctions.iNull(CType(n.Tag, Common_Objects.DataItemObject).MyDataRow.Item("GroupID"), 0, True)
            End Select
        ElseIf TypeOf n.Tag Is Common_Objects.Division Then
            nType = Enums.ObjectTypes.Division
            nID = CType(n.Tag, Common_Objects.Division).DivisionID
        ElseIf TypeOf n.Tag Is Common_Objects.Client Then
            nType = Enums.ObjectTypes.Client
            nID = CType(n.Tag, Common_Objects.Client).ClientID
        ElseIf TypeOf n.Tag Is Common_Objects.Group Then
            nType = Enums.ObjectTypes.Investor
            nID = CType(n.Tag, Common_Objects.Group).ID
        End If
    End Sub

    ''' <summary>
    ''' Reports whether curTemplate already holds an assignment for this item type and ID, and if so
    ''' syncs its AssignState to chk. The first match wins. Its Changed flag and the template's
    ''' AssignmentsChanged are set only when the state actually differs, so re-applying the same
    ''' state leaves both untouched but still returns True. With no template loaded it returns
    ''' False.
    ''' </summary>
    Private Function AlreadyAssigned(nT As AlmeVo.Enums.ObjectTypes, id As Integer, chk As CheckState) As Boolean
        If curTemplate IsNot Nothing Then
            For Each ta As Common_Objects.TemplateAssignment In curTemplate.Assignments
                If ta.ItemType = nT And ta.ItemID = id Then
                    If ta.AssignState <> chk Then
                        ta.AssignState = chk
                        ta.Changed = True
                        curTemplate.AssignmentsChanged = True
                    End If
                    Return True
                End If
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Changes the checked state of any child nodes of the argument node.
    ''' </summary>
    Private Sub ChangeChildCheckStates(ByRef n As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim cn As DevExpress.XtraTreeList.Nodes.TreeListNode
        ' The node is expanded before its children are set, so the new states can be seen. The
        ' recursion then pushes the same state through every descendant, so unchecking a node also
        ' unchecks its children and their children.
        n.Expanded = True
        For Each cn In n.Nodes
            cn.CheckState = n.CheckState
            ChangeChildCheckStates(cn)
        Next
    End Sub

    Private Sub tvAssign_MouseDown(sender As Object, e As MouseEventArgs)
    End Sub

    Private Sub tvAssign_Paint(sender As Object, e As PaintEventArgs) Handles tvAssign.Paint
        ' bIsPainting is True only while the walk runs, so code that reads it can tell check
        ' changes made by the repaint from changes made by the user.
        bIsPainting = True
        ' FirstOrDefault returns Nothing on an empty tree, which skips the walk.
        Dim curNode As DevExpress.XtraTreeList.Nodes.TreeListNode = tvAssign.Nodes.FirstOrDefault
        If curNode IsNot Nothing Then
            ' The walk starts at the first root and follows NextVisibleNode until it returns
            ' Nothing, so the last root and its visible children are covered.
            Do
                SetNodeChecked(curNode)
                curNode = curNode.NextVisibleNode
            Loop Until (curNode Is Nothing)
        End If
        bIsPainting = False
    End Sub

    ''' <summary>
    ''' Sets a node's check box from curTemplate's assignments. The first assignment matching the
    ''' node's type and ID supplies the state, and a node with no match is Unchecked. nType and nID
    ''' start at their defaults, so a Tag that GetNodeTypeInfo cannot resolve is looked up with
    ''' those default values. Nothing changes when no template is loaded.
    ''' </summary>
    Private Sub SetNodeChecked(ByRef n As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim nType As AlmeVo.Enums.ObjectTypes
        Dim nID As Integer
        If curTemplate IsNot Nothing AndAlso Not n Is Nothing Then
            Call GetNodeTypeInfo(n, nType, nID)
            If curTemplate.Assignments IsNot Nothing Then
                For Each ta As Common_Objects.TemplateAssignment In curTemplate.Assignments
                    If ta.ItemType = nType And ta.ItemID = nID Then
                        n.CheckState = ta.AssignState
                        Exit Sub
                    End If
                Next
            End If
            ' Reached only when no assignment matched, which includes the case where Assignments
            ' is Nothing.
            n.CheckState = CheckState.Unchecked
        End If
    End Sub

#End Region

    Private Sub frmTemplatesCE_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' fChooser is closed along with this form, so it does not outlive the editor.
        If Not fChooser Is Nothing Then fChooser.Close()
    End Sub

    ''' <summary>
    ''' Every edit control that affects the template funnels into ChangeState. Several of these
    ''' events also have their own handlers below that update enabled states or the field code.
    ''' </summary>
    Private Sub Something_Changed(sender As Object, e As EventArgs) Handles _
                                                                  rAssignSelected.CheckedChanged,
                                                                  rAssignAll.CheckedChanged,
                                                                  txtName.TextChanged,
                                                                  chkMailingMatrix.CheckedChanged,
                                                                  chkAfter.CheckedChanged,
                                                                  txtBlankText.TextChanged,
                                                                  chkIsBlank.CheckedChanged,
                                                                  rDESC.CheckedChanged,
                                                                  rASC.CheckedChanged,
                                                                  nItemCount.EditValueChanged,
                                                                  nMaxWidth.EditValueChanged,
                                                                  nMaxHeight.EditValueChanged,
                                                                  chkCRAfterSuffix.CheckedChanged,
                                                                  txtSuffix.TextChanged,
                                                                  chkSuffix.CheckedChanged,
                                                                  chkCRBeforeSuffix.CheckedChanged,
                                                                  chkCRAfterPrefix.CheckedChanged,
                                                                  txtPrefix.TextChanged,
                                                                  chkPrefix.CheckedChanged,
                                                                  chkCRBeforePrefix.CheckedChanged,
                                                                  chkBefore.CheckedChanged,
                                                                  chkDefaultWorkOrderTemplate.CheckedChanged
        Call ChangeState()
    End Sub

    Private Sub chkMailingMatrix_CheckedChanged(sender As Object, e As EventArgs) Handles _
                                                                  chkMailingMatrix.CheckedChanged
        ' The override button is usable only while the mailing matrix is checked and the user has
        ' edit rights.
        btnGlobalMailMatrixOverride.Enabled = chkMailingMatrix.Checked And bCanEdit

    End Sub

    ''' <summary>
    ''' Copies the field-code editor back into the selected TemplateFieldCode on each change. It is
    ''' skipped while bIsLoading is set, which lstTemplateFieldCodes_SelectedIndexChanged does while
    ''' filling the editor, so simply showing a code never marks it changed.
    ''' </summary>
    Private Sub TemplateFieldCode_Changed(sender As Object, e As EventArgs) Handles _
                                                                  chkBefore.CheckedChanged,
                                                                  chkAfter.CheckedChanged,
                                                                  chkIsBlank.CheckedChanged,
                                                                  rDESC.CheckedChanged,
                                                                  rASC.CheckedChanged,
                                                                  nItemCount.EditValueChanged,
                                                                  nMaxWidth.EditValueChanged,
                                                                  nMaxHeight.EditValueChanged,
                                                                  chkCRAfterSuffix.CheckedChanged,
                                                                  txtSuffix.TextChanged,
                                                                  chkSuffix.CheckedChanged,
                                                                  chkCRBeforeSuffix.CheckedChanged,
                                                                  chkCRAfterPrefix.CheckedChanged,
                                                                  txtPrefix.TextChanged,
                                                                  chkPrefix.CheckedChanged,
                                                                  chkCRBeforePrefix.CheckedChanged, txtBlankText.TextChanged
        Dim tfc As TemplateFieldCode

        If lstTemplateFieldCodes.SelectedItem IsNot Nothing And bIsLoading = False Then
            tfc = lstTemplateFieldCodes.SelectedItem
            ' An ID of 0 or less means the code has not been stored yet, so it stays NewObject. A
            ' stored code becomes UpdatedObject unless it is already flagged new.
            If tfc.ID <= 0 Then
                tfc.State = Enums.ObjectStates.NewObject
            ElseIf tfc.State <> Enums.ObjectStates.NewObject Then
                tfc.State = Enums.ObjectStates.UpdatedObject
            End If
            ' A prefix is stored only when both chkBefore and chkPrefix are checked. With
            ' chkBefore checked, chkPrefix unchecked and text in txtPrefix, Prefix is still saved
            ' as an empty string. Clearing chkBefore wipes the prefix and both carriage-return
            ' flags.
            If chkBefore.Checked Then
                tfc.CRBeforePrefix = chkCRBeforePrefix.Checked
                If chkPrefix.Checked Then
                    tfc.Prefix = txtPrefix.Text
                Else
                    tfc.Prefix = ""
                End If
                tfc.CRAfterPrefix = chkCRAfterPrefix.Checked
            Else
                tfc.CRBeforePrefix = False
                tfc.Prefix = ""
                tfc.CRAfterPrefix = False
            End If

            ' The suffix follows the same rule, governed by chkAfter and chkSuffix.
            If chkAfter.Checked Then
                tfc.CRBeforeSuffix = chkCRBeforeSuffix.Checked
                If chkSuffix.Checked Then
                    tfc.Suffix = txtSuffix.Text
                Else
                    tfc.Suffix = ""
                End If
                tfc.CRAfterSuffix = chkCRAfterSuffix.Checked
            Else
                tfc.CRBeforeSuffix = False
                tfc.Suffix = ""
                tfc.CRAfterSuffix = False
            End If
            ' BlankText is kept only while chkIsBlank is checked, so unchecking it discards any
            ' typed text.
            If chkIsBlank.Checked Then
                tfc.BlankText = txtBlankText.Text
            Else
                tfc.BlankText = ""
            End If
            ' Size, count and order apply only to image field codes. For other codes the editor's
            ' default values are never written back.
            If tfc.IsImage Then
                tfc.MaxHeight = nMaxHeight.Value
                tfc.MaxWidth = nMaxWidth.Value
                tfc.ItemCount = nItemCount.Value
                If rASC.Checked Then
                    tfc.ItemOrder = Common_Objects.TemplateFieldCode.ItemOrders.Ascending
                Else
                    tfc.ItemOrder = Common_Objects.TemplateFieldCode.ItemOrders.Descending

                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Only an existing, unchanged form moves to UpdatedObject here, and only that first transition
    ''' enables saving. A NewObject or already updated form is left as is. bCanSave is always True,
    ''' so save availability follows bCanEdit alone. Nothing happens while bIsLoading is set.
    ''' </summary>
    Private Sub ChangeState()
        Dim bCanSave As Boolean = True
        If bIsLoading = False And Me.State = Enums.ObjectStates.AlreadyExists Then
            Me.State = Enums.ObjectStates.UpdatedObject
            If curTemplate IsNot Nothing Then curTemplate.ObjectState = Enums.ObjectStates.UpdatedObject
            btnSave.Enabled = bCanSave And bCanEdit
            tsbSaveTemplate.Enabled = bCanSave And bCanEdit
        End If
    End Sub

    Private Sub rAssignSelected_CheckedChanged(sender As Object, e As EventArgs) Handles rAssignSelected.CheckedChanged
        Dim bCanSave As Boolean = True
        ' The assignment tree is usable only when assigning to selected items.
        tvAssign.Enabled = rAssignSelected.Checked
        ' Unlike ChangeState, this marks any non-new state as updated, including one already
        ' updated. It enables only btnSave, whose EnabledChanged handler mirrors the change to the
        ' toolbar and menu.
        If Not bIsLoading And Me.State <> Enums.ObjectStates.NewObject Then
            Me.State = Enums.ObjectStates.UpdatedObject
            btnSave.Enabled = bCanSave And bCanEdit
        End If

    End Sub

    Private Sub rAssignAll_CheckedChanged(sender As Object, e As EventArgs) Handles rAssignAll.CheckedChanged
        Dim bCanSave As Boolean = True
        ' Assigning to all makes individual picks meaningless, so every checked node is cleared
        ' along with the selection.
        If rAssignAll.Checked Then
            ' need to uncheck all checked items
            For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In tvAssign.GetAllCheckedNodes
                n.Checked = False
            Next
            tvAssign.ClearSelection()
        End If
        If Not bIsLoading And Me.State <> Enums.ObjectStates.NewObject Then
            Me.State = Enums.ObjectStates.UpdatedObject
            btnSave.Enabled = bCanSave And bCanEdit
        End If
    End Sub

    Private Sub clstUsage_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clstUsage.ItemCheck
        Dim bCanSave As Boolean = True
        Call ChangeState()

        ' Index 3 is the client mailing usage. ItemCheck fires before the item changes, so
        ' e.NewValue is the state about to be applied. Unchecking this item clears
        ' chkMailingMatrix, whose own handler then disables the override button.
        If e.Index = 3 Then  ' Client Mailing Template
            If e.NewValue = CheckState.Checked Then
                chkMailingMatrix.Enabled = bCanSave And bCanEdit
            Else
                chkMailingMatrix.Enabled = False
                chkMailingMatrix.Checked = False
            End If
        End If
        ' Without edit rights the mailing matrix stays disabled, whatever the usage state.
        If bCanEdit = False Then
            chkMailingMatrix.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Fills the field-code editor from the selected TemplateFieldCode. bIsLoading is forced True
    ''' so the control changes do not run TemplateFieldCode_Changed write-back or ChangeState.
    ''' Afterwards it is restored to its earlier value rather than to False, so a caller that was
    ''' already loading keeps its guard.
    ''' </summary>
    Private Sub lstTemplateFieldCodes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTemplateFieldCodes.SelectedIndexChanged
        Dim bCanSave As Boolean = True
        Dim bOriginal As Boolean = bIsLoading
        bIsLoading = True

        If Not lstTemplateFieldCodes.SelectedItem Is Nothing Then
            With CType(lstTemplateFieldCodes.SelectedItem, Common_Objects.TemplateFieldCode)
                ' chkBefore is derived: it is checked when any prefix part is set. For example,
                ' CRBeforePrefix False, an empty Prefix and CRAfterPrefix True give a checked
                ' chkBefore with chkPrefix unchecked.
                chkBefore.Checked = (.CRBeforePrefix Or .Prefix <> "" Or .CRAfterPrefix)
                chkCRBeforePrefix.Checked = .CRBeforePrefix
                chkPrefix.Checked = (.Prefix <> "")
                txtPrefix.Text = .Prefix
                chkCRAfterPrefix.Checked = .CRAfterPrefix

                chkAfter.Checked = (.CRBeforeSuffix Or .Suffix <> "" Or .CRAfterSuffix)
                chkCRBeforeSuffix.Checked = .CRBeforeSuffix
                chkSuffix.Checked = (.Suffix <> "")
                txtSuffix.Text = .Suffix
                chkCRAfterSuffix.Checked = .CRAfterSuffix
                chkIsBlank.Checked = (.BlankText <> "")
                txtBlankText.Text = .BlankText
                If .IsImage Then
                    GroupBox1.Enabled = True
                    nMaxHeight.Value = .MaxHeight
                    nMaxWidth.Value = .MaxWidth
                    nItemCount.Value = .ItemCount
                    If .ItemOrder = Common_Objects.TemplateFieldCode.ItemOrders.Ascending Then
                        rASC.Checked = True
                    Else
                        rDESC.Checked = True
                    End If
                Else
                    ' Non-image codes get the image group disabled and reset to 200 by 200, zero
                    ' items, ascending. TemplateFieldCode_Changed ignores these values for such
                    ' codes.
                    GroupBox1.Enabled = False
                    nMaxHeight.Value = 200
                    nMaxWidth.Value = 200
                    nItemCount.Value = 0
                    rASC.Checked = True
                End If
                splitFieldCodes.Panel2.Enabled = bCanSave And bCanEdit
            End With
        Else
            ' With nothing selected, the editor is cleared to the same defaults and its panel
            ' disabled, so no edit can target a code that is not there.
            chkBefore.Checked = False
            chkPrefix.Checked = False
            chkCRBeforePrefix.Checked = False
            txtPrefix.Text = ""
            chkCRAfterPrefix.Checked = False
            chkAfter.Checked = False
            chkSuffix.Checked = False
            chkCRBeforeSuffix.Checked = False
            txtSuffix.Text = ""
            chkCRAfterSuffix.Checked = False
            chkIsBlank.Checked = False
            txtBlankText.Text = ""
            nMaxHeight.Value = 200
            nMaxWidth.Value = 200
            nItemCount.Value = 0
            rASC.Checked = True
            splitFieldCodes.Panel2.Enabled = False
        End If
        bIsLoading = bOriginal
    End Sub

    Private Sub tabMain_SelectedPageChanging(sender As Object, e As DevExpress.XtraTab.TabPageChangingEventArgs) Handles tabMain.SelectedPageChanging
        ' Parameters and stats are refreshed while the page is still changing, so they are current
        ' when the page appears.
        If e.Page Is tpParametersNew Then
            LoadFieldCodeParameters()
        ElseIf e.Page Is tpStatsNew Then
            Call UpdateStats()
        End If
    End Sub

    Private Sub chkBefore_CheckedChanged(sender As Object, e As EventArgs) Handles chkBefore.CheckedChanged
        ' The inputs under chkBefore are enabled only while it is checked. The next handlers apply
        ' the same rule to chkAfter, chkIsBlank, chkPrefix and chkSuffix.
        pnlBefore.Enabled = chkBefore.Checked
    End Sub

    Private Sub chkAfter_CheckedChanged(sender As Object, e As EventArgs) Handles chkAfter.CheckedChanged
        pnlAfter.Enabled = chkAfter.Checked
    End Sub

    Private Sub chkIsBlank_CheckedChanged(sender As Object, e As EventArgs) Handles chkIsBlank.CheckedChanged
        txtBlankText.Enabled = chkIsBlank.Checked
    End Sub

    Private Sub chkPrefix_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrefix.CheckedChanged
        txtPrefix.Enabled = chkPrefix.Checked
    End Sub

    Private Sub chkSuffix_CheckedChanged(sender As Object, e As EventArgs) Handles chkSuffix.CheckedChanged
        txtSuffix.Enabled = chkSuffix.Checked
    End Sub

    Private Sub frmTemplatesCE_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        ' Location and screen are saved to fSettings on each move. The screen is looked up at a
        ' point 10 pixels right of and below the top-left corner. For example, a form at (1930,
        ' 50) is looked up at (1940, 60), so the screen holding that corner is recorded.
        fSettings.Location = Me.Location
        fSettings.Screen = Screen.FromPoint(New Point(Me.Left + 10, Me.Top + 10)).DeviceName
    End Sub

    Private Sub frmTemplatesCE_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        ' Size is saved only when a resize finishes, not on every intermediate change.
        fSettings.Size = Me.Size
    End Sub

    ''' <summary>
    ''' Enables the two tools entries only when they have something to act on. Clearing local copies
    ''' needs files in the user's Templates folder, and cleanup needs at least one winword process
    ''' running.
    ''' </summary>
    Private Sub miTools_DropDownOpening(sender As Object, e As CancelEventArgs)
        Dim dLocalTemplates As IO.DirectoryInfo
        Dim oWordProcesses() As Process

        dLocalTemplates = New IO.DirectoryInfo(gUserSettingsPath & "Templates")
        oWordProcesses = Process.GetProcessesByName("winword")

        If dLocalTemplates IsNot Nothing Then
            popToolsClearLocalCopies.Enabled = ((dLocalTemplates.GetFiles().Length) > 0)
        Else
            popToolsClearLocalCopies.Enabled = False
        End If

        If oWordProcesses IsNot Nothing Then
            popToolsCleanupTasks.Enabled = oWordProcesses.Length > 0
        Else
            popToolsCleanupTasks.Enabled = False
        End If
    End Sub

    Private Sub CloseForm()
        Dim Cancel As Boolean = False
        ' The form closes only when UnsavedChanges returns False and leaves Cancel False. After
        ' closing, it is disposed and a collection is forced with a wait for finalizers.
        If Not UnsavedChanges(tvMain.SelectedNode, Cancel) Then
            If Cancel = False Then
                Me.Close()
                Me.Dispose()
                GCwrap.Collect()
                GCwrap.WaitForPendingFinalizers()
            End If
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        SaveTemplate()
    End Sub

    Private Sub btnSaveTemplate_Click(sender As Object, e As ItemClickEventArgs) Handles tsbSaveTemplate.ItemClick, popFileSave.ItemClick
        SaveTemplate()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        CloseForm()
    End Sub

    Private Sub popFileClose_ItemClick(sender As Object, e As ItemClickEventArgs) Handles popFileClose.ItemClick
        CloseForm()
    End Sub

    Private Sub btnDisplayWithDemoData_Click(sender As Object, e As EventArgs)
        Dim sMsg As String = ""
        Dim Templates As New ArrayList

        ' Each supported recipient type is passed through unchanged, and on failure sMsg is shown.
        ' Any other recipient type does nothing.
        If curTemplate IsNot Nothing Then
            Select Case curTemplate.RecipientType
                Case Enums.TemplateRecipientTypes.Contact
                    If PrintTemplateWithDemoData(curTemplate.TemplateID, Enums.TemplateRecipientTypes.Contact, sMsg) = False Then
                        MsgBox(sMsg, MsgBoxStyle.Information, gBrandName)
                    End If
                Case Enums.TemplateRecipientTypes.Loan
                    If PrintTemplateWithDemoData(curTemplate.TemplateID, Enums.TemplateRecipientTypes.Loan, sMsg) = False Then
                        MsgBox(sMsg, MsgBoxStyle.Information, gBrandName)
                    End If
                Case Enums.TemplateRecipientTypes.Investor
                    If PrintTemplateWithDemoData(curTemplate.TemplateID, Enums.TemplateRecipientTypes.Investor, sMsg) = False Then
                        MsgBox(sMsg, MsgBoxStyle.Information, gBrandName)
                    End If
                Case Enums.TemplateRecipientTypes.User
                    If PrintTemplateWithDemoData(curTemplate.TemplateID, Enums.TemplateRecipientTypes.User, sMsg) = False Then
                        MsgBox(sMsg, MsgBoxStyle.Information, gBrandName)
                    End If
                Case Enums.TemplateRecipientTypes.BestEx
                    If PrintTemplateWithDemoData(curTemplate.TemplateID, Enums.TemplateRecipientTypes.BestEx, sMsg) = False Then
                        MsgBox(sMsg, MsgBoxStyle.Information, gBrandName)
                    End If
                Case Else
                    Exit Sub
            End Select

        End If
    End Sub

#End Region

#Region "Toolstrip Buttons no Menus"
    Private Sub tsbExpandAll_Click(sender As Object, e As ItemClickEventArgs) Handles tsbExpandAllNew.ItemClick
        tvAssign.ExpandAll()
    End Sub

    Private Sub tsbCollapseAll_Click(sender As Object, e As ItemClickEventArgs) Handles tsbCollapseAllNew.ItemClick
        tvAssign.CollapseAll()
    End Sub

    Private Sub tsbGroupByUsageNew_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles tsbGroupByUsageNew.CheckedChanged

        Dim Cancel As Boolean
        ' The toggle is ignored while loading or while the form is hidden. It is also ignored when
        ' UnsavedChanges returns True or sets Cancel, so the list is reloaded only when nothing is
        ' pending.
        If Not bIsLoading Then
            If Me.Visible = True And bIsLoading = False Then
                Cancel = False
                ' load template types and change the states of the toolstrip buttons according to the new node.

                If UnsavedChanges(curNode, Cancel) = False Then
                    If Cancel = False Then
                        LoadTemplateTypes()
                        ' bIsLoading is held True while the form is cleared and the buttons reset,
                        ' so the change handlers above skip their work during these updates.
                        bIsLoading = True
                        curTemplate = Nothing
                        ClearForm()
                        pnlMain.Enabled = False
                        popFileNew.Enabled = False
                        tsbNewTemplate.Enabled = False
                        tsbEditTemplate.Enabled = False
                        tsbLoadTemplate.Enabled = False

                        fSettings.GroupByUsage = tsbGroupByUsageNew.Checked

                        ' When grouped by usage, New is offered only if the current node is not
                        ' mHomeNodeMain. When ungrouped, it depends only on bCanEdit.
                        If tsbGroupByUsageNew.Checked Then
                            If curNode IsNot mHomeNodeMain Then
                                tsbNewTemplate.Enabled = bCanEdit
                                popFileNew.Enabled = bCanEdit
                            Else
                                tsbNewTemplate.Enabled = False
                                popFileNew.Enabled = False
                            End If
                        Else
                            tsbNewTemplate.Enabled = bCanEdit
                            popFileNew.Enabled = bCanEdit
                        End If
                        bIsLoading = False
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
        End If
    End Sub

#End Region

#Region "Edit Template"
    Private Sub cmEdit_Click(sender As Object, e As EventArgs) Handles cmEdit.Click, tvMain.DoubleClick
        Call EditClick()
    End Sub

    Private Sub tsbEditTemplate_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbEditTemplate.ItemClick
        Call EditClick()
    End Sub

    ''' <summary>
    ''' Opens the selected template for editing in Word, plus a non-modal frmViewEditDocument.
    ''' bCancel is True from the start of preparation until an exit path resets it to False. Any
    ''' earlier edit window is closed first, so only one fDS exists at a time.
    ''' </summary>
    Private Sub EditClick()
        Dim bBlankFile As Boolean
        Dim sErrorMessage As String

        If Not bCanEdit Then Exit Sub
        sErrorMessage = ""
        bBlankFile = False
        bCancel = True
        If fDS IsNot Nothing Then
            fDS.Close()
            fDS = Nothing
        End If
        ' A template must be selected under a parent node. When the list is grouped by usage,
        ' nodes directly under mHomeNodeMain are skipped.
        If tvMain.SelectedNode IsNot Nothing AndAlso Not tvMain.SelectedNode.ParentNode Is Nothing Then
            If (tvMain.SelectedNode.ParentNode IsNot mHomeNodeMain Or Not tsbGroupByUsageNew.Checked) AndAlso curTemplate IsNot Nothing Then   ' home node is only assigned to grid view when the template list is grouped by usage.

                ' A template without a file can start blank or abort. A non-RTF file is converted
                ' first, and a failed conversion aborts with its reason.
                If Not curTemplate.FileExists Then
                    If MsgBox("There is no file associated with this template.  Would you like to open a blank template file?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Template File Does Not Exist") = MsgBoxResult.Yes Then
                        curTemplate.IsBlank = True
                        bBlankFile = True
                    Else
                        bCancel = False
                        Exit Sub
                    End If
                ElseIf Not curTemplate.IsRTF Then
                    If Not curTemplate.ConvertExistingWordTemplateToRTF(sErrorMessage) Then
                        MsgBox("This template failed to be converted for the following reason:  " & sErrorMessage, MsgBoxStyle.Exclamation, "Template Conversion Failed")
                        bCancel = False
                        Exit Sub
                    End If
                End If

                ' Loading runs on bwLoadRTF while the modal frmStatus blocks this method.
                ' bLoadFailed is cleared before the worker starts and read only after the dialog
                ' returns, with threadError supplying the message.
                If bBlankFile = False Then
                    bLoadFailed = False
                    bwLoadRTF = New System.ComponentModel.BackgroundWorker
                    bwLoadRTF.WorkerReportsProgress = True
                    bwLoadRTF.RunWorkerAsync()
                    fStatus = New Common_Objects.frmStatus("Preparing and loading the template.", True, False, False)
                    fStatus.ShowDialog()

                    If bLoadFailed Then
                        sErrorMessage = threadError
                        MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, "Template Load Error")
                        bCancel = False
                        Exit Sub
                    End If
                End If

                ' A non-empty RTF opens from the Templates folder under gUserSettingsPath. An
                ' empty one, as after a blank start, goes to LoadBlankTemplate.
                If curTemplate.RTF <> "" Then
                    OpenRTFFileInWord(gUserSettingsPath & "Templates\" & curTemplate.FileName, curTemplate.Name, curTemplate.TempDocPath)
                Else
                    LoadBlankTemplate()
                End If
                btnSave.Enabled = True

                BringWordToFront()

                fDS = New CaliberPrinting.frmViewEditDocument(curTemplate.RTF)
                fDS.Text = "View/Edit Template"
                fDS.Label1.Text = "After making changes to this template, click the 'Save Changes' button for this template to be saved properly in Caliber." & vbNewLine & vbNewLine & "Click 'Cancel' to cancel edits to this template."
                fDS.btnSaveLetter.Text = "Save Changes"    'This is done for styling reasons, see the comment on the designer code for clarification.
                fDS.btnSaveLetter.Image = fDS.ImageList1.Images(0)

                sErrorMessage = ""
                fDS.Show()
            End If

            bJustSaved = False
        End If

        bCancel = False
    End Sub

#End Region

    Private Sub btnSave_EnabledChanged(sender As Object, e As EventArgs) Handles btnSave.EnabledChanged
        ' Because of this mirroring, code that only sets btnSave.Enabled also updates the toolbar
        ' and menu save entries.
        tsbSaveTemplate.Enabled = btnSave.Enabled
        popFileSave.Enabled = btnSave.Enabled
    End Sub

    Private Sub tsbTemplateDemoData_Click(sender As Object, e As ItemClickEventArgs) Handles tsbTemplateDemoData.ItemClick
        Dim bSaveRequired As Boolean

        ' Pending changes are saved on bwSavingTemplate behind a modal status form, and a cancel
        ' from UnsavedChanges stops here. Field codes are reloaded after a save or when none are
        ' loaded yet. bwLoadDemoData then runs behind its own status form before templateRTF is
        ' opened as a PDF.
        If curTemplate IsNot Nothing Then
            Dim Cancel As Boolean = False
            If UnsavedChanges(tvMain.SelectedNode, Cancel) Then
                If Cancel Then
                    Exit Sub
                End If
                bSaveRequired = True
                bwSavingTemplate = New System.ComponentModel.BackgroundWorker
                bwSavingTemplate.RunWorkerAsync()
                fStatus = New Common_Objects.frmStatus("Saving template.", True, False, False)
                fStatus.ShowDialog()
            End If
            If (curTemplate.FieldCodes.Count = 0) Or bSaveRequired Then
                LoadFieldCodeParameters()
            End If
            bwLoadDemoData = New System.ComponentModel.BackgroundWorker
            bwLoadDemoData.RunWorkerAsync()
            fStatus = New Common_Objects.frmStatus("Loading demo data.", True, False, False)
            fStatus.ShowDialog()
            OpenRTFDocumentAsPDF(templateRTF)

        End If
    End Sub

    ''' <summary>
    ''' Shows the open template (templateID) with each field code replaced by its demo data, as a
    ''' PDF that can be printed. The demo data belongs to the field codes, so recipientType only
    ''' names which kind of record the codes stand for. Returns False with sMsg set when that
    ''' template is not the open one or the PDF could not be made.
    ''' </summary>
    Private Function PrintTemplateWithDemoData(templateID As Integer, recipientType As Enums.TemplateRecipientTypes, ByRef sMsg As String) As Boolean
        ' Only the template that is currently open can be shown this way.
        If curTemplate Is Nothing OrElse curTemplate.TemplateID <> templateID Then
            sMsg = "Open the template before showing it with demo data."
            Return False
        End If
        ' Field codes are loaded on demand when the template has none yet.
        If curTemplate.FieldCodes.Count = 0 Then LoadFieldCodeParameters()
        ' templateRTF is emptied before LoadDemoData is given it along with the field codes, and
        ' whatever it holds afterwards is what the PDF is made from.
        templateRTF = ""
        LoadDemoData(templateRTF, curTemplate.FieldCodes)
        If Not OpenRTFDocumentAsPDF(templateRTF) Then
            sMsg = "The template could not be shown with demo data."
            Return False
        End If
        Return True
    End Function
End Class
