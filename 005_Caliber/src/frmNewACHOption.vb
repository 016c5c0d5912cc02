''' <summary>
''' Asks whether a new ACH is recurring or one-time, and for a one-time ACH prompts for its amount.
''' Each button stores a choice string and an amount, then sets DialogResult, which closes the modal
''' dialog. The caller then reads SelectedButton and OneTimeAmount. A blank, non-numeric or negative
''' amount is routed through the Cancel button, so the result becomes "Cancel" with an amount of
''' zero.
''' </summary>
Public Class frmNewACHOption


#Region "Declarations"

    ''' <summary>
    ''' Activated fires every time the form regains focus, so this flag limits the initial focus
    ''' move to the first activation.
    ''' </summary>
    Private bIsFirst As Boolean = True
    ''' <summary>
    ''' Stays empty if the form is closed without pressing any of the three buttons.
    ''' </summary>
    Private mSelectedButton As String = ""
    Private mOneTimeAmount As Decimal = 0

#End Region

#Region "Properties"

    Public ReadOnly Property SelectedButton As String
        Get
            Return mSelectedButton
        End Get
    End Property

    Public ReadOnly Property OneTimeAmount As Decimal
        Get
            Return mOneTimeAmount
        End Get
    End Property

#End Region

#Region "Form Events"

    Private Sub frmNewACHOption_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If bIsFirst Then
            bIsFirst = False
            Me.btnRecurring.Focus()
        End If
    End Sub

#End Region


#Region "Control Events"

    Private Sub btnRecurring_Click(sender As Object, e As EventArgs) Handles btnRecurring.Click
        mSelectedButton = "Recurring"
        mOneTimeAmount = 0
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnOneTime_Click(sender As Object, e As EventArgs) Handles btnOneTime.Click
        mSelectedButton = "OneTime"
        ' InputBox returns an empty string when the user cancels, so a cancelled prompt and a
        ' blank entry are both treated as Cancel.
        Dim sAmt As String = InputBox("Please enter the amount of this one-time ACH:", "ACH Amount")
        If sAmt.Trim = "" Then
            ' PerformClick runs btnCancel_Click, which overwrites "OneTime" with "Cancel".
            Me.btnCancel.PerformClick()
            Exit Sub
        End If
        If Not IsNumeric(sAmt) Then
            MsgBox("The amount you provided is not valid. It is not numeric.  Please try again.", vbExclamation, "Invalid Amount")
            Me.btnCancel.PerformClick()
            Exit Sub
        End If
        ' For example, "-5" passes the numeric check but is rejected here, while "0" is accepted
        ' and "12.50" is stored as 12.50.
        If AlmeVo.xNullFunctions.decNull(sAmt) < 0 Then
            MsgBox("The amount you provided is not valid. It cannot be negative.  Please try again.", vbExclamation, "Invalid Amount")
            Me.btnCancel.PerformClick()
            Exit Sub
        End If
        mOneTimeAmount = AlmeVo.xNullFunctions.decNull(sAmt)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        mSelectedButton = "Cancel"
        mOneTimeAmount = 0
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

#End Region

End Class
