''' <summary>
''' Holds one client's account category: its ID, client, name, display order and deleted flag. An
''' instance is filled from a DataRow or through the property setters. Save packs the fields into
''' OLE DB parameters with the class's own BuildParam and runs the SaveAccountCategory stored
''' procedure. It then replaces the ID with the procedure's output value, so a new category gets its
''' ID in place. ToString returns the name, so a list of categories shows their names.
''' </summary>
Public Class AccountCategory
    Private mAcctCategoryID As Integer = 0
    Public Property AcctCategoryID() As Integer
        Get
            Return mAcctCategoryID
        End Get
        Set(ByVal Value As Integer)
            mAcctCategoryID = Value
        End Set
    End Property

    Private mClientID As Integer = 0
    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property

    Private mCategoryName As String = ""
    Public Property CategoryName() As String
        Get
            Return mCategoryName
        End Get
        Set(ByVal Value As String)
            mCategoryName = Value
        End Set
    End Property

    Private mDisplayOrder As Integer = 0
    Public Property DisplayOrder() As Integer
        Get
            Return mDisplayOrder
        End Get
        Set(ByVal Value As Integer)
            mDisplayOrder = Value
        End Set
    End Property

    Private mIsDeleted As Boolean = False
    Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            mIsDeleted = Value
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(ByVal dr As DataRow)
        ' Each column named here must exist in the row, because DataRow.Item throws for an unknown
        ' column name.
        mAcctCategoryID = AlmeVo.xNullFunctions.iNull(dr.Item("AcctCategoryID"), 0, True)
        mClientID = AlmeVo.xNullFunctions.iNull(dr.Item("ClientID"), 0, True)
        mCategoryName = AlmeVo.xNullFunctions.sNull(dr.Item("CategoryName"), 0, True)
        mDisplayOrder = AlmeVo.xNullFunctions.iNull(dr.Item("DisplayOrder"), 0, True)
    End Sub

    Public Overrides Function ToString() As String
        Return mCategoryName
    End Function

    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            ' The @NewID output must stay last in this initializer because its value is read back
            ' from the final array slot; a parameter added after it would be read instead. It
            ' starts out holding the current ID, not 0.
            Dim Params As OleDb.OleDbParameter() = New ArrayList() From {
                BuildParam(ParameterDirection.Input, "@AcctCategoryID", mAcctCategoryID, OleDb.OleDbType.Integer),
                BuildParam(ParameterDirection.Input, "@CategoryName", mCategoryName, OleDb.OleDbType.VarChar),
                BuildParam(ParameterDirection.Input, "@ClientID", mClientID, OleDb.OleDbType.Integer),
                BuildParam(ParameterDirection.Input, "@DisplayOrder", mDisplayOrder, OleDb.OleDbType.Integer),
                BuildParam(ParameterDirection.Input, "@IsDeleted", mIsDeleted, OleDb.OleDbType.Boolean),
                BuildParam(ParameterDirection.Input, "@UserID", SharedObjects.Globals.gUsr.RefID, OleDb.OleDbType.Integer),
                BuildParam(ParameterDirection.Output, "@NewID", mAcctCategoryID, OleDb.OleDbType.Integer)
            }.ToArray(GetType(OleDb.OleDbParameter))

            ' erMsg is passed by reference into ExecuteSP; on a False result the method returns
            ' without touching the ID.
            If Not Caliber.Globals.DT.ExecuteSP("[SaveAccountCategory]", Params, erMsg) Then
                Return False
            End If

            mAcctCategoryID = AlmeVo.xNullFunctions.iNull(Params(Params.Length - 1).Value, 0, True)

        Catch ex As Exception
            ' Any exception while building the parameters or making the call becomes a False
            ' result with its message in erMsg, so callers check the return value rather than
            ' catching.
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Takes its arguments as direction, name, value, type, unlike AlmeVo.BuildParam.BuildParam
    ''' used by the other classes, which takes type, value, name, direction. Size and precision are
    ''' not set.
    ''' </summary>
    Public Function BuildParam(ByVal dir As ParameterDirection, ByVal pName As String, ByVal pVal As Object, ByVal pDataType As OleDb.OleDbType) As OleDb.OleDbParameter
        Dim newParam As New OleDb.OleDbParameter
        newParam.Direction = dir
        newParam.ParameterName = pName
        newParam.Value = pVal
        newParam.OleDbType = pDataType
        Return newParam
    End Function
End Class
