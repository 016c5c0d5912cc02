' Lays out a one-day planner: a column of quarter-hour time labels, a grid of matching lines
' behind the task area, the timed tasks packed side by side within each time slot, and a wrapping
' strip of all-day tasks. DrawLeftPanel draws the labels, creates pnlLeft when absent and rebuilds
' mTimePosList, which Redimension reads to size and place tasks. DrawRightPanel reads pnlLeft's
' width, so DrawLeftPanel must run before both. Redimension uses AmIStillTouchingSomething and
' MoveRectangle to slide ghost tasks left out of overlaps. Each method returns False with erMsg
' set on handled errors; MethodTimeLogger records entry and elapsed time, and logs and rethrows
' anything else.
Imports System.IO
Imports SharedObjects
Imports DevExpress.Data.ExpressionEditor
Imports System.Reflection
Imports LoggingService

Partial Public Class frmTaskViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Class Level"

#End Region 'Class Level

#Region " Methods"

    ''' <summary>
    ''' Returns True when recTask's rectangle intersects the rectangle of any plotted, non-all-day
    ''' task in mTaskList, and False when none do or the list is empty. Redimension calls it before
    ''' marking the task plotted, so the task is not tested against itself. On an exception it
    ''' returns False with erMsg set, which a caller's loop reads as "not touching", so the caller
    ''' must check erMsg afterwards.
    ''' </summary>
    Private Function AmIStillTouchingSomething(ByVal recTask As Task, ByRef erMsg As String) As Boolean

        Const MethodName As String = NameOf(AmIStillTouchingSomething)
        ' Arguments and timing go to the logger under the "Toolboxes.Daily Tasks" category. The
        ' outer Try only logs and rethrows, and its Finally logs elapsed milliseconds on every
        ' exit.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Daily Tasks", New Object() {recTask, erMsg}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()

        Try
            Dim bFound As Boolean = False
            Try

                Dim taskChecking As Task = recTask
                Dim tasksInBox As List(Of Task) = mTaskList.FindAll(Function(c) Not c.AllDay AndAlso c.IsPlotted)

                For Each myTask As Task In tasksInBox
                    Dim recT As System.Drawing.Rectangle = taskChecking.Rec
                    If recT.IntersectsWith(myTask.Rec) = True Then
                        bFound = True
                        Exit For
                    End If
                Next
                Return bFound
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try

    End Function


    ''' <summary>
    ''' Shifts rec one full width to the left when the new X stays above zero. Otherwise it leaves
    ''' rec unchanged and sets bOverride so the caller stops stepping. Because rec is ByRef, the
    ''' caller's Rec receives the moved value. Example: X=300, width=100 gives X=200; X=100,
    ''' width=100 would land at 0, so bOverride is set instead.
    ''' </summary>
    Private Function MoveRectangle(ByRef rec As Rectangle, ByRef bOverride As Boolean, ByRef erMsg As String) As Boolean

        Const MethodName As String = NameOf(MoveRectangle)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Daily Tasks", New Object() {rec, bOverride, erMsg}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()

        Try
            Try
                ' Strictly greater than zero, so a move landing exactly on X=0 is refused.
                If (rec.Location.X - rec.Width) > 0 Then
                    rec.Location = New Point(rec.Location.X - rec.Width, rec.Location.Y)
                Else
                    bOverride = True
                End If

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try

    End Function

    ''' <summary>
    ''' Works in two passes over the timed tasks. First, each unplotted task is sized from the most
    ''' crowded slot that lists its TaskID. Second, in each time slot, unplotted tasks are placed
    ''' left to right, tallest first, after the space taken by tasks already plotted there. Returns
    ''' False with erMsg set if FindTallest or the ghost-task shifting reports an error.
    ''' </summary>
    Private Function Redimension(ByRef erMsg As String) As Boolean

        Const MethodName As String = NameOf(Redimension)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Daily Tasks", New Object() {erMsg}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()

        Try

            Try

                For Each recTask As Task In mTaskList.FindAll(Function(c) Not c.AllDay)
                    If Not recTask.IsPlotted Then
                        ' Width divisor defaults to 1, so a task found in no crowded slot spans
                        ' the whole panel less 4 px.
                        Dim LargestCount = 1
                        For Each time1 As TimePos In mTimePosList
                            If time1.TaskIDs.Contains(recTask.TaskID) AndAlso time1.TaskCount > 1 Then
                                If time1.TaskCount > LargestCount Then
                                    LargestCount = time1.TaskCount
                                End If
                            End If
                        Next
                        recTask.LargestCount = LargestCount
                        ' Width is the panel width less a 4 px margin, split evenly. Example:
                        ' panel 404 wide with 3 tasks in the busiest slot gives CInt(400 / 3) =
                        ' 133. The X also moves 2 px right whenever the size changes.
                        If recTask.Rec.Size <> New Size(CInt((Me.pnlTasks.Size.Width - 4) / LargestCount), recTask.Rec.Height) Then
                            recTask.Rec = New Rectangle(New Point(recTask.Rec.Location.X + 2, recTask.Rec.Location.Y), New Size(CInt((Me.pnlTasks.Size.Width - 4) / LargestCount), recTask.Rec.Height))
                        End If
                    End If
                Next
                ' count tracks the width still free in the slot, and pos the next free X, which
                ' starts 2 px in from the left edge.
                Dim count As Integer
                For Each time2 As TimePos In mTimePosList
                    count = Me.pnlTasks.Size.Width
                    Dim pos As Integer = 2
                    ' Matching is exact DateTime equality with the slot's PosTime, including the
                    ' fixed date part set in DrawLeftPanel. list holds only tasks plotted before
                    ' this slot's pass began, so its count does not grow while the loop below
                    ' places tasks.
                    Dim list As List(Of Task) = mTaskList.FindAll(Function(c) c.PlannedTime = time2.PosTime And c.IsPlotted = True)
                    If list.Count > 0 Then
                        For Each tsk As Task In list
                            If tsk.IsPlotted Then
                                count -= tsk.Rec.Size.Width
                                pos += tsk.Rec.Size.Width
                            End If
                        Next
                    End If
                    Dim list2 As List(Of Task) = mTaskList.FindAll(Function(c) c.PlannedTime = time2.PosTime And c.IsPlotted = False)
                    If list2.Count > 0 Then
                        ' The loop ends only when list2 is empty, and nothing here removes items,
                        ' so FindTallest must take the task it returns out of list2.
                        Do While list2.Count > 0
                            Dim biggestutranio As Task = Nothing
                            If FindTallest(biggestutranio, list2, erMsg) = False Then
                                Return False
                            End If
                            If list2.Count > 0 Then
                                Dim ayniutanio = list2.Count
                            End If
                            If Not biggestutranio Is Nothing Then
                                ' When the tasks already plotted in the slot number one less than
                                ' this task's LargestCount, this is the last column, and it
                                ' stretches to the remaining width less 4. Example: panel 404,
                                ' LargestCount 2, one plotted task 200 wide gives count 204 and
                                ' pos 202, so this task becomes 200 wide at X=202. Otherwise it
                                ' keeps the width from the first pass.
                                If list.Count <> biggestutranio.LargestCount - 1 Then
                                    biggestutranio.Rec = New Rectangle(pos, biggestutranio.Rec.Location.Y, biggestutranio.Rec.Size.Width, biggestutranio.Rec.Size.Height)
                                Else
                                    biggestutranio.Rec = New Rectangle(pos, biggestutranio.Rec.Location.Y, count - 4, biggestutranio.Rec.Size.Height)
                                End If
                                ' A ghost task that overlaps a plotted task first jumps to the
                                ' panel's right edge (width - 1). It then steps left one own-width
                                ' per pass until it is clear or MoveRectangle refuses. Example:
                                ' panel 404, task 100 wide: 403, then 303, 203, 103, 3, and from 3
                                ' it can go no further, so the loop stops.
                                If biggestutranio.GhostTask Then
                                    Dim bFirst As Boolean = False
                                    Dim bOverride As Boolean = False
                                    Do While AmIStillTouchingSomething(biggestutranio, erMsg)
                                        If bFirst = False Then
                                            biggestutranio.Rec = New Rectangle(New Point(Me.pnlTasks.Width - 1, biggestutranio.Rec.Location.Y), New Size(biggestutranio.Rec.Width, biggestutranio.Rec.Height))
                                            bFirst = True
                                        End If
                                        If MoveRectangle(biggestutranio.Rec, bOverride, erMsg) = False Then
                                            Return False
                                        End If
                                        If bOverride = True Then
                                            Exit Do
                                        End If
                                    Loop
                                    ' AmIStillTouchingSomething ends the loop by returning False
                                    ' on an error, so erMsg is the only sign that the stop came
                                    ' from a failure.
                                    If erMsg <> "" Then
                                        Return False
                                    End If
                                End If
                                ' Once plotted, the task counts as an obstacle for later ghost
                                ' tasks and is skipped by the first pass.
                                biggestutranio.IsPlotted = True
                                pos += biggestutranio.Rec.Width
                                count -= biggestutranio.Rec.Size.Width
                            End If
                        Loop
                    End If
                Next

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try

    End Function

    ''' <summary>
    ''' Draws a 50x4900 bitmap with a line every 50 px from y=50, labelled in quarter hours from
    ''' 12:00AM. In the same pass it builds mTimePosList, one TimePos per label holding its point
    ''' and time of day. The image is saved to mSavePath and loaded into pnlLeft, which is created
    ''' inside pnlScheduled on first use.
    ''' </summary>
    Private Function DrawLeftPanel(ByRef erMsg As String) As Boolean

        Const MethodName As String = NameOf(DrawLeftPanel)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Daily Tasks", New Object() {erMsg}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()

        Try

            Dim brAM As New SolidBrush(Color.DarkBlue)
            Dim pe As New Pen(Brushes.Black, 1)
            Dim fnt As New Font("Arial", 2.5)
            Try
                ' Rebuilt on every call, so any earlier slots are discarded along with their
                ' TaskIDs.
                mTimePosList = New List(Of TimePos)
                Dim btmLeft1 As New Bitmap(50, 4900, System.Drawing.Imaging.PixelFormat.Format32bppPArgb)
                btmLeft1.SetResolution(300, 300)
                Dim g2 As Graphics = Graphics.FromImage(btmLeft1)
                Dim xa As Integer = 0
                Dim xb As Integer = 75
                Dim ya As Integer = 50
                Dim yb As Integer = 50
                Dim hours As Integer = 12
                Dim minutes As Integer = 0
                Dim amPM As String = "AM"
                g2.FillRectangle(Brushes.White, 0, 0, xb, 4900)
                g2.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                For xRow As Integer = 0 To mRowsCount
                    pe.Dispose()
                    ' On-the-hour lines are black and 2 px wide; quarter-hour lines are thin and
                    ' gray. The previous pen is disposed before each replacement.
                    If minutes <> 0 Then
                        pe = New Pen(Color.Gray)
                    Else
                        pe = New Pen(Color.Black, 2)
                    End If
                    g2.DrawLine(pe, xa, ya, xb, yb)
                    ' Minutes of 0 show as "00"; other values print as is, for example "1:15AM".
                    Dim str As String = hours.ToString & ":" & IIf(minutes = 0, "00", minutes.ToString) & amPM

                    ' The last two rows get a line but no label and no TimePos, so mTimePosList
                    ' has mRowsCount - 1 entries.
                    If xRow <> mRowsCount And xRow <> (mRowsCount - 1) Then
                        Dim ploc As New Drawing.Point(xa + 2, ya + 2)
                        ' After noon every label contains "PM" and amPM never returns to "AM", so
                        ' the brush stays maroon for the rest of the day. Each replacement
                        ' disposes the old brush.
                        If str.Contains("PM") Then
                            brAM.Dispose()
                            brAM = New SolidBrush(Color.Maroon)
                        End If
                        ' Shortened labels are drawn, for example "12:00A" and "1:15P".
                        g2.DrawString(str.Replace("AM", "A").Replace("PM", "P"), fnt, brAM, New Point(xa + 2, ya + 2))
                        Dim timePos As New TimePos(str, ploc)
                        ya += 50
                        yb += 50
                        Dim newmin As Integer = minutes
                        Dim newhour As Integer = hours
                        ' Converts the 12-hour clock to 24-hour for PosTime: 1PM becomes 13, 12AM
                        ' becomes 0, and 12PM stays 12. The date is fixed at 2000-01-01, so only
                        ' the time of day varies between slots.
                        If amPM = "PM" And hours < 12 Then
                            newhour += 12
                        ElseIf amPM = "AM" And hours = 12 Then
                            newhour = 0
                        End If
                        Dim oTime As DateTime = New Date(2000, 1, 1, newhour, newmin, 0)
                        timePos.PosTime = oTime
                        mTimePosList.Add(timePos)
                        minutes += 15
                        ' On the hour rollover, 11:45AM plus 15 becomes 12:00 and switches to PM,
                        ' and 12:45PM becomes 1:00 rather than 13:00.
                        If minutes = 60 Then
                            hours += 1
                            minutes = 0
                            If hours = 12 Then
                                amPM = "PM"
                            End If
                            If hours = 13 Then
                                hours = 1
                            End If
                        End If
                    End If
                Next

                If Not Directory.Exists(mSavePath) Then
                    Directory.CreateDirectory(mSavePath)
                End If
                ' The file is written only if absent, so an existing bmpLeft.bmp is kept and shown
                ' even when this drawing differs.
                If Not System.IO.File.Exists(mSavePath & "bmpLeft.bmp") Then
                    btmLeft1.Save(mSavePath & "bmpLeft.bmp")
                End If
                g2.Dispose()
                btmLeft1.Dispose()
                If pnlLeft Is Nothing Then
                    pnlLeft = New PlannerPanel
                    pnlScheduled.Controls.Add(pnlLeft)
                End If
                pnlLeft.Location = New Point(0, 0)
                pnlLeft.Size = New Size(50, 4900)
                If System.IO.File.Exists(mSavePath & "bmpLeft.bmp") Then
                    ' The image is copied into a new Bitmap so the file can be released when the
                    ' Using block disposes the loaded one.
                    Using bmp As New Bitmap(mSavePath & "bmpLeft.bmp")
                        pnlLeft.BackgroundImage = New Bitmap(bmp)
                    End Using
                Else
                    ' mTimePosList is already built at this point, but the method still returns
                    ' False.
                    erMsg = mSavePath & "bmpLeft.bmp not found."
                End If

            Catch ex As Exception
                erMsg = ex.Message
            Finally
                ' Only the current pen and brush are left here; the earlier ones were disposed as
                ' they were replaced.
                brAM.Dispose()
                pe.Dispose()
                fnt.Dispose()
            End Try
            If erMsg <> "" Then
                Return False
            End If

            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try

    End Function

    ''' <summary>
    ''' Loads bmpRight.bmp into pnlTasks if it exists and returns without drawing. Otherwise it
    ''' draws a 100x4900 grid with lines every 50 px and saves and loads it. Either way pnlTasks is
    ''' placed right of pnlLeft and gets the remaining width of pnlScheduled. pnlLeft must already
    ''' exist.
    ''' </summary>
    Private Function DrawRightPanel(ByRef erMsg As String) As Boolean

        Const MethodName As String = NameOf(DrawRightPanel)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Daily Tasks", New Object() {erMsg}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()

        Try
            If System.IO.File.Exists(mSavePath & "bmpRight.bmp") Then
                Using bmp As New Bitmap(mSavePath & "bmpRight.bmp")
                    pnlTasks.BackgroundImage = New Bitmap(bmp)
                End Using
                pnlTasks.Location = New Point(pnlLeft.Width + pnlLeft.Location.X, 0)
                pnlTasks.Size = New Size(pnlScheduled.Width - pnlLeft.Width, 4900)
                Return True
            End If
            Dim pe As New Pen(Brushes.Black, 1)
            Try
                Dim btmRight1 As New Bitmap(100, 4900, System.Drawing.Imaging.PixelFormat.Format32bppPArgb)
                btmRight1.SetResolution(300, 300)
                Dim g3 As Graphics = Graphics.FromImage(btmRight1)
                g3.ResetTransform()
                Dim xa As Integer = 0
                Dim xb As Integer = 100
                Dim ya As Integer = 50
                Dim yb As Integer = 50
                g3.FillRectangle(Brushes.White, 0, 0, xb, 4900)
                For xRow As Integer = 0 To mRowsCount
                    pe.Dispose()
                    ' Every fourth line is black, matching the on-the-hour lines in DrawLeftPanel,
                    ' because both start at an hour and have four rows per hour.
                    If xRow Mod 4 <> 0 Then
                        pe = New Pen(Color.Gray)
                    Else
                        pe = New Pen(Color.Black, 2)
                    End If
                    g3.DrawLine(pe, xa, ya, xb, yb)
                    If xRow <> mRowsCount Then
                        ya += 50
                        yb += 50
                    End If

                Next
                If Not Directory.Exists(mSavePath) Then
                    Directory.CreateDirectory(mSavePath)
                End If
                ' Saved unconditionally here, since reaching this point means the file did not
                ' exist.
                btmRight1.Save(mSavePath & "bmpRight.bmp")
                g3.Dispose()
                btmRight1.Dispose()
                If System.IO.File.Exists(mSavePath & "bmpRight.bmp") Then
                    Using bmp As New Bitmap(mSavePath & "bmpRight.bmp")
                        pnlTasks.BackgroundImage = New Bitmap(bmp)
                    End Using
                    pnlTasks.Location = New Point(pnlLeft.Width + pnlLeft.Location.X, 0)
                    pnlTasks.Size = New Size(pnlScheduled.Width - pnlLeft.Width, 4900)
                End If


            Catch ex As Exception
                erMsg = ex.Message
            Finally
                pe.Dispose()
            End Try
            If erMsg <> "" Then
                Return False
            End If
            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try

    End Function

    ''' <summary>
    ''' Lays the selected date's all-day tasks out as 100x75 tiles in rows 77 px apart from y=1,
    ''' with xUtan tiles per row. It then sizes pnlAllDay to fit and moves pnlScheduled below it.
    ''' Example: pnlAllDay 350 wide gives xUtan = 346 \ 100 = 3, so the fourth task wraps to X=3,
    ''' Y=78.
    ''' </summary>
    Private Function DrawAllDayTasks(g As Graphics, ByRef erMsg As String) As Boolean

        Const MethodName As String = NameOf(DrawAllDayTasks)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Daily Tasks", New Object() {g, erMsg}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()

        Try
            Try
                Dim selectedDate As Date = GetSelectedDate()
                Dim list3 As List(Of Task) = mTaskList.FindAll(Function(c) c.AllDay AndAlso c.PlannedTime = selectedDate)
                Dim xUtan As Integer = 0
                Dim count As Integer = 1
                Dim row As Integer = 1
                xUtan = (pnlAllDay.Width - 4) \ 100
                For Each tsk As Task In list3
                    ' If the panel is narrower than 104 px, xUtan is 0 and every task, including
                    ' the first, starts a new row.
                    If count > xUtan Then
                        row += 77
                        count = 1
                    End If
                    Dim xlet As Integer = ((count - 1) * 100) + 3
                    If xlet = 0 Then xlet = 3
                    tsk.Rec = New Rectangle(New Point(xlet, row), New Size(100, 75))
                    ' Stops at the first tile that fails to draw and passes its error back in
                    ' erMsg.
                    If tsk.DrawRectangle(g, erMsg) = False Then
                        Return False
                    End If
                    count += 1
                Next
                ' row is the top of the last row used, so one row or no tasks gives height 78.
                ' Otherwise one tile height is added. Example: four tasks at three per row leave
                ' row at 78, giving 155, and pnlAllDay becomes 157 tall.
                If row = 1 Then
                    row = 78
                Else
                    row = row + 77
                End If
                pnlAllDay.Size = New Size(pnlAllDay.Width, row + 2)
                pnlScheduled.Location = New Point(pnlScheduled.Location.X, pnlAllDay.Location.Y + row + 5)
                pnlScheduled.Height = Me.Height - 80 - Me.pnlAllDay.Height
                ' In admin view, visible only when the user is also an admin, pnlScheduled gives
                ' up 10 more px and the admin label and combo are shown.
                If bShowAdminView = True AndAlso mUserIsAdmin = True Then
                    pnlScheduled.Height = Me.Height - 80 - Me.pnlAllDay.Height - 10
                    Me.lblAdminView.Visible = True
                    Me.cboAdminView.Visible = True
                End If

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try

    End Function

#End Region 'Methods

End Class
