' Shows a dialog for editing alert and popup settings that are stored in a binary file in the user
' settings folder. On load, the file is deserialized into a PopupSettings object, or a new object
' is created, and its values fill the checkboxes and textboxes. Save runs ValidateText first, then
' SaveSettings, which copies the controls back into the same object and calls its Save method.
' Times are shown in seconds but stored in milliseconds.
Imports CaliberData
Imports CommonObjects
Imports Serilog
Imports System.IO
Imports SharedObjects
Imports ThemeTools
Imports System.Runtime.Serialization.Formatters.Binary
Public Class frmAlertSettings

    ''' <summary>
    ''' Stays Nothing until the Load handler calls LoadSettings. After that, both loading and saving
    ''' work on this same instance.
    ''' </summary>
    Private mPopupSettings As PopupSettings = Nothing
    ''' <summary>
    ''' The file name is appended directly with no separator, so gUserSettingsPath must already end
    ''' with one.
    ''' </summary>
    Private mPopupSettingsPath As String = AlmeVo.Globals.gUserSettingsPath & "alertsettings.bin"

    Public Sub New()
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

    End Sub


    Private Sub LoadSettings()

        If IO.File.Exists(mPopupSettingsPath) Then
            ' The binder decides which types the formatter resolves while reading the stored
            ' object graph.
            Dim _formatter As New BinaryFormatter With {.Binder = New PopupSettings.FileBinder}
            Try
                Using _stream As New FileStream(mPopupSettingsPath, FileMode.Open)
                    mPopupSettings = _formatter.Deserialize(_stream)
                    _stream.Flush()
                    _stream.Close()
                End Using
            Catch ex As Exception
                ' Any failure, such as a corrupt or incompatible file, is logged and replaced with
                ' default settings so the dialog still opens.
                Log.Warning(ex, "Unable to load alert settings")
                mPopupSettings = New PopupSettings
            End Try
        Else
            mPopupSettings = New PopupSettings
        End If


    End Sub

    Private Function SaveSettings() As Boolean

        If mPopupSettings Is Nothing Then
            mPopupSettings = New PopupSettings
        End If

        With mPopupSettings
            .EnableAlerts = chkEnableAlerts.Checked
            .EnablePopups = chkEnablePopup.Checked
            .AutoHide = False
            ' Display time is entered in seconds and stored in milliseconds, so "15" becomes
            ' 15000. When the text is not numeric, the previously loaded value is kept.
            If IsNumeric(txtDisplayTime.Text) Then .VisibleLength = CInt(txtDisplayTime.Text) * 1000
            ' CInt is applied here without a check, so this relies on ValidateText having accepted
            ' or corrected these fields first.
            .AlertInterval = CInt(txtAlertIntervals.Text) * 1000
            .MaxDisplay = CInt(txtMaxDisplayed.Text)
        End With

        Dim msg As String = ""
        ' Save reports failure through its return value and fills msg with the text shown to the
        ' user.
        If mPopupSettings.Save(msg) = False Then
            MsgBox(msg, MsgBoxStyle.Exclamation)
            Return False
        Else
            Return True
        End If
    End Function

    Private Function ValidateText() As Boolean
        Try


            ' When popups are off, values that are too small are quietly raised to their minimums
            ' instead of rejected. For example, an interval of "10" becomes "30" and is saved as
            ' 30000.
            If chkEnablePopup.Checked = False Then

                If CInt(Me.txtAlertIntervals.Text) < 30 Then
                    Me.txtAlertIntervals.Text = "30"
                End If

                If CInt(txtMaxDisplayed.Text) < 1 Then
                    Me.txtMaxDisplayed.Text = "1"
                End If
                Return True
            End If


            If CInt(Me.txtAlertIntervals.Text) < 30 Then
                MsgBox("You must enter a valid amount of at least 30 (seconds) for Alert Interval.")
                Return False
            End If

            If CInt(txtMaxDisplayed.Text) < 1 Then
                MsgBox("You must enter a value number higher than 1 for Max Displayed Alerts.")
                Return False
            End If

            If chkEnablePopup.Checked = True Then

                If Me.txtDisplayTime.Text <> "" Then
                    ' An empty display time is rejected with its own message. Non-numeric text
                    ' makes CInt throw, and the catch below shows the exception text.
                    If CInt(Me.txtDisplayTime.Text) >= 10 Then

                    Else
                        MsgBox("You must enter a valid number of at least 10 (seconds) for Display Time.")
                        Return False
                    End If
                ElseIf Me.txtDisplayTime.Text = "" Then
                    MsgBox("You must enter a value for Display Time.")
                    Return False
                End If

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try

        Return True

    End Function

    Private Sub frmAlertSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadSettings()

        If mPopupSettings IsNot Nothing Then
            chkEnableAlerts.Checked = mPopupSettings.EnableAlerts
            chkEnablePopup.Checked = mPopupSettings.EnablePopups
            ' Milliseconds are divided back to seconds, so 15000 is shown as "15".
            txtDisplayTime.Text = (mPopupSettings.VisibleLength / 1000).ToString
            txtAlertIntervals.Text = (mPopupSettings.AlertInterval / 1000).ToString
            txtMaxDisplayed.Text = mPopupSettings.MaxDisplay.ToString
        End If

    End Sub

    Private Sub chkEnablealerts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableAlerts.CheckedChanged
        ' Setting Checked during Load raises this handler when the value changes, so the panel
        ' follows the loaded setting.
        pnlAlerts.Enabled = chkEnableAlerts.Checked
    End Sub

    Private Sub chkEnablePopup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnablePopup.CheckedChanged
        pnlOptions.Enabled = chkEnablePopup.Checked
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Validation must pass before saving, and DialogResult is set only on success, so a modal
        ' dialog stays open after any error.
        If ValidateText() = True Then
            If SaveSettings() = True Then
                Me.DialogResult = DialogResult.OK
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmAlertSettings_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub


End Class
