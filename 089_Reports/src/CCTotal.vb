''' <summary>
''' Pairs a cost center's ID with a summed amount. CCCategory's total functions fill ID from
''' CostCenterID and Total from the matched accounts.
''' </summary>
Public Class CCTotal

    Private mID As Integer
    Private mTot As Decimal

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal Value As Integer)
            mID = Value
        End Set
    End Property

    Public Property Total() As Decimal
        Get
            Return mTot
        End Get
        Set(ByVal Value As Decimal)
            mTot = Value
        End Set
    End Property

End Class
