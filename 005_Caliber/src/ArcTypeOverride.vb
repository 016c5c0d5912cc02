''' <summary>
''' Holds an override identifier and a flag value, and saves a client's architectural-type setting
''' by calling the SaveClientArchitecturalType stored procedure through the shared data tool. Save
''' hands the process, client, type, excluded and deleted arguments to LoadDBParams. LoadDBParams
''' packs them, together with the stored OverrideID, as six integer input parameters in a fixed
''' order and turns the list into a parameter array. OverrideID should therefore be set before Save
''' is called. A failed procedure call leaves its message in erMsg, and an exception is caught with
''' its message copied there, so Save reports failure by returning False instead of throwing.
''' </summary>
Public Class ArcTypeOverride
    Private mOverrideID As Integer = 0
    Private mOriginalValue As Boolean = False

#Region "Public Properties"

#Region "Primitives"

    Public Property OverrideID() As Integer
        Get
            Return mOverrideID
        End Get
        Set(ByVal value As Integer)
            mOverrideID = value
        End Set
    End Property

    Public Property OriginalValue() As Boolean
        Get
            Return mOriginalValue
        End Get
        Set(ByVal value As Boolean)
            mOriginalValue = value
        End Set
    End Property

#End Region

#End Region

#Region "Public Methods"

    Public Function Save(ByVal iProcessID As Integer, ByVal iClientID As Integer, ByVal iTypeID As Integer, _
                        ByVal bExcluded As Boolean, ByVal bIsDeleted As Boolean, ByRef erMsg As String) As Boolean
        Try
            Dim params() As OleDb.OleDbParameter
            params = LoadDBParams(iProcessID, iClientID, iTypeID, bExcluded, bIsDeleted)
            If Not Globals.DT.ExecuteSP("[SaveClientArchitecturalType]", params, erMsg) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

    Private Function LoadDBParams(ByVal iProcessID As Integer, ByVal iClientID As Integer, ByVal iTypeID As Integer, _
                                  ByVal bExcluded As Boolean, ByVal bIsDeleted As Boolean) As OleDb.OleDbParameter()
        Return (New ArrayList() From { _
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mOverrideID, "@OverrideID", ParameterDirection.Input, 0), _
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iProcessID, "@ProcessID", ParameterDirection.Input, 0), _
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input, 0), _
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iTypeID, "@TypeID", ParameterDirection.Input, 0), _
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, bExcluded, "@Excluded", ParameterDirection.Input, 0), _
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, bIsDeleted, "@IsDeleted", ParameterDirection.Input, 0)}).ToArray(GetType(OleDb.OleDbParameter))
    End Function

#End Region

End Class
