' Shows a status dialog with a message, an optional "Please wait..." suffix, an optional cancel
' button and an optional elapsed-time label updated each second. Loading raises the factory's
' disable-alert-timers event and closing raises the enable event, so the two bracket the form's
' life. Cancel only raises UserCancelled for the caller, which may then call
' SetCancellingProperties.
Imports SharedObjects
Imports EventFactory

Public Class frmStatus

#Region " Windows Form Code "

    ''' <summary>
    ''' Kept so SetMessage appends the same suffix that was chosen in the constructor.
    ''' </summary>
    Private mShowPleaseWait As Boolean = True

    Public Event UserCancelled()

    Private WithEvents mElapsedTimer As Timer
    ''' <summary>
    ''' Each tick subtracts this from the current time, so delayed ticks never make the shown time
    ''' drift.
    ''' </summary>
    Private mElapsedStartTime As DateTime

    Public Sub New(ByVal message As String, Optional ByVal bShowPleaseWait As Boolean = True, Optional ByVal bAllowCancel As Boolean = False, Optional ByVal showElapsedTimer As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Icon = Globals.Favicon

        mShowPleaseWait = bShowPleaseWait

        Me.lblMessage.Text = message & IIf(bShowPleaseWait, vbCrLf & vbCrLf & "Please wait...", "")
        btnCancel.Visible = bAllowCancel

        lblElapsed.Text = ""

        If showElapsedTimer Then
            mElapsedStartTime = DateTime.Now

            mElapsedTimer = New Timer() With {
                .Interval = 1000
            }
            mElapsedTimer.Start()

            SetElapsedTime("00:00:00")
        End If

    End Sub

    Private Sub mElapsedTimer_Tick(sender As Object, e As EventArgs) Handles mElapsedTimer.Tick
        Dim span As TimeSpan = DateTime.Now - mElapsedStartTime
        ' For example, 3725 seconds shows as 01:02:05; past 24 hours the days part is dropped.
        SetElapsedTime(span.ToString("hh\:mm\:ss"))
    End Sub

    Private Sub frmStatus_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then
            StopElapsedTimer()
        End If
    End Sub

    Private Sub StopElapsedTimer()
        ' The null check lets this run twice, on hide and then on close, and do nothing when no
        ' timer was created.
        If mElapsedTimer IsNot Nothing Then
            mElapsedTimer.Stop()
            mElapsedTimer.Dispose()
            mElapsedTimer = Nothing
        End If
    End Sub

    Private Sub SetElapsedTime(elapsed As String)
        lblElapsed.Text = $"Elapsed: {elapsed}"
    End Sub

    Private Sub frmStatus_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        StopElapsedTimer()

        ' Re-enable alerts timer
        Factory.RaiseEnableAlertTimers()
    End Sub

    Private Sub frmStatus_Load(sender As Object, e As EventArgs) Handles Me.Load
        Factory.RaiseDisableAlertTimers()
    End Sub

    Private Sub frmStatus1_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Try
            ThemeTools.Functions.PaintGradient(ClientRectangle, e)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        RaiseEvent UserCancelled()
    End Sub

    Private Sub pnlClose_Click(sender As Object, e As EventArgs) Handles pnlClose.Click
        ' The close panel dismisses the form only when cancel is not offered.
        If btnCancel.Visible = False Then DialogResult = DialogResult.OK
    End Sub

    Public Sub SetCancellingProperties()
        lblMessage.Text = "Cancelling Process." & vbCrLf & vbCrLf & "Please wait..."
        btnCancel.Visible = False
    End Sub

#End Region

    Private Sub DisposeAfterDialog(sender As Object, e As EventArgs)
        ' While the form is still modal, this returns without unhooking, so a later Idle event
        ' tries again.
        If Modal Then Return
        RemoveHandler Application.Idle, AddressOf DisposeAfterDialog
        Dispose()
    End Sub

    Public Sub SetMessage(ByVal message As String)
        lblMessage.Text = message & IIf(mShowPleaseWait, vbCrLf & vbCrLf & "Please wait...", "")
        ' Refresh repaints at once, so the new text shows even if the UI thread stays busy.
        Refresh()
    End Sub
End Class
