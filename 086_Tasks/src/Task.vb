' Holds one task record for a planner view: it is filled from a DataRow, drawn as a coloured block
' into a rectangle the caller assigns, and written back through the SaveTask stored procedure.
' Save stamps the completer, advances the next display date of a recurring non-daily task, sends
' every field as the parameters GetParams builds, reads a new ID from the last output parameter,
' and then rewrites the employee links keyed by that ID. Unset dates hold the sentinel dNull
' returns for Nothing, and times of day are kept on 1 January 2000 for end-only times and planned
' slots. The timed methods share one frame: MethodTimeLogger records entry and elapsed time under
' timerSection, an inner Try turns errors into an erMsg text and a False result, and an outer
' Catch logs the fault and rethrows.
Imports System.Data.OleDb
Imports CaliberData.Data
Imports AlmeVo.BuildParam
Imports AlmeVo.Globals
Imports LoggingService
Imports SharedObjects.Globals
Imports StaticObjects.Data

Public Class Task
#Region "Properties"
    Public Property TaskID As Integer
        Get
            Return mTaskID
        End Get
        Set(value As Integer)
            mTaskID = value
        End Set
    End Property
    Public Property TaskName As String
        Get
            Return mTaskName
        End Get
        Set(value As String)
            mTaskName = value
        End Set
    End Property
    Public Property TaskDesc As String
        Get
            Return mTaskDesc
        End Get
        Set(value As String)
            mTaskDesc = value
        End Set
    End Property
    ''' <summary>
    ''' Supplies the colours DrawRectangle uses and the TypeID GetParams sends; only the DataRow
    ''' constructor sets it, so a task made otherwise needs it assigned before it is saved or drawn
    ''' as a non-ghost.
    ''' </summary>
    Public Property TaskType As TaskType
        Get
            Return mType
        End Get
        Set(value As TaskType)
            mType = value
        End Set
    End Property
    Public Property IsRecurring As Boolean
        Get
            Return mIsRecurring
        End Get
        Set(value As Boolean)
            mIsRecurring = value
        End Set
    End Property
    Public Property StartDate As Date
        Get
            Return mStartDate
        End Get
        Set(value As Date)
            mStartDate = value
        End Set
    End Property
    Public Property EndDate As Date
        Get
            Return mEndDate
        End Get
        Set(value As Date)
            mEndDate = value
        End Set
    End Property
    Public Property AllDay As Boolean
        Get
            Return mIsAllDay
        End Get
        Set(value As Boolean)
            mIsAllDay = value
        End Set
    End Property
    ''' <summary>
    ''' Loaded from and saved to the ActiveDays column as a string; the default holds seven '1'
    ''' characters and nothing in this class reads it further.
    ''' </summary>
    Public Property ActiveDays As String
        Get
            Return mActiveDays
        End Get
        Set(value As String)
            mActiveDays = value
        End Set
    End Property
    Public Property GeneratePopup As Boolean
        Get
            Return mGeneratePopup
        End Get
        Set(value As Boolean)
            mGeneratePopup = value
        End Set
    End Property
    Public Property Source As Integer
        Get
            Return mSource
        End Get
        Set(value As Integer)
            mSource = value
        End Set
    End Property
    Public Property RefType As Integer
        Get
            Return mRefType
        End Get
        Set(value As Integer)
            mRefType = value
        End Set
    End Property
    Public Property RefID As Integer
        Get
            Return mRefID
        End Get
        Set(value As Integer)
            mRefID = value
        End Set
    End Property
    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property
    Public ReadOnly Property CreatedByID As Integer
        Get
            Return mCreatedByID
        End Get
    End Property
    ''' <summary>
    ''' Looks the creator up when the ID is zero or no usable name was loaded, passing
    ''' mCreatedByName ByRef so the found name is kept for later reads. An ID of zero yields a fixed
    ''' name without a query, and because the condition stays true for that ID the call repeats on
    ''' every read. A lookup with no row leaves "Unknown" in the field, since GetEmployeeName
    ''' presets an empty name to that; a failed lookup returns "Unknown".
    ''' </summary>
    Public ReadOnly Property CreatedByName As String
        Get
            If mCreatedByID = 0 Or mCreatedByName = "" Or mCreatedByName = " " Then
                Dim err As String = ""

                If Not GetEmployeeName(mCreatedByID, mCreatedByName, err) Then
                    Return "Unknown"
                End If
            End If

            Return mCreatedByName
        End Get
    End Property
    ''' <summary>
    ''' Keeps nothing between reads: each read with a positive CompletedBy runs a fresh lookup into
    ''' a local. It returns "" when no one completed the task, "ERROR" when the lookup fails, and
    ''' "Unknown" when no employee row comes back.
    ''' </summary>
    Public ReadOnly Property CompletedByName As String
        Get
            If mCompletedBy > 0 Then
                Dim err As String = ""
                Dim sName As String = ""

                If Not GetEmployeeName(mCompletedBy, sName, err) Then
                    Return "ERROR"
                Else
                    Return sName
                End If
            End If

            Return ""
        End Get
    End Property
    Public Property IsDeleted As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(value As Boolean)
            mIsDeleted = value
        End Set
    End Property
    Public Property TemplateTaskID As Integer
        Get
            Return mTemplateTaskID
        End Get
        Set(value As Integer)
            mTemplateTaskID = value
        End Set
    End Property
    Public Property LastGenerated As Date
        Get
            Return mLastGenerated
        End Get
        Set(value As Date)
            mLastGenerated = value
        End Set
    End Property
    ''' <summary>
    ''' Also written by the Status setter from the status's IsCompleting flag, and by the
    ''' IsCompleted column after the status in the DataRow constructor; whichever is set last wins.
    ''' </summary>
    Public Property IsCompleted As Boolean
        Get
            Return mCompleted
        End Get
        Set(value As Boolean)
            mCompleted = value
        End Set
    End Property
    Public Property CompletedDate As Date
        Get
            Return mCompletedDate
        End Get
        Set(value As Date)
            mCompletedDate = value
        End Set
    End Property
    ''' <summary>
    ''' Zero means no completer yet; when the task is completed, Save fills it with the current user
    ''' and sets the completion date.
    ''' </summary>
    Public Property CompletedBy As Integer
        Get
            Return mCompletedBy
        End Get
        Set(value As Integer)
            mCompletedBy = value
        End Set
    End Property

    ''' <summary>
    ''' Reloads whenever the list is Nothing or empty, so a task with no links queries the database
    ''' on every read. LoadLinks appends to the existing list, skipping IDs already present.
    ''' </summary>
    Private Property LinkedEmployees As List(Of Integer)
        Get
            If mLinkedEmployeeIDs Is Nothing Then
                LoadLinks()
            ElseIf mLinkedEmployeeIDs.Count = 0 Then
                LoadLinks()
            End If

            Return mLinkedEmployeeIDs
        End Get
        Set(value As List(Of Integer))
            mLinkedEmployeeIDs = value
        End Set
    End Property

    Public Property IsSelected As Boolean
        Get
            Return bSelected
        End Get
        Set(value As Boolean)
            bSelected = value
        End Set
    End Property
    Public Property IsHover As Boolean
        Get
            Return bHover
        End Get
        Set(value As Boolean)
            bHover = value
        End Set
    End Property
    Public Property IsPlotted As Boolean
        Get
            Return bPlotted
        End Get
        Set(value As Boolean)
            bPlotted = value
        End Set
    End Property
    ''' <summary>
    ''' The block the caller lays out for the task; DrawRectangle fills, frames and writes into it,
    ''' so it must be set before drawing.
    ''' </summary>
    Public Property Rec As Rectangle
        Get
            Return mRec
        End Get
        Set(value As Rectangle)
            mRec = value
        End Set
    End Property
    ''' <summary>
    ''' Height in 15-minute slots. A 9:00 to 10:40 task is 100 minutes, 100 / 15 = 6.67, which the
    ''' Integer return rounds to 7. Abs gives the same height if the end is before the start. A task
    ''' with only a start takes one slot. Only the times of day count, as in the block the viewer
    ''' draws: the end may carry only a time (on 1 January 2000) or a later day.
    ''' </summary>
    Public ReadOnly Property HowTall As Integer
        Get
            ' Both dates are compared with the sentinel dNull returns for Nothing, which marks an
            ' unset date throughout this class.
            If mEndDate > dNull(Nothing) Then
                Return Math.Abs((mEndDate.TimeOfDay - mStartDate.TimeOfDay).TotalMinutes / 15)
            ElseIf mStartDate > dNull(Nothing) Then
                Return 1
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gives the task name, so anything that formats the task as text shows its name; a task with
    ''' no name gives the empty string the field starts with.
    ''' </summary>
    Public Overrides Function [ToString]() As String
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), Task.timerSection, False)
        Dim stpW As New Stopwatch()
        stpW.Start()

        Try
            Return mTaskName
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)

            Throw
        Finally
            stpW.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpW.ElapsedMilliseconds, Task.timerSection)
        End Try
    End Function

    ''' <summary>
    ''' Strips the time so tasks on the same day compare equal; ScheduledDate and an all-day
    ''' PlannedTime use it.
    ''' </summary>
    Public ReadOnly Property JustStartDate() As Date
        Get
            Return New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day)
        End Get
    End Property
    Public ReadOnly Property JustEndDate() As Date
        Get
            Return New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day)
        End Get
    End Property

    ''' <summary>
    ''' Stored for callers only; nothing in this class reads it.
    ''' </summary>
    Public Property LargestCount As Integer
        Get
            Return mLargestCount
        End Get
        Set(value As Integer)
            mLargestCount = value
        End Set
    End Property

    Public Property Status As TaskStatus
        Get
            Return mStatus
        End Get
        Set(value As TaskStatus)
            mStatus = value

            If mStatus IsNot Nothing Then
                mStatusID = mStatus.ID
                mCompleted = mStatus.IsCompleting
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set only through the Boolean constructor; a ghost is drawn as a plain blue block with no
    ''' text and needs no TaskType.
    ''' </summary>
    Public ReadOnly Property GhostTask As Boolean
        Get
            Return mGhostTask
        End Get
    End Property

    Public Property UntilCompleted As Boolean
        Get
            Return mUntilCompleted
        End Get
        Set(value As Boolean)
            mUntilCompleted = value
        End Set
    End Property
    Public Property DaySelection As Enums.DaySelection
        Get
            Return mDaySelection
        End Get
        Set(value As Enums.DaySelection)
            mDaySelection = value
        End Set
    End Property
    ''' <summary>
    ''' The next day a recurring task is due to show; CalculateNextDisplayDate moves it forward
    ''' during Save once that day has arrived.
    ''' </summary>
    Public Property NextDisplayDate As Date
        Get
            Return mNextDisplayDate
        End Get
        Set(value As Date)
            mNextDisplayDate = value
        End Set
    End Property
    Public Property DisplayStart As Date
        Get
            Return mDisplayStart
        End Get
        Set(value As Date)
            mDisplayStart = value
        End Set
    End Property
    Public Property DisplayEnd As Date
        Get
            Return mDisplayEnd
        End Get
        Set(value As Date)
            mDisplayEnd = value
        End Set
    End Property
    Public Property Frequency As Enums.Frequency
        Get
            Return mFrequency
        End Get
        Set(value As Enums.Frequency)
            mFrequency = value
        End Set
    End Property

    ''' <summary>
    ''' The 2 January 2000 bound separates real dates from end values that carry only a time on 1
    ''' January 2000. Example: an end of 1 January 2000 10:40 gives HasEndTime True and HasEndDate
    ''' False; an end of exactly midnight on 2 January 2000, or exactly 1 January 2000, gives False
    ''' for both.
    ''' </summary>
    Public ReadOnly Property HasEndDate As Boolean
        Get
            Return mEndDate > New Date(2000, 1, 2)
        End Get
    End Property
    Public ReadOnly Property HasEndTime As Boolean
        Get
            Return mEndDate > New Date(2000, 1, 1) And mEndDate < New Date(2000, 1, 2)
        End Get
    End Property
    ''' <summary>
    ''' The slot a task is planned in: an all-day task's day; a timed task's time of day on the
    ''' fixed date 1 January 2000 that the viewer's time slots (TimePos.PosTime) carry.
    ''' </summary>
    Public ReadOnly Property PlannedTime As Date
        Get
            If mIsAllDay Then Return JustStartDate
            Return New Date(2000, 1, 1, mStartDate.Hour, mStartDate.Minute, 0)
        End Get
    End Property
    ''' <summary>The day the task is scheduled on, without its time.</summary>
    Public ReadOnly Property ScheduledDate As Date
        Get
            Return JustStartDate
        End Get
    End Property

#End Region
#Region "Constructors"
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Builds a placeholder with no type or data, which DrawRectangle paints in DodgerBlue without
    ''' text.
    ''' </summary>
    Public Sub New(bGhostTask As Boolean)
        mGhostTask = bGhostTask
    End Sub
    ''' <summary>
    ''' Each column is optional: a missing column leaves the field at its declared default, so rows
    ''' from queries with fewer columns still load. Some column names differ from the properties:
    ''' TaskIsDeleted feeds IsDeleted and DateCompleted feeds CompletedDate.
    ''' </summary>
    Public Sub New(dr As DataRow)
        If dr.Table.Columns.Contains("TaskID") Then
            mTaskID = iNull(dr("TaskID"))
        End If
        If dr.Table.Columns.Contains("TaskName") Then
            mTaskName = sNull(dr("TaskName"))
        End If
        If dr.Table.Columns.Contains("TaskDesc") Then
            mTaskDesc = sNull(dr("TaskDesc"))
        End If
        If dr.Table.Columns.Contains("IsRecurring") Then
            mIsRecurring = bNull(dr("IsRecurring"))
        End If
        If dr.Table.Columns.Contains("StartDate") Then
            mStartDate = dNull(dr("StartDate"))
        End If
        If dr.Table.Columns.Contains("EndDate") Then
            mEndDate = dNull(dr("EndDate"))
        End If
        If dr.Table.Columns.Contains("AllDay") Then
            mIsAllDay = bNull(dr("AllDay"))
        End If
        If dr.Table.Columns.Contains("ActiveDays") Then
            mActiveDays = sNull(dr("ActiveDays"))
        End If
        If dr.Table.Columns.Contains("GeneratePopup") Then
            mGeneratePopup = bNull(dr("GeneratePopup"))
        End If
        If dr.Table.Columns.Contains("Source") Then
            mSource = iNull(dr("Source"))
        End If
        If dr.Table.Columns.Contains("RefType") Then
            mRefType = iNull(dr("RefType"))
        End If
        If dr.Table.Columns.Contains("RefID") Then
            mRefID = iNull(dr("RefID"))
        End If
        If dr.Table.Columns.Contains("ClientID") Then
            mClientID = iNull(dr("ClientID"))
        End If
        If dr.Table.Columns.Contains("CreatedByID") Then
            mCreatedByID = iNull(dr("CreatedByID"))
        End If
        If dr.Table.Columns.Contains("CreatedByName") Then
            mCreatedByName = sNull(dr("CreatedByName"))
        End If
        If dr.Table.Columns.Contains("TaskIsDeleted") Then
            mIsDeleted = bNull(dr("TaskIsDeleted"))
        End If
        If dr.Table.Columns.Contains("TemplateTaskID") Then
            mTemplateTaskID = iNull(dr("TemplateTaskID"))
        End If
        If dr.Table.Columns.Contains("LastGenerated") Then
            mLastGenerated = dNull(dr("LastGenerated"))
        End If

        If dr.Table.Columns.Contains("TaskStatusID") Then
            mStatusID = iNull(dr("TaskStatusID"))
        End If
        If dr.Table.Columns.Contains("NextDisplayDate") Then
            mNextDisplayDate = dNull(dr("NextDisplayDate"))
        End If
        If dr.Table.Columns.Contains("DaySelection") Then
            ' The integer column is assigned straight to the enum; Frequency below is read the
            ' same way.
            mDaySelection = iNull(dr("DaySelection"))
        End If
        If dr.Table.Columns.Contains("DateCompleted") Then
            mCompletedDate = dNull(dr("DateCompleted"))
        End If
        If dr.Table.Columns.Contains("DisplayStart") Then
            mDisplayStart = dNull(dr("DisplayStart"))
        End If
        If dr.Table.Columns.Contains("DisplayEnd") Then
            mDisplayEnd = dNull(dr("DisplayEnd"))
        End If
        If dr.Table.Columns.Contains("Frequency") Then
            mFrequency = iNull(dr("Frequency"))
        End If
        If dr.Table.Columns.Contains("UntilCompleted") Then
            mUntilCompleted = bNull(dr("UntilCompleted"))
        End If

        ' The type is always built from this same row, whatever columns it has.
        mType = New TaskType(dr)

        ' A status object is made only for a positive status ID. The Status setter then sets the
        ' completed flag from the status, and the IsCompleted column read next overrides it when
        ' present.
        If mStatusID > 0 Then
            Status = New TaskStatus(dr)
        End If
        If dr.Table.Columns.Contains("IsCompleted") Then
            mCompleted = bNull(dr("IsCompleted"))
        End If
        If dr.Table.Columns.Contains("CompletedBy") Then
            mCompletedBy = iNull(dr("CompletedBy"))
        End If
    End Sub
#End Region
#Region "Methods"
    ''' <summary>
    ''' Paints the task into Rec: background, frame, then the name and description for non-ghosts.
    ''' The result is read from erMsg after the Finally, so it is False whenever erMsg is not empty
    ''' at the end, including a message the caller passed in. Every pen, brush, font and format made
    ''' here is disposed in the Finally.
    ''' </summary>
    Public Function DrawRectangle(g As Graphics, ByRef erMsg As String) As Boolean
        Dim checkRectanglePen As Pen = New Pen(Color.Black)
        Dim BackgroundBrush As Brush
        Dim backColor As Color
        Dim nameBrush As Brush
        Dim textBrush As Brush
        Dim taskNameFont = New Font("Arial", 8, FontStyle.Bold)
        Dim taskDescFont = New Font("Arial", 8)
        Dim stringFormatting As StringFormat = Nothing

        Try
            ' Ghost tasks skip the TaskType colours, so a ghost works with mType Nothing and its
            ' name and text brushes stay Nothing.
            If Not mGhostTask Then
                ' An override colour wins when it differs from the default Color value that
                ' Nothing converts to; otherwise the type's own colour is used. The name and text
                ' colours below follow the same rule.
                If mType.OverrideBackgroundColor <> Nothing Then
                    backColor = mType.OverrideBackgroundColor
                Else
                    backColor = mType.BackgroundColor
                End If

                If mType.OverrideNameColor <> Nothing Then
                    nameBrush = New SolidBrush(mType.OverrideNameColor)
                Else
                    nameBrush = New SolidBrush(mType.NameColor)
                End If

                If mType.OverrideTextColor <> Nothing Then
                    textBrush = New SolidBrush(mType.OverrideTextColor)
                Else
                    textBrush = New SolidBrush(mType.TextColor)
                End If
            End If

            ' Opacity follows the interaction state: a selected task is fully opaque at 255, a
            ' hovered one drops to 150 and an idle one to 200, so hovering makes the block more
            ' see-through. Example: an idle task with background (200, 50, 0) is filled with ARGB
            ' (200, 200, 50, 0).
            Dim alpha As Integer = 255
            If Not bSelected Then
                If Not bHover Then
                    alpha = 200
                Else
                    alpha = 150
                End If
            End If
            If Not mGhostTask Then
                BackgroundBrush = New SolidBrush(Color.FromArgb(alpha, backColor))
            Else
                ' Ghost blocks ignore alpha and selection for their fill.
                BackgroundBrush = New SolidBrush(Color.DodgerBlue)
            End If

            ' Long names and descriptions are cut at a word with an ellipsis, and NoClip lets
            ' glyphs draw past the layout box.
            stringFormatting = New StringFormat(StringFormat.GenericDefault)
            stringFormatting.Trimming = StringTrimming.EllipsisWord
            stringFormatting.FormatFlags = stringFormatting.FormatFlags Or StringFormatFlags.NoClip

            g.FillRectangle(BackgroundBrush, mRec)

            ' The name line is a 15-pixel strip inset 2 pixels from the top and sides; the
            ' description starts just under it and is 34 pixels shorter than the block. Example:
            ' Rec at (10, 20) sized 100 x 60 gives a name block at (12, 22) of 96 x 15 and a
            ' description block at (12, 37) of 96 x 26.
            Dim nameBlock As Rectangle = New Rectangle(New Point(mRec.Location.X + 2, mRec.Location.Y + 2), New Size(mRec.Size.Width - 4, 15))
            Dim descBlock As Rectangle = New Rectangle(New Point(mRec.X + 2, mRec.Y + 2 + 15), New Size(mRec.Size.Width - 4, mRec.Size.Height - 4 - 30))


            If bSelected Then
                'make the rectangle outline color opposite the background color
                If Not mGhostTask Then
                    ' The outline is the fill's RGB inverse so it stands out. Example: background
                    ' (200, 50, 0) gives a pen of (55, 205, 255). A 3-pixel frame is drawn 2
                    ' pixels inside the block, then the pen becomes 1 pixel wide for the outer
                    ' edge drawn below.
                    Dim penColor As Color = Color.FromArgb((255 - backColor.R), (255 - backColor.G), (255 - backColor.B))
                    checkRectanglePen.Dispose()
                    checkRectanglePen = New Pen(penColor, 3)
                    g.DrawRectangle(checkRectanglePen, New Rectangle(New Point(mRec.Location.X + 2, mRec.Location.Y + 2), New Size(mRec.Size.Width - 4, mRec.Size.Height - 4)))
                    checkRectanglePen.Dispose()
                    checkRectanglePen = New Pen(penColor, 1)
                Else
                    checkRectanglePen.Dispose()
                    ' A selected ghost gets only a 1-pixel DeepSkyBlue outline; an unselected task
                    ' of either kind keeps the black pen made at the start.
                    checkRectanglePen = New Pen(Color.DeepSkyBlue)
                End If
            End If

            g.DrawRectangle(checkRectanglePen, mRec)

            If Not mGhostTask Then
                Dim showStatus As String = ""
                ' A positive status ID adds its name in brackets directly before the task name,
                ' with no space, as in "(Open)Call back".
                If mStatus IsNot Nothing Then
                    If mStatus.ID > 0 Then
                        showStatus = "(" & mStatus.Name & ")"
                    End If
                End If

                g.DrawString(showStatus & mTaskName, taskNameFont, nameBrush, nameBlock, stringFormatting)
                g.DrawString(mTaskDesc, taskDescFont, textBrush, descBlock, stringFormatting)
            End If
        Catch ex As Exception
            ' The full exception text, stack included, becomes the message, and the Finally still
            ' disposes whatever was created.
            erMsg = ex.ToString
        Finally
            checkRectanglePen.Dispose()
            taskNameFont.Dispose()
            taskDescFont.Dispose()
            If BackgroundBrush IsNot Nothing Then BackgroundBrush.Dispose()
            If nameBrush IsNot Nothing Then nameBrush.Dispose()
            If textBrush IsNot Nothing Then textBrush.Dispose()
            If stringFormatting IsNot Nothing Then stringFormatting.Dispose()
        End Try

        If erMsg <> "" Then
            Return False
        Else : Return True
        End If
    End Function
    ''' <summary>
    ''' Writes the task and then its employee links, returning False with erMsg set on the first
    ''' failed step and skipping the later ones. When SaveTask succeeds but the links fail, the task
    ''' is already stored and its ID already filled in.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), Task.timerSection, New Object() {erMsg}, False)
        Dim stpW As New Stopwatch()
        stpW.Start()

        Try
            Try
                ' Marking a task completed without a completer stamps the current user and the
                ' current time to the minute, seconds zero; a completer already set keeps its
                ' date.
                If mCompleted And mCompletedBy = 0 Then
                    mCompletedBy = gUsr.RefID
                    mCompletedDate = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, Date.Now.Hour, Date.Now.Minute, 0)
                End If

                ' Recurring tasks other than daily move their next display date before the
                ' parameters are built, so the saved row carries the new date and, for some day
                ' selections, an adjusted start date. A failure there stops the save before the
                ' database is touched.
                If mFrequency <> Enums.Frequency.Daily And mIsRecurring Then
                    If Not CalculateNextDisplayDate(erMsg) Then
                        Return False
                    End If
                End If

                Dim objData As New CaliberData.Data
                Dim params() As OleDbParameter = GetParams()

                If Not objData.ExecuteSP("[SaveTask]", params, erMsg) Then
                    Return False
                End If

                ' Only a new task reads @NewID, the last parameter GetParams builds; an existing
                ' task keeps its ID.
                If mTaskID = 0 Then
                    mTaskID = iNull(params(params.Length - 1).Value)
                End If

                ' Links are written after the ID is known, since they are keyed by it.
                If Not SaveLinks(erMsg) Then
                    Return False
                End If
            Catch ex As Exception
                erMsg = ex.ToString
                Return False
            End Try

            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)

            Throw
        Finally
            stpW.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpW.ElapsedMilliseconds, Task.timerSection)
        End Try
    End Function
    Private Function SaveLinks(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), Task.timerSection, New Object() {erMsg}, False)
        Dim stpW As New Stopwatch()
        stpW.Start()

        Try
            Try
                ' An unsaved task has nothing to link, so the method returns True without a query.
                If mTaskID <> 0 Then
                    If mLinkedEmployeeIDs Is Nothing Then LoadLinks()
                    Dim objData = New CaliberData.Data
                    ' All links for the task are removed and then recreated from the list, so the
                    ' list replaces what was stored; a deleted task ends with no links.
                    Dim sSQL As String = "EXEC [DeleteTaskEmployeeLinks] " & iNull(mTaskID, 1)
                    If Not objData.ExecuteSQL(sSQL, erMsg) Then
                        Return False
                    End If

                    If Not mIsDeleted Then
                        ' A list that was never loaded is read before the delete above, so earlier
                        ' links are written back. The saving user is always added to the list, so it
                        ' keeps that ID after the save.
                        If Not mLinkedEmployeeIDs.Contains(gUsr.RefID) Then
                            mLinkedEmployeeIDs.Add(gUsr.RefID)
                        End If

                        ' Each link is its own call; on the first failure the loop returns False
                        ' and the links already created stay.
                        For Each iID In mLinkedEmployeeIDs
                            sSQL = "EXEC [CreateTaskEmployeeLink] " & iNull(mTaskID, 1) & ", " & iNull(iID, 1)
                            If Not objData.ExecuteSQL(sSQL, erMsg) Then
                                Return False
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
                ' Only the message text is kept here, while Save keeps the full exception text.
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)

            Throw
        Finally
            stpW.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpW.ElapsedMilliseconds, Task.timerSection)
        End Try
    End Function
    Private Function GetParams() As OleDbParameter()
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), Task.timerSection, False)
        Dim stpW As New Stopwatch()
        stpW.Start()

        Try
            Dim params As New ArrayList
            params.Add(BuildParam(OleDbType.Integer, mTaskID, "@TaskID"))
            params.Add(BuildParam(OleDbType.VarChar, mTaskName, "@TaskName"))
            params.Add(BuildParam(OleDbType.VarChar, mTaskDesc, "@TaskDesc"))
            params.Add(BuildParam(OleDbType.Integer, mType.TypeID, "@TypeID"))
            params.Add(BuildParam(OleDbType.Boolean, mIsRecurring, "@IsRecurring"))
            params.Add(BuildParam(OleDbType.Date, mStartDate, "@StartDate"))
            params.Add(BuildParam(OleDbType.Date, mEndDate, "@EndDate"))
            params.Add(BuildParam(OleDbType.Boolean, mIsAllDay, "@AllDay"))
            params.Add(BuildParam(OleDbType.VarChar, mActiveDays, "@ActiveDays"))
            params.Add(BuildParam(OleDbType.Boolean, mGeneratePopup, "@GeneratePopup"))
            params.Add(BuildParam(OleDbType.Integer, mSource, "@Source"))
            params.Add(BuildParam(OleDbType.Integer, mRefType, "@RefType"))
            params.Add(BuildParam(OleDbType.Integer, mRefID, "@RefID"))
            params.Add(BuildParam(OleDbType.Integer, mClientID, "@ClientID"))
            params.Add(BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"))
            params.Add(BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted"))
            params.Add(BuildParam(OleDbType.Integer, mTemplateTaskID, "@TemplateTaskID"))
            params.Add(BuildParam(OleDbType.Date, mLastGenerated, "@LastGenerated"))
            params.Add(BuildParam(OleDbType.Boolean, mCompleted, "@IsCompleted"))
            params.Add(BuildParam(OleDbType.Integer, mCompletedBy, "@CompletedBy"))
            params.Add(BuildParam(OleDbType.Date, dNull(mCompletedDate), "@DateCompleted"))
            params.Add(BuildParam(OleDbType.Boolean, mUntilCompleted, "@UntilCompleted"))
            params.Add(BuildParam(OleDbType.Integer, mStatusID, "@StatusID"))
            params.Add(BuildParam(OleDbType.Integer, mDaySelection, "@DaySelection"))
            params.Add(BuildParam(OleDbType.Date, mNextDisplayDate, "@NextDisplayDate"))
            params.Add(BuildParam(OleDbType.Date, dNull(mDisplayStart), "@DisplayStart"))
            params.Add(BuildParam(OleDbType.Date, dNull(mDisplayEnd), "@DisplayEnd"))
            params.Add(BuildParam(OleDbType.Integer, mFrequency, "@Frequency"))
            params.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

            ' ToArray with the element type gives an array typed as OleDbParameter rather than
            ' Object.
            GetParams = params.ToArray(GetType(OleDbParameter))
            Return GetParams
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)

            Throw
        Finally
            stpW.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpW.ElapsedMilliseconds, Task.timerSection)
        End Try
    End Function
    ''' <summary>
    ''' Fills sName with the employee's name for the given ID and returns True, or returns False
    ''' with erMsg set. An ID of zero gives a fixed name without a query. For other IDs an empty
    ''' sName is preset to "Unknown", so a query with no rows leaves "Unknown", while a non-empty
    ''' sName passed in is kept. Only the first row's Name is used.
    ''' </summary>
    Private Function GetEmployeeName(iUserID As Integer, ByRef sName As String, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), Task.timerSection, New Object() {iUserID, sName, erMsg}, False)
        Dim stpW As New Stopwatch()
        stpW.Start()

        Try
            Try
                If iUserID <> 0 Then
                    If sName = "" Then sName = "Unknown"
                    Dim objData As New CaliberData.Data
                    Dim ds As New DataSet
                    Dim sSQL As String = "EXEC [GetEmployeeName] " & iNull(iUserID, 1)

                    If Not objData.SelectFillDataset(sSQL, "emp", ds, erMsg) Then
                        Return False
                    End If

                    For Each dr As DataRow In ds.Tables("emp").Rows
                        sName = sNull(dr.Item("Name"))
                        Exit For
                    Next
                Else
                    sName = "Caliber"
                    ' Exit Try leaves the inner block and falls through to Return True.
                    Exit Try
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)

            Throw
        Finally
            stpW.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpW.ElapsedMilliseconds, Task.timerSection)
        End Try
    End Function
    ''' <summary>
    ''' Fills mLinkedEmployeeIDs from GetTaskLinkedEmployees, creating it first so callers always
    ''' get a list. Nothing is cleared first and IDs already present are skipped, so a reload only
    ''' adds. A failed query or exception is shown to the user in a message box and swallowed,
    ''' leaving the list as it was, so a caller cannot tell a failure from a task with no links.
    ''' </summary>
    Private Sub LoadLinks()
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), Task.timerSection, False)
        Dim stpW As New Stopwatch()
        stpW.Start()

        Try
            Try
                If mLinkedEmployeeIDs Is Nothing Then mLinkedEmployeeIDs = New List(Of Integer)

                ' An Integer compared with Nothing is compared with zero, so an unsaved task gets
                ' an empty list without a query.
                If mTaskID <> Nothing Then
                    Dim objData As New CaliberData.Data
                    Dim ds As New DataSet
                    Dim err = ""
                    Dim sSQL As String = "EXEC [GetTaskLinkedEmployees] " & iNull(mTaskID, 1)

                    If Not objData.SelectFillDataset(sSQL, "IDs", ds, err) Then
                        MsgBox(err, vbExclamation, gBrandName)
                        Exit Sub
                    End If

                    For Each dr As DataRow In ds.Tables("IDs").Rows
                        If Not mLinkedEmployeeIDs.Contains(iNull(dr("EmployeeID"))) Then
                            mLinkedEmployeeIDs.Add(iNull(dr("EmployeeID")))
                        End If
                    Next
                End If
            Catch ex As Exception
                MsgBox(ex.Message, vbExclamation, gBrandName)
                Exit Try
            End Try

            Exit Sub
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)

            Throw
        Finally
            stpW.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpW.ElapsedMilliseconds, Task.timerSection)
        End Try
    End Sub
    ''' <summary>
    ''' Steps d one day at a time, forward when bAdd is True and back otherwise, until it falls on
    ''' the given weekday; a date already on that day is unchanged, and at most six steps are taken.
    ''' Example: a Saturday with Friday and bAdd False moves back one day.
    ''' </summary>
    Private Function ChangeDay(bAdd As Boolean, day As DayOfWeek, ByRef d As Date, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), Task.timerSection, New Object() {bAdd, day, d, erMsg}, False)
        Dim stpW As New Stopwatch()
        stpW.Start()

        Try
            Try
                Dim iAmount As Integer = 1
                If Not bAdd Then iAmount = -1

                While d.DayOfWeek <> day
                    d = DateAdd(DateInterval.Day, iAmount, d)
                End While
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)

            Throw
        Finally
            stpW.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpW.ElapsedMilliseconds, Task.timerSection)
        End Try
    End Function
    ''' <summary>
    ''' Moves sDate to the first working day of its month, keeping hour and minute and zeroing
    ''' seconds. A 1st on a weekend moves forward to the Monday: a Saturday 1st becomes the 3rd, a
    ''' Sunday 1st the 2nd.
    ''' </summary>
    Private Function SetToFirstWeekDay(ByRef sDate As Date, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), Task.timerSection, New Object() {sDate, erMsg}, False)
        Dim stpW As New Stopwatch()
        stpW.Start()

        Try
            Try
                sDate = New Date(sDate.Year, sDate.Month, 1, sDate.Hour, sDate.Minute, 0)
                If sDate.DayOfWeek = DayOfWeek.Saturday Or sDate.DayOfWeek = DayOfWeek.Sunday Then
                    If Not ChangeDay(True, DayOfWeek.Monday, sDate, erMsg) Then Return False
                End If
            Catch ex As Exception
                erMsg = ex.ToString
                Return False
            End Try

            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)

            Throw
        Finally
            stpW.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpW.ElapsedMilliseconds, Task.timerSection)
        End Try
    End Function
    ''' <summary>
    ''' Moves sDate to the last working day of its month, keeping hour and minute and zeroing
    ''' seconds. A last day on a weekend moves back to the Friday: a Sunday 31st becomes the 29th, a
    ''' Saturday 30th the 29th.
    ''' </summary>
    Private Function SetToLastWeekDay(ByRef sDate As Date, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), Task.timerSection, New Object() {sDate, erMsg}, False)
        Dim stpW As New Stopwatch()
        stpW.Start()

        Try
            Try
                sDate = New Date(sDate.Year, sDate.Month, Date.DaysInMonth(sDate.Year, sDate.Month), sDate.Hour, sDate.Minute, 0)
                If sDate.DayOfWeek = DayOfWeek.Saturday Or sDate.DayOfWeek = DayOfWeek.Sunday Then
                    If Not ChangeDay(False, DayOfWeek.Friday, sDate, erMsg) Then Return False
                End If
            Catch ex As Exception
                erMsg = ex.ToString
                Return False
            End Try

            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)

            Throw
        Finally
            stpW.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpW.ElapsedMilliseconds, Task.timerSection)
        End Try
    End Function
    ''' <summary>
    ''' Advances the next display date by one period of the task's frequency once that day has
    ''' arrived, then applies the day selection to both the next display date and the start date.
    ''' Returns True when nothing changes as well as after a change.
    ''' </summary>
    Private Function CalculateNextDisplayDate(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), Task.timerSection, New Object() {erMsg}, False)
        Dim stpW As New Stopwatch()
        stpW.Start()

        Try
            Try
                ' Only the date parts are compared, so a next display date later today counts as
                ' arrived. The date moves one period per call, so one several periods behind needs
                ' several saves to catch up. Example: weekly, next display on the 10th, saved on
                ' the 12th, moves to the 17th; saved on the 9th, it stays.
                Dim dDate As Date = New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day)
                Dim d As Date = New Date(mNextDisplayDate.Year, mNextDisplayDate.Month, mNextDisplayDate.Day)

                If dDate >= d And mFrequency <> Enums.Frequency.Daily Then
                    ' An unset next display date is replaced by the start date, so the first step
                    ' counts from the start.
                    If mNextDisplayDate <= dNull(Nothing) Then mNextDisplayDate = mStartDate

                    ' A frequency outside these cases leaves the date as it was.
                    Select Case mFrequency
                        Case Enums.Frequency.Weekly
                            mNextDisplayDate = DateAdd(DateInterval.Day, 7, mNextDisplayDate)
                        Case Enums.Frequency.Monthly
                            ' Month steps keep the day where it exists and fall back to the
                            ' month's last day otherwise, as DateAdd does: the 31st plus one month
                            ' into a 30-day month gives the 30th.
                            mNextDisplayDate = DateAdd(DateInterval.Month, 1, mNextDisplayDate)
                        Case Enums.Frequency.Quarterly
                            mNextDisplayDate = DateAdd(DateInterval.Quarter, 1, mNextDisplayDate)
                        Case Enums.Frequency.SemiAnnually
                            ' Semi-annual is two quarters, six months.
                            mNextDisplayDate = DateAdd(DateInterval.Quarter, 2, mNextDisplayDate)
                        Case Enums.Frequency.Annually
                            mNextDisplayDate = DateAdd(DateInterval.Year, 1, mNextDisplayDate)
                    End Select

                    ' Weekly tasks and the Today selection keep the advanced day as it is. For the
                    ' other cases the start date only changes its day within its own month, not
                    ' its month.
                    If mDaySelection <> Enums.DaySelection.Today And mFrequency <> Enums.Frequency.Weekly Then
                        Select Case mDaySelection
                            Case Enums.DaySelection.FirstDay
                                mNextDisplayDate = New Date(mNextDisplayDate.Year, mNextDisplayDate.Month, 1, mNextDisplayDate.Hour, mNextDisplayDate.Minute, 0)
                                mStartDate = New Date(mStartDate.Year, mStartDate.Month, 1, mStartDate.Hour, mStartDate.Minute, 0)
                            Case Enums.DaySelection.FirstWeekDay
                                If Not SetToFirstWeekDay(mNextDisplayDate, erMsg) Then Return False
                                If Not SetToFirstWeekDay(mStartDate, erMsg) Then Return False
                            ' Example, monthly with LastDay: 31 January plus a month gives 28
                            ' February in a common year, already the last day; a month later that
                            ' is 28 March, which this case lifts back to the 31st.
                            Case Enums.DaySelection.LastDay
                                mNextDisplayDate = New Date(mNextDisplayDate.Year, mNextDisplayDate.Month, DateTime.DaysInMonth(mNextDisplayDate.Year, mNextDisplayDate.Month), mNextDisplayDate.Hour, mNextDisplayDate.Minute, 0)
                                mStartDate = New Date(mStartDate.Year, mStartDate.Month, DateTime.DaysInMonth(mStartDate.Year, mStartDate.Month), mStartDate.Hour, mStartDate.Minute, 0)
                            Case Enums.DaySelection.LastWeekDay
                                If Not SetToLastWeekDay(mNextDisplayDate, erMsg) Then Return False
                                If Not SetToLastWeekDay(mStartDate, erMsg) Then Return False
                        End Select
                    End If
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)

            Throw
        Finally
            stpW.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpW.ElapsedMilliseconds, Task.timerSection)
        End Try
    End Function
#End Region
#Region "Member Variables"
    Private mTaskID As Integer = 0
    Private mTaskName As String = ""
    Private mTaskDesc As String = ""
    Private mType As TaskType = Nothing
    Private mIsRecurring As Boolean = False
    ''' <summary>
    ''' Date fields start at the dNull sentinel, which the class treats as an unset date.
    ''' </summary>
    Private mStartDate As Date = dNull(Nothing)
    Private mEndDate As Date = dNull(Nothing)
    Private mIsAllDay As Boolean = False
    Private mActiveDays As String = "1111111"
    Private mGeneratePopup As Boolean = False
    Private mSource As Integer = 0
    Private mRefType As Integer = 0
    Private mRefID As Integer = 0
    Private mClientID As Integer = 0
    Private mCreatedByID As Integer = 0
    Private mCreatedByName As String = ""
    Private mIsDeleted As Boolean = False
    Private mTemplateTaskID As Integer = 0
    Private mLastGenerated As Date = dNull(Nothing)
    Private mCompleted As Boolean = False
    Private mCompletedDate As Date = dNull(Nothing)
    Private mCompletedBy As Integer = 0
    ''' <summary>
    ''' Nothing until LoadLinks first runs; SaveLinks and the LinkedEmployees getter load it on
    ''' demand.
    ''' </summary>
    Private mLinkedEmployeeIDs As List(Of Integer) = Nothing
    ''' <summary>
    ''' Selection and hover state set by the caller; DrawRectangle reads them for the fill opacity
    ''' and the outline.
    ''' </summary>
    Private bSelected As Boolean = False
    Private bHover As Boolean = False
    Private bPlotted As Boolean = False
    Private mRec As New Rectangle
    Private mLargestCount As Integer = 0
    Private mStatusID As Integer = 0
    Private mStatus As TaskStatus = Nothing
    Private mGhostTask As Boolean = False
    Private mUntilCompleted As Boolean = False
    ''' <summary>
    ''' Today means no day adjustment when the next display date is advanced.
    ''' </summary>
    Private mDaySelection As Enums.DaySelection = Enums.DaySelection.Today
    Private mNextDisplayDate As Date = dNull(Nothing)
    Private mDisplayStart As Date = dNull(Nothing)
    Private mDisplayEnd As Date = dNull(Nothing)
    ''' <summary>
    ''' Save never advances a daily task, so its next display date only changes when set from
    ''' outside.
    ''' </summary>
    Private mFrequency As Enums.Frequency = Enums.Frequency.Daily

    ''' <summary>
    ''' Shared label under which the timed methods log their timings.
    ''' </summary>
    Private Shared timerSection As System.String = "Toolboxes.Daily Tasks"
#End Region
End Class
