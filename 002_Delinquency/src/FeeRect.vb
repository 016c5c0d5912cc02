''' <summary>
''' Pairs a rectangle with the DelinquencyUnitItems object it belongs to, both set by the
''' constructor and replaceable through the properties.
''' </summary>
<Serializable()> _
Public Class FeeRect
    Private mRect As Rectangle
    Private mParent As DelinquencyUnitItems
    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal wid As Integer, ByVal ht As Integer, ByVal oParent As DelinquencyUnitItems)
        mRect = New Rectangle(x, y, wid, ht)
        mParent = oParent
    End Sub

    ''' <summary>
    ''' Rectangle is a structure, so changes made to the returned value only persist once it is
    ''' assigned back.
    ''' </summary>
    Public Property Rectangle() As Rectangle
        Get
            Return mRect
        End Get
        Set(ByVal Value As Rectangle)
            mRect = Value
        End Set
    End Property

    Public Property Parent() As DelinquencyUnitItems
        Get
            Return mParent
        End Get
        Set(ByVal Value As DelinquencyUnitItems)
            mParent = Value
        End Set
    End Property

End Class
