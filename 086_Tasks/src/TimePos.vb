''' <summary>
''' Holds a labelled time slot at a screen point and works out which tasks overlap it on screen. The
''' caller sets Size first. CountTasks then builds a rectangle from Point and Size and collects the
''' distinct TaskIDs of tasks whose Rec intersects that rectangle. TaskCount and TaskIDs expose the
''' result.
''' </summary>
<Serializable>
Public Class TimePos
    Private mTime As String = ""
    Private mPoint As Point = Nothing
    Private mSize As Size = Nothing
    Private mTaskIDs As List(Of Integer) = Nothing
    Private mRec As Rectangle = Nothing
    ''' <summary>
    ''' Set and read only through PosTime. CountTasks does not use it.
    ''' </summary>
    Private mDate As DateTime = Nothing

    Public Sub New(sTime As String, pPoint As Point)
        mTime = sTime
        mPoint = pPoint
    End Sub

    ''' <summary>
    ''' Each call replaces the previous ID list and rectangle, so a call that fails part-way leaves
    ''' a partial list.
    ''' </summary>
    Public Function CountTasks(lTaskList As List(Of Task), ByRef erMsg As String) As Boolean
        Try
            mTaskIDs = New List(Of Integer)
            mRec = New Rectangle(mPoint, mSize)

            For Each ltd As Task In lTaskList
                ' Tasks sharing an ID count once: two overlapping tasks with TaskID 7 add a single
                ' entry.
                If mRec.IntersectsWith(ltd.Rec) AndAlso Not mTaskIDs.Contains(ltd.TaskID) Then
                    mTaskIDs.Add(ltd.TaskID)
                End If
            Next

        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

    ReadOnly Property Time As String
        Get
            Return mTime
        End Get
    End Property

    ReadOnly Property Point As Point
        Get
            Return mPoint
        End Get
    End Property

    Property Size As Size
        Get
            Return mSize
        End Get
        Set(value As Size)
            mSize = value
        End Set
    End Property

    ReadOnly Property TaskCount As Integer
        Get
            ' Before CountTasks has run, this creates an empty list, so the count is 0 rather than
            ' an error.
            If mTaskIDs Is Nothing Then
                mTaskIDs = New List(Of Integer)
            End If
            Return mTaskIDs.Count
        End Get
    End Property

    Property TaskIDs As List(Of Integer)
        Get
            Return mTaskIDs
        End Get
        Set(value As List(Of Integer))
            mTaskIDs = value
        End Set
    End Property

    Property PosTime As Date
        Get
            Return mDate
        End Get
        Set(value As Date)
            mDate = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return mTime
    End Function
End Class
