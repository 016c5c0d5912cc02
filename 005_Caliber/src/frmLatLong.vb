' Lets the user enter a calibration GPS position, either as a decimal "lat, long" pair pasted from
' Google Maps or as degrees, minutes, seconds and hemisphere, and hands it back through
' GPSPosition. The load handler fills both entry modes from the position given to the constructor,
' or from fixed defaults when there is none. On Enter, IsValidCalibrationPoint must pass first;
' the selected mode's values then become signed decimal degrees, are converted by
' ConvertToGPGGAFormat, and are stored in a new GPSPosition.
Imports SharedObjects
Imports ThemeTools

Public Class frmLatLong
    ''' <summary>
    ''' Holds the incoming position until Enter succeeds, then holds the new result; it stays
    ''' Nothing when the parameterless constructor is used and the dialog is cancelled.
    ''' </summary>
    Private CalibrationPoint As GPSPosition = Nothing
    Public ReadOnly Property GPSPosition As GPSPosition
        Get
            Return CalibrationPoint
        End Get
    End Property
    Public Sub New()
        InitializeComponent()
        Me.Icon = Globals.Favicon
    End Sub

    Public Sub New(ByVal calPoint As GPSPosition)
        InitializeComponent()
        Me.Icon = Globals.Favicon
        CalibrationPoint = calPoint
    End Sub

    Private Sub frmLatLong_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If CalibrationPoint IsNot Nothing Then

            ' Folds degrees, minutes and seconds into signed decimal degrees rounded to five
            ' places. For example, 33° 27' 13.28" N gives 33 + (27 + 13.28/60)/60 = 33.453689,
            ' shown as 33.45369.
            Dim dLat As Decimal = IIf(CalibrationPoint.DMSLatitude.Direction = "N", 1, -1) * Format(Convert.ToDouble(CalibrationPoint.DMSLatitude.Degrees) + (Convert.ToDouble(CalibrationPoint.DMSLatitude.Minutes) + Convert.ToDouble(CalibrationPoint.DMSLatitude.Seconds) / 60) / 60, "#.#####")
            Dim dLong As Decimal = IIf(CalibrationPoint.DMSLongitude.Direction = "E", 1, -1) * Format(Convert.ToDouble(CalibrationPoint.DMSLongitude.Degrees) + (Convert.ToDouble(CalibrationPoint.DMSLongitude.Minutes) + Convert.ToDouble(CalibrationPoint.DMSLongitude.Seconds) / 60) / 60, "#.#####")
            txtGoogle.Text = dLat & ", " & dLong

            nLatDegrees.Value = CalibrationPoint.DMSLatitude.Degrees
            nLatMinutes.Value = CalibrationPoint.DMSLatitude.Minutes
            nLatSeconds.Value = CalibrationPoint.DMSLatitude.Seconds
            cboLatDirection.SelectedItem = CalibrationPoint.DMSLatitude.Direction

            nLongDegrees.Value = CalibrationPoint.DMSLongitude.Degrees
            nLongMinutes.Value = CalibrationPoint.DMSLongitude.Minutes
            nLongSeconds.Value = CalibrationPoint.DMSLongitude.Seconds
            cboLongDirection.SelectedItem = CalibrationPoint.DMSLongitude.Direction
        Else
            txtGoogle.Text = ""
            nLatDegrees.Value = 33
            nLatMinutes.Value = 27
            nLatSeconds.Value = 13.28
            cboLatDirection.SelectedItem = "N"

            nLongDegrees.Value = 111
            nLongMinutes.Value = 43
            nLongSeconds.Value = 43.07
            cboLongDirection.SelectedItem = "W"
        End If
    End Sub

    Private Sub frmLatLong_Paint(ByVal sender As Object, e As PaintEventArgs) Handles Me.Paint
        Call PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        If IsValidCalibrationPoint() Then

            ' A fresh instance is built, so the object passed to the constructor is never written
            ' through this field.
            CalibrationPoint = New GPSPosition

            Dim dLat, dLong As Decimal

            ' IsValidCalibrationPoint has already ensured that Google mode has exactly two numeric
            ' parts, so indexes 0 and 1 exist here.
            If rGoogle.Checked = True Then
                Dim strValues As String() = txtGoogle.Text.Split(",")

                dLat = strValues(0).Trim
                dLong = strValues(1).Trim
            Else
                ' This uses the same five-place rounding and N/E sign rule as the load handler, so
                ' values round-trip consistently.
                dLat = IIf(cboLatDirection.SelectedItem = "N", 1, -1) * Format(Convert.ToDouble(nLatDegrees.Value) + (Convert.ToDouble(nLatMinutes.Value) + Convert.ToDouble(nLatSeconds.Value) / 60) / 60, "#.#####")
                dLong = IIf(cboLongDirection.SelectedItem = "E", 1, -1) * Format(Convert.ToDouble(nLongDegrees.Value) + (Convert.ToDouble(nLongMinutes.Value) + Convert.ToDouble(nLongSeconds.Value) / 60) / 60, "#.#####")
            End If
            With CalibrationPoint
                .DMSLatitude.Raw = ConvertToGPGGAFormat(dLat)
                .DMSLongitude.Raw = ConvertToGPGGAFormat(dLong)
            End With

            ' Setting DialogResult closes a modal dialog; when validation fails, the form stays
            ' open for correction.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Turns signed decimal degrees into whole degrees times 100 plus decimal minutes, keeping the
    ''' sign. For example, -111.72863 gives 111*100 + 0.72863*60 = 11143.7178, which is returned as
    ''' -11143.7178.
    ''' </summary>
    Private Function ConvertToGPGGAFormat(ByVal dec As Decimal) As Decimal
        Return IIf(dec < 0, -1, 1) * (Int(Math.Abs(dec)) * 100 + (Math.Abs(dec) - Int(Math.Abs(dec))) * 60)
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Only the Google text entry is checked, and the user gets a message box and focus back on the
    ''' text box. The manual path returns True unchecked.
    ''' </summary>
    Private Function IsValidCalibrationPoint() As Boolean
        If rGoogle.Checked Then
            If txtGoogle.Text.Trim = "" Then
                MsgBox("You must enter a value.  You can copy and paste this from Google Maps.  Please try again.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Validation Error")
                txtGoogle.Focus()
                Return False
            End If

            ' Splitting on the comma must give exactly two numeric parts, so "33.45369 -111.72863"
            ' (no comma) or three values is rejected.
            Dim strValues As String() = txtGoogle.Text.Split(",")
            If strValues.Length <> 2 OrElse Not IsNumeric(strValues(0).Trim) OrElse Not IsNumeric(strValues(1).Trim) Then
                MsgBox("The Lat/Long value you entered is invalid.  It must be a format such as:  33.45369, -111.72863.  Please try again.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Validation Error")
                txtGoogle.Focus()
                Return False
            End If

            Dim dLat As Decimal = strValues(0).Trim
            Dim dLong As Decimal = strValues(1).Trim
            ' Latitude is limited to ±90 and longitude to ±180; boundary values such as 90 or -180
            ' are accepted.
            If Math.Abs(dLat) > 90 Then
                MsgBox("The latitude portion of the Lat/Long value you provided (" & dLat & ") is invalid.  Please try again.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Validation Error")
                txtGoogle.Focus()
                Return False
            End If
            If Math.Abs(dLong) > 180 Then
                MsgBox("The longitude portion of the Lat/Long value you provided (" & dLong & ") is invalid.  Please try again.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Validation Error")
                txtGoogle.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' One handler serves both radio buttons, so only the panel of the checked mode is editable.
    ''' </summary>
    Private Sub rManual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rManual.CheckedChanged, rGoogle.CheckedChanged
        pnlManual.Enabled = rManual.Checked
        pnlGoogle.Enabled = rGoogle.Checked
    End Sub
End Class
