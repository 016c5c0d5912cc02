''' <summary>
''' Test form for the payments application job; it only adds the form's title, size and icon.
''' </summary>
Public Class frmTaskAgentPaymentsJob
    ''' <summary>
    ''' Parameterless constructor builds the layout only; no client or job reaches the base.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub

    Public Sub New(taskAgentClient As TaskAgent.TaskAgentClient, scheduledJobId As Integer, jobType As TaskAgentJobType)
        MyBase.New(taskAgentClient, scheduledJobId, jobType, True)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

    End Sub
End Class
