' Holds one pairing of fee type to posting code, read from the FeeTypeID, PostingCodeID and
' FeeTypeName columns. ClientArchitectural searches a list of these by FeeTypeID and returns the
' matching PostingCodeID.
Imports System.Data.OleDb

Public Class ClientArchitecturalFeeTypeLink
    Private mFeeTypeID As Integer
    Public ReadOnly Property FeeTypeID() As Integer
        Get
            Return mFeeTypeID
        End Get
    End Property
    Private mPostingCodeID As Integer
    Public ReadOnly Property PostingCodeID() As Integer
        Get
            Return mPostingCodeID
        End Get
    End Property
    Private mFeeTypeName As String = ""
    Public Sub New(ByVal dr As DataRow)
        mFeeTypeID = AlmeVo.xNullFunctions.iNull(dr("FeeTypeID"))
        mPostingCodeID = AlmeVo.xNullFunctions.iNull(dr("PostingCodeID"))
        mFeeTypeName = AlmeVo.xNullFunctions.sNull(dr("FeeTypeName"))
    End Sub
End Class
