' Keeps the stage form's checklist and notification context menus in step with the selected tree
' node, and sends menu and toolbar clicks to the form's checklist and fee/deposit methods. Each
' Opening handler first resets every item to a default state. It then enables items according to
' the selected node's Tag: a typed item object unlocks edit, remove, view and assign-all actions,
' while other nodes allow only adding. The notifications menu is shared by the arrival and
' departure trees, so it reads cmenuSource to find which tree opened it.
Imports System.Data.SqlClient
Imports SharedObjects
Imports AlmeVo
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors.Repository

Partial Public Class frmStage
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs on each opening, so the reset below discards any state left from the previous
    ''' selection. With no selected node every item stays disabled. A selected node whose Tag is not
    ''' an ARC_ChecklistItem, such as a grouping node, enables only Add.
    ''' </summary>
    Private Sub cmChecklist_Opening(sender As Object, e As ComponentModel.CancelEventArgs) Handles cmChecklist.Opening
        Dim node As BMTreeViewNode = tvChecklistItems.SelectedNode

        cmChecklistAdd.Enabled = False
        cmChecklistEdit.Enabled = False
        cmChecklistDelete.Enabled = False
        cmChecklistAssignAll.Enabled = False
        If node IsNot Nothing Then
            cmChecklistAdd.Enabled = True
            If TypeOf node.Tag Is ARC_ChecklistItem Then
                cmChecklistEdit.Enabled = True
                cmChecklistDelete.Enabled = True
                cmChecklistAssignAll.Enabled = True
            End If
        End If
    End Sub

    Private Sub cmChecklistAdd_Click(sender As Object, e As EventArgs) Handles cmChecklistAdd.Click
        ChecklistAdd()
    End Sub

    Private Sub cmChecklistEdit_Click(sender As Object, e As EventArgs) Handles cmChecklistEdit.Click
        ChecklistEdit()
    End Sub

    Private Sub cmChecklistDelete_Click(sender As Object, e As EventArgs) Handles cmChecklistDelete.Click
        ChecklistDelete()
    End Sub

    Private Sub cmChecklistAssignAll_Click(sender As Object, e As EventArgs) Handles cmChecklistAssignAll.Click
        ChecklistAssignAll()
    End Sub

    ''' <summary>
    ''' Toolbar clicks go straight to the fee/deposit routines, and this handler checks no selection
    ''' first.
    ''' </summary>
    Private Sub tsFeesAdd_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsFeesAdd.ItemClick
        FeeDepositAdd()
    End Sub
    Private Sub tsFeesEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsFeesEdit.ItemClick
        FeeDepositEdit()
    End Sub
    Private Sub tsFeesDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsFeesDelete.ItemClick
        FeeDepositDelete()
    End Sub

    Private Sub cmNotifications_Opening(sender As Object, e As ComponentModel.CancelEventArgs) Handles cmNotifications.Opening
        Dim node As BMTreeViewNode
        Dim tvw As DJTreeView = Nothing

        'disable everything except for add template and add document
        cmNotificationsRemoveTemplate.Enabled = False
        cmNotificationsRemoveDoc.Enabled = False
        cmNotificationsAssignAll.Enabled = False
        cmNotificationsAddTemplate.Enabled = True
        cmNotificationsAddDoc.Enabled = True
        cmNotificationsViewDoc.Enabled = False

        ' The view item's caption and bold font are changed below for template and document nodes,
        ' so they are restored to the plain label here. Otherwise an earlier selection's label
        ' would carry over to the next opening.
        cmNotificationsViewDoc.Text = "View Item"
        cmNotificationsViewDoc.Font = New Font(cmNotificationsViewDoc.Font, FontStyle.Regular)

        ' cmenuSource is expected to hold one of the two notification trees, and the menu then
        ' acts on that tree's selection.
        If cmenuSource Is tvNotificationArrival Then
            tvw = tvNotificationArrival
        ElseIf cmenuSource Is tvNotificationDeparture Then
            tvw = tvNotificationDeparture
        End If

        If tvw.SelectedNode IsNot Nothing Then
            node = tvw.SelectedNode
            If TypeOf node.Tag Is ARC_StageTemplate Then
                cmNotificationsRemoveTemplate.Enabled = True
                cmNotificationsAddDoc.Enabled = False
                cmNotificationsAssignAll.Enabled = True
                cmNotificationsViewDoc.Enabled = True
                cmNotificationsViewDoc.Text = "View Template"
                cmNotificationsViewDoc.Font = New Font(cmNotificationsViewDoc.Font, FontStyle.Bold)
            ElseIf TypeOf node.Tag Is ARC_StageDocument Then
                cmNotificationsRemoveDoc.Enabled = True
                cmNotificationsAddTemplate.Enabled = False
                cmNotificationsAssignAll.Enabled = True
                cmNotificationsViewDoc.Enabled = True
                cmNotificationsViewDoc.Text = "View Document"
                cmNotificationsViewDoc.Font = New Font(cmNotificationsViewDoc.Font, FontStyle.Bold)
            Else
                ' Untyped nodes are compared by their string Tag. Under the template parent only a
                ' template can be added, and under the document parent only a document. Any other
                ' node keeps both add items enabled.
                If node.Tag = "TemplateParent" Then
                    cmNotificationsAddDoc.Enabled = False
                ElseIf node.Tag = "DocumentParent" Then
                    cmNotificationsAddTemplate.Enabled = False
                End If
            End If
        End If
    End Sub
End Class
