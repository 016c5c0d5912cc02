''' <summary>
''' Holds one map position as latitude and longitude strings next to integer X and Y coordinates,
''' plus a role from MapPointTypes. It only stores values: nothing converts between the geographic
''' strings and the X/Y pair, and nothing checks that either is set.
''' </summary>
Public Class MapPoint

    Private mLatitude As String
    Private mLongitude As String
    Private mX As Integer
    Private mY As Integer
    Private mType As MapPoint.MapPointTypes

    Public Sub New()

    End Sub

    Public Property Latitude As String
        Get
            Return mLatitude
        End Get
        Set(ByVal value As String)
            mLatitude = value
        End Set
    End Property

    Public Property Longitude As String
        Get
            Return mLongitude
        End Get
        Set(ByVal value As String)
            mLongitude = value
        End Set
    End Property

    Public Property X As Integer
        Get
            Return mX
        End Get
        Set(ByVal value As Integer)
            mX = value
        End Set
    End Property

    Public Property Y As Integer
        Get
            Return mY
        End Get
        Set(ByVal value As Integer)
            mY = value
        End Set
    End Property

    Public Property Type As MapPoint.MapPointTypes
        Get
            Return mType
        End Get
        Set(ByVal value As MapPoint.MapPointTypes)
            mType = value
        End Set
    End Property

    ''' <summary>
    ''' The values are fixed at 0 to 3, so a new MapPoint whose Type was never set reports
    ''' Calibration1.
    ''' </summary>
    Public Enum MapPointTypes As Integer
        Calibration1 = 0
        Calibration2 = 1
        Center = 2
        Current = 3
    End Enum

End Class
