' A dialog that edits one recurring GL setting, either an existing object passed to the
' constructor or Nothing for a new one. Load copies the setting into the controls. Save validates
' them, creates a setting if none was given, writes the controls back and returns OK, so the
' caller reads the result from Settings.
Imports SharedObjects.Globals
Imports ThemeTools.Functions

Public Class frmRecurringGLSetting
    Private mSettings As RecurringGLSetting

    Public ReadOnly Property Settings() As RecurringGLSetting
        Get
            Return mSettings
        End Get
    End Property

    Public Sub New(rs As RecurringGLSetting)
        ' This call is required by designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = Favicon

        mSettings = rs
    End Sub

    Private Sub frmRecurringGLSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Defaults to the first choice so a new setting has a selection; an existing setting
        ' overrides these below.
        cboFrequencies.SelectedIndex = 0
        cboPostingDays.SelectedIndex = 0

        If Not mSettings Is Nothing Then
            With mSettings
                txtDisplayName.Text = .DisplayName
                dtpStart.Value = .StartDate
                dtpEnd.Value = .EndDate
                ' Frequency is stored as the list position, so the item order in cboFrequencies
                ' must match the stored values, as the save does in reverse.
                cboFrequencies.SelectedIndex = .Frequency
                cboPostingDays.SelectedItem = .PostingDay
            End With
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If IsValidated() = False Then Return

        If mSettings Is Nothing Then
            ' Settings therefore always holds an object after an OK result.
            mSettings = New RecurringGLSetting
        End If

        With mSettings
            .DisplayName = txtDisplayName.Text
            .StartDate = dtpStart.Value
            .EndDate = dtpEnd.Value
            .Frequency = cboFrequencies.SelectedIndex
            .PostingDay = cboPostingDays.SelectedItem
        End With

        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Function IsValidated() As Boolean
        ' A name of only spaces counts as empty.
        If txtDisplayName.Text.Trim = "" Then
            MsgBox("You must first enter a display name. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtDisplayName.Focus()
            Return False
        End If

        ' Compares dates only, since the time is stripped, so the same day at different times
        ' fails and the end must be at least one day later.
        If CDate(dtpStart.Value.ToShortDateString) >= CDate(dtpEnd.Value.ToShortDateString) Then
            MsgBox("The End Date must be later than the Start Date.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            Return False
        End If

        Return True
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmRecurringGLSetting_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintGradient(ClientRectangle, e)
    End Sub
End Class
