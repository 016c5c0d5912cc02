''' <summary>
''' Holds an ARTransaction together with an Integer lockbox ID and an extra-data string. The
''' constructor stores all three exactly as given, and the properties read and replace them without
''' any checks. Unlike LockboxRecord, the lockbox ID here is an Integer, and ExtraData has no
''' default value.
''' </summary>
Public Class LockboxTransaction
    Private mARTransaction As ARTransaction
    Private mLockboxID As Integer
    Private mExtraData As String
    Public Property ARTransaction As ARTransaction
        Get
            Return mARTransaction
        End Get
        Set(value As ARTransaction)
            mARTransaction = value
        End Set
    End Property
    Public Property LockboxID As Integer
        Get
            Return mLockboxID
        End Get
        Set(value As Integer)
            mLockboxID = value
        End Set
    End Property
    Public Property ExtraData As String
        Get
            Return mExtraData
        End Get
        Set(value As String)
            mExtraData = value
        End Set
    End Property
    Public Sub New(art As ARTransaction, lockboxID As Integer, xData As String)
        mARTransaction = art
        mLockboxID = lockboxID
        mExtraData = xData
    End Sub
End Class
