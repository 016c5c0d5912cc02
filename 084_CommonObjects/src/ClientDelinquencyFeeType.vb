' Describes one delinquency fee type for a client and whether a posting code is linked to it. The
' constructor reads the fee type from one row, then looks up the client's posting code in a second
' table by fee type and client ID. The fee type counts as configured only when that lookup gave a
' posting code ID above zero. GetDgrArray returns the name, the configured flag and the posting
' code name, in that order, for display.
Imports AlmeVo

<Serializable()>
Public Class ClientDelinquencyFeeType
    Private mFeeTypeID As Integer = 0
    Private mFeeTypeName As String = ""
    Private mClientID As Integer = 0
    Private mPCID As Integer = 0
    Private mPostingCodeName As String = ""
    Public Sub New(dr As DataRow, iClientID As Integer, dt As DataTable)

        mFeeTypeID = xNullFunctions.iNull(dr.Item("FeeTypeID"), 0, True)
        mFeeTypeName = xNullFunctions.sNull(dr.Item("FeeTypeName"), 0, True)
        mClientID = iClientID
        Dim rs As DataRow()
        rs = dt.Select("FeeTypeID = " & xNullFunctions.iNull(mFeeTypeID, 1, True) & "AND ClientID = " & xNullFunctions.iNull(mClientID, 1, True))
        ' With no matching row the ID stays 0 and the name stays empty; with several, the last
        ' row's values are kept.
        For Each r As DataRow In rs
            mPCID = xNullFunctions.iNull(r.Item("PostingCodeID"), 0, True)
            mPostingCodeName = xNullFunctions.sNull(r.Item("PostingCode"), 0, True)
        Next
    End Sub

    Public Function GetDgrArray() As Object()
        Dim al As New ArrayList
        al.Add(ToString())
        al.Add(IsConfigured)
        al.Add(mPostingCodeName)
        Return al.ToArray(GetType(Object))
    End Function

    Public ReadOnly Property IsConfigured() As Boolean
        Get
            Return IIf(mPCID > 0, True, False)
        End Get
    End Property

    Public Property FeeTypeID() As Integer
        Get
            Return mFeeTypeID
        End Get
        Set(ByVal value As Integer)
            mFeeTypeID = value
        End Set
    End Property

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property

    Public Property PostingCodeID() As Integer
        Get
            Return mPCID
        End Get
        Set(ByVal value As Integer)
            mPCID = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return mFeeTypeName
    End Function

End Class
