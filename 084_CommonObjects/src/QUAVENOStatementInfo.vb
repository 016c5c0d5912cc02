''' <summary>
''' Pairs a statement date with a statement type string. The second constructor sets both through
''' the properties, while the parameterless one leaves the date at Date.MinValue and the type at
''' Nothing.
''' </summary>
Public Class QUAVENOStatementInfo
    Public Sub New()
    End Sub

    Public Sub New(ByVal _statementDate As Date, ByVal _statementType As String)
        Me.StatementDate = _statementDate
        Me.StatementType = _statementType
    End Sub

    Private _StatementDate As Date
    Private _StatementType As String

    Public Property StatementDate() As Date
        Set(ByVal value As Date)
            _StatementDate = value
        End Set
        Get
            Return _StatementDate
        End Get
    End Property

    Public Property StatementType() As String
        Set(ByVal value As String)
            _StatementType = value
        End Set
        Get
            Return _StatementType
        End Get
    End Property

End Class
