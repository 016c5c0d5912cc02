' Holds a matter type description linked to a firm, filled from data rows whose column names vary.
' The row constructor accepts alternative columns for the same value, and ToString shows the
' matter type text.
Imports AlmeVo

Public Class FirmMatterType

#Region "Properties"


    Private mCaliberMatterID As Integer
    Public Property CaliberMatterID() As Integer
        Get
            Return mCaliberMatterID
        End Get
        Set(ByVal value As Integer)
            mCaliberMatterID = value
        End Set
    End Property

    Private miColligoMatterID As Integer
    Public Property iColligoMatterID() As Integer
        Get
            Return miColligoMatterID
        End Get
        Set(ByVal value As Integer)
            miColligoMatterID = value
        End Set
    End Property

    Private mMatterType As String
    Public Property MatterType() As String
        Get
            Return mMatterType
        End Get
        Set(ByVal value As String)
            mMatterType = value
        End Set
    End Property

    Private mFirmID As Integer
    Public Property FirmID() As Integer
        Get
            Return mFirmID
        End Get
        Set(ByVal value As Integer)
            mFirmID = value
        End Set
    End Property

#End Region

    Public Overrides Function ToString() As String
        Return mMatterType
    End Function

#Region "Constructors and destructors"
    Public Sub New()
    End Sub


    ''' <summary>
    ''' Only MatterTypeID is required; the other columns are read only when present. When a row has
    ''' both Description and MatterType, MatterType wins because it is read second, and likewise
    ''' FirmID overrides LawFirmID. Missing columns leave the IDs at 0 and MatterType as Nothing.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        If dr.Table.Columns.Contains("ID") Then mCaliberMatterID = xNullFunctions.iNull(dr("ID"), 0)
        miColligoMatterID = xNullFunctions.iNull(dr("MatterTypeID"), 0)
        If dr.Table.Columns.Contains("Description") Then mMatterType = xNullFunctions.sNull(dr("Description"), 0)
        If dr.Table.Columns.Contains("MatterType") Then mMatterType = xNullFunctions.sNull(dr("MatterType"), 0)
        If dr.Table.Columns.Contains("LawFirmID") Then mFirmID = AlmeVo.xNullFunctions.sNull(dr("LawFirmID"), 0)
        If dr.Table.Columns.Contains("FirmID") Then mFirmID = AlmeVo.xNullFunctions.sNull(dr("FirmID"), 0)
    End Sub
#End Region

End Class
