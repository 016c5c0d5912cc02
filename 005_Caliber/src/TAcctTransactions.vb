''' <summary>
''' Groups two transaction lists, an old set and a new set, under one account ID fixed at
''' construction. Each list property creates an empty ArrayList on first read when none is held, so
''' callers can add items without null checks; setting a list to Nothing makes the next read return
''' a fresh empty one.
''' </summary>
Public Class TAcctTransactions

    Private mOldTAcctTransactions As ArrayList
    Private mNewTAcctTransactions As ArrayList

    Private mTAcctID As Integer = 0

    Public Sub New(ByVal iTAcctID As Integer)
        Me.mTAcctID = iTAcctID
    End Sub

    Public ReadOnly Property TAcctID() As Integer
        Get
            Return Me.mTAcctID
        End Get
    End Property

    Public Property OldTAcctTransactions() As ArrayList
        Get
            If Me.mOldTAcctTransactions Is Nothing Then Me.mOldTAcctTransactions = New ArrayList

            Return Me.mOldTAcctTransactions
        End Get
        Set(ByVal Value As ArrayList)
            Me.mOldTAcctTransactions = Value
        End Set
    End Property

    Public Property NewTAcctTransactions() As ArrayList
        Get
            If Me.mNewTAcctTransactions Is Nothing Then Me.mNewTAcctTransactions = New ArrayList

            Return Me.mNewTAcctTransactions
        End Get
        Set(ByVal Value As ArrayList)
            Me.mNewTAcctTransactions = Value
        End Set
    End Property

End Class
