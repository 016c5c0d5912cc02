''' <summary>
''' Asks how a client's applied payments are to be reversed all at once: on their original posting
''' dates, on those dates but not inside a closed period, or on one date the user picks. On OK,
''' OptionSelected holds the choice and SelectedDate the picked date.
''' </summary>
Public Class frmApplicationReversalOptions
    Inherits System.Windows.Forms.Form

    Private ReadOnly rdoOriginal As New RadioButton With {.Text = "Reverse on the original posting dates", .Location = New Point(12, 12), .AutoSize = True, .Checked = True}
    Private ReadOnly rdoRespectClosed As New RadioButton With {.Text = "Reverse on the original dates, after the last closed period", .Location = New Point(12, 38), .AutoSize = True}
    Private ReadOnly rdoSpecified As New RadioButton With {.Text = "Reverse on this date:", .Location = New Point(12, 64), .AutoSize = True}
    Private ReadOnly dtpDate As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Location = New Point(180, 62), .Width = 110, .Enabled = False}
    Private ReadOnly btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(150, 100)}
    Private ReadOnly btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(231, 100)}

    ''' <summary>The client whose applications are being reversed.</summary>
    Public ReadOnly Property ClientID As Integer

    Public Sub New(ByVal clientID As Integer)
        Me.ClientID = clientID
        Text = "Reverse Applied Payments"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(320, 135)
        Controls.AddRange(New Control() {rdoOriginal, rdoRespectClosed, rdoSpecified, dtpDate, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
        dtpDate.Value = Date.Today
        AddHandler rdoSpecified.CheckedChanged, Sub(s, e) dtpDate.Enabled = rdoSpecified.Checked
    End Sub

    Public ReadOnly Property OptionSelected As AlmeVo.Enums.MassApplicationReversalOptions
        Get
            If rdoSpecified.Checked Then Return AlmeVo.Enums.MassApplicationReversalOptions.SpecifiedDate
            If rdoRespectClosed.Checked Then Return AlmeVo.Enums.MassApplicationReversalOptions.OriginalDateRespectClosedPeriods
            Return AlmeVo.Enums.MassApplicationReversalOptions.OriginalDateIgnoreClosedPeriods
        End Get
    End Property

    Public ReadOnly Property SelectedDate As Date
        Get
            Return dtpDate.Value.Date
        End Get
    End Property
End Class
