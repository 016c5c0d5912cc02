''' <summary>
''' Carries one progress report in one of two shapes: a final Message for when generation is
''' complete, or a ProgressMessage with an integer Progress for updates during it. Fields a
''' constructor does not set stay Nothing or 0, so a receiver can tell the shapes apart by which
''' message is filled. The shared Create functions only wrap the two constructors, and all three
''' properties stay settable afterwards.
''' </summary>
Public Class ReportProgress

    ' Progress to be reported when gen is complete
    Public Sub New(message As String)
        mMessage = message
    End Sub

    ' Progress to be reported during gen
    Public Sub New(progressMessage As String, progress As Integer)
        mProgressMessage = progressMessage
        mProgress = progress
    End Sub

    Private mMessage As String
    Private mProgressMessage As String
    Private mProgress As Integer

    Public Property Message() As String
        Get
            Return mMessage
        End Get
        Set(ByVal value As String)
            mMessage = value
        End Set
    End Property

    Public Property ProgressMessage() As String
        Get
            Return mProgressMessage
        End Get
        Set(ByVal value As String)
            mProgressMessage = value
        End Set
    End Property

    Public Property Progress() As Integer
        Get
            Return mProgress
        End Get
        Set(ByVal value As Integer)
            mProgress = value
        End Set
    End Property

    Public Shared Function CreateFromMessage(message As String) As ReportProgress
        Return New ReportProgress(message)
    End Function

    Public Shared Function CreateFromProgressMessage(progressMessage As String, progress As Integer) As ReportProgress
        Return New ReportProgress(progressMessage, progress)
    End Function

End Class
