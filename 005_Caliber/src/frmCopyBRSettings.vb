''' <summary>
''' Asks for the period and amount of a billing record copy. It opens with the proposed start, end
''' and amount; on OK NewStartDate, NewEndDate and NewAmount hold what the user confirmed.
''' </summary>
Public Class frmCopyBRSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both date pickers use the short format, so only the date part is shown and edited.
    ''' </summary>
    Private ReadOnly dtpStart As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Location = New Point(110, 12), .Width = 120}
    Private ReadOnly dtpEnd As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Location = New Point(110, 42), .Width = 120}
    ''' <summary>
    ''' Two decimal places allow cent amounts, and the negative minimum lets a negative amount be
    ''' copied.
    ''' </summary>
    Private ReadOnly nudAmount As New NumericUpDown With {.DecimalPlaces = 2, .Minimum = -999999999D, .Maximum = 999999999D, .Location = New Point(110, 72), .Width = 120, .ThousandsSeparator = True}
    Private ReadOnly btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(74, 110)}
    Private ReadOnly btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(155, 110)}

    Public Sub New(ByVal startDate As Date, ByVal endDate As Date, ByVal amount As Decimal)
        Text = "Copy Billing Record"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(250, 145)
        Controls.Add(New Label With {.Text = "New start date", .Location = New Point(10, 15), .AutoSize = True})
        Controls.Add(New Label With {.Text = "New end date", .Location = New Point(10, 45), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Amount", .Location = New Point(10, 75), .AutoSize = True})
        Controls.AddRange(New Control() {dtpStart, dtpEnd, nudAmount, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
        ' The picker keeps any time of day in the passed date; NewStartDate and NewEndDate remove
        ' it again.
        dtpStart.Value = startDate
        dtpEnd.Value = endDate
        ' NumericUpDown throws when Value is outside Minimum..Maximum, so the proposed amount is
        ' clamped first. For example, 1,500,000,000 opens as 999,999,999.00.
        nudAmount.Value = Math.Min(nudAmount.Maximum, Math.Max(nudAmount.Minimum, amount))
    End Sub

    Public ReadOnly Property NewStartDate As Date
        Get
            ' .Date drops the time part, so a start passed with a time of day comes back at
            ' midnight.
            Return dtpStart.Value.Date
        End Get
    End Property

    Public ReadOnly Property NewEndDate As Date
        Get
            Return dtpEnd.Value.Date
        End Get
    End Property

    Public ReadOnly Property NewAmount As Decimal
        Get
            ' This is the value after the user's edits, within the limits set above.
            Return nudAmount.Value
        End Get
    End Property
End Class
