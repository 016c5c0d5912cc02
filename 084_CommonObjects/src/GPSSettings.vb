''' <summary>
''' Serializable GPS startup and display flags; defaults: start and messages on, others off.
''' </summary>
<Serializable()> Public Class GPSSettings

    Public Property StartGPSOnLaunch As Boolean = True
    Public Property ShowGPSMessages As Boolean = True
    Public Property ShowCalibrationPoints As Boolean = False
    Public Property TraceRoute As Boolean = False

End Class
