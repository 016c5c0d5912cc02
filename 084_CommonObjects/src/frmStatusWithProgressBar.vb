' Shows a message and a progress bar while a long operation runs, with an optional Cancel button.
' The caller updates it through SetMessage and SetProgress, and both repaint at once. Cancel does
' not close the form; it only raises UserCancelled. The caller can then call
' SetCancellingProperties, which hides the button so that clicking the close panel sets
' DialogResult.
Imports System.ComponentModel
Imports SharedObjects
Imports ThemeTools.Functions

Public Class frmStatusWithProgressBar

    ''' <summary>
    ''' Kept so that SetMessage adds the same "Please wait..." suffix the constructor chose.
    ''' </summary>
    Dim mShowPleaseWait As Boolean = True

    Public Event UserCancelled()
#Region "Life Cycle"

    Sub New(message As String, Optional bShowPleaseWait As Boolean = True, Optional bAllowCancel As Boolean = False)
        'Remark: frmStatus1 constructor 

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Globals.Favicon

        mShowPleaseWait = bShowPleaseWait

        lblMessage.Text = message & IIf(bShowPleaseWait, vbCrLf & vbCrLf & "Please wait...", "")

        btnCancel.Visible = bAllowCancel

        ' When cancelling is allowed, the bar ends 10 pixels before the button; otherwise it fills
        ' the panel minus 10.
        If bAllowCancel Then
            pb.Width = btnCancel.Left - 10
        Else
            pb.Width = pnlProgressBar.Width - 10
        End If

        pb.Position = 0

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        'Remark: Raise event

        RaiseEvent UserCancelled()

    End Sub

    Private Sub pnlClose_Click(sender As Object, e As EventArgs) Handles pnlClose.Click
        'Remark: Close

        If Not btnCancel.Visible Then
            ' Only reached once Cancel is hidden, either from the start or after
            ' SetCancellingProperties.
            DialogResult = DialogResult.OK
        End If

    End Sub
#End Region


#Region "Custom Controller"

    Sub SetCancellingProperties()
        'Remark: Update status to cancelling.
        lblMessage.Text = "Cancelling Process." & vbCrLf & vbCrLf & "Please wait..."
        btnCancel.Visible = False
    End Sub

    Sub SetMessage(message As String)
        'Remark: Update Message.
        lblMessage.Text = message & IIf(mShowPleaseWait, vbCrLf & vbCrLf & "Please wait...", "")
        ' Repaints now rather than waiting for the next paint message.
        Me.Refresh()
    End Sub

    Sub SetProgress(percent As Integer)
        'Remark: Update progress.
        pb.Position = percent
        Me.Refresh()
    End Sub

    Private Sub frmStatus1_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        'Remark: frmStatus1 paint

        Try
            ' Any gradient error is swallowed so painting never throws.
            PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
        End Try

    End Sub
#End Region


End Class
