''' <summary>
''' Holds a cost center ID and a token ID as a plain pair of integers, read and written through
''' properties that store values unchecked and default to zero.
''' </summary>
Public Class CostCenterToken
    Private mCostCenterID As Integer
    Private mTokenID As Integer

    Public Property CostCenterID() As Integer
        Get
            Return mCostCenterID
        End Get
        Set(value As Integer)
            mCostCenterID = value
        End Set
    End Property
    Public Property TokenID() As Integer
        Get
            Return mTokenID
        End Get
        Set(value As Integer)
            mTokenID = value
        End Set
    End Property
End Class
