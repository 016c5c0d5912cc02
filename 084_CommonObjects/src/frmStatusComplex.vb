' Shows a status dialog with a message, an optional "Please wait..." suffix, progress text and
' bar, an optional cancel button and an optional elapsed-time counter. The constructor records
' whether the suffix is used, and SetMessage reuses that choice later. Loading the form raises a
' factory event to disable alert timers, and closing raises one to re-enable them. Cancel only
' raises UserCancelled, and the form does not close itself.
Imports SharedObjects
Imports EventFactory
Imports ThemeTools


Public Class frmStatusComplex

    Public Event UserCancelled()

    Private mShowPleaseWait As Boolean = True
    Private lockObject As New Object

    Private WithEvents mElapsedTimer As Timer
    Private mElapsedStartTime As Date

    Public Sub New(message As String, Optional bShowPleaseWait As Boolean = True, Optional bAllowCancel As Boolean = False, Optional showElapsedTimer As Boolean = False)

        ' This is a shared Control setting, so it applies process-wide, not only to this form.
        CheckForIllegalCrossThreadCalls = False

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = Globals.Favicon

        ' Stored so SetMessage appends the same suffix as the constructor.
        mShowPleaseWait = bShowPleaseWait


        lblMessage.Text = message & IIf(bShowPleaseWait, vbCrLf & vbCrLf & "Please wait...", "")
        btnCancel.Visible = bAllowCancel


        lblProgress.Text = ""

        lblElapsed.Text = ""
        If showElapsedTimer Then
            mElapsedStartTime = DateTime.Now()

            ' Created only when requested; otherwise it stays Nothing, which StopElapsedTimer
            ' checks.
            mElapsedTimer = New Timer
            mElapsedTimer.Interval = 1000
            mElapsedTimer.Start()

            SetElapsedTime("00:00:00")
        End If

    End Sub

    Private Sub mElapsedTimer_Tick(sender As Object, e As EventArgs) Handles mElapsedTimer.Tick

        ' For example, 75 seconds elapsed shows as 00:01:15; whole days are not part of the hh
        ' field.
        SetElapsedTime((DateTime.Now() - mElapsedStartTime).ToString("hh\:mm\:ss"))

    End Sub

    Private Sub frmStatusComplex_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        StopElapsedTimer()

        Factory.RaiseEnableAlertTimers()

    End Sub

    ''' <summary>
    ''' Hiding the form stops the counter just as closing does.
    ''' </summary>
    Private Sub frmStatusComplex_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged

        If Visible = True Then
            Return
        End If

        StopElapsedTimer()

    End Sub

    Private Sub StopElapsedTimer()

        If mElapsedTimer IsNot Nothing Then
            mElapsedTimer.Stop()
            mElapsedTimer.Dispose()
            ' Cleared so a later call from VisibleChanged or FormClosing does nothing.
            mElapsedTimer = Nothing
        End If

    End Sub

    Private Sub frmStatusComplex_Load(sender As Object, e As EventArgs) Handles Me.Load

        Factory.RaiseDisableAlertTimers()

    End Sub

    Private Sub frmStatusComplex_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        ' Paint errors are swallowed so a failed gradient draw does not break the dialog.
        Try : PaintGradient(ClientRectangle, e) : Catch ex As Exception : End Try

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        RaiseEvent UserCancelled()
    End Sub

    Private Sub pnlClose_Click(sender As Object, e As EventArgs) Handles pnlClose.Click
        ' The close panel works only when no cancel button is shown.
        If (btnCancel.Visible = False) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Public Sub SetCancellingProperties()

        lblMessage.Text = "Cancelling Process." & vbCrLf & vbCrLf & "Please wait..."
        btnCancel.Visible = False

    End Sub


    Public Sub SetMessage(message As String)

        lblMessage.Text = message & IIf(mShowPleaseWait, vbCrLf & vbCrLf & "Please wait...", "")

    End Sub

    Public Sub SetProgress(message As String, percent As Integer)

        ' Keeps the progress text and bar position updated together across callers.
        SyncLock lockObject
            lblProgress.Text = message
            prgProgress.Position = percent
        End SyncLock

    End Sub

    Public Sub SetCancelButtonEnabled(enabled As Boolean)

        btnCancel.Enabled = enabled

    End Sub

    Private Sub SetElapsedTime(elapsed As String)

        lblElapsed.Text = "Elapsed: " & elapsed

    End Sub

End Class
