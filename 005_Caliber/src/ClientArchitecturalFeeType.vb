' Describes one fee type for a given client, together with the posting code that client maps to
' it. The constructor copies matching mapping rows from the passed table. GetDgrArray then packs
' the name, configured flag and posting code name into one grid row.
Imports AlmeVo

Public Class ClientArchitecturalFeeType
    Private mFeeTypeID As Integer = 0
    Private mFeeTypeName As String = ""
    Private mClientID As Integer = 0

    Private mPCID As Integer = 0
    Private mPostingCodeName As String = ""

    Public Sub New(dr As DataRow, iClientID As Integer, dt As DataTable)
        ' An exception is dropped, leaving earlier fields set and the rest at their defaults.
        Try
            mFeeTypeID = xNullFunctions.iNull(dr("FeeTypeID"))
            mFeeTypeName = xNullFunctions.sNull(dr("FeeTypeName"))

            mClientID = iClientID

            ' Each matching row overwrites the posting code fields, so the last match wins; with
            ' no match mPCID stays 0.
            For Each cft As DataRow In dt.Select("FeeTypeID = " & xNullFunctions.iNull(mFeeTypeID, 1) _
& "AND ClientID = " & xNullFunctions.iNull(mClientID, 1))
                mPCID = xNullFunctions.iNull(cft("PostingCodeID"))
                mPostingCodeName = xNullFunctions.sNull(cft("PostingCode"))
            Next
        Catch ex As Exception

        End Try

    End Sub
    Public Function GetDgrArray() As Object()
        Dim prams As New ArrayList
        prams.Add(ToString)
        prams.Add(IsConfigured)
        prams.Add(mPostingCodeName)

        Return prams.ToArray(GetType(Object))
    End Function
#Region "Properties"
    Public ReadOnly Property IsConfigured As Boolean
        Get
            ' For example, a PostingCodeID of 0 gives False.
            Return IIf(mPCID > 0, True, False)
        End Get
    End Property
    Property FeeTypeID() As Integer
        Get
            FeeTypeID = mFeeTypeID
        End Get
        Set(Value As Integer)
            mFeeTypeID = Value
        End Set
    End Property
    Property ClientID() As Integer
        Get
            ClientID = mClientID
        End Get
        Set(Value As Integer)
            mClientID = Value
        End Set
    End Property
    Property PostingCodeID As Integer
        Get
            PostingCodeID = mPCID
        End Get
        Set(value As Integer)
            mPCID = value
        End Set
    End Property
#End Region

    Public Overrides Function ToString() As String
        Return mFeeTypeName
    End Function
End Class
