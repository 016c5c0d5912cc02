''' <summary>
''' A modal dialog that lets the user pick a from/to date range, defaulting to the 90 days before
''' today through today. Continue accepts the range only when From is not after To, then closes with
''' OK, and the caller reads the range through FromDate and ToDate.
''' </summary>
Public Class frmQUAVENOLoadTransactions

    '-- user changes --
    Public ReadOnly Property FromDate() As Date
        Get
            ' Returns the start of each calendar's selection, the same values btnContinue_Click
            ' compares.
            Return calFrom.SelectionStart
        End Get
    End Property
    Public ReadOnly Property ToDate() As Date
        Get
            Return calTo.SelectionStart
        End Get
    End Property

#Region "Form Events"

    Private Sub frmQUAVENOLoadTransactions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '-- set defaults --
        calFrom.SelectedDate = DateAdd(DateInterval.Day, -90, Today)
        calTo.SelectedDate = Today
    End Sub

#End Region

#Region "Control Events"

    Private Sub btnContinue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnContinue.Click

        ' Equal dates pass, which gives a one-day range. On failure the dialog stays open with
        ' focus on the From calendar.
        If calFrom.SelectionStart > calTo.SelectionStart Then
            MsgBox("The 'From Date' must be before (or the same) as the 'To Date'.  Please try again.", MsgBoxStyle.Exclamation, "Date Selection Error")
            calFrom.Focus()
            Return
        End If

        ' Setting DialogResult closes a modal form, so read FromDate and ToDate only after OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

#End Region

End Class
