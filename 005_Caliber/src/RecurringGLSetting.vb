''' <summary>
''' Holds one recurring GL setting as plain fields behind read-write properties: its dates,
''' frequency, posting day, end type and links to a client and a category. No setter checks its
''' value, so valid ranges and the order of StartDate and EndDate rest with callers.
''' </summary>
Public Class RecurringGLSetting
    Private mID As Integer
    Private mClientID As Integer
    Private mDisplayName As String
    ''' <summary>
    ''' Today is the current date with no time part, read when the object is built, so a new setting
    ''' starts on the day it is created.
    ''' </summary>
    Private mStartDate As Date = Today
    ''' <summary>
    ''' The default end date is whatever the AlmeVo helper returns for a Nothing input, converted by
    ''' CDate.
    ''' </summary>
    Private mEndDate As Date = CDate(AlmeVo.xNullFunctions.dNull(Nothing, 0, True))
    Private mFrequency As AlmeVo.Enums.Frequencies
    ''' <summary>
    ''' A new setting posts on day 1 until PostingDay is set, and no bound is enforced.
    ''' </summary>
    Private mPostingDay As Integer = 1
    Private mRecGLCategoryID As Integer
    Private mEndType As Integer = 0
    ''' <summary>
    ''' Left unset, LastUsed keeps the default Date value, which is the minimum date.
    ''' </summary>
    Private mLastUsed As Date

    Public Property ID As Integer
        Get
            Return mID
        End Get
        Set(value As Integer)
            mID = value
        End Set
    End Property

    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property

    Public Property DisplayName As String
        Get
            Return mDisplayName
        End Get
        Set(value As String)
            mDisplayName = value
        End Set
    End Property

    Public Property LastUsed As Date
        Get
            Return mLastUsed
        End Get
        Set(value As Date)
            mLastUsed = value
        End Set
    End Property

    Public Property StartDate As Date
        Get
            Return mStartDate
        End Get
        Set(value As Date)
            mStartDate = value
        End Set
    End Property

    Public Property EndDate As Date
        Get
            Return mEndDate
        End Get
        Set(value As Date)
            mEndDate = value
        End Set
    End Property

    Public Property Frequency As AlmeVo.Enums.Frequencies
        Get
            Return mFrequency
        End Get
        Set(value As AlmeVo.Enums.Frequencies)
            mFrequency = value
        End Set
    End Property

    Public Property PostingDay As Integer
        Get
            Return mPostingDay
        End Get
        Set(value As Integer)
            mPostingDay = value
        End Set
    End Property

    Public Property RecGLCategoryID As Integer
        Get
            Return mRecGLCategoryID
        End Get
        Set(value As Integer)
            mRecGLCategoryID = value
        End Set
    End Property

    Public Property EndType As Integer
        Get
            Return mEndType
        End Get
        Set(value As Integer)
            mEndType = value
        End Set
    End Property

    ''' <summary>
    ''' Returns DisplayName, which is Nothing until it is set, so a list control showing these
    ''' objects displays that text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mDisplayName
    End Function
End Class
