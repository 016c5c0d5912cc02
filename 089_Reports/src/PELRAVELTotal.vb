''' <summary>
''' A cost center ID paired with a summed amount, as returned by the PELRAVELCategory total functions.
''' </summary>
Public Class PELRAVELTotal

    Private mID As Integer
    Private mTot As Decimal

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(value As Integer)
            mID = value
        End Set
    End Property

    Public Property Total() As Decimal
        Get
            Return mTot
        End Get
        Set(value As Decimal)
            mTot = value
        End Set
    End Property
End Class
