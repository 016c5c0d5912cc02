' Handles the stage editing form. Event handlers keep dependent checkboxes, panels and the
' auto-derived code and status text in step, and btnSave copies every control into curStage. Two
' notification trees, arrival and departure, share one context menu. A right-button MouseDown
' stores the clicked tree in cmenuSource, and each menu action reads it to pick the tree and its
' home node. Each tree holds the home node, then submission-type nodes whose Value is the type ID,
' then group nodes tagged "DocumentParent" or "TemplateParent", then item nodes whose Value is the
' document or template ID and whose Tag is the stage object. Add, copy and remove actions change
' curStage.Documents or curStage.Templates together with the tree.
Imports AlmeVo.AdvancedFunctions
Imports AlmeVo.CommonFunctions
Imports AlmeVo.xDateFunctions
Imports AlmeVo.xIntFunctions
Imports AlmeVo.xNullFunctions
Imports CommonClasses.SharedFunctions
Imports AlmeVo.Enums
Imports ControlsLib.BMTreeView
Imports System.Drawing.Drawing2D
Imports ThemeTools.Functions
Imports DevExpress.Data
Imports ControlsLib


Partial Public Class frmStage
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Notifications Properties "


    ''' <summary>
    ''' Acts only for the Add Document menu item, so sSenderName must be "cmNotificationsAddDoc". It
    ''' finds the submission type ID and its DocumentParent group from how deep the selected node
    ''' sits, then lets the user pick a document in frmSelectDocument. It then adds an
    ''' ARC_StageDocument to curStage.Documents and a matching tree node. The node goes under the
    ''' resolved group, or, when chkAllTypes is checked, under the DocumentParent group of every
    ''' submission type.
    ''' </summary>
    Private Sub NotificationAddDocument(ByVal sSenderName As String)

        Dim iSubmissionTypeID As Integer = 0
        Dim ndxParent As BMTreeViewNode = Nothing
        Dim tvSource As DJTreeView = Nothing
        Dim ndxRoot As BMTreeViewNode = Nothing
        ' Decides whether each new ARC_StageDocument gets the Arrival or the Departure type.
        Dim bIsArrival As Boolean = False

        ' Get the appropriate tree and home node:
        If cmenuSource Is tvNotificationArrival Then
            tvSource = tvNotificationArrival
            ndxRoot = mHomeNodeArrival
            bIsArrival = True

        ElseIf cmenuSource Is tvNotificationDeparture Then
            tvSource = tvNotificationDeparture
            ndxRoot = mHomeNodeDeparture
            bIsArrival = False
        Else
            Exit Sub
        End If

        If sSenderName = "cmNotificationsAddDoc" Then
            Dim ndxSelected As BMTreeViewNode = tvSource.SelectedNode
            If Not ndxSelected Is Nothing Then
                ' A node with no parent, or sitting directly under the home node, is a submission
                ' type. Its Value is the type ID, and its DocumentParent group is searched for
                ' among its children. If it has no such child, ndxParent stays Nothing and nothing
                ' is added.
                If ndxSelected.Parent Is Nothing OrElse ndxSelected.Parent Is ndxRoot Then
                    iSubmissionTypeID = CType(ndxSelected.Value, Integer)
                    For Each ndxTemp As BMTreeViewNode In ndxSelected.Nodes
                        If sNull(ndxTemp.Tag, 0, True) = "DocumentParent" Then
                            ndxParent = ndxTemp
                            Exit For
                        End If
                    Next
                Else
                    ' The selected node is the group itself, so the submission type is its parent.
                    If sNull(ndxSelected.Tag, 0, True) = "DocumentParent" Then
                        iSubmissionTypeID = CType(ndxSelected.Parent.Value, Integer)
                        ndxParent = ndxSelected
                    Else
                        ' Any other node is treated as an item inside a group, so the submission
                        ' type is two levels up. For example, selecting a template under
                        ' TemplateParent under type 7 still targets type 7's DocumentParent group.
                        iSubmissionTypeID = CType(ndxSelected.Parent.Parent.Value, Integer)
                        For Each ndxTemp As BMTreeViewNode In ndxSelected.Parent.Parent.Nodes
                            If sNull(ndxTemp.Tag, 0, True) = "DocumentParent" Then
                                ndxParent = ndxTemp
                                Exit For
                            End If
                        Next
                    End If
                End If

                ' Both a positive type ID and a group are needed. A submission type whose Value is
                ' 0, or one with no DocumentParent group, skips the dialog.
                If iSubmissionTypeID > 0 And Not ndxParent Is Nothing Then
                    Dim oFrm As New frmSelectDocument(curStage.StageID)
                    If oFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Dim sName As String = oFrm.txtDocumentTitle.Text
                        Dim idoc As Integer = oFrm.DocumentID

                        ' On this path ndxParent is reused as the loop variable, so the group
                        ' resolved above is replaced by each submission type's own DocumentParent
                        ' group. Each new object takes that type node's Value as its
                        ' SubmissionTypeID.
                        If oFrm.chkAllTypes.Checked Then
                            Dim ndxSubmissionType As BMTreeViewNode
                            Dim iType As Integer
                            For Each ndxSubmissionType In ndxRoot.Nodes
                                iType = iNull(ndxSubmissionType.Value, 0, True)
                                For Each ndxParent In ndxSubmissionType.Nodes
                                    If sNull(ndxParent.Tag, 0, True) = "DocumentParent" Then
                                        Dim oSD As New ARC_StageDocument
                                        oSD.Type = CType(IIf(bIsArrival, ARC_StageDocument.StageDocumentTypes.Arrival, ARC_StageDocument.StageDocumentTypes.Departure), ARC_StageDocument.StageDocumentTypes)
                                        oSD.Name = sName
                                        oSD.DocumentID = idoc
                                        oSD.SubmissionTypeID = CType(ndxSubmissionType.Value, Integer)
                                        oSD.ClientID = ClientID
                                        curStage.Documents.Add(oSD)
                                        ' The node Value holds the document ID.
                                        ' NotificationRemoveDocument and NotificationAssignAll
                                        ' compare this value to find the same document under other
                                        ' submission types.
                                        Dim ndxAdd As BMTreeViewNode = AppendNode(tvSource, sName, ndxParent, oSD, False)
                                        ndxAdd.Value = idoc
                                        ndxParent.HasChildren = True
                                        ndxParent.Expanded = True
                                    End If
                                Next
                            Next
                        Else
                            Dim oSD As New ARC_StageDocument
                            oSD.Type = CType(IIf(bIsArrival, ARC_StageDocument.StageDocumentTypes.Arrival, ARC_StageDocument.StageDocumentTypes.Departure), ARC_StageDocument.StageDocumentTypes)
                            oSD.Name = sName
                            oSD.DocumentID = idoc
                            oSD.SubmissionTypeID = iSubmissionTypeID
                            oSD.ClientID = ClientID
                            curStage.Documents.Add(oSD)
                            Dim ndxAdd As BMTreeViewNode = AppendNode(tvSource, sName, ndxParent, oSD, False)
                            ndxAdd.Value = idoc
                            ndxParent.HasChildren = True
                            ndxParent.Expanded = True
                        End If
                    End If
                End If
            End If
        End If
        ' Clearing it means a later menu action cannot act on this tree without a fresh
        ' right-click. The early Exit Sub above leaves it unchanged.
        cmenuSource = Nothing

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then removes the selected document node. When the same document ID
    ''' also appears under another submission type, the user may remove it from all types instead.
    ''' Removed stage documents stay in curStage.Documents with their State set to Delete.
    ''' </summary>
    Private Sub NotificationRemoveDocument()

        If MsgBox("Are you sure you want to remove this document?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Removal Action") = MsgBoxResult.Yes Then

            Dim tvSource As DJTreeView = Nothing
            Dim ndxRoot As BMTreeViewNode = Nothing
            If cmenuSource Is tvNotificationArrival Then
                tvSource = tvNotificationArrival
                ndxRoot = mHomeNodeArrival
            ElseIf cmenuSource Is tvNotificationDeparture Then
                tvSource = tvNotificationDeparture
                ndxRoot = mHomeNodeDeparture
            Else
                Exit Sub
            End If

            Dim bFoundOtherParent As Boolean = False
            Dim ndxCurrent As BMTreeViewNode = tvSource.SelectedNode
            ' The selected node is taken to be an item inside a group, so its grandparent is its
            ' submission type. That type is skipped in the search for other copies.
            Dim ndxSTSelected As BMTreeViewNode = ndxCurrent.Parent.Parent
            ' The search stops at the first match in another submission type. The flag is checked
            ' after each inner loop so the code can break out of all three levels.
            For Each ndxSubmissionType As BMTreeViewNode In ndxRoot.Nodes
                If Not ndxSubmissionType Is ndxSTSelected Then
                    For Each ndxParent As BMTreeViewNode In ndxSubmissionType.Nodes
                        If ndxParent.Tag = "DocumentParent" Then
                            For Each ndxDoc As BMTreeViewNode In ndxParent.Nodes
                                If ndxDoc.Value = ndxCurrent.Value Then
                                    bFoundOtherParent = True
                                    Exit For
                                End If
                            Next
                        End If
                        If bFoundOtherParent Then
                            Exit For
                        End If
                    Next
                End If
                If bFoundOtherParent Then
                    Exit For
                End If
            Next

            If bFoundOtherParent Then
                ' Answering No limits the removal to the selected node.
                If MsgBox("Do you want to remove this document from all submission types?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Remove From All") = MsgBoxResult.No Then
                    bFoundOtherParent = False
                End If
            End If

            If bFoundOtherParent Then
                ' Removing from all walks every submission type, including the selected one, so
                ' the selected node is removed here too. Exit For right after Remove stops
                ' enumerating a collection that was just changed, so only the first matching node
                ' in each group goes. For example, document 42 under types 1 and 3 loses both
                ' nodes, one from each group.
                For Each ndxST As BMTreeViewNode In ndxRoot.Nodes
                    For Each ndxParent As BMTreeViewNode In ndxST.Nodes
                        If ndxParent.Tag = "DocumentParent" Then
                            For Each ndxDoc As BMTreeViewNode In ndxParent.Nodes
                                If ndxDoc.Value = ndxCurrent.Value Then
                                    DirectCast(ndxDoc.Tag, ARC_StageDocument).State = ObjectStates.Delete
                                    ndxParent.Nodes.Remove(ndxDoc)
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                Next
            Else
                ' Removes only the selected node and marks its stage document for deletion.
                CType(ndxCurrent.Tag, ARC_StageDocument).State = ObjectStates.Delete
                ndxCurrent.Parent.Nodes.Remove(ndxCurrent)
            End If
        End If

        ' Also cleared when the user declines the confirmation.
        cmenuSource = Nothing

    End Sub

    ''' <summary>
    ''' Copies the selected template or document to every other submission type whose matching group
    ''' does not already hold a node with the same Value. For example, document 42 sits under type
    ''' A, and the tree also has types B and C. B already lists 42, so only C gets a new node and a
    ''' new ARC_StageDocument.
    ''' </summary>
    Private Sub NotificationAssignAll()

        Dim tvSource As DJTreeView = Nothing
        Dim ndxRoot As BMTreeViewNode = Nothing

        If cmenuSource Is tvNotificationArrival Then
            tvSource = tvNotificationArrival
            ndxRoot = mHomeNodeArrival
        ElseIf cmenuSource Is tvNotificationDeparture Then
            tvSource = tvNotificationDeparture
            ndxRoot = mHomeNodeDeparture
        Else
            Exit Sub
        End If

        Dim ndxCurrent As BMTreeViewNode = tvSource.SelectedNode
        ' The selected item's own submission type, two levels up, is skipped because it already
        ' holds the item.
        Dim ndxSTSelected As BMTreeViewNode = ndxCurrent.Parent.Parent
        For Each ndxSubmissionType As BMTreeViewNode In ndxRoot.Nodes
            If Not ndxSubmissionType Is ndxSTSelected Then
                For Each ndxParent As BMTreeViewNode In ndxSubmissionType.Nodes
                    ' The group to fill depends on the selected Tag: TemplateParent for an
                    ' ARC_StageTemplate, DocumentParent for anything else.
                    If ndxParent.Tag = IIf(TypeOf ndxCurrent.Tag Is ARC_StageTemplate, "TemplateParent", "DocumentParent") Then
                        Dim bFound As Boolean = False
                        For Each ndxTemp As BMTreeViewNode In ndxParent.Nodes
                            If ndxTemp.Value = ndxCurrent.Value Then
                                bFound = True
                                Exit For
                            End If
                        Next
                        If Not bFound Then

                            ' Each copy is a new stage object. It takes the source's Type, the
                            ' node text as Name and the node Value as ID, but the target
                            ' submission type's ID. This way every submission type has its own
                            ' entry in curStage.Templates or curStage.Documents.
                            If TypeOf ndxCurrent.Tag Is ARC_StageTemplate Then
                                Dim t As New ARC_StageTemplate
                                t.Type = CType(ndxCurrent.Tag, ARC_StageTemplate).Type
                                t.Name = ndxCurrent.Text
                                t.TemplateID = CType(ndxCurrent.Value, Integer)
                                t.SubmissionTypeID = CType(ndxSubmissionType.Value, Integer)
                                t.ClientID = ClientID
                                curStage.Templates.Add(t)
                                Dim ndxAdd As BMTreeViewNode = AppendNode(tvSource, ndxCurrent.Text, ndxParent, t, False)
                                ndxAdd.Value = ndxCurrent.Value
                                ndxParent.HasChildren = True
                                ndxParent.Expanded = True
                            Else
                                Dim d As New ARC_StageDocument
                                d.Type = CType(ndxCurrent.Tag, ARC_StageDocument).Type
                                d.Name = ndxCurrent.Text
                                d.DocumentID = CType(ndxCurrent.Value, Integer)
                                d.SubmissionTypeID = CType(ndxSubmissionType.Value, Integer)
                                d.ClientID = ClientID
                                curStage.Documents.Add(d)
                                Dim ndxAdd As BMTreeViewNode = AppendNode(tvSource, ndxCurrent.Text, ndxParent, d, False)
                                ndxAdd.Value = ndxCurrent.Value
                                ndxParent.HasChildren = True
                                ndxParent.Expanded = True
                            End If
                        End If

                    End If
                Next
            End If
        Next

        cmenuSource = Nothing

    End Sub

    ''' <summary>
    ''' Opens the selected item through ViewTemplate or ViewDocument, depending on its Tag type.
    ''' Group and submission-type nodes match neither branch, so nothing happens for them. This
    ''' action does not clear cmenuSource.
    ''' </summary>
    Private Sub NotificationViewItem()

        Dim tvSource As DJTreeView = Nothing
        If cmenuSource Is tvNotificationArrival Then
            tvSource = tvNotificationArrival
        ElseIf cmenuSource Is tvNotificationDeparture Then
            tvSource = tvNotificationDeparture
        Else
            Exit Sub
        End If

        Dim ndxSource As BMTreeViewNode = tvSource.SelectedNode
        If TypeOf ndxSource.Tag Is ARC_StageTemplate Then
            ViewTemplate(ndxSource)
        ElseIf TypeOf ndxSource.Tag Is ARC_StageDocument Then
            ViewDocument(ndxSource)
        End If

    End Sub

#End Region

    ''' <summary>
    ''' The loaders run in this order, and bIsLoading is set to False only after LoadCurrentStage
    ''' returns.
    ''' </summary>
    Private Sub frmStage_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call LoadArchitecturalTemplates()
        Call LoadNextStages()
        Call LoadTemplatesAndDocuments()
        Call LoadChecklistItems()
        Call LoadCurrentStage()

        bIsLoading = False

    End Sub

    ''' <summary>
    ''' The arrival and departure email options depend on the master checkbox. Unchecking it also
    ''' clears them, so after that btnSave saves EmailOnArrival and EmailOnDeparture as False.
    ''' </summary>
    Private Sub chkSendNotifications_CheckedChanged(sender As Object, e As EventArgs) Handles chkSendNotifications.CheckedChanged
        chkNoticeOnArrival.Enabled = chkSendNotifications.Checked
        chkNoticeOnDeparture.Enabled = chkSendNotifications.Checked
        If Not chkSendNotifications.Checked Then
            chkNoticeOnArrival.Checked = False
            chkNoticeOnDeparture.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Voting depends on approval: unchecking approval disables and clears the matching vote box.
    ''' ARC approval and voting follow the same rule below.
    ''' </summary>
    Private Sub chkApproveBoard_CheckedChanged(sender As Object, e As EventArgs) Handles chkApproveBoard.CheckedChanged
        chkVoteBoard.Enabled = chkApproveBoard.Checked
        If Not chkApproveBoard.Checked Then
            chkVoteBoard.Checked = False
        End If
    End Sub

    Private Sub chkApproveARC_CheckedChanged(sender As Object, e As EventArgs) Handles chkApproveARC.CheckedChanged
        chkVoteARC.Enabled = chkApproveARC.Checked
        If Not chkApproveARC.Checked Then
            chkVoteARC.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Turning warnings on shows the first two warning panels and checks the first warning. Turning
    ''' them off clears all three warnings. The third panel's visibility follows the second warning
    ''' checkbox instead.
    ''' </summary>
    Private Sub chkSendExpiryWarnings_CheckedChanged(sender As Object, e As EventArgs) Handles chkSendExpiryWarnings.CheckedChanged
        pnlFirstWarning.Visible = chkSendExpiryWarnings.Checked
        pnlSecondWarning.Visible = chkSendExpiryWarnings.Checked
        If chkSendExpiryWarnings.Checked Then
            chkFirstWarning.Checked = True
        Else
            chkFirstWarning.Checked = False
            chkSecondWarning.Checked = False
            chkThirdWarning.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The third warning is offered only once the second warning is on.
    ''' </summary>
    Private Sub chkSecondWarning_CheckedChanged(sender As Object, e As EventArgs) Handles chkSecondWarning.CheckedChanged
        udSecondWarning.Enabled = chkSecondWarning.Checked
        pnlThirdWarning.Visible = chkSecondWarning.Checked
    End Sub

    ''' <summary>
    ''' For a new stage only (curStage is Nothing), the code and status text follow the name. The
    ''' code is the first four characters upper-cased: "Review" gives "REVI" and the status "At
    ''' REVIEW stage", while "Tax" gives "TAX". An existing stage keeps its loaded code and status.
    ''' </summary>
    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        If curStage Is Nothing Then
            If txtName.Text.Length > 4 Then
                txtCode.Text = txtName.Text.Substring(0, 4).ToUpper
            Else
                txtCode.Text = txtName.Text.ToUpper
            End If
            txtStatus.Text = "At " & txtName.Text.ToUpper & " stage"
        End If
    End Sub

    Private Sub frmStage_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Call PaintGradient(Me.ClientRectangle, e, GradientTypes.Boxed)
    End Sub

    ''' <summary>
    ''' Copies every control into curStage, marks it Modify and returns OK. The form only updates
    ''' the object; the caller decides what to do with it.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        With curStage

            .Name = txtName.Text
            .Code = txtCode.Text
            .StatusText = txtStatus.Text
            ' These enum values come straight from SelectedIndex, so the combo items must stay in
            ' the same order as ARC_StageTypes, ARC_ResponsibleParties and ARC_ExpiryActions.
            ' Index 2 becomes the member with value 2, and no selection (-1) becomes -1.
            .StageType = CType(cboStageTypes.SelectedIndex, ARC_StageTypes)
            .ResponsibleParty = CType(cboResponsibleParties.SelectedIndex, ARC_ResponsibleParties)
            .Instructions = txtInstructions.Text
            .InternalNotes = txtNotes.Text

            ' 12/14/2010 - Board OK for Notes
            .BoardOK = chkBoardOKForNotes.Checked

            ' 07/31/2020 - supporting email notifications for stages only when the Stage is expected to receive a Client Submission
            ' 	Also allowing clients to subscribe/unsubscribe specific notifications
            .SendEmail = chkSendNotifications.Checked
            .EmailOnArrival = chkNoticeOnArrival.Checked
            .EmailOnDeparture = chkNoticeOnDeparture.Checked

            ' 11/25/2013 - Letters
            .SendLetter = chkSendLetter.Checked
            .LetterOnArrival = chkLetterOnArrival.Checked
            .LetterOnDeparture = chkLetterOnDeparture.Checked

            ' 08/24/2010
            .CriticalPath = chkCriticalPath.Checked
            .MgmtCoApproval = chkApproveManager.Checked
            .BoardApproval = chkApproveBoard.Checked
            .BoardVoting = chkVoteBoard.Checked
            .ARCApproval = chkApproveARC.Checked
            .ARCVoting = chkVoteARC.Checked

            .Duration = CInt(udDuration.Value)
            .ExpiryAction = CType(cboExpiryActions.SelectedIndex, ARC_ExpiryActions)

            ' Move to Stage:		9/18/04
            If Not cboApprovalStages.SelectedItem Is Nothing Then
                .ApproveNextStageID = CType(cboApprovalStages.SelectedItem, Stage).StageID
            Else
                .ApproveNextStageID = 0
            End If

            If Not cboRejectStages.SelectedItem Is Nothing Then
                .RejectNextStageID = CType(cboRejectStages.SelectedItem, Stage).StageID
            Else
                .RejectNextStageID = 0
            End If

            .OtherStages = GetOtherStages()

            ' 08/24/2010
            .SendExpiryWarnings = chkSendExpiryWarnings.Checked
            .Warning1 = chkFirstWarning.Checked
            ' Day counts are saved even when their warning is unchecked; only the checkbox values
            ' mark a warning as on.
            .Warning1Days = CInt(udFirstWarning.Value)
            .Warning2 = chkSecondWarning.Checked
            .Warning2Days = CInt(udSecondWarning.Value)
            .Warning3 = chkThirdWarning.Checked
            .Warning3Days = CInt(udThirdWarning.Value)

            .AllowHold = chkAllowHold.Checked

            .State = AlmeVo.Enums.ObjectStates.Modify
        End With

        ' Setting DialogResult on a modal form closes it, and ShowDialog returns this value to the
        ' caller.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub chkFirstWarning_CheckedChanged(sender As Object, e As EventArgs) Handles chkFirstWarning.CheckedChanged
        udFirstWarning.Enabled = chkFirstWarning.Checked
    End Sub

    Private Sub chkThirdWarning_CheckedChanged(sender As Object, e As EventArgs) Handles chkThirdWarning.CheckedChanged
        udThirdWarning.Enabled = chkThirdWarning.Checked
    End Sub

    Private Sub dgFeesDX_DoubleClick(sender As Object, e As EventArgs) Handles dgFeesDX.DoubleClick
        FeeDepositEdit()
    End Sub

    Private Sub dgFeesDX_SelectionChanged(sender As Object, e As EventArgs) Handles dgFeesDX.SelectionChanged
        ' Edit and delete can be used only while at least one fee row is selected.
        tsFeesEdit.Enabled = (dgFeesDX.SelectedRows.Count > 0)
        tsFeesDelete.Enabled = (dgFeesDX.SelectedRows.Count > 0)
    End Sub

    ''' <summary>
    ''' A change in either next-stage combo re-runs ShowHideStages.
    ''' </summary>
    Private Sub cboApprovalStages_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboApprovalStages.SelectedIndexChanged
        ShowHideStages()
    End Sub

    Private Sub cboRejectStages_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboRejectStages.SelectedIndexChanged
        ShowHideStages()
    End Sub

    ''' <summary>
    ''' Same rule as the email options: the arrival and departure letter boxes depend on
    ''' chkSendLetter and are cleared when it is unchecked.
    ''' </summary>
    Private Sub chkSendLetter_CheckedChanged(sender As Object, e As EventArgs) Handles chkSendLetter.CheckedChanged
        chkLetterOnArrival.Enabled = chkSendLetter.Checked
        chkLetterOnDeparture.Enabled = chkSendLetter.Checked
        If Not chkSendLetter.Checked Then
            chkLetterOnArrival.Checked = False
            chkLetterOnDeparture.Checked = False
        End If
    End Sub

    Private Sub chkLetterOnArrival_CheckedChanged(sender As Object, e As EventArgs) Handles chkLetterOnArrival.CheckedChanged
        ' Each notification tree can be used only while letters for that event are chosen.
        ' Unchecking chkSendLetter clears these boxes, which in turn disables both trees.
        tvNotificationArrival.Enabled = chkLetterOnArrival.Checked
    End Sub

    Private Sub chkLetterOnDeparture_CheckedChanged(sender As Object, e As EventArgs) Handles chkLetterOnDeparture.CheckedChanged
        tvNotificationDeparture.Enabled = chkLetterOnDeparture.Checked
    End Sub

    ''' <summary>
    ''' Passes the menu item's Name so the shared Add handlers can tell which item was clicked.
    ''' NotificationAddDocument acts only on "cmNotificationsAddDoc".
    ''' </summary>
    Private Sub cmnuAddTemplate_Click(sender As Object, e As EventArgs) Handles cmNotificationsAddTemplate.Click
        Dim tsTemp As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Call NotificationAddTemplate(tsTemp.Name)
    End Sub

    Private Sub cmnuRemoveTemplate_Click(sender As Object, e As EventArgs) Handles cmNotificationsRemoveTemplate.Click
        Call NotificationRemoveTemplate()
    End Sub

    Private Sub cmnuAllTypes_Click(sender As Object, e As EventArgs) Handles cmNotificationsAssignAll.Click
        Call NotificationAssignAll()
    End Sub

    ''' <summary>
    ''' Runs on MouseDown, not on a menu-opening event. A right-button press records which tree the
    ''' context menu belongs to, and every notification menu action reads cmenuSource. Left clicks
    ''' leave it unchanged.
    ''' </summary>
    Private Sub tvNotification_ContextMenuOpening(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles tvNotificationDeparture.MouseDown, tvNotificationArrival.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            cmenuSource = CType(sender, DJTreeView)
        End If
    End Sub

    Private Sub cmnuAddDocument_Click(sender As Object, e As EventArgs) Handles cmNotificationsAddDoc.Click
        Dim tsTemp As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Call NotificationAddDocument(tsTemp.Name)
    End Sub

    Private Sub cmnuRemoveDocument_Click(sender As Object, e As EventArgs) Handles cmNotificationsRemoveDoc.Click
        Call NotificationRemoveDocument()
    End Sub

    Private Sub cmnuViewItem_Click(sender As Object, e As EventArgs) Handles cmNotificationsViewDoc.Click
        Call NotificationViewItem()
    End Sub

    ''' <summary>
    ''' Double-click opens the item like the View menu does. It takes the tree from sender instead
    ''' of cmenuSource, and checks first that the tree and the selected node are not Nothing.
    ''' </summary>
    Private Sub tvNotification_DoubleClick(sender As Object, e As EventArgs) Handles tvNotificationDeparture.DoubleClick, tvNotificationArrival.DoubleClick
        Dim tvSource As DJTreeView = TryCast(sender, DJTreeView)
        If Not tvSource Is Nothing Then
            Dim ndxSource As BMTreeViewNode = CType(tvSource.SelectedNode, BMTreeViewNode)
            If Not ndxSource Is Nothing Then
                If TypeOf ndxSource.Tag Is ARC_StageTemplate Then
                    ViewTemplate(ndxSource)
                ElseIf TypeOf ndxSource.Tag Is ARC_StageDocument Then
                    ViewDocument(ndxSource)
                End If
            End If
        End If
    End Sub

End Class
