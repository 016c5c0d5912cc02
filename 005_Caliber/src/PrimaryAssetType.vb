' Holds one asset type record and its child asset fields, built from data rows and written back
' through stored procedures. The two-argument constructor pulls child AssetField rows out of a
' second table by parent ID, while the one-argument constructor leaves the field list unset until
' AssetFields is first read. Save must run the type's own procedure before the fields, because the
' ID it gets back is copied into every field as its parent ID.
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects

Public Class PrimaryAssetType
	Private mID					As Int32    = 0
	Private mAssetTypeName		As String	= ""
	Private mPrimaryAssetType   As AssetPrimaryTypes
	Private mIsDeleted          As Boolean  = False
    Private mAssetFields        As ArrayList

    ''' <summary>
    ''' Child rows are chosen from dt by ParentAssetTypeID matching this type's ID, so dt may hold
    ''' fields for many types; a type with no matching rows gets an empty list.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal dt As DataTable)
        Me.mID = (xNullFunctions.iNull(dr("ID"), 0, True))
        Me.mAssetTypeName = (xNullFunctions.sNull(dr("AssetTypeName"), 0, True))
        Me.mPrimaryAssetType = (xNullFunctions.iNull(dr("AssetPrimaryType"), 0, True))
        mAssetFields = New ArrayList
        Dim drs() As DataRow = dt.Select("ParentAssetTypeID = " & xNullFunctions.iNull(Me.mID, 1, True))
        For Each drr As DataRow In drs
            Me.mAssetFields.Add(New AssetField(drr))
        Next
    End Sub

    ''' <summary>
    ''' Builds the type without fields; mAssetFields stays Nothing until AssetFields creates an
    ''' empty list on first read.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        Me.mID = (xNullFunctions.iNull(dr("ID"), 0, True))
		Me.mAssetTypeName = (xNullFunctions.sNull(dr("AssetTypeName"), 0, True))
        Me.mPrimaryAssetType = (xNullFunctions.iNull(dr("AssetPrimaryType"), 0, True))
    End Sub


    Public Sub New()
    End Sub

    Public Property ID As Integer
        Set(value As Integer)
            mID = value
        End Set
        Get
            Return mID
        End Get
    End Property


    Public Property AssetTypeName As String
        Set(value As String)
			mAssetTypeName = value
		End Set
        Get
            Return mAssetTypeName
        End Get
    End Property

    Public Property AssetPrimaryType As AssetPrimaryTypes
        Get
            Return mPrimaryAssetType
        End Get
        Set(value As AssetPrimaryTypes)
            mPrimaryAssetType = value
        End Set
    End Property

    Public Property IsDeleted As Boolean
        Set(value As Boolean)
            mIsDeleted = value
        End Set
        Get
            Return mIsDeleted
        End Get
    End Property


    Public Property AssetFields As ArrayList
        Set(value As ArrayList)
            mAssetFields = value
        End Set
        Get
            ' Lazy creation keeps callers such as Save from iterating Nothing when the
            ' one-argument or parameterless constructor was used.
            If mAssetFields Is Nothing Then
                mAssetFields = New ArrayList
            End If
            Return mAssetFields
        End Get
    End Property

    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim p() As System.Data.OleDb.OleDbParameter = LoadDBParams()
            If Not Globals.DT.ExecuteSP("SaveAssetType", p, erMsg) Then
                Return False
            End If
            ' The last parameter is the @NewID output, so an insert's generated ID replaces mID
            ' before any child is saved.
            Me.mID = xNullFunctions.iNull(p(p.Length - 1).Value, 0, True)

            ' Each field is stamped with the parent ID and primary type and saved in list order;
            ' the first failure returns False with its message, and fields already saved are not
            ' undone here.
            For Each as0 As AssetField In Me.AssetFields
                as0.ParentAssetTypeID = Me.mID
                as0.AssetPrimaryType = Me.mPrimaryAssetType
                If Not as0.Save(erMsg) Then
                    Return False
                End If
            Next
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Return New ArrayList From {
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mID, "@ID", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAssetTypeName, "@AssetTypeName", ParameterDirection.Input, 255),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mPrimaryAssetType, "@AssetPrimaryType", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)}.ToArray(GetType(OleDb.OleDbParameter))
    End Function

''' <summary>
''' Returns the type name, so the object shows by name wherever it is turned into text.
''' </summary>
Public Overrides Function ToString() As String
    Return mAssetTypeName
End Function

End Class
