' Holds one asset field definition, loaded from a DataRow and saved through the SaveAssetTypeField
' stored procedure in the same pattern as Asset. LoadDBParams builds an ordered OleDb parameter
' array ending in @NewID, and Save copies that output into mID. ToString returns the display name
' so the object can be shown directly wherever items are rendered as text.
Imports System.Data.OleDb
Imports AlmeVo
Imports SharedObjects

Public Class AssetField
    Private mAssetFieldType As Enums.AssetFieldTypes
    Private mAssetPrimaryType As Enums.AssetPrimaryTypes
    Private mAssetTypeDisplayName As String = ""
    Private mDisplay As Boolean = False
    Private mID As Integer = 0
    Private mParentAssetTypeID As Integer = 0

    Public Sub New(ByVal dr As DataRow)
        mAssetFieldType = xNullFunctions.iNull(dr("AssetFieldType"))
        mAssetTypeDisplayName = xNullFunctions.sNull(dr("DisplayName"))
        mDisplay = xNullFunctions.bNull(dr("Display"))
        mID = xNullFunctions.iNull(dr("ID"))
        mParentAssetTypeID = xNullFunctions.iNull(dr("ParentAssetTypeID"))
    End Sub

    Public Sub New()

    End Sub

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property
    Public Property AssetFieldType() As Enums.AssetFieldTypes
        Get
            Return mAssetFieldType
        End Get
        Set(ByVal value As Enums.AssetFieldTypes)
            mAssetFieldType = value
        End Set
    End Property

    Public Property AssetPrimaryType() As Enums.AssetPrimaryTypes
        Get
            Return mAssetPrimaryType
        End Get
        Set(ByVal value As Enums.AssetPrimaryTypes)
            mAssetPrimaryType = value
        End Set
    End Property

    Public Property DisplayName() As String
        Get
            Return mAssetTypeDisplayName
        End Get
        Set(ByVal value As String)
            mAssetTypeDisplayName = value
        End Set
    End Property
    Public Property Display() As Boolean
        Get
            Return mDisplay
        End Get
        Set(ByVal value As Boolean)
            mDisplay = value
        End Set
    End Property
    Public Property ParentAssetTypeID() As Integer
        Get
            Return mParentAssetTypeID
        End Get
        Set(ByVal value As Integer)
            mParentAssetTypeID = value
        End Set
    End Property

#Region "CRUD Methods"

    ''' <summary>
    ''' There is no Try block here, so exceptions from building parameters or from the call reach
    ''' the caller rather than erMsg; a False result returns without touching mID.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Dim ps() As OleDbParameter = LoadDBParams()
        If Not DT.ExecuteSP("[SaveAssetTypeField]", ps, erMsg) Then Return False
        ' Relies on @NewID being the last parameter added in LoadDBParams.
        mID = xNullFunctions.iNull(ps(ps.Length - 1).Value)
        Return True
    End Function


    Private Function LoadDBParams() As OleDbParameter()
        Dim p As New ArrayList
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mID, "@ID"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mAssetFieldType, "@AssetFieldType"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mAssetPrimaryType, "@AssetPrimaryType"))
        p.Add(BuildParam.BuildParam(OleDbType.VarChar, mAssetTypeDisplayName, "@DisplayName", ParameterDirection.Input, 255))
        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mDisplay, "@Display"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mParentAssetTypeID, "@ParentAssetTypeID"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

        Return p.ToArray(GetType(System.Data.OleDb.OleDbParameter))
    End Function


#End Region

    ''' <summary>
    ''' List and combo controls that render items through ToString therefore show DisplayName.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return DisplayName
    End Function
End Class
