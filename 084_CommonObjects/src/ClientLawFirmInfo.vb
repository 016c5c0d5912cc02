' Links a client to a law firm, with the association ID, authorization code and default flag for
' that link. The row constructor builds the LawFirm from the same DataRow, so that row must carry
' the columns LawFirm reads as well as ClientID, AssociationID, AuthCode and IsDefault.
Imports AlmeVo
Public Class ClientLawFirmInfo
    Private mClientID As Integer
    Private mFirm As LawFirm
    Private mAssociationID As Integer
    Private mAuthCode As String
    Private mIsDefault As Boolean

    Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property
    Property Firm As LawFirm
        Get
            Return mFirm
        End Get
        Set(value As LawFirm)
            mFirm = value
        End Set
    End Property
    Property AssociationID As Integer
        Get
            Return mAssociationID
        End Get
        Set(value As Integer)
            mAssociationID = value
        End Set
    End Property
    Property AuthCode As String
        Get
            Return mAuthCode
        End Get
        Set(value As String)
            mAuthCode = value
        End Set
    End Property
    Property IsDefault As Boolean
        Get
            Return mIsDefault
        End Get
        Set(value As Boolean)
            mIsDefault = value
        End Set
    End Property

    Public Sub New()

    End Sub

    Public Sub New(dr As DataRow)
        mFirm = New LawFirm(dr)
        mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
        mAssociationID = xNullFunctions.iNull(dr("AssociationID"), 0, True)
        mAuthCode = xNullFunctions.sNull(dr("AuthCode"), 0, True)
        mIsDefault = xNullFunctions.bNull(dr("IsDefault"), 0, True)
    End Sub

    ''' <summary>
    ''' Returns the firm's own text, so Firm must be set first; after the empty constructor it is
    ''' Nothing and this call throws.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mFirm.ToString()
    End Function

End Class
