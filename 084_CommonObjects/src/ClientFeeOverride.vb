' Holds one client override of a delinquency fee at a stage: the stage and fee it applies to, the
' amount, and whether the fee is included, all read from a DataRow in the constructor.
Option Explicit On

Imports AlmeVo

<Serializable> Public Class ClientFeeOverride

#Region "Variable Declarations"
    Private mStageID As Integer = 0
    Private mFeeID As Integer = 0
    ''' <summary>
    ''' Nothing on Decimal and Boolean gives 0 and False, the values held until the constructor
    ''' fills them.
    ''' </summary>
    Private mAmount As Decimal = Nothing
    Private mIncluded As Boolean = Nothing
#End Region

#Region "Properties"
    Public Property StageID() As Integer
        Get
            Return mStageID
        End Get
        Set(ByVal value As Integer)
            mStageID = value
        End Set
    End Property
    Public Property FeeID() As Integer
        Get
            Return mFeeID
        End Get
        Set(ByVal value As Integer)
            mFeeID = value
        End Set
    End Property
    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal value As Decimal)
            mAmount = value
        End Set
    End Property
    Public Property Included() As Boolean
        Get
            Return mIncluded
        End Get
        Set(ByVal value As Boolean)
            mIncluded = value
        End Set
    End Property
#End Region
#Region "Methods"

    ''' <summary>
    ''' The row must have StageID, FeeID, Amount and Included columns; the DataRow indexer throws if
    ''' any is missing.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mStageID = xNullFunctions.iNull(dr("StageID"), 0, True)
        mFeeID = xNullFunctions.iNull(dr("FeeID"), 0, True)
        mAmount = xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)
        mIncluded = xNullFunctions.bNull(dr("Included"), 0, True)
    End Sub

#End Region

End Class
