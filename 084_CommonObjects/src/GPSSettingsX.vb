''' <summary>
''' Maps between pixel positions on a map image and degree-minute-second latitude/longitude strings,
''' using two calibration points whose X/Y and coordinates are both known. Assigning either
''' calibration point runs AdjustVariables once both are set, which caches the pixel and
''' ground-distance deltas between them. CalcLatLongFromXY and CalcXYFromLatLong then interpolate
''' linearly from CalPoint1, one axis at a time. Coordinates go through a flat foot scale: one
''' minute of latitude is taken as 6076.1154855643 ft, which is one nautical mile, and longitude is
''' further scaled by lgf.
''' </summary>
Public Class GPSSettingsX
    Dim f As Decimal = New Decimal(0.0)
    Dim mAngleD As Decimal = New Decimal(0.0)
    Dim mAngleR As Decimal = New Decimal(0.0)
    ''' <summary>
    ''' Longitude scale factor set in AdjustVariables, equal to 1 minus the mean calibration
    ''' latitude over 90 degrees; for example 45 degrees gives 0.5.
    ''' </summary>
    Dim lgf As Decimal = New Decimal(0.0)
    Dim dX As Decimal = New Decimal(0.0)
    Dim dY As Decimal = New Decimal(0.0)
    ''' <summary>
    ''' Ground deltas in feet from CalPoint1 to CalPoint2, paired with the pixel deltas dX and dY;
    ''' the Else branch of AdjustVariables does not reset these four.
    ''' </summary>
    Dim dLat As Decimal = New Decimal(0.0)
    Dim dLong As Decimal = New Decimal(0.0)
    Dim dXdLat As Decimal = New Decimal(0.0)
    Dim dXdLong As Decimal = New Decimal(0.0)
    Dim dYdLat As Decimal = New Decimal(0.0)
    Dim dYdLong As Decimal = New Decimal(0.0)
    Dim mCalPoint1 As MapPoint = Nothing
    Dim mCalPoint2 As MapPoint = Nothing
    Dim mIsCalibrated As Boolean = False
    Public Property CalPoint1() As MapPoint
        Get
            Return mCalPoint1
        End Get
        Set(ByVal value As MapPoint)
            mCalPoint1 = value
            ' Calibration holds only while both points are set; clearing either one turns it off,
            ' and the cached factors stay as they were.
            If Not mCalPoint1 Is Nothing And Not mCalPoint2 Is Nothing Then
                mIsCalibrated = True
                Call AdjustVariables()
            Else
                mIsCalibrated = False
            End If
        End Set
    End Property
    Public Property CalPoint2() As MapPoint
        Get
            Return mCalPoint2
        End Get
        Set(ByVal value As MapPoint)
            mCalPoint2 = value
            If Not mCalPoint1 Is Nothing And Not mCalPoint2 Is Nothing Then
                mIsCalibrated = True
                Call AdjustVariables()
            Else
                mIsCalibrated = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Parses text such as 45°30'15.5"N: degrees come before the degree sign and minutes before the
    ''' apostrophe. The hemisphere letter is removed, so the result has no sign. Any parse failure
    ''' returns 0.
    ''' </summary>
    Private Function ConvertLatitudeToFeet(ByVal value As String) As Decimal
        Try
            Dim D As Integer
            D = CInt(value.Substring(0, value.IndexOf(Chr(176))))
            value = value.Replace(D & Chr(176), "").Trim
            Dim M As Integer
            M = CInt(value.Substring(0, value.IndexOf("'")).Trim)
            Dim Sec As Decimal
            Sec = CDec(value.Replace(M & "'", "").Replace("N", "").Replace("S", "").Replace("W", "").Replace("E", "").Replace(Chr(34), "").Trim)
            ' Total arcseconds divided by 60 gives minutes, and each minute is one nautical mile
            ' in feet.
            Return ((D * 3600) + (M * 60) + Sec) / 60 * 6076.1154855643D 'convert to ft conversion required
        Catch ex As Exception
            Return 0.0
        End Try
    End Function
    ''' <summary>
    ''' Turns feet back into degrees, minutes and seconds; on any failure it returns an empty
    ''' string.
    ''' </summary>
    Private Function ConvertFeetToLatitude(ByVal value As Decimal) As String
        Try
            ' Feet to arcseconds; for example 163815.5 seconds gives D=45, M=30 and 15.5 seconds.
            value = value * 60 / 6076.1154855643D
            Dim D As Integer
            D = Int(value / 3600)
            Dim Ds As String
            Ds = D & Chr(176)
            Dim M As Integer
            M = Int((value - D * 3600) / 60)
            Dim Ms As String
            Ms = M & "'"
            ' Splits on the current culture's decimal separator so that the integer and fraction
            ' parts of the seconds can be padded separately.
            Dim Split() As String = Format((value - D * 3600 - M * 60), "00.0000").ToString.Split(New String() {Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator}, StringSplitOptions.None)
            Dim Secs As String
            ' Pads the seconds to two integer digits and four decimals, then adds the hemisphere
            ' letter taken from CalPoint1's latitude.
            Secs = IIf(Split(0).Length = 0, "00", IIf(Split(0).Length = 1, "0", "")) & Split(0) & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Split(1) & IIf(Split(1).Length = 0, "0000", IIf(Split(1).Length = 1, "000", IIf(Split(1).Length = 2, "00", IIf(Split(1).Length = 3, "0", "")))) & Chr(34) & mCalPoint1.Latitude.Substring(mCalPoint1.Latitude.Length - 1)
            Return Ds & Ms & Secs
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Private Function ConvertLongitudeToFeet(ByVal value As String) As Decimal
        Try
            Dim D As Integer
            D = CInt(value.Substring(0, value.IndexOf(Chr(176))))
            value = value.Replace(D & Chr(176), "").Trim
            Dim M As Integer
            M = CInt(value.Substring(0, value.IndexOf("'")).Trim)
            Dim Sec As Decimal
            Sec = CDec(value.Replace(M & "'", "").Replace("N", "").Replace("S", "").Replace("W", "").Replace("E", "").Replace(Chr(34), "").Trim)
            ' Matches the latitude conversion, except that the result is also multiplied by lgf,
            ' so AdjustVariables must set lgf before calling this.
            Return ((D * 3600) + (M * 60) + Sec) / 60 * 6076.1154855643D * lgf 'convert to ft conversion required
        Catch ex As Exception
            Return 0.0
        End Try
    End Function
    Private Function ConvertFeetToLongitude(ByVal value As Decimal) As String
        Try
            ' Divides by lgf to undo the scaling done in ConvertLongitudeToFeet.
            value = value * 60 / 6076.1154855643D / lgf
            Dim D As Integer
            D = Int(value / 3600)
            Dim Ds As String
            Ds = D & Chr(176)
            Dim M As Integer
            M = Int((value - D * 3600) / 60)
            Dim Ms As String
            Ms = M & "'"
            Dim Secs As String
            Secs = Format((value - D * 3600 - M * 60), "00.0000") & Chr(34) & mCalPoint1.Longitude.Substring(mCalPoint1.Longitude.Length - 1)
            Return Ds & Ms & Secs
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Public Sub AdjustVariables()
        ' The calibration points must lie at different pixel positions, or every derived factor is
        ' zeroed.
        If mIsCalibrated AndAlso Math.Sqrt(((mCalPoint2.X - mCalPoint1.X) ^ 2) + ((mCalPoint2.Y - mCalPoint1.Y) ^ 2)) <> 0.0 Then
            ' This has to run before dLong is computed, because ConvertLongitudeToFeet reads lgf.
            ' The value is the mean latitude in arcseconds measured against 324000 (90 degrees)
            ' and 648000 (180 degrees).
            lgf = (324000 - (((ConvertLatitudeToFeet(mCalPoint1.Latitude) * 60) / 6076.1154855643D + (ConvertLatitudeToFeet(mCalPoint2.Latitude) * 60) / 6076.1154855643D) / 2)) * 2 / 648000
            dX = mCalPoint2.X - mCalPoint1.X
            dY = mCalPoint2.Y - mCalPoint1.Y
            dLat = ConvertLatitudeToFeet(mCalPoint2.Latitude) - ConvertLatitudeToFeet(mCalPoint1.Latitude)
            dLong = ConvertLongitudeToFeet(mCalPoint2.Longitude) - ConvertLongitudeToFeet(mCalPoint1.Longitude)
            ' Ratio of ground distance in feet to pixel distance.
            f = Math.Sqrt(dLat ^ 2 + dLong ^ 2) / Math.Sqrt(dX ^ 2 + dY ^ 2)
            mAngleR = Math.Abs(Math.Atan(dX / dY) - Math.Atan(dLong / dLat))
            mAngleD = mAngleR * 180 / Math.PI
            dXdLat = Math.Sin(mAngleR) * f
            dXdLong = Math.Cos(mAngleR) * f
            dYdLat = Math.Cos(mAngleR) * f
            dYdLong = Math.Sin(mAngleR) * f
        Else
            f = 0.0
            lgf = 0.0
            mAngleR = 0.0
            mAngleD = 0.0
            dXdLat = 0.0
            dXdLong = 0.0
            dYdLat = 0.0
            dYdLong = 0.0
        End If
    End Sub
    ''' <summary>
    ''' Returns False when uncalibrated or when any step throws. Results come back through the ByRef
    ''' lat and lg.
    ''' </summary>
    Public Function CalcLatLongFromXY(ByVal X As Integer, ByVal Y As Integer, ByRef lat As String, ByRef lg As String) As Boolean
        Try
            If mIsCalibrated Then
                Dim mLat As Decimal = 0.0
                Dim mLong As Decimal = 0.0

                ' Scales each axis separately from CalPoint1. For example, with CalPoint1.Y=100,
                ' dY=200 and dLat=-1000, Y=200 gives CalPoint1's latitude minus 500 ft.
                mLat = ConvertLatitudeToFeet(mCalPoint1.Latitude) + (Y - mCalPoint1.Y) * dLat / dY
                mLong = ConvertLongitudeToFeet(mCalPoint1.Longitude) + (X - mCalPoint1.X) * dLong / dX

                lat = ConvertFeetToLatitude(mLat)
                lg = ConvertFeetToLongitude(mLong)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Inverse of CalcLatLongFromXY, where each axis is scaled by pixels per foot.
    ''' </summary>
    Public Function CalcXYFromLatLong(ByVal lat As String, ByVal lg As String) As Point
        If mIsCalibrated Then
            Dim mPOI As New Point
            mPOI.X = mCalPoint1.X + ((ConvertLongitudeToFeet(lg) - ConvertLongitudeToFeet(mCalPoint1.Longitude)) * dX / dLong)
            mPOI.Y = mCalPoint1.Y + ((ConvertLatitudeToFeet(lat) - ConvertLatitudeToFeet(mCalPoint1.Latitude)) * dY / dLat)
            Return mPOI
        Else
            ' When uncalibrated this returns (0,0), which looks the same as a real result at the
            ' origin.
            Return New Point(0, 0)
        End If
    End Function
End Class
