' A value holder for one coupon rule: the constructor fixes the frequency, amount, start and end
' dates and posting day, which are then exposed read-only, while the PostingItems list can still
' be changed or replaced.
Imports Common_Objects

Public Class CouponBRItem
    Private mFrequency As Int32 = -1
    Private mAmount As Decimal = 0.0
    Private mEndDate As Date
    Private mStartDate As Date
    Private mPostingDay As Int32 = 1
    ''' <summary>
    ''' Each instance starts with its own empty list; the setter swaps the whole reference, so
    ''' anyone holding the old list keeps the old contents.
    ''' </summary>
    Private mPostingItems As New ArrayList


    ''' <summary>
    ''' Values are stored exactly as given, with no range or order checks, and they replace the
    ''' field initialisers above.
    ''' </summary>
    Public Sub New(ByVal frq As Int32, ByVal amt As Decimal, ByVal strtdate As Date, ByVal enddate As Date, ByVal postingDay As Int32)
        mFrequency = frq
        mAmount = amt
        mStartDate = strtdate
        mEndDate = enddate
        mPostingDay = postingDay
    End Sub


    Public ReadOnly Property Frequency() As Int32
        Get
            Return mFrequency
        End Get
    End Property

    Public ReadOnly Property Amount() As Decimal
        Get
            Return mAmount
        End Get
    End Property

    Public ReadOnly Property EndDate() As Date
        Get
            Return mEndDate
        End Get
    End Property

    Public ReadOnly Property StartDate() As Date
        Get
            Return mStartDate
        End Get
    End Property

    Public ReadOnly Property PostingDay() As Int32
        Get
            Return mPostingDay
        End Get
    End Property


    Public Property PostingItems() As ArrayList
        Get
            Return mPostingItems
        End Get
        Set(ByVal Value As ArrayList)
            mPostingItems = Value
        End Set
    End Property

End Class
