''' <summary>
''' Plain data holder for a client's ID, name, code and accounting basis, which is exposed as
''' ARBasis. The parameterless constructor sets ID to 0 and Name and Code to empty strings. It
''' leaves the basis at its enum default value, and nothing here validates or loads these values.
''' </summary>
Public Class ClientDetail
    Private mID As Integer
    Private mName As String
    Private mCode As String
    Private mAccountingBasis As AlmeVo.Enums.AccountingBasis

    Public Sub New()
        Me.ID = 0
        Me.Name = ""
        Me.Code = ""
    End Sub

    Public Property ARBasis() As AlmeVo.Enums.AccountingBasis
        Get
            Return mAccountingBasis
        End Get
        Set(ByVal value As AlmeVo.Enums.AccountingBasis)
            mAccountingBasis = value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property
    Public Property Code() As String
        Get
            Return mCode
        End Get
        Set(ByVal value As String)
            mCode = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property

End Class
