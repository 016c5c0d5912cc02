' Handles mouse, paint, keyboard, resize and toolbar events for the daily task view by changing
' the shared mTaskList and its tasks' IsHover, IsSelected and IsPlotted flags, then calling
' Refresh on the affected panel so it repaints from that state. Hit-testing compares the mouse
' position with each task's Rec rectangle. A click on empty timed space turns a row of
' mTimePosList into a new task with TaskID 0. Add, edit, delete, reload and date-change work goes
' to helper functions that return False and fill a ByRef message, which the handlers show in a
' message box. Every handler wraps its work in MethodTimeLogger entry, fault and elapsed-time
' logging.
Imports CaliberData
Imports CaliberData.Tasks
Imports AlmeVo.xDatesAndTimes
Imports AlmeVo.xNullFunctions
Imports System.Threading
Imports LoggingService
Imports System.Data.SqlClient
Imports SharedObjects
Imports System.Reflection
Imports StaticObjects


Partial Public Class frmTaskViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Tracks which all-day task of the selected date is under the pointer. No task is hit-tested
    ''' unless its StartDate falls on the date returned by GetSelectedDate.
    ''' </summary>
    Private Sub pnlAllDay_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlAllDay.MouseMove
        ' Each handler here follows the same pattern: it logs entry with its arguments, times the
        ' body with a Stopwatch, logs and rethrows any exception, and logs the elapsed
        ' milliseconds in Finally, so a timing entry is written on both success and failure.
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(),
                               functionalArea:="Toolboxes.Daily Tasks",
                               parameterValues:=New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            Dim m As Task
            Dim bMouseOnObject As Boolean = False
            Dim rTest As System.Drawing.Rectangle
            Dim dSelectedDate As Date = GetSelectedDate()

            ' There is no Exit For, so when rectangles overlap, each hit clears hover on all
            ' all-day tasks and then sets its own. The last matching task in list order ends up
            ' hovered.
            For Each m In mTaskList.FindAll(Function(c) c.AllDay And
                                                        c.StartDate.Date = dSelectedDate.Date)
                rTest = m.Rec
                If rTest.Contains(e.X, e.Y) Then
                    For Each t In mTaskList.FindAll(Function(c) c.AllDay)
                        t.IsHover = False
                    Next
                    bMouseOnObject = True
                    m.IsHover = True
                End If
            Next

            ' If the pointer is over no all-day task, all hover flags are cleared so that leaving
            ' a task removes its highlight.
            If Not bMouseOnObject Then
                For Each m In mTaskList.FindAll(Function(c) c.AllDay)
                    m.IsHover = False
                Next
            End If

            ' Refresh repaints at once through pnlAllDay_Paint, so the hover change shows while
            ' the mouse is still moving.
            pnlAllDay.Refresh()

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, functionalArea:="Toolboxes.Daily Tasks")
        End Try


    End Sub

    Private Sub pnlAllDay_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlAllDay.Paint
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(),
                                functionalArea:="Toolboxes.Daily Tasks",
                                parameterValues:=New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            Dim sError As String

            ' Nothing is drawn while bLoading is set, which keeps the panel from painting a task
            ' list that is only partly loaded.
            If Not CBool(bLoading) Then
                ' The message is reset before the call. DrawAllDayTasks returns False and puts the
                ' text to show in sError.
                sError = ""
                If Not DrawAllDayTasks(e.Graphics, sError) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, mBrandName)
                End If
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, functionalArea:="Toolboxes.Daily Tasks")
        End Try

    End Sub

    Private Sub frmTaskViewer_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(),
                               functionalArea:="Toolboxes.Daily Tasks",
                               parameterValues:=New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' Both panels are checked for Nothing first. Each image is disposed, and the reference
            ' is then cleared so the panel does not keep pointing at a disposed image.
            If pnlLeft IsNot Nothing AndAlso pnlLeft.BackgroundImage IsNot Nothing Then
                pnlLeft.BackgroundImage.Dispose()
                pnlLeft.BackgroundImage = Nothing
            End If

            If pnlTasks IsNot Nothing AndAlso pnlTasks.BackgroundImage IsNot Nothing Then
                pnlTasks.BackgroundImage.Dispose()
                pnlTasks.BackgroundImage = Nothing
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, functionalArea:="Toolboxes.Daily Tasks")
        End Try
    End Sub

    Private Sub frmTaskViewer_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(),
                               functionalArea:="Toolboxes.Daily Tasks",
                               parameterValues:=New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' While dtpViewDate has focus, the key is marked handled and its KeyPress is
            ' suppressed.
            If dtpViewDate.Focused Then
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, functionalArea:="Toolboxes.Daily Tasks")
        End Try
    End Sub

    Private Sub dtpViewDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpViewDate.ValueChanged
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(),
                               functionalArea:="Toolboxes.Daily Tasks",
                               parameterValues:=New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim sError As String
        Try
            ' Value changes made while bCalendarOpen is True do not switch the view here.
            If bCalendarOpen = False Then
                sError = ""
                If Not ChangeViewToSelectedDate(sError) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, mBrandName)
                End If
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, functionalArea:="Toolboxes.Daily Tasks")
        End Try
    End Sub

    Private Sub sharedAddTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddTask.Click, cmTaskListAdd.Click
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(),
                               functionalArea:="Toolboxes.Daily Tasks",
                               parameterValues:=New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim sError As String
        Try
            sError = ""

            ' List.Find returns the first task flagged GhostTask, or Nothing if none is flagged.
            ' AddTask receives either one.
            If Not AddTask(sError, mTaskList.Find(Function(c) c.GhostTask)) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, mBrandName)
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, functionalArea:="Toolboxes.Daily Tasks")
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar button and the context-menu item share this handler, so both take the same
    ''' EditTask path.
    ''' </summary>
    Private Sub sharedEditTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEditTask.Click, cmTaskListEdit.Click
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(),
                               functionalArea:="Toolboxes.Daily Tasks",
                               parameterValues:=New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim sError As String
        Try
            sError = ""

            If Not EditTask(sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, mBrandName)
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, functionalArea:="Toolboxes.Daily Tasks")
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar button and the context-menu item share this handler, so both take the same
    ''' DeleteTask path.
    ''' </summary>
    Private Sub sharedDeleteTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteTask.Click, cmTaskListDelete.Click
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(),
                               functionalArea:="Toolboxes.Daily Tasks",
                               parameterValues:=New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim sError As String
        Try
            sError = ""

            If Not DeleteTask(sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, mBrandName)
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, functionalArea:="Toolboxes.Daily Tasks")
        End Try
    End Sub

    Private Sub tsbRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRefresh.Click
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(),
                               functionalArea:="Toolboxes.Daily Tasks",
                               parameterValues:=New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim sError As String
        Try
            sError = ""

            ' Reloads the task list with the same call that is used after the task-type dialog
            ' closes.
            If Not LoadTasks(sError, False) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, mBrandName)
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, functionalArea:="Toolboxes.Daily Tasks")
        End Try
    End Sub

    Private Sub tsbEditTaskTypes_Click(sender As Object, e As EventArgs) Handles tsbEditTaskTypes.Click
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(),
                               functionalArea:="Toolboxes.Daily Tasks",
                               parameterValues:=New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim sError As String
        Try
            ' The dialog is modal, so the code below runs only after it closes. The form is
            ' disposed explicitly because a form shown with ShowDialog is not disposed when it
            ' closes.
            Dim frmTaskTypeList As New frmTaskTypeList(mBrandName)
            frmTaskTypeList.ShowDialog()
            frmTaskTypeList.Dispose()

            sError = ""
            ' Reloads tasks after the dialog closes so the view is rebuilt with any changes the
            ' dialog made.
            If Not LoadTasks(sError, False) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, mBrandName)
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, functionalArea:="Toolboxes.Daily Tasks")
        End Try
    End Sub

    Private Sub frmTaskViewer_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(),
                               functionalArea:="Toolboxes.Daily Tasks",
                               parameterValues:=New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim bHideTasks As Boolean = False
        Try
            ' Below a width of 130 pixels, the left panel and the task grid are both hidden. The
            ' rest of the layout work is skipped until the control is wide enough again.
            If Me.Size.Width < 130 Then
                bHideTasks = True
            End If
            If pnlLeft IsNot Nothing Then
                pnlLeft.Visible = Not bHideTasks
            End If
            pnlTasks.Visible = Not bHideTasks

            pnlScheduled.BackColor = Color.White
            If Not bHideTasks Then
                If mTaskList IsNot Nothing AndAlso mTaskList.Count > 0 Then
                    ' Clearing IsPlotted on every task marks each one as not yet laid out, so the
                    ' next paint places them again for the new width.
                    For Each mT In mTaskList
                        mT.IsPlotted = False
                    Next
                End If
                If pnlLeft IsNot Nothing Then
                    ' The grid's width follows the available space and its height is fixed. For
                    ' example, a pnlScheduled width of 600 and a pnlLeft width of 60 give a
                    ' pnlTasks width of 600 - 60 - 21 = 519.
                    pnlTasks.Size = New Size(pnlScheduled.Width - pnlLeft.Width - 21, 4900)
                    pnlTasks.Refresh()
                End If
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, functionalArea:="Toolboxes.Daily Tasks")
        End Try
    End Sub

    Private Sub pnlTasks_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTasks.MouseDown

        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(),
                               functionalArea:="Toolboxes.Daily Tasks",
                               parameterValues:=New Object() {sender, e})

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            bAllDayClick = False
            ' Any task with TaskID 0 left over from an earlier empty-slot click is removed first.
            ' This means at most one such task exists after each click.
            Dim aGhostList As List(Of Task) = mTaskList.FindAll(Function(c) c.TaskID = 0)

            For Each mT In aGhostList
                mTaskList.Remove(mT)
            Next


            Dim m As Task
            Dim bMouseOnObject As Boolean = False

            ' Only timed tasks are hit-tested here. For a left or right click, selection is
            ' cleared on every task in the list, including all-day tasks, before each test. The
            ' first timed task whose Rec contains the point is then selected and the loop ends.
            ' Other mouse buttons leave the selection unchanged.
            For Each m In mTaskList.FindAll(Function(c) Not c.AllDay)
                If e.Button = Windows.Forms.MouseButtons.Left Or e.Button = Windows.Forms.MouseButtons.Right Then
                    For Each t In mTaskList
                        t.IsSelected = False
                    Next

                    Dim rTest As System.Drawing.Rectangle = m.Rec
                    If rTest.Contains(e.X, e.Y) Then
                        bMouseOnObject = True
                        m.IsSelected = True
                        pnlScheduled.Focus()
                        Exit For
                    End If
                End If
            Next

            ' A click on empty space builds a new task on mSelectedDate. Each entry of
            ' mTimePosList whose point Y is at or above the click overwrites the start time, so
            ' the last such entry in list order wins. For example, positions at Y 0, 20 and 40 for
            ' 8:00, 8:30 and 9:00 give a click at Y 25 a start of 8:30.
            If Not bMouseOnObject Then
                Dim y As Integer = e.Y
                Dim MyT As Task = New Task(True)

                For Each t In mTimePosList
                    Dim p As Point = t.Point
                    If p.Y <= y Then
                        MyT.StartDate = New Date(mSelectedDate.Year, mSelectedDate.Month, mSelectedDate.Day, t.PosTime.Hour, t.PosTime.Minute, 0)
                        MyT.IsSelected = True
                    End If
                Next
                ' The new task is added, already selected, only when its StartDate differs from
                ' the value returned by dNull(Nothing).
                If MyT.StartDate <> dNull(Nothing) Then
                    mTaskList.Add(MyT)
                End If
            End If

            ' Both panels are repainted because the selection clear at the start of this handler
            ' may also have changed all-day tasks.
            pnlAllDay.Refresh()
            pnlTasks.Refresh()

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, functionalArea:="Toolboxes.Daily Tasks")
        End Try
    End Sub

    Private Sub pnlTasks_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTasks.MouseMove

        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(),
                               functionalArea:="Toolboxes.Daily Tasks",
                               parameterValues:=New Object() {sender, e})

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' Hover on the timed grid is tracked only while this control or one of its children has focus.
            If Me.ContainsFocus Then
                Dim m As Task
                Dim bMouseOnObject As Boolean = False
                Dim rTest As System.Drawing.Rectangle

                ' Unlike the all-day handler, this loop stops at the first timed task containing
                ' the point. With overlapping rectangles, the earliest task in list order gets the
                ' hover.
                For Each m In mTaskList.FindAll(Function(c) Not c.AllDay)
                    rTest = m.Rec
                    If rTest.Contains(e.X, e.Y) Then
                        For Each t In mTaskList.FindAll(Function(c) Not c.AllDay)
                            t.IsHover = False
                        Next
                        bMouseOnObject = True
                        m.IsHover = True
                        Exit For
                    End If
                Next

                ' If the pointer is over no timed task, hover is cleared on all of them so that
                ' moving off a task removes its highlight.
                If Not bMouseOnObject Then
                    For Each m In mTaskList.FindAll(Function(c) Not c.AllDay)
                        m.IsHover = False
                    Next
                End If

                pnlTasks.Refresh()
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, functionalArea:="Toolboxes.Daily Tasks")
        End Try
    End Sub

End Class
