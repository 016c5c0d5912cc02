' Handles events on the delinquency stage form. Advance, repeat and no action each have a
' condition checkbox, an amount box and a next dues checkbox. The condition checkbox enables the
' other two, and a checked next dues checkbox disables and zeroes the amount. Paint handlers draw
' a gradient on the form and on four tab pages. Help picture boxes show tooltips, and a button
' opens the client override dialog.
Partial Public Class frmDelinquencyStage
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Enables or disables the amount box and its next dues checkbox together. The next dues
    ''' checkbox keeps its checked state while disabled.
    ''' </summary>
    Private Sub chkAdvanceIf_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAdvanceIf.CheckedChanged

        Me.txtAdvanceAmount.Enabled = chkAdvanceIf.Checked
        Me.chkAdvanceIfNextDuesAmount.Enabled = chkAdvanceIf.Checked
    End Sub

    Private Sub chkRepeat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRepeatIf.CheckedChanged

        Me.txtRepeatAmount.Enabled = chkRepeatIf.Checked
        Me.chkRepeatIfNextDuesAmount.Enabled = chkRepeatIf.Checked
    End Sub

    Private Sub chkDoNotAdvance_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoActionIf.CheckedChanged
        Me.txtNoActionAmount.Enabled = chkNoActionIf.Checked
        Me.chkNoAdvanceIfNextDuesAmount.Enabled = chkNoActionIf.Checked
    End Sub

    Private Sub btnClientOverrides_Click(sender As System.Object, e As System.EventArgs) Handles btnClientOverrides.Click
        ' Opens the override dialog modally on this form's mDS data set and mProcessName in
        ' DirectEditing mode, so this form waits until the dialog closes.
        Dim f As New frmConfigDelinquencyStageOverride(mDS, AlmeVo.Enums.DelinquencyEditModes.DirectEditing, -1, mProcessName,
                                                       False)
        f.ShowDialog()
    End Sub

    Private Sub frmDelinquencyStage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub frmDelinquencyStage_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.Normal)

    End Sub

    ''' <summary>
    ''' One handler serves four tab pages. It takes the sender's ClientRectangle so each page fills
    ''' its own area.
    ''' </summary>
    Private Sub tpActions_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tpActions.Paint, tpFollowOnActions.Paint, tpOptions.Paint, tpStatementNote.Paint
        ThemeTools.Functions.PaintGradient(DirectCast(sender, Control).ClientRectangle, e, ThemeTools.Functions.GradientTypes.Normal)

    End Sub

    Private Sub pbHelpDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbHelpDuplicate.Click
        ' Passes the clicked control itself, so the tooltip is chosen by that control.
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub

    Private Sub pbHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbHelp.Click

        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)

    End Sub

    ''' <summary>
    ''' Example: with chkAdvanceIf checked, checking next dues sets the amount to 0.0 and disables
    ''' it. Unchecking next dues re-enables the box but leaves it at 0.0. If chkAdvanceIf is off,
    ''' the box stays disabled.
    ''' </summary>
    Private Sub chkAdvanceIfNextDuesAmount_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkAdvanceIfNextDuesAmount.CheckedChanged
        If chkAdvanceIfNextDuesAmount.Checked Then
            Me.txtAdvanceAmount.Enabled = False
            Me.txtAdvanceAmount.EditValue = 0.0
        Else
            Me.txtAdvanceAmount.Enabled = chkAdvanceIf.Checked
        End If

    End Sub

    ''' <summary>
    ''' Follows the same rule as the advance pair, using chkRepeatIf to decide whether the amount is
    ''' re-enabled.
    ''' </summary>
    Private Sub chkRepeatIfNextDuesAmount_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkRepeatIfNextDuesAmount.CheckedChanged
        If chkRepeatIfNextDuesAmount.Checked Then
            Me.txtRepeatAmount.Enabled = False
            Me.txtRepeatAmount.EditValue = 0.0
        Else
            Me.txtRepeatAmount.Enabled = chkRepeatIf.Checked
        End If

    End Sub

    ''' <summary>
    ''' Follows the same rule for the no action amount, using chkNoActionIf to decide whether the
    ''' box is re-enabled.
    ''' </summary>
    Private Sub chkNoAdvanceIfNextDuesAmount_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkNoAdvanceIfNextDuesAmount.CheckedChanged
        If chkNoAdvanceIfNextDuesAmount.Checked Then
            Me.txtNoActionAmount.Enabled = False
            Me.txtNoActionAmount.EditValue = 0.0
        Else
            Me.txtNoActionAmount.Enabled = chkNoActionIf.Checked
        End If

    End Sub

    Private Sub pbNextDues_Click(sender As System.Object, e As System.EventArgs) Handles pbNextDues.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub

    Private Sub pbActionsHelp_Click(sender As System.Object, e As System.EventArgs) Handles pbActionsHelp.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub

    Private Sub pbFollowOnHelp_Click(sender As System.Object, e As System.EventArgs) Handles pbFollowOnHelp.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub

    Private Sub pbOptionsHelp_Click(sender As System.Object, e As System.EventArgs) Handles pbOptionsHelp.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub

    Private Sub pbStmntNoteHelp_Click(sender As System.Object, e As System.EventArgs) Handles pbStmntNoteHelp.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub
End Class
