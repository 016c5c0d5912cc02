' A dialog that edits one hearing. On load, the date, time, location and notes controls are filled
' from the held hearing, or with defaults for a new one. Save writes them back into it and closes
' with OK. Cancel closes without writing. Callers read the result through the Hearing property.
Imports SharedObjects

Public Class frmHearing

    Private curHearing As Common_Objects.Hearing
    Public ReadOnly Property Hearing() As Common_Objects.Hearing
        Get
            Return curHearing
        End Get
    End Property

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        curHearing = New Common_Objects.Hearing

    End Sub

    Sub New(ByRef h As Common_Objects.Hearing)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        curHearing = h

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        With curHearing
            ' The date and time controls are joined into one string, for example the short date
            ' followed by "2:30 PM".
            .HearingDate = String.Format("{0} {1}", dpHearingDate.Value.ToShortDateString, Format(dpHearingTime.EditValue, "h:mm tt"))
            .Location = txtLocation.Text
            .Notes = txtNotes.Text
        End With

        ' Setting DialogResult closes a modal dialog.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmHearing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An ID of zero is treated as an unsaved hearing, so defaults are shown.
        If curHearing.HearingID = 0 Then
            dpHearingDate.Value = Today
            ' The time defaults to today at the start of the current hour, so 14:47 gives 14:00.
            dpHearingTime.EditValue = DateAdd(DateInterval.Hour, Now.Hour, Today)
            txtLocation.Text = ""
            txtNotes.Text = ""
        Else
            With curHearing
                ' Both pickers take the same stored value.
                dpHearingDate.Value = .HearingDate
                dpHearingTime.EditValue = .HearingDate
                txtLocation.Text = .Location
                txtNotes.Text = .Notes
            End With
        End If
    End Sub

    Private Sub frmHearing_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
