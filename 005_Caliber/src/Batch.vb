' Holds one batch record. The DataRow constructor fills every field from columns of the same
' names, and the parameterless constructor leaves the fields at their defaults for callers to set
' through the properties.
Imports AlmeVo

Public Class Batch
    Private mBatchID As Integer
    Public Property BatchID() As Integer
        Get
            Return mBatchID
        End Get
        Set(ByVal value As Integer)
            mBatchID = value
        End Set
    End Property

    Private mBatchTypeID As Integer
    Public Property BatchTypeID() As Integer
        Get
            Return mBatchTypeID
        End Get
        Set(ByVal value As Integer)
            mBatchTypeID = value
        End Set
    End Property

    Private mBatchType As String
    Public Property BatchType() As String
        Get
            Return mBatchType
        End Get
        Set(ByVal value As String)
            mBatchType = value
        End Set
    End Property

    Private mBatchDescription As String
    Public Property BatchDescription() As String
        Get
            Return mBatchDescription
        End Get
        Set(ByVal value As String)
            mBatchDescription = value
        End Set
    End Property

    Private mBatchDate As Date
    Public Property BatchDate() As Date
        Get
            Return mBatchDate
        End Get
        Set(ByVal value As Date)
            mBatchDate = value
        End Set
    End Property

    Private mSupportingText As String
    Public Property SupportingText() As String
        Get
            Return mSupportingText
        End Get
        Set(ByVal value As String)
            mSupportingText = value
        End Set
    End Property

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Each column value is passed through an xNullFunctions helper, with 0 and True as further
    ''' arguments, before conversion. The DataRow indexer throws if any of the six column names is
    ''' missing from the row's table.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mBatchID = CInt(xNullFunctions.iNull(dr("BatchID"), 0, True))
        mBatchTypeID = CInt(xNullFunctions.iNull(dr("BatchTypeID"), 0, True))

        mBatchType = xNullFunctions.sNull(dr("BatchType"), 0, True)
        mBatchDescription = xNullFunctions.sNull(dr("BatchDescription"), 0, True)
        mBatchDate = CDate(xNullFunctions.dNull(dr("BatchDate"), 0, True))
        mSupportingText = xNullFunctions.sNull(dr("SupportingText"), 0, True)
    End Sub

End Class
