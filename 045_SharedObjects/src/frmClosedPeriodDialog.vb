' Warns that a transaction targets a closed accounting period and, depending on privilege, either
' asks whether to override or only reports that the transaction is cancelled. The constructor
' picks one of four messages from two flags. bAppliedPaymentStyle splices the caller's typeText
' into the sentence; otherwise generic posting wording is used. bAllowOverride decides whether a
' Yes button appears. Yes records the override and closes as OK. No, relabelled OK when override
' is not allowed, always closes as Cancel.
Imports System.Windows.Forms
Public Class frmClosedPeriodDialog
    ''' <summary>
    ''' Copied from the constructor argument and used only to choose between the question and the
    ''' plain notice.
    ''' </summary>
    Private mAllowOverride As Boolean = False
    Private mOverride As Boolean = False

    Public Sub New(ByVal bAllowOverride As Boolean, ByVal bAppliedPaymentStyle As Boolean, ByVal typeText As String)
        InitializeComponent() ' The InitializeComponent() call is required for Windows Forms designer support.

        Icon = Globals.Favicon
        mAllowOverride = bAllowOverride

        ' typeText is inserted as a verb, so a typeText of "post into" reads "You are attempting
        ' to post into a closed accounting period."
        If bAppliedPaymentStyle Then
            If mAllowOverride Then
                lblText.Text = "You are attempting to " & typeText & " a closed accounting period.  Would you like to override this setting and continue posting this transaction?  Financial statements will be affected if you continue " +
                "with this change."
                btnYes.Visible = True

                btnYes.Text = "Yes"
                btnNo.Text = "No"
            Else
                ' Without override rights Yes is hidden, so the dialog can only end with Cancel.
                lblText.Text = "You are attempting to " & typeText & " a closed accounting period.  You lack sufficient privileges to override this setting.  This transaction will be canceled."
                btnYes.Visible = False
                btnNo.Text = "OK"
            End If
        Else

            If mAllowOverride Then
                lblText.Text = "You are attempting to post a transaction into a closed accounting period.  Would you like to override this setting and continue posting this transaction?  Financial statements will be affected if you continue " +
                "with this change."
                btnYes.Visible = True

                btnYes.Text = "Yes"
                btnNo.Text = "No"
            Else
                lblText.Text = "You are attempting to post a transaction into a closed accounting period.  You lack sufficient privileges to override this setting.  This transaction will be canceled."
                btnYes.Visible = False
                btnNo.Text = "OK"
            End If
        End If
    End Sub

    Private Sub btnYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYes.Click
        ' mOverride is set only here, so it is True only after the user confirms with Yes.
        mOverride = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNo.Click
        ' This handler also serves the button labelled OK in the no-privilege case, so that path
        ' returns Cancel as well.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmClosedPeriodDialog_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
