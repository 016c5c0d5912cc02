' Declares a progress callback for client-by-client processing and a GPS position type that pairs
' a screen point with a latitude and a longitude. Each coordinate is a nested
' degrees-minutes-seconds object that breaks a signed raw value down into whole degrees, whole
' minutes, fractional seconds and a hemisphere letter when Raw is assigned. The Latitude and
' Longitude strings show those parts as absolute values followed by the letter. ToString joins X,
' Y and the two raw values with pipes, so the raw values must be assigned for it to hold the real
' coordinates.
Option Compare Binary
Option Explicit On
Option Strict On

Imports CaliberData.Enums
Imports CaliberData.Processing
Imports CaliberData.Structures
Imports Caliber.Globals
Imports CommonClasses.ofModule
Imports DevExpress.XtraBars.Localization
Imports DevExpress.XtraEditors

Imports DevExpress.XtraSplashScreen
Imports EmailLibrary
Imports AlmeVo
Imports AlmeVo.Enums
Imports Common_Objects
Imports SharedObjects
Imports System.Net.Mail
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports E = SharedObjects.Enums

Partial Public Class DelinquencyProcessing
    ''' <summary>
    ''' Receives the position in the run (current of total) together with the id and display name of
    ''' the client being processed.
    ''' </summary>
    Public Delegate Sub ClientProcessingProgressEventHandler(ByVal current As Integer, ByVal total As Integer, ByVal clientID As Integer, ByVal clientName As String)

End Class

Public Class GPSPosition

    ''' <summary>
    ''' Degree sign placed after the degrees figure in the Latitude and Longitude strings.
    ''' </summary>
    Private dg As String = "°"

    ''' <summary>
    ''' Each coordinate is built with its axis type, and the Raw setter uses that type to choose N/S
    ''' or E/W; a replacement assigned through DMSLatitude or DMSLongitude should carry the matching
    ''' type.
    ''' </summary>
    Private mDMSLatitude As GPSPosition.DegreesMinutesSeconds = New GPSPosition.DegreesMinutesSeconds(GPSPosition.DegreesMinutesSeconds.DMSTypes.Latitude)
    Private mDMSLongitude As GPSPosition.DegreesMinutesSeconds = New GPSPosition.DegreesMinutesSeconds(GPSPosition.DegreesMinutesSeconds.DMSTypes.Longitude)

    Private mRawPosition As String
    Private mX As Integer
    Private mY As Integer

    Public Overloads Property DMSLatitude() As DegreesMinutesSeconds
        Get
            Return Me.mDMSLatitude
        End Get
        Set(ByVal value As DegreesMinutesSeconds)
            Me.mDMSLatitude = value
        End Set
    End Property

    Public Overloads Property DMSLongitude() As DegreesMinutesSeconds
        Get
            Return Me.mDMSLongitude
        End Get
        Set(ByVal value As DegreesMinutesSeconds)
            Me.mDMSLongitude = value
        End Set
    End Property

    Public ReadOnly Property Latitude() As String
        Get
            ' Signs are dropped from every part because the hemisphere letter carries them;
            ' seconds are shown with at most two decimals, so 30.5 seconds prints as 30.5.
            Return Math.Abs(Me.mDMSLatitude.Degrees).ToString & dg & " " & Math.Abs(Me.mDMSLatitude.Minutes).ToString & "' " & Math.Abs(Me.mDMSLatitude.Seconds).ToString("##.##") & """ " & Me.mDMSLatitude.Direction
        End Get
    End Property

    Public ReadOnly Property Longitude() As String
        Get
            Return Math.Abs(Me.mDMSLongitude.Degrees).ToString & dg & " " & Math.Abs(Me.mDMSLongitude.Minutes).ToString & "' " & Math.Abs(Me.mDMSLongitude.Seconds).ToString("##.##") & """ " & Me.mDMSLongitude.Direction
        End Get
    End Property

    Public Property RawPosition() As String
        Get
            Return Me.mRawPosition
        End Get
        Set(ByVal value As String)
            Me.mRawPosition = value
        End Set
    End Property

    Public Property X() As Integer
        Get
            Return Me.mX
        End Get
        Set(ByVal value As Integer)
            Me.mX = value
        End Set
    End Property

    Public Property Y() As Integer
        Get
            Return Me.mY
        End Get
        Set(ByVal value As Integer)
            Me.mY = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a new Point from X and Y on each read, so changing the returned Point does not move
    ''' this position.
    ''' </summary>
    Public ReadOnly Property Location() As Point
        Get
            Return New Point(Me.mX, Me.mY)
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return Me.X & "|" & Me.Y & "|" & Me.mDMSLatitude.Raw & "|" & Me.mDMSLongitude.Raw
    End Function

    Public Class DegreesMinutesSeconds

        Private mType As DMSTypes

        ''' <summary>
        ''' The type is fixed here and cannot be changed later, so it decides which direction
        ''' letters Raw will produce.
        ''' </summary>
        Public Sub New(ByVal typ As GPSPosition.DegreesMinutesSeconds.DMSTypes)
            Me.mType = typ
        End Sub

        Private mDegrees As Integer
        Private mMinutes As Integer
        Private mSeconds As Decimal
        Private mDirection As String
        ''' <summary>
        ''' Holds the value exactly as assigned, sign included, while the other fields hold its
        ''' decomposed parts.
        ''' </summary>
        Private mRaw As Decimal

        Public Property Degrees() As Integer
            Get
                Return Me.mDegrees
            End Get
            Set(ByVal value As Integer)
                Me.mDegrees = value
            End Set
        End Property

        Public Property Minutes() As Integer
            Get
                Return Me.mMinutes
            End Get
            Set(ByVal value As Integer)
                Me.mMinutes = value
            End Set
        End Property

        Public Property Seconds() As Decimal
            Get
                Return Me.mSeconds
            End Get
            Set(ByVal value As Decimal)
                Me.mSeconds = value
            End Set
        End Property

        Public Property Direction() As String
            Get
                Return Me.mDirection
            End Get
            Set(ByVal value As String)
                Me.mDirection = value
            End Set
        End Property

        ''' <summary>
        ''' Raw is read as degrees times 100 plus decimal minutes; assigning it overwrites Degrees,
        ''' Minutes, Seconds and Direction.
        ''' </summary>
        Public Property Raw() As Decimal
            Get
                Return Me.mRaw
            End Get
            Set(ByVal value As Decimal)
                Me.mRaw = value
                Dim u As Decimal = Math.Abs(value)
                ' Example: -3745.5 gives u = 3745.5, so degrees = Int(37.455) = 37, bal = 45.5,
                ' minutes = 45 and seconds = 0.5 * 60 = 30; for a latitude the direction is S.
                Me.mDegrees = CInt(Int(u / 100))
                Dim bal As Decimal = ((u / 100) - Me.mDegrees) * 100
                Me.mMinutes = CInt(Int(bal))
                Me.mSeconds = (bal - Me.mMinutes) * 60
                ' Only the sign of the raw value picks the hemisphere, and zero counts as N or E.
                If value < 0 Then
                    If Me.mType = DMSTypes.Latitude Then
                        Me.mDirection = "S"
                    Else
                        Me.mDirection = "W"
                    End If
                Else
                    If Me.mType = DMSTypes.Latitude Then
                        Me.mDirection = "N"
                    Else
                        Me.mDirection = "E"
                    End If
                End If

            End Set
        End Property

        ''' <summary>
        ''' Converts back to signed decimal degrees, for example 37, 45 and 30 with S gives -(37 +
        ''' 0.75 + 0.00833) = -37.7583. Direction must have been set, directly or through Raw,
        ''' before this is read.
        ''' </summary>
        Public ReadOnly Property DegreesOnly() As Decimal
            Get
                ' The comparison ignores case and surrounding spaces; any letter other than n or e
                ' makes the result negative.
                Dim op As Integer = CInt(IIf(Me.mDirection.ToLower.Trim = "n" Or Me.mDirection.ToLower.Trim = "e", 1, -1))
                Return CDec(op * (Me.mDegrees + Me.mMinutes / 60 + Me.mSeconds / 3600))
            End Get
        End Property

        Public Enum DMSTypes
            Latitude
            Longitude
        End Enum

    End Class

End Class
