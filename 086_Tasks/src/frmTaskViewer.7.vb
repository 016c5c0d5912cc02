' Handles the daily task panel's events: painting the panel, preparing the task context menu,
' stepping the shown date, picking which user's tasks an admin sees, and reloading on a timer.
' Painting goes through DrawScheduledTasks and reloading through LoadTasks. A False result from
' either is shown in a message box with sError, except on the timer. The shared bLoading flag
' suppresses painting and admin-combo handling while loading, and each handler is bracketed by
' LogStart/LogEnd or LogStartEnd.
Imports Microsoft.VisualBasic.ControlChars
Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports CaliberData
Imports SharedObjects

Partial Public Class frmTaskViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Member Variables"

#End Region

#Region "NEW Drawing Code"
    Private Sub pnlTasks_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlTasks.Paint
        LogStart("Toolboxes.Daily Tasks")
        ' LogEnd must run before the early exit so the log start and end stay paired.
        If bLoading Then LogEnd() : Exit Sub

        Dim sError As String = ""
        If Not DrawScheduledTasks(e.Graphics, sError) Then
            MsgBox(sError, MsgBoxStyle.Exclamation, mBrandName)
        End If
        LogEnd()
    End Sub
#End Region

#Region "Context Menu"


    Private Sub cmTaskList_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmTaskList.Opening
        LogStartEnd("Toolboxes.Daily Tasks")

        Dim bLowestFound As Boolean
        Dim nStatus As TaskStatus

        'Make sure that the statuses in the list are set to match the current items
        If cmTaskListStatus.DropDownItems.Count > 0 Then
            ' Every status check is cleared first, so only statuses found on selected tasks end up
            ' checked.
            For Each m In cmTaskListStatus.DropDownItems
                CType(m, ToolStripMenuItem).Checked = False
            Next

            bLowestFound = False

            ' The loop stops at the first selected task whose status matches a menu item. A
            ' selected task with no status checks the first dropdown item and does not stop the
            ' loop. For example, if the first selected task has no status and the second matches
            ' the third item, both the first and third items end up checked.
            For Each t As Task In mTaskList
                If t.IsSelected Then
                    If Not t.Status Is Nothing Then
                        For Each m As ToolStripMenuItem In cmTaskListStatus.DropDownItems
                            ' Each status menu item's Tag holds a TaskStatus, and items are
                            ' matched to tasks by ID rather than by reference.
                            nStatus = m.Tag

                            If t.Status.ID = nStatus.ID Then
                                bLowestFound = True
                                m.Checked = True
                                Exit For
                            End If
                        Next
                    Else
                        CType(cmTaskListStatus.DropDownItems(0), ToolStripMenuItem).Checked = True
                    End If

                    If bLowestFound Then Exit For
                End If
            Next
        End If

        ' Edit, Delete and Status are enabled only when at least one selected task is not a ghost
        ' task; the non-short-circuit And evaluates both conditions for every task.
        cmTaskListEdit.Enabled = mTaskList.FindAll(Function(c) c.IsSelected And Not c.GhostTask).Count > 0
        cmTaskListDelete.Enabled = mTaskList.FindAll(Function(c) c.IsSelected And Not c.GhostTask).Count > 0

        cmTaskListStatus.Enabled = mTaskList.FindAll(Function(c) c.IsSelected And Not c.GhostTask).Count > 0

    End Sub

#End Region

#Region "Date Buttons"

    Private Sub tsbPersonalColors_Click(sender As Object, e As EventArgs) Handles tsbPersonalColors.Click
        LogStart("Toolboxes.Daily Tasks")

        ' The dialog is disposed explicitly because a form shown with ShowDialog is not disposed
        ' when closed. Tasks are then reloaded so changed colors appear.
        Dim fPersonal As New frmTaskTypeList(mBrandName, True)
        fPersonal.ShowDialog()
        fPersonal.Dispose()
        Dim sError As String = ""
        If Not LoadTasks(sError, False) Then
            MsgBox(sError, MsgBoxStyle.Exclamation, mBrandName)
        End If

        LogEnd()
    End Sub

    Private Sub btnDateLeft_Click(sender As System.Object, e As System.EventArgs) Handles btnDayLeft.Click
        LogStart("Toolboxes.Daily Tasks")
        ' Day buttons step by one day, and week buttons reuse the day interval with a step of
        ' seven.
        SetDate(DateInterval.Day, -1)
        LogEnd()
    End Sub

    Private Sub btnDateRight_Click(sender As System.Object, e As System.EventArgs) Handles btnDayRight.Click
        LogStart("Toolboxes.Daily Tasks")
        SetDate(DateInterval.Day, 1)
        LogEnd()
    End Sub

    Private Sub btnWeekLeft_Click(sender As System.Object, e As System.EventArgs) Handles btnWeekLeft.Click
        LogStart("Toolboxes.Daily Tasks")
        SetDate(DateInterval.Day, -7)
        LogEnd()
    End Sub

    Private Sub btnWeekRight_Click(sender As System.Object, e As System.EventArgs) Handles btnWeekRight.Click
        LogStart("Toolboxes.Daily Tasks")
        SetDate(DateInterval.Day, 7)
        LogEnd()
    End Sub

    Private Sub btnMonthLeft_Click(sender As System.Object, e As System.EventArgs) Handles btnMonthLeft.Click
        LogStart("Toolboxes.Daily Tasks")
        SetDate(DateInterval.Month, -1)
        LogEnd()
    End Sub

    Private Sub btnMonthRight_Click(sender As System.Object, e As System.EventArgs) Handles btnMonthRight.Click
        LogStart("Toolboxes.Daily Tasks")
        SetDate(DateInterval.Month, 1)
        LogEnd()
    End Sub

#End Region

#Region "Admin View Combo Box"

    Private Sub cboAdminView_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboAdminView.SelectedIndexChanged
        LogStart("Toolboxes.Daily Tasks")
        If Not bLoading Then
            Dim aComboObj As ComboObj

            ' mViewUserID changes only when the admin view is shown, the user is an admin and an
            ' item is selected; the refresh below runs in every case.
            If bShowAdminView Then
                If mUserIsAdmin Then
                    If Not cboAdminView.SelectedItem Is Nothing Then
                        aComboObj = cboAdminView.SelectedItem
                        mViewUserID = aComboObj.ID
                    End If
                End If
            End If

            ' The refresh reuses the refresh button's own Click handler.
            tsbRefresh.PerformClick()
        End If
        LogEnd()

    End Sub

#End Region

#Region "AutoRefresh"
    Private Sub tRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tRefresh.Tick
        LogStartEnd("Toolboxes.Daily Tasks")

        Try
            ' Each tick adds 15, so the count runs 15, 30, 45, 60, and every fourth tick resets it
            ' and reloads. LoadTasks errors are ignored, and exceptions are swallowed so the timer
            ' keeps running.
            mTimerCount += 15

            If mTimerCount >= 60 Then
                mTimerCount = 0
                Dim sError As String = ""
                LoadTasks(sError, False)
            End If
        Catch ex As Exception
        End Try

    End Sub
#End Region

End Class
